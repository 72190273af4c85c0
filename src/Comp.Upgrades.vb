' Migrates a competition held in the older structure (CC(1) plus the sp_ flag arrays) into the
' shared state of Comp, then applies version-dependent fix-ups. ConvertToNewClass clears all state
' and then works through the five old forms in order. Each form's data is copied only when its
' saved flag was set. Participants are re-created as units with fresh IDs, and the later draw and
' tie-break sections turn stored names into those IDs. AdditionalPostConfiguration then uses
' versionRead to reset panel settings for files below 460. Below 470 it also moves form flags to
' the new slot numbering and rebuilds heat, line, draw and label data from the run-competition
' arrays.
Partial Public NotInheritable Class Comp

#Region " Fields "

#End Region

#Region " Methods "

    ''' <summary>
    ''' Expects CC(1) and the sp_ flag arrays to already hold the old-format competition; they are
    ''' only read here, never written. Section order matters. Unit IDs are created in the form 3
    ''' section, and the form 4 and form 5 sections look them up by name, so moving form 3 later
    ''' would break those lookups.
    ''' </summary>
    Public Shared Sub ConvertToNewClass(versionRead As Integer)

        ' Starts from blank state, so every field of a form whose old copy was not saved keeps the
        ' value set by the clear routines.
        ClearComp460x()

        '-----------------------------------------------------------------------
        ' 1st Form - Competition Information
        '-----------------------------------------------------------------------

        FormIsSaved(1) = sp_FormIsSaved(1)
        ' The mandatory-data flag and fields of a form are copied only when that old form was
        ' saved; the same pattern repeats for forms 2 to 5.
        If FormIsSaved(1) Then

            FormHasMandentoryData(1, 1) = sp_FormHasMandentoryData(1, 1)

            ID = CC(1).CompID
            Name = CC(1).CompName
            Location = CC(1).CompPlace
            Duration = CC(1).CompDate
            OneDayComp = CC(1).OneDayComp
            StartDate = CC(1).CompStartDate
            EndDate = CC(1).CompEndDate
            [Type] = CC(1).CompType
            NumSessions = CC(1).NumSessions
            NumSemiFinals = CC(1).NumSemiFinals
            NumFinals = CC(1).NumFinals
            UseMultiLguPrints = CC(1).UseMultiLguPrints
            UpperLeftLogo = CC(1).UpperLeftLogo
            UpperRightLogo = CC(1).UpperRightLogo

        End If

        '-----------------------------------------------------------------------
        ' 2nd Form - Race Information
        '-----------------------------------------------------------------------

        FormIsSaved(2) = sp_FormIsSaved(2)
        If FormIsSaved(2) Then

            FormHasMandentoryData(1, 2) = sp_FormHasMandentoryData(1, 2)

            SpecifyRacesIndividualy = CC(1).SpecifyRacesIndividualy
            MaxNumRaces = CC(1).MaxNumRaces
            RaceType = CC(1).RaceType

            ' LastFinal() serves as the highest session index for every per-session loop in this
            ' method.
            For se = 1 To LastFinal()
                NumRaces(se) = CC(1).NumRaces(se)
            Next

            ' The race-name and A-final loops are bounded by the NumRaces values copied just
            ' above, so that copy has to come first.
            For se = 1 To LastFinal()
                For rc = 1 To NumRaces(se)
                    RaceName(se, rc) = CC(1).Races(se, rc)
                Next
            Next

            For se = 1 To LastFinal()
                For rc = 1 To NumRaces(se)
                    AfinalOnly(se, rc) = CC(1).AfinalOnly(se, rc)
                Next
            Next

            NumTBRaces = CC(1).NumTBRaces

            ' Bounded by NumTBRaces set on the previous step; a count of zero copies no tie-break
            ' races.
            For rc = 1 To NumTBRaces
                TB_Race(rc) = CC(1).TB_Race(rc)
            Next

            UseSwapRacesInEvenHeats = CC(1).UseSwapRacesInEvenHeats

            For SE = 1 To LastFinal()
                SwapRacesInThisSession(SE) = CC(1).SwapRacesInThisSession(SE)
            Next

        End If

        '-----------------------------------------------------------------------
        ' 3rd Form - Unit Information
        '-----------------------------------------------------------------------

        FormIsSaved(3) = sp_FormIsSaved(3)
        If FormIsSaved(3) Then

            FormHasMandentoryData(1, 3) = sp_FormHasMandentoryData(1, 3)

            UseNationalFlags = CC(1).UseNationalFlags

            Dim U As String = Nothing

            ' Creates one unit per old participant entry. For example, NumTPI = 3 gives three
            ' passes, and each new ID is registered with AddNewUniqueUnitID before the next one is
            ' requested.
            For TPI_Num = 1 To CC(1).NumTPI
                U = NextFreeUnitID()
                AddNewUniqueUnitID(U)
                ' [Type] comes from the form 1 section. For a type other than Ind, Pair or Team,
                ' the unit ID is still allocated but no data is copied into it.
                Select Case [Type]
                    ' Individuals get no separate rider name: the unit name carries the rider, and
                    ' all personal details go to rider slot 1.
                    Case "Ind"
                        UnitName(U) = CC(1).IndRider(TPI_Num)
                        RidingColor(U) = CC(1).IndColour(TPI_Num)
                        RiderAge(U, 1) = CC(1).IndAge(TPI_Num)
                        PonyName(U, 1) = CC(1).IndPony(TPI_Num)
                        RiderPhone(U, 1) = CC(1).IndPhone(TPI_Num)
                        RiderEmail(U, 1) = CC(1).IndEmail(TPI_Num)
                        GuardianName(U, 1) = CC(1).IndGuardianName(TPI_Num)
                        GuardianPhone(U, 1) = CC(1).IndGuardianPhone(TPI_Num)
                        GuardianEmail(U, 1) = CC(1).IndGuardianEmail(TPI_Num)
                        AddInfo(U) = CC(1).IndAddInfo(TPI_Num)
                    Case "Pair"
                        UnitName(U) = CC(1).PairName(TPI_Num)
                        RidingColor(U) = CC(1).PairColour(TPI_Num)
                        ' Pairs map one to one: old rider slots 1 and 2 become rider slots 1 and 2
                        ' of the unit.
                        For n = 1 To 2
                            RiderName(U, n) = CC(1).PairRider(TPI_Num, n)
                            RiderAge(U, n) = CC(1).PairAge(TPI_Num, n)
                            PonyName(U, n) = CC(1).PairPony(TPI_Num, n)
                            RiderPhone(U, n) = CC(1).PairPhone(TPI_Num, n)
                            RiderEmail(U, n) = CC(1).PairEmail(TPI_Num, n)
                            GuardianName(U, n) = CC(1).PairGuardianName(TPI_Num, n)
                            GuardianPhone(U, n) = CC(1).PairGuardianPhone(TPI_Num, n)
                            GuardianEmail(U, n) = CC(1).PairGuardianEmail(TPI_Num, n)
                        Next
                        AddInfo(U) = CC(1).PairAddInfo(TPI_Num)
                    Case "Team"
                        UnitName(U) = CC(1).TeamName(TPI_Num)
                        RidingColor(U) = CC(1).TeamColour(TPI_Num)
                        ' Old team arrays use slot 1 for the trainer and slots 2 to 6 for riders.
                        ' The riders shift down by one, so old slot 3 becomes rider 2 and old slot
                        ' 6 becomes rider 5.
                        TrainerName(U) = CC(1).TeamRider(TPI_Num, 1)
                        TrainerAge(U) = CC(1).TeamAge(TPI_Num, 1)
                        TrainerPhone(U) = CC(1).TeamPhone(TPI_Num, 1)
                        TrainerEmail(U) = CC(1).TeamEmail(TPI_Num, 1)
                        For n = 2 To 6
                            RiderName(U, n - 1) = CC(1).TeamRider(TPI_Num, n)
                            RiderAge(U, n - 1) = CC(1).TeamAge(TPI_Num, n)
                            PonyName(U, n - 1) = CC(1).TeamPony(TPI_Num, n)
                            RiderPhone(U, n - 1) = CC(1).TeamPhone(TPI_Num, n)
                            RiderEmail(U, n - 1) = CC(1).TeamEmail(TPI_Num, n)
                            GuardianName(U, n - 1) = CC(1).TeamGuardianName(TPI_Num, n)
                            GuardianPhone(U, n - 1) = CC(1).TeamGuardianPhone(TPI_Num, n)
                            GuardianEmail(U, n - 1) = CC(1).TeamGuardianEmail(TPI_Num, n)
                        Next
                        AddInfo(U) = CC(1).TeamAddInfo(TPI_Num)
                End Select
            Next

        End If

        '-----------------------------------------------------------------------
        ' 4th Form - Draw List
        '-----------------------------------------------------------------------

        FormIsSaved(4) = sp_FormIsSaved(4)
        If FormIsSaved(4) Then

            FormHasMandentoryData(1, 4) = sp_FormHasMandentoryData(1, 4)

            For SE = 1 To LastFinal()
                NumHeats(SE) = CC(1).NumHeats(SE)
                For hn = 1 To NumHeats(SE)
                    NumLines(SE, hn) = CC(1).NumLines(SE, hn)
                Next
            Next

            ' DrawMode is copied before the line loop because each line tests it to decide whether
            ' a draw number exists.
            DrawMode = CC(1).DrawMode
            IMGADrawPartsDone = CC(1).IMGADrawPartsDone

            For SE = 1 To LastFinal()
                For hn = 1 To NumHeats(SE)
                    For ln = 1 To NumLines(SE, hn)
                        ' Draw numbers are kept only in IMGADraw mode, converted with CInt; in
                        ' other modes DrawNumber keeps its cleared value.
                        If DrawMode = "IMGADraw" Then DrawNumber(SE, hn, ln) = CInt(CC(1).DrawNumber(SE, hn, ln))
                        ' Old draws store unit names. UnitIdFromUnitName maps each name to an ID
                        ' created in the form 3 section, which is why units must exist before this
                        ' runs.
                        Draw(SE, hn, ln) = UnitIdFromUnitName(CC(1).DrawName(SE, hn, ln))
                    Next
                Next
            Next

            ' A fixed set of three party-type entries is copied for both the arena party and the
            ' assistant referees.
            For pt = 1 To 3
                ArenaPartyType(pt) = CC(1).ArenaPartyType(pt)
                AssistantRefereesType(pt) = CC(1).AssistantRefereesType(pt)
            Next

        End If

        '-----------------------------------------------------------------------
        ' 5th Form - Run Competition
        '-----------------------------------------------------------------------

        FormIsSaved(5) = sp_FormIsSaved(5)
        If FormIsSaved(5) Then

            FormHasMandentoryData(1, 5) = sp_FormHasMandentoryData(1, 5)

            OssStatus = CC(1).OssStatus
            Dim NumOldStyleRaces As Integer


            For SE = 1 To LastFinal()
                OssNumHeats(SE) = CC(1).OssNumHeats(SE)
                ' Readers of 4.4 and later keep race counts per heat only and leave this array unset.
                If CC(1).OssNumRaces IsNot Nothing Then OssNumRaces(SE) = CC(1).OssNumRaces(SE)
                OsxAdvancedRacesMode(SE) = CC(1).OsxAdvancedRacesMode(SE)
            Next

            ' The per-heat race and line counts copied here bound the race, line and result loops
            ' that follow, so this loop must run before them.
            For SE = 1 To LastFinal()
                For hn = 1 To OssNumHeats(SE)
                    OsxNumRaces(SE, hn) = CC(1).OsxNumRaces(SE, hn)
                    OssNumLines(SE, hn) = CC(1).OssNumLines(SE, hn)
                    OssHS(SE, hn) = CC(1).OssHS(SE, hn)
                    OssUsePP(SE, hn) = CC(1).OssUsePP(SE, hn)
                Next
            Next

            ' This session-level race list is bounded by OssNumRaces, which is filled from the old
            ' object only when that array exists.
            For SE = 1 To LastFinal()
                For rc = 1 To OssNumRaces(SE)
                    OssRaces(SE, rc) = CC(1).OssRaces(SE, rc)
                Next
            Next

            For SE = 1 To LastFinal()
                For hn = 1 To OssNumHeats(SE)
                    For rc = 1 To OsxNumRaces(SE, hn)
                        OsxRaces(SE, hn, rc) = CC(1).OsxRaces(SE, hn, rc)
                        OssRS(SE, hn, rc) = CC(1).OssRS(SE, hn, rc)
                    Next
                Next
            Next

            For SE = 1 To LastFinal()
                For hn = 1 To OssNumHeats(SE)
                    For ln = 1 To OssNumLines(SE, hn)
                        ' Result lines store unit IDs, looked up by name just as the form 4 draw
                        ' is.
                        OssDraw(SE, hn, ln) = UnitIdFromUnitName(CC(1).OssDraw(SE, hn, ln))
                        OssPP(SE, hn, ln, True) = CC(1).OssPP(SE, hn, ln)
                        ' If reading OssTRRE throws on old data, that line gets an empty string
                        ' instead of stopping the conversion.
                        Try
                            OssTRRE(SE, hn, ln) = CC(1).OssTRRE(SE, hn, ln)
                        Catch ex As Exception
                            OssTRRE(SE, hn, ln) = ""
                        End Try
                        OssTotal(SE, hn, ln, True) = CC(1).OssTotal(SE, hn, ln)
                        OssCF(SE, hn, ln, True) = CC(1).OssCF(SE, hn, ln)
                        OssGT(SE, hn, ln, True) = CC(1).OssGT(SE, hn, ln)
                        OssPos(SE, hn, ln, True) = CC(1).OssPos(SE, hn, ln)
                    Next
                Next
            Next

            ' Per-race results for each line. For example, 2 heats with 3 races and 4 lines each
            ' copy 24 OssRRE/OssRRS pairs for that session.
            For SE = 1 To LastFinal()
                For hn = 1 To OssNumHeats(SE)
                    For rc = 1 To OsxNumRaces(SE, hn)
                        For ln = 1 To OssNumLines(SE, hn)
                            OssRRE(SE, hn, rc, ln, True) = CC(1).OssRRE(SE, hn, rc, ln)
                            OssRRS(SE, hn, rc, ln, True) = CC(1).OssRRS(SE, hn, rc, ln)
                        Next
                    Next
                Next
            Next

            For TPI_Num = 1 To TotNumTPIs()
                OssTPIName(TPI_Num) = CC(1).OssTPIName(TPI_Num)
                For rn = 1 To NumRidersInUnit()
                Next
            Next

            ' Tie-break 1 and tie-break 2 are converted the same way: group counts and group data
            ' first, then per-group positions with names turned into unit IDs.
            TB1_Exists = CC(1).TB1_Exists
            TB1_Status = CC(1).TB1_Status
            TB1_NumGroups = CC(1).TB1_NumGroups

            For TB_NumGroup = 1 To TB1_NumGroups
                TB1_NumTPIinGroups(TB_NumGroup) = CC(1).TB1_NumTPIinGroups(TB_NumGroup)
                TB1_GroupDescription(TB_NumGroup) = CC(1).TB1_GroupDescription(TB_NumGroup)
                TB1_StartLowestFinal(TB_NumGroup) = CC(1).TB1_StartLowestFinal(TB_NumGroup)
                TB1_Processed(TB_NumGroup) = CC(1).TB1_Processed(TB_NumGroup)
            Next

            ' The inner bound comes from TB1_NumTPIinGroups, which the previous loop set for each
            ' group.
            For TB_NumGroup = 1 To TB1_NumGroups
                For TB_TPI_Num = 1 To TB1_NumTPIinGroups(TB_NumGroup)
                    TB1_Pos(TB_NumGroup, TB_TPI_Num) = CC(1).TB1_Pos(TB_NumGroup, TB_TPI_Num)
                    TB1_UnitID(TB_NumGroup, TB_TPI_Num) = UnitIdFromUnitName(CC(1).TB1_Name(TB_NumGroup, TB_TPI_Num))
                Next
            Next

            TB2_Exists = CC(1).TB2_Exists
            TB2_Status = CC(1).TB2_Status
            TB2_NumGroups = CC(1).TB2_NumGroups

            For TB_NumGroup = 1 To TB2_NumGroups
                TB2_NumTPIinGroups(TB_NumGroup) = CC(1).TB2_NumTPIinGroups(TB_NumGroup)
                TB2_GroupDescription(TB_NumGroup) = CC(1).TB2_GroupDescription(TB_NumGroup)
                TB2_StartLowestFinal(TB_NumGroup) = CC(1).TB2_StartLowestFinal(TB_NumGroup)
                TB2_Processed(TB_NumGroup) = CC(1).TB2_Processed(TB_NumGroup)
            Next

            For TB_NumGroup = 1 To TB2_NumGroups
                For TB_TPI_Num = 1 To TB2_NumTPIinGroups(TB_NumGroup)
                    TB2_Pos(TB_NumGroup, TB_TPI_Num) = CC(1).TB2_Pos(TB_NumGroup, TB_TPI_Num)
                    TB2_UnitID(TB_NumGroup, TB_TPI_Num) = UnitIdFromUnitName(CC(1).TB2_Name(TB_NumGroup, TB_TPI_Num))
                Next
            Next

            ' Only the heats of the session at index LastFinal() are scanned here, and TBeF values
            ' are keyed by heat number alone.
            For hn = 1 To OssNumHeats(LastFinal())
                TBeF(hn) = CC(1).TBeF(hn)
                For ln = 1 To OssNumLines(LastFinal(), hn)
                    ' Exceptions from TBeFPos and TBeFGroup are swallowed, so a failed read leaves
                    ' the cleared value for that line.
                    Try
                        TBeFPos(hn, ln) = CC(1).TBeFPos(hn, ln)
                    Catch ex As Exception

                    End Try
                    Try
                        TBeFGroup(hn, ln) = CC(1).TBeFGroup(hn, ln)
                    Catch ex As Exception

                    End Try
                Next
            Next

            SesPreResCreated = CC(1).SesPreResCreated

            OSSTestMode = CC(1).OSSTestMode
            OSSAutoUploadMode = CC(1).OSSAutoUploadMode
            AssistLiveStream = CC(1).AssistLiveStream
            SFPopMethod = CC(1).SFPopMethod
            OSSCountBack = CC(1).OSSCountBack
            CFtoFinals = CC(1).CFtoFinals
            PosMode = CC(1).PosMode
            TotalsOnly = CC(1).TotalsOnly
            LowerFinals = CC(1).LowerFinals
            NumUpperFinals = CC(1).NumUpperFinals
            NumLowerFinals = CC(1).NumLowerFinals
            B_FinalNum = CC(1).B_FinalNum

            NumOldStyleRaces = 0
            For SE = 1 To LastFinal()
                For hn = 1 To OssNumHeats(SE)
                    If NumOldStyleRaces < OssNumLines(SE, hn) Then NumOldStyleRaces = OssNumLines(SE, hn)
                Next
            Next

            OSSTPIIDType = CC(1).OSSTPIIDType
            ' Hat colour and custom ID settings run from 1 to MaxNumLines(), not over the per-heat
            ' line counts.
            For L = 1 To MaxNumLines()
                OSSTPIHatColName(L) = CC(1).OSSTPIHatColName(L)
                OSSTPIHatColShortCode(L) = CC(1).OSSTPIHatColShortCode(L)
                OSSTPIHatColor(L) = CC(1).OSSTPIHatColor(L)
                OSSTPICustomID(L) = CC(1).OSSTPICustomID(L)
            Next

            ' Only element 0 of each old default array is used, as the single competition-wide
            ' default.
            DefaultStartWeekday = CC(1).DefaultStartWeekday(0)
            DefaultStartTime = CC(1).DefaultStartTime(0)
            DefaultArena = CC(1).DefaultArena(0)

            ' Per-heat start weekday, time and arena follow the run-competition heat counts copied
            ' above.
            For SE = 1 To LastFinal()
                For hn = 1 To OssNumHeats(SE)
                    HeatStartWeekday(SE, hn) = CC(1).HeatStartWeekday(SE, hn)
                    HeatStartTime(SE, hn) = CC(1).HeatStartTime(SE, hn)
                    HeatArena(SE, hn) = CC(1).HeatArena(SE, hn)
                Next
            Next
            NumRaceNameOverrides = CC(1).NumRaceNameOverrides
            For rc = 1 To NumRaceNameOverrides
            Next

        End If

        ' Fix-ups run last because they read both the saved flags and the run-competition arrays
        ' filled above.
        Call AdditionalPostConfiguration(versionRead)

    End Sub

    ''' <summary>
    ''' The version blocks are cumulative by threshold: versionRead 452 runs both blocks, 465 runs
    ''' only the second, and 470 or later runs neither.
    ''' </summary>
    Public Shared Sub AdditionalPostConfiguration(ByVal versionRead As Integer)

        If versionRead < 460 Then

            '*************************************************
            ' Reset Layout3 and F3 Panels
            '*************************************************

            Layout3 = LayoutForm3.Default

            ' The trainer panel is switched on only for Team competitions, matching the team units
            ' whose trainer fields are filled during conversion.
            If [Type] = "Team" Then
                UseF3TrainerPanel = True
            Else
                UseF3TrainerPanel = False
            End If
            UseF3ParentPanel = True
            UseGroom = False
            UseArenaParty = False
            UseAssRef = False
            UseAddInfo = True
            UseNationalFlags = False

        End If 'versionRead < 460

        ' Below 470 the form slots are renumbered, and the heat, line, draw and label data are
        ' rebuilt from the run-competition arrays.
        If versionRead < 470 Then

            ' Move Sessions Race info forms up 1

            FormHasMandentoryData(1, 5) = FormIsSaved(5)

            ' Old forms 6 to 8 move to 11 to 13 before slot 6 is overwritten further down.
            ' Reversing that order would carry form 5's flags into slot 11.
            FormIsSaved(11) = FormIsSaved(6)
            FormHasMandentoryData(1, 11) = _
                FormHasMandentoryData(1, 6)

            FormIsSaved(12) = FormIsSaved(7)
            FormHasMandentoryData(1, 12) = _
                FormHasMandentoryData(1, 7)

            FormIsSaved(13) = FormIsSaved(8)
            FormHasMandentoryData(1, 13) = _
                FormHasMandentoryData(1, 8)


            ' Add NumHeats & NumLines Dictionaries
            FormIsSaved(14) = FormIsSaved(5)
            ' Form 14 and the new form 6 both take form 5's state. For example, a saved
            ' run-competition form yields saved forms 5, 6 and 14.
            FormHasMandentoryData(1, 14) = FormHasMandentoryData(1, 5)

            ' Move no lmitation Range's and Races up 1
            FormIsSaved(6) = FormIsSaved(5)
            FormHasMandentoryData(1, 6) = FormHasMandentoryData(1, 5)

            ' Forms 7 to 10 start unsaved, with no mandatory data.
            FormIsSaved(7) = False
            FormHasMandentoryData(1, 7) = False

            FormIsSaved(8) = False
            FormHasMandentoryData(1, 8) = False

            FormIsSaved(9) = False
            FormHasMandentoryData(1, 9) = False

            FormIsSaved(10) = False
            FormHasMandentoryData(1, 10) = False

            ' Heat and line counts are rebuilt from the run-competition arrays after ClearDict is
            ' called on both, replacing what the form 4 section loaded.
            If FormIsSaved(5) Then

                ClearDict("NumHeats")
                ClearDict("NumLines")

                For SE = 1 To TotNumSessions()
                    NumHeats(SE) = OssNumHeats(SE)
                    For HN = 1 To OssNumHeats(SE)
                        NumLines(SE, HN) = OssNumLines(SE, HN)
                    Next
                Next

            End If

            ' FormIsSaved(6) now mirrors the old form 5 flag, so the draw is rebuilt from OssDraw,
            ' which already holds unit IDs.
            If FormIsSaved(6) Then

                ClearDict("Draw")

                For SE = 1 To TotNumSessions()
                    For HN = 1 To OssNumHeats(SE)
                        For LN = 1 To OssNumLines(SE, HN)
                            Draw(SE, HN, LN) = _
                                OssDraw(SE, HN, LN)
                        Next
                    Next
                Next


            End If

            ' Reads the NumHeats values just rebuilt above, so this block must follow that one.
            If FormIsSaved(14) Then


                ' For example, 3 sessions, 2 semi-finals and 1 final give 6 sessions for form 14.
                TotNumSessionsF14 = _numSessions + _numSemiFinals + _numFinals

                For SE = 1 To TotNumSessionsF14
                    NumHeatsF14(SE) = NumHeats(SE)
                Next

                ' Session and heat labels are built from the copied heat counts, so each session
                ' gets one label per heat.
                For SE = 1 To TotNumSessionsF14
                    SessionLabelF14(SE) = SessionDesc(SE, False, False)
                    For HN = 1 To NumHeatsF14(SE)
                        HeatLabelF14(SE, HN) = _
                            HeatDesc(SE, HN, NumHeatsF14(SE), True, False, False, False)
                    Next
                Next

            End If

            ' Update Layout3 incase bugs
            ResetF3Layout(Layout3)

        End If

    End Sub

    ''' <summary>
    ''' Resets both form-flag collections, then calls the clear routines for forms 1 to 6 and 11 to
    ''' 14. This gives ConvertToNewClass a blank state to fill.
    ''' </summary>
    Public Shared Sub ClearComp460x()
        _formIsSaved.Clear()
        _formHasMandentoryData.Clear()

        Call ClearComp460_Form1()
        Call ClearComp460_Form2()
        Call ClearComp460_Form3()
        Call ClearComp460_Form4()
        Call ClearComp460_Form5()
        Call ClearComp460_Form6()
        Call ClearComp460_Form11()
        Call ClearComp460_Form12()
        Call ClearComp460_Form13()
        Call ClearComp460_Form14()

    End Sub

    ''' <summary>
    ''' Shows a message, then End stops the whole application immediately, so nothing after a call
    ''' to this method runs.
    ''' </summary>
    Public Shared Sub AdditionalConfiguration_460()

        MsgBox("Do Not Use!")
        End

    End Sub

    ''' <summary>
    ''' Same behaviour as AdditionalConfiguration_460: a message, then the program ends.
    ''' </summary>
    Public Shared Sub AdditionalConfiguration_461()

        MsgBox("Do Not Use!")
        End

    End Sub

    ''' <summary>
    ''' Same behaviour as AdditionalConfiguration_460: a message, then the program ends.
    ''' </summary>
    Public Shared Sub AdditionalConfiguration_470()

        MsgBox("Do Not Use!")
        End

    End Sub

#End Region

End Class
