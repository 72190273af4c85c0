Option Explicit On
Imports System.IO

Partial Public Module M3

    ''' <summary>
    ''' Fills CC from a stream positioned at the start of a competition file, reading strictly line
    ''' by line in a fixed order. Each block of data is present only when its form flag is set, and
    ''' later blocks size their arrays from counts read earlier. A reader and writer must therefore
    ''' agree on every conditional line, or all following fields shift.
    ''' </summary>
    Private Sub xReadCompFile44(ByVal FileStream As StreamReader, ByRef CC As CompetitionData)

        'This subroutine reads the competition file of version 4.4 or higher

        'NOTE THAT to change data type of any field you may need to alter  the code in 
        '        1. WIPE Data Fields  (subroutine) 
        '        2. the four (search on LoadFile..)  it is important for all variant files to work with ability to save to earlier versions (44)
        '        3. Class Object
        '        4. special coding elsewhere - note  change will create compile errors in any place where Field is manipulated
        '        5. in read algorithm.  If missing then one or more entries will be omitted from a later file or all will be shifted

        Dim a As Integer 'counters
        Dim b, c, d, e, f, g, h, j, k, l, m, n, o As Integer
        Dim p, q, r, s, t, u, v, w, x, y, z As Integer
        Dim AlphaString As String       'general, for reading letters/words
        ' Total count of sessions, semifinals and finals; it bounds the loops that run over every
        ' entry in forms 2 and 5.
        Dim NumTPIbyFinal As Integer
        Dim LastFinal As Integer
        ' Largest values seen while reading; each sizes one dimension of a later ReDim so that
        ' every index read from the file fits.
        Dim MostLinesInOss As Integer
        Dim MostRacesInOsx As Integer
        Dim MostRacesInHeat As Integer
        Dim MostTPIsInOss As Integer
        Dim MostTPIsInGroup As Integer
        Dim MostHeatsInSession As Integer
        Dim LastActionInFile As String      'used to keep two lists (new, old files in sync)

        ' The first line of the file is taken as the read-only setting, before any flag line.
        CC.Read_Only = FileStream.ReadLine
        ' The second line holds one digit per form, eight in all; zero marks the form unsaved. For
        ' example, "10110000" sets forms 1, 3 and 4 as saved and the rest as not saved.
        AlphaString = FileStream.ReadLine
        For f = 1 To 8
            ' Mid picks the single character at position f. A line shorter than eight characters,
            ' or a non-digit, makes CInt throw and stops the whole read.
            If CInt(Mid(AlphaString, f, 1)) = 0 Then
                sp_FormIsSaved(f) = False
            Else
                sp_FormIsSaved(f) = True
            End If
        Next
        ' The third line uses the same eight-digit layout, stored in row 1 of the mandatory-data
        ' table.
        AlphaString = FileStream.ReadLine
        For f = 1 To 8
            If CInt(Mid(AlphaString, f, 1)) = 0 Then
                sp_FormHasMandentoryData(1, f) = False
            Else
                sp_FormHasMandentoryData(1, f) = True
            End If
        Next
        If sp_FormIsSaved(1) = True Then
            CC.CompID = FileStream.ReadLine
            CC.CompName = FileStream.ReadLine
            CC.CompPlace = FileStream.ReadLine
            CC.CompDate = FileStream.ReadLine
            CC.OneDayComp = FileStream.ReadLine
            CC.CompType = FileStream.ReadLine
            ' These counts drive the rest of the read, so they must be valid numbers when the form
            ' is saved.
            CC.NumSessions = FileStream.ReadLine
            CC.NumSemiFinals = FileStream.ReadLine
            CC.NumFinals = FileStream.ReadLine
            CC.UseMultiLguPrints = FileStream.ReadLine
            CC.CompStartDate = FileStream.ReadLine
            CC.CompEndDate = FileStream.ReadLine
            ' For example, 3 sessions, 1 semifinal and 2 finals give 6 entries, used as the bound
            ' for per-entry lists in forms 2 and 5.
            NumTPIbyFinal = CC.NumSessions + CC.NumSemiFinals + CC.NumFinals
        End If
        ' Runs even when form 1 was not saved, using whatever counts CC already holds.
        ' CC.LastFinal is copied only after this call.
        CreateFirstLast(1, CC.NumSessions, CC.NumSemiFinals, CC.NumFinals)
        LastFinal = CC.LastFinal

        If sp_FormIsSaved(2) = True Then
            CC.SpecifyRacesIndividualy = FileStream.ReadLine
            ' One race count per entry, in entry order. These counts then govern how many race
            ' lines follow for each entry.
            For a = 1 To NumTPIbyFinal
                CC.NumRaces(a) = FileStream.ReadLine
            Next
            CC.MaxNumRaces = FileStream.ReadLine
            CC.RaceType = FileStream.ReadLine
            For a = 1 To NumTPIbyFinal
                For b = 1 To CC.NumRaces(a)
                    CC.Races(a, b) = FileStream.ReadLine
                Next
            Next
            ' Covers only the finals. With 3 sessions, 1 semifinal and 2 finals, this loop runs
            ' for entries 5 and 6.
            For a = CC.NumSessions + CC.NumSemiFinals + 1 To NumTPIbyFinal
                CC.AfinalOnly(a, 0) = FileStream.ReadLine
                ' Index 0 holds the flag for the whole final. Per-race values at indexes 1 to
                ' NumRaces follow only when that flag is True, so a False flag is a single line.
                If CC.AfinalOnly(a, 0) = True Then
                    For b = 1 To CC.NumRaces(a)
                        CC.AfinalOnly(a, b) = FileStream.ReadLine
                    Next
                End If
            Next
            CC.NumTBRaces = FileStream.ReadLine
            ' ReDim without Preserve discards earlier contents. Bound n gives indexes 0 to n, and
            ' the loop fills 1 to n.
            ReDim CC.TB_Race(CC.NumTBRaces)
            For p = 1 To CC.NumTBRaces
                CC.TB_Race(p) = FileStream.ReadLine
            Next
            CC.UseSwapRacesInEvenHeats = FileStream.ReadLine
            ' The per-entry swap values are in the file only when this setting is positive. Zero
            ' or a negative value means the next line belongs to form 3.
            If CC.UseSwapRacesInEvenHeats > 0 Then
                For a = 1 To NumTPIbyFinal
                    CC.SwapRacesInThisSession(a) = FileStream.ReadLine
                Next
            End If
        End If
        If sp_FormIsSaved(3) = True Then
            CC.NumTPI = FileStream.ReadLine
            ' The entrant layout depends on the competition type read in form 1. Any value other
            ' than "Ind", "Pair" or "Team" reads no entrant lines at all, so the stream stays
            ' where it is for form 4.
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
                    ' Each individual takes ten consecutive lines in the order shown, and entrants
                    ' follow one another with no separator.
                    For a = 1 To CC.NumTPI
                        CC.IndColour(a) = FileStream.ReadLine
                        CC.IndRider(a) = FileStream.ReadLine
                        CC.IndAge(a) = FileStream.ReadLine
                        CC.IndPony(a) = FileStream.ReadLine
                        CC.IndPhone(a) = FileStream.ReadLine
                        CC.IndEmail(a) = FileStream.ReadLine
                        CC.IndGuardianName(a) = FileStream.ReadLine
                        CC.IndGuardianPhone(a) = FileStream.ReadLine
                        CC.IndGuardianEmail(a) = FileStream.ReadLine
                        CC.IndAddInfo(a) = FileStream.ReadLine
                    Next
                Case "Pair"
                    ReDim CC.PairName(CC.NumTPI)
                    ReDim CC.PairColour(CC.NumTPI)
                    ' Pair arrays put the rider slot (1 or 2) first and the entrant index second.
                    ReDim CC.PairRider(2, CC.NumTPI)
                    ReDim CC.PairAge(2, CC.NumTPI)
                    ReDim CC.PairPony(2, CC.NumTPI)
                    ReDim CC.PairPhone(2, CC.NumTPI)
                    ReDim CC.PairEmail(2, CC.NumTPI)
                    ReDim CC.PairGuardianName(2, CC.NumTPI)
                    ReDim CC.PairGuardianPhone(2, CC.NumTPI)
                    ReDim CC.PairGuardianEmail(2, CC.NumTPI)
                    ReDim CC.PairAddInfo(CC.NumTPI)
                    For a = 1 To CC.NumTPI
                        CC.PairName(a) = FileStream.ReadLine
                        CC.PairColour(a) = FileStream.ReadLine
                        ' Both riders' eight lines come between the pair's name/colour lines and
                        ' its additional-info line.
                        For b = 1 To 2
                            CC.PairRider(b, a) = FileStream.ReadLine
                            CC.PairAge(b, a) = FileStream.ReadLine
                            CC.PairPony(b, a) = FileStream.ReadLine
                            CC.PairPhone(b, a) = FileStream.ReadLine
                            CC.PairEmail(b, a) = FileStream.ReadLine
                            CC.PairGuardianName(b, a) = FileStream.ReadLine
                            CC.PairGuardianPhone(b, a) = FileStream.ReadLine
                            CC.PairGuardianEmail(b, a) = FileStream.ReadLine
                        Next
                        CC.PairAddInfo(a) = FileStream.ReadLine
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
                    For TPIIndex As Integer = 1 To CC.NumTPI
                        CC.TeamName(TPIIndex) = FileStream.ReadLine
                        CC.TeamColour(TPIIndex) = FileStream.ReadLine
                        ' Six rider slots are always read, whatever count TeamNumRiders holds. The
                        ' rider count itself comes after the six slots, not before them.
                        For RiderIndex As Integer = 1 To 6
                            CC.TeamRider(RiderIndex, TPIIndex) = FileStream.ReadLine
                            CC.TeamAge(RiderIndex, TPIIndex) = FileStream.ReadLine
                            CC.TeamPony(RiderIndex, TPIIndex) = FileStream.ReadLine
                            CC.TeamPhone(RiderIndex, TPIIndex) = FileStream.ReadLine
                            CC.TeamEmail(RiderIndex, TPIIndex) = FileStream.ReadLine
                            CC.TeamGuardianName(RiderIndex, TPIIndex) = FileStream.ReadLine
                            CC.TeamGuardianPhone(RiderIndex, TPIIndex) = FileStream.ReadLine
                            CC.TeamGuardianEmail(RiderIndex, TPIIndex) = FileStream.ReadLine
                        Next
                        CC.TeamNumRiders(TPIIndex) = FileStream.ReadLine
                        CC.TeamAddInfo(TPIIndex) = FileStream.ReadLine
                    Next
            End Select
        End If

        If sp_FormIsSaved(4) = True Then
            CC.MaxDefLines = FileStream.ReadLine
            CC.MaxNumLines = FileStream.ReadLine
            CC.DrawMode = FileStream.ReadLine
            CC.DrawQuality = FileStream.ReadLine
            CC.DrawValidationType = FileStream.ReadLine
            ' The parts-done line exists only in "IMGADraw" mode; every other mode goes straight
            ' to the heat counts.
            If CC.DrawMode = "IMGADraw" Then
                CC.IMGADrawPartsDone = FileStream.ReadLine
            End If
            ' Sized to LastFinal, but only the session range is read here. Entries past
            ' LastSession keep their default of zero.
            ReDim CC.NumHeats(CC.LastFinal)
            MostHeatsInSession = 0
            For b = spFirstSession To CC.LastSession
                CC.NumHeats(b) = FileStream.ReadLine
                ' Tracks the largest heat count. For example, heats of 4, 6 and 5 give 6, which
                ' becomes the second dimension of the line and draw arrays.
                If MostHeatsInSession < CC.NumHeats(b) Then MostHeatsInSession = CC.NumHeats(b)
            Next
            ReDim CC.NumLines(CC.LastFinal, MostHeatsInSession)
            For b = spFirstSession To CC.LastSession
                For c = 1 To CC.NumHeats(b)
                    CC.NumLines(b, c) = FileStream.ReadLine
                Next c
            Next
            ' The third dimension comes from GlobVar.MaxNumLines, so every NumLines value read
            ' above must not exceed it, or the assignment throws IndexOutOfRangeException.
            ReDim CC.DrawNumber(CC.LastFinal, MostHeatsInSession, GlobVar.MaxNumLines)
            ReDim CC.DrawName(CC.LastFinal, MostHeatsInSession, GlobVar.MaxNumLines)
            For b = spFirstSession To CC.LastSession
                For c = 1 To CC.NumHeats(b)
                    For d = 1 To CC.NumLines(b, c)
                        ' In "IMGADraw" mode each draw line is a pair, number then name. In other
                        ' modes only the name line is present.
                        If CC.DrawMode = "IMGADraw" Then
                            CC.DrawNumber(b, c, d) = FileStream.ReadLine
                        End If
                        CC.DrawName(b, c, d) = FileStream.ReadLine
                    Next d
                Next c
            Next b
        End If
        If sp_FormIsSaved(5) = True Then
            ' The first dimension of every table in this form is sized to LastFinal, so every
            ' session, semifinal and final has a row.
            MostLinesInOss = CC.LastFinal
            MostRacesInOsx = 0
            MostRacesInHeat = 0
            MostTPIsInOss = 0
            ' Reads one line and keeps nothing from it; it only moves the stream past that line.
            AlphaString = FileStream.ReadLine

            CC.OssStatus = FileStream.ReadLine
            ' Marker lines like this one sit between the blocks of this form. They are read to
            ' keep the stream in step; each overwrites the last, and only the one before the line
            ' counts is ever checked.
            LastActionInFile = FileStream.ReadLine

            ReDim CC.OssNumHeats(MostLinesInOss)
            For a = 1 To LastFinal
                CC.OssNumHeats(a) = FileStream.ReadLine
            Next a
            For a = 1 To MostLinesInOss
                ' Despite its name, this keeps the largest heat count over all rows; it sizes the
                ' heat dimension of the tables that follow.
                If MostRacesInOsx < CC.OssNumHeats(a) Then
                    MostRacesInOsx = CC.OssNumHeats(a)
                End If
            Next
            LastActionInFile = FileStream.ReadLine
            ReDim CC.OsxNumRaces(MostLinesInOss, MostRacesInOsx)
            For a = 1 To NumTPIbyFinal
                For b = 1 To CC.OssNumHeats(a)
                    CC.OsxNumRaces(a, b) = FileStream.ReadLine
                Next
            Next
            MostRacesInHeat = 0
            For a = 1 To MostLinesInOss
                For b = 1 To CC.OssNumHeats(a)
                    ' Largest race count in any single heat; it becomes the race dimension of the
                    ' result and race tables.
                    If MostRacesInHeat < CC.OsxNumRaces(a, b) Then
                        MostRacesInHeat = CC.OsxNumRaces(a, b)
                    End If
                Next
            Next
            LastActionInFile = FileStream.ReadLine
            If tpAutoTest = True Then
                ' Only in auto-test mode does the marker get checked, by its first nine
                ' characters. A mismatch shows a message but reading carries on.
                If Not Left(LastActionInFile, 9) = "Num Lines" Then MsgBox("Out Of Sync at Num Lines.")
            End If
            ReDim CC.OssNumLines(MostLinesInOss, MostRacesInOsx)
            For a = 1 To LastFinal
                For b = 1 To CC.OssNumHeats(a)
                    CC.OssNumLines(a, b) = FileStream.ReadLine
                Next
            Next
            For a = 1 To MostLinesInOss
                For b = 1 To CC.OssNumHeats(a)
                    ' The largest line count in any heat sets the per-line dimension of the draw,
                    ' result and total tables.
                    If MostTPIsInOss < CC.OssNumLines(a, b) Then  'work out how many rows table needs
                        MostTPIsInOss = CC.OssNumLines(a, b)
                    End If
                Next
            Next
            LastActionInFile = FileStream.ReadLine
            ReDim CC.OssHS(MostLinesInOss, MostRacesInOsx)
            For a = 1 To LastFinal
                For b = 1 To CC.OssNumHeats(a)
                    ' Each heat's stored text goes through String2HS before it is stored. Results
                    ' for each race use String2RS in the same way.
                    CC.OssHS(a, b) = String2HS(FileStream.ReadLine)
                Next
            Next
            LastActionInFile = FileStream.ReadLine
            ReDim CC.OssRS(MostLinesInOss, MostRacesInOsx, MostRacesInHeat)
            For a = 1 To LastFinal
                For b = 1 To CC.OssNumHeats(a)
                    For c = 1 To CC.OsxNumRaces(a, b)
                        CC.OssRS(a, b, c) = String2RS(FileStream.ReadLine)
                    Next
                Next
            Next
            LastActionInFile = FileStream.ReadLine
            ReDim CC.OsxAdvancedRacesMode(MostLinesInOss)
            For a = 1 To NumTPIbyFinal
                CC.OsxAdvancedRacesMode(a) = FileStream.ReadLine
            Next
            LastActionInFile = FileStream.ReadLine
            ReDim CC.OsxRaces(MostLinesInOss, MostRacesInOsx, MostRacesInHeat)
            For a = 1 To LastFinal
                ' When advanced mode is off, only heat 1's race list is in the file and it is
                ' copied to every later heat of that row. For example, with 3 heats of 2 races,
                ' only 2 lines are read, and heats 2 and 3 get the same two races.
                If CC.OsxAdvancedRacesMode(a) = False Then
                    For b = 1 To CC.OsxNumRaces(a, 1)     'read basic races
                        CC.OsxRaces(a, 1, b) = FileStream.ReadLine
                    Next
                    For b = 2 To CC.OssNumHeats(a)
                        For c = 1 To CC.OsxNumRaces(a, b)
                            CC.OsxRaces(a, b, c) = CC.OsxRaces(a, 1, c) 'copy basic race to all heats
                        Next
                    Next
                Else
                    ' In advanced mode every heat carries its own race list, read in full.
                    For b = 1 To CC.OssNumHeats(a)
                        For c = 1 To CC.OsxNumRaces(a, b)
                            CC.OsxRaces(a, b, c) = FileStream.ReadLine    ' read advanced
                        Next
                    Next
                End If
            Next
            LastActionInFile = FileStream.ReadLine
            ReDim CC.OssNumTPI(MostLinesInOss)
            For a = 1 To LastFinal
                CC.OssNumTPI(a) = FileStream.ReadLine
            Next
            LastActionInFile = FileStream.ReadLine
            ' One draw entry per line of each heat, nested by row, then heat, then line.
            ReDim CC.OssDraw(MostLinesInOss, MostRacesInOsx, MostTPIsInOss)
            For a = 1 To LastFinal
                For b = 1 To CC.OssNumHeats(a)
                    For c = 1 To CC.OssNumLines(a, b)
                        CC.OssDraw(a, b, c) = FileStream.ReadLine
                    Next
                Next
            Next
            LastActionInFile = FileStream.ReadLine
            ReDim CC.OssRRE(MostLinesInOss, MostRacesInOsx, MostRacesInHeat, MostTPIsInOss)
            ReDim CC.OssRRS(MostLinesInOss, MostRacesInOsx, MostRacesInHeat, MostTPIsInOss)
            For a = 1 To LastFinal
                For b = 1 To CC.OssNumHeats(a)
                    For c = 1 To CC.OsxNumRaces(a, b)
                        ' The two values for each line are interleaved, the RRE line first and the
                        ' RRS line second, for every race of every heat.
                        For d = 1 To CC.OssNumLines(a, b)
                            CC.OssRRE(a, b, c, d) = FileStream.ReadLine
                            CC.OssRRS(a, b, c, d) = FileStream.ReadLine
                        Next
                    Next
                Next
            Next
            LastActionInFile = FileStream.ReadLine
            ' The totals table is in the file only when this flag is true. When it is false the
            ' next line is the section marker, and OssTRRE is not resized.
            CC.TotalsOnly = Text2Boolean(FileStream.ReadLine)
            If CC.TotalsOnly = True Then
                ReDim CC.OssTRRE(MostLinesInOss, MostRacesInOsx, MostTPIsInOss)
                For a = 1 To LastFinal
                    For b = 1 To CC.OssNumHeats(a)
                        For c = 1 To CC.OssNumLines(a, b)
                            CC.OssTRRE(a, b, c) = FileStream.ReadLine
                        Next
                    Next
                Next
            End If
            LastActionInFile = FileStream.ReadLine

            ReDim CC.OssUsePP(MostLinesInOss, MostRacesInOsx)
            For a = 1 To LastFinal
                For b = 1 To CC.OssNumHeats(a)
                    CC.OssUsePP(a, b) = FileStream.ReadLine
                Next
            Next
            LastActionInFile = FileStream.ReadLine
            ReDim CC.OssPP(MostLinesInOss, MostRacesInOsx, MostTPIsInOss)
            For a = 1 To LastFinal
                For b = 1 To CC.OssNumHeats(a)
                    For c = 1 To CC.OssNumLines(a, b)
                        CC.OssPP(a, b, c) = FileStream.ReadLine
                    Next
                Next
            Next

            LastActionInFile = FileStream.ReadLine
            ReDim CC.OssTotal(MostLinesInOss, MostRacesInOsx, MostTPIsInOss)
            ReDim CC.OssCF(MostLinesInOss, MostRacesInOsx, MostTPIsInOss)
            ReDim CC.OssGT(MostLinesInOss, MostRacesInOsx, MostTPIsInOss)
            ReDim CC.OssPos(MostLinesInOss, MostRacesInOsx, MostTPIsInOss)
            For a = 1 To LastFinal
                For b = 1 To CC.OssNumHeats(a)
                    For c = 1 To CC.OssNumLines(a, b)
                        ' Four consecutive lines per line of each heat, in the order total, CF,
                        ' GT, position.
                        CC.OssTotal(a, b, c) = FileStream.ReadLine
                        CC.OssCF(a, b, c) = FileStream.ReadLine
                        CC.OssGT(a, b, c) = FileStream.ReadLine
                        CC.OssPos(a, b, c) = FileStream.ReadLine
                    Next
                Next
            Next
            LastActionInFile = FileStream.ReadLine

            ' Its own count sizes the name table, separate from NumTPI read in form 3.
            CC.TotNumTPIs = FileStream.ReadLine
            ReDim CC.OssTPIName(CC.TotNumTPIs)
            ReDim CC.OssTPIColour(CC.TotNumTPIs)
            ' The number of rider and pony columns follows the competition type: 6 for a team, 2
            ' for a pair, 1 for an individual. The read loop below uses the same split.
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
            ' Every entrant starts with a name and a colour line, then rider and pony lines in
            ' pairs. An unknown type reads just the name and colour.
            For a = 1 To CC.TotNumTPIs
                CC.OssTPIName(a) = FileStream.ReadLine
                CC.OssTPIColour(a) = FileStream.ReadLine
                Select Case CC.CompType
                    Case "Team"
                        For b = 1 To 6
                            CC.OssTPIRiderName(a, b) = FileStream.ReadLine
                            CC.OssTPIPonyName(a, b) = FileStream.ReadLine
                        Next
                    Case "Pair"
                        For b = 1 To 2
                            CC.OssTPIRiderName(a, b) = FileStream.ReadLine
                            CC.OssTPIPonyName(a, b) = FileStream.ReadLine
                        Next
                    Case "Ind"
                        CC.OssTPIRiderName(a, 1) = FileStream.ReadLine
                        CC.OssTPIPonyName(a, 1) = FileStream.ReadLine
                End Select
            Next
            LastActionInFile = FileStream.ReadLine

            'TBuster
            MostTPIsInGroup = 0
            ' The first tie-break block is optional. When its flag is false the next line is the
            ' section marker.
            CC.TB1_Exists = Text2Boolean(FileStream.ReadLine)
            If CC.TB1_Exists = True Then
                CC.TB1_Status = String2TBS(FileStream.ReadLine)
                CC.TB1_NumGroups = FileStream.ReadLine
                ReDim CC.TB1_NumTPIinGroups(CC.TB1_NumGroups)
                For u = 1 To CC.TB1_NumGroups
                    CC.TB1_NumTPIinGroups(u) = FileStream.ReadLine
                Next
                For u = 1 To CC.TB1_NumGroups
                    ' Largest group size, so the position, name and points tables are wide enough
                    ' for the biggest group.
                    If MostTPIsInGroup < CC.TB1_NumTPIinGroups(u) Then
                        MostTPIsInGroup = CC.TB1_NumTPIinGroups(u)
                    End If
                Next
                ReDim CC.TB1_Pos(CC.TB1_NumGroups, MostTPIsInGroup)
                ReDim CC.TB1_Name(CC.TB1_NumGroups, MostTPIsInGroup)
                ReDim CC.TB1_Points(CC.TB1_NumGroups, MostTPIsInGroup)
                For u = 1 To CC.TB1_NumGroups
                    For x = 1 To CC.TB1_NumTPIinGroups(u)
                        'Pos
                        CC.TB1_Pos(u, x) = FileStream.ReadLine
                        'Name
                        CC.TB1_Name(u, x) = FileStream.ReadLine
                        'Points
                        CC.TB1_Points(u, x) = FileStream.ReadLine
                    Next
                Next
            End If
            LastActionInFile = FileStream.ReadLine

            MostTPIsInGroup = 0
            ' Reset to zero above so this block's widest group is measured on its own, not carried
            ' over from the first block.
            CC.TB2_Exists = Text2Boolean(FileStream.ReadLine)
            If CC.TB2_Exists = True Then
                CC.TB2_Status = String2TBS(FileStream.ReadLine)
                CC.TB2_NumGroups = FileStream.ReadLine
                ReDim CC.TB2_NumTPIinGroups(CC.TB2_NumGroups)
                ReDim CC.TB2_GroupDescription(CC.TB2_NumGroups)
                ReDim CC.TB2_StartLowestFinal(CC.TB2_NumGroups)
                ReDim CC.TB2_Processed(CC.TB2_NumGroups)
                ' Each group has four lines in order: size, description, lowest final, processed.
                ' All groups' headers come before any group's members.
                For u = 1 To CC.TB2_NumGroups
                    CC.TB2_NumTPIinGroups(u) = FileStream.ReadLine
                    CC.TB2_GroupDescription(u) = FileStream.ReadLine
                    CC.TB2_StartLowestFinal(u) = FileStream.ReadLine
                    CC.TB2_Processed(u) = FileStream.ReadLine
                Next
                For u = 1 To CC.TB2_NumGroups
                    If MostTPIsInGroup < CC.TB2_NumTPIinGroups(u) Then
                        MostTPIsInGroup = CC.TB2_NumTPIinGroups(u)
                    End If
                Next
                ReDim CC.TB2_Pos(CC.TB2_NumGroups, MostTPIsInGroup)
                ReDim CC.TB2_Name(CC.TB2_NumGroups, MostTPIsInGroup)
                ReDim CC.TB2_Points(CC.TB2_NumGroups, MostTPIsInGroup)
                For u = 1 To CC.TB2_NumGroups
                    For x = 1 To CC.TB2_NumTPIinGroups(u)
                        'Pos
                        CC.TB2_Pos(u, x) = FileStream.ReadLine
                        'Name
                        CC.TB2_Name(u, x) = FileStream.ReadLine
                        'Points
                        CC.TB2_Points(u, x) = FileStream.ReadLine
                    Next
                Next
            End If
            LastActionInFile = FileStream.ReadLine

            'special Tbuster extension
            ReDim CC.TBeF(MostRacesInOsx)
            ' Only the last final is covered, one value per heat plus a position and a group per
            ' line. The tables are sized with the largest heat and line counts from across all
            ' rows.
            ReDim CC.TBeFPos(MostRacesInOsx, MostTPIsInOss)
            ReDim CC.TBeFGroup(MostRacesInOsx, MostTPIsInOss)
            For b = 1 To CC.OssNumHeats(LastFinal)
                CC.TBeF(b) = FileStream.ReadLine
                For c = 1 To CC.OssNumLines(LastFinal, b)
                    CC.TBeFPos(b, c) = FileStream.ReadLine
                    CC.TBeFGroup(b, c) = FileStream.ReadLine
                Next
            Next
            LastActionInFile = FileStream.ReadLine

            'settings
            CC.SesPreResCreated = FileStream.ReadLine
            CC.OSSTestMode = Text2Boolean(FileStream.ReadLine)
            CC.OSSAutoUploadMode = Text2Boolean(FileStream.ReadLine)
            ' The semifinal method line exists only when exactly one semifinal was set in form 1.
            If CC.NumSemiFinals = 1 Then
                CC.SFPopMethod = GPC_SFPopMode(FileStream.ReadLine)
            End If
            CC.OSSTPIIDType = FileStream.ReadLine
            CC.OSSCountBack = Text2Boolean(FileStream.ReadLine)
            CC.CFtoFinals = Text2Boolean(FileStream.ReadLine)
            CC.PosMode = Text2Boolean(FileStream.ReadLine)
            CC.LowerFinals = Text2Boolean(FileStream.ReadLine)
            ' The three lower-final counts follow only when lower finals are enabled. Otherwise
            ' the next line is the section marker.
            If CC.LowerFinals = True Then
                CC.NumUpperFinals = FileStream.ReadLine
                CC.NumLowerFinals = FileStream.ReadLine
                CC.B_FinalNum = FileStream.ReadLine
            End If

            LastActionInFile = FileStream.ReadLine
            ReDim CC.OSSTPIHatColName(MostTPIsInOss)
            ReDim CC.OSSTPIHatColShortCode(MostTPIsInOss)
            ReDim CC.OSSTPIHatColor(MostTPIsInOss)
            ' One entry per row position up to the largest line count, each of five lines. The
            ' last three are the red, green and blue values.
            For r = 1 To MostTPIsInOss
                CC.OSSTPIHatColName(r) = FileStream.ReadLine
                CC.OSSTPIHatColShortCode(r) = FileStream.ReadLine
                ' Arguments are evaluated left to right, so the three ReadLine calls take red,
                ' green and blue in file order. For example, "255", "0", "0" gives pure red. Each
                ' must be an integer from 0 to 255, or FromArgb throws.
                CC.OSSTPIHatColor(r) = Color.FromArgb(CInt(FileStream.ReadLine), CInt(FileStream.ReadLine), CInt(FileStream.ReadLine))
            Next
            LastActionInFile = FileStream.ReadLine
            ReDim CC.OSSTPICustomID(MostTPIsInOss)
            ' The array is always resized, but the IDs are read only when the flag is true.
            ' Otherwise each entry stays Nothing.
            CC.OSSTPICustomIDUsed = Text2Boolean(FileStream.ReadLine)
            If CC.OSSTPICustomIDUsed = True Then
                For r = 1 To MostTPIsInOss
                    CC.OSSTPICustomID(r) = FileStream.ReadLine
                Next
            End If
            LastActionInFile = FileStream.ReadLine
            CC.NumRaceNameOverrides = FileStream.ReadLine
            ' Each override takes exactly four lines, stored in columns 1 to 4. Column 0 is never
            ' filled.
            ReDim CC.RaceNameOverrideInfo(CC.NumRaceNameOverrides, 4)
            For a = 1 To CC.NumRaceNameOverrides
                CC.RaceNameOverrideInfo(a, 1) = FileStream.ReadLine
                CC.RaceNameOverrideInfo(a, 2) = FileStream.ReadLine
                CC.RaceNameOverrideInfo(a, 3) = FileStream.ReadLine
                CC.RaceNameOverrideInfo(a, 4) = FileStream.ReadLine
            Next
        End If
    End Sub

End Module
