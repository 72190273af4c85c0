' Loads a version 42 competition save file into CC, one value per line, in a fixed order. An
' eight-digit flag line decides which sections follow. Sections 1 to 5 are read in turn, and each
' later section sizes its arrays from counts read in earlier ones, so the order and number of
' ReadLine calls must match the writer line for line. Day bounds come from CC.LastFinal as it
' stands after CreateFirstLast runs. The results section reads and discards marker lines between
' blocks to keep the stream aligned.
Partial Public Module M3

#Region "    Reading file Version 42"

    ''' <summary>
    ''' Reads from FileStream's current position. Any number or boolean line that fails to parse
    ''' makes CInt, CBool or CDbl throw, which leaves CC only partly filled.
    ''' </summary>
    Private Sub xReadCompFile42(FileStream As System.IO.StreamReader, ByRef CC As M13.CompetitionData)
        ' Holds the count of sessions, semi-finals and finals. It is only set when section 1 is
        ' present; otherwise it stays 0 and the section 2 loops read no per-event lines.
        Dim AllTPIs As Integer

        With CC
            ' CBool on text accepts "True" or "False" and also numeric text, where 0 is False.
            .Read_Only = CBool(FileStream.ReadLine)
        End With

        Dim sfline As String
        ' This line holds one digit per form flag. Flags 6 to 8 are stored in sp_FormIsSaved, but
        ' this method reads no section for them.
        sfline = FileStream.ReadLine

        For i = 1 To 8
            ' Each of the first eight characters must be a digit: 0 clears the flag and any other
            ' digit sets it. For "10110000", sections 1, 3 and 4 are read. A line shorter than
            ' eight characters makes Mid return an empty string, and CInt then throws.
            If CInt(Mid(sfline, i, 1)) = 0 Then
                sp_FormIsSaved(i) = False
            Else
                sp_FormIsSaved(i) = True
            End If
        Next

        If sp_FormIsSaved(1) = True Then ' Comp Details
            With CC
                .CompID = FileStream.ReadLine
                .CompName = FileStream.ReadLine
                .CompPlace = FileStream.ReadLine
                ' The dates are kept as the text that was read; no date parsing happens here.
                .CompDate = FileStream.ReadLine
                .OneDayComp = CBool(FileStream.ReadLine)
                .CompType = FileStream.ReadLine
                .NumSessions = CInt(FileStream.ReadLine)
                .NumSemiFinals = CInt(FileStream.ReadLine)
                .NumFinals = CInt(FileStream.ReadLine)
                .UseMultiLguPrints = CBool(FileStream.ReadLine)
                .CompStartDate = FileStream.ReadLine
                .CompEndDate = FileStream.ReadLine
                ' For example, 3 sessions, 1 semi-final and 1 final give AllTPIs = 5, so section 2
                ' reads five race counts.
                AllTPIs = .NumSessions + .NumSemiFinals + .NumFinals
            End With
        End If

        ' This call must come after section 1, because it takes the counts just read. CC.LastFinal
        ' is read right after it returns.
        Call CreateFirstLast(1, CC.NumSessions, CC.NumSemiFinals, CC.NumFinals)
        ' This value is captured before the results section. That section uses it as the upper day
        ' bound for every per-day read, and ZLastFinal only for the maximum scans.
        Dim ZFirstFinal = CC.LastFinal

        If sp_FormIsSaved(2) = True Then ' Races and Rider Details
            With CC
                .SpecifyRacesIndividualy = CBool(FileStream.ReadLine)
                ' One race count is read per event, in event order, before any race names.
                For t = 1 To AllTPIs
                    .NumRaces(t) = CInt(FileStream.ReadLine)
                Next
                .MaxNumRaces = CInt(FileStream.ReadLine)
                .RaceType = FileStream.ReadLine
                For t = 1 To AllTPIs
                    ' The number of race lines read per event comes from the count just read. With
                    ' NumRaces(1) = 3, three lines are read for event 1 before event 2 starts.
                    For rr = 1 To .NumRaces(t)
                        .Races(t, rr) = FileStream.ReadLine
                    Next
                Next

                ' ReDim discards the old contents. Only element 1 is filled, and element 0 is
                ' unused.
                ReDim .TB_Race(1)
                .TB_Race(1) = FileStream.ReadLine
            End With
        End If

        If sp_FormIsSaved(3) = True Then ' Rider Details
            ' NumTPI sizes every rider array below. Entries run from 1 to NumTPI, and index 0 is
            ' left empty.
            CC.NumTPI = CInt(FileStream.ReadLine)

            ' CompType must equal "Ind", "Pair" or "Team". For any other value no lines are read
            ' here, so the next section starts reading at this position.
            Select Case CC.CompType
                Case "Ind"
                    ReDim CC.IndColour(CC.NumTPI)
                    ReDim CC.IndRider(CC.NumTPI)
                    ReDim CC.IndAge(CC.NumTPI)
                    ReDim CC.IndPony(CC.NumTPI)
                    ReDim CC.IndPhone(CC.NumTPI)
                    ReDim CC.IndEmail(CC.NumTPI)
                    ReDim CC.IndGuardianName(CC.NumTPI)
                    ReDim CC.IndGuardianPhone(CC.NumTPI)
                    ReDim CC.IndGuardianEmail(CC.NumTPI)
                    ReDim CC.IndAddInfo(CC.NumTPI)
                    ' Each individual entry takes ten lines, in the order shown.
                    For tpino = 1 To CC.NumTPI
                        CC.IndColour(tpino) = FileStream.ReadLine
                        CC.IndRider(tpino) = FileStream.ReadLine
                        CC.IndAge(tpino) = FileStream.ReadLine
                        CC.IndPony(tpino) = FileStream.ReadLine
                        CC.IndPhone(tpino) = FileStream.ReadLine
                        CC.IndEmail(tpino) = FileStream.ReadLine
                        CC.IndGuardianName(tpino) = FileStream.ReadLine
                        CC.IndGuardianPhone(tpino) = FileStream.ReadLine
                        CC.IndGuardianEmail(tpino) = FileStream.ReadLine
                        CC.IndAddInfo(tpino) = FileStream.ReadLine
                    Next
                Case "Pair"
                    ReDim CC.PairName(CC.NumTPI)
                    ReDim CC.PairColour(CC.NumTPI)
                    ReDim CC.PairRider(2, CC.NumTPI)
                    ReDim CC.PairAge(2, CC.NumTPI)
                    ReDim CC.PairPony(2, CC.NumTPI)
                    ReDim CC.PairPhone(2, CC.NumTPI)
                    ReDim CC.PairEmail(2, CC.NumTPI)
                    ReDim CC.PairGuardianName(2, CC.NumTPI)
                    ReDim CC.PairGuardianPhone(2, CC.NumTPI)
                    ReDim CC.PairGuardianEmail(2, CC.NumTPI)
                    ReDim CC.PairAddInfo(CC.NumTPI)
                    ' Each pair entry takes 19 lines: name and colour, eight lines for each of the
                    ' two riders, then one line of additional info.
                    For tpino = 1 To CC.NumTPI
                        CC.PairName(tpino) = FileStream.ReadLine
                        CC.PairColour(tpino) = FileStream.ReadLine
                        For j = 1 To 2
                            CC.PairRider(j, tpino) = FileStream.ReadLine
                            CC.PairAge(j, tpino) = FileStream.ReadLine
                            CC.PairPony(j, tpino) = FileStream.ReadLine
                            CC.PairPhone(j, tpino) = FileStream.ReadLine
                            CC.PairEmail(j, tpino) = FileStream.ReadLine
                            CC.PairGuardianName(j, tpino) = FileStream.ReadLine
                            CC.PairGuardianPhone(j, tpino) = FileStream.ReadLine
                            CC.PairGuardianEmail(j, tpino) = FileStream.ReadLine
                        Next
                        CC.PairAddInfo(tpino) = FileStream.ReadLine
                    Next
                Case "Team"
                    ReDim CC.TeamName(CC.NumTPI)
                    ReDim CC.TeamColour(CC.NumTPI)
                    ReDim CC.TeamRider(6, CC.NumTPI)
                    ReDim CC.TeamAge(6, CC.NumTPI)
                    ReDim CC.TeamPony(6, CC.NumTPI)
                    ReDim CC.TeamPhone(6, CC.NumTPI)
                    ReDim CC.TeamEmail(6, CC.NumTPI)
                    ReDim CC.TeamNumRiders(CC.NumTPI)
                    ReDim CC.TeamGuardianName(6, CC.NumTPI)
                    ReDim CC.TeamGuardianPhone(6, CC.NumTPI)
                    ReDim CC.TeamGuardianEmail(6, CC.NumTPI)
                    ReDim CC.TeamAddInfo(CC.NumTPI)
                    ' Each team entry takes 52 lines. All six rider slots are read whatever the
                    ' team size, and the rider count comes after them.
                    For tpino = 1 To CC.NumTPI
                        CC.TeamName(tpino) = FileStream.ReadLine
                        CC.TeamColour(tpino) = FileStream.ReadLine
                        For j = 1 To 6
                            CC.TeamRider(j, tpino) = FileStream.ReadLine
                            CC.TeamAge(j, tpino) = FileStream.ReadLine
                            CC.TeamPony(j, tpino) = FileStream.ReadLine
                            CC.TeamPhone(j, tpino) = FileStream.ReadLine
                            CC.TeamEmail(j, tpino) = FileStream.ReadLine
                            CC.TeamGuardianName(j, tpino) = FileStream.ReadLine
                            CC.TeamGuardianPhone(j, tpino) = FileStream.ReadLine
                            CC.TeamGuardianEmail(j, tpino) = FileStream.ReadLine
                        Next
                        CC.TeamNumRiders(tpino) = CInt(FileStream.ReadLine)
                        CC.TeamAddInfo(tpino) = FileStream.ReadLine
                    Next
            End Select
        End If
        If sp_FormIsSaved(4) = True Then ' Draw Increment Details
            ' Draw settings come first, before the per-session heat and line counts.
            CC.MaxDefLines = CInt(FileStream.ReadLine)
            CC.MaxNumLines = CInt(FileStream.ReadLine)
            CC.DrawMode = FileStream.ReadLine
            CC.DrawQuality = CInt(FileStream.ReadLine)
            CC.DrawValidationType = CChar(FileStream.ReadLine)

            ' Only IMGADraw files carry this extra line; in other modes it is not read.
            If CC.DrawMode = "IMGADraw" Then
                CC.IMGADrawPartsDone = CInt(FileStream.ReadLine)
            End If

            With CC
                ' The array is sized up to LastFinal, but only sessions from spFirstSession to
                ' LastSession are read here.
                ReDim .NumHeats(.LastFinal)
                Dim MaxHeats As Integer = 0
                For day = spFirstSession To .LastSession
                    .NumHeats(day) = CInt(FileStream.ReadLine)
                    ' MaxHeats becomes the shared second bound. For heat counts 2, 4 and 3 it is
                    ' 4, so NumLines becomes (LastFinal, 4).
                    If MaxHeats < .NumHeats(day) Then MaxHeats = .NumHeats(day)
                Next
                ' The heat bound is the largest heat count over the sessions.
                ReDim .NumLines(.LastFinal, MaxHeats)
                For day = spFirstSession To .LastSession
                    For he = 1 To .NumHeats(day)
                        .NumLines(day, he) = CInt(FileStream.ReadLine)
                    Next
                Next
                ReDim .DrawNumber(.LastFinal, MaxHeats, GlobVar.MaxNumLines)
                ReDim .DrawName(.LastFinal, MaxHeats, GlobVar.MaxNumLines)
                For day = spFirstSession To .LastSession
                    For he = 1 To .NumHeats(day)
                        For l = 1 To .NumLines(day, he)
                            ' In IMGADraw mode each line entry takes two lines, the number and
                            ' then the name. Other modes take only the name.
                            If .DrawMode = "IMGADraw" Then .DrawNumber(day, he, l) = FileStream.ReadLine
                            .DrawName(day, he, l) = FileStream.ReadLine
                        Next
                    Next
                Next
            End With
        End If

        ' Optimised System Data
        If sp_FormIsSaved(5) = True Then ' Results and Optimised Systems Added Post 48
            With CC
                ' These maxima are computed from counts read in this section. They bound every
                ' results array, so each count block must be read before the arrays it sizes.
                Dim ZLastFinal As Integer = .LastFinal
                Dim ZMaxHeats As Integer = 0
                Dim ZMaxRaces As Integer = 0
                Dim ZMaxLines As Integer = 0
                Dim ZTempLine As String
                ' Marker lines like this one are read only to move past them; their text is never
                ' checked.
                ZTempLine = FileStream.ReadLine
                .OssStatus = CInt(FileStream.ReadLine)
                ZTempLine = FileStream.ReadLine

                ReDim .OssNumHeats(ZLastFinal)
                ' Counts are read for days 1 to ZFirstFinal, while the maximum scan below covers
                ' up to ZLastFinal. Days beyond ZFirstFinal keep the 0 that ReDim gives them.
                For day = 1 To ZFirstFinal
                    .OssNumHeats(day) = CInt(FileStream.ReadLine)
                Next
                For day = 1 To ZLastFinal
                    If ZMaxHeats < .OssNumHeats(day) Then ZMaxHeats = .OssNumHeats(day)
                Next

                ZTempLine = FileStream.ReadLine

                ReDim .OssNumRaces(ZLastFinal)
                For day = 1 To ZFirstFinal
                    .OssNumRaces(day) = CInt(FileStream.ReadLine)
                Next
                For day = 1 To ZLastFinal
                    If ZMaxRaces < .OssNumRaces(day) Then ZMaxRaces = .OssNumRaces(day)
                Next
                ZTempLine = FileStream.ReadLine

                ' Each heat's line count is read in day-then-heat order. The largest of them
                ' becomes ZMaxLines.
                ReDim .OssNumLines(ZLastFinal, ZMaxHeats)
                For day = 1 To ZFirstFinal
                    For he = 1 To .OssNumHeats(day)
                        .OssNumLines(day, he) = CInt(FileStream.ReadLine)
                    Next
                Next
                For day = 1 To ZLastFinal
                    For he = 1 To .OssNumHeats(day)
                        ' ZMaxLines is the longest heat over all days. It also sizes the hat
                        ' colour and custom ID arrays further down.
                        If ZMaxLines < .OssNumLines(day, he) Then ZMaxLines = .OssNumLines(day, he)
                    Next
                Next


                ZTempLine = FileStream.ReadLine

                ReDim .OssHS(ZLastFinal, ZMaxHeats)
                For day = 1 To ZFirstFinal
                    For he = 1 To .OssNumHeats(day)
                        ' Each heat's stored text is turned into the OssHS element type by
                        ' String2HS.
                        .OssHS(day, he) = String2HS(FileStream.ReadLine)
                    Next
                Next

                ZTempLine = FileStream.ReadLine

                ReDim .OssRaces(ZLastFinal, ZMaxRaces)
                For day = 1 To ZFirstFinal
                    For race = 1 To .OssNumRaces(day)
                        .OssRaces(day, race) = FileStream.ReadLine
                    Next
                Next
                ZTempLine = FileStream.ReadLine

                ' Only element 1 of this array is later used to size the team name arrays.
                ReDim .OssNumTPI(ZLastFinal)
                For day = 1 To ZFirstFinal
                    .OssNumTPI(day) = CInt(FileStream.ReadLine)
                Next

                ZTempLine = FileStream.ReadLine

                ReDim .OssDraw(ZLastFinal, ZMaxHeats, ZMaxLines)
                For day = 1 To ZFirstFinal
                    For he = 1 To .OssNumHeats(day)
                        For l = 1 To .OssNumLines(day, he)
                            .OssDraw(day, he, l) = FileStream.ReadLine
                        Next
                    Next
                Next

                ZTempLine = FileStream.ReadLine

                ' RRE and RRS are read alternately for each line. For one day with 2 heats of 4
                ' and 5 lines and 3 races, that is 3 × (4 + 5) × 2 = 54 lines.
                ReDim .OssRRE(ZLastFinal, ZMaxHeats, ZMaxRaces, ZMaxLines)
                ReDim .OssRRS(ZLastFinal, ZMaxHeats, ZMaxRaces, ZMaxLines)
                For day = 1 To ZFirstFinal
                    For he = 1 To .OssNumHeats(day)
                        For race = 1 To .OssNumRaces(day)
                            For l = 1 To .OssNumLines(day, he)
                                .OssRRE(day, he, race, l) = FileStream.ReadLine
                                .OssRRS(day, he, race, l) = FileStream.ReadLine
                            Next l
                        Next race
                    Next he
                Next day
                ZTempLine = FileStream.ReadLine

                ReDim .OssUsePP(ZLastFinal, ZMaxHeats)
                For day = 1 To ZFirstFinal
                    For he = 1 To .OssNumHeats(day)
                        ' One boolean per heat is read here, ahead of the per-line values in the
                        ' next block.
                        .OssUsePP(day, he) = CBool(FileStream.ReadLine)
                    Next
                Next

                ZTempLine = FileStream.ReadLine

                ReDim .OssPP(ZLastFinal, ZMaxHeats, ZMaxLines)
                For day = 1 To ZFirstFinal
                    For he = 1 To .OssNumHeats(day)
                        For l = 1 To .OssNumLines(day, he)
                            .OssPP(day, he, l) = FileStream.ReadLine
                        Next
                    Next
                Next

                ZTempLine = FileStream.ReadLine

                ReDim .OssTotal(ZLastFinal, ZMaxHeats, ZMaxLines)
                ReDim .OssCF(ZLastFinal, ZMaxHeats, ZMaxLines)
                ReDim .OssGT(ZLastFinal, ZMaxHeats, ZMaxLines)
                ReDim .OssPos(ZLastFinal, ZMaxHeats, ZMaxLines)
                For day = 1 To ZFirstFinal
                    For he = 1 To .OssNumHeats(day)
                        For l = 1 To .OssNumLines(day, he)
                            ' Each line entry takes four lines in this fixed order: total, CF, GT,
                            ' then position.
                            .OssTotal(day, he, l) = FileStream.ReadLine
                            .OssCF(day, he, l) = FileStream.ReadLine
                            .OssGT(day, he, l) = FileStream.ReadLine
                            .OssPos(day, he, l) = FileStream.ReadLine
                        Next l
                    Next he
                Next day

                ZTempLine = FileStream.ReadLine
                ' The arrays are sized from day 1's count. Their second dimension is the rider
                ' slot count for the competition type.
                ReDim .OssTPIName(.OssNumTPI(1))
                ReDim .OssTPIColour(.OssNumTPI(1))
                Select Case .CompType
                    ' For a CompType that is none of the three, the rider and pony arrays are not
                    ' resized, and the loop below reads only name and colour.
                    Case "Team" : ReDim .OssTPIRiderName(.OssNumTPI(1), 6) : ReDim .OssTPIPonyName(.OssNumTPI(1), 6)
                    Case "Pair" : ReDim .OssTPIRiderName(.OssNumTPI(1), 2) : ReDim .OssTPIPonyName(.OssNumTPI(1), 2)
                    Case "Ind" : ReDim .OssTPIRiderName(.OssNumTPI(1), 1) : ReDim .OssTPIPonyName(.OssNumTPI(1), 1)
                End Select
                For tpino = 1 To .OssNumTPI(1)
                    .OssTPIName(tpino) = FileStream.ReadLine
                    .OssTPIColour(tpino) = FileStream.ReadLine
                    Select Case .CompType
                        Case "Team"
                            For j = 1 To 6
                                .OssTPIRiderName(tpino, j) = FileStream.ReadLine
                                .OssTPIPonyName(tpino, j) = FileStream.ReadLine
                            Next j
                        Case "Pair"
                            For j = 1 To 2
                                .OssTPIRiderName(tpino, j) = FileStream.ReadLine
                                .OssTPIPonyName(tpino, j) = FileStream.ReadLine
                            Next j
                        Case "Ind"
                            .OssTPIRiderName(tpino, 1) = FileStream.ReadLine
                            .OssTPIPonyName(tpino, 1) = FileStream.ReadLine
                    End Select
                Next tpino

                Dim ZTB1GroupMaxTPIs As Integer
                Dim ZTB2GroupMaxTPIs As Integer

                ZTempLine = FileStream.ReadLine
                ZTB1GroupMaxTPIs = 0
                ' When this flag is false, no further TB1 lines are read, and the TB1 arrays keep
                ' whatever CC already held.
                .TB1_Exists = Text2Boolean(FileStream.ReadLine)
                If .TB1_Exists = True Then
                    .TB1_Status = String2TBS(FileStream.ReadLine)
                    .TB1_NumGroups = CInt(FileStream.ReadLine)
                    ReDim .TB1_NumTPIinGroups(.TB1_NumGroups)
                    For i = 1 To .TB1_NumGroups
                        .TB1_NumTPIinGroups(i) = CInt(FileStream.ReadLine)
                    Next
                    For i = 1 To .TB1_NumGroups
                        ' The largest group size becomes the shared second bound for all three TB1
                        ' arrays.
                        If ZTB1GroupMaxTPIs < .TB1_NumTPIinGroups(i) Then ZTB1GroupMaxTPIs = .TB1_NumTPIinGroups(i)
                    Next i
                    ReDim .TB1_Pos(.TB1_NumGroups, ZTB1GroupMaxTPIs)
                    ReDim .TB1_Name(.TB1_NumGroups, ZTB1GroupMaxTPIs)
                    ReDim .TB1_Points(.TB1_NumGroups, ZTB1GroupMaxTPIs)

                    For g = 1 To .TB1_NumGroups
                        For tpi = 1 To .TB1_NumTPIinGroups(g)
                            .TB1_Pos(g, tpi) = FileStream.ReadLine
                            .TB1_Name(g, tpi) = FileStream.ReadLine
                            ' CDbl parses the line using the current culture's number format.
                            .TB1_Points(g, tpi) = CDbl(FileStream.ReadLine)
                        Next
                    Next
                End If

                ZTempLine = FileStream.ReadLine
                ZTB2GroupMaxTPIs = 0
                .TB2_Exists = Text2Boolean(FileStream.ReadLine)
                If .TB2_Exists = True Then
                    .TB2_Status = String2TBS(FileStream.ReadLine)
                    .TB2_NumGroups = CInt(FileStream.ReadLine)
                    ReDim .TB2_NumTPIinGroups(.TB2_NumGroups)
                    ReDim .TB2_GroupDescription(.TB2_NumGroups)
                    ReDim .TB2_StartLowestFinal(.TB2_NumGroups)
                    ReDim .TB2_Processed(.TB2_NumGroups)
                    ' Each group's four header lines are all read before any positions, which
                    ' differs from the TB1 layout.
                    For i = 1 To .TB2_NumGroups
                        .TB2_NumTPIinGroups(i) = CInt(FileStream.ReadLine)
                        .TB2_GroupDescription(i) = FileStream.ReadLine
                        .TB2_StartLowestFinal(i) = FileStream.ReadLine
                        .TB2_Processed(i) = CBool(FileStream.ReadLine)
                    Next
                    For i = 1 To .TB2_NumGroups
                        ' The same largest-group sizing as for TB1 is used here.
                        If ZTB2GroupMaxTPIs < .TB2_NumTPIinGroups(i) Then ZTB2GroupMaxTPIs = .TB2_NumTPIinGroups(i)
                    Next

                    ReDim .TB2_Pos(.TB2_NumGroups, ZTB2GroupMaxTPIs)
                    ReDim .TB2_Name(.TB2_NumGroups, ZTB2GroupMaxTPIs)
                    ReDim .TB2_Points(.TB2_NumGroups, ZTB2GroupMaxTPIs)
                    For g = 1 To .TB2_NumGroups
                        For tpi = 1 To .TB2_NumTPIinGroups(g)
                            .TB2_Pos(g, tpi) = FileStream.ReadLine
                            .TB2_Name(g, tpi) = FileStream.ReadLine
                            .TB2_Points(g, tpi) = CDbl(FileStream.ReadLine)
                        Next
                    Next
                End If

                ZTempLine = FileStream.ReadLine

                ' These arrays are indexed by heat and line of day ZFirstFinal only, with no day
                ' dimension.
                ReDim .TBeF(ZMaxHeats)
                ReDim .TBeFPos(ZMaxHeats, ZMaxLines)
                ReDim .TBeFGroup(ZMaxHeats, ZMaxLines)
                For he = 1 To .OssNumHeats(ZFirstFinal)
                    .TBeF(he) = CBool(FileStream.ReadLine)
                    For l = 1 To .OssNumLines(ZFirstFinal, he)
                        .TBeFPos(he, l) = FileStream.ReadLine
                        .TBeFGroup(he, l) = FileStream.ReadLine
                    Next l
                Next he

                ZTempLine = FileStream.ReadLine

                ' These settings lines are scalar values read in a fixed order.
                .SesPreResCreated = CInt(FileStream.ReadLine)
                .OSSTestMode = Text2Boolean(FileStream.ReadLine)
                .OSSAutoUploadMode = Text2Boolean(FileStream.ReadLine)
                ' This line exists in the file only when there is exactly one semi-final.
                ' Otherwise nothing is read, and SFPopMethod keeps its old value.
                If .NumSemiFinals = 1 Then .SFPopMethod = GPC_SFPopMode(FileStream.ReadLine)
                .OSSTPIIDType = CInt(FileStream.ReadLine)
                .OSSCountBack = Text2Boolean(FileStream.ReadLine)
                .CFtoFinals = Text2Boolean(FileStream.ReadLine)

                ZTempLine = FileStream.ReadLine
                ReDim .OSSTPIHatColName(ZMaxLines)
                ReDim .OSSTPIHatColor(ZMaxLines)
                ' Each of the ZMaxLines slots takes four lines: a name, then three colour numbers.
                For l = 1 To ZMaxLines
                    .OSSTPIHatColName(l) = FileStream.ReadLine
                    ' VB evaluates the arguments left to right, so the three lines are read as
                    ' red, green, then blue. Each value must be from 0 to 255, or FromArgb throws.
                    .OSSTPIHatColor(l) = Drawing.Color.FromArgb(CInt(FileStream.ReadLine), CInt(FileStream.ReadLine), CInt(FileStream.ReadLine))
                Next l

                ZTempLine = FileStream.ReadLine
                ' The array is always resized, but it is only filled when the flag line is true.
                ReDim .OSSTPICustomID(ZMaxLines)
                .OSSTPICustomIDUsed = Text2Boolean(FileStream.ReadLine)
                If .OSSTPICustomIDUsed = True Then
                    For i = 1 To ZMaxLines
                        .OSSTPICustomID(i) = FileStream.ReadLine
                    Next
                End If


                ZTempLine = FileStream.ReadLine
                .NumRaceNameOverrides = CInt(FileStream.ReadLine)
                ' Each override takes four lines. A count of 0 gives a (0, 4) array and reads
                ' nothing more.
                ReDim .RaceNameOverrideInfo(.NumRaceNameOverrides, 4)
                For i = 1 To .NumRaceNameOverrides
                    .RaceNameOverrideInfo(i, 1) = FileStream.ReadLine
                    .RaceNameOverrideInfo(i, 2) = FileStream.ReadLine
                    .RaceNameOverrideInfo(i, 3) = FileStream.ReadLine
                    .RaceNameOverrideInfo(i, 4) = FileStream.ReadLine
                Next i


            End With
        End If

    End Sub

#End Region

End Module
