Imports System.IO
Partial Public Module M3
    ''' <summary>
    ''' Loads a version 4.1 competition file into CC by reading the StreamReader one line at a time.
    ''' An eight-digit flag line says which of eight form sections were saved, and each saved
    ''' section is then read in a fixed order. A section that was not saved uses no lines, so every
    ''' read must match the writer's order exactly. Arrays are resized from counts read earlier in
    ''' the same file, so each count is read before the data it sizes. CreateFirstLast runs between
    ''' forms 1 and 2 to set the session bounds (LastSession, LastFinal) that forms 4 and 5 loop
    ''' over.
    ''' </summary>
    Private Sub xReadCompFile41(ByVal FileStream As StreamReader, ByRef CC As M13.CompetitionData)
        ' Version 4.1 Compition File Read
        Dim Session As Integer
        Dim Heat As Integer
        Dim Race As Integer
        Dim Lane As Integer
        Dim LastFinal As Integer
        Dim NumberOfHeats As Integer
        Dim NumberOfRaces As Integer
        Dim NumberOfTPI As Integer
        Dim NumberOfSessions As Integer
        Dim I As Integer
        Dim C As Integer
        Dim R As Integer
        Dim TPI As Integer
        Dim MaxNumberOfLanes As Integer
        Dim MaxNumberOfRaces As Integer
        Dim MaxNumberOfHeats As Integer
        Dim NumberOfSpecialSteps As Integer
        Dim FormStates As String
        Dim Groups As Integer
        Dim NumberOfTPIinGroup As Integer

        ' All data
        CC.Read_Only = FileStream.ReadLine  'read only

        ' Note
        ' For ALL FORMS an integer will show
        '=0                 Virgin set of data
        '>0                 Save exists
        ' Below is a splitter of this integer
        FormStates = FileStream.ReadLine
        ' Each of the first eight characters of the flag line belongs to one form, so "10110000"
        ' marks forms 1, 3 and 4 as saved. If the line is shorter than eight characters, Mid
        ' returns an empty string and CInt throws.
        For I = 1 To 8
            ' Only the digit zero counts as unsaved; any digit from 1 to 9 marks the form as
            ' saved.
            If CInt(Mid(FormStates, I, 1)) = 0 Then
                ' sp_FormIsSaved is not local to this Sub, so the flags set here remain after the
                ' read returns.
                sp_FormIsSaved(I) = False
            Else
                sp_FormIsSaved(I) = True
            End If
        Next I

        ' Form 1
        If sp_FormIsSaved(1) Then
            ' Form 1 is twelve consecutive lines in this exact order, ending with the start and
            ' end dates.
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
            ' If form 1 was not saved, NumberOfSessions stays zero and the form 2 loops run no
            ' times. For example, 3 sessions, 1 semi-final and 1 final give 5.
            NumberOfSessions = CC.NumSessions + CC.NumSemiFinals + CC.NumFinals  ' used to dimension arrays
        End If
        ' populate values LastSession LastSF LastF
        ' populate spFirstSession spFirstSF-SFDay1 spFirstSF-SFDay2 spFirstF Only in GPModule
        CreateFirstLast(1, CC.NumSessions, CC.NumSemiFinals, CC.NumFinals)
        ' LastFinal is taken from CC only after CreateFirstLast has run, so it reflects the counts
        ' just loaded. It is the upper bound of every per-session loop in form 5.
        LastFinal = CC.LastFinal


        ' Form 2
        If sp_FormIsSaved(2) Then
            ' Form 2 reuses NumberOfHeats as a session index running from 1 to NumberOfSessions.
            CC.SpecifyRacesIndividualy = FileStream.ReadLine
            For NumberOfHeats = 1 To NumberOfSessions
                ' One race count is read per session; these counts decide how many race lines the
                ' nested loop below reads.
                CC.NumRaces(NumberOfHeats) = FileStream.ReadLine()
            Next
            CC.MaxNumRaces = FileStream.ReadLine()
            CC.RaceType = FileStream.ReadLine()
            For NumberOfHeats = 1 To NumberOfSessions
                ' The number of lines read varies by session. A session whose NumRaces is 4 reads
                ' four race lines, and one whose count is 0 reads none.
                For NumberOfRaces = 1 To CC.NumRaces(NumberOfHeats)
                    CC.Races(NumberOfHeats, NumberOfRaces) = FileStream.ReadLine
                Next NumberOfRaces
            Next NumberOfHeats
            ' ReDim gives TB_Race indices 0 and 1, and only index 1 is filled from the file.
            ReDim CC.TB_Race(1)
            CC.TB_Race(1) = FileStream.ReadLine
        End If

        If sp_FormIsSaved(3) Then
            ' NumTPI sizes every array in the branch that CompType selects. If CompType is not
            ' Team, Pair or Ind, no participant lines are read.
            CC.NumTPI = FileStream.ReadLine()
            Select Case CC.CompType
                Case "Team"
                    ReDim CC.TeamName(CC.NumTPI)
                    ReDim CC.TeamColour(CC.NumTPI)
                    ' Rider arrays have six slots per team, indexed from 1. Each team record is 2
                    ' + 6×5 + 2 = 34 lines.
                    ReDim CC.TeamRider(6, CC.NumTPI)
                    ReDim CC.TeamAge(6, CC.NumTPI)
                    ReDim CC.TeamPony(6, CC.NumTPI)
                    ReDim CC.TeamPhone(6, CC.NumTPI)
                    ReDim CC.TeamEmail(6, CC.NumTPI)
                    ReDim CC.TeamNumRiders(CC.NumTPI)
                    ReDim CC.TeamAddInfo(CC.NumTPI)
                    For NumberOfTPI = 1 To CC.NumTPI
                        CC.TeamName(NumberOfTPI) = FileStream.ReadLine   ' Team name
                        CC.TeamColour(NumberOfTPI) = FileStream.ReadLine   ' Team Colour
                        ' All six rider slots are read for every team, even when the TeamNumRiders
                        ' value read after them is smaller.
                        For I = 1 To 6
                            CC.TeamRider(I, NumberOfTPI) = FileStream.ReadLine   ' Team rider array
                            CC.TeamAge(I, NumberOfTPI) = FileStream.ReadLine   ' Team rider array
                            CC.TeamPony(I, NumberOfTPI) = FileStream.ReadLine   ' pony partner
                            CC.TeamPhone(I, NumberOfTPI) = FileStream.ReadLine   ' phone no
                            CC.TeamEmail(I, NumberOfTPI) = FileStream.ReadLine   ' email address
                        Next I
                        ' The rider count comes after the six rider blocks, so it cannot be used
                        ' to shorten the read.
                        CC.TeamNumRiders(NumberOfTPI) = FileStream.ReadLine   ' number of riders in team
                        CC.TeamAddInfo(NumberOfTPI) = FileStream.ReadLine
                    Next NumberOfTPI
                Case "Pair"
                    ReDim CC.PairName(CC.NumTPI)
                    ReDim CC.PairColour(CC.NumTPI)
                    ' A pair has two rider slots, so each pair record is 2 + 2×5 + 1 = 13 lines.
                    ReDim CC.PairRider(2, CC.NumTPI)
                    ReDim CC.PairAge(2, CC.NumTPI)
                    ReDim CC.PairPony(2, CC.NumTPI)
                    ReDim CC.PairPhone(2, CC.NumTPI)
                    ReDim CC.PairEmail(2, CC.NumTPI)
                    ReDim CC.PairAddInfo(CC.NumTPI)
                    For NumberOfTPI = 1 To CC.NumTPI
                        CC.PairName(NumberOfTPI) = FileStream.ReadLine   ' Pair name
                        CC.PairColour(NumberOfTPI) = FileStream.ReadLine   ' Pair Colour
                        For I = 1 To 2
                            CC.PairRider(I, NumberOfTPI) = FileStream.ReadLine   ' Pair rider array
                            CC.PairAge(I, NumberOfTPI) = FileStream.ReadLine   ' Pair rider array
                            CC.PairPony(I, NumberOfTPI) = FileStream.ReadLine   ' pony partner
                            CC.PairPhone(I, NumberOfTPI) = FileStream.ReadLine   ' phone no
                            CC.PairEmail(I, NumberOfTPI) = FileStream.ReadLine   ' email address
                        Next I
                        CC.PairAddInfo(NumberOfTPI) = FileStream.ReadLine
                    Next NumberOfTPI
                Case "Ind"
                    ReDim CC.IndColour(CC.NumTPI)
                    ReDim CC.IndRider(CC.NumTPI)
                    ReDim CC.IndAge(CC.NumTPI)
                    ReDim CC.IndPony(CC.NumTPI)
                    ReDim CC.IndPhone(CC.NumTPI)
                    ReDim CC.IndEmail(CC.NumTPI)
                    ReDim CC.IndAddInfo(CC.NumTPI)
                    ' Each individual record is seven lines and has no separate name line.
                    For NumberOfTPI = 1 To CC.NumTPI
                        CC.IndColour(NumberOfTPI) = FileStream.ReadLine
                        CC.IndRider(NumberOfTPI) = FileStream.ReadLine
                        CC.IndAge(NumberOfTPI) = FileStream.ReadLine
                        CC.IndPony(NumberOfTPI) = FileStream.ReadLine
                        CC.IndPhone(NumberOfTPI) = FileStream.ReadLine
                        CC.IndEmail(NumberOfTPI) = FileStream.ReadLine
                        CC.IndAddInfo(NumberOfTPI) = FileStream.ReadLine
                    Next NumberOfTPI
            End Select
        End If

        If sp_FormIsSaved(4) Then
            ' Form 4 starts with five fixed lines, plus one more only in IMGADraw mode.
            CC.MaxDefLines = FileStream.ReadLine
            CC.MaxNumLines = FileStream.ReadLine
            CC.DrawMode = FileStream.ReadLine
            CC.DrawQuality = FileStream.ReadLine
            CC.DrawValidationType = FileStream.ReadLine
            ' The IMGADraw check here also controls whether each draw line below has a number
            ' record.
            If CC.DrawMode = "IMGADraw" Then
                CC.IMGADrawPartsDone = FileStream.ReadLine
            End If
            ' NumHeats is sized by LastFinal but filled only from spFirstSession to LastSession.
            ' Entries for semi-finals and finals keep their default values.
            ReDim CC.NumHeats(CC.LastFinal)
            MaxNumberOfHeats = 0
            For NumberOfHeats = spFirstSession To CC.LastSession
                CC.NumHeats(NumberOfHeats) = FileStream.ReadLine
                ' The running maximum sizes the second dimension of NumLines and the draw arrays.
                ' For example, heat counts of 2, 3 and 1 give 3.
                If MaxNumberOfHeats < CC.NumHeats(NumberOfHeats) Then MaxNumberOfHeats = CC.NumHeats(NumberOfHeats)
            Next NumberOfHeats
            ' NumLines is a rectangular array, but each session reads only as many heat entries as
            ' its own NumHeats.
            ReDim CC.NumLines(CC.LastFinal, MaxNumberOfHeats)
            For NumberOfHeats = spFirstSession To CC.LastSession
                For TPI = 1 To CC.NumHeats(NumberOfHeats)
                    CC.NumLines(NumberOfHeats, TPI) = FileStream.ReadLine
                Next TPI
            Next NumberOfHeats

            ' The third dimension of the draw arrays comes from GlobVar.MaxNumLines, not from the
            ' CC.MaxNumLines value read above.
            ReDim CC.DrawNumber(CC.LastFinal, MaxNumberOfHeats, GlobVar.MaxNumLines)
            ReDim CC.DrawName(CC.LastFinal, MaxNumberOfHeats, GlobVar.MaxNumLines)
            For NumberOfHeats = spFirstSession To CC.LastSession
                For NumberOfRaces = 1 To CC.NumHeats(NumberOfHeats)
                    For R = 1 To CC.NumLines(NumberOfHeats, NumberOfRaces)
                        ' In IMGADraw mode each draw line uses two records, the number and then
                        ' the name; in other modes it uses only the name.
                        If CC.DrawMode = "IMGADraw" Then CC.DrawNumber(NumberOfHeats, NumberOfRaces, R) = FileStream.ReadLine
                        CC.DrawName(NumberOfHeats, NumberOfRaces, R) = FileStream.ReadLine
                    Next R
                Next NumberOfRaces
            Next NumberOfHeats
        End If

        ' form 5
        '--------------------------------------------
        If sp_FormIsSaved(5) Then

            'File layout ------------------------------------------
            'NumHeats                           [LastFinal][Max]
            'NumRaces                           [LastFinal][Max]
            'NumberOfLanes                      [LastFinal][Max]
            '-----------------------------------------------------
            'NumeatsasString                    [LastFinal][Max]
            'NumRacesasString                   [LastFinal][Max]
            'NumberOfLanesasString              [LastFinal][Max]
            '-----------------------------------------------------

            MaxNumberOfHeats = 0
            ' All three maxima are reset before form 5 so they come only from form 5's own counts,
            ' not from form 4's heat maximum.
            MaxNumberOfRaces = 0
            MaxNumberOfLanes = 0
            ' Each block in form 5 opens with one label line that is read and discarded, so the
            ' data lines after it stay aligned.
            FileStream.ReadLine() 'NumHeats as string
            CC.OssStatus = FileStream.ReadLine()
            FileStream.ReadLine() 'NumRaces as string
            ' OssNumHeats covers every session from 1 to LastFinal, including semi-finals and
            ' finals, unlike form 4's heat counts.
            ReDim CC.OssNumHeats(LastFinal)
            For Session = 1 To LastFinal
                CC.OssNumHeats(Session) = FileStream.ReadLine()
            Next
            For Session = 1 To LastFinal
                ' The maximum is taken over all sessions. Heat counts of 4, 4, 2 and 1 give
                ' MaxNumberOfHeats = 4, which sizes every later heat dimension.
                If MaxNumberOfHeats < CC.OssNumHeats(Session) Then MaxNumberOfHeats = CC.OssNumHeats(Session)
            Next
            FileStream.ReadLine() 'NumberOfLanes as string
            ReDim CC.OssNumRaces(LastFinal)
            For Session = 1 To LastFinal
                CC.OssNumRaces(Session) = FileStream.ReadLine()
            Next
            For Session = 1 To LastFinal
                ' The largest race count over all sessions sizes the race dimension of OssRaces
                ' and the result arrays.
                If MaxNumberOfRaces < CC.OssNumRaces(Session) Then MaxNumberOfRaces = CC.OssNumRaces(Session)
            Next
            FileStream.ReadLine()  ' Heat Status as String 
            ' Uneven per-session data is stored in an array sized by the maxima; heats beyond a
            ' session's own count stay at their defaults.
            ReDim CC.OssNumLines(LastFinal, MaxNumberOfHeats)
            For Session = 1 To LastFinal
                For Heat = 1 To CC.OssNumHeats(Session)
                    CC.OssNumLines(Session, Heat) = FileStream.ReadLine()
                Next
            Next
            For Session = 1 To LastFinal
                For Heat = 1 To CC.OssNumHeats(Session)
                    ' MaxNumberOfLanes comes from every heat of every session and sizes all the
                    ' lane dimensions below, including the custom ID array.
                    If MaxNumberOfLanes < CC.OssNumLines(Session, Heat) Then MaxNumberOfLanes = CC.OssNumLines(Session, Heat)
                Next
            Next

            FileStream.ReadLine()  ' number of riders as string 
            ReDim CC.OssHS(LastFinal, MaxNumberOfHeats)
            For Session = 1 To LastFinal
                For Heat = 1 To CC.OssNumHeats(Session)
                    ' Each heat status line is converted by String2HS before it is stored.
                    CC.OssHS(Session, Heat) = String2HS(FileStream.ReadLine())
                Next
            Next

            FileStream.ReadLine()  'Races as String
            ReDim CC.OssRaces(LastFinal, MaxNumberOfRaces)
            For Session = 1 To LastFinal
                For Race = 1 To CC.OssNumRaces(Session)
                    ' Race lines per session follow OssNumRaces, not the overall maximum.
                    CC.OssRaces(Session, Race) = FileStream.ReadLine()
                Next
            Next

            FileStream.ReadLine()  'Number of TPI
            ReDim CC.OssNumTPI(LastFinal)
            For Session = 1 To LastFinal
                ' One participant count is read per session, but only session 1's count is used
                ' later to size the name arrays.
                CC.OssNumTPI(Session) = FileStream.ReadLine()
            Next

            'Redim for good length
            FileStream.ReadLine()  'Draw 
            ' Lane loops stop at each heat's own OssNumLines, so a heat with 3 lanes reads 3 draw
            ' lines even when the maximum is 6.
            ReDim CC.OssDraw(LastFinal, MaxNumberOfHeats, MaxNumberOfLanes)
            For Session = 1 To LastFinal
                For Heat = 1 To CC.OssNumHeats(Session)
                    For Lane = 1 To CC.OssNumLines(Session, Heat)
                        CC.OssDraw(Session, Heat, Lane) = FileStream.ReadLine()
                    Next
                Next
            Next

            FileStream.ReadLine()  'Result By Race Elapsed Time
            ' The two result arrays are filled together, so each lane uses two consecutive lines.
            ' A session with 2 heats, 3 races and 4 lanes reads 2×3×4×2 = 48 lines.
            ReDim CC.OssRRE(LastFinal, MaxNumberOfHeats, MaxNumberOfRaces, MaxNumberOfLanes)
            ReDim CC.OssRRS(LastFinal, MaxNumberOfHeats, MaxNumberOfRaces, MaxNumberOfLanes)
            For Session = 1 To LastFinal
                For Heat = 1 To CC.OssNumHeats(Session)
                    For Race = 1 To CC.OssNumRaces(Session)
                        For Lane = 1 To CC.OssNumLines(Session, Heat)
                            CC.OssRRE(Session, Heat, Race, Lane) = FileStream.ReadLine()
                            CC.OssRRS(Session, Heat, Race, Lane) = FileStream.ReadLine()
                        Next
                    Next
                Next
            Next

            FileStream.ReadLine()  'UsePP
            ReDim CC.OssUsePP(LastFinal, MaxNumberOfHeats)
            For Session = 1 To LastFinal
                For Heat = 1 To CC.OssNumHeats(Session)
                    ' One UsePP line is read per heat, with no lane dimension.
                    CC.OssUsePP(Session, Heat) = FileStream.ReadLine()
                Next
            Next

            FileStream.ReadLine()  'PP
            ReDim CC.OssPP(LastFinal, MaxNumberOfHeats, MaxNumberOfLanes)
            For Session = 1 To LastFinal
                For Heat = 1 To CC.OssNumHeats(Session)
                    For Lane = 1 To CC.OssNumLines(Session, Heat)
                        CC.OssPP(Session, Heat, Lane) = FileStream.ReadLine()
                    Next
                Next
            Next

            ' This header line has no label comment but is discarded the same way as the other
            ' block headers.
            FileStream.ReadLine()
            ReDim CC.OssTotal(LastFinal, MaxNumberOfHeats, MaxNumberOfLanes)
            ReDim CC.OssCF(LastFinal, MaxNumberOfHeats, MaxNumberOfLanes)
            ReDim CC.OssGT(LastFinal, MaxNumberOfHeats, MaxNumberOfLanes)
            ReDim CC.OssPos(LastFinal, MaxNumberOfHeats, MaxNumberOfLanes)
            For Session = 1 To LastFinal
                For Heat = 1 To CC.OssNumHeats(Session)
                    For Lane = 1 To CC.OssNumLines(Session, Heat)
                        ' Each lane uses four consecutive lines in the order total, CF, GT and
                        ' position.
                        CC.OssTotal(Session, Heat, Lane) = FileStream.ReadLine()
                        CC.OssCF(Session, Heat, Lane) = FileStream.ReadLine()
                        CC.OssGT(Session, Heat, Lane) = FileStream.ReadLine()
                        CC.OssPos(Session, Heat, Lane) = FileStream.ReadLine()
                    Next
                Next
            Next

            FileStream.ReadLine()  'TPI Names
            ' The name and colour arrays are sized from the first session's participant count, and
            ' the same count bounds the read loop below.
            ReDim CC.OssTPIName(CC.OssNumTPI(1))
            ReDim CC.OssTPIColour(CC.OssNumTPI(1))
            Select Case CC.CompType
                Case "Team"
                    ' The rider dimension follows CompType (6, 2 or 1), indexed from 1; index 0 is
                    ' not filled.
                    ReDim CC.OssTPIRiderName(CC.OssNumTPI(1), 6)
                    ReDim CC.OssTPIPonyName(CC.OssNumTPI(1), 6)
                Case "Pair"
                    ReDim CC.OssTPIRiderName(CC.OssNumTPI(1), 2)
                    ReDim CC.OssTPIPonyName(CC.OssNumTPI(1), 2)
                Case "Ind"
                    ReDim CC.OssTPIRiderName(CC.OssNumTPI(1), 1)
                    ReDim CC.OssTPIPonyName(CC.OssNumTPI(1), 1)
            End Select
            For TPI = 1 To CC.OssNumTPI(1)
                CC.OssTPIName(TPI) = FileStream.ReadLine()
                CC.OssTPIColour(TPI) = FileStream.ReadLine()
                ' Each participant uses 2 lines plus 2 per rider: 14 for a team, 6 for a pair and
                ' 4 for an individual.
                Select Case CC.CompType
                    Case "Team"
                        For R = 1 To 6
                            CC.OssTPIRiderName(TPI, R) = FileStream.ReadLine()
                            CC.OssTPIPonyName(TPI, R) = FileStream.ReadLine()
                        Next
                    Case "Pair"
                        For R = 1 To 2
                            CC.OssTPIRiderName(TPI, R) = FileStream.ReadLine()
                            CC.OssTPIPonyName(TPI, R) = FileStream.ReadLine()
                        Next
                    Case "Ind"
                        CC.OssTPIRiderName(TPI, 1) = FileStream.ReadLine()
                        CC.OssTPIPonyName(TPI, 1) = FileStream.ReadLine()
                End Select
            Next

            'sup 2 values
            FileStream.ReadLine()  'tb sup1
            ' The group-size maximum is reset so TB1's arrays are sized only from TB1's own
            ' groups.
            NumberOfSpecialSteps = 0
            ' If the exists flag is false, the TB1 block ends after this line and its arrays are
            ' left as they were.
            CC.TB1_Exists = M4.Text2Boolean(FileStream.ReadLine)
            If CC.TB1_Exists Then


                CC.TB1_Status = M4.String2TBS(FileStream.ReadLine)

                ' The group count sizes the per-group array, and one size line per group follows.
                CC.TB1_NumGroups = FileStream.ReadLine()
                ReDim CC.TB1_NumTPIinGroups(CC.TB1_NumGroups)
                For Groups = 1 To CC.TB1_NumGroups
                    CC.TB1_NumTPIinGroups(Groups) = FileStream.ReadLine()
                Next

                For Groups = 1 To CC.TB1_NumGroups
                    ' The largest group sets the second dimension. Groups of 3, 5 and 4 give 5.
                    If NumberOfSpecialSteps < CC.TB1_NumTPIinGroups(Groups) Then NumberOfSpecialSteps = CC.TB1_NumTPIinGroups(Groups)
                Next

                ReDim CC.TB1_Pos(CC.TB1_NumGroups, NumberOfSpecialSteps)
                ReDim CC.TB1_Name(CC.TB1_NumGroups, NumberOfSpecialSteps)
                ReDim CC.TB1_Points(CC.TB1_NumGroups, NumberOfSpecialSteps)

                For Groups = 1 To CC.TB1_NumGroups
                    NumberOfTPIinGroup = CC.TB1_NumTPIinGroups(Groups)
                    For TPI = 1 To NumberOfTPIinGroup
                        ' Each member of a group uses three lines: position, name and points.
                        CC.TB1_Pos(Groups, TPI) = FileStream.ReadLine()
                        CC.TB1_Name(Groups, TPI) = FileStream.ReadLine()
                        CC.TB1_Points(Groups, TPI) = FileStream.ReadLine()
                    Next
                Next

            End If

            FileStream.ReadLine()  'tb sup2 
            ' The reset is repeated so TB2's sizing does not depend on TB1's maximum.
            NumberOfSpecialSteps = 0
            CC.TB2_Exists = M4.Text2Boolean(FileStream.ReadLine)
            If CC.TB2_Exists Then

                CC.TB2_Status = M4.String2TBS(FileStream.ReadLine)

                CC.TB2_NumGroups = FileStream.ReadLine()
                ReDim CC.TB2_NumTPIinGroups(CC.TB2_NumGroups)
                ReDim CC.TB2_GroupDescription(CC.TB2_NumGroups)
                ReDim CC.TB2_StartLowestFinal(CC.TB2_NumGroups)
                ReDim CC.TB2_Processed(CC.TB2_NumGroups)
                ' Unlike TB1, each TB2 group uses four lines (size, description,
                ' start-lowest-final and processed), all read in one pass before any member data.
                For Groups = 1 To CC.TB2_NumGroups
                    CC.TB2_NumTPIinGroups(Groups) = FileStream.ReadLine()
                    CC.TB2_GroupDescription(Groups) = FileStream.ReadLine()
                    CC.TB2_StartLowestFinal(Groups) = FileStream.ReadLine()
                    CC.TB2_Processed(Groups) = FileStream.ReadLine()
                Next

                For Groups = 1 To CC.TB2_NumGroups
                    If NumberOfSpecialSteps < CC.TB2_NumTPIinGroups(Groups) Then NumberOfSpecialSteps = CC.TB2_NumTPIinGroups(Groups)
                Next

                ReDim CC.TB2_Pos(CC.TB2_NumGroups, NumberOfSpecialSteps)
                ReDim CC.TB2_Name(CC.TB2_NumGroups, NumberOfSpecialSteps)
                ReDim CC.TB2_Points(CC.TB2_NumGroups, NumberOfSpecialSteps)

                For Groups = 1 To CC.TB2_NumGroups
                    NumberOfTPIinGroup = CC.TB2_NumTPIinGroups(Groups)
                    ' Each group reads members up to its own size; slots beyond that stay at their
                    ' defaults.
                    For R = 1 To NumberOfTPIinGroup
                        CC.TB2_Pos(Groups, R) = FileStream.ReadLine()
                        CC.TB2_Name(Groups, R) = FileStream.ReadLine()
                        CC.TB2_Points(Groups, R) = FileStream.ReadLine()
                    Next
                Next

            End If

            'tbef
            FileStream.ReadLine()
            ' The TBeF arrays are sized by the maxima over all sessions but filled only for the
            ' heats of the last final.
            ReDim CC.TBeF(MaxNumberOfHeats)
            ReDim CC.TBeFPos(MaxNumberOfHeats, MaxNumberOfLanes)
            ReDim CC.TBeFGroup(MaxNumberOfHeats, MaxNumberOfLanes)
            ' Each heat of the last final uses one line, then two lines (position and group) for
            ' each of its lanes.
            For Heat = 1 To CC.OssNumHeats(LastFinal)
                CC.TBeF(Heat) = FileStream.ReadLine()
                For Lane = 1 To CC.OssNumLines(LastFinal, Heat)
                    CC.TBeFPos(Heat, Lane) = FileStream.ReadLine()
                    CC.TBeFGroup(Heat, Lane) = FileStream.ReadLine()
                Next
            Next


            ' dod6
            FileStream.ReadLine()
            ' The dod6 block starts with three fixed lines after its discarded header.
            CC.SesPreResCreated = FileStream.ReadLine
            ' Text2Boolean converts the stored text into the Boolean mode flags.
            CC.OSSTestMode = M4.Text2Boolean(FileStream.ReadLine)
            CC.OSSAutoUploadMode = M4.Text2Boolean(FileStream.ReadLine)

            ' The custom ID array is resized even when no IDs are stored, so it is cleared each
            ' time this block is read.
            ReDim CC.OSSTPICustomID(MaxNumberOfLanes)
            CC.OSSTPIIDType = FileStream.ReadLine  '0 IH,1 Custom
            ' ID lines are present only when this flag is true. There is then one line for each
            ' index up to MaxNumberOfLanes, not per participant.
            CC.OSSTPICustomIDUsed = M4.Text2Boolean(FileStream.ReadLine)
            If CC.OSSTPICustomIDUsed Then
                For I = 1 To MaxNumberOfLanes
                    CC.OSSTPICustomID(I) = FileStream.ReadLine
                Next I
            End If
            ' The override count comes first; zero means no override lines follow and the Sub ends
            ' here.
            CC.NumRaceNameOverrides = FileStream.ReadLine
            ' Each override uses four lines stored in columns 1 to 4; column 0 and row 0 stay
            ' unused.
            ReDim CC.RaceNameOverrideInfo(CC.NumRaceNameOverrides, 4)
            For C = 1 To CC.NumRaceNameOverrides
                CC.RaceNameOverrideInfo(C, 1) = FileStream.ReadLine
                CC.RaceNameOverrideInfo(C, 2) = FileStream.ReadLine
                CC.RaceNameOverrideInfo(C, 3) = FileStream.ReadLine
                CC.RaceNameOverrideInfo(C, 4) = FileStream.ReadLine
            Next C
        End If
    End Sub
End Module
