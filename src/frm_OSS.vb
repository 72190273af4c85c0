' Online score sheets form that sets up or restores the scoring state held in Comp, then picks
' which heat or tie-break to show. On a first load (Comp.FormIsSaved(6) is False), Load rebuilds
' the per-session, per-heat and per-race state from the competition setup: race counts, heat and
' race statuses, race order with swaps and A-final removal, and cleared result dictionaries. On
' later loads it keeps that saved state and restores the tie-break arrays and option checkboxes
' from Comp. Load also computes the race and line maxima that size the execute-code arrays and
' suspends redraw of the MDI client. Shown then builds the session buttons and the data panel,
' loads a heat, turns redraw back on and runs the end-of-sessions tie-break check. FirstTimeLoad
' and LoadInProgres are set in Load and cleared at the end of Shown, so Load must run first.
Partial Public Class frm_OSS
    Inherits Form

    Dim UseNewVersion3PrintFormat As Boolean

    ''' <summary>
    ''' Sum of regular sessions, semi-finals and finals; it is the upper bound for the session loops
    ''' in Load. For example, 3 sessions, 1 semi-final and 1 final give 5.
    ''' </summary>
    Dim MaxUsedSessions As Integer 'set in Load()
    ''' <summary>
    ''' Largest NumHeats over every session; a value of 1 on first load sets Comp.CFtoFinals to
    ''' True.
    ''' </summary>
    Dim MaxUsedHeats As Integer 'set in Load()
    ''' <summary>
    ''' Largest OsxNumRaces over every session and heat. It is taken before the A-final removal
    ''' shortens some heats, so it stays an upper bound for every heat's race count.
    ''' </summary>
    Dim MaxUsedRaces As Integer 'set in Load()
    Dim MaxUsedLines As Integer 'set in Load()

    ''' <summary>
    ''' Copy of MaxUsedRaces; it is the upper index of btn_CloseRace_ExecuteCode and the first
    ''' dimension of tbox_RRE_ExecuteCode.
    ''' </summary>
    Dim PreparedOSSRaces As Integer

    ''' <summary>
    ''' Copy of MaxUsedLines; it is the upper index of tbox_PP_ExecuteCode and tbox_TRRE_ExecuteCode
    ''' and the second dimension of tbox_RRE_ExecuteCode.
    ''' </summary>
    Dim PreparedOSSLines As Integer

    Dim TotNumSessions As Integer ' all including SF and Fin
    ''' <summary>
    ''' Load checks only the regular sessions for this, so semi-finals and finals with several heats
    ''' do not clear it.
    ''' </summary>
    Dim lcOneHeatComp As Boolean 'True if only 1 Heat per session

    ''' <summary>
    ''' Set True in Shown once a heat has been loaded, just before pnl_FormDataInfo is invalidated.
    ''' </summary>
    Dim DisplayOssRaceNames As Boolean

    ''' <summary>
    ''' True when Comp.FormIsSaved(6) is False. Every block that rebuilds Comp state is gated on it,
    ''' and it is cleared at the end of Shown's setup.
    ''' </summary>
    Dim FirstTimeLoad As Boolean
    ''' <summary>
    ''' Set in Load; Shown does its setup only while it is True and clears it afterwards.
    ''' </summary>
    Dim LoadInProgres As Boolean

    ''' <summary>
    ''' Resized on every Load to (LastFinal, MaxUsedTPIs), index 0 included. It is refilled by
    ''' FindSessionResults for sessions 1 to Comp.SesPreResCreated.
    ''' </summary>
    Dim SesPreResUnitID(,) As String
    Dim SesPreResPoints(,) As Double

    'TB1 && TB2
    Dim TB_Exists(2) As Boolean 'Both TB
    ''' <summary>
    ''' Index 1 is TB1 and index 2 is TB2; index 0 is not used by the shown code.
    ''' </summary>
    Dim TB_Status(2) As M14.TBStatus

    ''' <summary>
    ''' The group and position dimensions of the TB arrays start at zero length. The restore path in
    ''' Load calls ReDimPreserveTBArrays(10, 20) before copying groups into them.
    ''' </summary>
    Dim TB_NumGroups(2) As Integer  'With number of groups after processed
    Dim TB_NumTPIinGroups(2, 0) As Integer
    Dim TB_GroupDescription(2, 0) As String
    Dim TB_StartLowestFinal(2, 0) As String
    Dim TB_Processed(2, 0) As Boolean
    Dim TB_Pos(2, 0, 0) As String

    Dim TB_UnitID(2, 0, 0) As String

    Dim btn_AHK1 As Button
    Dim btn_AHK2 As Button

    ''' <summary>
    ''' Indexed by race and line, and sized in Load from PreparedOSSRaces and PreparedOSSLines.
    ''' </summary>
    Dim tbox_RRE_ExecuteCode(,) As Boolean  ' Race Result Entry
    Dim tbox_TRRE_ExecuteCode() As Boolean 'Totals result entry
    Dim btn_CloseRace_ExecuteCode() As Boolean
    Dim tbox_PP_ExecuteCode() As Boolean

    ''' <summary>
    ''' Their Tick handlers are attached in Shown, not here.
    ''' </summary>
    Dim tmr_MoveDataPanelUp As New Timer, tmr_MoveDataPanelDown As New Timer
    '-------------Form Load Info-------------
    Private Sub frm_OSS_Load(sender As System.Object, e As System.EventArgs)

        Dim x As Integer, Heat As Integer
        Dim Race As Integer

        ' Turns off painting of the MDI client (wParam 0). Shown turns it back on with -1 and
        ' refreshes, so the panel building in between is not drawn piece by piece.
        SendMessage(MyMdiClient.Handle, WM_SETREDRAW, 0, 0)

        InitializeMainFormsMainPanels(Me, pnl_FormHeader, pnl_FormCtrl, pnl_FormData)
        KeyPreview = True

        ' Slot 6 of sp_FormIsLoading must still be True here; Shown sets it to False when loading
        ' is done.
        If sp_FormIsLoading(6) <> True Then
            'Allow this to happen. Can easily be handled in the Activate. sp_FormIsLoading is set to False in Shown()
            MsgBox("Internal ERROR, sp_FormIsLoading = False while loading!", MsgBoxStyle.OkOnly)
        End If

        ' *** Must be runned every time Load run ***
        InitLocalVarFromPrevForms()

        ApplyLanguage()

        If Comp.NumSemiFinals <> 0 And Comp.FirstSemiFinal = 99 Then
            MsgBox("Internal Error: FirstSemiFinal = 99 when NumSemiFinals = 1", MsgBoxStyle.OkOnly)
        End If

        ' The test-only buttons are visible only while tpAutoTest is set.
        If tpAutoTest = True Then btn_ToggleSums.Visible = True Else btn_ToggleSums.Visible = False

        If tpAutoTest = True Then btn_ForceSave.Visible = True Else btn_ForceSave.Visible = False

        If tpAutoTest Then btn_TestResetFinals.Visible = True Else btn_TestResetFinals.Visible = False

        Text = ""

        ' A saved form means a reload. The FirstTimeLoad blocks below are then skipped and the
        ' state already in Comp is kept.
        If Comp.FormIsSaved(6) Then
            FirstTimeLoad = False
        Else
            FirstTimeLoad = True
        End If

        LoadInProgres = True

        If Comp.FormIsSaved(6) = False Then
            ' Comp's data for this form is cleared only when the form has never been saved.
            Comp.ClearComp460_Form6()
        End If

        MaxUsedSessions = (Comp.NumSessions + Comp.NumSemiFinals + Comp.NumFinals)

        MaxUsedHeats = 0
        For x = 1 To MaxUsedSessions
            If MaxUsedHeats < Comp.NumHeats(x) Then
                MaxUsedHeats = Comp.NumHeats(x)
            End If
        Next

        ' For example, regular sessions with 1, 1 and 2 heats give False.
        lcOneHeatComp = True
        For x = 1 To Comp.NumSessions
            If Comp.NumHeats(x) > 1 Then
                lcOneHeatComp = False
            End If
        Next

        '---------------Number of Races------------
        If FirstTimeLoad = True Then
            ' Each heat of each session up to LastFinal starts with that session's NumRaces. The
            ' A-final handling below may later shorten individual heats.
            Comp.ClearDict("OsxNumRaces")
            For x = 1 To Comp.LastFinal()
                For Heat = 1 To Comp.NumHeats(x)
                    Comp.OsxNumRaces(x, Heat) = Comp.NumRaces(x)
                Next
            Next
        End If

        MaxUsedRaces = 0

        For x = 1 To MaxUsedSessions
            For Heat = 1 To Comp.NumHeats(x)
                If MaxUsedRaces < Comp.OsxNumRaces(x, Heat) Then
                    MaxUsedRaces = Comp.OsxNumRaces(x, Heat)
                End If
            Next
        Next

        ' The flag is reset on every Load, first or not.
        Comp.SfAndOrFinalConfigHaveBeenUpdated = False

        MaxUsedLines = 0

        For x = 1 To MaxUsedSessions
            For Heat = 1 To Comp.NumHeats(x)
                If MaxUsedLines < Comp.NumLines(x, Heat) Then
                    MaxUsedLines = Comp.NumLines(x, Heat)
                End If
            Next
        Next
        PreparedOSSRaces = MaxUsedRaces
        PreparedOSSLines = MaxUsedLines

        If FirstTimeLoad = True Then
            If MaxUsedHeats = 1 Then
                ' Decided only on first load; a reload keeps the saved Comp.CFtoFinals.
                Comp.CFtoFinals = True
            Else
                Comp.CFtoFinals = False
            End If
        End If

        '----------LineStat----------

        If FirstTimeLoad = True Then
            ' Every heat of every session starts as NotOpenedYet.
            Comp.ClearDict("OssHS")


            For x = 1 To Comp.TotNumSessions()
                For Heat = 1 To Comp.NumHeats(x)
                    Comp.OssHS(x, Heat) = HeatStatus.NotOpenedYet
                Next
            Next

        End If
        '----------RaceStat-----------

        If FirstTimeLoad = True Then
            ' Every race starts as NotOpenedYet except race 1 of heat 1 in session 1, which is
            ' opened so scoring can begin there.
            Comp.ClearDict("OssRS")

            For x = 1 To Comp.TotNumSessions()
                For Heat = 1 To Comp.NumHeats(x)
                    For Race = 1 To Comp.OsxNumRaces(x, Heat)
                        Comp.OssRS(x, Heat, Race) = RaceStatus.NotOpenedYet
                    Next
                Next
            Next

            Comp.OssRS(1, 1, 1) = RaceStatus.Open
        End If

        '-----------AdvancedOSSRaceMode----------

        If FirstTimeLoad = True Then
            ' A session gets advanced race mode when it swaps races, or when it is a final
            ' (LastSemiFinal+1 to LastFinal) whose AfinalOnly(x, 0) flag is set.
            Comp.ClearDict("OsxAdvancedRacesMode")

            For x = 1 To (Comp.NumSessions + Comp.NumSemiFinals + Comp.NumFinals)
                If Comp.SwapRacesInThisSession(x) = True Then
                    Comp.OsxAdvancedRacesMode(x) = True
                End If
            Next

            For x = (Comp.LastSemiFinal + 1) To Comp.LastFinal
                If Comp.AfinalOnly(x, 0) = True Then
                    Comp.OsxAdvancedRacesMode(x) = True
                End If
            Next

        End If

        If FirstTimeLoad = True Then
            ' Race names are taken by session and race, not by heat, so every heat of a session
            ' starts with the same order.
            Comp.ClearDict("OsxRaces")

            For x = 1 To (Comp.NumSessions + Comp.NumSemiFinals + Comp.NumFinals)
                For Heat = 1 To Comp.NumHeats(x)
                    For Race = 1 To Comp.OsxNumRaces(x, Heat)
                        Comp.OsxRaces(x, Heat, Race) = Comp.RaceName(x, Race)
                    Next
                Next


                ' Only sessions in advanced race mode are reordered; the others keep the plain
                ' order.
                If Comp.OsxAdvancedRacesMode(x) = True Then
                    ' In finals marked A-final-only, heat 1 keeps the full race list. From heat 2
                    ' on, the races flagged by AfinalOnly(x, Race) are removed.
                    If Comp.isFinal(x) AndAlso Comp.AfinalOnly(x, 0) = True Then
                        For Heat = 2 To Comp.NumHeats(x)
                            ' PrevIsSet holds the per-race flags and is shifted together with the
                            ' names, so each flag stays next to the race it belongs to.
                            Dim PrevIsSet() As Boolean
                            ReDim PrevIsSet(0 To Comp.OsxNumRaces(x, Heat))
                            For Race = 1 To Comp.OsxNumRaces(x, Heat)
                                PrevIsSet(Race) = Comp.AfinalOnly(x, Race)
                            Next

                            Dim OneOrMoreIsFound As Boolean
                            Dim DoOneMore As Boolean = True
                            ' Each pass removes the first flagged race: later names and flags
                            ' shift down one place, the last slot is cleared and the count drops
                            ' by 1. Passes repeat until one finds no flag. Example: A,B,C,D with B
                            ' and D flagged; pass 1 leaves A,C,D (count 3), pass 2 leaves A,C
                            ' (count 2), and pass 3 finds nothing and stops.
                            While DoOneMore

                                OneOrMoreIsFound = False

                                For Race = 1 To Comp.OsxNumRaces(x, Heat)
                                    If PrevIsSet(Race) = True Then
                                        OneOrMoreIsFound = True
                                        For z As Integer = CInt(CStr(Race)) To (Comp.OsxNumRaces(x, Heat) - 1)
                                            Comp.OsxRaces(x, Heat, z) = Comp.OsxRaces(x, Heat, (z + 1))
                                            PrevIsSet(z) = PrevIsSet(z + 1)
                                        Next
                                        Comp.OsxRaces(x, Heat, Comp.OsxNumRaces(x, Heat)) = Nothing
                                        PrevIsSet(Comp.OsxNumRaces(x, Heat)) = False
                                        Comp.OsxNumRaces(x, Heat) = (Comp.OsxNumRaces(x, Heat) - 1)
                                    End If
                                    If OneOrMoreIsFound = True Then
                                        Exit For
                                    End If
                                Next

                                If OneOrMoreIsFound = False Then
                                    DoOneMore = False
                                End If
                            End While
                        Next
                    End If
                    ' Mode 1 swaps the first and last race in even heats of swapping sessions.
                    ' Example: A,B,C,D becomes D,B,C,A.
                    If Comp.UseSwapRacesInEvenHeats = 1 Then
                        If Comp.SwapRacesInThisSession(x) = True Then
                            For Heat = 1 To Comp.NumHeats(x)
                                If isEvenHeat(Heat) Then
                                    Dim Temp = Comp.OsxRaces(x, Heat, Comp.OsxNumRaces(x, Heat))
                                    Comp.OsxRaces(x, Heat, Comp.OsxNumRaces(x, Heat)) = Comp.OsxRaces(x, Heat, 1)
                                    Comp.OsxRaces(x, Heat, 1) = Temp
                                End If
                            Next
                        End If
                    ElseIf Comp.UseSwapRacesInEvenHeats = 2 Then
                        If Comp.SwapRacesInThisSession(x) = True Then
                            For Heat = 1 To Comp.NumHeats(x)
                                If isEvenHeat(Heat) Then
                                    Dim Temp(Comp.OsxNumRaces(x, Heat)) As String
                                    Dim H2 As Integer = Comp.OsxNumRaces(x, Heat)
                                    For H1 As Integer = 1 To Comp.OsxNumRaces(x, Heat)
                                        Temp(H1) = Comp.OsxRaces(x, Heat, H1)
                                    Next
                                    For H1 As Integer = 1 To Comp.OsxNumRaces(x, Heat)
                                        Comp.OsxRaces(x, Heat, H1) = Temp(H2)
                                        H2 = H2 - 1
                                    Next
                                End If
                            Next
                        End If
                    End If
                End If
            Next
        End If

        If FirstTimeLoad = True Then
            Comp.ClearDict("OssPP")
            Comp.ClearDict("OssPP")
        End If


        If FirstTimeLoad = True Then
            ' On first load the totals, CF, GT and position dictionaries start empty.
            Comp.ClearDict("OssTotal")
            Comp.ClearDict("OssCF")
            Comp.ClearDict("OssGT")
            Comp.ClearDict("OssPos")
        End If

        '-----------TB1 && TB2-------------Must after OssTotal()
        If FirstTimeLoad = False Then
            ' On reload, the TB1 and TB2 groups, positions and unit IDs are copied from Comp into
            ' the local arrays before each tie-break panel is rebuilt from them.
            TB_Exists(1) = Comp.TB1_Exists
            If TB_Exists(1) = True Then
                ReDim TB_NumGroups(2)
                ReDimPreserveTBArrays(10, 20)
                TB_Status(1) = Comp.TB1_Status 'is used in frm_OSS only 
                TB_NumGroups(1) = Comp.TB1_NumGroups
                For Group = 1 To TB_NumGroups(1)
                    TB_NumTPIinGroups(1, Group) = Comp.TB1_NumTPIinGroups(Group)
                    TB_GroupDescription(1, Group) = Comp.TB1_GroupDescription(Group)
                    TB_StartLowestFinal(1, Group) = Comp.TB1_StartLowestFinal(Group)

                    TB_Processed(1, Group) = Comp.TB1_Processed(Group)
                    For Pos = 1 To TB_NumTPIinGroups(1, Group)
                        TB_Pos(1, Group, Pos) = Comp.TB1_Pos(Group, Pos)
                        TB_UnitID(1, Group, Pos) = Comp.TB1_UnitID(Group, Pos)
                    Next
                Next

                ' The panel is built only after all groups and positions are copied, since it is
                ' built from these arrays.
                BuildTieBreakPanel(1)
            End If

            TB_Exists(2) = Comp.TB2_Exists
            If TB_Exists(2) = True Then
                ReDim Preserve TB_NumGroups(2)
                ReDimPreserveTBArrays(10, 20)
                TB_Status(2) = Comp.TB2_Status 'is used in frm_OSS only 
                TB_NumGroups(2) = Comp.TB2_NumGroups

                For Group = 1 To TB_NumGroups(2)
                    TB_NumTPIinGroups(2, Group) = Comp.TB2_NumTPIinGroups(Group)
                    TB_GroupDescription(2, Group) = Comp.TB2_GroupDescription(Group)
                    TB_StartLowestFinal(2, Group) = Comp.TB2_StartLowestFinal(Group)

                    TB_Processed(2, Group) = Comp.TB2_Processed(Group)
                    For Pos = 1 To TB_NumTPIinGroups(2, Group)
                        TB_Pos(2, Group, Pos) = Comp.TB2_Pos(Group, Pos)
                        TB_UnitID(2, Group, Pos) = Comp.TB2_UnitID(Group, Pos)
                    Next
                Next

                BuildTieBreakPanel(2)
            End If
        End If

        '----------SetAutoUploadCurHeatAndCountBackMode-------------
        If FirstTimeLoad = True Then
            ' First load uses defaults: auto-upload off, count back from spUseCountBack,
            ' live-stream assist off. A reload sets each ExecuteCode flag to True before restoring
            ' the saved value from Comp.
            chbox_AutoUploadCurHeat_Set(False, True, True)
            chbox_CountBack_Set(spUseCountBack, True, True)
            chbox_AssistLiveStream_Set(False, True, True)
        Else
            chbox_AutoUploadCurHeat_ExecuteCode = True : chbox_CountBack_ExecuteCode = True : chbox_AssistLiveStream_ExecuteCode = True
            chbox_AutoUploadCurHeat_Set(Comp.OSSAutoUploadMode, True, False)
            chbox_CountBack_Set(Comp.OSSCountBack, True, False)
            chbox_AssistLiveStream_Set(Comp.AssistLiveStream, True, False)
        End If

        '-----------Test Mode------------
        If tp_OSSTestMode = True Then
            ' The test-mode setting forces both the checkbox and Comp.OSSTestMode on.
            chbox_OSSTestMode.Checked = True
            Comp.OSSTestMode = True
        End If


        ' Resized on every Load. When SesPreResCreated is 0, as on first load, the loop below does
        ' nothing and the arrays stay empty.
        ReDim SesPreResUnitID(0 To (Comp.LastFinal), 0 To (Comp.MaxUsedTPIs))
        ReDim SesPreResPoints(0 To (Comp.LastFinal), 0 To (Comp.MaxUsedTPIs))

        If FirstTimeLoad = True Then Comp.SesPreResCreated = 0 '0 if all sessions unStarted

        For x = 1 To Comp.SesPreResCreated
            FindSessionResults(x)
        Next

        ' Only used with exactly one semi-final. First load defaults to Seeding; a reload maps
        ' NotUsed to the Draw button. Any other stored value brings up the message.
        If Comp.NumSemiFinals = 1 Then
            If FirstTimeLoad Then
                rbtn_SFSeeding.Checked = True
                Comp.SFPopMethod = SFPopulationMethod.Seeding
            Else
                If Comp.SFPopMethod = SFPopulationMethod.NotUsed Then
                    rbtn_SFDraw.Checked = True
                ElseIf Comp.SFPopMethod = SFPopulationMethod.Seeding Then
                    rbtn_SFSeeding.Checked = True
                End If
            End If
            If Comp.SFPopMethod <> SFPopulationMethod.NotUsed And Comp.SFPopMethod <> SFPopulationMethod.Seeding Then
                MsgBox("SFPopMethod is invalied! Value = " & GPC_SFPopMode(Comp.SFPopMethod) & "!", MsgBoxStyle.OkOnly)
            End If
        End If

        'Hidden Feature. It should never be possible to select the UserID to be something else than TPI or OSS UnitID
        If FirstTimeLoad = True Then Comp.OSSTPIIDType = OSSTPIIDTypes.TPI       '1 = TPI,  2 = UnitID,    3 = CustomID,    4 = RaceResult

        If FirstTimeLoad = True Then
            ' On first load the hat colour names, short codes and colours are cleared.
            Comp.ClearDict("OSSTPIHatColName")
            Comp.ClearDict("OSSTPIHatColShortCode")
            Comp.ClearDict("OSSTPIHatColor")
        End If

        '--------------CustomID--------------
        If FirstTimeLoad = True Then
            Comp.ClearDict("OSSTPICustomID")
            ' On first load custom IDs are cleared and marked as unused.
            Comp.OSSTPICustomIDUsed = False
        End If

        ' Indices run from 0 to the prepared maxima. These arrays must exist before Shown calls
        ' CreateOSSPanel.
        ReDim tbox_RRE_ExecuteCode(0 To PreparedOSSRaces, 0 To PreparedOSSLines)

        ReDim btn_CloseRace_ExecuteCode(0 To PreparedOSSRaces)
        ReDim tbox_PP_ExecuteCode(0 To PreparedOSSLines)

        ReDim tbox_TRRE_ExecuteCode(0 To PreparedOSSLines)

        '-------Panel Control--------
        RePositionOSSPanel()

        ConfigureCtrlPanel()

        ReSetCtrlButtons()

        If tp_OSSTestMode = True Then
            chbox_OSSTestMode.Checked = True
        End If

        '-----------Sign In---------

        If FirstTimeLoad = True Then chbox_PosMode_Set(False, True, True) Else chbox_PosMode_ExecuteCode = True : chbox_PosMode_Set(Comp.PosMode, True, False)

        '----------Test Mode-------

        If FirstTimeLoad = True Then chbox_OSSTestMode_Set(False, True, True) Else chbox_OSSTestMode_ExecuteCode = True : chbox_OSSTestMode_Set(Comp.OSSTestMode, True, False)

        '----------Total Mode-----------

        If FirstTimeLoad = True Then chbox_TotalsOnly_Set(False, True, True) Else chbox_TotalsOnly_ExecuteCode = True : chbox_TotalsOnly_Set(Comp.TotalsOnly, True, False)

        '-------Save---------
        If Comp.FormIsSaved(6) = False Then

            ' Default values are saved only when the form has never been saved.
            SaveDefaultMandentoryValues()

        End If

        If tpAutoTest = True Then
            ' These buttons and their click handlers are created only under autotest.
            btn_AHK1 = New Button
            btn_AHK1.Text = "btn_AHK1"
            btn_AHK1.Width = 20
            AddHandler btn_AHK1.Click, AddressOf Handler_btn_AHK1_Click

            btn_AHK2 = New Button
            btn_AHK2.Text = "btn_AHK2"
            btn_AHK2.Width = 20
            AddHandler btn_AHK2.Click, AddressOf Handler_btn_AHK2_Click
        End If

        If Comp.NumFinals > 0 Then
            ' The Confirm button is greyed once the next stage has started on a reload: the
            ' semi-finals when there is one semi-final, or the finals when there is none. The
            ' button is disabled when there are no finals.
            If FirstTimeLoad = False AndAlso ((Comp.NumSemiFinals = 1 And Comp.SemiFinalsStarted()) Or (Comp.NumSemiFinals = 0 And Comp.FinalsStarted())) Then
                btn_ConfirmSemiAndFinals.ForeColor = Color.Gray
            End If
            If Comp.NumSemiFinals = 0 Then
                btn_ConfirmSemiAndFinals.Text = "Configure the Finals"
            ElseIf Comp.NumSemiFinals = 1 Then
                btn_ConfirmSemiAndFinals.Text = "Configure Semi-Finals and Finals"
            End If
        Else
            btn_ConfirmSemiAndFinals.Enabled = False
        End If
    End Sub

    Private Sub frm_OSS_Shown(sender As System.Object, e As System.EventArgs)

        Dim ExitIsRequested As Boolean
        Dim Session As Integer, Heat As Integer

        ApplyButtonStyle(btn_CtrlHigh)
        ApplyButtonStyle(btn_CtrlLow)
        btn_CtrlHigh.Font = M3b.GlobConst.CtrlButtonFont
        btn_CtrlLow.Font = M3b.GlobConst.CtrlButtonFont

        ' Handlers for the panel-moving timers are attached here in Shown.
        AddHandler tmr_MoveDataPanelUp.Tick, AddressOf handler_MoveDataPanelUp_Tick
        AddHandler tmr_MoveDataPanelDown.Tick, AddressOf handler_MoveDataPanelDown_Tick

        Me.ControlBox = False

        Me.WindowState = FormWindowState.Minimized

        Me.WindowState = FormWindowState.Maximized

        ' Ends the loading state that Load checks for slot 6.
        sp_FormIsLoading(6) = False


        ' A wParam of -1 turns MDI client painting back on; the refresh then draws everything
        ' built since Load.
        SendMessage(MyMdiClient.Handle, WM_SETREDRAW, -1, 0)
        MyMdiClient.Refresh()

        If Comp.NumSemiFinals <> 0 And Comp.FirstSemiFinal = 99 Then
            MsgBox("Internal Error: FirstSemiFinal = 99 when NumSemiFinals = 1", MsgBoxStyle.OkOnly)
        End If

        ' All setup below runs only while LoadInProgres is set by Load, and the flag is cleared at
        ' the end.
        If LoadInProgres = True Then

            rtbox_PrintScoreSheetsOnlyMsg.Visible = False

            ' When both empty-score-sheet checks are true, the user is warned. Cancel is the
            ' default button, and choosing it sets ExitIsRequested, which closes the form below.
            If Comp.xRaceOnlyPrintEmptySS() And Comp.xDrawOnlyPrintEmptySS() Then


                Dim DrawTitle As String = "The Draw is not Complete"

                Dim DrawMsg As String = Nothing
                Dim DrawMsg1 As String = "It is not possible to use the Online Score Sheets unless the Draw is complete." & vbCrLf & vbCrLf
                Dim DrawMsg2 As String = Nothing

                Dim DrawMsg3 As String = "If this is your intention then press OK, else press Cancel."

                ' The message wording depends on whether DrawMode is "IMGADraw".
                If Comp.DrawMode = "IMGADraw" Then

                    DrawMsg = "The Draw is empty, numbered or not complete." & vbCrLf & vbCrLf

                    DrawMsg2 = "It is, however, possible to print the Score Sheets with the empty, numbered or not complete Draw." & vbCrLf & vbCrLf

                Else

                    DrawMsg = "The Draw is empty or not complete." & vbCrLf & vbCrLf

                    DrawMsg2 = "It is, however, possible to print the Score Sheets with the incomplete or empty Draw." & vbCrLf & vbCrLf

                End If

                If gpMsgBox(DrawMsg & DrawMsg1 & DrawMsg2 & DrawMsg3, DrawTitle, gpMsgBoxButtons.OKCancel, gpMsgBoxIcon.Information, gpMsgBoxDefaultButton.Button2) <> DialogResult.OK Then
                    ExitIsRequested = True
                End If

            End If

            If ExitIsRequested = False Then

                If Comp.NumFinals > 0 Then
                    ReCreateFinalLetters(Comp.FirstFinal)
                End If

                ' On first load, the arrays are configured before the session buttons and the data
                ' panel are created.
                If FirstTimeLoad = True Then ConfigureOssArrays2()

                CreateSessionButtonPanel()
                RePositionSessionButtonPanel()

                CreateOSSPanel()

                ' Comp's state is written to the competition file after the panels exist.
                WriteCompFile(sp_CompFileName)

                Dim NewHeatIsLoaded As Boolean = False
                ' Any heat with Active status is loaded. Print buttons are enabled for the
                ' preceding session, or with (0, 0, True) when it is session 1.
                For Session = 1 To Comp.LastFinal()
                    For Heat = 1 To Comp.NumHeats(Session)

                        If Comp.OssHS(Session, Heat) = HeatStatus.Active Then

                            If Session = 1 Then
                                EnablePrintButtons(0, 0, True)
                            Else
                                EnablePrintButtons(Session - 1, Heat, False)
                            End If

                            LoadHeat(Session, Heat)

                            NewHeatIsLoaded = True

                        End If
                    Next
                Next

                ' With no active heat, an active TB1 or TB2 is loaded. Print buttons then follow
                ' the last regular session or the last semi-final session.
                If NewHeatIsLoaded = False Then
                    If TB_Exists(1) = True AndAlso TB_Status(1) = TBStatus.Active Then
                        LoadTieBreak(1)
                        EnablePrintButtons(Comp.NumSessions, Comp.NumHeats(Comp.NumSessions), False)
                        NewHeatIsLoaded = True
                    ElseIf TB_Exists(2) = True AndAlso TB_Status(2) = TBStatus.Active Then

                        LoadTieBreak(2)
                        EnablePrintButtons((Comp.NumSessions + Comp.NumSemiFinals), Comp.NumHeats(Comp.NumSessions + Comp.NumSemiFinals), False)

                        NewHeatIsLoaded = True
                    End If
                End If


                ' Otherwise the heat just before the first NotOpenedYet heat is loaded: the
                ' previous heat in the same session, the last heat of the previous session, or (1,
                ' 1). Example: in session 2 with heats 1 to 3, if heat 3 is not opened, heat (2,
                ' 2) is loaded.
                If NewHeatIsLoaded = False Then
                    For Session = 1 To Comp.LastFinal()
                        For Heat = 1 To Comp.NumHeats(Session)
                            If Comp.OssHS(Session, Heat) = HeatStatus.NotOpenedYet Then
                                If Heat > 1 Then
                                    LoadHeat(Session, Heat - 1)
                                    EnablePrintButtons(Session, Heat - 1, False)
                                ElseIf Session > 1 Then
                                    LoadHeat((Session - 1), Comp.NumHeats(Session - 1))
                                    EnablePrintButtons((Session - 1), Comp.NumHeats(Session - 1), False)
                                Else
                                    LoadHeat(1, 1)
                                    EnablePrintButtons(1, 1, False)
                                End If
                                NewHeatIsLoaded = True
                                If NewHeatIsLoaded = True Then Exit For
                            End If
                        Next

                        If NewHeatIsLoaded = True Then Exit For

                    Next
                End If

                ' When every heat has been opened, the loops have run to completion, so Session is
                ' LastFinal+1 and Heat is NumHeats(LastFinal)+1. Session-1 is therefore the last
                ' final: heat 1 of it is loaded when there are finals, otherwise its last heat.
                If NewHeatIsLoaded = False Then
                    If Comp.NumFinals > 0 Then
                        LoadHeat(Session - 1, 1)
                        EnablePrintButtons(Session - 1, 1, False)
                    Else
                        LoadHeat((Session - 1), (Heat - 1))
                        EnablePrintButtons((Session - 1), (Heat - 1), False)
                    End If
                End If

                DisplayOssRaceNames = True
                pnl_FormDataInfo.Invalidate()

                If tpAutoTest = True Then btn_PrintAllResultsExcel.Enabled = True
                ' The switches are configured only on first load, and only when the draw is
                ' complete.
                If FirstTimeLoad = True And Not (Comp.xRaceOnlyPrintEmptySS() And Comp.xDrawOnlyPrintEmptySS()) Then

                    ConfigureOssSwitches(False, False)

                End If

            Else
                ' After a cancelled draw warning, the form's entries are released before it
                ' closes.
                ReleaseOpenForms2(Me.Name, 1, False, False, False, False, True, True, True, True)
                Me.Close()
            End If

            If ExitIsRequested = False Then
                RePositionSessionButtonPanel()
                pnl_FormDataButtons.Refresh()
                UploadLiveStream1()
            End If

            ' Print-only mode: every button, combo box and checkbox in the control panel is
            ' disabled except Confirm and Print all. The data panel is also disabled and the
            ' explanation text is shown in front.
            If ExitIsRequested = False AndAlso (Comp.xRaceOnlyPrintEmptySS() And Comp.xDrawOnlyPrintEmptySS()) Then
                btn_CtrlHigh.Visible = False
                DisableAllControls(pnl_FormCtrl)
                btn_ConfirmSemiAndFinals.Enabled = True
                btn_PrintPSSAll.Enabled = True
                pnl_FormData.Enabled = False
                rtbox_PrintScoreSheetsOnlyMsg.Visible = True
                rtbox_PrintScoreSheetsOnlyMsg.BringToFront()
            End If

            ' Clearing both flags ends first-load behaviour for this form instance.
            LoadInProgres = False
            FirstTimeLoad = False

            ' *** Only relevant when running AUTOTEST *** 
            If tpAutoTest = True AndAlso InStr("871", tpAutoTestNumber) > 0 Then
                UseNewVersion3PrintFormat = True
            End If

            '  Note that the race Event (Comp.NumRaces = 0) is not and shall be in TB!

            If ExitIsRequested = False AndAlso (Comp.FinalCheckForTieBreaks And Comp.SessionClosed(Comp.LastSession())) Then

                If tpAutoTest = True AndAlso Comp.NumFinals = 0 Then
                    ' It is possible that the final does not have a tie
                    MsgBox("Internal Error. You should not be here")
                End If

                If Comp.NumSemiFinals = 0 Then

                    CalculateTieBreaks(2, Comp.LastSession())

                    PopulateTPIFinalNames5("SessionsEnded")

                    If TB_Exists(2) = True Then
                        TB_Status(2) = TBStatus.Active
                        BuildTieBreakPanel(2)
                        RePositionSessionButtonPanel()
                        LoadHeat(Comp.LastSession(), Comp.NumHeats(Comp.LastSession()))

                        'ATTENTION Activate CountBack only if TieBreaks are not executed.

                        '---Count back to Race Event---
                        If Comp.OSSCountBack = True Then
                            ExecuteCountBackTB1TB2(2)
                        End If

                        WriteTB1TB2ToClass()

                        WriteCompFile(sp_CompFileName)

                    End If

                ElseIf Comp.NumSemiFinals = 1 Then

                    CalculateTieBreaks(1, Comp.LastSession())
                    PopulateTPISemiFinalNames5()
                    PopulateTPIFinalNames5("SessionsEnded")

                    If TB_Exists(1) = True Then
                        TB_Status(1) = TBStatus.Active

                        BuildTieBreakPanel(1)
                        RePositionSessionButtonPanel()
                        LoadHeat(Comp.LastSession(), Comp.NumHeats(Comp.LastSession()))

                        'ATTENTION Activate CountBack only if TieBreaks are not executed.
                        '---Count back to Race Event---
                        If Comp.OSSCountBack = True Then
                            ExecuteCountBackTB1TB2(1)
                        End If

                        WriteTB1TB2ToClass()

                        WriteCompFile(sp_CompFileName)

                    End If


                    RePositionSessionButtonPanel()

                    LoadHeat(Comp.LastSession(), Comp.NumHeats(Comp.LastSession()))


                End If
                ' The last heat of the last session is reloaded after either branch, so the view
                ' ends on it.
                RePositionSessionButtonPanel()
                LoadHeat(Comp.LastSession(), Comp.NumHeats(Comp.LastSession()))


            End If

            ' Cleared so the tie-break check does not repeat on a later Shown.
            Comp.FinalCheckForTieBreaks = False

            btn_PrintIndividualEndResults.Text = "Print Individual End Results"

        End If
    End Sub

    Private Sub frm_OSS_Activated(sender As Object, e As EventArgs)

        ' Marks this form as active and refreshes the main menu to match.
        sp_ActiveFormNum = 6 'Online Score Sheets Group
        F0.UpdateMainMenuItems9()

        If tpAutoTest = True Then spDumpWhenBroughtToFront = False

        spSuppressRebuildOfPanels = False

        If tpAutoTest = True Then
            ' Under autotest, writes a marker file containing "06", replacing any earlier content.
            Using writer As New System.IO.StreamWriter("D:\AutoTestTemp\ThisFormHasOpened.txt", False)
                ' Write the string to the file
                writer.WriteLine("06")
            End Using
        End If
    End Sub


    ''' <summary>
    ''' Recurses into Panels and GroupBoxes but disables only Buttons, ComboBoxes and CheckBoxes.
    ''' Other controls, and the containers themselves, stay enabled.
    ''' </summary>
    Private Sub DisableAllControls(ctrlContainer As Control)
        Dim ctrl As Object
        For Each ctrl In ctrlContainer.Controls
            If TypeOf ctrl Is Button Then
                DirectCast(ctrl, Button).Enabled = False
            End If
            If TypeOf ctrl Is ComboBox Then
                DirectCast(ctrl, ComboBox).Enabled = False
            End If
            If TypeOf ctrl Is CheckBox Then
                DirectCast(ctrl, CheckBox).Enabled = False
            End If
            If TypeOf ctrl Is Panel Then
                DisableAllControls(DirectCast(ctrl, Control))
            End If
            If TypeOf ctrl Is GroupBox Then
                DisableAllControls(DirectCast(ctrl, Control))
            End If
        Next
    End Sub


    Private Sub InitLocalVarFromPrevForms()
        ' Same sum as MaxUsedSessions, recomputed on every Load.
        TotNumSessions = Comp.NumSessions + Comp.NumSemiFinals + Comp.NumFinals
    End Sub
End Class
