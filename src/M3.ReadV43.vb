Imports System.IO
Imports ElteLix.M3b
Imports ElteLix.M6
Imports ElteLix.M9
Imports ElteLix.M13
Imports ElteLix.M14

Partial Public Module M3

    ''' <summary>
    ''' Reads a competition file into CC one line at a time, setting the section flags and then each
    ''' saved section in turn. Two eight-digit flag lines come first, and only the first of them
    ''' decides which sections follow. Sections 1 to 4 give the competition details, races, entries
    ''' and draw. Section 5 gives optimised-system results, tie-break groups, settings, hat colours,
    ''' custom IDs and race name overrides. Every count read earlier sets how many lines later loops
    ''' consume, so the reads must keep the writer's exact order. CreateFirstLast runs before the
    ''' draw and section-5 reads, which size their arrays from CC.LastSession and CC.LastFinal.
    ''' </summary>
    Private Sub xReadCompFile43(ByVal FileStream As StreamReader, ByRef CC As CompetitionData)

        ' The notes on these counters hold only in places: in the draw and section-5 blocks h
        ' walks days, l walks heats, and r walks lines or races.
        Dim e As Integer ' TPI
        Dim h As Integer ' heat
        Dim l As Integer ' line
        Dim r As Integer ' race
        ' This stays 0 when section 1 is absent, so section 2 then reads no race counts or race
        ' names, only its fixed single lines.
        Dim y As Integer ' number of events
        Dim s As Integer
        Dim f As Integer
        Dim t As Integer
        Dim u As Integer
        Dim v As Integer
        Dim x As Integer
        Dim ecl As Integer
        Dim ThisString As String

        ' A line that CBool cannot convert throws an InvalidCastException here and stops the whole
        ' read.
        CC.Read_Only = CBool(FileStream.ReadLine())

        ' The first flag line holds one digit for each of sections 1 to 8. A 0 marks a section
        ' with no lines in the file, and any other digit marks it as present.
        ThisString = FileStream.ReadLine()
        For s = 1 To 8
            ' Past the end of a short line, Mid gives no digit and CInt throws, so each flag line
            ' needs at least eight digits.
            If CInt(Mid(ThisString, s, 1)) = 0 Then
                sp_FormIsSaved(s) = False
            Else
                sp_FormIsSaved(s) = True
            End If
        Next

        ' The second eight-digit line fills row 1 of sp_FormHasMandentoryData. It sets only these
        ' flags and does not decide which sections are read.
        ThisString = FileStream.ReadLine()
        For s = 1 To 8
            If CInt(Mid(ThisString, s, 1)) = 0 Then
                sp_FormHasMandentoryData(1, s) = False
            Else
                sp_FormHasMandentoryData(1, s) = True
            End If
        Next

        ' Section 1 supplies CompType and the session, semi-final and final counts that later
        ' sections depend on. When it is absent, those fields keep whatever CC already held.
        If sp_FormIsSaved(1) Then
            CC.CompID = FileStream.ReadLine()
            CC.CompName = FileStream.ReadLine()
            CC.CompPlace = FileStream.ReadLine()
            CC.CompDate = FileStream.ReadLine()
            CC.OneDayComp = CBool(FileStream.ReadLine())
            CC.CompType = FileStream.ReadLine()
            CC.NumSessions = CInt(FileStream.ReadLine())
            CC.NumSemiFinals = CInt(FileStream.ReadLine())
            CC.NumFinals = CInt(FileStream.ReadLine())
            CC.UseMultiLguPrints = CBool(FileStream.ReadLine())
            CC.CompStartDate = FileStream.ReadLine()
            CC.CompEndDate = FileStream.ReadLine()
            ' This is the number of race slots. For example, 2 sessions, 1 semi-final and 2 finals
            ' give 5.
            y = CC.NumSessions + CC.NumSemiFinals + CC.NumFinals
        End If

        ' This runs even when section 1 is absent, using the counts CC already holds. CC.LastFinal
        ' and CC.LastSession are read after it.
        Call CreateFirstLast(1, CC.NumSessions, CC.NumSemiFinals, CC.NumFinals)
        ' This keeps the current LastFinal as the last day whose section-5 data is read. The
        ' variable is reused as a loop counter only after the last such read.
        ecl = CC.LastFinal

        If sp_FormIsSaved(2) Then
            CC.SpecifyRacesIndividualy = CBool(FileStream.ReadLine())
            ' CC.NumRaces and CC.Races are not resized here, so they must already have room for y
            ' slots and each slot's race count.
            For h = 1 To y
                CC.NumRaces(h) = CInt(FileStream.ReadLine())
            Next
            CC.MaxNumRaces = CInt(FileStream.ReadLine())
            CC.RaceType = FileStream.ReadLine()
            ' Race names follow all y counts, grouped by slot, and a slot with 0 races contributes
            ' no lines.
            For h = 1 To y
                For r = 1 To CC.NumRaces(h)
                    CC.Races(h, r) = FileStream.ReadLine()
                Next
            Next
            ' Only one tie-break race line is stored, at index 1. Index 0 is left unused.
            ReDim CC.TB_Race(1)
            CC.TB_Race(1) = FileStream.ReadLine()
        End If

        If sp_FormIsSaved(3) Then
            CC.NumTPI = CInt(FileStream.ReadLine())
            ' CompType from section 1 picks the entry layout. Any other value reads no entry lines
            ' at all.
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
                    ' Each individual takes ten lines in this fixed order.
                    For e = 1 To CC.NumTPI
                        CC.IndColour(e) = FileStream.ReadLine()
                        CC.IndRider(e) = FileStream.ReadLine()
                        CC.IndAge(e) = FileStream.ReadLine()
                        CC.IndPony(e) = FileStream.ReadLine()
                        CC.IndPhone(e) = FileStream.ReadLine()
                        CC.IndEmail(e) = FileStream.ReadLine()
                        CC.IndGuardianName(e) = FileStream.ReadLine()
                        CC.IndGuardianPhone(e) = FileStream.ReadLine()
                        CC.IndGuardianEmail(e) = FileStream.ReadLine()
                        CC.IndAddInfo(e) = FileStream.ReadLine()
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
                    ' Each pair takes 19 lines: name, colour, eight lines for each of the two
                    ' riders, then one shared info line.
                    For e = 1 To CC.NumTPI
                        CC.PairName(e) = FileStream.ReadLine()
                        CC.PairColour(e) = FileStream.ReadLine()
                        For f = 1 To 2
                            CC.PairRider(f, e) = FileStream.ReadLine()
                            CC.PairAge(f, e) = FileStream.ReadLine()
                            CC.PairPony(f, e) = FileStream.ReadLine()
                            CC.PairPhone(f, e) = FileStream.ReadLine()
                            CC.PairEmail(f, e) = FileStream.ReadLine()
                            CC.PairGuardianName(f, e) = FileStream.ReadLine()
                            CC.PairGuardianPhone(f, e) = FileStream.ReadLine()
                            CC.PairGuardianEmail(f, e) = FileStream.ReadLine()
                        Next
                        CC.PairAddInfo(e) = FileStream.ReadLine()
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
                    ' Each team takes 2 + 6 × 8 + 2 = 52 lines. All six rider slots are read even
                    ' when TeamNumRiders, which comes after them, is lower.
                    For e = 1 To CC.NumTPI
                        CC.TeamName(e) = FileStream.ReadLine()
                        CC.TeamColour(e) = FileStream.ReadLine()
                        For t = 1 To 6
                            CC.TeamRider(t, e) = FileStream.ReadLine()
                            CC.TeamAge(t, e) = FileStream.ReadLine()
                            CC.TeamPony(t, e) = FileStream.ReadLine()
                            CC.TeamPhone(t, e) = FileStream.ReadLine()
                            CC.TeamEmail(t, e) = FileStream.ReadLine()
                            CC.TeamGuardianName(t, e) = FileStream.ReadLine()
                            CC.TeamGuardianPhone(t, e) = FileStream.ReadLine()
                            CC.TeamGuardianEmail(t, e) = FileStream.ReadLine()
                        Next
                        CC.TeamNumRiders(e) = CInt(FileStream.ReadLine())
                        CC.TeamAddInfo(e) = FileStream.ReadLine()
                    Next
            End Select
        End If

        If sp_FormIsSaved(4) Then
            CC.MaxDefLines = CInt(FileStream.ReadLine())
            CC.MaxNumLines = CInt(FileStream.ReadLine())
            CC.DrawMode = FileStream.ReadLine()
            CC.DrawQuality = CInt(FileStream.ReadLine())
            CC.DrawValidationType = CChar(FileStream.ReadLine())
            ' Only IMGADraw files carry this parts-done line. In that mode each draw line is also
            ' preceded by a draw number.
            If CC.DrawMode = "IMGADraw" Then
                CC.IMGADrawPartsDone = CInt(FileStream.ReadLine())
            End If
            ' Heat counts are read only for session days spFirstSession to LastSession, although
            ' the array covers every day up to LastFinal. Semi-final and final days stay 0.
            ReDim CC.NumHeats(CC.LastFinal)
            Dim MaxHeats As Integer = 0
            For h = spFirstSession To CC.LastSession
                CC.NumHeats(h) = CInt(FileStream.ReadLine())
                If MaxHeats < CC.NumHeats(h) Then MaxHeats = CC.NumHeats(h)
            Next
            ' The heat bound is the largest session heat count. For example, sessions of 3 and 5
            ' heats give 5.
            ReDim CC.NumLines(CC.LastFinal, MaxHeats)
            For h = spFirstSession To CC.LastSession
                For l = 1 To CC.NumHeats(h)
                    CC.NumLines(h, l) = CInt(FileStream.ReadLine())
                Next
            Next
            ' The line bound is GlobVar.MaxNumLines, not CC.MaxNumLines, so a heat with more lines
            ' than the global value throws on the reads below.
            ReDim CC.DrawNumber(CC.LastFinal, MaxHeats, GlobVar.MaxNumLines)
            ReDim CC.DrawName(CC.LastFinal, MaxHeats, GlobVar.MaxNumLines)
            For h = spFirstSession To CC.LastSession
                For l = 1 To CC.NumHeats(h)
                    For r = 1 To CC.NumLines(h, l)
                        If CC.DrawMode = "IMGADraw" Then
                            CC.DrawNumber(h, l, r) = FileStream.ReadLine()
                        End If
                        CC.DrawName(h, l, r) = FileStream.ReadLine()
                    Next
                Next
            Next
        End If

        ' Section 5 is a series of blocks, each opened by a header line that is read into
        ' ThisString and discarded. Dropping any of these reads shifts every later field.
        If sp_FormIsSaved(5) Then
            ' Get the loop bounds
            Dim CBT1 As Integer = CC.LastFinal
            ' CBT2, CBT3 and CBT4 become the largest heat, race and line counts over days 1 to
            ' CBT1, and they bound the arrays below.
            Dim CBT2 As Integer = 0
            Dim CBT3 As Integer = 0
            Dim CBT4 As Integer = 0
            Dim CBT5 As Integer

            ThisString = FileStream.ReadLine()
            CC.OssStatus = CInt(FileStream.ReadLine())
            ThisString = FileStream.ReadLine()

            ReDim CC.OssNumHeats(CBT1)
            ' Both ecl and CBT1 come from CC.LastFinal, so the read loops and the maximum loops
            ' cover the same days.
            For h = 1 To ecl
                CC.OssNumHeats(h) = CInt(FileStream.ReadLine())
            Next
            ' For example, heat counts of 4, 4 and 2 over three days make CBT2 equal to 4.
            For h = 1 To CBT1
                If CBT2 < CC.OssNumHeats(h) Then
                    CBT2 = CC.OssNumHeats(h)
                End If
            Next

            ThisString = FileStream.ReadLine()
            ReDim CC.OssNumRaces(CBT1)
            For h = 1 To ecl
                CC.OssNumRaces(h) = CInt(FileStream.ReadLine())
            Next
            For h = 1 To CBT1
                If CBT3 < CC.OssNumRaces(h) Then
                    CBT3 = CC.OssNumRaces(h)
                End If
            Next

            ThisString = FileStream.ReadLine()
            ' Line counts are read per day and heat, then scanned for CBT4. CBT4 bounds the draw,
            ' result, tie-break, hat-colour and custom-ID arrays.
            ReDim CC.OssNumLines(CBT1, CBT2)
            For h = 1 To ecl
                For l = 1 To CC.OssNumHeats(h)
                    CC.OssNumLines(h, l) = CInt(FileStream.ReadLine())
                Next
            Next
            For h = 1 To CBT1
                For l = 1 To CC.OssNumHeats(h)
                    If CBT4 < CC.OssNumLines(h, l) Then
                        CBT4 = CC.OssNumLines(h, l)
                    End If
                Next
            Next

            ThisString = FileStream.ReadLine()
            ReDim CC.OssHS(CBT1, CBT2)
            For h = 1 To ecl
                For l = 1 To CC.OssNumHeats(h)
                    CC.OssHS(h, l) = String2HS(FileStream.ReadLine())
                Next
            Next

            ThisString = FileStream.ReadLine()
            ' Race statuses go day, then heat, then race, one line each, converted by String2RS.
            ' This block sits between the heat statuses and the race names.
            ReDim CC.OssRS(CBT1, CBT2, CBT3)
            For h = 1 To ecl
                For l = 1 To CC.OssNumHeats(h)
                    For r = 1 To CC.OssNumRaces(h)
                        CC.OssRS(h, l, r) = String2RS(FileStream.ReadLine())
                    Next
                Next
            Next

            ThisString = FileStream.ReadLine()
            ' Race names are kept per day, not per heat.
            ReDim CC.OssRaces(CBT1, CBT3)
            For h = 1 To ecl
                For r = 1 To CC.OssNumRaces(h)
                    CC.OssRaces(h, r) = FileStream.ReadLine()
                Next
            Next

            ThisString = FileStream.ReadLine()
            ' These per-day entry counts are stored, but the entry-detail block below is sized
            ' from TotNumTPIs instead.
            ReDim CC.OssNumTPI(CBT1)
            For h = 1 To ecl
                CC.OssNumTPI(h) = CInt(FileStream.ReadLine())
            Next

            ThisString = FileStream.ReadLine()
            ReDim CC.OssDraw(CBT1, CBT2, CBT4)
            For h = 1 To ecl
                For l = 1 To CC.OssNumHeats(h)
                    For r = 1 To CC.OssNumLines(h, l)
                        CC.OssDraw(h, l, r) = FileStream.ReadLine()
                    Next
                Next
            Next

            ThisString = FileStream.ReadLine()
            ' Result lines nest day, heat, race and line, with an RRE line then an RRS line. For
            ' example, a day with 2 heats of 6 lines and 3 races takes 2 × 3 × 6 × 2 = 72 lines.
            ReDim CC.OssRRE(CBT1, CBT2, CBT3, CBT4)
            ReDim CC.OssRRS(CBT1, CBT2, CBT3, CBT4)
            For h = 1 To ecl
                For l = 1 To CC.OssNumHeats(h)
                    For r = 1 To CC.OssNumRaces(h)
                        For x = 1 To CC.OssNumLines(h, l)
                            CC.OssRRE(h, l, r, x) = FileStream.ReadLine()
                            CC.OssRRS(h, l, r, x) = FileStream.ReadLine()
                        Next
                    Next
                Next
            Next

            ThisString = FileStream.ReadLine()
            ReDim CC.OssUsePP(CBT1, CBT2)
            For h = 1 To ecl
                For l = 1 To CC.OssNumHeats(h)
                    CC.OssUsePP(h, l) = CBool(FileStream.ReadLine())
                Next
            Next

            ThisString = FileStream.ReadLine()
            ReDim CC.OssPP(CBT1, CBT2, CBT4)
            For h = 1 To ecl
                For l = 1 To CC.OssNumHeats(h)
                    For r = 1 To CC.OssNumLines(h, l)
                        CC.OssPP(h, l, r) = FileStream.ReadLine()
                    Next
                Next
            Next

            ' Each line gives four values in order: total, CF, GT, then position.
            ThisString = FileStream.ReadLine()
            ReDim CC.OssTotal(CBT1, CBT2, CBT4)
            ReDim CC.OssCF(CBT1, CBT2, CBT4)
            ReDim CC.OssGT(CBT1, CBT2, CBT4)
            ReDim CC.OssPos(CBT1, CBT2, CBT4)
            For h = 1 To ecl
                For l = 1 To CC.OssNumHeats(h)
                    For r = 1 To CC.OssNumLines(h, l)
                        CC.OssTotal(h, l, r) = FileStream.ReadLine()
                        CC.OssCF(h, l, r) = FileStream.ReadLine()
                        CC.OssGT(h, l, r) = FileStream.ReadLine()
                        CC.OssPos(h, l, r) = FileStream.ReadLine()
                    Next
                Next
            Next

            ThisString = FileStream.ReadLine()
            ' TotNumTPIs comes from its own line and sizes the entry-detail arrays. Slot 0 of each
            ' is unused.
            CC.TotNumTPIs = CInt(FileStream.ReadLine())
            ReDim CC.OssTPIName(CC.TotNumTPIs)
            ReDim CC.OssTPIColour(CC.TotNumTPIs)
            ' The rider and pony slot count follows CompType: 6 for Team, 2 for Pair and 1 for
            ' Ind. Any other value leaves these arrays unsized, and the loop below then reads only
            ' each entry's name and colour.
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
            For e = 1 To CC.TotNumTPIs
                CC.OssTPIName(e) = FileStream.ReadLine()
                CC.OssTPIColour(e) = FileStream.ReadLine()
                Select Case CC.CompType
                    Case "Team"
                        For t = 1 To 6
                            CC.OssTPIRiderName(e, t) = FileStream.ReadLine()
                            CC.OssTPIPonyName(e, t) = FileStream.ReadLine()
                        Next
                    Case "Pair"
                        For t = 1 To 2
                            CC.OssTPIRiderName(e, t) = FileStream.ReadLine()
                            CC.OssTPIPonyName(e, t) = FileStream.ReadLine()
                        Next
                    Case "Ind"
                        CC.OssTPIRiderName(e, 1) = FileStream.ReadLine()
                        CC.OssTPIPonyName(e, 1) = FileStream.ReadLine()
                End Select
            Next

            ' Post OSS Variables
            ThisString = FileStream.ReadLine()
            ' CBT5 collects the largest group size for TB1 and is reset to 0 before TB2.
            CBT5 = 0

            ' Each tie-break block always has a header and an exists line. Its status, group count
            ' and group data follow only when the flag is true.
            CC.TB1_Exists = CBool(Text2Boolean(FileStream.ReadLine()))
            If CC.TB1_Exists Then
                CC.TB1_Status = String2TBS(FileStream.ReadLine())
                ' All TB1 group sizes come first, then three lines per entry: position, name and
                ' points. For example, groups of 3 and 5 make CBT5 equal to 5.
                CC.TB1_NumGroups = CInt(FileStream.ReadLine())
                ReDim CC.TB1_NumTPIinGroups(CC.TB1_NumGroups)
                For u = 1 To CC.TB1_NumGroups
                    CC.TB1_NumTPIinGroups(u) = CInt(FileStream.ReadLine())
                Next
                For u = 1 To CC.TB1_NumGroups
                    If CBT5 < CC.TB1_NumTPIinGroups(u) Then
                        CBT5 = CC.TB1_NumTPIinGroups(u)
                    End If
                Next
                ReDim CC.TB1_Pos(CC.TB1_NumGroups, CBT5)
                ReDim CC.TB1_Name(CC.TB1_NumGroups, CBT5)
                ReDim CC.TB1_Points(CC.TB1_NumGroups, CBT5)
                For u = 1 To CC.TB1_NumGroups
                    For v = 1 To CC.TB1_NumTPIinGroups(u)
                        CC.TB1_Pos(u, v) = FileStream.ReadLine()
                        CC.TB1_Name(u, v) = FileStream.ReadLine()
                        CC.TB1_Points(u, v) = CDbl(FileStream.ReadLine())
                    Next
                Next
            End If

            ThisString = FileStream.ReadLine()
            CBT5 = 0

            CC.TB2_Exists = CBool(Text2Boolean(FileStream.ReadLine()))
            If CC.TB2_Exists Then
                CC.TB2_Status = String2TBS(FileStream.ReadLine())
                CC.TB2_NumGroups = CInt(FileStream.ReadLine())
                ReDim CC.TB2_NumTPIinGroups(CC.TB2_NumGroups)
                ReDim CC.TB2_GroupDescription(CC.TB2_NumGroups)
                ReDim CC.TB2_StartLowestFinal(CC.TB2_NumGroups)
                ReDim CC.TB2_Processed(CC.TB2_NumGroups)
                ' Each TB2 group keeps its four lines together: size, description,
                ' start-lowest-final and processed flag. The entries follow only after all groups.
                For u = 1 To CC.TB2_NumGroups
                    CC.TB2_NumTPIinGroups(u) = CInt(FileStream.ReadLine())
                    CC.TB2_GroupDescription(u) = FileStream.ReadLine()
                    CC.TB2_StartLowestFinal(u) = FileStream.ReadLine()
                    CC.TB2_Processed(u) = CBool(FileStream.ReadLine())
                Next
                For u = 1 To CC.TB2_NumGroups
                    If CBT5 < CC.TB2_NumTPIinGroups(u) Then
                        CBT5 = CC.TB2_NumTPIinGroups(u)
                    End If
                Next
                ReDim CC.TB2_Pos(CC.TB2_NumGroups, CBT5)
                ReDim CC.TB2_Name(CC.TB2_NumGroups, CBT5)
                ReDim CC.TB2_Points(CC.TB2_NumGroups, CBT5)
                For u = 1 To CC.TB2_NumGroups
                    For v = 1 To CC.TB2_NumTPIinGroups(u)
                        CC.TB2_Pos(u, v) = FileStream.ReadLine()
                        CC.TB2_Name(u, v) = FileStream.ReadLine()
                        CC.TB2_Points(u, v) = CDbl(FileStream.ReadLine())
                    Next
                Next
            End If

            ThisString = FileStream.ReadLine()

            ReDim CC.TBeF(CBT2)
            ReDim CC.TBeFPos(CBT2, CBT4)
            ReDim CC.TBeFGroup(CBT2, CBT4)
            ' This block is read for the heats and lines of day CBT1, the last final. The arrays
            ' use the overall bounds CBT2 and CBT4.
            For l = 1 To CC.OssNumHeats(CBT1)
                CC.TBeF(l) = CBool(FileStream.ReadLine())
                For x = 1 To CC.OssNumLines(CBT1, l)
                    CC.TBeFPos(l, x) = FileStream.ReadLine()
                    CC.TBeFGroup(l, x) = FileStream.ReadLine()
                Next
            Next

            ThisString = FileStream.ReadLine()
            CC.SesPreResCreated = CInt(FileStream.ReadLine())

            CC.OSSTestMode = CBool(Text2Boolean(FileStream.ReadLine()))
            CC.OSSAutoUploadMode = CBool(Text2Boolean(FileStream.ReadLine()))

            ' The semi-final population line is present only when there is exactly one semi-final.
            ' With any other count, the next line is the TPI ID type.
            If CC.NumSemiFinals = 1 Then
                CC.SFPopMethod = GPC_SFPopMode(FileStream.ReadLine())
            End If

            CC.OSSTPIIDType = CInt(FileStream.ReadLine())

            CC.OSSCountBack = CBool(Text2Boolean(FileStream.ReadLine()))
            CC.CFtoFinals = CBool(Text2Boolean(FileStream.ReadLine()))

            ' PosMode sits after the count-back and CF-to-finals lines and before the hat-colour
            ' header.
            CC.PosMode = CBool(Text2Boolean(FileStream.ReadLine()))


            ThisString = FileStream.ReadLine

            ReDim CC.OSSTPIHatColName(CBT4)
            ReDim CC.OSSTPIHatColShortCode(CBT4)
            ReDim CC.OSSTPIHatColor(CBT4)
            ' There is one hat colour per line slot up to CBT4: a name, a short code, then red,
            ' green and blue read left to right. Each of the three values must be 0 to 255, and
            ' alpha is 255.
            For ecl = 1 To CBT4
                CC.OSSTPIHatColName(ecl) = FileStream.ReadLine
                CC.OSSTPIHatColShortCode(ecl) = FileStream.ReadLine
                CC.OSSTPIHatColor(ecl) = Color.FromArgb(CInt(FileStream.ReadLine), CInt(FileStream.ReadLine), CInt(FileStream.ReadLine))
            Next

            ThisString = FileStream.ReadLine

            ' The custom ID array is always sized to CBT4, but the ID lines follow only when the
            ' flag is true.
            ReDim CC.OSSTPICustomID(CBT4)
            CC.OSSTPICustomIDUsed = Text2Boolean(FileStream.ReadLine)
            If CC.OSSTPICustomIDUsed Then
                For ecl = 1 To CBT4
                    CC.OSSTPICustomID(ecl) = FileStream.ReadLine
                Next
            End If

            ThisString = FileStream.ReadLine

            CC.NumRaceNameOverrides = CInt(FileStream.ReadLine)
            ' Each override takes four lines. A count of 0 reads none and leaves only the zero
            ' row.
            ReDim CC.RaceNameOverrideInfo(CC.NumRaceNameOverrides, 4)
            For ecl = 1 To CC.NumRaceNameOverrides
                CC.RaceNameOverrideInfo(ecl, 1) = FileStream.ReadLine()
                CC.RaceNameOverrideInfo(ecl, 2) = FileStream.ReadLine()
                CC.RaceNameOverrideInfo(ecl, 3) = FileStream.ReadLine()
                CC.RaceNameOverrideInfo(ecl, 4) = FileStream.ReadLine()
            Next
        End If

    End Sub

End Module
