' Loads a saved competition from a line-based text stream into the CompetitionData passed by
' reference, one value per line, in a fixed order that the saving code must match exactly. A line
' of eight digit flags says which of eight forms were saved, and each form's block is in the
' stream only when its flag is nonzero, so one missing or extra ReadLine shifts every later field.
' Counts read early (stages, heats, lines, races, TPIs) size the arrays and bound the loops of
' later blocks. The module-level sp_FormIsSaved flags and CC.LastFinal link the sections together.
Imports System.IO
Partial Public Module M3

    ''' <summary>
    ''' Reads from the stream's current position. ReadLine results go straight into CC members,
    ''' relying on Visual Basic's implicit conversion where a member is numeric or Boolean. A
    ''' malformed number, date or colour component throws from that conversion, and CC is left
    ''' holding whatever was read before the failure.
    ''' </summary>
    Private Sub xReadCompFile452(ByVal FileStream As StreamReader,
                                 ByRef CC As M13.CompetitionData)

        Dim iRace, Heat, Line As Integer
        Dim i, Ses, LastFinal, NumSesRaces As Integer
        Dim NumSessionsAndSemiFinals As Integer
        Dim Col, MaxNumPairs As Integer
        Dim NumHts, NumLns, NumRcs, NumPrs, NumLines As Integer
        Dim CCText As String

        ' Read before the flag lines, whatever the flags say.
        CC.Read_Only = FileStream.ReadLine
        '
        '  sp_FormIsSaved
        '
        CCText = FileStream.ReadLine
        '
        For y = 1 To 8
            ' Each of the first eight characters is one form's flag: "0" means not saved and any
            ' other digit means saved, so "10110000" marks forms 1, 3 and 4. A line shorter than
            ' eight characters makes Mid return an empty string, and CInt of that, or of a
            ' non-digit, throws.
            If CInt(Mid(CCText, y, 1)) = 0 Then
                sp_FormIsSaved(y) = False
            Else
                sp_FormIsSaved(y) = True
            End If
        Next y
        '
        ' sp_FormHasMandentoryData
        '
        CCText = FileStream.ReadLine
        '
        For y = 1 To 8
            ' Same one-digit-per-form encoding, stored in row 1 of sp_FormHasMandentoryData. Here
            ' these flags are only stored; they do not decide which blocks follow.
            If CInt(Mid(CCText, y, 1)) = 0 Then
                sp_FormHasMandentoryData(1, y) = False
            Else
                sp_FormHasMandentoryData(1, y) = True
            End If
        Next y
        '
        '     Competition
        '
        If sp_FormIsSaved(1) = True Then
            ' Twelve competition lines in fixed order. NumSessions, NumSemiFinals and NumFinals
            ' set the loop bounds of most later blocks.
            CC.CompID = FileStream.ReadLine
            CC.CompName = FileStream.ReadLine
            CC.CompPlace = FileStream.ReadLine
            CC.CompDate = FileStream.ReadLine
            CC.OneDayComp = FileStream.ReadLine
            CC.CompType = FileStream.ReadLine
            CC.NumSessions = FileStream.ReadLine
            CC.NumSemiFinals = FileStream.ReadLine
            CC.NumFinals = FileStream.ReadLine
            CC.UseMultiLguPrints = FileStream.ReadLine
            CC.CompStartDate = FileStream.ReadLine
            CC.CompEndDate = FileStream.ReadLine

            ' Sessions, semifinals and finals added together, e.g. 3 + 1 + 2 = 6 stages. If form 1
            ' was not saved this stays 0, and the later loops bounded by it read nothing.
            NumSessionsAndSemiFinals = CC.NumSessions + CC.NumSemiFinals + CC.NumFinals
        End If

        '
        '   Get First And LastFinal
        '
        CreateFirstLast(1, CC.NumSessions, CC.NumSemiFinals, CC.NumFinals)

        ' CC.LastFinal is read only after CreateFirstLast has run, so whatever that call stores
        ' there is the stage count the rest of the method uses.
        LastFinal = CC.LastFinal
        ' The two logo lines follow the form 1 block and are read whether or not form 1 was saved.
        CC.UpperLeftLogo = FileStream.ReadLine
        CC.UpperRightLogo = FileStream.ReadLine
        '
        '
        '   Races
        '
        If sp_FormIsSaved(2) = True Then
            ' The races block stores every stage's race count first, then MaxNumRaces and
            ' RaceType, and only then the race names. All counts are therefore known before any
            ' name line is read.
            CC.SpecifyRacesIndividualy = FileStream.ReadLine
            '
            For Ses = 1 To NumSessionsAndSemiFinals
                CC.NumRaces(Ses) = FileStream.ReadLine
            Next
            '
            CC.MaxNumRaces = FileStream.ReadLine
            CC.RaceType = FileStream.ReadLine

            For Ses = 1 To NumSessionsAndSemiFinals
                NumSesRaces = CC.NumRaces(Ses)
                For Race = 1 To NumSesRaces
                    ' Names are read up to each stage's own count, e.g. counts 4 and 5 give 9 name
                    ' lines.
                    CC.Races(Ses, Race) = FileStream.ReadLine
                Next Race
            Next Ses
            '
            '   Am Final Only
            '
            For Ses = (CC.NumSessions + CC.NumSemiFinals) + 1 To NumSessionsAndSemiFinals
                ' Only final stages are visited: with 3 sessions, 1 semifinal and 2 finals, Ses
                ' runs 5 to 6. Column 0 holds the stage flag. Per-race flags in columns 1..N
                ' follow only when that flag is True; otherwise no further lines are read for that
                ' stage.
                CC.AfinalOnly(Ses, 0) = FileStream.ReadLine
                If CC.AfinalOnly(Ses, 0) = True Then
                    NumSesRaces = CC.NumRaces(Ses)
                    For Race = 1 To NumSesRaces
                        CC.AfinalOnly(Ses, Race) = FileStream.ReadLine
                    Next
                End If
            Next
            '
            CC.NumTBRaces = FileStream.ReadLine
            ' A count of 0 still leaves element 0 and reads no race lines.
            ReDim CC.TB_Race(CC.NumTBRaces)
            For Race = 1 To CC.NumTBRaces
                CC.TB_Race(Race) = FileStream.ReadLine
            Next
            '
            CC.UseSwapRacesInEvenHeats = FileStream.ReadLine
            ' A swap setting for each stage follows only when UseSwapRacesInEvenHeats is above
            ' zero.
            If CC.UseSwapRacesInEvenHeats > 0 Then
                For Ses = 1 To NumSessionsAndSemiFinals
                    CC.SwapRacesInThisSession(Ses) = FileStream.ReadLine
                Next Ses
            End If
        End If
        '
        '     TPIs
        '
        If sp_FormIsSaved(3) = True Then
            ' NumTPI sizes every per-entrant array below. CompType from the form 1 block picks
            ' which set is filled; a value other than "Ind", "Pair" or "Team" matches no case, and
            ' no entrant lines are read here.
            CC.NumTPI = FileStream.ReadLine
            CC.UseNationalFlags = FileStream.ReadLine
            '
            Select Case CC.CompType
                ' Individuals take eleven lines each, stored in one-dimensional arrays indexed
                ' 1..NumTPI.
                Case "Ind"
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
                    For TPI = 1 To CC.NumTPI
                        CC.IndColour(TPI) = FileStream.ReadLine
                        CC.IndRider(TPI) = FileStream.ReadLine
                        CC.IndNationality(TPI) = FileStream.ReadLine
                        CC.IndAge(TPI) = FileStream.ReadLine
                        CC.IndPony(TPI) = FileStream.ReadLine
                        CC.IndPhone(TPI) = FileStream.ReadLine
                        CC.IndEmail(TPI) = FileStream.ReadLine
                        '
                        CC.IndGuardianName(TPI) = FileStream.ReadLine
                        CC.IndGuardianPhone(TPI) = FileStream.ReadLine
                        CC.IndGuardianEmail(TPI) = FileStream.ReadLine
                        CC.IndAddInfo(TPI) = FileStream.ReadLine
                    Next TPI
                ' Each pair has name and colour, then nine lines for each of its two riders, then
                ' one additional-info line: 2 + 18 + 1 = 21 lines per pair.
                Case "Pair"
                    ReDim CC.PairName(CC.NumTPI)
                    ReDim CC.PairColour(CC.NumTPI)
                    ReDim CC.PairNationality(CC.NumTPI, 2)
                    ReDim CC.PairRider(CC.NumTPI, 2)
                    ReDim CC.PairAge(CC.NumTPI, 2)
                    ReDim CC.PairPony(CC.NumTPI, 2)
                    ReDim CC.PairPhone(CC.NumTPI, 2)
                    ReDim CC.PairEmail(CC.NumTPI, 2)
                    ReDim CC.PairGuardianName(CC.NumTPI, 2)
                    ReDim CC.PairGuardianPhone(CC.NumTPI, 2)
                    ReDim CC.PairGuardianEmail(CC.NumTPI, 2)
                    ReDim CC.PairAddInfo(CC.NumTPI)
                    For TPI = 1 To CC.NumTPI
                        CC.PairName(TPI) = FileStream.ReadLine
                        CC.PairColour(TPI) = FileStream.ReadLine
                        For z = 1 To 2
                            CC.PairRider(TPI, z) = FileStream.ReadLine
                            CC.PairNationality(TPI, z) = FileStream.ReadLine
                            CC.PairAge(TPI, z) = FileStream.ReadLine
                            CC.PairPony(TPI, z) = FileStream.ReadLine
                            CC.PairPhone(TPI, z) = FileStream.ReadLine
                            CC.PairEmail(TPI, z) = FileStream.ReadLine
                            '
                            CC.PairGuardianName(TPI, z) = FileStream.ReadLine
                            CC.PairGuardianPhone(TPI, z) = FileStream.ReadLine
                            CC.PairGuardianEmail(TPI, z) = FileStream.ReadLine
                        Next z
                        CC.PairAddInfo(TPI) = FileStream.ReadLine
                    Next TPI
                ' Each team has name, colour and nationality, eight lines for each of six rider
                ' slots, then rider count and additional info: 3 + 48 + 2 = 53 lines per team,
                ' whatever TeamNumRiders holds.
                Case "Team"
                    ReDim CC.TeamName(CC.NumTPI)
                    ReDim CC.TeamColour(CC.NumTPI)
                    ReDim CC.TeamNationality(CC.NumTPI)
                    ReDim CC.TeamRider(CC.NumTPI, 6)
                    ReDim CC.TeamAge(CC.NumTPI, 6)
                    ReDim CC.TeamPony(CC.NumTPI, 6)
                    ReDim CC.TeamPhone(CC.NumTPI, 6)
                    ReDim CC.TeamEmail(CC.NumTPI, 6)
                    ReDim CC.TeamNumRiders(CC.NumTPI)
                    ReDim CC.TeamGuardianName(CC.NumTPI, 6)
                    ReDim CC.TeamGuardianPhone(CC.NumTPI, 6)
                    ReDim CC.TeamGuardianEmail(CC.NumTPI, 6)
                    ReDim CC.TeamAddInfo(CC.NumTPI)
                    '
                    For TPI = 1 To CC.NumTPI
                        CC.TeamName(TPI) = FileStream.ReadLine
                        CC.TeamColour(TPI) = FileStream.ReadLine
                        CC.TeamNationality(TPI) = FileStream.ReadLine
                        For z = 1 To 6
                            CC.TeamRider(TPI, z) = FileStream.ReadLine
                            CC.TeamAge(TPI, z) = FileStream.ReadLine
                            CC.TeamPony(TPI, z) = FileStream.ReadLine
                            CC.TeamPhone(TPI, z) = FileStream.ReadLine
                            CC.TeamEmail(TPI, z) = FileStream.ReadLine
                            '
                            CC.TeamGuardianName(TPI, z) = FileStream.ReadLine
                            CC.TeamGuardianPhone(TPI, z) = FileStream.ReadLine
                            CC.TeamGuardianEmail(TPI, z) = FileStream.ReadLine
                        Next z
                        CC.TeamNumRiders(TPI) = FileStream.ReadLine
                        CC.TeamAddInfo(TPI) = FileStream.ReadLine
                    Next TPI
            End Select
        End If
        '
        '   Draw
        '
        If sp_FormIsSaved(4) = True Then
            ' DrawMode decides whether the IMGA parts line is present and whether each draw line
            ' also carries a number line.
            CC.MaxDefLines = FileStream.ReadLine
            CC.MaxNumLines = FileStream.ReadLine
            CC.DrawMode = FileStream.ReadLine
            CC.DrawQuality = FileStream.ReadLine
            CC.DrawValidationType = FileStream.ReadLine
            '
            '****   IMGA Parts Done
            '
            If CC.DrawMode = "IMGADraw" Then
                CC.IMGADrawPartsDone = FileStream.ReadLine
            End If
            '
            ReDim CC.NumHeats(CC.LastFinal)
            ' NumHeats is sized to LastFinal, but only stages spFirstSession to CC.LastSession are
            ' read, so entries outside that range keep their default.
            For Session = spFirstSession To CC.LastSession
                CC.NumHeats(Session) = FileStream.ReadLine
            Next Session
            '
            ' The heat dimension must fit the stage with the most heats, not only stage 1.
            Dim MaxDrawHts As Integer = CC.NumHeats(1)
            ' Example: heat counts 2, 4 and 3 give MaxDrawHts 4, so NumLines is sized (LastFinal,
            ' 4).
            For Session = spFirstSession To CC.LastSession
                If MaxDrawHts < CC.NumHeats(Session) Then
                    MaxDrawHts = CC.NumHeats(Session)
                End If
            Next Session
            '
            ReDim CC.NumLines(CC.LastFinal, MaxDrawHts)
            For Session = spFirstSession To CC.LastSession
                NumHts = CC.NumHeats(Session)
                For Ht = 1 To NumHts
                    CC.NumLines(Session, Ht) = FileStream.ReadLine
                Next Ht
            Next Session
            '
            ReDim CC.DrawNumber(CC.NumSessions, MaxDrawHts, GlobVar.MaxNumLines)
            ReDim CC.DrawName(CC.NumSessions, MaxDrawHts, GlobVar.MaxNumLines)
            '
            For Session = spFirstSession To CC.LastSession
                NumHts = CC.NumHeats(Session)
                For Ht = 1 To NumHts
                    NumLns = CC.NumLines(Session, Ht)
                    For Line = 1 To NumLns
                        If CC.DrawMode = "IMGADraw" Then
                            ' In IMGADraw mode each draw line is stored as two lines, number then
                            ' name; in any other mode only the name is present. One stage with 2
                            ' heats of 5 lines gives 20 lines in IMGADraw mode and 10 otherwise.
                            CC.DrawNumber(Session, Ht, Line) = FileStream.ReadLine
                        End If
                        CC.DrawName(Session, Ht, Line) = FileStream.ReadLine
                    Next Line
                Next
            Next Session
            '
            ReDim CC.AssistantRefereesType(3)
            ReDim CC.ArenaPartyType(3)
            For y = 1 To 3
                CC.AssistantRefereesType(y) = FileStream.ReadLine
                CC.ArenaPartyType(y) = FileStream.ReadLine
            Next
        End If

        '
        '------------------------ OSS
        '
        If sp_FormIsSaved(5) = True Then
            ' The maxima below grow as counts are read and then size each later array. The heat,
            ' race and line counts must therefore be read before any record that depends on them.
            Dim OssLastFinal As Integer = CC.LastFinal
            Dim MaxNumHeats_SinceLastReset As Integer
            Dim MaxNumRaces_SinceLastReset As Integer
            Dim MaxNumLines_SinceLastReset As Integer
            Dim HeaderLine As String
            MaxNumHeats_SinceLastReset = 0
            MaxNumRaces_SinceLastReset = 0
            MaxNumLines_SinceLastReset = 0
            '
ReadFileHeaderRecord:
            ' Every record in this block begins with a header line held in HeaderLine. Its text is
            ' ignored except for the auto-test check on the line-count record, but it must still
            ' be read to keep later reads aligned.
            HeaderLine = FileStream.ReadLine

            CC.OssStatus = FileStream.ReadLine

ReadHeatDataRecord:
            HeaderLine = FileStream.ReadLine

            ReDim CC.OssNumHeats(OssLastFinal)

            ' One heat count per stage. The largest (e.g. 2, 3 and 1 give 3) becomes the heat
            ' dimension of most arrays below.
            For i = 1 To LastFinal
                CC.OssNumHeats(i) = FileStream.ReadLine
            Next i

            For Heat = 1 To OssLastFinal
                If MaxNumHeats_SinceLastReset < CC.OssNumHeats(Heat) Then
                    MaxNumHeats_SinceLastReset = CC.OssNumHeats(Heat)
                End If
            Next

ReadRaceRecord:
            HeaderLine = FileStream.ReadLine

            ' Race counts per heat are read only for the NumSessionsAndSemiFinals stages, each
            ' bounded by that stage's heat count.
            ReDim CC.OsxNumRaces(OssLastFinal, MaxNumHeats_SinceLastReset)

            For Ses = 1 To NumSessionsAndSemiFinals
                NumHts = CC.OssNumHeats(Ses)
                For Ht = 1 To NumHts
                    CC.OsxNumRaces(Ses, Ht) = FileStream.ReadLine
                Next
            Next

            ' Reset so the race maximum comes only from the counts just read; it then sizes the
            ' race dimension of the status, race and result arrays.
            MaxNumRaces_SinceLastReset = 0
            For Heat = 1 To OssLastFinal
                NumHts = CC.OssNumHeats(Heat)
                For Ht = 1 To NumHts
                    If MaxNumRaces_SinceLastReset < CC.OsxNumRaces(Heat, Ht) Then
                        MaxNumRaces_SinceLastReset = CC.OsxNumRaces(Heat, Ht)
                    End If
                Next
            Next

ReadLineRecord:
            HeaderLine = FileStream.ReadLine

            ' In auto-test mode the header must start with "Num Lines". A mismatch only shows a
            ' message box, and reading carries on.
            If tpAutoTest = True Then
                If Left(HeaderLine, 9) <> "Num Lines" Then
                    MsgBox("Out Of Sync at Num Lines.")
                End If
            End If

            ' Line counts per heat. Their largest (e.g. 5, 6 and 4 give 6) becomes the line
            ' dimension of the draw, result, hat-colour and custom-ID arrays.
            ReDim CC.OssNumLines(OssLastFinal, MaxNumHeats_SinceLastReset)
            For Heat = 1 To LastFinal
                NumHts = CC.OssNumHeats(Heat)
                For Ht = 1 To NumHts
                    CC.OssNumLines(Heat, Ht) = FileStream.ReadLine
                Next
            Next

            For Heat = 1 To OssLastFinal
                NumHts = CC.OssNumHeats(Heat)
                For Ht = 1 To NumHts
                    If MaxNumLines_SinceLastReset < CC.OssNumLines(Heat, Ht) Then
                        MaxNumLines_SinceLastReset = CC.OssNumLines(Heat, Ht)
                    End If
                Next
            Next

ReadHeatStatusAssignedRecord:
            HeaderLine = FileStream.ReadLine

            ' One heat status line per heat, converted by String2HS.
            ReDim CC.OssHS(OssLastFinal, MaxNumHeats_SinceLastReset)
            For Heat = 1 To LastFinal
                NumHts = CC.OssNumHeats(Heat)
                For Ht = 1 To NumHts
                    CC.OssHS(Heat, Ht) = String2HS(FileStream.ReadLine)
                Next Ht
            Next Heat

ReadRaceStatusAssignedGetNumberOfLines:
            HeaderLine = FileStream.ReadLine

            ' One race status line per race of each heat, converted by String2RS.
            ReDim CC.OssRS(OssLastFinal, MaxNumHeats_SinceLastReset, MaxNumRaces_SinceLastReset)

            For Heat = 1 To LastFinal
                NumHts = CC.OssNumHeats(Heat)
                For Ht = 1 To NumHts
                    NumRcs = CC.OsxNumRaces(Heat, Ht)
                    For iRace = 1 To NumRcs
                        CC.OssRS(Heat, Ht, iRace) = String2RS(FileStream.ReadLine)
                    Next iRace
                Next Ht
            Next Heat

ReadOsxAdvancedRacesMode:
            HeaderLine = FileStream.ReadLine

            ' One advanced-races flag per stage, read for the NumSessionsAndSemiFinals stages,
            ' chooses how the race lists below are stored.
            ReDim CC.OsxAdvancedRacesMode(OssLastFinal)

            For Session = 1 To NumSessionsAndSemiFinals
                CC.OsxAdvancedRacesMode(Session) = FileStream.ReadLine
            Next


            HeaderLine = FileStream.ReadLine
            ReDim CC.OsxRaces(OssLastFinal, MaxNumHeats_SinceLastReset, MaxNumRaces_SinceLastReset)
            For Heat = 1 To LastFinal

                ' When the flag is False, only heat 1's race list is in the file, and it is copied
                ' into every other heat of the stage: heat 1 races A, B give heats 2 and 3 the
                ' same A, B. When True, each heat has its own list.
                If CC.OsxAdvancedRacesMode(Heat) = False Then
                    NumRcs = CC.OsxNumRaces(Heat, 1)
                    For iRace = 1 To NumRcs
                        CC.OsxRaces(Heat, 1, iRace) = FileStream.ReadLine
                    Next
                    Dim OtherHt As Integer
                    NumHts = CC.OssNumHeats(Heat)
                    For OtherHt = 2 To NumHts
                        NumRcs = CC.OsxNumRaces(Heat, OtherHt)
                        For iRace = 1 To NumRcs
                            CC.OsxRaces(Heat, OtherHt, iRace) = CC.OsxRaces(Heat, 1, iRace)
                        Next
                    Next

                Else
                    NumHts = CC.OssNumHeats(Heat)
                    For Ht = 1 To NumHts
                        NumRcs = CC.OsxNumRaces(Heat, Ht)
                        For iRace = 1 To NumRcs
                            CC.OsxRaces(Heat, Ht, iRace) = FileStream.ReadLine
                        Next iRace
                    Next Ht
                End If
            Next Heat

ReadOssNumTPI:
            HeaderLine = FileStream.ReadLine
            '
            ReDim CC.OssNumTPI(OssLastFinal)

            ' One TPI count per stage.
            For Ses = 1 To LastFinal
                CC.OssNumTPI(Ses) = FileStream.ReadLine
            Next Ses

            HeaderLine = FileStream.ReadLine
            '
GetRacePairsTeams2: ' These needs to be read in after the race has teams attached to them
            '
            ReDim CC.OssDraw(OssLastFinal, MaxNumHeats_SinceLastReset, MaxNumLines_SinceLastReset)

            ' One draw line for each line of each heat, bounded by OssNumLines.
            For Heat = 1 To LastFinal
                NumHts = CC.OssNumHeats(Heat)
                For Ht = 1 To NumHts
                    NumLines = CC.OssNumLines(Heat, Ht)
                    For iLine = 1 To NumLines
                        CC.OssDraw(Heat, Ht, iLine) = FileStream.ReadLine
                    Next iLine
                Next Ht
            Next Heat
            '
            HeaderLine = FileStream.ReadLine
            '
            ReDim CC.OssRRE(OssLastFinal, MaxNumHeats_SinceLastReset, MaxNumRaces_SinceLastReset, MaxNumLines_SinceLastReset)
            ReDim CC.OssRRS(OssLastFinal, MaxNumHeats_SinceLastReset, MaxNumRaces_SinceLastReset, MaxNumLines_SinceLastReset)

            ' Result pairs are interleaved per race and line, OssRRE then OssRRS. A heat with 2
            ' races and 4 lines uses 2 × 4 × 2 = 16 lines.
            For Heat = 1 To LastFinal
                NumHts = CC.OssNumHeats(Heat)
                For Ht = 1 To NumHts
                    NumRcs = CC.OsxNumRaces(Heat, Ht)
                    For iRace = 1 To NumRcs
                        NumLns = CC.OssNumLines(Heat, Ht)
                        For iLine = 1 To NumLns
                            CC.OssRRE(Heat, Ht, iRace, iLine) = FileStream.ReadLine
                            CC.OssRRS(Heat, Ht, iRace, iLine) = FileStream.ReadLine
                        Next iLine
                    Next iRace
                Next Ht
            Next Heat
            '--------------------------
            HeaderLine = FileStream.ReadLine
            '
            CC.TotalsOnly = Text2Boolean(FileStream.ReadLine)
            ' OssTRRE is sized in every case but filled only when TotalsOnly is True; otherwise
            ' the file holds just the flag line.
            ReDim CC.OssTRRE(OssLastFinal, MaxNumHeats_SinceLastReset, MaxNumLines_SinceLastReset)
            If CC.TotalsOnly = True Then
                For Heat = 1 To LastFinal
                    NumHts = CC.OssNumHeats(Heat)
                    For Ht = 1 To NumHts
                        NumLns = CC.OssNumLines(Heat, Ht)
                        For iLine = 1 To NumLns
                            CC.OssTRRE(Heat, Ht, iLine) = FileStream.ReadLine
                        Next iLine
                    Next Ht
                Next Heat
            End If
            '--------------------------
            HeaderLine = FileStream.ReadLine
            ' One PP-usage line per heat, followed in the next record by a PP value for each line
            ' of each heat.
            ReDim CC.OssUsePP(OssLastFinal, MaxNumHeats_SinceLastReset)
            For Heat = 1 To LastFinal
                NumHts = CC.OssNumHeats(Heat)
                For Ht = 1 To NumHts
                    CC.OssUsePP(Heat, Ht) = FileStream.ReadLine
                Next
            Next
            '--------------------------
            HeaderLine = FileStream.ReadLine
            '
            ReDim CC.OssPP(OssLastFinal, MaxNumHeats_SinceLastReset, MaxNumLines_SinceLastReset)
            For Heat = 1 To LastFinal
                NumHts = CC.OssNumHeats(Heat)
                For Ht = 1 To NumHts
                    NumLns = CC.OssNumLines(Heat, Ht)
                    For iLine = 1 To NumLns
                        CC.OssPP(Heat, Ht, iLine) = FileStream.ReadLine
                    Next iLine
                Next Ht
            Next Heat
            '--------------------------
            HeaderLine = FileStream.ReadLine

            ' Four lines for each heat line, in order: total, CF, GT, position.
            ReDim CC.OssTotal(OssLastFinal, MaxNumHeats_SinceLastReset, MaxNumLines_SinceLastReset)
            ReDim CC.OssCF(OssLastFinal, MaxNumHeats_SinceLastReset, MaxNumLines_SinceLastReset)
            ReDim CC.OssGT(OssLastFinal, MaxNumHeats_SinceLastReset, MaxNumLines_SinceLastReset)
            ReDim CC.OssPos(OssLastFinal, MaxNumHeats_SinceLastReset, MaxNumLines_SinceLastReset)

            For Heat = 1 To LastFinal
                NumHts = CC.OssNumHeats(Heat)
                For Ht = 1 To NumHts
                    NumLns = CC.OssNumLines(Heat, Ht)
                    For iLine = 1 To NumLns
                        CC.OssTotal(Heat, Ht, iLine) = FileStream.ReadLine

                        CC.OssCF(Heat, Ht, iLine) = FileStream.ReadLine

                        CC.OssGT(Heat, Ht, iLine) = FileStream.ReadLine

                        CC.OssPos(Heat, Ht, iLine) = FileStream.ReadLine
                    Next iLine
                Next Ht
            Next Heat
            '
            HeaderLine = FileStream.ReadLine
            ' TotNumTPIs is separate from NumTPI and sizes the name, colour, rider and pony
            ' arrays. The rider dimension depends on CompType: 6 for Team, 2 for Pair, 1 for Ind.
            CC.TotNumTPIs = FileStream.ReadLine
            ReDim CC.OssTPIName(CC.TotNumTPIs)
            ReDim CC.OssTPIColour(CC.TotNumTPIs)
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
            '
            For TPI = 1 To CC.TotNumTPIs
                ' Each TPI has name and colour, then rider and pony lines: six pairs for Team, two
                ' for Pair, one for Ind. For any other CompType only name and colour are read.
                CC.OssTPIName(TPI) = FileStream.ReadLine
                CC.OssTPIColour(TPI) = FileStream.ReadLine
                '
                Select Case CC.CompType
                    Case "Team"
                        For col = 1 To 6
                            CC.OssTPIRiderName(TPI, col) = FileStream.ReadLine
                            CC.OssTPIPonyName(TPI, col) = FileStream.ReadLine
                        Next col
                    Case "Pair"
                        For col = 1 To 2
                            CC.OssTPIRiderName(TPI, col) = FileStream.ReadLine
                            CC.OssTPIPonyName(TPI, col) = FileStream.ReadLine
                        Next col
                    Case "Ind"
                        CC.OssTPIRiderName(TPI, 1) = FileStream.ReadLine
                        CC.OssTPIPonyName(TPI, 1) = FileStream.ReadLine
                End Select
            Next TPI
            '
            '***************************
            '
            '****  TotalBeforeFinals 1
            '
            HeaderLine = FileStream.ReadLine
            ' MaxNumPairs is reset before each total-before-finals block, so one block's largest
            ' group cannot widen the other's arrays.
            MaxNumPairs = 0
            ' The Exists flag line is always present. Status, groups and entries follow only when
            ' it is True.
            CC.TB1_Exists = Text2Boolean(FileStream.ReadLine)
            If CC.TB1_Exists = True Then
                CC.TB1_Status = String2TBS(FileStream.ReadLine)
                CC.TB1_NumGroups = FileStream.ReadLine

                ' Four lines per group: TPI count, description, start lowest final, processed.
                ReDim CC.TB1_NumTPIinGroups(CC.TB1_NumGroups)
                ReDim CC.TB1_GroupDescription(CC.TB1_NumGroups)
                ReDim CC.TB1_StartLowestFinal(CC.TB1_NumGroups)
                ReDim CC.TB1_Processed(CC.TB1_NumGroups)

                For Grp = 1 To CC.TB1_NumGroups
                    CC.TB1_NumTPIinGroups(Grp) = FileStream.ReadLine
                    CC.TB1_GroupDescription(Grp) = FileStream.ReadLine
                    CC.TB1_StartLowestFinal(Grp) = FileStream.ReadLine
                    CC.TB1_Processed(Grp) = FileStream.ReadLine
                Next Grp
                '
                For Grp = 1 To CC.TB1_NumGroups
                    If MaxNumPairs < CC.TB1_NumTPIinGroups(Grp) Then
                        MaxNumPairs = CC.TB1_NumTPIinGroups(Grp)
                    End If
                Next
                ' The arrays are as wide as the largest group: groups of 4 and 6 TPIs give width
                ' 6. Each group then reads only its own count of position, name and points
                ' triples.
                ReDim CC.TB1_Pos(CC.TB1_NumGroups, MaxNumPairs)
                ReDim CC.TB1_Name(CC.TB1_NumGroups, MaxNumPairs)
                ReDim CC.TB1_Points(CC.TB1_NumGroups, MaxNumPairs)

                With CC
                    For Grp = 1 To .TB1_NumGroups
                        NumPrs = .TB1_NumTPIinGroups(Grp)
                        For Pr = 1 To NumPrs
                            CC.TB1_Pos(Grp, Pr) = FileStream.ReadLine
                            CC.TB1_Name(Grp, Pr) = FileStream.ReadLine
                            CC.TB1_Points(Grp, Pr) = FileStream.ReadLine
                        Next Pr
                    Next Grp
                End With
            End If
            ' #######################################
            ' ####   TotalBeforeFinals 2
            '
            HeaderLine = FileStream.ReadLine
            MaxNumPairs = 0
            ' Same layout and rules as the first total-before-finals block.
            CC.TB2_Exists = Text2Boolean(FileStream.ReadLine)
            If CC.TB2_Exists = True Then
                CC.TB2_Status = String2TBS(FileStream.ReadLine)
                CC.TB2_NumGroups = FileStream.ReadLine
                ReDim CC.TB2_NumTPIinGroups(CC.TB2_NumGroups)
                ReDim CC.TB2_GroupDescription(CC.TB2_NumGroups)
                ReDim CC.TB2_StartLowestFinal(CC.TB2_NumGroups)
                ReDim CC.TB2_Processed(CC.TB2_NumGroups)
                '
                For Grp = 1 To CC.TB2_NumGroups
                    CC.TB2_NumTPIinGroups(Grp) = FileStream.ReadLine
                    CC.TB2_GroupDescription(Grp) = FileStream.ReadLine
                    CC.TB2_StartLowestFinal(Grp) = FileStream.ReadLine
                    CC.TB2_Processed(Grp) = FileStream.ReadLine
                Next Grp
                '
                For Grp = 1 To CC.TB2_NumGroups
                    If MaxNumPairs < CC.TB2_NumTPIinGroups(Grp) Then
                        MaxNumPairs = CC.TB2_NumTPIinGroups(Grp)
                    End If
                Next
                ReDim CC.TB2_Pos(CC.TB2_NumGroups, MaxNumPairs)
                ReDim CC.TB2_Name(CC.TB2_NumGroups, MaxNumPairs)
                ReDim CC.TB2_Points(CC.TB2_NumGroups, MaxNumPairs)
                With CC
                    For Grp = 1 To .TB2_NumGroups
                        NumPrs = .TB2_NumTPIinGroups(Grp)
                        For Pr = 1 To NumPrs
                            CC.TB2_Pos(Grp, Pr) = FileStream.ReadLine
                            CC.TB2_Name(Grp, Pr) = FileStream.ReadLine
                            CC.TB2_Points(Grp, Pr) = FileStream.ReadLine
                        Next Pr
                    Next Grp
                End With
            End If
            '
            '****  TBeF
            '
            HeaderLine = FileStream.ReadLine
            '
            ReDim CC.TBeF(MaxNumHeats_SinceLastReset)
            ReDim CC.TBeFPos(MaxNumHeats_SinceLastReset, MaxNumLines_SinceLastReset)
            ReDim CC.TBeFGroup(MaxNumHeats_SinceLastReset, MaxNumLines_SinceLastReset)

            ' TBeF covers only the last final stage. Each heat has one TBeF line, then a position
            ' line and a group line for each line of that heat.
            NumHts = CC.OssNumHeats(LastFinal)
            For Ht = 1 To NumHts
                CC.TBeF(Ht) = FileStream.ReadLine
                NumLns = CC.OssNumLines(LastFinal, Ht)
                For TPI = 1 To NumLns
                    CC.TBeFPos(Ht, TPI) = FileStream.ReadLine
                    CC.TBeFGroup(Ht, TPI) = FileStream.ReadLine
                Next TPI
            Next Ht
            '
            ' Rest part 5 records
            '
            HeaderLine = FileStream.ReadLine
            ' SFPopMethod is present only when there is exactly one semifinal. The three
            ' lower-finals lines are present only when LowerFinals is True.
            CC.SesPreResCreated = FileStream.ReadLine
            CC.OSSTestMode = Text2Boolean(FileStream.ReadLine)
            CC.OSSAutoUploadMode = Text2Boolean(FileStream.ReadLine)

            If CC.NumSemiFinals = 1 Then
                CC.SFPopMethod = GPC_SFPopMode(FileStream.ReadLine)
            End If

            CC.OSSTPIIDType = FileStream.ReadLine
            CC.OSSCountBack = Text2Boolean(FileStream.ReadLine)

            CC.CFtoFinals = Text2Boolean(FileStream.ReadLine)
            CC.PosMode = Text2Boolean(FileStream.ReadLine)
            CC.AssistLiveStream = Text2Boolean(FileStream.ReadLine)
            CC.LowerFinals = Text2Boolean(FileStream.ReadLine)
            If CC.LowerFinals = True Then
                CC.NumUpperFinals = FileStream.ReadLine
                CC.NumLowerFinals = FileStream.ReadLine
                CC.B_FinalNum = FileStream.ReadLine
            End If
            '
            HeaderLine = FileStream.ReadLine

            ' Hat colours cover every slot up to the largest line count of any heat, not each
            ' heat's own count, with five lines per slot.
            ReDim CC.OSSTPIHatColName(MaxNumLines_SinceLastReset)
            ReDim CC.OSSTPIHatColShortCode(MaxNumLines_SinceLastReset)
            ReDim CC.OSSTPIHatColor(MaxNumLines_SinceLastReset)

            For TPI = 1 To MaxNumLines_SinceLastReset
                CC.OSSTPIHatColName(TPI) = FileStream.ReadLine
                CC.OSSTPIHatColShortCode(TPI) = FileStream.ReadLine
                ' Arguments are evaluated left to right, so the file stores red, green, blue in
                ' that order after the name and short code. Color.FromArgb throws if any component
                ' is outside 0 to 255.
                CC.OSSTPIHatColor(TPI) = Color.FromArgb(FileStream.ReadLine, FileStream.ReadLine, FileStream.ReadLine())
            Next TPI
            '
            HeaderLine = FileStream.ReadLine
            '
            ReDim CC.OSSTPICustomID(MaxNumLines_SinceLastReset)
            ' The custom-ID array is sized whatever the flag says. IDs follow only when the flag
            ' is True, one per slot up to MaxNumLines_SinceLastReset.
            CC.OSSTPICustomIDUsed = Text2Boolean(FileStream.ReadLine)
            If CC.OSSTPICustomIDUsed = True Then
                For TPI = 1 To MaxNumLines_SinceLastReset
                    CC.OSSTPICustomID(TPI) = FileStream.ReadLine
                Next TPI
            End If
            '
            HeaderLine = FileStream.ReadLine
            '****  Start Heat Stuff
            '****** Default from First Screen
            '
            ReDim CC.DefaultStartWeekday(0)
            ReDim CC.DefaultStartTime(0)
            ReDim CC.DefaultArena(0)
            ' The defaults use element 0 only. Date.Parse follows the current culture's rules and
            ' throws FormatException on text it cannot parse.
            CC.DefaultStartWeekday(0) = FileStream.ReadLine
            CC.DefaultStartTime(0) = Date.Parse(FileStream.ReadLine)
            CC.DefaultArena(0) = FileStream.ReadLine
            '
            '****** Default for Session
            '
            ReDim CC.HeatStartWeekday(OssLastFinal, MaxNumHeats_SinceLastReset)
            ' Weekdays, times and arenas are three separate passes over all stages and heats, not
            ' interleaved per heat, so every weekday line comes before any time line.
            For Ses = 1 To LastFinal
                NumHts = CC.OssNumHeats(Ses)
                For Ht = 1 To NumHts
                    CC.HeatStartWeekday(Ses, Ht) = FileStream.ReadLine
                Next Ht
            Next
            ReDim CC.HeatStartTime(OssLastFinal, MaxNumHeats_SinceLastReset)
            For Ses = 1 To LastFinal
                NumHts = CC.OssNumHeats(Ses)
                For Ht = 1 To NumHts
                    CC.HeatStartTime(Ses, Ht) = Date.Parse(FileStream.ReadLine)
                Next Ht
            Next
            ReDim CC.HeatArena(OssLastFinal, MaxNumHeats_SinceLastReset)
            For Ses = 1 To LastFinal
                NumHts = CC.OssNumHeats(Ses)
                For Ht = 1 To NumHts
                    CC.HeatArena(Ses, Ht) = FileStream.ReadLine
                Next Ht
            Next
            '
            '****  Race Name Over Rides
            '
            HeaderLine = FileStream.ReadLine
            CC.NumRaceNameOverrides = FileStream.ReadLine
            ' Each override has four lines, stored in columns 1 to 4. Row 0 and column 0 are not
            ' filled here.
            ReDim CC.RaceNameOverrideInfo(CC.NumRaceNameOverrides, 4)
            For i = 1 To CC.NumRaceNameOverrides
                CC.RaceNameOverrideInfo(i, 1) = FileStream.ReadLine
                CC.RaceNameOverrideInfo(i, 2) = FileStream.ReadLine
                CC.RaceNameOverrideInfo(i, 3) = FileStream.ReadLine
                CC.RaceNameOverrideInfo(i, 4) = FileStream.ReadLine
            Next i
            '
        End If
        '
        '     Form 6 Start book
        '
        If sp_FormIsSaved(6) = True Then
            ' Forms 6, 7 and 8 each begin with a line that is read and discarded.
            FileStream.ReadLine()
            '
            CC.f6PrintType = FileStream.ReadLine
            CC.f6Heading = FileStream.ReadLine
            CC.f6HeadingStd = FileStream.ReadLine
            CC.f6HeadingCust = FileStream.ReadLine
            CC.f6Header = FileStream.ReadLine
            CC.f6Footer = FileStream.ReadLine
            CC.f6AddText1 = FileStream.ReadLine
            CC.f6AddText2 = FileStream.ReadLine
            '
            CC.f6GroupName = FileStream.ReadLine
            CC.f6TrainerName = FileStream.ReadLine
            CC.f6TrainerPhone = FileStream.ReadLine
            CC.f6RiderName = FileStream.ReadLine
            CC.f6RiderPhone = FileStream.ReadLine
            CC.f6PonyName = FileStream.ReadLine
            '
            CC.f6CustHeadingText = FileStream.ReadLine
            CC.f6AddInfoText1 = FileStream.ReadLine
            CC.f6AddInfoText2 = FileStream.ReadLine
        End If
        '
        '      Area 1 results
        '

        If sp_FormIsSaved(7) = True Then
            FileStream.ReadLine()
            CC.ApWarnUserAboutTpiUpdates = FileStream.ReadLine

            CC.ApLinesSes = FileStream.ReadLine
            CC.ApLinesSF = FileStream.ReadLine
            CC.ApLinesFin = FileStream.ReadLine


            CC.ApDistSesNormal = FileStream.ReadLine
            CC.ApDistSfNormal = FileStream.ReadLine
            CC.ApDistFinNormal = FileStream.ReadLine
            '
            CC.ApDistSesDouble = FileStream.ReadLine
            CC.ApDistSfDouble = FileStream.ReadLine
            CC.ApDistFinDouble = FileStream.ReadLine
            '
            CC.ApMaxNumHeats = FileStream.ReadLine
            CC.ApMaxNumLines = FileStream.ReadLine
            ' ApNumLines is sized by ApMaxNumHeats from the file. Each stage from 1 to LastFinal
            ' gives its heat count, then a line count for each of those heats.
            ReDim CC.ApNumHeats(NumSessionsAndSemiFinals)
            ReDim CC.ApNumLines(NumSessionsAndSemiFinals, CC.ApMaxNumHeats)
            For Ses = 1 To LastFinal
                CC.ApNumHeats(Ses) = FileStream.ReadLine
                NumHts = CC.ApNumHeats(Ses)
                For Ht = 1 To NumHts
                    CC.ApNumLines(Ses, Ht) = FileStream.ReadLine
                Next Ht
            Next Ses
            '

            ReDim CC.AP(NumSessionsAndSemiFinals, CC.ApMaxNumHeats, CC.ApMaxNumLines)
            ' Results fill the whole ApMaxNumHeats by ApMaxNumLines grid for every stage, whatever
            ' each heat's own counts are; maxima of 2 and 8 give 16 lines per stage.
            For Ses = 1 To LastFinal
                For Ht = 1 To CC.ApMaxNumHeats
                    For Ln = 1 To CC.ApMaxNumLines
                        CC.AP(Ses, Ht, Ln) = FileStream.ReadLine
                    Next
                Next
            Next

        End If
        '
        '     Area 2 results
        '
        '
        If sp_FormIsSaved(8) = True Then
            FileStream.ReadLine()
            CC.ArWarnUserAboutTpiUpdates = FileStream.ReadLine

            CC.ArLinesSes = FileStream.ReadLine
            CC.ArLinesSF = FileStream.ReadLine
            CC.ArLinesFin = FileStream.ReadLine


            CC.ArDistSesNormal = FileStream.ReadLine
            CC.ArDistSfNormal = FileStream.ReadLine
            CC.ArDistFinNormal = FileStream.ReadLine
            '
            CC.ArDistSesDouble = FileStream.ReadLine
            CC.ArDistSfDouble = FileStream.ReadLine
            CC.ArDistFinDouble = FileStream.ReadLine
            '
            CC.ArMaxNumHeats = FileStream.ReadLine
            CC.ArMaxNumLines = FileStream.ReadLine
            ' Same layout as the area 1 block, using the Ar counts.
            ReDim CC.ArNumHeats(NumSessionsAndSemiFinals)
            ReDim CC.ArNumLines(NumSessionsAndSemiFinals, CC.ArMaxNumHeats)
            For Ses = 1 To LastFinal
                CC.ArNumHeats(Ses) = FileStream.ReadLine
                NumHts = CC.ArNumHeats(Ses)
                For Ht = 1 To NumHts
                    CC.ArNumLines(Ses, Ht) = FileStream.ReadLine
                Next Ht
            Next Ses
            '
            ReDim CC.AR(NumSessionsAndSemiFinals, CC.ArMaxNumHeats, CC.ArMaxNumLines)
            ' As with AP, each stage reads the full ArMaxNumHeats by ArMaxNumLines grid.
            For Ses = 1 To LastFinal
                For Ht = 1 To CC.ArMaxNumHeats
                    For Ln = 1 To CC.ArMaxNumLines
                        CC.AR(Ses, Ht, Ln) = FileStream.ReadLine
                    Next
                Next
            Next
        End If
    End Sub

End Module
