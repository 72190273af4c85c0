Partial Public Module M3
    ''' <summary>
    ''' Rebuilds a competition record from a text stream that holds one value per line. It fills CC
    ''' in place and sets the module's form flags. Every ReadLine consumes exactly one line and
    ''' nothing is keyed by name, so these reads must follow the stream's order line for line. One
    ''' extra or missing read shifts every later field. Sections for forms 1 to 8 follow in fixed
    ''' order, and each one is present only when its flag is set. Values are assigned straight from
    ''' text and converted implicitly to each field's type.
    ''' </summary>
    Private Sub xReadCompFile460(ByVal FileStream As System.IO.StreamReader, ByRef CC As CompetitionData)                                                                        'FIO5410
        Dim i As Integer
        Dim s As Integer
        Dim T As Integer
        Dim n As Integer
        Dim k As Integer
        Dim L As Integer
        Dim J As Integer
        Dim CS As Integer
        Dim CE As Integer
        Dim FC As Integer
        Dim LC As Integer
        Dim TS As Integer
        Dim Temp As Integer
        ' Stays zero, the default for a local, unless the form 1 block is read. Every loop bounded
        ' by it is then skipped, including race counts, race lists and advanced-mode flags.
        Dim TotNumSesSFFin As Integer                                                                                                                                                'FMC5410C
        ' Running maximum of heat counts, used to size the heat dimension of two-dimensional
        ' arrays. Form 4 raises it first, and form 5 resets it to zero before computing its own.
        Dim xMaxNumHeats As Integer                                                                                                                                                  'FMC5410C
        Dim xMaxNumRaces As Integer                                                                                                                                                  'FME5400
        Dim xMaxNumTPI As Integer                                                                                                                                                    'FME5410C
        ' Largest line count over all heats in form 5. It sizes arrays, and it also sets how many
        ' hat-colour and custom-ID entries are read.
        Dim xMaxNumLines As Integer                                                                                                                                                  'FMC5410C

        Dim MyString As String
        Dim MyData As String

        '******************************************************************************************************************************************************************** Form 1
        CC.Read_Only = FileStream.ReadLine
        ' The second line holds one digit per form: position 1 for form 1 through position 8 for
        ' form 8. Zero means not saved and any other digit means saved. If the line is shorter
        ' than eight characters, Mid returns an empty string and CInt throws. A non-digit
        ' character also makes CInt throw.
        MyString = FileStream.ReadLine
        For s = 1 To 8
            If CInt(Mid(MyString, s, 1)) = 0 Then
                ' sp_FormIsSaved is module-level, so these flags outlive this call. Below, they
                ' decide which whole sections are present in the stream.
                sp_FormIsSaved(s) = False
            Else
                sp_FormIsSaved(s) = True
            End If
        Next s
        ' The third line uses the same one-digit-per-form layout. Only row 1 of
        ' sp_FormHasMandentoryData is filled here, and nothing further down reads it.
        MyString = FileStream.ReadLine
        For s = 1 To 8
            If CInt(Mid(MyString, s, 1)) = 0 Then
                sp_FormHasMandentoryData(1, s) = False
            Else
                sp_FormHasMandentoryData(1, s) = True
            End If
        Next s
        ' The twelve header lines are present only when form 1 was saved. Otherwise the stream
        ' moves straight on to the two logo lines.
        If sp_FormIsSaved(1) = True Then
            CC.CompID = FileStream.ReadLine
            CC.CompName = FileStream.ReadLine
            CC.CompPlace = FileStream.ReadLine
            CC.CompDate = FileStream.ReadLine
            CC.OneDayComp = FileStream.ReadLine
            ' CompType read here selects which entrant layout is read in form 3 and how wide the
            ' rider and pony tables are in form 5.
            CC.CompType = FileStream.ReadLine                                                                                                                        'FMC5410A
            CC.NumSessions = FileStream.ReadLine                                                                                                                     'FMC5410C
            ' NumSemiFinals also decides whether the semi-final population line exists near the
            ' end of form 5. There it is present only when this value is exactly 1.
            CC.NumSemiFinals = FileStream.ReadLine                                                                                                       'FMC3101A     'FMC5410C
            CC.NumFinals = FileStream.ReadLine                                                                                                                       'FMC5410C
            CC.UseMultiLguPrints = FileStream.ReadLine                                                                                                   'FMC3201      'M013-408-F1
            CC.CompStartDate = FileStream.ReadLine
            CC.CompEndDate = FileStream.ReadLine
            ' Slots are counted sessions, then semi-finals, then finals, as the A-final loop below
            ' shows by starting after sessions plus semi-finals. Example: 3 sessions, 1 semi-final
            ' and 2 finals give 6 slots, with the finals at slots 5 and 6.
            TotNumSesSFFin = CC.NumSessions + CC.NumSemiFinals + CC.NumFinals                                                                                        'FMC5410C
        End If
        ' Called whether or not the header was read, so it receives whatever counts CC already
        ' held. FC is copied from CC.LastFinal after the call. It bounds most per-slot read loops
        ' in forms 5, 7 and 8.
        Call CreateFirstLast(1, CC.NumSessions, CC.NumSemiFinals, CC.NumFinals)                                                                                      'FMC5410C
        FC = CC.LastFinal                                                                                                                                            'FMC5400
        ' The two logo lines are read unconditionally, between the form 1 header and the form 2
        ' block.
        CC.UpperLeftLogo = FileStream.ReadLine
        CC.UpperRightLogo = FileStream.ReadLine

        '******************************************************************************************************************************************************************** Form 2
        If sp_FormIsSaved(2) = True Then
            ' Form 2 first gives one race count per slot, then each slot's race list in slot
            ' order. The counts read first decide how many race lines belong to each slot.
            CC.SpecifyRacesIndividualy = FileStream.ReadLine
            For s = 1 To TotNumSesSFFin                                                                                                                              'FMC5410C
                CC.NumRaces(s) = FileStream.ReadLine
            Next s
            CC.MaxNumRaces = FileStream.ReadLine
            CC.RaceType = FileStream.ReadLine
            ' Race lists are stored back to back. Example: slots with 4, 4 and 6 races give 14
            ' race lines after the MaxNumRaces and RaceType lines.
            For s = 1 To TotNumSesSFFin                                                                                                                              'FMC5410C
                For T = 1 To CC.NumRaces(s)
                    CC.Races(s, T) = FileStream.ReadLine
                Next T
            Next s
            ' Only final slots carry A-final data. Element 0 of each row is a flag line. When it
            ' is True, one more line per race of that final follows; otherwise the next final's
            ' flag comes at once. With 3 sessions, 1 semi-final and 2 finals, this loop visits
            ' slots 5 and 6.
            For s = CC.NumSessions + CC.NumSemiFinals + 1 To TotNumSesSFFin                                                                                          'FMC5410C
                CC.AfinalOnly(s, 0) = FileStream.ReadLine
                If CC.AfinalOnly(s, 0) = True Then
                    For T = 1 To CC.NumRaces(s)
                        CC.AfinalOnly(s, T) = FileStream.ReadLine
                    Next T
                End If
            Next s

            CC.NumTBRaces = FileStream.ReadLine
            ' ReDim allocates indexes 0 to NumTBRaces and drops any earlier contents. Index 0 is
            ' never filled. A count of zero leaves a one-element array and reads no race lines.
            ReDim CC.TB_Race(CC.NumTBRaces)
            For T = 1 To CC.NumTBRaces
                CC.TB_Race(T) = FileStream.ReadLine
            Next T
            CC.UseSwapRacesInEvenHeats = FileStream.ReadLine
            ' Any positive value means one extra line per slot follows. Zero or less means none
            ' are present and the form 2 block ends here.
            If CC.UseSwapRacesInEvenHeats > 0 Then
                For s = 1 To TotNumSesSFFin
                    CC.SwapRacesInThisSession(s) = FileStream.ReadLine
                Next s
            End If
        End If

        '******************************************************************************************************************************************************************** Form 3
        If sp_FormIsSaved(3) = True Then
            ' NumTPI and the national-flag setting are read for every competition type. Only the
            ' per-entry block after them depends on CompType.
            CC.NumTPI = FileStream.ReadLine
            CC.UseNationalFlags = FileStream.ReadLine
            ' CompType must be exactly Ind, Pair or Team. Any other text matches no case, no entry
            ' lines are read, and the next form's data follows directly.
            Select Case CC.CompType
                Case "Ind"                                                                                                                                           'FMC5410B        'FMC5410D
                    ' Each ReDim starts the array afresh with bounds 0 to NumTPI, discarding
                    ' earlier entries. Entries are filled from 1, so index 0 keeps its default
                    ' value.
                    ReDim CC.IndColour(CC.NumTPI)
                    ReDim CC.IndRider(CC.NumTPI)
                    ReDim CC.IndNationality(CC.NumTPI)
                    ReDim CC.IndAge(CC.NumTPI)
                    ReDim CC.IndPony(CC.NumTPI)
                    ReDim CC.IndPhone(CC.NumTPI)
                    ReDim CC.IndEmail(CC.NumTPI)
                    ReDim CC.IndGuardianName(CC.NumTPI)
                    ReDim CC.IndGuardianPhone(CC.NumTPI)
                    ReDim CC.IndGuardianEmail(CC.NumTPI)
                    ReDim CC.IndAddInfo(CC.NumTPI)
                    ' Each individual entry takes eleven consecutive lines in this fixed order,
                    ' from colour through additional info. Example: 5 entries take 55 lines.
                    For T = 1 To CC.NumTPI                                                                                                                           'FMC5410B
                        CC.IndColour(T) = FileStream.ReadLine
                        CC.IndRider(T) = FileStream.ReadLine
                        CC.IndNationality(T) = FileStream.ReadLine
                        CC.IndAge(T) = FileStream.ReadLine
                        CC.IndPony(T) = FileStream.ReadLine
                        CC.IndPhone(T) = FileStream.ReadLine
                        CC.IndEmail(T) = FileStream.ReadLine
                        CC.IndGuardianName(T) = FileStream.ReadLine
                        CC.IndGuardianPhone(T) = FileStream.ReadLine
                        CC.IndGuardianEmail(T) = FileStream.ReadLine
                        CC.IndAddInfo(T) = FileStream.ReadLine
                    Next T
                Case "Pair"                                                                                                                                          'FMC5410B        'FMC5410D
                    ReDim CC.PairName(CC.NumTPI)
                    ReDim CC.PairColour(CC.NumTPI)
                    ReDim CC.PairNationality(CC.NumTPI, 2)                                                                                                           'FMC5410C
                    ReDim CC.PairRider(CC.NumTPI, 2)                                                                                                                 'FMC5410C
                    ReDim CC.PairAge(CC.NumTPI, 2)                                                                                                                   'FMC5410C
                    ReDim CC.PairPony(CC.NumTPI, 2)                                                                                                                  'FMC5410C
                    ReDim CC.PairPhone(CC.NumTPI, 2)                                                                                                                 'FMC5410C
                    ReDim CC.PairEmail(CC.NumTPI, 2)                                                                                                                 'FMC5410C
                    ReDim CC.PairGuardianName(CC.NumTPI, 2)
                    ReDim CC.PairGuardianPhone(CC.NumTPI, 2)
                    ReDim CC.PairGuardianEmail(CC.NumTPI, 2)
                    ReDim CC.PairAddInfo(CC.NumTPI)
                    ' Each pair entry is name and colour, then nine lines for each of the two
                    ' riders, then one shared info line: 21 lines per pair. Nationality is held
                    ' per rider here, while teams hold one nationality per team.
                    For T = 1 To CC.NumTPI                                                                                                                           'FMC5410B
                        CC.PairName(T) = FileStream.ReadLine
                        CC.PairColour(T) = FileStream.ReadLine
                        For n = 1 To 2
                            CC.PairRider(T, n) = FileStream.ReadLine
                            CC.PairNationality(T, n) = FileStream.ReadLine
                            CC.PairAge(T, n) = FileStream.ReadLine
                            CC.PairPony(T, n) = FileStream.ReadLine
                            CC.PairPhone(T, n) = FileStream.ReadLine
                            CC.PairEmail(T, n) = FileStream.ReadLine
                            CC.PairGuardianName(T, n) = FileStream.ReadLine
                            CC.PairGuardianPhone(T, n) = FileStream.ReadLine
                            CC.PairGuardianEmail(T, n) = FileStream.ReadLine
                        Next n
                        CC.PairAddInfo(T) = FileStream.ReadLine
                    Next T
                Case "Team"                                                                                                                                          'FMC5410B        'FMC5410D
                    ReDim CC.TeamName(CC.NumTPI)
                    ReDim CC.TeamColour(CC.NumTPI)                                                                                                                   'FMC004
                    ReDim CC.TeamNationality(CC.NumTPI)                                                                                                              'FMC5410B
                    ReDim CC.TeamRider(CC.NumTPI, 6)                                                                                                                 'FMC5410C
                    ReDim CC.TeamAge(CC.NumTPI, 6)                                                                                                                   'FMC5410C
                    ReDim CC.TeamPony(CC.NumTPI, 6)                                                                                                                  'FMC5410C
                    ReDim CC.TeamPhone(CC.NumTPI, 6)                                                                                                                 'FMC5410C
                    ReDim CC.TeamEmail(CC.NumTPI, 6)                                                                                                                 'FMC5410C
                    ReDim CC.TeamNumRiders(CC.NumTPI)                                                                                                                'FMC5410B
                    ReDim CC.TeamGuardianName(CC.NumTPI, 6)
                    ReDim CC.TeamGuardianPhone(CC.NumTPI, 6)
                    ReDim CC.TeamGuardianEmail(CC.NumTPI, 6)
                    ReDim CC.TeamAddInfo(CC.NumTPI)
                    ' Each team is name, colour and nationality, then eight lines for each of six
                    ' rider slots, then the rider count and info: 53 lines per team. All six slots
                    ' are read whatever TeamNumRiders says, because that count comes after them in
                    ' the stream.
                    For T = 1 To CC.NumTPI                                                                                                                           'FMC5410B
                        CC.TeamName(T) = FileStream.ReadLine
                        CC.TeamColour(T) = FileStream.ReadLine                                                                                                       'FMC004
                        CC.TeamNationality(T) = FileStream.ReadLine
                        For n = 1 To 6                                                                                                                               'FMC5410C
                            CC.TeamRider(T, n) = FileStream.ReadLine
                            CC.TeamAge(T, n) = FileStream.ReadLine
                            CC.TeamPony(T, n) = FileStream.ReadLine
                            CC.TeamPhone(T, n) = FileStream.ReadLine
                            CC.TeamEmail(T, n) = FileStream.ReadLine
                            CC.TeamGuardianName(T, n) = FileStream.ReadLine
                            CC.TeamGuardianPhone(T, n) = FileStream.ReadLine
                            CC.TeamGuardianEmail(T, n) = FileStream.ReadLine
                        Next n
                        CC.TeamNumRiders(T) = FileStream.ReadLine                                                                                                    'FMC5410B
                        CC.TeamAddInfo(T) = FileStream.ReadLine
                    Next T
            End Select
        End If

        '******************************************************************************************************************************************************************** Form 4
        If sp_FormIsSaved(4) = True Then
            ' Form 4 holds the draw. DrawMode decides whether the parts-done line is present and
            ' whether each draw position below has two or three lines.
            CC.MaxDefLines = FileStream.ReadLine
            CC.MaxNumLines = FileStream.ReadLine
            CC.DrawMode = FileStream.ReadLine                                                                                                            'FMC5410C(In an earlier version!)
            CC.DrawQuality = FileStream.ReadLine                                                                                                                     'FMC005
            CC.DrawValidationType = FileStream.ReadLine                                                                                                              'FMC006
            If CC.DrawMode = "IMGADraw" Then                                                                                                           'M014-228-01 I
                CC.IMGADrawPartsDone = FileStream.ReadLine
            End If
            ' NumHeats is sized to CC.LastFinal but filled only for slots spFirstSession through
            ' CC.LastSession. Any slot outside that range keeps its default. The running maximum
            ' starts from zero as a fresh local.
            ReDim CC.NumHeats(CC.LastFinal)                                                                                                                  'FMC5410C
            For s = spFirstSession To CC.LastSession                                                                                                         'FMC5410C
                CC.NumHeats(s) = FileStream.ReadLine
                If xMaxNumHeats < CC.NumHeats(s) Then xMaxNumHeats = CC.NumHeats(s)
            Next s
            ' The second dimension takes the largest heat count so every heat of every slot fits.
            ' Example: heat counts 2, 3 and 2 give a width of 3.
            ReDim CC.NumLines(CC.LastFinal, xMaxNumHeats)
            For s = spFirstSession To CC.LastSession                                                                                                         'FMC5410C
                For k = 1 To CC.NumHeats(s)
                    CC.NumLines(s, k) = FileStream.ReadLine
                Next k
            Next s
            ' The draw arrays take their line dimension from GlobVar.MaxNumLines rather than from
            ' values in this stream. Their first dimension comes from CC.NumSessions.
            ReDim CC.DrawNumber(CC.NumSessions, xMaxNumHeats, GlobVar.MaxNumLines)
            ReDim CC.DrawName(CC.NumSessions, xMaxNumHeats, GlobVar.MaxNumLines)
            ReDim CC.DrawFlag(CC.NumSessions, xMaxNumHeats, GlobVar.MaxNumLines)
            ' Each draw position is three lines in IMGADraw mode (number, name, flag) and two
            ' lines otherwise. Example: a session with heats of 4 and 5 lines takes 27 lines in
            ' IMGADraw mode and 18 in any other mode.
            For s = spFirstSession To CC.LastSession                                                                                                         'FMC5410C
                For k = 1 To CC.NumHeats(s)
                    For L = 1 To CC.NumLines(s, k)
                        If CC.DrawMode = "IMGADraw" Then                                                                                                     'FMC006
                            CC.DrawNumber(s, k, L) = FileStream.ReadLine
                        End If                                                                                                                               'FMC006
                        CC.DrawName(s, k, L) = FileStream.ReadLine
                        CC.DrawFlag(s, k, L) = FileStream.ReadLine
                    Next L
                Next k
            Next s
            ' Three referee/arena pairs follow, interleaved so each assistant-referee type line is
            ' followed by its arena-party line: six lines in total.
            ReDim CC.AssistantRefereesType(3)
            ReDim CC.ArenaPartyType(3)
            For T = 1 To 3
                CC.AssistantRefereesType(T) = FileStream.ReadLine
                CC.ArenaPartyType(T) = FileStream.ReadLine
            Next T
        End If

        '******************************************************************************************************************************************************************** Form 5
        If sp_FormIsSaved(5) = True Then
            ' LC and FC both hold CC.LastFinal here. Array bounds use LC while read loops use FC,
            ' so changing one without the other changes how sizes and loops line up.
            LC = CC.LastFinal
            ' The maxima are reset because form 4 already raised xMaxNumHeats from its own heat
            ' counts. Without the reset, the arrays here would be sized from the draw's heats
            ' instead of from these.
            xMaxNumHeats = 0
            xMaxNumRaces = 0
            xMaxNumLines = 0
            ' Heading lines are read into MyData and discarded. They only hold positions in the
            ' stream, and their text is checked only at the Num Lines heading in auto-test mode.
            MyData = FileStream.ReadLine                  ' a heading
            CC.OssStatus = FileStream.ReadLine
            MyData = FileStream.ReadLine                  ' a heading
            ReDim CC.OssNumHeats(LC)                                                                                                                         'FMC5400
            ' One heat count per slot from 1 to FC. Their maximum sizes the heat dimension of
            ' every per-heat array in form 5.
            For s = 1 To FC                                                                                                                                  'FMC5400
                CC.OssNumHeats(s) = FileStream.ReadLine
            Next s
            For s = 1 To LC                                                                                                                                  'FMC5400
                If xMaxNumHeats < CC.OssNumHeats(s) Then xMaxNumHeats = CC.OssNumHeats(s)
            Next s

            MyData = FileStream.ReadLine                  ' a heading
            ' Race counts are read for slots 1 to TotNumSesSFFin, while most other per-heat blocks
            ' here loop to FC.
            ReDim CC.OsxNumRaces(LC, xMaxNumHeats)                                                                                                           'FMC5400
            For s = 1 To TotNumSesSFFin                                                                                                                              'FMC5410C
                For k = 1 To CC.OssNumHeats(s)
                    CC.OsxNumRaces(s, k) = FileStream.ReadLine
                Next k
            Next s
            ' The race maximum covers every heat of every slot. Example: heats with 5, 6 and 4
            ' races give 6. That becomes the race dimension of OssRS, OsxRaces, OssRRE and OssRRS.
            xMaxNumRaces = 0
            For s = 1 To LC                                                                                                                                  'FMC5400
                For k = 1 To CC.OssNumHeats(s)
                    If xMaxNumRaces < CC.OsxNumRaces(s, k) Then xMaxNumRaces = CC.OsxNumRaces(s, k)
                Next k
            Next s

            MyData = FileStream.ReadLine                  ' a heading
            ' In auto-test mode, this heading is compared with its expected start as a sync check.
            ' A mismatch only shows a message box; reading continues from the same position.
            If tpAutoTest = True Then
                If Left(MyData, 9) <> "Num Lines" Then
                    MsgBox("Out Of Sync at Num Lines.")
                End If
            End If
            ReDim CC.OssNumLines(LC, xMaxNumHeats)                                                                                                           'FMC5400
            For s = 1 To FC                                                                                                                                  'FMC5400
                For k = 1 To CC.OssNumHeats(s)
                    CC.OssNumLines(s, k) = FileStream.ReadLine
                Next k
            Next s
            ' This maximum sizes the draw, result and TBeF arrays. It also fixes how many
            ' hat-colour and custom-ID entries are read further down.
            For s = 1 To LC                                                                                                                                  'FMC5400
                For k = 1 To CC.OssNumHeats(s)
                    If xMaxNumLines < CC.OssNumLines(s, k) Then xMaxNumLines = CC.OssNumLines(s, k)
                Next k
            Next s

            MyData = FileStream.ReadLine                  ' a heading
            ReDim CC.OssHS(LC, xMaxNumHeats)                                                                                                                 'FMC5400
            ' One line per heat in slot-then-heat order, each converted by String2HS before
            ' storing.
            For s = 1 To FC                                                                                                                                  'FMC5400
                For k = 1 To CC.OssNumHeats(s)
                    CC.OssHS(s, k) = String2HS(FileStream.ReadLine)
                Next k
            Next s

            MyData = FileStream.ReadLine                  ' a heading
            ReDim CC.OssRS(LC, xMaxNumHeats, xMaxNumRaces)                                                                                                   'FMC5400
            ' One line per race of each heat, converted by String2RS. Race counts come from
            ' OsxNumRaces, so that block has to be read before this one.
            For s = 1 To FC                                                                                                                                  'FMC5400
                For k = 1 To CC.OssNumHeats(s)
                    For J = 1 To CC.OsxNumRaces(s, k)
                        CC.OssRS(s, k, J) = String2RS(FileStream.ReadLine)
                    Next J
                Next k
            Next s

            MyData = FileStream.ReadLine                  ' a heading
            ReDim CC.OsxAdvancedRacesMode(LC)                                                                                                                'FMC5400
            ' One mode value per slot up to TotNumSesSFFin. It decides below whether a slot's race
            ' list is stored once or once per heat.
            For s = 1 To TotNumSesSFFin                                                                                                                              'FMC5410C
                CC.OsxAdvancedRacesMode(s) = FileStream.ReadLine
            Next s

            MyData = FileStream.ReadLine                  ' a heading
            ReDim CC.OsxRaces(LC, xMaxNumHeats, xMaxNumRaces)                                                                                                'FMC5400
            For s = 1 To FC                                                                                                                                  'FMC5400
                ' When the mode is False, only heat 1's race list is in the stream, and it is
                ' copied to every later heat by race position. Example: a slot with 3 heats of 5
                ' races reads 5 lines in this mode and 15 lines in advanced mode.
                If CC.OsxAdvancedRacesMode(s) = False Then
                    For J = 1 To CC.OsxNumRaces(s, 1)
                        CC.OsxRaces(s, 1, J) = FileStream.ReadLine
                    Next J
                    For k = 2 To CC.OssNumHeats(s)
                        For J = 1 To CC.OsxNumRaces(s, k)
                            CC.OsxRaces(s, k, J) = CC.OsxRaces(s, 1, J)
                        Next J
                    Next k
                Else
                    For k = 1 To CC.OssNumHeats(s)
                        For J = 1 To CC.OsxNumRaces(s, k)
                            CC.OsxRaces(s, k, J) = FileStream.ReadLine
                        Next J
                    Next k
                End If
            Next s

            MyData = FileStream.ReadLine                  ' a heading
            ReDim CC.OssNumTPI(LC)
            ' One entrant count per slot. The array is sized by LC and filled up to FC.
            For s = 1 To FC                                                                                                                                  'FMC5400
                CC.OssNumTPI(s) = FileStream.ReadLine
            Next s

            MyData = FileStream.ReadLine                  ' a heading
            ReDim CC.OssDraw(LC, xMaxNumHeats, xMaxNumLines)                                                                                                 'FMC5400
            ' One draw line per line position of each heat, ordered by slot, then heat, then line.
            For s = 1 To FC                                                                                                                                  'FMC5400
                For k = 1 To CC.OssNumHeats(s)
                    For L = 1 To CC.OssNumLines(s, k)
                        CC.OssDraw(s, k, L) = FileStream.ReadLine
                    Next L
                Next k
            Next s

            MyData = FileStream.ReadLine                  ' a heading
            ReDim CC.OssRRE(LC, xMaxNumHeats, xMaxNumRaces, xMaxNumLines)                                                                                    'FMC5400
            ReDim CC.OssRRS(LC, xMaxNumHeats, xMaxNumRaces, xMaxNumLines)                                                                                    'FMC5400
            ' For each race, every line position contributes two consecutive lines: the RRE value,
            ' then the RRS value. Example: 2 heats of 4 races with 6 lines each take 2 × 4 × 6 × 2
            ' = 96 lines.
            For s = 1 To FC                                                                                                                                  'FMC5400
                For k = 1 To CC.OssNumHeats(s)
                    For J = 1 To CC.OsxNumRaces(s, k)
                        For L = 1 To CC.OssNumLines(s, k)
                            CC.OssRRE(s, k, J, L) = FileStream.ReadLine
                            CC.OssRRS(s, k, J, L) = FileStream.ReadLine
                        Next L
                    Next J
                Next k
            Next s

            MyData = FileStream.ReadLine                  ' a heading
            CC.TotalsOnly = Text2Boolean(FileStream.ReadLine)
            ' OssTRRE is reallocated in every case, which clears it, but it is filled only when
            ' TotalsOnly is True. Otherwise no lines for it are in the stream.
            ReDim CC.OssTRRE(LC, xMaxNumHeats, xMaxNumLines)                                                                                                 'FMC5400
            If CC.TotalsOnly = True Then
                For s = 1 To FC                                                                                                                                   'FMC5400
                    For k = 1 To CC.OssNumHeats(s)
                        For L = 1 To CC.OssNumLines(s, k)
                            CC.OssTRRE(s, k, L) = FileStream.ReadLine
                        Next L
                    Next k
                Next s
            End If

            MyData = FileStream.ReadLine                  ' a heading
            ReDim CC.OssUsePP(LC, xMaxNumHeats)                                                                                                              'FMC5400
            ' One line per heat, in slot-then-heat order.
            For s = 1 To FC                                                                                                                                  'FMC5400
                For k = 1 To CC.OssNumHeats(s)
                    CC.OssUsePP(s, k) = FileStream.ReadLine
                Next k
            Next s

            MyData = FileStream.ReadLine                  ' a heading
            ReDim CC.OssPP(LC, xMaxNumHeats, xMaxNumLines)                                                                                                   'FMC5400
            ' One line per line position of every heat, in the same order as the draw block.
            For s = 1 To FC                                                                                                                                  'FMC5400
                For k = 1 To CC.OssNumHeats(s)
                    For L = 1 To CC.OssNumLines(s, k)
                        CC.OssPP(s, k, L) = FileStream.ReadLine
                    Next L
                Next k
            Next s

            MyData = FileStream.ReadLine                  ' a heading
            ReDim CC.OssTotal(LC, xMaxNumHeats, xMaxNumLines)                                                                                                'FMC5400
            ReDim CC.OssCF(LC, xMaxNumHeats, xMaxNumLines)                                                                                                   'FMC5400
            ReDim CC.OssGT(LC, xMaxNumHeats, xMaxNumLines)                                                                                                   'FMC5400
            ReDim CC.OssPos(LC, xMaxNumHeats, xMaxNumLines)                                                                                                  'FMC5400
            ' Each line position contributes four consecutive lines: the total, CF, GT and
            ' position values, in that order.
            For s = 1 To FC                                                                                                                                  'FMC5400
                For k = 1 To CC.OssNumHeats(s)
                    For L = 1 To CC.OssNumLines(s, k)
                        CC.OssTotal(s, k, L) = FileStream.ReadLine
                        CC.OssCF(s, k, L) = FileStream.ReadLine
                        CC.OssGT(s, k, L) = FileStream.ReadLine
                        CC.OssPos(s, k, L) = FileStream.ReadLine
                    Next L
                Next k
            Next s

            MyData = FileStream.ReadLine                  ' a heading
            ' TotNumTPIs sizes these entrant tables independently of NumTPI from form 3.
            CC.TotNumTPIs = FileStream.ReadLine
            ReDim CC.OssTPIName(CC.TotNumTPIs)
            ReDim CC.OssTPIColour(CC.TotNumTPIs)
            ' The second dimension follows the entry size: six slots for Team, two for Pair, one
            ' for Ind. With any other CompType, the rider and pony arrays keep whatever they held
            ' before.
            Select Case CC.CompType
                Case "Team"
                    ReDim CC.OssTPIRiderName(CC.TotNumTPIs, 6)
                    ReDim CC.OssTPIPonyName(CC.TotNumTPIs, 6)
                Case "Pair"
                    ReDim CC.OssTPIRiderName(CC.TotNumTPIs, 2)
                    ReDim CC.OssTPIPonyName(CC.TotNumTPIs, 2)
                Case "Ind"
                    ReDim CC.OssTPIRiderName(CC.TotNumTPIs, 1)
                    ReDim CC.OssTPIPonyName(CC.TotNumTPIs, 1)
            End Select
            ' Each entrant starts with name and colour, then alternates rider and pony lines per
            ' slot. That gives 14 lines for a team, 6 for a pair and 4 for an individual. Any
            ' other CompType reads only the two leading lines.
            For T = 1 To CC.TotNumTPIs
                CC.OssTPIName(T) = FileStream.ReadLine
                CC.OssTPIColour(T) = FileStream.ReadLine
                Select Case CC.CompType
                    Case "Team"
                        For n = 1 To 6
                            CC.OssTPIRiderName(T, n) = FileStream.ReadLine
                            CC.OssTPIPonyName(T, n) = FileStream.ReadLine
                        Next n
                    Case "Pair"
                        For n = 1 To 2
                            CC.OssTPIRiderName(T, n) = FileStream.ReadLine
                            CC.OssTPIPonyName(T, n) = FileStream.ReadLine
                        Next n
                    Case "Ind"
                        CC.OssTPIRiderName(T, 1) = FileStream.ReadLine
                        CC.OssTPIPonyName(T, 1) = FileStream.ReadLine
                End Select
            Next T
            MyData = FileStream.ReadLine                  ' a heading
            ' Reset before each tie-break block, so the second block is not sized by the first
            ' block's largest group.
            xMaxNumTPI = 0
            ' Each tie-break block begins with an existence flag. When it is False, the block is
            ' that single line and the next heading follows.
            CC.TB1_Exists = Text2Boolean(FileStream.ReadLine)
            If CC.TB1_Exists = True Then
                ' Status and group count come first, then four lines per group. Per-entry rows
                ' come only after all group headers, because their width depends on the largest
                ' group. Example: groups of 4, 7 and 3 give 12 header lines, arrays of 0 to 3 by 0
                ' to 7, and 42 entry lines.
                CC.TB1_Status = String2TBS(FileStream.ReadLine)
                CC.TB1_NumGroups = FileStream.ReadLine
                ReDim CC.TB1_NumTPIinGroups(CC.TB1_NumGroups)
                ReDim CC.TB1_GroupDescription(CC.TB1_NumGroups)
                ReDim CC.TB1_StartLowestFinal(CC.TB1_NumGroups)
                ReDim CC.TB1_Processed(CC.TB1_NumGroups)
                For s = 1 To CC.TB1_NumGroups
                    CC.TB1_NumTPIinGroups(s) = FileStream.ReadLine
                    CC.TB1_GroupDescription(s) = FileStream.ReadLine
                    CC.TB1_StartLowestFinal(s) = FileStream.ReadLine
                    CC.TB1_Processed(s) = FileStream.ReadLine
                Next s
                For s = 1 To CC.TB1_NumGroups
                    If xMaxNumTPI < CC.TB1_NumTPIinGroups(s) Then xMaxNumTPI = CC.TB1_NumTPIinGroups(s)
                Next s
                ReDim CC.TB1_Pos(CC.TB1_NumGroups, xMaxNumTPI)
                ReDim CC.TB1_Name(CC.TB1_NumGroups, xMaxNumTPI)
                ReDim CC.TB1_Points(CC.TB1_NumGroups, xMaxNumTPI)
                ' Each entry is three lines: position, name, points. A group reads only its own
                ' count, so positions beyond it stay at their defaults.
                For s = 1 To CC.TB1_NumGroups
                    For k = 1 To CC.TB1_NumTPIinGroups(s)
                        CC.TB1_Pos(s, k) = FileStream.ReadLine
                        CC.TB1_Name(s, k) = FileStream.ReadLine
                        CC.TB1_Points(s, k) = FileStream.ReadLine
                    Next k
                Next s
            End If


            MyData = FileStream.ReadLine                  ' a heading
            xMaxNumTPI = 0
            ' Same layout as the first tie-break block, read into the TB2 fields.
            CC.TB2_Exists = Text2Boolean(FileStream.ReadLine)
            If CC.TB2_Exists = True Then
                CC.TB2_Status = String2TBS(FileStream.ReadLine)
                CC.TB2_NumGroups = FileStream.ReadLine
                ReDim CC.TB2_NumTPIinGroups(CC.TB2_NumGroups)
                ReDim CC.TB2_GroupDescription(CC.TB2_NumGroups)
                ReDim CC.TB2_StartLowestFinal(CC.TB2_NumGroups)
                ReDim CC.TB2_Processed(CC.TB2_NumGroups)
                For s = 1 To CC.TB2_NumGroups
                    CC.TB2_NumTPIinGroups(s) = FileStream.ReadLine
                    CC.TB2_GroupDescription(s) = FileStream.ReadLine
                    CC.TB2_StartLowestFinal(s) = FileStream.ReadLine
                    CC.TB2_Processed(s) = FileStream.ReadLine
                Next s
                For s = 1 To CC.TB2_NumGroups
                    If xMaxNumTPI < CC.TB2_NumTPIinGroups(s) Then xMaxNumTPI = CC.TB2_NumTPIinGroups(s)
                Next s
                ReDim CC.TB2_Pos(CC.TB2_NumGroups, xMaxNumTPI)
                ReDim CC.TB2_Name(CC.TB2_NumGroups, xMaxNumTPI)
                ReDim CC.TB2_Points(CC.TB2_NumGroups, xMaxNumTPI)
                For s = 1 To CC.TB2_NumGroups
                    For k = 1 To CC.TB2_NumTPIinGroups(s)
                        CC.TB2_Pos(s, k) = FileStream.ReadLine
                        CC.TB2_Name(s, k) = FileStream.ReadLine
                        CC.TB2_Points(s, k) = FileStream.ReadLine
                    Next k
                Next s
            End If


            MyData = FileStream.ReadLine                  ' a heading
            ' Only the heats of slot FC are read, but these arrays use the maxima over all slots
            ' up to LC, which equals FC, so every heat and line of that slot fits.
            ReDim CC.TBeF(xMaxNumHeats)                                                                                                                      'M013-403
            ReDim CC.TBeFPos(xMaxNumHeats, xMaxNumLines)                                                                                                     'M013-403
            ReDim CC.TBeFGroup(xMaxNumHeats, xMaxNumLines)                                                                                                   'M013-403
            ' Each heat is one line, followed by two lines (position, group) per line position of
            ' that heat.
            For k = 1 To CC.OssNumHeats(FC)                                                                                                                  'M013-410
                CC.TBeF(k) = FileStream.ReadLine
                For L = 1 To CC.OssNumLines(FC, k)                                                                                                           'M013-403
                    CC.TBeFPos(k, L) = FileStream.ReadLine
                    CC.TBeFGroup(k, L) = FileStream.ReadLine
                Next L
            Next k


            MyData = FileStream.ReadLine                  ' a heading
            ' A run of settings follows. Most are single lines, and flag lines are converted with
            ' Text2Boolean.
            CC.SesPreResCreated = FileStream.ReadLine                                                                                                    'M013-113-01
            CC.OSSTestMode = Text2Boolean(FileStream.ReadLine)                                                                                           'M013-408-01
            CC.OSSAutoUploadMode = Text2Boolean(FileStream.ReadLine)                                                                                     'M013-107
            ' The semi-final population line exists only when exactly one semi-final was declared
            ' in form 1. With zero or several, the next line is the ID type.
            If CC.NumSemiFinals = 1 Then                                                                                                                 'M013-408-02
                CC.SFPopMethod = GPC_SFPopMode(FileStream.ReadLine)                                                                                      'M013-408-02
            End If                                                                                                                                       'M013-408-02
            CC.OSSTPIIDType = FileStream.ReadLine                                                                                                        'M013-410
            CC.OSSCountBack = Text2Boolean(FileStream.ReadLine)                                                                                          'M013-410
            CC.CFtoFinals = Text2Boolean(FileStream.ReadLine)                                                                                            'M013-405-01
            CC.PosMode = Text2Boolean(FileStream.ReadLine)                                                                                               'M013-406
            CC.AssistLiveStream = Text2Boolean(FileStream.ReadLine)                                                                                      'M013-405-03
            CC.LowerFinals = Text2Boolean(FileStream.ReadLine)                                                                                           'M013-416
            ' The three lower-finals lines exist only when the preceding flag is True.
            If CC.LowerFinals = True Then                                                                                                                'M013-416
                CC.NumUpperFinals = FileStream.ReadLine                                                                                                  'M013-416
                CC.NumLowerFinals = FileStream.ReadLine                                                                                                  'M013-416
                CC.B_FinalNum = FileStream.ReadLine
            End If

            MyData = FileStream.ReadLine                  ' a heading
            ' The hat-colour list has xMaxNumLines entries, so its length in the stream depends on
            ' the largest line count in the heats above. Each entry is five lines: name, short
            ' code and three colour components.
            ReDim CC.OSSTPIHatColName(xMaxNumLines)
            ReDim CC.OSSTPIHatColShortCode(xMaxNumLines)
            ReDim CC.OSSTPIHatColor(xMaxNumLines)
            For L = 1 To xMaxNumLines
                CC.OSSTPIHatColName(L) = FileStream.ReadLine
                CC.OSSTPIHatColShortCode(L) = FileStream.ReadLine
                ' VB evaluates the three ReadLine arguments left to right, so the first line is
                ' red, the second green and the third blue. Color.FromArgb throws
                ' ArgumentException if any converted value is outside 0 to 255.
                CC.OSSTPIHatColor(L) = Color.FromArgb(FileStream.ReadLine, FileStream.ReadLine, FileStream.ReadLine)
            Next L

            MyData = FileStream.ReadLine                  ' a heading
            ' Sized before the flag is read, so the array exists and is cleared even when no IDs
            ' are stored. When the flag is True, xMaxNumLines ID lines follow.
            ReDim CC.OSSTPICustomID(xMaxNumLines)
            CC.OSSTPICustomIDUsed = Text2Boolean(FileStream.ReadLine)
            If CC.OSSTPICustomIDUsed = True Then
                For L = 1 To xMaxNumLines
                    CC.OSSTPICustomID(L) = FileStream.ReadLine
                Next L
            End If

            MyData = FileStream.ReadLine                  ' a heading
            ' Defaults are held in single-element arrays and used only at index 0.
            ReDim CC.DefaultStartWeekday(0)
            ReDim CC.DefaultStartTime(0)
            ReDim CC.DefaultArena(0)
            CC.DefaultStartWeekday(0) = FileStream.ReadLine
            ' DateTime.Parse uses the current culture and throws FormatException on text it cannot
            ' read. A time written under a different culture may fail or parse differently.
            CC.DefaultStartTime(0) = DateTime.Parse(FileStream.ReadLine)
            CC.DefaultArena(0) = FileStream.ReadLine
            ' The heat schedule is stored as three separate passes over all heats: every weekday
            ' first, then every start time, then every arena. It is not stored as one triple per
            ' heat.
            ReDim CC.HeatStartWeekday(LC, xMaxNumHeats)
            For s = 1 To FC
                For k = 1 To CC.OssNumHeats(s)
                    CC.HeatStartWeekday(s, k) = FileStream.ReadLine
                Next
            Next
            ReDim CC.HeatStartTime(LC, xMaxNumHeats)
            For s = 1 To FC
                For k = 1 To CC.OssNumHeats(s)
                    ' Same culture-dependent parsing as the default start time, once per heat of
                    ' every slot up to FC.
                    CC.HeatStartTime(s, k) = DateTime.Parse(FileStream.ReadLine)
                Next
            Next
            ReDim CC.HeatArena(LC, xMaxNumHeats)
            For s = 1 To FC
                For k = 1 To CC.OssNumHeats(s)
                    CC.HeatArena(s, k) = FileStream.ReadLine
                Next
            Next

            MyData = FileStream.ReadLine                  ' a heading
            CC.NumRaceNameOverrides = FileStream.ReadLine
            ' Each override is four consecutive lines filling columns 1 to 4. Column 0 of each row
            ' is never filled, and zero overrides read no lines.
            ReDim CC.RaceNameOverrideInfo(CC.NumRaceNameOverrides, 4)
            For T = 1 To CC.NumRaceNameOverrides
                CC.RaceNameOverrideInfo(T, 1) = FileStream.ReadLine
                CC.RaceNameOverrideInfo(T, 2) = FileStream.ReadLine
                CC.RaceNameOverrideInfo(T, 3) = FileStream.ReadLine
                CC.RaceNameOverrideInfo(T, 4) = FileStream.ReadLine
            Next T
        End If

        '******************************************************************************************************************************************************************** Form 6
        If sp_FormIsSaved(6) = True Then
            ' Form 6 is a heading followed by seventeen print-text lines in fixed order, with no
            ' counts or conditions.
            MyData = FileStream.ReadLine                  ' a heading
            CC.f6PrintType = FileStream.ReadLine                                                                                                             'FMC5410C(In an earlier version!)
            CC.f6Heading = FileStream.ReadLine
            CC.f6HeadingStd = FileStream.ReadLine
            CC.f6HeadingCust = FileStream.ReadLine
            CC.f6Header = FileStream.ReadLine
            CC.f6Footer = FileStream.ReadLine
            CC.f6AddText1 = FileStream.ReadLine
            CC.f6AddText2 = FileStream.ReadLine
            CC.f6GroupName = FileStream.ReadLine                                                                                                         'FMC004
            CC.f6TrainerName = FileStream.ReadLine                                                                                                       'FMC004
            CC.f6TrainerPhone = FileStream.ReadLine                                                                                                      'FMC004
            CC.f6RiderName = FileStream.ReadLine                                                                                                         'FMC004
            CC.f6RiderPhone = FileStream.ReadLine                                                                                                        'FMC004
            CC.f6PonyName = FileStream.ReadLine                                                                                                          'FMC004
            CC.f6CustHeadingText = FileStream.ReadLine
            CC.f6AddInfoText1 = FileStream.ReadLine
            CC.f6AddInfoText2 = FileStream.ReadLine
        End If

        '******************************************************************************************************************************************************************** Form 7
        If sp_FormIsSaved(7) = True Then
            ' Forms 7 and 8 share one layout: a heading, fourteen setting lines, per-slot heat and
            ' line counts, then a grid.
            MyData = FileStream.ReadLine                  ' a heading
            CC.ApWarnUserAboutTpiUpdates = FileStream.ReadLine                                                                                               'M013-111-0001
            CC.ApLinesSes = FileStream.ReadLine
            CC.ApLinesSF = FileStream.ReadLine
            CC.ApLinesFin = FileStream.ReadLine
            CC.ApDistSesNormal = FileStream.ReadLine
            CC.ApDistSfNormal = FileStream.ReadLine
            CC.ApDistFinNormal = FileStream.ReadLine
            CC.ApDistSesDouble = FileStream.ReadLine
            CC.ApDistSfDouble = FileStream.ReadLine
            CC.ApDistFinDouble = FileStream.ReadLine
            CC.ApMaxNumHeats = FileStream.ReadLine
            CC.ApMaxNumLines = FileStream.ReadLine
            ' Sized by the slot total and ApMaxNumHeats but filled only up to FC. Each slot's heat
            ' count is followed at once by its line counts. Example: 2 heats with 5 and 6 lines
            ' take three lines.
            ReDim CC.ApNumHeats(TotNumSesSFFin)                                                                                                              'FMC5410C
            ReDim CC.ApNumLines(TotNumSesSFFin, CC.ApMaxNumHeats)                                                                                            'FMC5410C
            For s = 1 To FC
                CC.ApNumHeats(s) = FileStream.ReadLine
                For k = 1 To CC.ApNumHeats(s)
                    CC.ApNumLines(s, k) = FileStream.ReadLine
                Next k
            Next s
            ' The grid is read densely. Every slot up to FC contributes ApMaxNumHeats ×
            ' ApMaxNumLines lines, whatever its own heat and line counts. Example: maxima of 3 and
            ' 8 give 24 lines per slot.
            ReDim CC.AP(TotNumSesSFFin, CC.ApMaxNumHeats, CC.ApMaxNumLines)                                                                                  'FMC5410C
            For s = 1 To FC
                For k = 1 To CC.ApMaxNumHeats
                    For L = 1 To CC.ApMaxNumLines
                        CC.AP(s, k, L) = FileStream.ReadLine
                    Next L
                Next k
            Next s
        End If

        '******************************************************************************************************************************************************************** Form 8
        If sp_FormIsSaved(8) = True Then
            MyData = FileStream.ReadLine                  ' a heading
            ' Mirrors form 7 line for line, storing into the Ar fields instead of the Ap fields.
            CC.ArWarnUserAboutTpiUpdates = FileStream.ReadLine                                                                                               'M013-111-0001
            CC.ArLinesSes = FileStream.ReadLine
            CC.ArLinesSF = FileStream.ReadLine
            CC.ArLinesFin = FileStream.ReadLine
            CC.ArDistSesNormal = FileStream.ReadLine
            CC.ArDistSfNormal = FileStream.ReadLine
            CC.ArDistFinNormal = FileStream.ReadLine
            CC.ArDistSesDouble = FileStream.ReadLine
            CC.ArDistSfDouble = FileStream.ReadLine
            CC.ArDistFinDouble = FileStream.ReadLine
            CC.ArMaxNumHeats = FileStream.ReadLine
            CC.ArMaxNumLines = FileStream.ReadLine
            ' As in form 7, the counts are sized by slot total and ArMaxNumHeats, and each slot's
            ' heat count is followed by its line counts.
            ReDim CC.ArNumHeats(TotNumSesSFFin)                                                                                                              'FMC5410C
            ReDim CC.ArNumLines(TotNumSesSFFin, CC.ArMaxNumHeats)                                                                                            'FMC5410C
            For s = 1 To FC
                CC.ArNumHeats(s) = FileStream.ReadLine
                For k = 1 To CC.ArNumHeats(s)
                    CC.ArNumLines(s, k) = FileStream.ReadLine
                Next k
            Next s
            ' Dense grid again: ArMaxNumHeats × ArMaxNumLines lines for every slot up to FC. This
            ' is the last block of the stream.
            ReDim CC.AR(TotNumSesSFFin, CC.ArMaxNumHeats, CC.ArMaxNumLines)                                                                                  'FMC5410C
            For s = 1 To FC
                For k = 1 To CC.ArMaxNumHeats
                    For L = 1 To CC.ArMaxNumLines
                        CC.AR(s, k, L) = FileStream.ReadLine
                    Next L
                Next k
            Next s
        End If

    End Sub
End Module
