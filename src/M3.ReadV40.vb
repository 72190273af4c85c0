' Loads one saved competition into CompetitionData by reading the stream one line at a time, in a
' fixed order that has to match the file exactly. An eight-digit flag line says which screen
' sections were saved, and each section's block is present only when its flag is set; this routine
' acts on the first five flags. Counts read in earlier blocks (stages, team/pair/individual
' entries, heats, lines, races) size the arrays and set the loop bounds of later blocks, so a
' wrong count misaligns every field after it. The flags are stored in the shared sp_FormIsSaved
' array, and fields whose sections are absent keep whatever CC already held.
Imports ElteLix.M3b

Partial Public Module M3

    ''' <summary>
    ''' Every ReadLine advances the stream, so adding, dropping or reordering a single read shifts
    ''' every later field. CC is passed ByRef and filled in place.
    ''' </summary>
    Private Sub xReadCompFile40(ByVal FileStream As IO.StreamReader, ByRef CC As CompetitionData)
        ' Total of sessions, semi-finals and finals. It is set only when section 1 is present;
        ' otherwise it stays 0, and section 2 then reads no per-stage race counts or races.
        Dim y As Integer
        ' CBool accepts "True"/"False" or numeric text; any other text throws
        ' InvalidCastException.
        CC.Read_Only = CBool(FileStream.ReadLine)
        ' Must hold at least eight digits. If it is shorter, Mid returns "" and CInt("") throws.
        ' Example: "11001000" marks sections 1, 2 and 5 as saved.
        Dim formFlags As String = FileStream.ReadLine

        For s As Integer = 1 To 8
            ' Any non-zero digit counts as saved; only "0" clears the flag.
            If CInt(Mid(formFlags, s, 1)) = 0 Then
                sp_FormIsSaved(s) = False
            Else
                sp_FormIsSaved(s) = True
            End If
        Next

        'compdetails screen - reads compdetails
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
            ' Example: 4 sessions, 2 semi-finals and 1 final give y = 7, the number of race-count
            ' lines section 2 expects.
            y = CC.NumSessions + CC.NumSemiFinals + CC.NumFinals
        End If
        ' Runs whether or not section 1 was read, so without it the call uses the counts CC
        ' already held.
        CreateFirstLast(1, CC.NumSessions, CC.NumSemiFinals, CC.NumFinals)
        ' Snapshot of LastFinal taken right after CreateFirstLast; it bounds the reading loops in
        ' the results section.
        Dim OSSLastFinal As Integer = CC.LastFinal


        'racelimits screen - reads numraces, racetype, races
        If sp_FormIsSaved(2) Then
            ' NumRaces and Races are not reallocated here, so they must already be large enough
            ' for y stages and their race counts.
            CC.SpecifyRacesIndividualy = CBool(FileStream.ReadLine)
            For i As Integer = 1 To y
                CC.NumRaces(i) = CInt(FileStream.ReadLine)
            Next
            ' MaxNumRaces comes after all y per-stage counts, not before them.
            CC.MaxNumRaces = CInt(FileStream.ReadLine)
            CC.RaceType = FileStream.ReadLine
            For i As Integer = 1 To y
                ' The race list is ragged: stage i contributes NumRaces(i) lines. Counts of 3, 3
                ' and 2 consume 8 lines.
                For j As Integer = 1 To CC.NumRaces(i)
                    CC.Races(i, j) = FileStream.ReadLine
                Next j
            Next i

            ' ReDim discards any earlier TB_Race contents and allocates indices 0..1. Only index 1
            ' is filled.
            ReDim CC.TB_Race(1)
            CC.TB_Race(1) = FileStream.ReadLine
        End If

        'teamsandpairs screen - reads TPnames and TPriders
        If sp_FormIsSaved(3) Then
            ' The entries that follow depend on CompType, which comes from section 1 or from
            ' earlier state. Any other CompType reads no entry lines, so this count is the only
            ' line consumed.
            CC.NumTPI = CInt(FileStream.ReadLine)
            Select Case CC.CompType
                Case "Team"
                    ' Arrays run 0..NumTPI and index 0 is unused. Every team has six fixed rider
                    ' slots of five lines each, plus name, colour, rider count and extra info, so
                    ' each team consumes 34 lines.
                    ReDim CC.TeamName(CC.NumTPI)
                    ReDim CC.TeamColour(CC.NumTPI)
                    ReDim CC.TeamRider(6, CC.NumTPI)
                    ReDim CC.TeamAge(6, CC.NumTPI)
                    ReDim CC.TeamPony(6, CC.NumTPI)
                    ReDim CC.TeamPhone(6, CC.NumTPI)
                    ReDim CC.TeamEmail(6, CC.NumTPI)
                    ReDim CC.TeamNumRiders(CC.NumTPI)
                    ReDim CC.TeamAddInfo(CC.NumTPI)
                    For j As Integer = 1 To CC.NumTPI
                        CC.TeamName(j) = FileStream.ReadLine
                        CC.TeamColour(j) = FileStream.ReadLine
                        For i As Integer = 1 To 6
                            CC.TeamRider(i, j) = FileStream.ReadLine
                            CC.TeamAge(i, j) = FileStream.ReadLine
                            CC.TeamPony(i, j) = FileStream.ReadLine
                            CC.TeamPhone(i, j) = FileStream.ReadLine
                            CC.TeamEmail(i, j) = FileStream.ReadLine
                        Next
                        CC.TeamNumRiders(j) = CInt(FileStream.ReadLine)
                        CC.TeamAddInfo(j) = FileStream.ReadLine
                    Next j

                Case "Pair"
                    ' Each pair consumes 13 lines: name, colour, two riders of five lines each,
                    ' and extra info.
                    ReDim CC.PairName(CC.NumTPI)
                    ReDim CC.PairColour(CC.NumTPI)
                    ReDim CC.PairRider(2, CC.NumTPI)
                    ReDim CC.PairAge(2, CC.NumTPI)
                    ReDim CC.PairPony(2, CC.NumTPI)
                    ReDim CC.PairPhone(2, CC.NumTPI)
                    ReDim CC.PairEmail(2, CC.NumTPI)
                    ReDim CC.PairAddInfo(CC.NumTPI)
                    For j As Integer = 1 To CC.NumTPI
                        CC.PairName(j) = FileStream.ReadLine
                        CC.PairColour(j) = FileStream.ReadLine
                        For i As Integer = 1 To 2
                            CC.PairRider(i, j) = FileStream.ReadLine
                            CC.PairAge(i, j) = FileStream.ReadLine
                            CC.PairPony(i, j) = FileStream.ReadLine
                            CC.PairPhone(i, j) = FileStream.ReadLine
                            CC.PairEmail(i, j) = FileStream.ReadLine
                        Next
                        CC.PairAddInfo(j) = FileStream.ReadLine
                    Next j

                Case "Ind"
                    ' Individuals have no name line; each entry is exactly 7 lines.
                    ReDim CC.IndColour(CC.NumTPI)
                    ReDim CC.IndRider(CC.NumTPI)
                    ReDim CC.IndAge(CC.NumTPI)
                    ReDim CC.IndPony(CC.NumTPI)
                    ReDim CC.IndPhone(CC.NumTPI)
                    ReDim CC.IndEmail(CC.NumTPI)
                    ReDim CC.IndAddInfo(CC.NumTPI)
                    For j As Integer = 1 To CC.NumTPI
                        CC.IndColour(j) = FileStream.ReadLine
                        CC.IndRider(j) = FileStream.ReadLine
                        CC.IndAge(j) = FileStream.ReadLine
                        CC.IndPony(j) = FileStream.ReadLine
                        CC.IndPhone(j) = FileStream.ReadLine
                        CC.IndEmail(j) = FileStream.ReadLine
                        CC.IndAddInfo(j) = FileStream.ReadLine
                    Next j
            End Select
        End If

        'drawprogrammes screen - reads numheats, numlines, drawngames, dorderheats, dorderlines
        If sp_FormIsSaved(4) Then
            ' These five settings are read before any per-session draw data.
            CC.MaxDefLines = CInt(FileStream.ReadLine)
            CC.MaxNumLines = CInt(FileStream.ReadLine)
            CC.DrawMode = FileStream.ReadLine
            CC.DrawQuality = CInt(FileStream.ReadLine)
            CC.DrawValidationType = CChar(FileStream.ReadLine)

            ' Sized up to LastFinal, but only sessions spFirstSession..LastSession are read;
            ' semi-final and final slots stay 0.
            ReDim CC.NumHeats(CC.LastFinal)
            ' Largest heat count over the sessions; it sizes the heat dimension below. Heats of 3,
            ' 5 and 4 give 5.
            Dim maxDrawHeats As Integer = 0
            For i As Integer = spFirstSession To CC.LastSession
                CC.NumHeats(i) = CInt(FileStream.ReadLine)
                If maxDrawHeats < CC.NumHeats(i) Then maxDrawHeats = CC.NumHeats(i)
            Next i

            ReDim CC.NumLines(CC.LastFinal, maxDrawHeats)
            For i As Integer = spFirstSession To CC.LastSession
                For k As Integer = 1 To CC.NumHeats(i)
                    CC.NumLines(i, k) = CInt(FileStream.ReadLine)
                Next k
            Next

            ' The line dimension uses GlobVar.MaxNumLines rather than the CC.MaxNumLines just
            ' read, so no NumLines value may exceed GlobVar.MaxNumLines.
            ReDim CC.DrawName(CC.LastFinal, maxDrawHeats, GlobVar.MaxNumLines)
            For i As Integer = spFirstSession To CC.LastSession
                For k As Integer = 1 To CC.NumHeats(i)
                    For j As Integer = 1 To CC.NumLines(i, k)
                        CC.DrawName(i, k, j) = FileStream.ReadLine
                    Next j
                Next k
            Next i
        End If

        If sp_FormIsSaved(5) Then
            ' Every results array below uses this as its first dimension, one slot per stage up to
            ' LastFinal.
            Dim maxHeats As Integer = CC.LastFinal
            Dim maxHeatsGet As Integer = 0
            Dim y1 As Integer, y2 As Integer
            Dim x4 As Integer = 0, x3 As Integer = 0
            ' Unlabelled separator lines between blocks are read and thrown away; each one must be
            ' present or the next block shifts by a line.
            FileStream.ReadLine()
            CC.OssStatus = CInt(FileStream.ReadLine)
            FileStream.ReadLine()
            ReDim CC.OssNumHeats(maxHeats)
            ' One heat count per stage, from stage 1 to the stage snapshot taken after
            ' CreateFirstLast.
            For i4 = 1 To OSSLastFinal
                CC.OssNumHeats(i4) = CInt(FileStream.ReadLine)
            Next

            ' maxHeatsGet becomes the largest heat count of any stage and sizes the heat dimension
            ' of the per-heat arrays. Stage counts of 2, 4 and 1 give 4.
            For i4 = 1 To maxHeats
                If maxHeatsGet < CC.OssNumHeats(i4) Then maxHeatsGet = CC.OssNumHeats(i4)
            Next i4
            FileStream.ReadLine()
            ReDim CC.OssNumRaces(maxHeats)
            For i4 = 1 To OSSLastFinal
                CC.OssNumRaces(i4) = CInt(FileStream.ReadLine)
            Next i4

            ' x3 becomes the largest race count of any stage and sizes the race dimension of
            ' OssRaces and the RRE/RRS arrays.
            For i4 = 1 To maxHeats
                If x3 < CC.OssNumRaces(i4) Then x3 = CC.OssNumRaces(i4)
            Next i4
            FileStream.ReadLine()
            ReDim CC.OssNumLines(maxHeats, maxHeatsGet)
            For i4 = 1 To OSSLastFinal
                ' Line counts are ragged per stage and heat: stage i4 has OssNumHeats(i4) of them.
                For z As Integer = 1 To CC.OssNumHeats(i4)
                    CC.OssNumLines(i4, z) = CInt(FileStream.ReadLine)
                Next z
            Next

            ' x4 becomes the largest line count of any heat in any stage. It sizes every per-line
            ' array below and also sets the number of custom IDs read near the end.
            For i4 = 1 To maxHeats
                For z As Integer = 1 To CC.OssNumHeats(i4)
                    If x4 < CC.OssNumLines(i4, z) Then x4 = CC.OssNumLines(i4, z)
                Next z
            Next i4

            FileStream.ReadLine()

            ReDim CC.OssHS(maxHeats, maxHeatsGet)
            For i4 = 1 To OSSLastFinal
                For y1 = 1 To CC.OssNumHeats(i4)
                    ' Each heat's line passes through String2HS before it is stored.
                    CC.OssHS(i4, y1) = String2HS(FileStream.ReadLine)
                Next
            Next

            FileStream.ReadLine()

            ReDim CC.OssRaces(maxHeats, x3)
            For i4 = 1 To OSSLastFinal
                For y1 = 1 To CC.OssNumRaces(i4)
                    CC.OssRaces(i4, y1) = FileStream.ReadLine
                Next y1
            Next i4

            FileStream.ReadLine()

            ReDim CC.OssNumTPI(maxHeats)
            For i4 = 1 To OSSLastFinal
                CC.OssNumTPI(i4) = CInt(FileStream.ReadLine)
            Next

            FileStream.ReadLine()

            ReDim CC.OssDraw(maxHeats, maxHeatsGet, x4)
            For i4 = 1 To OSSLastFinal
                For y1 = 1 To CC.OssNumHeats(i4)
                    For y2 = 1 To CC.OssNumLines(i4, y1)
                        CC.OssDraw(i4, y1, y2) = FileStream.ReadLine
                    Next
                Next
            Next

            FileStream.ReadLine()

            ' RRE and RRS are interleaved, two lines per stage, heat, race and line. A stage with
            ' 2 heats, 3 races and 4 lines per heat consumes 2*3*4*2 = 48 lines.
            ReDim CC.OssRRE(maxHeats, maxHeatsGet, x3, x4)
            ReDim CC.OssRRS(maxHeats, maxHeatsGet, x3, x4)
            For i4 = 1 To OSSLastFinal
                For y1 = 1 To CC.OssNumHeats(i4)
                    For y2 = 1 To CC.OssNumRaces(i4)
                        For y3 = 1 To CC.OssNumLines(i4, y1)
                            CC.OssRRE(i4, y1, y2, y3) = FileStream.ReadLine
                            CC.OssRRS(i4, y1, y2, y3) = FileStream.ReadLine
                        Next y3
                    Next y2
                Next y1
            Next i4

            FileStream.ReadLine()

            ReDim CC.OssUsePP(maxHeats, maxHeatsGet)
            For i4 = 1 To OSSLastFinal
                For y1 = 1 To CC.OssNumHeats(i4)
                    ' One flag per heat; CBool throws on text that is not a boolean or a number.
                    CC.OssUsePP(i4, y1) = CBool(FileStream.ReadLine)
                Next y1
            Next i4

            FileStream.ReadLine()

            ReDim CC.OssPP(maxHeats, maxHeatsGet, x4)
            For i4 = 1 To OSSLastFinal
                For y1 = 1 To CC.OssNumHeats(i4)
                    For y2 = 1 To CC.OssNumLines(i4, y1)
                        CC.OssPP(i4, y1, y2) = FileStream.ReadLine
                    Next y2
                Next y1
            Next i4

            FileStream.ReadLine()

            ReDim CC.OssTotal(maxHeats, maxHeatsGet, x4)
            ReDim CC.OssCF(maxHeats, maxHeatsGet, x4)
            ReDim CC.OssGT(maxHeats, maxHeatsGet, x4)
            ReDim CC.OssPos(maxHeats, maxHeatsGet, x4)
            ' Four consecutive lines per line slot, in the order Total, CF, GT, Pos.
            For i4 = 1 To OSSLastFinal
                For y1 = 1 To CC.OssNumHeats(i4)
                    For y2 = 1 To CC.OssNumLines(i4, y1)
                        CC.OssTotal(i4, y1, y2) = FileStream.ReadLine
                        CC.OssCF(i4, y1, y2) = FileStream.ReadLine
                        CC.OssGT(i4, y1, y2) = FileStream.ReadLine
                        CC.OssPos(i4, y1, y2) = FileStream.ReadLine
                    Next y2
                Next y1
            Next i4

            FileStream.ReadLine()

            ' Sized from the first stage's count only, and the loop below uses the same count. The
            ' rider and pony arrays put the entry index first, the reverse of TeamRider and
            ' PairRider.
            ReDim CC.OssTPIName(CC.OssNumTPI(1))
            ReDim CC.OssTPIColour(CC.OssNumTPI(1))
            Select Case CC.CompType
                Case "Team"
                    ReDim CC.OssTPIRiderName(CC.OssNumTPI(1), 6)
                    ReDim CC.OssTPIPonyName(CC.OssNumTPI(1), 6)
                Case "Pair"
                    ReDim CC.OssTPIRiderName(CC.OssNumTPI(1), 2)
                    ReDim CC.OssTPIPonyName(CC.OssNumTPI(1), 2)
                Case "Ind"
                    ReDim CC.OssTPIRiderName(CC.OssNumTPI(1), 1)
                    ReDim CC.OssTPIPonyName(CC.OssNumTPI(1), 1)
            End Select

            ' Each entry has name and colour lines, then rider/pony pairs: six for Team, two for
            ' Pair, one for Ind.
            For y1 = 1 To CC.OssNumTPI(1)
                CC.OssTPIName(y1) = FileStream.ReadLine
                CC.OssTPIColour(y1) = FileStream.ReadLine
                Select Case CC.CompType
                    Case "Team"
                        For y2 = 1 To 6
                            CC.OssTPIRiderName(y1, y2) = FileStream.ReadLine
                            CC.OssTPIPonyName(y1, y2) = FileStream.ReadLine
                        Next y2


                    Case "Pair"
                        For y2 = 1 To 2
                            CC.OssTPIRiderName(y1, y2) = FileStream.ReadLine
                            CC.OssTPIPonyName(y1, y2) = FileStream.ReadLine
                        Next y2


                    Case "Ind"
                        CC.OssTPIRiderName(y1, 1) = FileStream.ReadLine
                        CC.OssTPIPonyName(y1, 1) = FileStream.ReadLine

                End Select

            Next y1

            FileStream.ReadLine()
            Dim maxNumTPI As Integer = 0
            Dim y4 As Integer

            ' When this flag is false, no further TB1 lines follow and the next line is the
            ' separator.
            CC.TB1_Exists = Text2Boolean(FileStream.ReadLine)
            If CC.TB1_Exists Then
                CC.TB1_Status = String2TBS(FileStream.ReadLine)
                CC.TB1_NumGroups = CInt(FileStream.ReadLine)

                ' Group sizes come first, then the entries of all groups, so the arrays can be
                ' sized before any entry is read.
                ReDim CC.TB1_NumTPIinGroups(CC.TB1_NumGroups)
                For y2 = 1 To CC.TB1_NumGroups
                    CC.TB1_NumTPIinGroups(y2) = CInt(FileStream.ReadLine)
                Next y2

                For y2 = 1 To CC.TB1_NumGroups
                    ' Largest group size, used as the second dimension. Groups of 4 and 6 give 6.
                    If maxNumTPI < CC.TB1_NumTPIinGroups(y2) Then maxNumTPI = CC.TB1_NumTPIinGroups(y2)
                Next y2

                ReDim CC.TB1_Pos(CC.TB1_NumGroups, maxNumTPI)
                ReDim CC.TB1_Name(CC.TB1_NumGroups, maxNumTPI)
                ReDim CC.TB1_Points(CC.TB1_NumGroups, maxNumTPI)

                For y2 = 1 To CC.TB1_NumGroups
                    For y4 = 1 To CC.TB1_NumTPIinGroups(y2)
                        CC.TB1_Pos(y2, y4) = FileStream.ReadLine
                        CC.TB1_Name(y2, y4) = FileStream.ReadLine
                        ' Three lines per entry: position, name, and points parsed as Double.
                        CC.TB1_Points(y2, y4) = CDbl(FileStream.ReadLine)
                    Next y4
                Next y2

            End If

            FileStream.ReadLine()


            ' Reset so TB2's arrays are sized by TB2's own groups and not by TB1's largest group.
            maxNumTPI = 0
            CC.TB2_Exists = Text2Boolean(FileStream.ReadLine)
            If CC.TB2_Exists Then
                CC.TB2_Status = String2TBS(FileStream.ReadLine)
                CC.TB2_NumGroups = CInt(FileStream.ReadLine)

                ReDim CC.TB2_NumTPIinGroups(CC.TB2_NumGroups)
                ReDim CC.TB2_GroupDescription(CC.TB2_NumGroups)
                ReDim CC.TB2_StartLowestFinal(CC.TB2_NumGroups)
                ReDim CC.TB2_Processed(CC.TB2_NumGroups)
                ' Unlike TB1, each group's size is followed at once by three more group lines,
                ' four lines per group.
                For y2 = 1 To CC.TB2_NumGroups
                    CC.TB2_NumTPIinGroups(y2) = CInt(FileStream.ReadLine)
                    CC.TB2_GroupDescription(y2) = FileStream.ReadLine
                    CC.TB2_StartLowestFinal(y2) = FileStream.ReadLine
                    CC.TB2_Processed(y2) = CBool(FileStream.ReadLine)

                Next y2

                For y2 = 1 To CC.TB2_NumGroups
                    If maxNumTPI < CC.TB2_NumTPIinGroups(y2) Then maxNumTPI = CC.TB2_NumTPIinGroups(y2)
                Next y2

                ReDim CC.TB2_Pos(CC.TB2_NumGroups, maxNumTPI)
                ReDim CC.TB2_Name(CC.TB2_NumGroups, maxNumTPI)
                ReDim CC.TB2_Points(CC.TB2_NumGroups, maxNumTPI)

                For y2 = 1 To CC.TB2_NumGroups
                    For y4 = 1 To CC.TB2_NumTPIinGroups(y2)
                        CC.TB2_Pos(y2, y4) = FileStream.ReadLine
                        CC.TB2_Name(y2, y4) = FileStream.ReadLine
                        CC.TB2_Points(y2, y4) = CDbl(FileStream.ReadLine)
                    Next y4
                Next y2
            End If

            FileStream.ReadLine()

            ' The arrays use the overall maxima, but only the heats and lines of the last stage
            ' are read.
            ReDim CC.TBeF(maxHeatsGet)
            ReDim CC.TBeFPos(maxHeatsGet, x4)
            ReDim CC.TBeFGroup(maxHeatsGet, x4)
            For y2 = 1 To CC.OssNumHeats(OSSLastFinal)
                ' Per heat: one flag line, then two lines (position, group) for each of that
                ' heat's lines.
                CC.TBeF(y2) = CBool(FileStream.ReadLine)
                For y3 = 1 To CC.OssNumLines(OSSLastFinal, y2)
                    CC.TBeFPos(y2, y3) = FileStream.ReadLine
                    CC.TBeFGroup(y2, y3) = FileStream.ReadLine
                Next y3
            Next y2

            FileStream.ReadLine()
            ' From here to the end no separator lines remain; values follow each other directly.
            CC.SesPreResCreated = CInt(FileStream.ReadLine)

            CC.OSSTestMode = Text2Boolean(FileStream.ReadLine)
            CC.OSSAutoUploadMode = Text2Boolean(FileStream.ReadLine)

            ' Reallocated even when custom IDs are unused, which leaves x4 empty slots.
            ReDim CC.OSSTPICustomID(x4)
            ' The ID type is read before the flag that says whether custom IDs follow.
            CC.OSSTPIIDType = CInt(FileStream.ReadLine)
            CC.OSSTPICustomIDUsed = Text2Boolean(FileStream.ReadLine)
            If CC.OSSTPICustomIDUsed Then
                ' When used, exactly x4 IDs are read, one per possible line, whatever the line
                ' count of any single heat.
                For y3 = 1 To x4
                    CC.OSSTPICustomID(y3) = FileStream.ReadLine
                Next
            End If

            CC.NumRaceNameOverrides = CInt(FileStream.ReadLine)
            ' Four fields per override, in columns 1..4; column 0 and row 0 are unused. A count of
            ' 0 reads nothing more.
            ReDim CC.RaceNameOverrideInfo(CC.NumRaceNameOverrides, 4)
            For i4 = 1 To CC.NumRaceNameOverrides
                CC.RaceNameOverrideInfo(i4, 1) = FileStream.ReadLine
                CC.RaceNameOverrideInfo(i4, 2) = FileStream.ReadLine
                CC.RaceNameOverrideInfo(i4, 3) = FileStream.ReadLine
                CC.RaceNameOverrideInfo(i4, 4) = FileStream.ReadLine
            Next i4

        End If
    End Sub

End Module
