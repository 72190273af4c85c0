Partial Public Module M3
    ''' <summary>
    ''' Reads a saved competition into CC from a text stream that holds one value per line in a
    ''' fixed order. Each ReadLine consumes exactly one line, so the reads here must match the
    ''' writer line for line. One extra or missing read shifts every field after it. The per-form
    ''' blocks are read only when the matching sp_FormIsSaved flag is set. The flag lines read first
    ''' therefore decide which later lines exist.
    ''' </summary>
    Private Sub xReadCompFile45(ByVal FileStream As System.IO.StreamReader, ByRef CC As M13.CompetitionData)
        ' NumAllFinals stays 0 when form 1 is not saved, so every loop bounded by it then reads
        ' nothing.
        Dim NumSess As Integer = 0, NumAllFinals As Integer = 0
        ' These are shared loop counters. Each block sets the ones it uses before its loops, so no
        ' value carries over between blocks.
        Dim s As Integer, r As Integer, c As Integer, i As Integer, j As Integer, k As Integer, a As Integer, b As Integer, m As Integer, n As Integer
        Dim FormSaveData As String
        Dim LastFinal As Integer
        '
        CC.Read_Only = CBool(FileStream.ReadLine)
        ' This line holds one digit per form, so position s feeds sp_FormIsSaved(s). For example,
        ' "11010000" marks forms 1, 2 and 4 as saved. The line needs at least 8 characters,
        ' because Mid past the end returns an empty string and CInt of an empty string throws.
        FormSaveData = FileStream.ReadLine        'CP "sp_FormIsSaved"
        For s = 1 To 8
            ' Any digit other than 0 counts as saved, so "2" behaves like "1". A non-digit
            ' character throws.
            If CInt(Mid(FormSaveData, s, 1)) = 0 Then sp_FormIsSaved(s) = False Else sp_FormIsSaved(s) = True
        Next s
        ' This uses the same one-digit-per-form layout and fills row 1 of
        ' sp_FormHasMandentoryData. These flags are only stored and do not gate any read below.
        FormSaveData = FileStream.ReadLine        'CP "sp_FormHasMandentoryData"
        For s = 1 To 8
            If CInt(Mid(FormSaveData, s, 1)) = 0 Then sp_FormHasMandentoryData(1, s) = False Else sp_FormHasMandentoryData(1, s) = True
        Next s
        ' The header block is twelve lines in fixed order: text fields, the one-day flag, the
        ' three session counts, the multi-language print flag and the start and end dates.
        If sp_FormIsSaved(1) Then
            CC.CompID = FileStream.ReadLine
            CC.CompName = FileStream.ReadLine
            CC.CompPlace = FileStream.ReadLine
            CC.CompDate = FileStream.ReadLine
            CC.OneDayComp = CBool(FileStream.ReadLine)
            CC.CompType = FileStream.ReadLine
            CC.NumSessions = CInt(FileStream.ReadLine)
            CC.NumSemiFinals = CInt(FileStream.ReadLine)
            CC.NumFinals = CInt(FileStream.ReadLine)
            CC.UseMultiLguPrints = CBool(FileStream.ReadLine)
            CC.CompStartDate = FileStream.ReadLine
            CC.CompEndDate = FileStream.ReadLine
            ' NumAllFinals is the total number of session slots, for example 3 sessions + 1 semi +
            ' 2 finals = 6. It bounds the per-session loops in form 2 and a few in form 5.
            NumAllFinals = CC.NumSessions
            NumAllFinals += CC.NumSemiFinals
            NumAllFinals += CC.NumFinals
        End If
        ' This call runs whether or not form 1 was saved, using whatever counts CC already holds.
        Call M4.CreateFirstLast(1, CC.NumSessions, CC.NumSemiFinals, CC.NumFinals)
        ' LastFinal is copied from CC after CreateFirstLast. It bounds most form 5 loops, while
        ' some loops there use NumAllFinals or NumSess instead.
        LastFinal = CC.LastFinal
        If sp_FormIsSaved(2) Then
            ' Form 2 begins with one flag line, then one race count per session slot, indexes 1 to
            ' NumAllFinals.
            CC.SpecifyRacesIndividualy = CBool(FileStream.ReadLine)        'row 1
            c = 1
            Do While c <= NumAllFinals
                ' CC.NumRaces is not ReDimmed here, so it must already have room for index
                ' NumAllFinals.
                CC.NumRaces(c) = CInt(FileStream.ReadLine)
                c += 1
            Loop
            CC.MaxNumRaces = CInt(FileStream.ReadLine)
            CC.RaceType = FileStream.ReadLine
            c = 1
            ' Race names are read per session, as many as that session's count just loaded. A
            ' session with 0 races consumes no lines.
            Do While c <= NumAllFinals
                k = CC.NumRaces(c)
                i = 1
                Do While i <= k
                    CC.Races(c, i) = FileStream.ReadLine
                    i = i + 1
                Loop
                c = c + 1
            Loop
            'AfinalOnly
            a = CC.NumSessions
            ' a is the index of the first slot after the sessions and semi finals. With 3 sessions
            ' and 1 semi, a = 5, so AfinalOnly lines exist only for slots 5 to NumAllFinals.
            a += CC.NumSemiFinals
            a += 1
            For c = a To NumAllFinals
                CC.AfinalOnly(c, 0) = CBool(FileStream.ReadLine)
                ' Element 0 is the per-final header flag. Per-race flags follow only when it is
                ' True; otherwise that final has no further lines.
                If CC.AfinalOnly(c, 0) Then
                    k = CC.NumRaces(c)
                    i = 1
                    Do While i <= k
                        CC.AfinalOnly(c, i) = CBool(FileStream.ReadLine)
                        i = i + 1
                    Loop
                End If
            Next c
            'TB Races
            CC.NumTBRaces = CInt(FileStream.ReadLine)
            ' ReDim gives indexes 0 to NumTBRaces, and names are stored from 1, so index 0 stays
            ' empty. A count of 0 reads no names.
            ReDim CC.TB_Race(CC.NumTBRaces)
            k = CC.NumTBRaces
            c = 1
            Do While c <= k
                CC.TB_Race(c) = FileStream.ReadLine
                c = c + 1
            Loop
            'swap Races in even heats
            CC.UseSwapRacesInEvenHeats = CInt(FileStream.ReadLine)         'row s
            If CC.UseSwapRacesInEvenHeats > 0 Then
                c = 1
                Do While c <= NumAllFinals
                    CC.SwapRacesInThisSession(c) = CBool(FileStream.ReadLine)
                    c = c + 1
                Loop
            End If
        End If
        ' Form 3 holds participant details. The count line is always read, but the record layout
        ' depends on CompType. A CompType other than "Ind", "Pair" or "Team" reads no records
        ' after the count.
        If sp_FormIsSaved(3) Then
            'Get BR count
            CC.NumTPI = CInt(FileStream.ReadLine)
            Select Case CC.CompType
                Case "Ind"
                    'For Indies
                    ReDim CC.IndColour(CC.NumTPI)        'row 1
                    ReDim CC.IndRider(CC.NumTPI)
                    ReDim CC.IndAge(CC.NumTPI)
                    ReDim CC.IndPony(CC.NumTPI)
                    ReDim CC.IndPhone(CC.NumTPI)
                    ReDim CC.IndEmail(CC.NumTPI)
                    ReDim CC.IndGuardianName(CC.NumTPI)
                    ReDim CC.IndGuardianPhone(CC.NumTPI)
                    ReDim CC.IndGuardianEmail(CC.NumTPI)
                    ReDim CC.IndAddInfo(CC.NumTPI)
                    ' Each individual takes ten lines, in the order below.
                    c = 1
                    Do While c <= CC.NumTPI
                        CC.IndColour(c) = FileStream.ReadLine
                        CC.IndRider(c) = FileStream.ReadLine
                        CC.IndAge(c) = FileStream.ReadLine
                        CC.IndPony(c) = FileStream.ReadLine
                        CC.IndPhone(c) = FileStream.ReadLine
                        CC.IndEmail(c) = FileStream.ReadLine
                        CC.IndGuardianName(c) = FileStream.ReadLine
                        CC.IndGuardianPhone(c) = FileStream.ReadLine
                        CC.IndGuardianEmail(c) = FileStream.ReadLine
                        CC.IndAddInfo(c) = FileStream.ReadLine
                        c = c + 1
                    Loop
                Case "Pair"
                    'For pairs
                    ReDim CC.PairName(CC.NumTPI)        'row 1
                    ReDim CC.PairColour(CC.NumTPI)        'row 1
                    ReDim CC.PairRider(CC.NumTPI, 2)
                    ReDim CC.PairAge(CC.NumTPI, 2)
                    ReDim CC.PairPony(CC.NumTPI, 2)
                    ReDim CC.PairPhone(CC.NumTPI, 2)
                    ReDim CC.PairEmail(CC.NumTPI, 2)
                    ReDim CC.PairGuardianName(CC.NumTPI, 2)
                    ReDim CC.PairGuardianPhone(CC.NumTPI, 2)
                    ReDim CC.PairGuardianEmail(CC.NumTPI, 2)
                    ReDim CC.PairAddInfo(CC.NumTPI)
                    c = 1
                    Do While c <= CC.NumTPI
                        CC.PairName(c) = FileStream.ReadLine
                        CC.PairColour(c) = FileStream.ReadLine
                        ' Each pair takes 19 lines: name and colour, then eight lines for each of
                        ' the two riders, then one info line.
                        r = 1
                        Do
                            CC.PairRider(c, r) = FileStream.ReadLine
                            CC.PairAge(c, r) = FileStream.ReadLine
                            CC.PairPony(c, r) = FileStream.ReadLine
                            CC.PairPhone(c, r) = FileStream.ReadLine
                            CC.PairEmail(c, r) = FileStream.ReadLine
                            CC.PairGuardianName(c, r) = FileStream.ReadLine
                            CC.PairGuardianPhone(c, r) = FileStream.ReadLine
                            CC.PairGuardianEmail(c, r) = FileStream.ReadLine
                            r = r + 1
                        Loop Until r > 2
                        CC.PairAddInfo(c) = FileStream.ReadLine
                        c = c + 1
                    Loop
                Case "Team"
                    'For teams
                    ReDim CC.TeamName(CC.NumTPI)        'row 1
                    ReDim CC.TeamColour(CC.NumTPI)        'row 1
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
                    c = 1
                    Do While c <= CC.NumTPI
                        CC.TeamName(c) = FileStream.ReadLine
                        CC.TeamColour(c) = FileStream.ReadLine
                        ' All six rider slots are always read, eight lines each, regardless of the
                        ' team's real size. The rider count comes after the slots, so each team
                        ' takes 2 + 48 + 2 = 52 lines.
                        r = 1
                        Do
                            CC.TeamRider(c, r) = FileStream.ReadLine
                            CC.TeamAge(c, r) = FileStream.ReadLine
                            CC.TeamPony(c, r) = FileStream.ReadLine
                            CC.TeamPhone(c, r) = FileStream.ReadLine
                            CC.TeamEmail(c, r) = FileStream.ReadLine
                            CC.TeamGuardianName(c, r) = FileStream.ReadLine
                            CC.TeamGuardianPhone(c, r) = FileStream.ReadLine
                            CC.TeamGuardianEmail(c, r) = FileStream.ReadLine
                            r = r + 1
                        Loop Until r > 6
                        CC.TeamNumRiders(c) = CInt(FileStream.ReadLine)
                        CC.TeamAddInfo(c) = FileStream.ReadLine
                        c = c + 1
                    Loop
            End Select
        End If
        ' Form 4 holds the draw.
        If sp_FormIsSaved(4) Then
            CC.MaxDefLines = CInt(FileStream.ReadLine)        '
            CC.MaxNumLines = CInt(FileStream.ReadLine)        '
            CC.DrawMode = FileStream.ReadLine        'row 1
            CC.DrawQuality = CInt(FileStream.ReadLine)
            CC.DrawValidationType = CChar(FileStream.ReadLine)
            ' The extra parts-done line exists only when DrawMode is exactly "IMGADraw". The same
            ' test decides below whether each draw line carries a number.
            If CC.DrawMode = "IMGADraw" Then CC.IMGADrawPartsDone = CInt(FileStream.ReadLine)
            ' NumHeats is sized to LastFinal but filled only from spFirstSession to LastSession.
            ' Higher indexes stay 0.
            ReDim CC.NumHeats(CC.LastFinal)
            Dim MaxHeats As Integer = 0
            For c = spFirstSession To CC.LastSession
                CC.NumHeats(c) = CInt(FileStream.ReadLine)
                ' MaxHeats becomes the largest heat count, so NumLines' second dimension fits
                ' every session. For example, heats 3, 5 and 4 give 5.
                If MaxHeats < CC.NumHeats(c) Then MaxHeats = CC.NumHeats(c)
            Next c
            ' ReDim without Preserve discards any earlier NumLines contents.
            ReDim CC.NumLines(CC.LastFinal, MaxHeats)
            For c = spFirstSession To CC.LastSession
                k = CC.NumHeats(c)
                For b = 1 To k
                    CC.NumLines(c, b) = CInt(FileStream.ReadLine)
                Next b
            Next c
            ' The draw arrays are sized by CC.NumSessions, MaxHeats and M3b.GlobVar.MaxNumLines,
            ' and they are refilled from the stream.
            ReDim CC.DrawNumber(CC.NumSessions, MaxHeats, M3b.GlobVar.MaxNumLines)
            ReDim CC.DrawName(CC.NumSessions, MaxHeats, M3b.GlobVar.MaxNumLines)
            For c = spFirstSession To CC.LastSession
                k = CC.NumHeats(c)
                For b = 1 To k
                    n = CC.NumLines(c, b)
                    For r = 1 To n
                        ' In IMGADraw mode each draw line is two stream lines, number then name;
                        ' otherwise it is the name only.
                        If CC.DrawMode = "IMGADraw" Then
                            CC.DrawNumber(c, b, r) = FileStream.ReadLine
                        End If
                        CC.DrawName(c, b, r) = FileStream.ReadLine
                    Next r
                Next b
            Next c
            ReDim CC.AssistantRefereesType(3)
            ReDim CC.ArenaPartyType(3)
            ' Both lists have three slots, read interleaved: one assistant referee type, then one
            ' arena party type, per slot.
            For r = 1 To 3
                'row 4,5,6....
                CC.AssistantRefereesType(r) = FileStream.ReadLine
                CC.ArenaPartyType(r) = FileStream.ReadLine
            Next r
        End If
        ' Form 5 holds the running results. Each sub-block starts with a label line that is read
        ' into FormSaveData and discarded. This keeps the position in step, but only the "Num
        ' Lines" label is ever checked.
        If sp_FormIsSaved(5) Then
            NumSess = CC.LastFinal
            ' s0, s1 and s2 become the largest heat count, races per heat and lines per heat
            ' across all sessions. They serve as the upper bounds of the ReDims below.
            Dim s0, s1, s2 As Integer
            s0 = 0
            s1 = 0
            s2 = 0
            FormSaveData = FileStream.ReadLine        'row 1
            CC.OssStatus = CInt(FileStream.ReadLine)
            FormSaveData = FileStream.ReadLine        'NumHeats
            ' OssNumHeats is sized to NumSess, which equals LastFinal, and filled from index 1.
            ReDim CC.OssNumHeats(NumSess)        'does not include session zero
            For s = 1 To LastFinal
                CC.OssNumHeats(s) = CInt(FileStream.ReadLine)
            Next s
            For s = 1 To NumSess
                ' s0 is the maximum heat count, for example 2, 3 and 1 heats give s0 = 3. It sizes
                ' every per-heat array in this block.
                If s0 < CC.OssNumHeats(s) Then s0 = CC.OssNumHeats(s)
            Next s
            FormSaveData = FileStream.ReadLine        'NumRaces()
            ' ReDim replaces OsxNumRaces, sized by session and the maximum heat count. The loop
            ' below reads one race count for each heat of each session slot.
            ReDim CC.OsxNumRaces(NumSess, s0)
            For s = 1 To NumAllFinals
                For b = 1 To CC.OssNumHeats(s)
                    CC.OsxNumRaces(s, b) = CInt(FileStream.ReadLine)
                Next b
            Next s
            s1 = 0
            For s = 1 To NumSess
                For b = 1 To CC.OssNumHeats(s)
                    ' s1 is the maximum races in any single heat, and it sizes the race dimension
                    ' of OssRS, OsxRaces, OssRRE and OssRRS.
                    If s1 < CC.OsxNumRaces(s, b) Then s1 = CC.OsxNumRaces(s, b)
                Next b
            Next s
            FormSaveData = FileStream.ReadLine        'NumLines()
            ' In auto-test mode, a label that does not begin with "Num Lines" shows a warning that
            ' the stream has lost its place. Reading continues either way.
            If tpAutoTest AndAlso Left(FormSaveData, 9) <> "Num Lines" Then MsgBox("Out Of Sync at Num Lines.")
            ReDim CC.OssNumLines(NumSess, s0)        '
            For s = 1 To LastFinal
                For b = 1 To CC.OssNumHeats(s)
                    CC.OssNumLines(s, b) = CInt(FileStream.ReadLine)
                Next b
            Next s
            For s = 1 To NumSess
                For b = 1 To CC.OssNumHeats(s)
                    ' s2 is the maximum lines in any heat. It sizes every per-line array below and
                    ' the hat colour and custom ID tables.
                    If s2 < CC.OssNumLines(s, b) Then s2 = CC.OssNumLines(s, b)
                Next b
            Next s
            FormSaveData = FileStream.ReadLine        'HeatStatus
            ReDim CC.OssHS(NumSess, s0)        'does not include session zero
            For s = 1 To LastFinal
                For b = 1 To CC.OssNumHeats(s)
                    ' Each heat status line is converted by M4.String2HS, and each race status
                    ' line below by M4.String2RS.
                    CC.OssHS(s, b) = M4.String2HS(FileStream.ReadLine)
                Next b
            Next s
            FormSaveData = FileStream.ReadLine        'RaceStatus
            ReDim CC.OssRS(NumSess, s0, s1)
            For s = 1 To LastFinal
                For b = 1 To CC.OssNumHeats(s)
                    For r = 1 To CC.OsxNumRaces(s, b)
                        CC.OssRS(s, b, r) = M4.String2RS(FileStream.ReadLine)
                    Next r
                Next b
            Next s
            FormSaveData = FileStream.ReadLine        'OsxAdvancedRacesMode
            ReDim CC.OsxAdvancedRacesMode(NumSess)
            For s = 1 To NumAllFinals
                ' There is one Boolean per session slot up to NumAllFinals. It decides below
                ' whether a session stores one race list or one per heat.
                CC.OsxAdvancedRacesMode(s) = CBool(FileStream.ReadLine)
            Next s
            ' OsxRaces
            FormSaveData = FileStream.ReadLine        'OsxRaces
            ReDim CC.OsxRaces(NumSess, s0, s1)
            For s = 1 To LastFinal
                ' When the flag is False, only heat 1's races are in the stream and later heats
                ' copy them. For example, with 3 heats and heat 1 races A, B, heats 2 and 3 get A,
                ' B in their first slots, up to each heat's own race count.
                If CC.OsxAdvancedRacesMode(s) = False Then
                    'XRead race 1
                    k = CC.OsxNumRaces(s, 1)
                    For r = 1 To k
                        CC.OsxRaces(s, 1, r) = FileStream.ReadLine
                    Next r
                    'Copy race 1 to the rest
                    a = CC.OssNumHeats(s)
                    For b = 2 To a
                        k = CC.OsxNumRaces(s, b)
                        For r = 1 To k
                            CC.OsxRaces(s, b, r) = CC.OsxRaces(s, 1, r)
                        Next r
                    Next b
                Else
                    'answer is Yes
                    a = CC.OssNumHeats(s)
                    For b = 1 To a
                        k = CC.OsxNumRaces(s, b)
                        For r = 1 To k
                            CC.OsxRaces(s, b, r) = FileStream.ReadLine
                        Next r
                    Next b
                End If
            Next s
            'OssNumTPI()
            FormSaveData = FileStream.ReadLine        'OssNumTPI)
            ReDim CC.OssNumTPI(NumSess)
            For s = 1 To LastFinal
                ' There is one participant count per session slot from 1 to LastFinal.
                CC.OssNumTPI(s) = CInt(FileStream.ReadLine)
            Next s
            'OssDraw
            FormSaveData = FileStream.ReadLine
            ReDim CC.OssDraw(NumSess, s0, s2)
            ' Draw entries are nested session, then heat, then line, with one stream line each.
            For s = 1 To LastFinal
                i = CC.OssNumHeats(s)
                For b = 1 To i
                    j = CC.OssNumLines(s, b)
                    For c = 1 To j
                        CC.OssDraw(s, b, c) = FileStream.ReadLine
                    Next c
                Next b
            Next s
            'OssRRE & OssRRS
            FormSaveData = FileStream.ReadLine
            'ReDim ossRRE & ReDim ossRRS
            ReDim CC.OssRRE(NumSess, s0, s1, s2)
            ReDim CC.OssRRS(NumSess, s0, s1, s2)
            ' For each line, the RRE value comes immediately before its RRS value. Lines nest
            ' inside races, so a heat with 2 races and 4 lines consumes 16 stream lines.
            For s = 1 To LastFinal
                i = CC.OssNumHeats(s)
                For b = 1 To i
                    j = CC.OsxNumRaces(s, b)
                    For r = 1 To j
                        k = CC.OssNumLines(s, b)
                        For c = 1 To k
                            CC.OssRRE(s, b, r, c) = FileStream.ReadLine
                            CC.OssRRS(s, b, r, c) = FileStream.ReadLine
                        Next c
                    Next r
                Next b
            Next s
            'OssTRRE
            FormSaveData = FileStream.ReadLine
            ' TotalsOnly is parsed by M4.Text2Boolean. OssTRRE is sized either way, but its lines
            ' exist in the stream only when TotalsOnly is True.
            CC.TotalsOnly = M4.Text2Boolean(FileStream.ReadLine)        '
            ReDim CC.OssTRRE(NumSess, s0, s2)
            If CC.TotalsOnly = True Then
                For s = 1 To LastFinal
                    For b = 1 To CC.OssNumHeats(s)
                        For c = 1 To CC.OssNumLines(s, b)
                            CC.OssTRRE(s, b, c) = FileStream.ReadLine
                        Next c
                    Next b
                Next s
            End If
            'OssUsePP & OssPP
            FormSaveData = FileStream.ReadLine        '"OssUsePP"
            ReDim CC.OssUsePP(NumSess, s0)
            For s = 1 To LastFinal
                For b = 1 To CC.OssNumHeats(s)
                    ' There is one Boolean per heat, and the per-line OssPP values follow as a
                    ' separate pass after the next label.
                    CC.OssUsePP(s, b) = CBool(FileStream.ReadLine)
                Next b
            Next s
            FormSaveData = FileStream.ReadLine        '"OssPP"
            ReDim CC.OssPP(NumSess, s0, s2)
            For s = 1 To LastFinal
                For b = 1 To CC.OssNumHeats(s)
                    For c = 1 To CC.OssNumLines(s, b)
                        CC.OssPP(s, b, c) = FileStream.ReadLine
                    Next c
                Next b
            Next s
            'Total()
            FormSaveData = FileStream.ReadLine        '"ossTotal"
            ReDim CC.OssTotal(NumSess, s0, s2)
            ReDim CC.OssCF(NumSess, s0, s2)
            ReDim CC.OssGT(NumSess, s0, s2)
            ReDim CC.OssPos(NumSess, s0, s2)
            ' Four values are read interleaved for each line, in this order: Total, CF, GT, Pos.
            For s = 1 To LastFinal
                For b = 1 To CC.OssNumHeats(s)
                    For c = 1 To CC.OssNumLines(s, b)
                        CC.OssTotal(s, b, c) = FileStream.ReadLine
                        CC.OssCF(s, b, c) = FileStream.ReadLine
                        CC.OssGT(s, b, c) = FileStream.ReadLine
                        CC.OssPos(s, b, c) = FileStream.ReadLine
                    Next c
                Next b
            Next s
            'TPI
            FormSaveData = FileStream.ReadLine        '" Tot Num TPI"
            ' TotNumTPIs is a separate count from the CC.NumTPI read in form 3 and sizes its own
            ' name and colour tables.
            CC.TotNumTPIs = CInt(FileStream.ReadLine)
            ReDim CC.OssTPIName(CC.TotNumTPIs)
            ReDim CC.OssTPIColour(CC.TotNumTPIs)
            ' The rider dimension follows CompType: 6 for "Team", 2 for "Pair", 1 for "Ind". Any
            ' other type leaves the rider and pony arrays unallocated, and the loop then reads
            ' only name and colour.
            Select Case CC.CompType
                Case "Team"
                    ReDim CC.OssTPIRiderName(CC.TotNumTPIs, 6)        ' To be used to store the name of the TPI
                    ReDim CC.OssTPIPonyName(CC.TotNumTPIs, 6)        ' To be used to store the name of the TPI
                Case "Pair"
                    ReDim CC.OssTPIRiderName(CC.TotNumTPIs, 2)        ' To be used to store the name of the TPI
                    ReDim CC.OssTPIPonyName(CC.TotNumTPIs, 2)        ' To be used to store the name of the TPI
                Case "Ind"
                    ReDim CC.OssTPIRiderName(CC.TotNumTPIs, 1)        ' To be used to store the name of the TPI
                    ReDim CC.OssTPIPonyName(CC.TotNumTPIs, 1)        ' To be used to store the name of the TPI
            End Select
            For c = 1 To CC.TotNumTPIs
                CC.OssTPIName(c) = FileStream.ReadLine
                CC.OssTPIColour(c) = FileStream.ReadLine
                ' Each participant's rider and pony names are read interleaved for each slot. The
                ' number of slots again comes from CompType, matching the sizes above.
                Select Case CC.CompType
                    Case "Team"
                        For r = 1 To 6
                            CC.OssTPIRiderName(c, r) = FileStream.ReadLine
                            CC.OssTPIPonyName(c, r) = FileStream.ReadLine
                        Next r
                    Case "Pair"
                        For r = 1 To 2
                            CC.OssTPIRiderName(c, r) = FileStream.ReadLine
                            CC.OssTPIPonyName(c, r) = FileStream.ReadLine
                        Next r
                    Case "Ind"
                        CC.OssTPIRiderName(c, 1) = FileStream.ReadLine
                        CC.OssTPIPonyName(c, 1) = FileStream.ReadLine
                End Select
            Next c
            ' s3 holds the largest group size. It is reset to 0 before TB1 and again before TB2 so
            ' each sizes only its own arrays.
            Dim s3 As Integer
            FormSaveData = FileStream.ReadLine
            s3 = 0
            CC.TB1_Exists = M4.Text2Boolean(FileStream.ReadLine)
            ' Group data follows only when the existence flag is True; otherwise the next line is
            ' the TB2 label.
            If CC.TB1_Exists Then
                CC.TB1_Status = M4.String2TBS(FileStream.ReadLine)
                CC.TB1_NumGroups = CInt(FileStream.ReadLine)
                ReDim CC.TB1_NumTPIinGroups(CC.TB1_NumGroups)
                For m = 1 To CC.TB1_NumGroups
                    CC.TB1_NumTPIinGroups(m) = CInt(FileStream.ReadLine)
                Next m
                For m = 1 To CC.TB1_NumGroups
                    If s3 < CC.TB1_NumTPIinGroups(m) Then s3 = CC.TB1_NumTPIinGroups(m)
                Next m
                ReDim CC.TB1_Pos(CC.TB1_NumGroups, s3)
                ReDim CC.TB1_Name(CC.TB1_NumGroups, s3)
                ReDim CC.TB1_Points(CC.TB1_NumGroups, s3)
                For m = 1 To CC.TB1_NumGroups
                    n = CC.TB1_NumTPIinGroups(m)
                    For i = 1 To n
                        CC.TB1_Pos(m, i) = FileStream.ReadLine
                        CC.TB1_Name(m, i) = FileStream.ReadLine
                        ' Each group member takes three lines: position, name and points. CDbl
                        ' parses points using the current culture's decimal separator and throws
                        ' on text it cannot parse.
                        CC.TB1_Points(m, i) = CDbl(FileStream.ReadLine)
                    Next i
                Next m
            End If
            FormSaveData = FileStream.ReadLine
            s3 = 0
            CC.TB2_Exists = M4.Text2Boolean(FileStream.ReadLine)
            If CC.TB2_Exists Then
                CC.TB2_Status = M4.String2TBS(FileStream.ReadLine)
                CC.TB2_NumGroups = CInt(FileStream.ReadLine)
                ReDim CC.TB2_NumTPIinGroups(CC.TB2_NumGroups)
                ReDim CC.TB2_GroupDescription(CC.TB2_NumGroups)
                ReDim CC.TB2_StartLowestFinal(CC.TB2_NumGroups)
                ReDim CC.TB2_Processed(CC.TB2_NumGroups)
                ' Each TB2 group has four header lines, interleaved: size, description,
                ' start-lowest-final and processed flag. The members then follow group by group.
                For m = 1 To CC.TB2_NumGroups
                    CC.TB2_NumTPIinGroups(m) = CInt(FileStream.ReadLine)
                    CC.TB2_GroupDescription(m) = FileStream.ReadLine
                    CC.TB2_StartLowestFinal(m) = FileStream.ReadLine
                    CC.TB2_Processed(m) = CBool(FileStream.ReadLine)
                Next m
                For m = 1 To CC.TB2_NumGroups
                    If s3 < CC.TB2_NumTPIinGroups(m) Then s3 = CC.TB2_NumTPIinGroups(m)
                Next m
                ReDim CC.TB2_Pos(CC.TB2_NumGroups, s3)
                ReDim CC.TB2_Name(CC.TB2_NumGroups, s3)
                ReDim CC.TB2_Points(CC.TB2_NumGroups, s3)
                For m = 1 To CC.TB2_NumGroups
                    n = CC.TB2_NumTPIinGroups(m)
                    For i = 1 To n
                        CC.TB2_Pos(m, i) = FileStream.ReadLine
                        CC.TB2_Name(m, i) = FileStream.ReadLine
                        CC.TB2_Points(m, i) = CDbl(FileStream.ReadLine)
                    Next i
                Next m
            End If
            FormSaveData = FileStream.ReadLine
            ' The TBeF arrays cover only the heats of the session slot at LastFinal, sized by s0
            ' and s2.
            ReDim CC.TBeF(s0)
            ReDim CC.TBeFPos(s0, s2)
            ReDim CC.TBeFGroup(s0, s2)
            ' Each heat of LastFinal gives one flag line, then a position and a group line for
            ' each of its lines.
            For b = 1 To CC.OssNumHeats(LastFinal)
                CC.TBeF(b) = CBool(FileStream.ReadLine)
                n = CC.OssNumLines(LastFinal, b)
                For c = 1 To n
                    CC.TBeFPos(b, c) = FileStream.ReadLine
                    CC.TBeFGroup(b, c) = FileStream.ReadLine
                Next c
            Next b
            FormSaveData = FileStream.ReadLine
            CC.SesPreResCreated = CInt(FileStream.ReadLine)
            CC.OSSTestMode = M4.Text2Boolean(FileStream.ReadLine)
            CC.OSSAutoUploadMode = M4.Text2Boolean(FileStream.ReadLine)
            ' The SFPopMethod line is present only when there is exactly one semi final, so any
            ' other semi count skips it.
            If CC.NumSemiFinals = 1 Then 'if we have two semis - this does not exist.
                CC.SFPopMethod = M4.GPC_SFPopMode(FileStream.ReadLine)
            End If
            CC.OSSTPIIDType = CInt(FileStream.ReadLine)
            CC.OSSCountBack = M4.Text2Boolean(FileStream.ReadLine)
            CC.CFtoFinals = M4.Text2Boolean(FileStream.ReadLine)
            CC.PosMode = M4.Text2Boolean(FileStream.ReadLine)
            CC.AssistLiveStream = M4.Text2Boolean(FileStream.ReadLine)
            CC.LowerFinals = M4.Text2Boolean(FileStream.ReadLine)
            ' The upper, lower and B-final numbers are present only when LowerFinals is True.
            If CC.LowerFinals Then
                CC.NumUpperFinals = CInt(FileStream.ReadLine)
                CC.NumLowerFinals = CInt(FileStream.ReadLine)
                CC.B_FinalNum = CInt(FileStream.ReadLine)
            End If
            FormSaveData = FileStream.ReadLine
            ' There is one hat colour entry per line position up to s2. Each entry is a name, a
            ' short code and three integer lines.
            ReDim CC.OSSTPIHatColName(s2)
            ReDim CC.OSSTPIHatColShortCode(s2)
            ReDim CC.OSSTPIHatColor(s2)
            For c = 1 To s2
                CC.OSSTPIHatColName(c) = FileStream.ReadLine
                CC.OSSTPIHatColShortCode(c) = FileStream.ReadLine
                ' The three ReadLine arguments are evaluated left to right, giving red, green,
                ' blue with full opacity. Color.FromArgb throws if any value is outside 0 to 255.
                CC.OSSTPIHatColor(c) = Color.FromArgb(CInt(FileStream.ReadLine), CInt(FileStream.ReadLine), CInt(FileStream.ReadLine))
            Next c
            FormSaveData = FileStream.ReadLine
            ' The custom ID array is always sized to s2, but its lines exist only when the used
            ' flag is True.
            ReDim CC.OSSTPICustomID(s2)
            CC.OSSTPICustomIDUsed = M4.Text2Boolean(FileStream.ReadLine)
            If CC.OSSTPICustomIDUsed Then
                For c = 1 To s2
                    CC.OSSTPICustomID(c) = FileStream.ReadLine
                Next c
            End If
            FormSaveData = FileStream.ReadLine
            ' The defaults are kept at index 0 of one-element arrays.
            ReDim CC.DefaultStartWeekday(0)
            ReDim CC.DefaultStartTime(0)
            ReDim CC.DefaultArena(0)
            CC.DefaultStartWeekday(0) = FileStream.ReadLine
            ' DateTime.Parse uses the current culture and throws FormatException on text it does
            ' not recognise. The per-heat times below follow the same rule.
            CC.DefaultStartTime(0) = DateTime.Parse(FileStream.ReadLine)
            CC.DefaultArena(0) = FileStream.ReadLine
            ' Weekday, start time and arena are written as three separate passes over all heats,
            ' not interleaved per heat. Each pass covers every heat of slots 1 to LastFinal.
            ReDim CC.HeatStartWeekday(NumSess, s0)
            For s = 1 To LastFinal
                For b = 1 To CC.OssNumHeats(s)
                    CC.HeatStartWeekday(s, b) = FileStream.ReadLine
                Next b
            Next s
            ReDim CC.HeatStartTime(NumSess, s0)
            For s = 1 To LastFinal
                For b = 1 To CC.OssNumHeats(s)
                    CC.HeatStartTime(s, b) = DateTime.Parse(FileStream.ReadLine)
                Next b
            Next s
            ReDim CC.HeatArena(NumSess, s0)
            For s = 1 To LastFinal
                For b = 1 To CC.OssNumHeats(s)
                    CC.HeatArena(s, b) = FileStream.ReadLine
                Next b
            Next s
            'Race Name Overrides
            FormSaveData = FileStream.ReadLine
            ' Each override takes four lines, stored in columns 1 to 4. Row 0 and column 0 stay
            ' unused, and a count of 0 reads nothing.
            CC.NumRaceNameOverrides = CInt(FileStream.ReadLine)
            ReDim CC.RaceNameOverrideInfo(CC.NumRaceNameOverrides, 4)
            For c = 1 To CC.NumRaceNameOverrides
                CC.RaceNameOverrideInfo(c, 1) = FileStream.ReadLine
                CC.RaceNameOverrideInfo(c, 2) = FileStream.ReadLine
                CC.RaceNameOverrideInfo(c, 3) = FileStream.ReadLine
                CC.RaceNameOverrideInfo(c, 4) = FileStream.ReadLine
            Next c
        End If
    End Sub

End Module
