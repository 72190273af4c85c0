Option Strict On
Option Explicit On


Imports System.Windows.forms
Imports Excel = Microsoft.Office.Interop.Excel      ' add .net (Microsoft Office 14.0 Object Library) reference under,  Projects, references, .net
Imports GemBox.Spreadsheet
Imports System.Math
Imports System.IO

Partial Public Module M3

#Region "READER -- Prepare Data for 4.1 and Higher Versions"

    ''' <summary>
    ''' In these upgrade routines, each block runs only when the matching sp_FormIsSaved flag is
    ''' set. Otherwise the members stay as they were loaded.
    ''' </summary>
    Private Sub xReadCompFileNewIn41(ByRef CC As CompetitionData)

        ' 4.1.0   7/12/12
        'Added CD.DrawMode

        ' Initialize new data elements - and restore to previous config for those that have only a default value
        ' Data that was stored before is derived later.
        If sp_FormIsSaved(4) = True Then
            CC.DrawMode = "NormalDraw"
        End If
        ' 4.1

    End Sub

    ''' <summary>
    ''' Rebuilds the guardian arrays for the comp type and sizes the hat colour arrays to the
    ''' largest line count in any heat.
    ''' </summary>
    Private Sub xReadCompFileNewIn42(ByRef CC As CompetitionData)

        ' 4.2 - 9/28/12
        'changed CD.IndGuardianName from IndGuardianName(0 to NumTPI) to 1 to NumTPI
        'changed CD.IndGuardianNumber from IndGuardianNumber(0 to NumTPI) TO 1 to NumTPI
        'changed CD.TeamGuardianName from IndGuardianName(0 to 6,0  to NumTPI) to (1 to 6,1 to NumTPI)
        'changed CD.TeamGuardianNumber from IndGuardianNumber(0 to 6,0  to NumTPI) to (1 to 6,1 to NumTPI)

        ' 4.2
        'Added CD.OSSTPIHatColName

        Dim TotNumHeatsInSlot As Integer
        Dim SS As Integer
        Dim h As Integer
        Dim Temp1 As Integer

        ' Initialize new data elements - and restore to previous config for those that have only a default value
        If sp_FormIsSaved(3) = True Then
            Select Case CC.CompType
                Case "Ind"
                    ' ReDim without Preserve discards whatever was read for these arrays. Every
                    ' entry, 0 to NumTPI, starts as Nothing.
                    ReDim CC.IndGuardianName(CC.NumTPI)
                    ReDim CC.IndGuardianPhone(CC.NumTPI)
                    ReDim CC.IndGuardianEmail(CC.NumTPI)
                Case "Pair"
                    ' The member index stays first here, because xReadCompFileNewIn45 reads these
                    ' arrays as (member, entry) before transposing them.
                    ReDim CC.PairGuardianName(2, CC.NumTPI)
                    ReDim CC.PairGuardianPhone(2, CC.NumTPI)
                    ReDim CC.PairGuardianEmail(2, CC.NumTPI)
                Case "Team"
                    ReDim CC.TeamGuardianName(6, CC.NumTPI)
                    ReDim CC.TeamGuardianPhone(6, CC.NumTPI)
                    ReDim CC.TeamGuardianEmail(6, CC.NumTPI)
            End Select
        End If

        ' Temp1 starts at 0, so with no heats anywhere the hat arrays get one element, index 0.
        If sp_FormIsSaved(5) = True Then
            ' find the max num laned in any heat across all events in the comp
            TotNumHeatsInSlot = CC.NumSessions + CC.NumSemiFinals + CC.NumFinals
            For SS = 1 To TotNumHeatsInSlot
                For h = 1 To CC.OssNumHeats(SS)
                    If Temp1 < CC.OssNumLines(SS, h) Then
                        Temp1 = CC.OssNumLines(SS, h)
                    End If
                Next h
            Next SS
            ReDim CC.OSSTPIHatColName(Temp1)
            ReDim CC.OSSTPIHatColor(Temp1)
            CC.OSSCountBack = False
        End If
        ' 4.2

    End Sub

    ''' <summary>
    ''' Finds the largest heat, race and line counts over all slots, then derives race status from
    ''' which result lines are filled.
    ''' </summary>
    Private Sub xReadCompFileNewIn43(ByRef CC As CompetitionData)

        ' 4.3 - 9/18/2012
        'changed OssRS(Slot)(Heat)(Race) from RS (Heat)(Race)

        ' 4.3
        'Added new array sp_OssRS,Is it was not saved but it can be derived from other data

        Dim LastFinal As Integer
        Dim GTF As Integer
        Dim h As Integer        ' race
        Dim NH As Integer
        Dim Temp1, Temp2, Temp5 As Integer
        Dim TestToEndHeat As Boolean
        Dim f As Integer
        Dim oo As Integer

        LastFinal = CC.LastFinal
        Temp1 = 0
        Temp2 = 0
        Temp5 = 0

        ' num Heats in TS
        If sp_FormIsSaved(5) = True Then
            ' find max num heats in any session/semi-final/final
            For GTF = 1 To LastFinal
                If Temp1 < CC.OssNumHeats(GTF) Then Temp1 = CC.OssNumHeats(GTF)
            Next GTF

            ' find max num races in any heat - so 'original' RESULTS POSTED can be determined, based on tNumRacesInHeat
            For GTF = 1 To LastFinal
                If Temp2 < CC.OssNumRaces(GTF) Then Temp2 = CC.OssNumRaces(GTF)
            Next GTF

            ' find the max num laned in any heat across all events in the comp
            For GTF = 1 To LastFinal
                For NH = 1 To CC.OssNumHeats(GTF)
                    If Temp5 < CC.OssNumLines(GTF, NH) Then Temp5 = CC.OssNumLines(GTF, NH)
                Next NH
            Next GTF
        End If

        ' This runs whether or not any form was saved. Row 1 of sp_FormHasMandentoryData becomes a
        ' copy of the saved flags, one per form.
        For oo = 1 To sp_TotNumFormsInSlot
            sp_FormHasMandentoryData(1, oo) = sp_FormIsSaved(oo)
        Next oo

        If sp_FormIsSaved(5) = True Then ' reset heat status variables
            '4.5.1   12/28/13
            CC.PosMode = False                       ' PosMode Variable is added
            ' Taken from the first slot only.
            CC.TotNumTPIs = CC.OssNumTPI(1)
            '4.5.1
            ' The 'Default Settings' component previously tested for the posting of results.  If data existed for a line then results were considered to be posted
            ' If a line has no results then it doesn't matter what the status of the race or heat is, it's still open so we don't reset it
            ReDim CC.OSSTPIHatColShortCode(Temp5)
            For f = 1 To Temp5
                CC.OSSTPIHatColShortCode(f) = ""
            Next f
            ' Sized by the largest heat count (Temp1) and race count (Temp2) over all slots. Both
            ' are found above under the same saved-form test. ReDim without Preserve drops any
            ' status values loaded earlier.
            ReDim CC.OssRS(LastFinal, Temp1, Temp2) ' reset the final heat status values
            Dim RaceIsDone As Boolean
            RaceIsDone = False 'always set this to false so that when a race is checked and it is incomplete we have to set all other races (after it) to open
            ' RaceIsDone is never reset. The first race with any blank result line stops all three
            ' loops. That race is set Open, and every race after it keeps the zero value the ReDim
            ' above gave it. This applies to the rest of its heat and to all later heats and
            ' slots.
            For GTF = 1 To LastFinal
                For NH = 1 To CC.OssNumHeats(GTF)
                    For h = 1 To CC.OssNumRaces(GTF)
                        ' A race is Closed only when every line has a non-empty result. A heat
                        ' with zero lines leaves this True, so its races come out Closed.
                        TestToEndHeat = True
                        For f = 1 To CC.OssNumLines(GTF, NH)
                            If CC.OssRRE(GTF, NH, h, f) = "" Then TestToEndHeat = False
                        Next f
                        If TestToEndHeat = True Then
                            CC.OssRS(GTF, NH, h) = RaceStatus.Closed
                        Else
                            CC.OssRS(GTF, NH, h) = RaceStatus.Open
                            RaceIsDone = True
                        End If
                        If RaceIsDone = True Then
                            'once a race is not closed all following must be set to open
                            Exit For
                        End If
                    Next h
                    If RaceIsDone = True Then
                        Exit For
                    End If
                Next NH
                If RaceIsDone = True Then
                    Exit For
                End If
            Next GTF
        End If
        ' 4.3
    End Sub

    ''' <summary>
    ''' Gives every heat its own race count and race list, copied from its slot. Also resets final
    ''' and tie-break settings.
    ''' </summary>
    Private Sub xReadCompFileNewIn44(ByRef CC As CompetitionData)

        ' 4.4 - 11/14/12
        'changed OssRR (Slot) (Heat) from RR(Heat) Only
        'added OssTRRE(Slot) (Heat) (Line)

        ' 4.4
        'Added new array sp_Os_NumRaces    value to be changed back after saving if necessary
        'Added new array sp_Os_AdvancedRacesMode value to be changed back after saving if necessary
        'Added new array sp_OssRRE

        Dim LastFinal As Integer
        Dim GTF As Integer
        Dim RR As Integer       ' race
        Dim NH As Integer
        Dim h As Integer
        Dim Temp1, Temp2, Temp5 As Integer

        LastFinal = CC.LastFinal
        Temp1 = 0
        Temp2 = 0
        Temp5 = 0

        ' num Heats in TS
        If sp_FormIsSaved(5) = True Then
            ' find max num races in any session/semi-final/final
            For GTF = 1 To LastFinal
                If Temp1 < CC.OssNumRaces(GTF) Then Temp1 = CC.OssNumRaces(GTF)
            Next GTF

            ' find max num heats in any session/semi-final/final
            For GTF = 1 To LastFinal
                If Temp2 < CC.OssNumHeats(GTF) Then Temp2 = CC.OssNumHeats(GTF)
            Next GTF

            ' find the max num laned in any heat across all events in the comp
            For GTF = 1 To LastFinal
                For h = 1 To CC.OssNumHeats(GTF)
                    If Temp5 < CC.OssNumLines(GTF, h) Then Temp5 = CC.OssNumLines(GTF, h)
                Next h
            Next GTF
        End If

        If sp_FormIsSaved(2) = True Then
            CC.NumTBRaces = 1
            'Changes needed to handle new feature for each Final Type
            For NH = CC.NumSessions + CC.NumSemiFinals + 1 To CC.NumSessions + CC.NumSemiFinals + CC.NumFinals
                ' Only the final slots are touched. Example: 3 sessions, 1 semi-final and 2 finals
                ' gives slots 5 to 6.
                CC.AfinalOnly(NH, 0) = False
            Next NH
            CC.UseSwapRacesInEvenHeats = 0 'reset to 0
        End If

        If sp_FormIsSaved(5) = True Then
            ' reset num races per heat
            ReDim CC.OsxNumRaces(LastFinal, Temp2)
            For GTF = 1 To CC.LastFinal
                For NH = 1 To CC.OssNumHeats(GTF)
                    CC.OsxNumRaces(GTF, NH) = CC.NumRaces(GTF)
                Next NH
            Next GTF
            ' reset advanced race mode (if true, the 'Edit Heats' portion of 'Next Round Sessions' will look this up)
            ReDim CC.OsxAdvancedRacesMode(LastFinal)
            For GTF = 1 To CC.LastFinal
                CC.OsxAdvancedRacesMode(GTF) = False
            Next GTF
            'Important:  Any final that is stored as a Advance Race Mode final should also be allowed to remain in that mode through conversion
            ' reset the races themselve
            ReDim CC.OsxRaces(LastFinal, Temp2, Temp1)
            For GTF = 1 To CC.LastFinal
                For NH = 1 To CC.OssNumHeats(GTF)
                    For RR = 1 To CC.OsxNumRaces(GTF, NH)
                        CC.OsxRaces(GTF, NH, RR) = CC.Races(GTF, RR)
                    Next RR
                Next NH
            Next GTF
            CC.TotalsOnly = False 'not specifically changing total feature because handicap option requires it, so this is set to false for clarity that setting exists
            CC.LowerFinals = False 'start with lower finals feature of as false for clarity that this setting exists
            ' Sized (slot, max heats, max lines). No values are set, so every entry stays at its
            ' default.
            ReDim CC.OssTRRE(LastFinal, Temp2, Temp5)
        End If
        '4.4

    End Sub

    ''' <summary>
    ''' Transposes pair and team rider, contact and guardian arrays, then sets up referee types,
    ''' heat start times and arenas.
    ''' </summary>
    Private Sub xReadCompFileNewIn45(ByRef CC As CompetitionData)

        ' 4.5
        'Changed Pair Rider Age Gender Pony Phone and Email to accomodate 3 coaches
        'Changed Team Rider Age Gender Pony Phone and Email to accomodate 7 coaches

        ' 4.5.1
        'All guardian information moved to the pair/team arrays if necessary

        Dim LastFinal As Integer
        Dim GTF As Integer
        Dim NP As Integer       ' Number of Participants in a Pair classification
        Dim TN As Integer       ' Number of Participants in a Team classification
        Dim Temp2 As Integer   ' used to determine the max num heats in the final
        Dim PR(,) As String
        Dim PA(,) As String
        Dim PP(,) As String
        Dim PPH(,) As String
        Dim PE(,) As String
        Dim PGN(,) As String
        Dim PGP(,) As String
        Dim PGE(,) As String
        Dim TR(,) As String
        Dim TA(,) As String
        Dim TP(,) As String
        Dim TPH(,) As String
        Dim TE(,) As String
        Dim TGN(,) As String
        Dim TGP(,) As String
        Dim TGE(,) As String
        Dim i As Integer
        Dim l As Integer
        Dim h As Integer


        LastFinal = CC.LastFinal
        Temp2 = 0

        ' Re-dimension the RIDER arrays based on the comp type
        If sp_FormIsSaved(3) = True Then
            Select Case CC.CompType
                Case "Pair"
                    ' Each array is copied to a temporary and written back with its dimensions
                    ' swapped, from (member, entry) to (entry, member). ReDim without Preserve
                    ' clears the array, and Preserve could not change the first dimension.
                    ' Example: the rider at PairRider(2, 5), member 2 of entry 5, ends up at
                    ' PairRider(5, 2). Index 0 of either dimension is not copied and comes back
                    ' Nothing.
                    ReDim PR(0 To 2, CC.NumTPI)
                    For NP = 1 To 2
                        For l = 1 To CC.NumTPI
                            PR(NP, l) = CC.PairRider(NP, l)
                        Next l
                    Next NP
                    ReDim CC.PairRider(CC.NumTPI, 0 To 2)
                    For NP = 1 To 2
                        For l = 1 To CC.NumTPI
                            CC.PairRider(l, NP) = PR(NP, l)
                        Next l
                    Next NP
                    ReDim PA(0 To 2, CC.NumTPI)
                    For NP = 1 To 2
                        For l = 1 To CC.NumTPI
                            PA(NP, l) = CC.PairAge(NP, l)
                        Next l
                    Next NP
                    ReDim CC.PairAge(CC.NumTPI, 0 To 2)
                    For NP = 1 To 2
                        For l = 1 To CC.NumTPI
                            CC.PairAge(l, NP) = PA(NP, l)
                        Next l
                    Next NP
                    ReDim PP(0 To 2, CC.NumTPI)
                    For NP = 1 To 2
                        For l = 1 To CC.NumTPI
                            PP(NP, l) = CC.PairPony(NP, l)
                        Next l
                    Next NP
                    ReDim CC.PairPony(CC.NumTPI, 0 To 2)
                    For NP = 1 To 2
                        For l = 1 To CC.NumTPI
                            CC.PairPony(l, NP) = PP(NP, l)
                        Next l
                    Next NP
                    ReDim PPH(0 To 2, CC.NumTPI)
                    For NP = 1 To 2
                        For l = 1 To CC.NumTPI
                            PPH(NP, l) = CC.PairPhone(NP, l)
                        Next l
                    Next NP
                    ReDim CC.PairPhone(CC.NumTPI, 0 To 2)
                    For NP = 1 To 2
                        For l = 1 To CC.NumTPI
                            CC.PairPhone(l, NP) = PPH(NP, l)
                        Next l
                    Next NP
                    ReDim PE(0 To 2, CC.NumTPI)
                    For NP = 1 To 2
                        For l = 1 To CC.NumTPI
                            PE(NP, l) = CC.PairEmail(NP, l)
                        Next l
                    Next NP
                    ReDim CC.PairEmail(CC.NumTPI, 0 To 2)
                    For NP = 1 To 2
                        For l = 1 To CC.NumTPI
                            CC.PairEmail(l, NP) = PE(NP, l)
                        Next l
                    Next NP
                    ReDim PGN(0 To 2, CC.NumTPI)
                    For NP = 1 To 2
                        For l = 1 To CC.NumTPI
                            PGN(NP, l) = CC.PairGuardianName(NP, l)
                        Next l
                    Next NP
                    ReDim CC.PairGuardianName(CC.NumTPI, 0 To 2)
                    For NP = 1 To 2
                        For l = 1 To CC.NumTPI
                            CC.PairGuardianName(l, NP) = PGN(NP, l)
                        Next l
                    Next NP
                    ReDim PGP(0 To 2, CC.NumTPI)
                    For NP = 1 To 2
                        For l = 1 To CC.NumTPI
                            PGP(NP, l) = CC.PairGuardianPhone(NP, l)
                        Next l
                    Next NP
                    ReDim CC.PairGuardianPhone(CC.NumTPI, 0 To 2)
                    For NP = 1 To 2
                        For l = 1 To CC.NumTPI
                            CC.PairGuardianPhone(l, NP) = PGP(NP, l)
                        Next l
                    Next NP
                    ReDim PGE(0 To 2, CC.NumTPI)
                    For NP = 1 To 2
                        For l = 1 To CC.NumTPI
                            PGE(NP, l) = CC.PairGuardianEmail(NP, l)
                        Next l
                    Next NP
                    ReDim CC.PairGuardianEmail(CC.NumTPI, 0 To 2)
                    For NP = 1 To 2
                        For l = 1 To CC.NumTPI
                            CC.PairGuardianEmail(l, NP) = PGE(NP, l)
                        Next l
                    Next NP

                ' Same transpose as the pair case, with members 1 to 6. Member 0 and entry 0 come
                ' back Nothing.
                Case "Team"
                    ReDim TR(0 To 6, CC.NumTPI)
                    For TN = 1 To 6
                        For l = 1 To CC.NumTPI
                            TR(TN, l) = CC.TeamRider(TN, l)
                        Next l
                    Next TN
                    ReDim CC.TeamRider(CC.NumTPI, 0 To 6)
                    For TN = 1 To 6
                        For l = 1 To CC.NumTPI
                            CC.TeamRider(l, TN) = TR(TN, l)
                        Next l
                    Next TN
                    ReDim TA(0 To 6, CC.NumTPI)
                    For TN = 1 To 6
                        For l = 1 To CC.NumTPI
                            TA(TN, l) = CC.TeamAge(TN, l)
                        Next l
                    Next TN
                    ReDim CC.TeamAge(CC.NumTPI, 0 To 6)
                    For TN = 1 To 6
                        For l = 1 To CC.NumTPI
                            CC.TeamAge(l, TN) = TA(TN, l)
                        Next l
                    Next TN
                    ReDim TP(0 To 6, CC.NumTPI)
                    For TN = 1 To 6
                        For l = 1 To CC.NumTPI
                            TP(TN, l) = CC.TeamPony(TN, l)
                        Next l
                    Next TN
                    ReDim CC.TeamPony(CC.NumTPI, 0 To 6)
                    For TN = 1 To 6
                        For l = 1 To CC.NumTPI
                            CC.TeamPony(l, TN) = TP(TN, l)
                        Next l
                    Next TN
                    ReDim TPH(0 To 6, CC.NumTPI)
                    For TN = 1 To 6
                        For l = 1 To CC.NumTPI
                            TPH(TN, l) = CC.TeamPhone(TN, l)
                        Next l
                    Next TN
                    ReDim CC.TeamPhone(CC.NumTPI, 0 To 6)
                    For TN = 1 To 6
                        For l = 1 To CC.NumTPI
                            CC.TeamPhone(l, TN) = TPH(TN, l)
                        Next l
                    Next TN
                    ReDim TE(0 To 6, CC.NumTPI)
                    For TN = 1 To 6
                        For l = 1 To CC.NumTPI
                            TE(TN, l) = CC.TeamEmail(TN, l)
                        Next l
                    Next TN
                    ReDim CC.TeamEmail(CC.NumTPI, 0 To 6)
                    For TN = 1 To 6
                        For l = 1 To CC.NumTPI
                            CC.TeamEmail(l, TN) = TE(TN, l)
                        Next l
                    Next TN
                    ReDim TGN(0 To 6, CC.NumTPI)
                    For TN = 1 To 6
                        For l = 1 To CC.NumTPI
                            TGN(TN, l) = CC.TeamGuardianName(TN, l)
                        Next l
                    Next TN
                    ReDim CC.TeamGuardianName(CC.NumTPI, 0 To 6)
                    For TN = 1 To 6
                        For l = 1 To CC.NumTPI
                            CC.TeamGuardianName(l, TN) = TGN(TN, l)
                        Next l
                    Next TN
                    ReDim TGP(0 To 6, CC.NumTPI)
                    For TN = 1 To 6
                        For l = 1 To CC.NumTPI
                            TGP(TN, l) = CC.TeamGuardianPhone(TN, l)
                        Next l
                    Next TN
                    ReDim CC.TeamGuardianPhone(CC.NumTPI, 0 To 6)
                    For TN = 1 To 6
                        For l = 1 To CC.NumTPI
                            CC.TeamGuardianPhone(l, TN) = TGP(TN, l)
                        Next l
                    Next TN
                    ReDim TGE(0 To 6, CC.NumTPI)
                    For TN = 1 To 6
                        For l = 1 To CC.NumTPI
                            TGE(TN, l) = CC.TeamGuardianEmail(TN, l)
                        Next l
                    Next TN
                    ReDim CC.TeamGuardianEmail(CC.NumTPI, 0 To 6)
                    For TN = 1 To 6
                        For l = 1 To CC.NumTPI
                            CC.TeamGuardianEmail(l, TN) = TGE(TN, l)
                        Next l
                    Next TN

            End Select
        End If
        'End of Rider change, but remember 0 cell is empty for "Team"

        '4.4.4
        If sp_FormIsSaved(4) = True Then
            ' Index 0 stays Nothing, and 1 to 3 get "-1".
            ReDim CC.AssistantRefereesType(0 To 3)
            ReDim CC.ArenaPartyType(0 To 3)
            For i = 1 To 3
                CC.AssistantRefereesType(i) = "-1"
                CC.ArenaPartyType(i) = "-1"
            Next i
        End If
        '4.4.4

        '4.5.1
        ' Initialize new data elements - and restore to previous config for those that have only a default value

        If sp_FormIsSaved(5) = True Then

            ' setup array for default and individual sta-time on verious pages - one column array of max heat numbers
            ' find max num heats in any session/semi-final/final
            Temp2 = 0
            For GTF = 1 To LastFinal
                If Temp2 < CC.OssNumHeats(GTF) Then Temp2 = CC.OssNumHeats(GTF)
            Next GTF

            ' setup arrays for time elements - first default as 1dim then heatlist as 2dim
            ReDim CC.DefaultStartWeekday(0)
            ReDim CC.DefaultStartTime(0)
            ReDim CC.DefaultArena(0)
            CC.DefaultStartWeekday(0) = ""
            CC.DefaultStartTime(0) = DateTime.Now.AddYears(-100)
            CC.DefaultArena(0) = ""
            ReDim CC.HeatStartWeekday(LastFinal, Temp2)
            ReDim CC.HeatStartTime(LastFinal, Temp2)
            ReDim CC.HeatArena(LastFinal, Temp2)
            ' set blank datatime - using year is safer than setting to NOW
            For GTF = 1 To CC.NumSessions + CC.NumSemiFinals + CC.NumFinals
                For h = 1 To CC.OssNumHeats(GTF)
                    CC.HeatStartWeekday(GTF, h) = ""
                    ' Now is read again for each entry, so two blank times need not be equal.
                    ' Heats beyond a slot's OssNumHeats keep the Date default, 1 January of year
                    ' 1, instead of this marker.
                    CC.HeatStartTime(GTF, h) = DateTime.Now.AddYears(-100)
                    CC.HeatArena(GTF, h) = ""
                Next h
            Next GTF

        End If

        ' setup for Live Streaming
        If sp_FormIsSaved(5) = True Then
            CC.AssistLiveStream = False
        End If
        '4.5.1

    End Sub

    ''' <summary>
    ''' Sizes the TB1 group arrays and the nationality array for the comp type.
    ''' </summary>
    Private Sub xReadCompFileNewIn451(ByRef CC As CompetitionData)

        '4.5.1
        'Added new array sp_TBGroupDescription
        Dim h As Integer

        If sp_FormIsSaved(5) = True Then
            ' one dim, so use individual variable as index
            Dim tMaxHeats As Integer
            tMaxHeats = 0

            ' find the max num of heats or groups before starting to load data, to set the index size for arrays used in the form
            If tMaxHeats < CC.TB1_NumGroups Then tMaxHeats = CC.TB1_NumGroups
            If tMaxHeats < CC.TB2_NumGroups Then tMaxHeats = CC.TB2_NumGroups

            ' Preserve keeps index 0, and entries 1 to tMaxHeats are then blanked. Example: TB1
            ' with 4 groups and TB2 with 6 gives tMaxHeats 6, arrays 0 to 6.
            ReDim Preserve CC.TB1_GroupDescription(tMaxHeats)
            ReDim Preserve CC.TB1_StartLowestFinal(tMaxHeats)
            ReDim Preserve CC.TB1_Processed(tMaxHeats)
            For h = 1 To tMaxHeats
                CC.TB1_GroupDescription(h) = ""
                CC.TB1_StartLowestFinal(h) = ""
                CC.TB1_Processed(h) = False
            Next h
        End If

        ' setup nationality arrays based on the comp type
        If sp_FormIsSaved(3) = True Then
            Select Case CC.CompType
                Case "Ind"
                    ' Ind and Team get one dimension per entry. Pair uses (entry, member) to match
                    ' the transposed pair arrays.
                    ReDim CC.IndNationality(0 To CC.NumTPI)
                Case "Pair"
                    ReDim CC.PairNationality(0 To CC.NumTPI, 0 To 2)
                Case "Team"
                    ReDim CC.TeamNationality(0 To CC.NumTPI)
            End Select
        End If

        ' Both logos are cleared on every upgrade, regardless of the saved flags.
        CC.UpperLeftLogo = Nothing
        CC.UpperRightLogo = Nothing
        '4.5.1

    End Sub

    ''' <summary>
    ''' Sizes and clears DrawFlag as (slot, heat, line).
    ''' </summary>
    Private Sub AdditionalConfiguration_451_to_460(ByRef CC As CompetitionData)
        ' 4.5.10    5/15/14
        ' Add Draw Flag Array used in Holding off on Draw (DOD)
        Dim LastFinal As Integer
        Dim MaxNumHeats As Integer
        Dim MaxNumLines As Integer

        If sp_FormIsSaved(5) = True Then
            ' The slot count is recomputed from the session, semi-final and final counts, not
            ' taken from CC.LastFinal.
            LastFinal = CC.NumSessions + CC.NumSemiFinals + CC.NumFinals
            MaxNumHeats = 0
            MaxNumLines = 0

            'Calculate the max number of heats and lines over all the slots
            '4.5.1.2
            For GTF As Integer = 1 To LastFinal
                If MaxNumHeats < CC.OssNumHeats(GTF) Then MaxNumHeats = CC.OssNumHeats(GTF)
                For h As Integer = 1 To CC.OssNumHeats(GTF)
                    If MaxNumLines < CC.OssNumLines(GTF, h) Then MaxNumLines = CC.OssNumLines(GTF, h)
                Next h
            Next GTF

            ' Enlarge the DrawFlag array to the max size
            ReDim CC.DrawFlag(LastFinal, MaxNumHeats, MaxNumLines)
            ' Clear Array - shouldn't need this since this is the first version
            '4.5.1.2
            For SS As Integer = 1 To CC.NumSessions + CC.NumSemiFinals + CC.NumFinals
                For h As Integer = 1 To CC.OssNumHeats(SS)
                    For l As Integer = 1 To CC.OssNumLines(SS, h)
                        CC.DrawFlag(SS, h, l) = ""
                    Next l
                Next h
            Next SS
        End If
        ' 4.5.10    End

    End Sub
#End Region

#Region "WRITING to COMP FILE"

    Public Sub WriteCompFile(ByVal FileName As String)

        ' Plain concatenation, so spCompFolder must end with a path separator.
        Comp.SaveComp460x(spCompFolder & FileName)

    End Sub
#End Region

#Region "READING to and WRITING from LUC File"

    Public Sub ReadyLastUsedComps()
        '460x
        Dim FileInStream As StreamReader
        Dim FileReadversion As Integer
        Dim LUCFileName As String
        Dim FileIsOpen As Boolean

        LUCFileName = "LUCs.dat"
        FileIsOpen = False
        Try
            ' A missing or unreadable file leaves FileIsOpen False. LUCs is then unchanged and no
            ' message is shown.
            FileInStream = File.OpenText(spSystemFolder & LUCFileName)
            FileIsOpen = True
        Catch ex As Exception
            FileIsOpen = False
        End Try

        If FileIsOpen = True Then

            Try
                ' Read Version:
                FileReadversion = CInt(FileInStream.ReadLine)
                If FileReadversion >= 30 Then
                    ReadyLastUsedCompsFile30(FileInStream)
                Else
                    MsgBox("Invalid version read from file! (Last Used Competition File)")
                End If
            Catch ex As Exception
                MsgBox("There were errors reading data from the Last Used Competition File.")
            End Try

            ' Close has its own Try, so it runs even after a read error.
            Try
                FileInStream.Close()
            Catch ex As Exception
                MsgBox("Not able to close the Last Used Competition File.")
            End Try

        End If

    End Sub

    Public Sub ReadyLastUsedCompsFile30(ByVal FileStream As StreamReader)
        '460x
        Dim LastLUC, LUCNum As Integer

        ' After the version line comes a count, then four lines per competition, in the order
        ' WriteLastUsedCompFile writes them. Index 0 of LUCs is unused. ReadLine returns Nothing
        ' at end of stream, so a short file gives Nothing fields, not an error.
        LastLUC = CInt(FileStream.ReadLine)
        ReDim LUCs(LastLUC)
        For LUCNum = 1 To LastLUC
            LUCs(LUCNum).CompID = FileStream.ReadLine
            LUCs(LUCNum).CompName = FileStream.ReadLine
            LUCs(LUCNum).CompPlace = FileStream.ReadLine
            LUCs(LUCNum).CompDate = FileStream.ReadLine
        Next
    End Sub

    Public Sub WriteLastUsedCompFile()
        '460x
        Dim LastLUC, LUCNum As Integer
        Dim FileOutStream As StreamWriter
        Dim FileIsOpen As Boolean

        FileIsOpen = False
        Try
            ' CreateText replaces any existing list before a single entry is written.
            FileOutStream = File.CreateText(spSystemFolder & "LUCs.dat")
            FileIsOpen = True
        Catch ex As Exception
            MsgBox("Not able to Create LUC File!")
            FileIsOpen = False
        End Try

        If FileIsOpen = True Then

            ' calculate the 'number of competitions' stored in the LUC array- subtract 0 - 1
            LastLUC = LUCs.Length - 1

            ' Write Version:
            Try
                ' The reader parses this line with CInt and accepts only values of at least 30.
                FileOutStream.WriteLine(sp_thisGP_VersionRelease)
                FileOutStream.WriteLine(LastLUC)
                For LUCNum = 1 To LastLUC
                    FileOutStream.WriteLine(LUCs(LUCNum).CompID)
                    FileOutStream.WriteLine(LUCs(LUCNum).CompName)
                    FileOutStream.WriteLine(LUCs(LUCNum).CompPlace)
                    FileOutStream.WriteLine(LUCs(LUCNum).CompDate)
                Next
            Catch ex As Exception
                MsgBox("There were errors writing data to the LUC File.")
            End Try

            Try
                ' Close has its own Try, so it is attempted even after a write error.
                FileOutStream.Close()
            Catch ex As Exception
                MsgBox("Not able to close the LUC File.")
            End Try

        End If
    End Sub
#End Region
End Module
