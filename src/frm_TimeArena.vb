' Builds and runs the page where each heat of each session gets a start weekday, a start time and,
' when arenas are in use, an arena. It also holds default values that can be pushed to every heat,
' and it prints the schedule as a PDF. Load and Shown build the page in a fixed order: they
' snapshot the heat structure into the F14 copies on Comp, create the default controls, create the
' per-heat controls in the nested Form14 registry, position everything and then fill it from Comp.
' ThisFormIsLoading and DoNotPaint keep the handlers and the painting idle until that is done.
' Edits go from the controls into Comp and are written to the comp file at once, and default
' changes spread to every heat not flagged as manually updated, with GlobalUpdateInProgress
' keeping the per-heat handlers from treating those bulk writes as manual edits.
Imports PdfSharp.Drawing
Imports PdfSharp.Pdf
Imports System.ComponentModel
Imports ElteLix.M4

''' <summary>
''' The page works as form 14 in the shared M12 and Comp state. Its per-heat controls are not fields
''' of the form: they live in the nested Form14 registry, keyed by session and heat number, so they
''' can be created on demand and looked up by slot from shared handlers.
''' </summary>
Public Class frm_TimeArena
    ''' <summary>
    ''' Slot number taken from M12.sp_ActiveFormNum when the form loads. It keys the saved flag and
    ''' the loading flag in the shared state, and it is handed back through M4x.SetThisFormToNothing
    ''' when the form closes.
    ''' </summary>
    Private FormNum As Integer
    ''' <summary>
    ''' True when Comp holds no saved state for this slot. It decides whether Shown takes a fresh
    ''' snapshot of the heat structure and resets every default and heat value to blank text and a
    ''' 00:00 time, or keeps what was saved and later checks it against the live structure.
    ''' </summary>
    Private FirstTimeLoad As Boolean

    ''' <summary>
    ''' Point sizes for the session captions, the heat captions and the input boxes. The per-heat
    ''' inputs reuse the fonts of the default inputs, so DefaultFontInfoText sets the text size in
    ''' both panels.
    ''' </summary>
    Private DefaultFontSessionLabels As Integer = 18
    Private DefaultFontHeatLabels As Integer = 12
    Private DefaultFontInfoText As Integer = 10

    ''' <summary>
    ''' Controls of the default row. Each per-heat box and picker copies its font, width, format and
    ''' date range from these, so they must exist before CreateDataPanelControls runs.
    ''' </summary>
    Private lbl_DefaultWeekday As Label
    Private lbl_DefaultStartTime As Label
    Private lbl_DefaultArena As Label

    Private tbox_DefaultWeekday As TextBox
    Private dtp_DefaultStartTime As DateTimePicker
    Private tbox_DefaultArena As TextBox

    ''' <summary>
    ''' The three column reset buttons overwrite every heat with the current default of their
    ''' column, manual edits included. Reset Heats instead rebuilds the grid from the current heat
    ''' structure and keeps the stored values.
    ''' </summary>
    Private btn_ResetWeekday As Button
    Private btn_ResetStartTime As Button
    Private btn_ResetArena As Button
    Private btn_ResetHeats As Button

    Private rtbox_Info As RichTextBox

    ''' <summary>
    ''' Largest heat count among the snapshot sessions, and the first session that has it. Together
    ''' they set the number of left-side row captions, the second bound of mPrevDate2, the number of
    ''' print bands and the form height.
    ''' </summary>
    Private SessionWithMaxUsedHeatsF14 As Integer = 0
    Private MaxUsedHeatsF14 As Integer = 0

    Private chbox_UseArena As CheckBox

    Private btn_Print As Button

    ''' <summary>
    ''' Font family used for every font created in code on this page except the info text.
    ''' </summary>
    Private MyFontFamily As String = "Microsoft Sans Serif"

    ''' <summary>
    ''' Custom format for every time picker on the page: 24-hour hours and minutes, with no date
    ''' shown.
    ''' </summary>
    Private ThisPcShortTimePattern As String = "HH:mm"

    ''' <summary>
    ''' Both panel Paint handlers draw nothing while this is True. It stays True until Shown has
    ''' filled all controls, and the arena switch sets it again for the time the layout is being
    ''' changed.
    ''' </summary>
    Private DoNotPaint As Boolean = True

    ''' <summary>
    ''' Guards the 5-minute rounding against re-entry. The rounding assigns the picker's Value,
    ''' which raises ValueChanged again, and that nested call must skip the rounding so it does not
    ''' round a value twice.
    ''' </summary>
    Private navigatingDateTimePicker As Boolean = False
    ''' <summary>
    ''' Last settled value of the default time picker. Comparing the new value against it shows
    ''' whether the user stepped up or down and by how much.
    ''' </summary>
    Private mPrevDate As DateTime
    ''' <summary>
    ''' Last settled value of each heat picker, indexed (session, heat) from 1. It is sized in
    ''' PopulateControls, and every bulk update of heat times writes it too, so the next step of a
    ''' heat picker is judged against the value actually shown.
    ''' </summary>
    Private mPrevDate2(,) As DateTime

    ''' <summary>
    ''' One flag per column, set as soon as the 'override all?' question has been asked. Because the
    ''' default boxes run their update on every keystroke, this keeps the question to one per
    ''' column; the matching Reset button sets the flag back to False.
    ''' </summary>
    Private UpdateAllWeekdaysMsgDisabled As Boolean = False
    Private UpdateAllStartTimesMsgDisabled As Boolean = False
    Private UpdateAllArenasMsgDisabled As Boolean = False

    ''' <summary>
    ''' True while code writes to many heat controls at once. The per-heat processing returns early
    ''' while it is set, so these writes are not recorded as manual edits and do not each save the
    ''' file.
    ''' </summary>
    Private GlobalUpdateInProgress As Boolean = False

    Private Xinc As Integer = 150
    Private Yinc As Integer = 50

    ''' <summary>
    ''' Running drawing position shared by PositionCtrlPanelControls and PositionDataPanelControls.
    ''' Each of them sets it before use, so its value between calls carries nothing.
    ''' </summary>
    Private CurX As Integer
    ''' <summary>
    ''' MarginX1 is the x of the left-side row captions in the data panel; MarginX2 is the x of the
    ''' first session column.
    ''' </summary>
    Private MarginX1 As Integer = 25
    Private MarginX2 As Integer = 125
    Private SpaceBetweenWeekdayAndTime As Integer = 5
    Private SpaceBetweenSessions As Integer = 50
    Private SpaceBetweenDefaultControls As Integer = 25

    Private CurY As Integer
    ''' <summary>
    ''' MarginY and SpaceBelowDefaultControls are both 25, which lines the left-side row captions up
    ''' with the first heat row of every column (see PositionDataPanelControls).
    ''' </summary>
    Private MarginY As Integer = 25
    Private SpaceBelowHeading As Integer = 30
    Private SpaceBelowDefaultControls As Integer = 25
    Private SpaceBelowSessionLabel As Integer = 20
    Private SpaceBelowHeatLabel As Integer = 1
    Private SpaceBetweenTimeAndArena As Integer = 5
    Private ExtraSpaceBelowHeats As Integer = 25
    ''' <summary>
    ''' Not assigned anywhere in this class, so it adds its default of zero to the starting height
    ''' of the left-side captions.
    ''' </summary>
    Private ExtraSpaceAboveLeftSideLabels As Integer

    ''' <summary>
    ''' Action type of the last snapshot dump. A dump asked for with the same type as the one before
    ''' is skipped, which avoids a file per keystroke.
    ''' </summary>
    Private PrevActionType As String

    ''' <summary>
    ''' Timers that animate the data panel moving up or down. Their Tick handlers are attached in
    ''' Shown and pass each tick on to MovePanel.
    ''' </summary>
    Private tmr_MoveDataPanelUp As New Timer
    Private tmr_MoveDataPanelDown As New Timer


    ''' <summary>
    ''' True until the end of Shown. Every change handler checks it, so the programmatic filling of
    ''' boxes and pickers during start-up is not processed as user input.
    ''' </summary>
    Private ThisFormIsLoading As Boolean = True

    '----------------------------------------------------


    Private Sub frm_TimeArena_Load(sender As Object, e As EventArgs) Handles Me.Load

        ' Sends message 11 with 0 to the MDI client. The matching call with -1 at the end of
        ' Shown, followed by a Refresh, closes the pair around the whole build of the page.
        Call M12.SendMessage(M12.MyMdiClient.Handle, 11, 0, 0)

        ' Lets Me_KeyDown see PageUp and PageDown before the focused child control does.
        Me.KeyPreview = True

        ' The form takes its slot number from whichever slot the caller marked as active before
        ' showing it.
        FormNum = M12.sp_ActiveFormNum

        ' A saved flag means the heat snapshot and the values already in Comp belong to this page
        ' and are reused instead of being cleared.
        If Comp.FormIsSaved(FormNum) Then
            FirstTimeLoad = False
        Else
            FirstTimeLoad = True
        End If

        If FirstTimeLoad Then
            ' Clears the form-14 data in Comp before anything below reads it.
            Call Comp.ClearComp460_Form14()
        End If

        Call ConfigureMe()

        ' Repeats the clear, this time keyed on slot 14 itself rather than on FormNum.
        If Not Comp.FormIsSaved(14) Then
            Call Comp.ClearComp460_Form14()
        End If

        'Set initial height
        Me.pnl_FormCtrl.Height = 200

        ' Both panels scroll, so a large heat grid stays reachable when PositionDataPanelControls
        ' caps the form height.
        Me.pnl_FormCtrl.AutoScroll = True
        Me.pnl_FormData.AutoScroll = True

        ' Leaves 20 pixels of scrollable space beyond the right-most and the lowest control of the
        ' data panel.
        Me.pnl_FormData.AutoScrollMargin = New Size(20, 20)

        ' Lays out the header, control and data panels inside the form; SizeChanged calls the same
        ' routine after later resizes.
        Call InitializeMainFormsMainPanels(Me, pnl_FormHeader, pnl_FormCtrl, pnl_FormData)
    End Sub

    Private Sub frm_TimeArena_Shown(sender As Object, e As EventArgs) Handles Me.Shown

        '===  NOTE  IsFirstLoad = True  used when handling total reconstruction of the form and its main panels, ie, FormHeader, FormCtrl & FormData
        Call ReConfigureFormPanels2(True, "Low")


        '===  Clear all indexed controls to remove any remnants from prev comp
        Call frm_TimeArena.Form14.ClearAllIndexedControls()


        '===  Set tool tips
        ttip_CtrlButton.IsBalloon = True
        ' The balloon tip stays up for 20000 ms, that is 20 seconds.
        ttip_CtrlButton.AutoPopDelay = 20000
        ttip_CtrlButton.ToolTipTitle = "This page is Dynamic"
        ttip_CtrlButton.SetToolTip(Me.btn_CtrlHigh, M4.ShowControlsMsgHigh)
        ttip_CtrlButton.SetToolTip(Me.btn_CtrlLow, M4.ShowControlsMsgLow)


        '===  Set any locals; set some globals
        If FirstTimeLoad Then
            ' Only a fresh page takes a new snapshot of the heat structure. A saved page keeps the
            ' snapshot it was built with, so the check near the end of Shown can compare it with
            ' the live structure.
            Call InitiateLocals1()
        End If

        ' The maximum is computed every time, because control creation, layout, the baseline array
        ' and printing all loop up to it.
        Call InitiateLocals2()

        '===  Create all the controls in both panels
        Call CreateCtrlPanelControls()
        ' Must follow CreateCtrlPanelControls: every per-heat control copies its font, width and
        ' picker settings from the default controls created there.
        Call CreateDataPanelControls()

        If Comp.UseArena Then
            ' Setting Checked raises CheckedChanged, and that handler returns at once because
            ' ThisFormIsLoading is still True; only Comp.UseArena matters here.
            Me.chbox_UseArena.Checked = True
        End If

        Call ConfigGlobalUpdate()

        Call ConfigAllValuesAreEqualToDefault()

        Call CreateControls()

        '===  Position all the controls in both panels
        Call PositionCtrlPanelControls()
        ' Layout reads the sizes of the controls created above and reads Comp.UseArena, so it has
        ' to come after creation.
        Call PositionDataPanelControls()

        '===  Populate the Controls

        If FirstTimeLoad Then
            ' A fresh page starts with a blank weekday and arena and a time of today at 00:00,
            ' both for the defaults and for every heat in the snapshot.
            Comp.DefaultStartWeekday = ""
            Comp.DefaultStartTime = New Date(Now.Year, Now.Month, Now.Day, 0, 0, 0)
            Comp.DefaultArena = ""
            Comp.ClearDict("HeatStartWeekday")
            Comp.ClearDict("HeatStartTime")
            Comp.ClearDict("HeatArena")


            '===  Populate all the heat related stuff to default values
            Dim TotNumSessionsF14 As Integer = Comp.TotNumSessionsF14
            Dim NumHeatsF14 As Integer

            ' Walks the snapshot counts rather than the live ones, so the values written match the
            ' controls that were just created.
            For s = 1 To TotNumSessionsF14
                NumHeatsF14 = CInt(Comp.NumHeatsF14(s))

                For h As Integer = 1 To NumHeatsF14

                    Comp.HeatStartWeekday(s, h) = ""

                    Comp.HeatStartTime(s, h) = New Date(Now.Year, Now.Month, Now.Day, 0, 0, 0)

                    Comp.HeatArena(s, h) = ""

                Next

            Next

        End If

        ' Filling the controls raises TextChanged and ValueChanged on many of them; all of these
        ' are ignored because ThisFormIsLoading is still True.
        Call PopulateControls()

        ' ====  ALL CONTROLS ARE CREATED, SETUP AND POPULATED, WE CAN ENABLE PAINT EVENTS
        DoNotPaint = False


        ' In test mode writes the start-up snapshot; it also sets PrevActionType for later dumps.
        Call DumpSnapShotFormInfo("StartUp")


        '===  Force the Form to be drawn
        Me.Refresh()

        Call ApplyButtonStyle(btn_CtrlHigh)
        Call ApplyButtonStyle(btn_CtrlLow)

        Me.btn_CtrlHigh.Font = GlobConst.CtrlButtonFont
        Me.btn_CtrlLow.Font = GlobConst.CtrlButtonFont

        '===  Set the Event Handlers of the panel move timers
        AddHandler tmr_MoveDataPanelUp.Tick, AddressOf handler_MoveDataPanelUp_Tick
        ' The timers are wired only once here; MovePanel starts and stops them.
        AddHandler tmr_MoveDataPanelDown.Tick, AddressOf handler_MoveDataPanelDown_Tick


        ' Removes the title-bar buttons, so the page cannot be minimised or closed from its own
        ' caption.
        Me.ControlBox = False

        ' Going through Minimized first makes the switch to Maximized a real change of state even
        ' when the form is already maximised.
        Me.WindowState = FormWindowState.Minimized
        Me.WindowState = FormWindowState.Maximized

        ' From here on the change handlers and SizeChanged react to events.
        sp_FormIsLoading(FormNum) = False
        ThisFormIsLoading = False

        ' Second half of the pair opened in Load; the Refresh then redraws the MDI client with the
        ' finished page.
        Call M12.SendMessage(M12.MyMdiClient.Handle, 11, -1, 0)
        M12.MyMdiClient.Refresh()

        Call Me.pnl_FormData.Focus()
        Call DumpControlCoordinates()

        ' For a reopened page, the snapshot taken when the page was first built is compared with
        ' the live session and heat counts.
        If Not FirstTimeLoad Then
            Dim HeatStructureHasChanged As Boolean = False

            If Comp.TotNumSessionsF14 <> Comp.TotNumSessions Then
                HeatStructureHasChanged = True
            End If

            ' Only snapshot sessions are compared here; a change in the session count is already
            ' caught by the check above.
            For ss = 1 To Comp.TotNumSessionsF14
                If Comp.NumHeatsF14(ss) <> Comp.NumHeats(ss) Then
                    HeatStructureHasChanged = True
                End If
            Next

            ' The user is only told about the change. Nothing is rebuilt until the Reset Heats
            ' button is pressed.
            If HeatStructureHasChanged Then
                Dim Heading As String = "The Heat Structure has Changed"
                Dim Msg As String = "The total number of Heats in all the Sessions (incl. Semi-Finals and Finals) have changed." & vbCr & vbCr
                Msg &= "Please consider to recreate the Heats on this page to reflect the newly updated Heat structure." & vbCr & vbCr
                Msg &= "Existing information will not be deleted or changed, but new Heats will have no information." & vbCr & vbCr
                Msg &= "It is highly recommended to verify and (if necessary) update the information related to all the Heats." & vbCr & vbCr
                Msg &= "Please use the button labelled 'Reset Heats' to achieve this."
                Call M4.gpMsgBox(Msg, Heading, M14.gpMsgBoxButtons.OK, M14.gpMsgBoxIcon.Information, 1)
            End If
        End If


        Call Me.pnl_FormData.Focus()

    End Sub


    ''' <summary>
    ''' Each activation marks slot 14 as the active one, refreshes the main menu for it and lets
    ''' panels be rebuilt again. In test mode it also overwrites a marker file with FormNum.
    ''' </summary>
    Private Sub frm_TimeArena_Activated(sender As Object, e As EventArgs) Handles Me.Activated

        sp_ActiveFormNum = 14

        Call F0.UpdateMainMenuItems9()

        If tpAutoTest Then
            spDumpWhenBroughtToFront = False
        End If

        'Ensure that panels can be rebuilt after having been suppressed
        spSuppressRebuildOfPanels = False

        If tpAutoTest Then
            ' Append is False, so the marker file holds only the FormNum of the last activation.
            Using writer As New System.IO.StreamWriter("D:\AutoTestTemp\ThisFormHasOpened.txt", False)
                writer.WriteLine(FormNum)
            End Using
        End If

    End Sub


    ''' <summary>
    ''' Copies the live heat structure into the page's own snapshot: the session count, the heat
    ''' count per session and the session and heat captions. For example, sessions with 3 and 2
    ''' heats give TotNumSessionsF14 = 2, NumHeatsF14 = {3, 2} and five heat captions. Everything
    ''' else on the page loops over these F14 copies, so later structure changes made elsewhere
    ''' reach this page only when this runs again, through Reset Heats.
    ''' </summary>
    Private Sub InitiateLocals1()

        'Heat Info
        '=================================================

        Comp.TotNumSessionsF14 = Comp.TotNumSessions
        Console.WriteLine("Comp.TotNumSessionsF14=" & CStr(Comp.TotNumSessionsF14))

        Dim TotNumSessionsF14 As Integer = Comp.TotNumSessionsF14
        Console.WriteLine("TotNumSessionsF14=" & CStr(TotNumSessionsF14))

        For s = 1 To TotNumSessionsF14
            Console.WriteLine("s=" & CStr(s))
            Console.WriteLine("Comp.NumHeats(s)=" & CStr(Comp.NumHeats(s)))
            ' All counts are copied in this first pass; the caption loop below then reads them
            ' back from the snapshot.
            Comp.NumHeatsF14(s) = Comp.NumHeats(s)
            Console.WriteLine("Comp.NumHeatsF14(s)=" & CStr(Comp.NumHeatsF14(s)))
        Next

        Dim NumHeatsF14 As Integer

        For s = 1 To TotNumSessionsF14
            Comp.SessionLabelF14(s) = Comp.SessionDesc(s, False, False)
            NumHeatsF14 = CInt(Comp.NumHeatsF14(s))
            Console.WriteLine("NumHeatsF14=" & CStr(NumHeatsF14))

            For h As Integer = 1 To NumHeatsF14
                Console.WriteLine("h=" & CStr(h))

                ' HeatDesc is given the snapshot heat count of the session along with the session
                ' and heat number.
                Comp.HeatLabelF14(s, h) = Comp.HeatDesc(s, h, Comp.NumHeatsF14(s), True, False, False, False)

            Next h

        Next s

    End Sub

    ''' <summary>
    ''' Finds the largest snapshot heat count and the session holding it. The strict less-than keeps
    ''' the first session on a tie: counts {3, 5, 5} give MaxUsedHeatsF14 = 5 and
    ''' SessionWithMaxUsedHeatsF14 = 2. With no sessions both stay 0.
    ''' </summary>
    Private Sub InitiateLocals2()


        If tpAutoTest Then
            Console.WriteLine("InitiateLocals2()")
        End If

        ' Both are reset first, because Reset Heats calls this again with a structure that may now
        ' be smaller.
        MaxUsedHeatsF14 = 0
        SessionWithMaxUsedHeatsF14 = 0

        For s = 1 To Comp.TotNumSessionsF14

            If MaxUsedHeatsF14 < Comp.NumHeatsF14(s) Then
                MaxUsedHeatsF14 = Comp.NumHeatsF14(s)
                SessionWithMaxUsedHeatsF14 = s
            End If

        Next s

    End Sub

    Private Sub SomeConfiguration_OLD()

    End Sub
    Private Sub ConfigGlobalUpdate()

    End Sub

    Private Sub ConfigureMe()

        ' The caption is blanked; the page title is shown by lbl_Heading instead.
        Me.Text = ""

    End Sub

    ''' <summary>
    ''' Creates the default row, the Print and reset buttons, the Use Arena checkbox and the info
    ''' text, and attaches their handlers. Only sizes, fonts and texts are set here; every location
    ''' is assigned in PositionCtrlPanelControls, which is why that method must run after this one.
    ''' </summary>
    Private Sub CreateCtrlPanelControls()

        '===  Create Main functional controls that interact with data in the Form.
        '===  Define all the attributes of the controls


        lbl_Heading.Text = "Weekday, Start-Time && Arena"
        ' The doubled ampersand in the heading text shows as a single '&', because a label treats
        ' a single ampersand as a mnemonic marker.
        Call M4.ConfigureMainFormHeading(lbl_Heading)


        '===

        Dim tFont As Font


        '===
        '=== Create Control Buttons
        '===

        btn_Print = New Button
        ' Print is a large button in the top right corner; its click builds the PDF schedule.
        btn_Print.Width = 250
        btn_Print.Height = 60
        btn_Print.Text = "Print"
        M4.ApplyButtonStyle(btn_Print)
        btn_Print.Font = New Font(MyFontFamily, CSng(18), FontStyle.Bold Or FontStyle.Italic)
        AddHandler btn_Print.Click, AddressOf hdlr_btn_Print_Click
        Me.pnl_FormCtrl.Controls.Add(btn_Print)

        '====

        lbl_DefaultWeekday = New Label
        lbl_DefaultWeekday.Font = New Font(MyFontFamily, CSng(10), FontStyle.Bold Or FontStyle.Italic)
        lbl_DefaultWeekday.Text = "Default Weekday"
        lbl_DefaultWeekday.AutoSize = True
        Me.pnl_FormCtrl.Controls.Add(lbl_DefaultWeekday)

        tbox_DefaultWeekday = New TextBox

        '-- TextChanged is fired whenever the text/value is changed,
        '-- Leave is called only when the user has finished.

        tbox_DefaultWeekday.Font = New Font(MyFontFamily, CSng(DefaultFontInfoText), FontStyle.Bold)
        tbox_DefaultWeekday.Width = 95
        ' TextChanged runs the default-to-heats update on every keystroke, while Leave writes the
        ' comp file once the user leaves the box.
        AddHandler tbox_DefaultWeekday.TextChanged, AddressOf hdlr_tbox_DefaultWeekday_TextChanged
        AddHandler tbox_DefaultWeekday.MouseDown, AddressOf hdlr_tbox_DefaultWeekday_MouseDown
        AddHandler tbox_DefaultWeekday.KeyPress, AddressOf hdlr_tbox_DefaultWeekday_KeyPress
        AddHandler tbox_DefaultWeekday.Leave, AddressOf hdlr_tbox_DefaultWeekday_Leave
        Me.pnl_FormCtrl.Controls.Add(tbox_DefaultWeekday)

        '====


        lbl_DefaultStartTime = New Label
        lbl_DefaultStartTime.Font = New Font(MyFontFamily, CSng(10), FontStyle.Bold Or FontStyle.Italic)
        lbl_DefaultStartTime.Text = "Default Start Time"
        lbl_DefaultStartTime.AutoSize = True
        Me.pnl_FormCtrl.Controls.Add(lbl_DefaultStartTime)


        dtp_DefaultStartTime = New DateTimePicker
        ' A custom format together with ShowUpDown turns the picker into an HH:mm spinner with no
        ' calendar drop-down; the step size is set by the rounding in its ValueChanged handler.
        dtp_DefaultStartTime.Format = DateTimePickerFormat.Custom
        dtp_DefaultStartTime.CustomFormat = ThisPcShortTimePattern
        dtp_DefaultStartTime.Font = New Font(dtp_DefaultStartTime.Font.FontFamily, CSng(DefaultFontInfoText), FontStyle.Bold)
        dtp_DefaultStartTime.Width = 85
        dtp_DefaultStartTime.ShowUpDown = True
        ' The allowed range runs from 200 years back to 100 years ahead of now; the heat pickers
        ' copy these limits.
        dtp_DefaultStartTime.MinDate = DateTime.Now.AddYears(-200)
        dtp_DefaultStartTime.MaxDate = DateTime.Now.AddYears(100)
        AddHandler dtp_DefaultStartTime.ValueChanged, AddressOf hdlr_dtp_DefaultStartTime_ValueChanged

        Me.pnl_FormCtrl.Controls.Add(dtp_DefaultStartTime)
        '===

        lbl_DefaultArena = New Label
        lbl_DefaultArena.Font = New Font(MyFontFamily, CSng(10), FontStyle.Bold Or FontStyle.Italic)
        lbl_DefaultArena.Text = "Default Arena"
        lbl_DefaultArena.AutoSize = True
        Me.pnl_FormCtrl.Controls.Add(lbl_DefaultArena)

        ' No width is set, so the arena box keeps the default TextBox width; the column layout
        ' reads that width.
        tbox_DefaultArena = New TextBox
        tbox_DefaultArena.Font = New Font(MyFontFamily, CSng(DefaultFontInfoText), FontStyle.Bold)
        AddHandler tbox_DefaultArena.TextChanged, AddressOf hdlr_tbox_DefaultArena_TextChanged
        AddHandler tbox_DefaultArena.MouseDown, AddressOf hdlr_tbox_DefaultArena_MouseDown
        AddHandler tbox_DefaultArena.KeyPress, AddressOf hdlr_tbox_DefaultArena_KeyPress
        AddHandler tbox_DefaultArena.Leave, AddressOf hdlr_tbox_DefaultArena_Leave
        Me.pnl_FormCtrl.Controls.Add(tbox_DefaultArena)

        '===

        chbox_UseArena = New CheckBox
        chbox_UseArena.Text = "Use Arena"
        chbox_UseArena.Font = New Font(MyFontFamily, CSng(DefaultFontInfoText), FontStyle.Bold)
        ' The handler is attached before Shown sets Checked from Comp.UseArena, so that assignment
        ' does reach it, but it returns early while the form is loading.
        AddHandler chbox_UseArena.CheckedChanged, AddressOf hdlr_chbox_UseArena_CheckedChanged
        Me.pnl_FormCtrl.Controls.Add(chbox_UseArena)

        '-- Buttons

        tFont = New Font(MyFontFamily, CSng(10), FontStyle.Bold Or FontStyle.Italic)

        ' The four reset buttons share one font object. In test mode they get distinct captions so
        ' the buttons can be told apart.
        btn_ResetWeekday = New Button
        btn_ResetWeekday.Text = "Reset"
        If tpAutoTest Then
            btn_ResetWeekday.Text = "Reset W"
        End If
        btn_ResetWeekday.Font = tFont
        btn_ResetWeekday.Size = New Size(100, 30)
        ' Tab indexes from 10001 put the reset buttons after every data field, whose indexes start
        ' at 1001.
        btn_ResetWeekday.TabIndex = 10001
        M4.ApplyButtonStyle(btn_ResetWeekday)
        AddHandler btn_ResetWeekday.Click, AddressOf hdlr_btn_ResetWeekday_Click
        Me.pnl_FormCtrl.Controls.Add(btn_ResetWeekday)

        btn_ResetStartTime = New Button
        btn_ResetStartTime.Text = "Reset"
        If tpAutoTest Then
            btn_ResetStartTime.Text = "Reset ST"
        End If
        btn_ResetStartTime.Font = tFont
        btn_ResetStartTime.Size = New Size(100, 30)
        btn_ResetStartTime.TabIndex = 10002
        M4.ApplyButtonStyle(btn_ResetStartTime)
        AddHandler btn_ResetStartTime.Click, AddressOf hdlr_btn_ResetStartTime_Click
        Me.pnl_FormCtrl.Controls.Add(btn_ResetStartTime)

        btn_ResetArena = New Button
        btn_ResetArena.Text = "Reset"
        If tpAutoTest Then
            btn_ResetArena.Text = "Reset A"
        End If
        btn_ResetArena.Font = tFont
        btn_ResetArena.Size = New Size(100, 30)
        btn_ResetArena.TabIndex = 10003
        M4.ApplyButtonStyle(btn_ResetArena)
        AddHandler btn_ResetArena.Click, AddressOf hdlr_btn_ResetArena_Click
        Me.pnl_FormCtrl.Controls.Add(btn_ResetArena)

        btn_ResetHeats = New Button
        ' Unlike the other three, this button has no test-mode caption of its own.
        btn_ResetHeats.Text = "Reset Heats"
        btn_ResetHeats.Font = tFont
        btn_ResetHeats.Size = New Size(150, 30)
        btn_ResetHeats.TabIndex = 10004
        M4.ApplyButtonStyle(btn_ResetHeats)
        AddHandler btn_ResetHeats.Click, AddressOf hdlr_btn_ResetHeats_Click
        Me.pnl_FormCtrl.Controls.Add(btn_ResetHeats)


        '=====
        '===  rtbox_Info

        rtbox_Info = New RichTextBox

        ' The info text uses a fixed Arial font rather than MyFontFamily.
        rtbox_Info.Font = New Font("Arial", CSng(12), FontStyle.Bold Or FontStyle.Italic)

        rtbox_Info.ReadOnly = True
        rtbox_Info.TabStop = False
        rtbox_Info.AcceptsTab = False
        rtbox_Info.BorderStyle = BorderStyle.None

        ' With the panel's own back colour and no border, the read-only text reads as a plain
        ' note.
        rtbox_Info.BackColor = Me.pnl_FormCtrl.BackColor

        Dim MsgA As String = "Using the default values will update some or all of the individual values." & vbCrLf
        Dim MsgB As String = "You should set the default values first." & vbCrLf
        Dim MsgC As String = "Then adjust those individual values that need to be different."

        rtbox_Info.Text = MsgA & MsgB & MsgC

        Me.pnl_FormCtrl.Controls.Add(rtbox_Info)
    End Sub

    ''' <summary>
    ''' Creates any missing per-heat controls and left-side row captions in the shared Form14
    ''' registry and adds them to the data panel. An existing entry is kept as it is, so a second
    ''' call after Reset Heats only adds controls for new session and heat slots. Controls of slots
    ''' no longer in the snapshot stay in the panel; PositionDataPanelControls hides them.
    ''' </summary>
    Private Sub CreateDataPanelControls()

        ' One pair of row captions, 'Start time:' and 'Arena:', for each heat row, up to the
        ' largest heat count of any session.
        For h = 1 To MaxUsedHeatsF14
            If Form14.lbl2_LeftSideStartTimeLabel(h) Is Nothing Then
                Form14.lbl2_LeftSideStartTimeLabel(h) = New Label
                Form14.lbl2_LeftSideStartTimeLabel(h).Font = New Font(MyFontFamily, CSng(DefaultFontInfoText), FontStyle.Bold Or FontStyle.Italic)
                Form14.lbl2_LeftSideStartTimeLabel(h).Text = "Start time:"
                Form14.lbl2_LeftSideStartTimeLabel(h).AutoSize = True
                Me.pnl_FormData.Controls.Add(Form14.lbl2_LeftSideStartTimeLabel(h))

            End If

            If Form14.lbl2_LeftSideArenaLabel(h) Is Nothing Then
                Form14.lbl2_LeftSideArenaLabel(h) = New Label
                Form14.lbl2_LeftSideArenaLabel(h).Font = New Font(MyFontFamily, CSng(DefaultFontInfoText), FontStyle.Bold Or FontStyle.Italic)
                Form14.lbl2_LeftSideArenaLabel(h).Text = "Arena:"
                Form14.lbl2_LeftSideArenaLabel(h).AutoSize = True
                Me.pnl_FormData.Controls.Add(Form14.lbl2_LeftSideArenaLabel(h))

            End If

        Next


        For s = 1 To Comp.TotNumSessionsF14

            '===  Create all general controls
            If Form14.lbl2_Session(s) Is Nothing Then
                Form14.lbl2_Session(s) = New Label
                Form14.lbl2_Session(s).Font = New Font(MyFontFamily, CSng(DefaultFontSessionLabels), FontStyle.Bold Or FontStyle.Italic)
                Form14.lbl2_Session(s).AutoSize = True
                ' The session caption comes from the snapshot taken in InitiateLocals1;
                ' PopulateControls sets it again on each fill.
                Form14.lbl2_Session(s).Text = Comp.SessionLabelF14(s)
                Me.pnl_FormData.Controls.Add(Form14.lbl2_Session(s))
            End If

            For h = 1 To CInt(Comp.NumHeatsF14(s))
                ' The slot is tested one control at a time, so a slot that is only partly filled
                ' gets just the missing controls.
                If Form14.lbl2_Heat(s, h) Is Nothing Then

                    Form14.lbl2_Heat(s, h) = New Label
                    Form14.lbl2_Heat(s, h).Font = New Font(MyFontFamily, CSng(DefaultFontHeatLabels), FontStyle.Bold Or FontStyle.Italic)
                    Form14.lbl2_Heat(s, h).AutoSize = True
                    Form14.lbl2_Heat(s, h).Text = Comp.HeatLabelF14(s, h)
                    Form14.lbl2_Heat(s, h).ForeColor = Color.Black
                    Me.pnl_FormData.Controls.Add(Form14.lbl2_Heat(s, h))
                End If

                If Form14.tbox2_StartWeekDay(s, h) Is Nothing Then

                    Form14.tbox2_StartWeekDay(s, h) = New TextBox
                    ' Name and AccessibleName both carry 'session.heat', for example '2.3'. The
                    ' Leave handlers split AccessibleName and the picker handler splits Name to
                    ' find the slot.
                    Form14.tbox2_StartWeekDay(s, h).Name = CStr(s) & "." & CStr(h)
                    Form14.tbox2_StartWeekDay(s, h).Font = Me.tbox_DefaultWeekday.Font
                    Form14.tbox2_StartWeekDay(s, h).Width = Me.tbox_DefaultWeekday.Width
                    Form14.tbox2_StartWeekDay(s, h).AccessibleName = CStr(s) & "." & CStr(h)
                    ' Heat weekday boxes have no TextChanged handler: a heat value is taken only
                    ' on Leave, and only when it differs from Comp.
                    AddHandler Form14.tbox2_StartWeekDay(s, h).MouseDown, AddressOf commonhdlr_tbox_IndividualWeekday_MouseDown
                    AddHandler Form14.tbox2_StartWeekDay(s, h).KeyPress, AddressOf commonhdlr_tbox_IndividualWeekday_KeyPress
                    AddHandler Form14.tbox2_StartWeekDay(s, h).Leave, AddressOf commonhdlr_tbox_IndividualWeekday_Leave
                    Me.pnl_FormData.Controls.Add(Form14.tbox2_StartWeekDay(s, h))

                End If

                If Form14.dtp2_StartDateTime(s, h) Is Nothing Then

                    Form14.dtp2_StartDateTime(s, h) = New DateTimePicker
                    Form14.dtp2_StartDateTime(s, h).Name = CStr(s) & "." & CStr(h)
                    ' Copies format, font, spinner mode and date range from the default picker, so
                    ' every time picker on the page behaves alike.
                    Form14.dtp2_StartDateTime(s, h).Format = dtp_DefaultStartTime.Format
                    Form14.dtp2_StartDateTime(s, h).CustomFormat = dtp_DefaultStartTime.CustomFormat
                    Form14.dtp2_StartDateTime(s, h).Font = dtp_DefaultStartTime.Font
                    Form14.dtp2_StartDateTime(s, h).ShowUpDown = dtp_DefaultStartTime.ShowUpDown
                    Form14.dtp2_StartDateTime(s, h).MinDate = dtp_DefaultStartTime.MinDate
                    Form14.dtp2_StartDateTime(s, h).MaxDate = dtp_DefaultStartTime.MaxDate
                    Form14.dtp2_StartDateTime(s, h).AccessibleName = CStr(s) & "." & CStr(h)
                    AddHandler Form14.dtp2_StartDateTime(s, h).ValueChanged, AddressOf hdlr_dtp_StartDateTime_ValueChanged
                    Me.pnl_FormData.Controls.Add(Form14.dtp2_StartDateTime(s, h))
                End If

                If Form14.tbox2_Arena(s, h) Is Nothing Then
                    Form14.tbox2_Arena(s, h) = New TextBox
                    Form14.tbox2_Arena(s, h).Name = CStr(s) & "." & CStr(h)
                    Form14.tbox2_Arena(s, h).Font = Me.tbox_DefaultArena.Font
                    Form14.tbox2_Arena(s, h).AccessibleName = CStr(s) & "." & CStr(h)
                    ' Arena boxes follow the same pattern as the weekday boxes: MouseDown,
                    ' KeyPress and Leave, with the value taken on Leave.
                    AddHandler Form14.tbox2_Arena(s, h).MouseDown, AddressOf commonhdlr_tbox_IndividualArena_MouseDown
                    AddHandler Form14.tbox2_Arena(s, h).KeyPress, AddressOf commonhdlr_tbox_IndividualArena_KeyPress
                    AddHandler Form14.tbox2_Arena(s, h).Leave, AddressOf commonhdlr_tbox_IndividualArena_Leave
                    Me.pnl_FormData.Controls.Add(Form14.tbox2_Arena(s, h))

                End If
            Next h
        Next s

    End Sub


    ''' <summary>
    ''' Lays out the control panel from left to right. Each default column starts after the wider of
    ''' its label and its input, plus SpaceBetweenDefaultControls. The inputs go 5 px under their
    ''' labels and the reset buttons 10 px under the inputs, and the info box takes the space to the
    ''' right of Reset Heats. It also enables or disables the default arena box to match
    ''' Comp.UseArena.
    ''' </summary>
    Private Sub PositionCtrlPanelControls()

        lbl_Heading.Location = New Point(MarginX1, MarginY)

        ' Print sits 20 px from the right edge of the panel, level with the heading.
        btn_Print.Location = New Point(pnl_FormCtrl.ClientRectangle.Width - 20 - btn_Print.Width, lbl_Heading.Location.Y)

        CurX = 40
        CurY = lbl_Heading.Location.Y + lbl_Heading.Height + SpaceBelowHeading

        Dim DefaultTimeWidth As Integer
        ' The default picker is sized to its text plus 12 px; PositionDataPanelControls then gives
        ' every heat picker this same width.
        DefaultTimeWidth = M4.ControlTextWidth(dtp_DefaultStartTime)
        dtp_DefaultStartTime.Width = DefaultTimeWidth + 12

        lbl_DefaultWeekday.Location = New Point(CurX, CurY)

        ' Example: a 110 px label over a 95 px box puts the next column at 40 + 110 + 25 = 175.
        If lbl_DefaultWeekday.Width > tbox_DefaultWeekday.Width Then
            CurX = lbl_DefaultWeekday.Location.X + lbl_DefaultWeekday.Width + SpaceBetweenDefaultControls
        Else
            CurX = tbox_DefaultWeekday.Location.X + tbox_DefaultWeekday.Width + SpaceBetweenDefaultControls
        End If

        lbl_DefaultStartTime.Location = New Point(CurX, CurY)

        If lbl_DefaultStartTime.Width > dtp_DefaultStartTime.Width Then
            CurX = lbl_DefaultStartTime.Location.X + lbl_DefaultStartTime.Width + SpaceBetweenDefaultControls
        Else
            CurX = dtp_DefaultStartTime.Location.X + dtp_DefaultStartTime.Width + SpaceBetweenDefaultControls
        End If

        lbl_DefaultArena.Location = New Point(CurX, CurY)

        CurY = lbl_DefaultWeekday.Location.Y + lbl_DefaultWeekday.Height + 5

        ' The arena default stays visible but greyed out when arenas are off, while the heat arena
        ' boxes are hidden.
        If Comp.UseArena Then
            Me.lbl_DefaultArena.Enabled = True
            Me.tbox_DefaultArena.Enabled = True

        Else
            Me.lbl_DefaultArena.Enabled = False
            Me.tbox_DefaultArena.Enabled = False

        End If

        CurX = lbl_DefaultWeekday.Location.X

        tbox_DefaultWeekday.Location = New Point(CurX, CurY)

        CurX = lbl_DefaultStartTime.Location.X

        dtp_DefaultStartTime.Location = New Point(CurX, CurY)

        CurX = lbl_DefaultArena.Location.X

        tbox_DefaultArena.Location = New Point(CurX, CurY)


        ' The checkbox follows the arena column with the same rule: after the wider of label and
        ' box, plus 25.
        If lbl_DefaultArena.Width > tbox_DefaultArena.Width Then
            CurX = lbl_DefaultArena.Location.X + lbl_DefaultArena.Width + SpaceBetweenDefaultControls
        Else
            CurX = tbox_DefaultArena.Location.X + tbox_DefaultArena.Width + SpaceBetweenDefaultControls
        End If

        chbox_UseArena.Location = New Point(CurX, CurY)

        btn_ResetWeekday.Location = New Point(tbox_DefaultWeekday.Location.X, tbox_DefaultWeekday.Location.Y + tbox_DefaultWeekday.Height + 10)
        btn_ResetStartTime.Location = New Point(dtp_DefaultStartTime.Location.X, dtp_DefaultStartTime.Location.Y + dtp_DefaultStartTime.Height + 10)
        btn_ResetArena.Location = New Point(tbox_DefaultArena.Location.X, tbox_DefaultArena.Location.Y + tbox_DefaultArena.Height + 10)
        ' Reset Heats shares the checkbox's column and the row of the other reset buttons.
        btn_ResetHeats.Location = New Point(chbox_UseArena.Location.X, btn_ResetWeekday.Location.Y)

        ' The info box spans from 40 px right of Reset Heats to 20 px short of the right and
        ' bottom edges of the panel.
        rtbox_Info.Location = New Point(btn_ResetHeats.Location.X + btn_ResetHeats.Width + 40, lbl_DefaultWeekday.Location.Y + 10)
        rtbox_Info.Width = pnl_FormCtrl.ClientSize.Width - rtbox_Info.Location.X - 20
        rtbox_Info.Height = pnl_FormCtrl.ClientSize.Height - rtbox_Info.Location.Y - 20

    End Sub

    ''' <summary>
    ''' Lays out the heat grid: a left column of row captions, then one column per snapshot session
    ''' with the session caption on top and, for each heat, a heat caption, a weekday box with the
    ''' time picker beside it, and an arena box below when arenas are used. It then sizes and
    ''' centres the form. Every label, box and picker is hidden first and only those in the current
    ''' snapshot are shown again, which is how heats dropped by Reset Heats disappear.
    ''' </summary>
    Private Sub PositionDataPanelControls()

        '===  Before setting up the panel make all controls invisible
        For Each ctl As Control In Me.pnl_FormData.Controls
            If TypeOf ctl Is Label Then
                DirectCast(ctl, Label).Visible = False
            End If
            If TypeOf ctl Is TextBox Then
                DirectCast(ctl, TextBox).Visible = False
            End If
            If TypeOf ctl Is DateTimePicker Then
                DirectCast(ctl, DateTimePicker).Visible = False
            End If

        Next

        CurX = MarginX1
        ' Row captions start level with the first weekday box of each column:
        ' SpaceBelowDefaultControls (25) equals MarginY (25), and the session caption height, 20,
        ' the heat caption height and 1 match the steps the column loop takes;
        ' ExtraSpaceAboveLeftSideLabels adds 0. Heights are read from slot (1,1), so that slot
        ' must exist.
        CurY = SpaceBelowDefaultControls + Form14.lbl2_Session(1).Height + SpaceBelowSessionLabel + Form14.lbl2_Heat(1, 1).Height + SpaceBelowHeatLabel + ExtraSpaceAboveLeftSideLabels

        ' Each pass moves down one heat block, using the heights of slot (1,1) for every row, so
        ' all rows are expected to have the same heights.
        For h = 1 To MaxUsedHeatsF14
            Form14.lbl2_LeftSideStartTimeLabel(h).Visible = True
            Form14.lbl2_LeftSideStartTimeLabel(h).Location = New Point(CurX, CurY)

            CurY = CurY + Form14.tbox2_StartWeekDay(1, 1).Height + SpaceBetweenTimeAndArena
            ' With arenas the step is weekday box + 5 + arena box + 25 + heat caption + 1;
            ' without, the 5 px gap and the arena box drop out. Both match what the column loop
            ' does for each heat.
            If Comp.UseArena Then
                Form14.lbl2_LeftSideArenaLabel(h).Visible = True
                Form14.lbl2_LeftSideArenaLabel(h).Location = New Point(CurX, CurY)
                CurY = CurY + Form14.tbox2_Arena(1, 1).Height + ExtraSpaceBelowHeats + Form14.lbl2_Heat(1, 1).Height + SpaceBelowHeatLabel

            Else
                Form14.lbl2_LeftSideArenaLabel(h).Visible = False

                CurY = CurY - SpaceBetweenTimeAndArena + ExtraSpaceBelowHeats + Form14.lbl2_Heat(1, 1).Height + SpaceBelowHeatLabel

            End If

        Next

        ' Tab indexes of the data fields start at 1001 and count up across the grid, session by
        ' session and heat by heat.
        Dim FieldNum As Integer
        FieldNum = 1000


        '===
        '===  Position Session labels and the controls of each heat
        '===

        For s = 1 To Comp.TotNumSessionsF14

            ' Session 1 starts at MarginX2. Each later session starts 50 px to the right of the
            ' previous session's first time picker, so heat 1 of every session must exist.
            CurX = MarginX2

            If s > 1 Then
                CurX = Form14.dtp2_StartDateTime(s - 1, 1).Location.X + Form14.dtp2_StartDateTime(s - 1, 1).Width + SpaceBetweenSessions
            End If

            CurY = MarginY

            Form14.lbl2_Session(s).Visible = True
            Form14.lbl2_Session(s).Location = New Point(CurX, CurY)

            CurY = Form14.lbl2_Session(s).Location.Y + Form14.lbl2_Session(s).Height + SpaceBelowSessionLabel

            For h = 1 To CInt(Comp.NumHeatsF14(s))

                Form14.lbl2_Heat(s, h).Visible = True
                Form14.lbl2_Heat(s, h).Location = New Point(CurX, CurY)

                ' The weekday box goes 1 px (SpaceBelowHeatLabel) under the heat caption.
                CurY = Form14.lbl2_Heat(s, h).Location.Y + Form14.lbl2_Heat(s, h).Height + SpaceBelowHeatLabel

                FieldNum = FieldNum + 1

                Form14.tbox2_StartWeekDay(s, h).Visible = True
                Form14.tbox2_StartWeekDay(s, h).Location = New Point(CurX, CurY)
                ' With arenas, session 1 heat 1 gets 1001, 1002 and 1003 for weekday, time and
                ' arena; without arenas, the next heat's weekday takes 1003.
                Form14.tbox2_StartWeekDay(s, h).TabIndex = FieldNum

                ' The time picker sits 5 px to the right of the weekday box on the same line.
                CurX = Form14.tbox2_StartWeekDay(s, h).Location.X + Form14.tbox2_StartWeekDay(s, h).Width + SpaceBetweenWeekdayAndTime

                FieldNum = FieldNum + 1

                Form14.dtp2_StartDateTime(s, h).Visible = True
                Form14.dtp2_StartDateTime(s, h).Location = New Point(CurX, CurY)

                ' CurX goes back to the column's left edge for the arena box and the next heat,
                ' using the same rule as at the top of the session.
                CurX = MarginX2

                If s > 1 Then
                    CurX = Form14.dtp2_StartDateTime(s - 1, 1).Location.X + Form14.dtp2_StartDateTime(s - 1, 1).Width + SpaceBetweenSessions
                End If

                ' All heat pickers take the width measured for the default picker.
                Form14.dtp2_StartDateTime(s, h).Width = dtp_DefaultStartTime.Width

                Form14.dtp2_StartDateTime(s, h).TabIndex = FieldNum

                CurY = Form14.tbox2_StartWeekDay(s, h).Location.Y + Form14.tbox2_StartWeekDay(s, h).Height + SpaceBetweenTimeAndArena

                If Comp.UseArena Then
                    FieldNum = FieldNum + 1

                    Form14.tbox2_Arena(s, h).Visible = True
                    Form14.tbox2_Arena(s, h).Location = New Point(CurX, CurY)
                    CurY = Form14.tbox2_Arena(s, h).Location.Y + Form14.tbox2_Arena(s, h).Height + ExtraSpaceBelowHeats
                    ' The arena box spans the weekday box, the gap and the picker, so its right
                    ' edge lines up with the picker's right edge.
                    Form14.tbox2_Arena(s, h).Width = Form14.tbox2_StartWeekDay(s, h).Width + SpaceBetweenWeekdayAndTime + Form14.dtp2_StartDateTime(s, h).Width

                    Form14.tbox2_Arena(s, h).TabIndex = FieldNum

                Else
                    Form14.tbox2_Arena(s, h).Visible = False

                    ' Without arenas the next heat caption starts 25 px below the weekday box.
                    CurY = Form14.tbox2_StartWeekDay(s, h).Location.Y + Form14.tbox2_StartWeekDay(s, h).Height + ExtraSpaceBelowHeats

                End If

            Next

        Next

        '===  Size the form to its contents
        Dim IdealClientSizeWidth As Integer = 0

        ' Form width is the larger of the right end of the control row (the checkbox) and the
        ' right end of the last session column, plus 60, capped at 50 px less than the main
        ' window's client width.
        If IdealClientSizeWidth < chbox_UseArena.Location.X + chbox_UseArena.Width Then
            IdealClientSizeWidth = chbox_UseArena.Location.X + chbox_UseArena.Width
        End If

        If IdealClientSizeWidth < Form14.dtp2_StartDateTime(Comp.TotNumSessionsF14, 1).Location.X + Form14.dtp2_StartDateTime(Comp.TotNumSessionsF14, 1).Width Then
            IdealClientSizeWidth = Form14.dtp2_StartDateTime(Comp.TotNumSessionsF14, 1).Location.X + Form14.dtp2_StartDateTime(Comp.TotNumSessionsF14, 1).Width
        End If

        IdealClientSizeWidth = IdealClientSizeWidth + 60

        If IdealClientSizeWidth > M11.F0.ClientRectangle.Width - 50 Then
            IdealClientSizeWidth = M11.F0.ClientRectangle.Width - 50
        End If

        Me.Width = IdealClientSizeWidth

        '===

        Dim IdealClientSizeHeight As Integer = 0

        If Comp.UseArena Then
            ' Height is taken from the bottom control of the last heat in the session with the
            ' most heats, plus 20; the next steps add 60 and cap it at 100 px less than the main
            ' window's client height, and the panels scroll for the rest.
            IdealClientSizeHeight = Form14.tbox2_Arena(SessionWithMaxUsedHeatsF14, MaxUsedHeatsF14).Location.Y + Form14.tbox2_Arena(SessionWithMaxUsedHeatsF14, MaxUsedHeatsF14).Height + 20

        Else
            IdealClientSizeHeight = Form14.tbox2_StartWeekDay(SessionWithMaxUsedHeatsF14, MaxUsedHeatsF14).Location.Y + Form14.tbox2_StartWeekDay(SessionWithMaxUsedHeatsF14, MaxUsedHeatsF14).Height + 20

        End If

        IdealClientSizeHeight = IdealClientSizeHeight + 60

        If IdealClientSizeHeight > M11.F0.ClientRectangle.Height - 100 Then
            IdealClientSizeHeight = M11.F0.ClientRectangle.Height - 100
        End If

        Me.Height = IdealClientSizeHeight
        ' Centres the form horizontally in the main window, 75 px from its top.
        Me.Location = New Point(CInt(M11.F0.ClientRectangle.Width / 2) - CInt(Me.ClientRectangle.Width / 2), 75)
        ' A maximised form keeps its maximised bounds on Windows; Mono moves it, and a new size puts it back.
        Me.Height = IdealClientSizeHeight

        ' In test mode records the new screen positions of the inputs right after the layout.
        Call DumpControlCoordinates()

        pnl_FormData.Refresh()

    End Sub

    ''' <summary>
    ''' Copies the defaults and every heat value from Comp into the controls and sets the baselines
    ''' used by the time rounding.
    ''' </summary>
    Private Sub PopulateControls()

        '== populate the controls

        Me.tbox_DefaultWeekday.Text = Comp.DefaultStartWeekday
        Me.dtp_DefaultStartTime.Value = Comp.DefaultStartTime
        Me.tbox_DefaultArena.Text = Comp.DefaultArena

        ' The baselines are set to the displayed values, so the first step of any picker is judged
        ' against what the user sees.
        mPrevDate = Me.dtp_DefaultStartTime.Value
        ' ReDim without Preserve gives indexes 0 to TotNumSessionsF14 and 0 to MaxUsedHeatsF14 and
        ' drops the old baselines; only the slots from 1 up are used, and the loop below fills all
        ' of them again.
        ReDim mPrevDate2(Comp.TotNumSessionsF14, MaxUsedHeatsF14)
        For s = 1 To Comp.TotNumSessionsF14
            For h = 1 To CInt(Comp.NumHeatsF14(s))
                mPrevDate2(s, h) = Comp.HeatStartTime(s, h)
            Next
        Next


        '===  Populate all the heat related stuff

        For s = 1 To Comp.TotNumSessionsF14
            Form14.lbl2_Session(s).Text = Comp.SessionLabelF14(s)
            For h = 1 To CInt(Comp.NumHeatsF14(s))

                Form14.lbl2_Heat(s, h).Text = Comp.HeatLabelF14(s, h)
                Form14.tbox2_StartWeekDay(s, h).Text = Comp.HeatStartWeekday(s, h)
                Form14.dtp2_StartDateTime(s, h).Value = Comp.HeatStartTime(s, h)

                ' Arena boxes are left as they are when arenas are off; they are hidden then.
                If Comp.UseArena Then
                    Form14.tbox2_Arena(s, h).Text = Comp.HeatArena(s, h)
                End If

            Next

        Next

    End Sub


    Private Sub CreateControls()

    End Sub

    Private Sub PositionControls()

    End Sub

    Private Sub ConfigAllValuesAreEqualToDefault()

    End Sub

    Private Sub ProcessUserInputTimeArena()

        Dim UserResponse As DialogResult = Nothing
        Dim SaveRequired As Boolean = False
        Dim Heading As String

        Heading = "Configure Start Time and Arena"


        '===  Does the information on this page need saving
        If UserResponse = DialogResult.OK AndAlso Not SaveRequired Then

            If M12.spDisSaveMsg1 Then
                UserResponse = DialogResult.OK
            Else
                '===  This Msg box displays the global for Don't show this message again
                Dim SupressMsg(0) As Boolean
                Dim MyDialog As New frm_SaveConfirm2(Me.Name, "N/A", Heading, SupressMsg)
                UserResponse = MyDialog.ShowDialog
                MyDialog.Dispose()

                If SupressMsg(0) Then
                    M12.spDisSaveMsg1 = True
                End If

            End If

        End If

        If UserResponse = DialogResult.Yes Or UserResponse = DialogResult.OK Or UserResponse = DialogResult.Cancel Then

        ElseIf M12.tpAutoTest Then
            MsgBox("Internal Error! Invalid UserResponce = " & CStr(CInt(UserResponse)))
        End If

    End Sub
    Public Sub hdlr_tbox_DefaultWeekday_MouseDown(sender As Object, e As MouseEventArgs)

    End Sub

    Private Sub hdlr_tbox_DefaultWeekday_KeyPress(sender As Object, e As KeyPressEventArgs)

    End Sub

    ''' <summary>
    ''' Runs the full default-to-heats update on every keystroke: typing 'Mon' runs it for 'M', 'Mo'
    ''' and 'Mon', and each run overwrites all non-manual heats.
    ''' </summary>
    Private Sub hdlr_tbox_DefaultWeekday_TextChanged(sender As Object, e As EventArgs)
        If ThisFormIsLoading = False Then
            Call ProcessUserInputDefaultWeekday()

        End If

    End Sub

    ''' <summary>
    ''' Stores the default weekday in Comp and copies it into every heat whose weekday was not
    ''' edited by hand. The first run while some heats are manual asks once whether all manual flags
    ''' should be dropped so every heat is overwritten; that answer stands until Reset Weekday sets
    ''' the question up again.
    ''' </summary>
    Private Sub ProcessUserInputDefaultWeekday()

        If ThisFormIsLoading = False Then

            ' Nothing for an enum gives its zero value, DialogResult.None, so the Cancel checks
            ' below pass unless something sets UserResponse to Cancel.
            Dim UserResponse As DialogResult = Nothing
            Dim dropTimeArena As Boolean = False
            Dim dropWorkers As Boolean = False

            Dim closeTpi As Boolean = False
            Dim closeRace As Boolean = False
            Dim closeDraw As Boolean = False

            Dim closeFinals As Boolean = False
            Dim closeOss As Boolean = False
            Dim closeSigns As Boolean = False
            Dim closeWorkers As Boolean = False
            Dim closeTimeArena As Boolean = False
            Dim dropRace As Boolean = False

            Dim dropTpi As Boolean = False
            Dim dropDraw As Boolean = False
            Dim dropFinals As Boolean = False
            Dim dropOss As Boolean = False
            Dim dropSigns As Boolean = False

            Dim ActionMsgArray(M12.sp_TotNumFormsInSlot) As String

            Call M4.PreFormsClosed(1)


            If UserResponse <> DialogResult.Cancel Then

                Comp.DefaultStartWeekday = Me.tbox_DefaultWeekday.Text

                If Comp.SomeStartWeekdaysManuallyUpdated Then

                    If UpdateAllWeekdaysMsgDisabled = False Then
                        ' The question is disabled before it is shown, so later keystrokes skip it
                        ' whatever the answer was.
                        UpdateAllWeekdaysMsgDisabled = True

                        Dim Heading As String = "Update all Weekdays"
                        Dim Msg As String
                        Msg = "One or more of the Weekdays have already been updated separately." & vbCrLf & vbCrLf
                        Msg = Msg & "Do you want to override all weekdays with the new default value or just those that have not already been updated separately?" & vbCrLf & vbCrLf
                        Msg = Msg & "Please select Yes or No."

                        ' Yes clears every manual flag, so the loop below overwrites all heats; No
                        ' leaves the manual heats as they are.
                        If M4.gpMsgBox(Msg, Heading, M14.gpMsgBoxButtons.YesNo, M14.gpMsgBoxIcon.Question, 2) = DialogResult.Yes Then
                            For s = 1 To Comp.TotNumSessionsF14
                                For h = 1 To Comp.NumHeatsF14(s)
                                    Comp.StartWeekdayManuallyUpdated(s, h) = False
                                Next
                            Next
                        End If
                    End If
                End If

                '===  Do the update
                GlobalUpdateInProgress = True
                ' Writes both the box and Comp for each non-manual heat. The flag keeps the
                ' per-heat processing from marking these heats as manual.
                For s = 1 To Comp.TotNumSessionsF14
                    For h = 1 To Comp.NumHeatsF14(s)
                        If Not Comp.StartWeekdayManuallyUpdated(s, h) Then
                            Form14.tbox2_StartWeekDay(s, h).Text = Me.tbox_DefaultWeekday.Text
                            Comp.HeatStartWeekday(s, h) = Me.tbox_DefaultWeekday.Text
                        End If
                    Next
                Next

                GlobalUpdateInProgress = False

            End If

            ' The release calls run only when one of the close flags is set.
            If UserResponse <> DialogResult.Cancel AndAlso (closeRace Or closeTpi Or closeDraw Or closeOss) Then
                Call M4x.ReleaseOpenForms1(Me.Name, 1, closeRace, closeTpi, closeDraw, closeFinals, closeOss, closeSigns, closeWorkers, closeTimeArena)
                Call M4x.ReleaseOpenForms2(Me.Name, 1, dropRace, dropTpi, dropDraw, dropFinals, dropOss, dropSigns, dropWorkers, dropTimeArena)
            End If
        End If
    End Sub


    ''' <summary>
    ''' On leaving the default weekday box the page is marked saved, the comp file is written and
    ''' the activity is logged; the heat values were already updated keystroke by keystroke.
    ''' </summary>
    Public Sub hdlr_tbox_DefaultWeekday_Leave(Sender As Object, e As EventArgs)
        If ThisFormIsLoading = False Then
            Comp.FormIsSaved(FormNum) = True

            Call WriteCompFile(M12.sp_CompFileName)

            Dim Msg As String = "Updating Default Start Weekday"
            Dim UserResponse As DialogResult = Nothing

            Call UA.AddNewUserActivity(Msg, UserResponse)
        End If
    End Sub

    Private Sub hdlr_dtp_DefaultStartTime_MouseDown(Sender As Object, e As EventArgs)

    End Sub


    ''' <remarks>Handles the change directly after the value is changed.</remarks>
    Private Sub hdlr_dtp_DefaultStartTime_ValueChanged(Sender As Object, e As EventArgs)

        ' Handles each step of the default time spinner. It snaps the new time to a 5-minute grid
        ' in the direction of the step, stores it as the default, asks once whether manual heat
        ' times should be overridden, copies it into every non-manual heat, and then saves,
        ' refreshes the menu and logs.
        If ThisFormIsLoading = False Then

            Dim UserResponse As DialogResult = Nothing
            Dim dropTimeArena As Boolean = False
            Dim dropDraw As Boolean = False

            Dim closeTpi As Boolean = False
            Dim closeRace As Boolean = False
            Dim closeDraw As Boolean = False

            Dim closeFinals As Boolean = False
            Dim closeOss As Boolean = False
            Dim closeSigns As Boolean = False
            Dim closeWorkers As Boolean = False
            Dim closeTimeArena As Boolean = False

            Dim dropFinals As Boolean = False
            Dim dropOss As Boolean = False
            Dim dropSigns As Boolean = False
            Dim dropWorkers As Boolean = False

            Dim dropTpi As Boolean = False
            Dim dropRace As Boolean = False

            Dim ActionMsgArray(M12.sp_TotNumFormsInSlot) As String
            Dim Msg As String = "Update Default Start Time"

            Call M4.PreFormsClosed(1)

            If UserResponse <> DialogResult.Cancel Then

                ' A confirmation dialog runs only if one of the drop flags is set, and its answer
                ' can cancel the change.
                If dropRace OrElse dropTpi OrElse dropDraw OrElse dropFinals OrElse dropOss Then

                    Dim MyDialog As New frm_SaveConfirm1a(Me.Name, dropRace, dropTpi, dropDraw, dropFinals, dropOss, ActionMsgArray)

                    UserResponse = MyDialog.ShowDialog()


                    MyDialog.Dispose()

                End If
            End If


            If UserResponse <> DialogResult.Cancel Then

                ' A year more than 50 years before the current one is moved forward by 100 years;
                ' for example, in year Y a value in Y-60 becomes Y+40.
                If dtp_DefaultStartTime.Value.Year < DateTime.Now.Year - 50 Then
                    dtp_DefaultStartTime.Value = dtp_DefaultStartTime.Value.AddYears(100)

                End If

                '===  Round the time to 5 minute steps
                If Not navigatingDateTimePicker Then
                    ' Set before the Value assignments below, which raise ValueChanged again. The
                    ' nested call skips the rounding and runs the remaining steps with the value
                    ' that is already rounded.
                    navigatingDateTimePicker = True
                    ' CurrentTime is the time of day alone; the grid is applied to it and the date
                    ' part is kept.
                    Dim CurrentTime As TimeSpan = Me.dtp_DefaultStartTime.Value - Me.dtp_DefaultStartTime.Value.Date
                    Dim NewTime As TimeSpan
                    ' A step of exactly +59 minutes means the minute field wrapped downward (10:00
                    ' stepped down shows 10:59), so the hour is taken back: floor((659 - 60) / 5)
                    ' * 5 = 595 minutes, that is 09:55.
                    If (Me.dtp_DefaultStartTime.Value - mPrevDate).TotalMinutes = 59 Then
                        NewTime = TimeSpan.FromMinutes(5 * Math.Floor((CurrentTime.TotalMinutes - 60) / 5))
                        Me.dtp_DefaultStartTime.Value = Me.dtp_DefaultStartTime.Value.Date + NewTime
                    ElseIf Me.dtp_DefaultStartTime.Value > mPrevDate Then
                        ' A step up rounds up: 10:00 to 10:01 gives ceiling(601 / 5) * 5 = 605
                        ' minutes, that is 10:05.
                        NewTime = TimeSpan.FromMinutes(5 * Math.Ceiling(CurrentTime.TotalMinutes / 5))
                        Me.dtp_DefaultStartTime.Value = Me.dtp_DefaultStartTime.Value.Date + NewTime
                    Else
                        ' A step down, or no change, rounds down: 10:05 to 10:04 gives floor(604 /
                        ' 5) * 5 = 600 minutes, that is 10:00.
                        NewTime = TimeSpan.FromMinutes(5 * Math.Floor(CurrentTime.TotalMinutes / 5))
                        Me.dtp_DefaultStartTime.Value = Me.dtp_DefaultStartTime.Value.Date + NewTime
                    End If
                    Comp.DefaultStartTime = Me.dtp_DefaultStartTime.Value
                    navigatingDateTimePicker = False
                End If

                ' Becomes the baseline for judging the next step.
                mPrevDate = Me.dtp_DefaultStartTime.Value

                '===  Ensures only one msg to update all.
                If Comp.SomeStartTimesManuallyUpdated Then

                    ' Asked once per column, as for the weekday; Reset Start Time sets the
                    ' question up again.
                    If UpdateAllStartTimesMsgDisabled = False Then

                        UpdateAllStartTimesMsgDisabled = True

                        Dim Heading As String = "Update all Start Times"
                        Dim Msg2 As String

                        Msg2 = "One or more of the Start Times have already been updated separately." & vbCrLf & vbCrLf
                        Msg2 = Msg2 & "Do you want to override all Start Times with the new default value or just those that have not already been updated separately?" & vbCrLf & vbCrLf
                        Msg2 = Msg2 & "Please select Yes or No."

                        If M4.gpMsgBox(Msg2, Heading, M14.gpMsgBoxButtons.YesNo, M14.gpMsgBoxIcon.Question, 2) = DialogResult.Yes Then
                            For s = 1 To Comp.TotNumSessionsF14
                                For h = 1 To Comp.NumHeatsF14(s)
                                    Comp.StartTimeManuallyUpdated(s, h) = False
                                Next
                            Next
                        End If
                    End If
                End If


                '===  Do the update
                GlobalUpdateInProgress = True
                ' Sets Comp, the heat picker and that heat's baseline together. With
                ' GlobalUpdateInProgress set, the heat picker's own ValueChanged returns at once,
                ' so these heats stay non-manual and keep following the default.
                For s = 1 To Comp.TotNumSessionsF14
                    For h = 1 To Comp.NumHeatsF14(s)
                        If Not Comp.StartTimeManuallyUpdated(s, h) Then
                            Comp.HeatStartTime(s, h) = Comp.DefaultStartTime
                            Form14.dtp2_StartDateTime(s, h).Value = Comp.DefaultStartTime
                            mPrevDate2(s, h) = Comp.DefaultStartTime
                        End If
                    Next
                Next

                GlobalUpdateInProgress = False

            End If

            If UserResponse <> DialogResult.Cancel AndAlso (closeRace Or closeTpi Or closeDraw Or closeOss) Then
                Call M4x.ReleaseOpenForms1(Me.Name, 1, closeRace, closeTpi, closeDraw, closeFinals, closeOss, closeSigns, closeWorkers, closeTimeArena)
                Call M4x.ReleaseOpenForms2(Me.Name, 1, dropRace, dropTpi, dropDraw, dropFinals, dropOss, dropSigns, dropWorkers, dropTimeArena)
            End If

            ' Save, menu refresh and snapshot dump happen only when the change was not cancelled;
            ' the activity log below records either outcome.
            If UserResponse <> DialogResult.Cancel Then
                Comp.FormIsSaved(FormNum) = True
                Call WriteCompFile(M12.sp_CompFileName)

                Call F0.UpdateMainMenuItems9()

                Call DumpSnapShotFormInfo("DefaultStartTimeChange")
            End If

            '=== write to activity log.
            Call UA.AddNewUserActivity(Msg, UserResponse)

            ' Focus goes back to the spinner, so further arrow keys keep stepping the default
            ' time.
            Me.dtp_DefaultStartTime.Focus()

        End If

    End Sub

    Private Sub hdlr_dtp_DefaultStartTime_Leave(Sender As Object, e As EventArgs)

    End Sub

    Public Sub hdlr_tbox_DefaultArena_MouseDown(sender As Object, e As MouseEventArgs)

    End Sub

    Private Sub hdlr_tbox_DefaultArena_KeyPress(sender As Object, e As KeyPressEventArgs)

    End Sub
    Private Sub hdlr_tbox_DefaultArena_TextChanged(sender As Object, e As EventArgs)
        If ThisFormIsLoading = False Then
            ' Like the weekday default, this runs the full update on every keystroke once loading
            ' is over.
            Call ProcessUserInputDefaultArena()

        End If

    End Sub

    ''' <summary>
    ''' Same flow as the default weekday: store the default in Comp, ask once about manually set
    ''' arenas, then copy the default into every heat whose arena is not manual.
    ''' </summary>
    Private Sub ProcessUserInputDefaultArena()

        If ThisFormIsLoading = False Then

            Dim UserResponse As DialogResult = Nothing
            Dim dropTimeArena As Boolean = False
            Dim dropWorkers As Boolean = False

            Dim closeTpi As Boolean = False
            Dim closeRace As Boolean = False
            Dim closeDraw As Boolean = False

            Dim closeFinals As Boolean = False
            Dim closeOss As Boolean = False
            Dim closeSigns As Boolean = False
            Dim closeWorkers As Boolean = False
            Dim closeTimeArena As Boolean = False
            Dim dropRace As Boolean = False

            Dim dropTpi As Boolean = False
            Dim dropDraw As Boolean = False
            Dim dropFinals As Boolean = False
            Dim dropOss As Boolean = False
            Dim dropSigns As Boolean = False

            Dim ActionMsgArray(M12.sp_TotNumFormsInSlot) As String

            Call M4.PreFormsClosed(1)


            If UserResponse <> DialogResult.Cancel Then

                Comp.DefaultArena = Me.tbox_DefaultArena.Text


                If Comp.SomeArenasManuallyUpdated Then

                    If UpdateAllArenasMsgDisabled = False Then
                        ' Disabled before asking, so the question appears once per session of
                        ' edits until Reset Arena sets it up again.
                        UpdateAllArenasMsgDisabled = True

                        Dim Heading As String = "Update all Arenas"
                        Dim Msg As String

                        Msg = "One or more of the Arenas have already been updated separately." & vbCrLf & vbCrLf
                        Msg = Msg & "Do you want to override all Arenas with the new default value or just those that have not already been updated separately?" & vbCrLf & vbCrLf
                        Msg = Msg & "Please select Yes or No."

                        If M4.gpMsgBox(Msg, Heading, M14.gpMsgBoxButtons.YesNo, M14.gpMsgBoxIcon.Question, 2) = DialogResult.Yes Then

                            For s = 1 To Comp.TotNumSessionsF14
                                For h = 1 To Comp.NumHeatsF14(s)
                                    Comp.ArenaManuallyUpdated(s, h) = False
                                Next
                            Next
                        End If
                    End If
                End If

                '===  Do the update
                GlobalUpdateInProgress = True

                ' The heat arena boxes are written even while hidden, so switching arenas on later
                ' shows current values.
                For s = 1 To Comp.TotNumSessionsF14
                    For h = 1 To Comp.NumHeatsF14(s)
                        If Not Comp.ArenaManuallyUpdated(s, h) Then
                            Form14.tbox2_Arena(s, h).Text = Me.tbox_DefaultArena.Text
                            Comp.HeatArena(s, h) = Me.tbox_DefaultArena.Text
                        End If
                    Next
                Next

                GlobalUpdateInProgress = False


            End If

            If UserResponse <> DialogResult.Cancel AndAlso (closeRace Or closeTpi Or closeDraw Or closeOss) Then
                Call M4x.ReleaseOpenForms1(Me.Name, 1, closeRace, closeTpi, closeDraw, closeFinals, closeOss, closeSigns, closeWorkers, closeTimeArena)
                Call M4x.ReleaseOpenForms2(Me.Name, 1, dropRace, dropTpi, dropDraw, dropFinals, dropOss, dropSigns, dropWorkers, dropTimeArena)
            End If
        End If
    End Sub

    ''' <summary>
    ''' On leaving the default arena box the page is marked saved, the comp file is written and the
    ''' activity is logged.
    ''' </summary>
    Public Sub hdlr_tbox_DefaultArena_Leave(Sender As Object, e As EventArgs)
        If ThisFormIsLoading = False Then
            Comp.FormIsSaved(FormNum) = True

            Call WriteCompFile(M12.sp_CompFileName)

            Dim Msg As String = "Updating Default Start Arena"
            Dim UserResponse As DialogResult = Nothing

            Call UA.AddNewUserActivity(Msg, UserResponse)
        End If
    End Sub

    ''' <summary>
    ''' Switches arena entry on or off for the whole page. It stores the choice in Comp and saves,
    ''' then lays out both panels again, because arena boxes, row captions, tab order, borders and
    ''' the form height all depend on it.
    ''' </summary>
    Private Sub hdlr_chbox_UseArena_CheckedChanged(sender As Object, e As EventArgs)

        If ThisFormIsLoading = False Then

            ' Painting is held off while the layout changes and allowed again just before the
            ' panels are repositioned and refreshed.
            DoNotPaint = True

            Dim UserResponse As DialogResult = Nothing
            Dim dropTimeArena As Boolean = False
            Dim dropDraw As Boolean = False

            Dim closeTpi As Boolean = False
            Dim closeRace As Boolean = False
            Dim closeDraw As Boolean = False

            Dim closeFinals As Boolean = False
            Dim closeOss As Boolean = False
            Dim closeSigns As Boolean = False
            Dim closeWorkers As Boolean = False
            Dim closeTimeArena As Boolean = False

            Dim dropFinals As Boolean = False
            Dim dropOss As Boolean = False
            Dim dropSigns As Boolean = False
            Dim dropWorkers As Boolean = False

            Dim dropRace As Boolean = False
            Dim dropTpi As Boolean = False

            Dim ActionMsgArray(M12.sp_TotNumFormsInSlot) As String
            Dim Msg As String = "Enable or Disable the use of Specifying an Arena"

            Call M4.PreFormsClosed(1)

            If UserResponse <> DialogResult.Cancel Then

                If dropRace OrElse dropTpi OrElse dropDraw OrElse dropFinals OrElse dropOss Then

                    Dim MyDialog As New frm_SaveConfirm1a(Me.Name, dropRace, dropTpi, dropDraw, dropFinals, dropOss, ActionMsgArray)

                    UserResponse = MyDialog.ShowDialog()


                    MyDialog.Dispose()

                End If
            End If

            ' On Cancel the checkbox is flipped back to its earlier state.
            If UserResponse = DialogResult.Cancel Then
                Me.chbox_UseArena.Checked = Not Me.chbox_UseArena.Checked
            End If

            If UserResponse <> DialogResult.Cancel Then

                ' Comp.UseArena follows the checkbox only when the change was not cancelled.
                If Me.chbox_UseArena.Checked = True Then

                    Comp.UseArena = True

                Else

                    Comp.UseArena = False

                End If
            End If

            If UserResponse <> DialogResult.Cancel AndAlso (closeRace Or closeTpi Or closeDraw Or closeOss) Then
                Call M4x.ReleaseOpenForms1(Me.Name, 1, closeRace, closeTpi, closeDraw, closeFinals, closeOss, closeSigns, closeWorkers, closeTimeArena)
                Call M4x.ReleaseOpenForms2(Me.Name, 1, dropRace, dropTpi, dropDraw, dropFinals, dropOss, dropSigns, dropWorkers, dropTimeArena)
            End If

            If UserResponse <> DialogResult.Cancel Then

                Call F0.UpdateMainMenuItems9()


                Call WriteCompFile(M12.sp_CompFileName)
            End If

            Call UA.AddNewUserActivity(Msg, UserResponse)


            DoNotPaint = False


            '-- Reposition and repaint all as changes happen everywhere
            Call PositionCtrlPanelControls()
            ' Both panels are repositioned and redrawn, because showing or hiding the arena rows
            ' moves every heat below the first.
            Call PositionDataPanelControls()
            Call pnl_FormCtrl.Refresh()
            Call pnl_FormData.Refresh()
            Me.pnl_FormData.Focus()

        End If

    End Sub
    Public Sub commonhdlr_tbox_IndividualWeekday_MouseDown(sender As Object, e As MouseEventArgs)

    End Sub

    Private Sub commonhdlr_tbox_IndividualWeekday_KeyPress(sender As Object, e As KeyPressEventArgs)

    End Sub


    ''' <summary>
    ''' Shared Leave handler for all heat weekday boxes. The slot comes from AccessibleName, so
    ''' '2.3' gives session 2, heat 3. Only text that differs from Comp counts as an edit, so
    ''' tabbing through unchanged boxes neither marks them manual nor writes the file.
    ''' </summary>
    Public Sub commonhdlr_tbox_IndividualWeekday_Leave(Sender As Object, e As EventArgs)

        If ThisFormIsLoading = False Then

            Dim Str As String() = CType(Sender, TextBox).AccessibleName.Split(New Char() {"."c})
            Dim PosS As Integer = CInt(Str(0))
            Dim PosH As Integer = CInt(Str(1))

            Call SetAllExecuteCodeFalse()

            If Form14.tbox2_StartWeekDay(PosS, PosH).Text <> Comp.HeatStartWeekday(PosS, PosH) Then
                Call ProcessUserInputIndividualStartWeekday(PosS, PosH)
            End If

        End If
    End Sub
    ''' <summary>
    ''' Stores one heat's weekday and flags it as manual, so later changes of the default pass it
    ''' by; then saves and logs. Skipped while a bulk update is running.
    ''' </summary>
    Private Sub ProcessUserInputIndividualStartWeekday(S As Integer, H As Integer)

        '===
        '=== Process weekday change
        '===

        If ThisFormIsLoading = False Then

            If GlobalUpdateInProgress = False Then

                Dim UserResponse As DialogResult = Nothing
                Dim dropTimeArena As Boolean = False
                Dim dropWorkers As Boolean = False

                Dim closeTpi As Boolean = False
                Dim closeRace As Boolean = False
                Dim closeDraw As Boolean = False

                Dim closeFinals As Boolean = False
                Dim closeOss As Boolean = False
                Dim closeSigns As Boolean = False
                Dim closeWorkers As Boolean = False
                Dim closeTimeArena As Boolean = False
                Dim dropRace As Boolean = False

                Dim dropTpi As Boolean = False
                Dim dropDraw As Boolean = False
                Dim dropFinals As Boolean = False
                Dim dropOss As Boolean = False
                Dim dropSigns As Boolean = False

                Dim ActionMsgArray(M12.sp_TotNumFormsInSlot) As String
                Dim Msg As String = "Updating Default Start Weekday"

                Call M4.PreFormsClosed(1)


                If UserResponse <> DialogResult.Cancel Then

                    Comp.HeatStartWeekday(S, H) = Form14.tbox2_StartWeekDay(S, H).Text
                    ' The manual flag remains until the user answers Yes to the override question
                    ' or presses Reset Weekday.
                    Comp.StartWeekdayManuallyUpdated(S, H) = True

                End If

                If UserResponse <> DialogResult.Cancel AndAlso (closeRace Or closeTpi Or closeDraw Or closeOss) Then
                    Call M4x.ReleaseOpenForms1(Me.Name, 1, closeRace, closeTpi, closeDraw, closeFinals, closeOss, closeSigns, closeWorkers, closeTimeArena)
                    Call M4x.ReleaseOpenForms2(Me.Name, 1, dropRace, dropTpi, dropDraw, dropFinals, dropOss, dropSigns, dropWorkers, dropTimeArena)
                End If

                If UserResponse <> DialogResult.Cancel Then
                    Comp.FormIsSaved(FormNum) = True
                    Call WriteCompFile(M12.sp_CompFileName)
                End If

                Call UA.AddNewUserActivity(Msg, UserResponse)

            End If

        End If


    End Sub

    Private Sub hdlr_tbox_StartWeekDay_TextChanged(sender As Object, e As EventArgs)

    End Sub

    ''' <summary>
    ''' Shared ValueChanged handler for all heat time pickers. It applies the same 5-minute rounding
    ''' as the default picker, but against the heat's own baseline in mPrevDate2, stores the time in
    ''' Comp and flags the heat as manual. It returns at once while loading or while a bulk update
    ''' sets the pickers.
    ''' </summary>
    Private Sub hdlr_dtp_StartDateTime_ValueChanged(sender As Object, e As EventArgs)

        If ThisFormIsLoading = False Then

            If GlobalUpdateInProgress = False Then

                ' The slot comes from the picker's Name, so '1.2' is session 1, heat 2.
                Dim Str As String() = CType(sender, DateTimePicker).Name.Split(New Char() {"."c})
                Dim PosS As Integer = CInt(Str(0))
                Dim PosH As Integer = CInt(Str(1))


                If ThisFormIsLoading = False Then

                    Dim UserResponse As DialogResult = Nothing
                    Dim dropTimeArena As Boolean = False
                    Dim dropDraw As Boolean = False

                    Dim closeTpi As Boolean = False
                    Dim closeRace As Boolean = False
                    Dim closeDraw As Boolean = False

                    Dim closeFinals As Boolean = False
                    Dim closeOss As Boolean = False
                    Dim closeSigns As Boolean = False
                    Dim closeWorkers As Boolean = False
                    Dim closeTimeArena As Boolean = False

                    Dim dropFinals As Boolean = False
                    Dim dropOss As Boolean = False
                    Dim dropSigns As Boolean = False
                    Dim dropWorkers As Boolean = False

                    Dim dropTpi As Boolean = False
                    Dim dropRace As Boolean = False

                    Dim ActionMsgArray(M12.sp_TotNumFormsInSlot) As String
                    Dim Msg As String = "Update Default Start Time"

                    Call M4.PreFormsClosed(1)

                    If UserResponse <> DialogResult.Cancel Then

                        If dropRace OrElse dropTpi OrElse dropDraw OrElse dropFinals OrElse dropOss Then

                            Dim MyDialog As New frm_SaveConfirm1a(Me.Name, dropRace, dropTpi, dropDraw, dropFinals, dropOss, ActionMsgArray)

                            UserResponse = MyDialog.ShowDialog()


                            MyDialog.Dispose()

                        End If
                    End If


                    If UserResponse <> DialogResult.Cancel Then

                        '===  Round the time to 5 minute steps
                        If Not navigatingDateTimePicker Then
                            navigatingDateTimePicker = True
                            Dim CurrentTime As TimeSpan = Form14.dtp2_StartDateTime(PosS, PosH).Value - Form14.dtp2_StartDateTime(PosS, PosH).Value.Date
                            Dim NewTime As TimeSpan
                            ' SomeMinutes is the step just taken; 59 means a downward wrap of the
                            ' minute field and is handled as in the default picker.
                            Dim SomeMinutes As TimeSpan = Form14.dtp2_StartDateTime(PosS, PosH).Value - mPrevDate2(PosS, PosH)
                            If SomeMinutes.TotalMinutes = 59 Then
                                NewTime = TimeSpan.FromMinutes(5 * Math.Floor((CurrentTime.TotalMinutes - 60) / 5))
                                Form14.dtp2_StartDateTime(PosS, PosH).Value = Form14.dtp2_StartDateTime(PosS, PosH).Value.Date + NewTime
                            ElseIf Form14.dtp2_StartDateTime(PosS, PosH).Value > mPrevDate2(PosS, PosH) Then
                                NewTime = TimeSpan.FromMinutes(5 * Math.Ceiling(CurrentTime.TotalMinutes / 5))
                                Form14.dtp2_StartDateTime(PosS, PosH).Value = Form14.dtp2_StartDateTime(PosS, PosH).Value.Date + NewTime
                            Else
                                NewTime = TimeSpan.FromMinutes(5 * Math.Floor(CurrentTime.TotalMinutes / 5))
                                Form14.dtp2_StartDateTime(PosS, PosH).Value = Form14.dtp2_StartDateTime(PosS, PosH).Value.Date + NewTime
                            End If
                            Comp.HeatStartTime(PosS, PosH) = Form14.dtp2_StartDateTime(PosS, PosH).Value
                            navigatingDateTimePicker = False
                        End If

                        ' The stored baseline becomes the value now shown, whether or not this
                        ' call did the rounding.
                        mPrevDate2(PosS, PosH) = Form14.dtp2_StartDateTime(PosS, PosH).Value

                        ' Any accepted step marks the heat as manual, so later default-time
                        ' changes leave it alone until the override question is answered Yes or
                        ' Reset Start Time is pressed.
                        Comp.StartTimeManuallyUpdated(PosS, PosH) = True

                    End If

                    If UserResponse <> DialogResult.Cancel AndAlso (closeRace Or closeTpi Or closeDraw Or closeOss) Then
                        Call M4x.ReleaseOpenForms1(Me.Name, 1, closeRace, closeTpi, closeDraw, closeFinals, closeOss, closeSigns, closeWorkers, closeTimeArena)
                        Call M4x.ReleaseOpenForms2(Me.Name, 1, dropRace, dropTpi, dropDraw, dropFinals, dropOss, dropSigns, dropWorkers, dropTimeArena)
                    End If

                    If UserResponse <> DialogResult.Cancel Then
                        Comp.FormIsSaved(FormNum) = True
                        Call WriteCompFile(M12.sp_CompFileName)

                        Call F0.UpdateMainMenuItems9()

                        Call DumpSnapShotFormInfo("DefaultStartTimeChange")

                    End If

                    '=== write to activity log.
                    Call UA.AddNewUserActivity(Msg, UserResponse)

                    Call DumpSnapShotFormInfo("SingleStartTimeChange")
                    ' Focus stays on the heat picker so the user can keep stepping it.
                    Call Form14.dtp2_StartDateTime(PosS, PosH).Focus()

                End If
            End If
        End If
    End Sub

    Public Sub commonhdlr_tbox_IndividualArena_MouseDown(sender As Object, e As MouseEventArgs)

    End Sub

    Private Sub commonhdlr_tbox_IndividualArena_KeyPress(sender As Object, e As KeyPressEventArgs)

    End Sub

    ''' <summary>
    ''' Shared Leave handler for all heat arena boxes, with the same AccessibleName slot lookup and
    ''' the same compare-before-process rule as the weekday boxes.
    ''' </summary>
    Public Sub commonhdlr_tbox_IndividualArena_Leave(Sender As Object, e As EventArgs)

        If ThisFormIsLoading = False Then

            Dim Str As String() = CType(Sender, TextBox).AccessibleName.Split(New Char() {"."c})
            Dim PosS As Integer = CInt(Str(0))
            Dim PosH As Integer = CInt(Str(1))

            Call SetAllExecuteCodeFalse()

            If Form14.tbox2_Arena(PosS, PosH).Text <> Comp.HeatArena(PosS, PosH) Then
                Call ProcessUserInputIndividualArena(PosS, PosH)
            End If

        End If

    End Sub


    ''' <summary>
    ''' Stores one heat's arena and flags it as manual, so later changes of the default arena pass
    ''' it by; then saves and logs. Skipped while a bulk update is running.
    ''' </summary>
    Private Sub ProcessUserInputIndividualArena(S As Integer, H As Integer)

        If ThisFormIsLoading = False Then

            If GlobalUpdateInProgress = False Then

                Dim UserResponse As DialogResult = Nothing
                Dim dropTimeArena As Boolean = False
                Dim dropWorkers As Boolean = False

                Dim closeTpi As Boolean = False
                Dim closeRace As Boolean = False
                Dim closeDraw As Boolean = False

                Dim closeFinals As Boolean = False
                Dim closeOss As Boolean = False
                Dim closeSigns As Boolean = False
                Dim closeWorkers As Boolean = False
                Dim closeTimeArena As Boolean = False
                Dim dropRace As Boolean = False

                Dim dropTpi As Boolean = False
                Dim dropDraw As Boolean = False
                Dim dropFinals As Boolean = False
                Dim dropOss As Boolean = False
                Dim dropSigns As Boolean = False

                Dim ActionMsgArray(M12.sp_TotNumFormsInSlot) As String
                Dim Msg As String = "Updating Individual Arena"

                Call M4.PreFormsClosed(1)


                If UserResponse <> DialogResult.Cancel Then

                    Comp.HeatArena(S, H) = Form14.tbox2_Arena(S, H).Text
                    Comp.ArenaManuallyUpdated(S, H) = True

                End If

                If UserResponse <> DialogResult.Cancel AndAlso (closeRace Or closeTpi Or closeDraw Or closeOss) Then
                    Call M4x.ReleaseOpenForms1(Me.Name, 1, closeRace, closeTpi, closeDraw, closeFinals, closeOss, closeSigns, closeWorkers, closeTimeArena)
                    Call M4x.ReleaseOpenForms2(Me.Name, 1, dropRace, dropTpi, dropDraw, dropFinals, dropOss, dropSigns, dropWorkers, dropTimeArena)
                End If

                If UserResponse <> DialogResult.Cancel Then
                    Comp.FormIsSaved(FormNum) = True
                    Call WriteCompFile(M12.sp_CompFileName)

                End If

                Call UA.AddNewUserActivity(Msg, UserResponse)

            End If
        End If
    End Sub

    Private Sub hdlr_tbox_Arena_TextChanged(sender As Object, e As EventArgs)

    End Sub

    '===  Do global updates


    Private Sub hdlr_btn_ResetWeekday_Click(sender As Object, e As EventArgs)

        ' Resets every heat weekday to the default after an OK/Cancel warning, clearing all manual
        ' flags, then sets up the one-time override question again and writes the file. A cancel
        ' leaves everything as it was but is still logged.
        Dim UserResponse As DialogResult = Nothing

        Dim ActionMsgArray(M12.sp_TotNumFormsInSlot) As String

        Dim ActivityMsg As String = "Reset All Weekdays"
        Dim Heading As String
        Dim Msg As String

        Call M4.PreFormsClosed(1)


        If UserResponse <> DialogResult.Cancel Then

            Heading = "Critical Action"
            Msg = "This action is critical and cannot be reverted! Proceed?" & vbCr & vbCr
            Msg = Msg & "Weekday for all Heats will be reset to the default value that is displayed in the 'Default Weekday' textbox." & vbCr & vbCr
            Msg = Msg & "If you need to clear all Weekday's then clear the Default value after the Reset."
            ' The warning's answer decides everything below; only Cancel stops the reset.
            UserResponse = M4.gpMsgBox(Msg, Heading, M14.gpMsgBoxButtons.OKCancel, M14.gpMsgBoxIcon.Warning, 1)
        End If

        If UserResponse <> DialogResult.Cancel Then

            '===  Do the reset
            GlobalUpdateInProgress = True
            For s = 1 To Comp.TotNumSessionsF14
                For h = 1 To Comp.NumHeatsF14(s)

                    ' Every heat becomes non-manual again, so later changes of the default reach
                    ' all of them.
                    Comp.StartWeekdayManuallyUpdated(s, h) = False

                    Form14.tbox2_StartWeekDay(s, h).Text = Me.tbox_DefaultWeekday.Text
                    Comp.HeatStartWeekday(s, h) = Me.tbox_DefaultWeekday.Text

                Next
            Next

            GlobalUpdateInProgress = False
            ' The next change of the default weekday may ask the override question again.
            UpdateAllWeekdaysMsgDisabled = False
        End If

        If UserResponse <> DialogResult.Cancel Then
            Call WriteCompFile(M12.sp_CompFileName)

        End If

        Call UA.AddNewUserActivity(ActivityMsg, UserResponse)

    End Sub


    Private Sub hdlr_btn_ResetStartTime_Click(sender As Object, e As EventArgs)

        ' Same as Reset Weekday, for start times. The baselines in mPrevDate2 are moved too, so
        ' the next step of each heat picker is judged from the default value.
        Dim UserResponse As DialogResult = Nothing

        Dim ActionMsgArray(M12.sp_TotNumFormsInSlot) As String

        Dim ActivityMsg As String = "Reset All StartTimes"
        Dim Heading As String
        Dim Msg As String

        Call M4.PreFormsClosed(1)


        If UserResponse <> DialogResult.Cancel Then

            Heading = "Critical Action"
            Msg = "This action is critical and cannot be reverted! Proceed?" & vbCr & vbCr
            Msg = Msg & "Start Time for all Heats will be reset to the default value that is displayed in the 'Default Start Time' timebox." & vbCr & vbCr
            Msg = Msg & "If you need to clear all Start Time's then clear the Default value after the Reset."
            UserResponse = M4.gpMsgBox(Msg, Heading, M14.gpMsgBoxButtons.OKCancel, M14.gpMsgBoxIcon.Warning, 1)
        End If


        If UserResponse <> DialogResult.Cancel Then

            '===  Do the reset
            GlobalUpdateInProgress = True
            For s = 1 To Comp.TotNumSessionsF14
                For h = 1 To Comp.NumHeatsF14(s)

                    Comp.StartTimeManuallyUpdated(s, h) = False

                    ' The flag set above makes the heat picker's ValueChanged return at once, so
                    ' the heat is not marked manual again.
                    Form14.dtp2_StartDateTime(s, h).Value = dtp_DefaultStartTime.Value

                    Comp.HeatStartTime(s, h) = dtp_DefaultStartTime.Value
                    mPrevDate2(s, h) = dtp_DefaultStartTime.Value

                Next
            Next


            GlobalUpdateInProgress = False
            UpdateAllStartTimesMsgDisabled = False
        End If

        If UserResponse <> DialogResult.Cancel Then
            Call WriteCompFile(M12.sp_CompFileName)

        End If

        Call UA.AddNewUserActivity(ActivityMsg, UserResponse)
    End Sub

    Private Sub hdlr_btn_ResetArena_Click(sender As Object, e As EventArgs)

        ' Same as Reset Weekday, for arenas; hidden arena boxes are written too.
        Dim UserResponse As DialogResult = Nothing

        Dim ActionMsgArray(M12.sp_TotNumFormsInSlot) As String

        Dim ActivityMsg As String = "Reset All Arenas"
        Dim Heading As String
        Dim Msg As String

        Call M4.PreFormsClosed(1)

        If UserResponse <> DialogResult.Cancel Then

            Heading = "Critical Action"
            Msg = "This action is critical and cannot be reverted! Proceed?" & vbCr & vbCr
            Msg = Msg & "Arena for all Heats will be reset to the default value that is displayed in the 'Default Arena' textbox." & vbCr & vbCr
            Msg = Msg & "If you need to clear all Arena's then clear the Default value after the Reset."
            UserResponse = M4.gpMsgBox(Msg, Heading, M14.gpMsgBoxButtons.OKCancel, M14.gpMsgBoxIcon.Warning, 1)
        End If


        If UserResponse <> DialogResult.Cancel Then

            '===  Do the reset
            GlobalUpdateInProgress = True
            For s = 1 To Comp.TotNumSessionsF14
                For h = 1 To Comp.NumHeatsF14(s)

                    Comp.ArenaManuallyUpdated(s, h) = False

                    Form14.tbox2_Arena(s, h).Text = Me.tbox_DefaultArena.Text
                    Comp.HeatArena(s, h) = Me.tbox_DefaultArena.Text

                Next
            Next

            GlobalUpdateInProgress = False
            UpdateAllArenasMsgDisabled = False
        End If

        If UserResponse <> DialogResult.Cancel Then
            Call WriteCompFile(M12.sp_CompFileName)

        End If

        Call UA.AddNewUserActivity(ActivityMsg, UserResponse)


    End Sub

    Private Sub hdlr_btn_ResetHeats_Click(sender As Object, e As EventArgs)

        ' Rebuilds the grid for the current heat structure and leaves the stored weekday, time and
        ' arena values alone: new snapshot, new maximum, create the missing controls, lay out
        ' again (hiding heats that were dropped), fill again. The order matters: layout reads
        ' every control the snapshot names, so creation must come first, and PopulateControls
        ' resizes mPrevDate2 to the new maximum.
        Dim UserResponse As DialogResult = Nothing

        Dim ActionMsgArray(M12.sp_TotNumFormsInSlot) As String

        Dim ActivityMsg As String = "Reset All Heats"
        Dim Heading As String
        Dim Msg As String


        Call M4.PreFormsClosed(1)


        If UserResponse <> DialogResult.Cancel Then

            Heading = "Critical Action"
            Msg = "This action is critical and cannot be reverted! Proceed?" & vbCrLf & vbCrLf
            Msg = Msg & "The Heat structure will be uppgraded to the one that are used on the Draw, Finals & Online Score Sheets screens." & vbCrLf & vbCrLf
            Msg = Msg & "The contents (Weekday, Start-Time and Arena) will not be altered and must be updated or deleted manually"
            UserResponse = M4.gpMsgBox(Msg, Heading, M14.gpMsgBoxButtons.OKCancel, M14.gpMsgBoxIcon.Warning, 1)
        End If

        If UserResponse <> DialogResult.Cancel Then

            '===  Do the reset
            GlobalUpdateInProgress = True

            ' GlobalUpdateInProgress is already set, so the pickers filled by PopulateControls are
            ' not processed as manual edits.
            Call InitiateLocals1()
            Call InitiateLocals2()
            Call CreateDataPanelControls()
            Call PositionDataPanelControls()
            Call PopulateControls()

            GlobalUpdateInProgress = False
        End If

        If UserResponse <> DialogResult.Cancel Then
            Call WriteCompFile(M12.sp_CompFileName)

        End If

        Call UA.AddNewUserActivity(ActivityMsg, UserResponse)


    End Sub


    ''' <summary>
    ''' In test mode writes the screen position of the centre of each default input and each heat
    ''' control, one control per line: the name in the first 70 characters, X in the next 10, Y
    ''' after that. Skipped while form 14 is loading. An exception ends the writing and is
    ''' swallowed; lines written before it stay in the file.
    ''' </summary>
    Private Sub DumpControlCoordinates()


        If tpAutoTest AndAlso Not M12.sp_FormIsLoading(14) Then
            Using writer As New System.IO.StreamWriter("D:\AutoTestTemp\ControlCoordinatesForm14.txt")
                Try

                    Dim MyCoords As System.Drawing.Point
                    Dim X As Integer
                    Dim Y As Integer
                    Dim OutputString As String

                    ' The centre point is given in the control's own coordinates and PointToScreen
                    ' converts it to screen coordinates.
                    MyCoords = New Point(CInt(tbox_DefaultWeekday.Width / 2), CInt(tbox_DefaultWeekday.Height / 2))
                    X = tbox_DefaultWeekday.PointToScreen(MyCoords).X
                    Y = tbox_DefaultWeekday.PointToScreen(MyCoords).Y
                    OutputString = "tbox_DefaultWeekday".PadRight(70, " "c)
                    OutputString = String.Concat(Microsoft.VisualBasic.Left(OutputString, 70), CStr(X).PadRight(10, " "c))
                    OutputString = String.Concat(Microsoft.VisualBasic.Left(OutputString, 80), CStr(Y))
                    writer.WriteLine(OutputString)


                    MyCoords = New Point(CInt(dtp_DefaultStartTime.Width / 2), CInt(dtp_DefaultStartTime.Height / 2))
                    X = dtp_DefaultStartTime.PointToScreen(MyCoords).X
                    Y = dtp_DefaultStartTime.PointToScreen(MyCoords).Y
                    OutputString = "dtp_DefaultStartTime".PadRight(70, " "c)
                    OutputString = String.Concat(Microsoft.VisualBasic.Left(OutputString, 70), CStr(X).PadRight(10, " "c))
                    OutputString = String.Concat(Microsoft.VisualBasic.Left(OutputString, 80), CStr(Y))
                    writer.WriteLine(OutputString)


                    MyCoords = New Point(CInt(tbox_DefaultArena.Width / 2), CInt(tbox_DefaultArena.Height / 2))
                    X = tbox_DefaultArena.PointToScreen(MyCoords).X
                    Y = tbox_DefaultArena.PointToScreen(MyCoords).Y
                    OutputString = "tbox_DefaultArena".PadRight(70, " "c)
                    OutputString = String.Concat(Microsoft.VisualBasic.Left(OutputString, 70), CStr(X).PadRight(10, " "c))
                    OutputString = String.Concat(Microsoft.VisualBasic.Left(OutputString, 80), CStr(Y))
                    writer.WriteLine(OutputString)
                    writer.WriteLine()


                    For s = 1 To Comp.TotNumSessionsF14
                        For h = 1 To CInt((Comp.NumHeatsF14(s)))

                            MyCoords = New Point(CInt(Form14.tbox2_StartWeekDay(s, h).Width / 2), CInt(Form14.tbox2_StartWeekDay(s, h).Height / 2))
                            X = Form14.tbox2_StartWeekDay(s, h).PointToScreen(MyCoords).X
                            Y = Form14.tbox2_StartWeekDay(s, h).PointToScreen(MyCoords).Y
                            OutputString = "tbox_StartWeekDay(" & CStr(s) & "_" & CStr(h) & ")".PadRight(70, " "c)
                            OutputString = String.Concat(Microsoft.VisualBasic.Left(OutputString, 70), CStr(X).PadRight(10, " "c))
                            OutputString = String.Concat(Microsoft.VisualBasic.Left(OutputString, 80), CStr(Y))
                            writer.WriteLine(OutputString)


                            MyCoords = New Point(CInt(Form14.dtp2_StartDateTime(s, h).Width / 2), CInt(Form14.dtp2_StartDateTime(s, h).Height / 2))
                            X = Form14.dtp2_StartDateTime(s, h).PointToScreen(MyCoords).X
                            Y = Form14.dtp2_StartDateTime(s, h).PointToScreen(MyCoords).Y
                            OutputString = "dtp_StartDateTime(" & CStr(s) & "_" & CStr(h) & ")".PadRight(70, " "c)
                            OutputString = String.Concat(Microsoft.VisualBasic.Left(OutputString, 70), CStr(X).PadRight(10, " "c))
                            OutputString = String.Concat(Microsoft.VisualBasic.Left(OutputString, 80), CStr(Y))
                            writer.WriteLine(OutputString)


                            MyCoords = New Point(CInt(Form14.tbox2_Arena(s, h).Width / 2), CInt(Form14.tbox2_Arena(s, h).Height / 2))
                            X = Form14.tbox2_Arena(s, h).PointToScreen(MyCoords).X
                            Y = Form14.tbox2_Arena(s, h).PointToScreen(MyCoords).Y
                            OutputString = "tbox_Arena(" & CStr(s) & "_" & CStr(h) & ")".PadRight(70, " "c)
                            OutputString = String.Concat(Microsoft.VisualBasic.Left(OutputString, 70), CStr(X).PadRight(10, " "c))
                            OutputString = String.Concat(Microsoft.VisualBasic.Left(OutputString, 80), CStr(Y))
                            writer.WriteLine(OutputString)

                        Next
                    Next

                Catch ex As Exception

                End Try
            End Using
        End If
    End Sub

    Private Sub SaveDefaultMandentoryValues()

        ' Marks slot 14 as saved and writes the comp file.
        Comp.FormIsSaved(14) = True

        Call WriteCompFile(M12.sp_CompFileName)

    End Sub
    Private Sub SetAllExecuteCodeFalse()

    End Sub

    Private Sub hdlr_btn_Print_Click(sender As Object, e As EventArgs)

        ' Builds a portrait PDF of the schedule: sessions side by side in columns of equal width,
        ' one band per heat number across all sessions, each heat boxed. A new page starts when
        ' the next band would pass the bottom limit. Headers and footers are added after all
        ' bands, so the footer can show the total page count.
        Dim WhichPage As String = "Start Times"
        Dim PageNum As Integer = 0

        Dim TotNumPages As Integer
        Dim Pdf_Width, Pdf_Height, Pdf_TopY, Pdf_BottomY As Integer
        Dim CurPdfY As Integer

        'Create the pen and the points of the box around each heat
        Dim myPen As New XPen(XColors.Black, 1)
        ' Five points per box. The PX, PY and P arrays hold one entry per session, indexes 1 to 6.
        Dim myPointArray(4) As XPoint

        Dim PX1(6) As Integer
        Dim PX2(6) As Integer
        Dim PX3(6) As Integer
        Dim PX4(6) As Integer
        Dim PX5(6) As Integer
        Dim PY1(6) As Integer
        Dim PY2(6) As Integer
        Dim PY3(6) As Integer
        Dim PY4(6) As Integer
        Dim PY5(6) As Integer

        Dim P1(6) As XPoint
        Dim P2(6) As XPoint
        Dim P3(6) As XPoint
        Dim P4(6) As XPoint
        Dim P5(6) As XPoint

        Dim FontSizeSes, FontSizeHed, FontSizeTxt As Integer

        Dim PdfDoc As New PdfDocument
        Dim Pdf_Page As PdfPage
        ' One XGraphics per page, kept until the end so headers and footers can be drawn on every
        ' page; index 0 stays unused.
        Dim Pdf_Gfx() As XGraphics = Nothing

        Dim SessionFont As XFont = Nothing
        Dim HeatFont As XFont = Nothing
        Dim TextFont As XFont = Nothing

        Dim SessionFontHeight, HeatFontHeight, TextFontHeight As Integer

        Dim LineSpacePrHeader As Integer = 20
        Dim LineSpacePrHedTxt As Integer = 5
        Dim LineSpacePrEntry As Integer = 2
        Dim LineSpacePrHeat As Integer = 20

        Dim BandHeight As Integer
        Dim SessionWidth As Integer = 0
        Dim SessionX(Comp.TotNumSessionsF14) As Integer

        Dim StartTimeText As String
        Dim HeatLabel As String

        Dim NewPageRequired As Boolean = True

        ' Band HeatNum prints heat HeatNum of every session that has that many heats; a session
        ' with fewer heats leaves its column empty from there on.
        For HeatNum = 1 To MaxUsedHeatsF14

            If NewPageRequired Then
                NewPageRequired = False

                Pdf_Page = PdfDoc.AddPage()
                Call M4.DefinePaper2(Pdf_Page, "Portrait", Pdf_Width, Pdf_Height, Pdf_TopY, Pdf_BottomY)
                CurPdfY = Pdf_TopY

                PageNum = PageNum + 1
                ' ReDim Preserve grows the array by one page and keeps the graphics of the earlier
                ' pages.
                ReDim Preserve Pdf_Gfx(PageNum)
                Pdf_Gfx(PageNum) = XGraphics.FromPdfPage(Pdf_Page)

                CurPdfY = CurPdfY + 10

                '===  Spread the Sessions evenly across the page
                SessionWidth = CInt((Pdf_Width - 2 * M12.spPaperMargin) / Comp.TotNumSessionsF14)
                SessionX(1) = M12.spPaperMargin
                For ses = 2 To Comp.TotNumSessionsF14
                    SessionX(ses) = SessionX(ses - 1) + SessionWidth
                Next

                '===  Get the font sizes from the number of Sessions
                Select Case Comp.TotNumSessionsF14
                    Case 1, 2
                        FontSizeSes = 22
                        FontSizeHed = 16
                        FontSizeTxt = 14
                    Case 3, 4
                        FontSizeSes = 18
                        FontSizeHed = 14
                        FontSizeTxt = 12
                    Case 5, 6
                        FontSizeSes = 14
                        FontSizeHed = 12
                        FontSizeTxt = 10
                    Case Else
                        If tpAutoTest Then
                            MsgBox("Error - Comp.TotNumSessionsF14 = " & CStr(Comp.TotNumSessionsF14))
                        End If
                End Select

                SessionFont = New XFont(M12.spPaperFontName, FontSizeSes, XFontStyle.BoldItalic)
                HeatFont = New XFont(M12.spPaperFontName, FontSizeHed, XFontStyle.BoldItalic)
                TextFont = New XFont(M12.spPaperFontName, FontSizeTxt, XFontStyle.Italic)

                ' Heights are measured on the first page only; the fonts depend only on the
                ' session count, so later pages reuse these heights.
                If PageNum = 1 Then
                    SessionFontHeight = CInt(Pdf_Gfx(1).MeasureString("QWERTY", SessionFont).Height)
                    HeatFontHeight = CInt(Pdf_Gfx(1).MeasureString("QWERTY", HeatFont).Height)
                    TextFontHeight = CInt(Pdf_Gfx(1).MeasureString("QWERTY", TextFont).Height)
                End If

                ' One band is the heat caption, the weekday line and the time line with their
                ' gaps, plus an arena line when arenas are used. This height is checked against
                ' the bottom limit after each band.
                BandHeight = HeatFontHeight + LineSpacePrHedTxt + TextFontHeight + LineSpacePrEntry + TextFontHeight + LineSpacePrEntry
                If Comp.UseArena Then
                    BandHeight = BandHeight + TextFontHeight + LineSpacePrEntry
                End If

                '===  Session headings
                For ses = 1 To Comp.TotNumSessionsF14
                    Pdf_Gfx(PageNum).DrawString(M4.ValPrtTxt(Comp.SessionLabelF14(ses)), SessionFont, XBrushes.Black, SessionX(ses), CurPdfY, XStringFormats.TopLeft)
                Next

                ' Session captions are drawn again at the top of every new page.
                CurPdfY = CurPdfY + SessionFontHeight + LineSpacePrHeader
            End If

            '===  Heat labels
            For ses = 1 To Comp.TotNumSessionsF14
                If HeatNum <= Comp.NumHeatsF14(ses) Then
                    HeatLabel = Comp.HeatLabelF14(ses, HeatNum)
                    Pdf_Gfx(PageNum).DrawString(M4.ValPrtTxt(HeatLabel), HeatFont, XBrushes.Black, SessionX(ses), CurPdfY, XStringFormats.TopLeft)

                    ' PX1 is the right end of the heat caption text. The box's top edge starts
                    ' there, so the caption sits in a gap of the border.
                    PX1(ses) = SessionX(ses) + CInt(Pdf_Gfx(PageNum).MeasureString(HeatLabel, HeatFont).Width)
                    PX2(ses) = SessionX(ses) + SessionWidth
                    PX3(ses) = SessionX(ses) + SessionWidth
                    PX4(ses) = SessionX(ses)
                    PX5(ses) = SessionX(ses)
                    PY1(ses) = CurPdfY
                    PY2(ses) = CurPdfY
                    PY5(ses) = CurPdfY
                End If
            Next

            CurPdfY = CurPdfY + HeatFontHeight + LineSpacePrHedTxt

            '===  Weekdays
            For ses = 1 To Comp.TotNumSessionsF14
                If HeatNum <= Comp.NumHeatsF14(ses) Then
                    Pdf_Gfx(PageNum).DrawString(M4.ValPrtTxt(Comp.HeatStartWeekday(ses, HeatNum)), TextFont, XBrushes.Black, SessionX(ses), CurPdfY, XStringFormats.TopLeft)
                End If
            Next

            CurPdfY = CurPdfY + TextFontHeight + LineSpacePrEntry

            '===  Start times
            For ses = 1 To Comp.TotNumSessionsF14
                If HeatNum <= Comp.NumHeatsF14(ses) Then
                    ' A heat whose time is 00:00 and whose weekday and arena are both empty prints
                    ' no time line.
                    If Not (Comp.HeatStartTime(ses, HeatNum).Hour = 0 And Comp.HeatStartTime(ses, HeatNum).Minute = 0 And String.IsNullOrEmpty(Comp.HeatStartWeekday(ses, HeatNum)) And String.IsNullOrEmpty(Comp.HeatArena(ses, HeatNum))) Then
                        StartTimeText = Nothing
                        ' StartTimeText stays Nothing when the time equals DateTime.MinValue;
                        ' otherwise it is the hour and minute, each passed to M4.PrefixInteger
                        ' with width 2 and '0', joined by ':' with ' hours' added.
                        If Comp.HeatStartTime(ses, HeatNum) <> DateTime.MinValue Then
                            StartTimeText = M4.PrefixInteger(Comp.HeatStartTime(ses, HeatNum).Hour, 2, "0"c) & ":" & M4.PrefixInteger(Comp.HeatStartTime(ses, HeatNum).Minute, 2, "0"c) & " hours"
                        End If
                        Pdf_Gfx(PageNum).DrawString(M4.ValPrtTxt(StartTimeText), TextFont, XBrushes.Black, SessionX(ses), CurPdfY, XStringFormats.TopLeft)
                    End If

                    ' PY3 and PY4 mark the bottom of the box: below the time line, and moved below
                    ' the arena line when arenas are printed.
                    PY3(ses) = CurPdfY + TextFontHeight
                    PY4(ses) = CurPdfY + TextFontHeight
                End If
            Next

            CurPdfY = CurPdfY + TextFontHeight + LineSpacePrEntry

            '===  Arenas
            If Comp.UseArena Then
                For ses = 1 To Comp.TotNumSessionsF14
                    If HeatNum <= Comp.NumHeatsF14(ses) Then
                        Pdf_Gfx(PageNum).DrawString(M4.ValPrtTxt(Comp.HeatArena(ses, HeatNum)), TextFont, XBrushes.Black, SessionX(ses), CurPdfY, XStringFormats.TopLeft)
                        PY3(ses) = CurPdfY + TextFontHeight
                        PY4(ses) = CurPdfY + TextFontHeight
                    End If
                Next

                CurPdfY = CurPdfY + TextFontHeight + LineSpacePrEntry
            End If

            '===  Draw a box around each heat
            For ses = 1 To Comp.TotNumSessionsF14
                If HeatNum <= Comp.NumHeatsF14(ses) Then
                    ' The box path runs from the end of the caption along its mid-height to 10
                    ' points short of the column's right edge, down to 2 below the last line, left
                    ' to 2 points before the column, and up to the caption's mid-height; the
                    ' caption closes the top.
                    P1(ses) = New XPoint(PX1(ses) + 1, PY1(ses) + CInt(HeatFontHeight / 2))
                    P2(ses) = New XPoint(PX2(ses) - 10, PY2(ses) + CInt(HeatFontHeight / 2))
                    P3(ses) = New XPoint(PX3(ses) - 10, PY3(ses) + 2)
                    P4(ses) = New XPoint(PX4(ses) - 2, PY4(ses) + 2)
                    P5(ses) = New XPoint(PX5(ses) - 2, PY5(ses) + CInt(HeatFontHeight / 2))

                    myPointArray(0) = P1(ses)
                    myPointArray(1) = P2(ses)
                    myPointArray(2) = P3(ses)
                    myPointArray(3) = P4(ses)
                    myPointArray(4) = P5(ses)

                    Pdf_Gfx(PageNum).DrawLines(myPen, myPointArray)
                End If
            Next

            ' The gap between bands is LineSpacePrHeat; the LineSpacePrEntry added after the last
            ' line is taken back first.
            CurPdfY = CurPdfY + LineSpacePrHeat - LineSpacePrEntry

            ' If the next band would end below Pdf_BottomY, a new page is started before drawing
            ' it.
            If CurPdfY + BandHeight > Pdf_BottomY Then
                NewPageRequired = True
            End If

        Next

        '===  Headers and footers with page numbers
        TotNumPages = PageNum

        ' Only now is the page count known, so every page gets its header and a footer showing its
        ' own number and the total.
        For PageNum = 1 To TotNumPages
            Call M4.WritePaperHeader5(Pdf_Gfx(PageNum), WhichPage, True, True)
            Call M4.WritePaperFooter2(Pdf_Gfx(PageNum), PageNum, TotNumPages, Pdf_Width, Pdf_Height)
        Next

        Call M4.SavePdfDocument(PdfDoc, WhichPage, False)

    End Sub

    ''' <summary>
    ''' Moves the data panel down so more of the control panel shows; ignored while a move is
    ''' running. In test mode an internal error is reported if the data panel does not start above
    ''' the control panel.
    ''' </summary>
    Private Sub btn_CtrlHigh_Click(sender As Object, e As EventArgs) Handles btn_CtrlHigh.Click

        If Not MovePanel.InProgress Then
            If tpAutoTest Then
                If Me.pnl_FormData.Location.Y >= Me.pnl_FormCtrl.Location.Y Then
                    M4.InternalError(20200507010101)
                End If
            End If

            Call MovePanel.RePositionDataPanel(tmr_MoveDataPanelUp, tmr_MoveDataPanelDown, pnl_FormCtrl, pnl_FormData, M4.ControlTextHeight(lbl_CompName), "MoveDown")

        End If

    End Sub

    Private Sub btn_CtrlLow_Click(sender As Object, e As EventArgs) Handles btn_CtrlLow.Click

        ' Moves the data panel back up over the control panel; the test-mode check is the mirror
        ' image of the one in btn_CtrlHigh_Click.
        If Not MovePanel.InProgress Then

            If tpAutoTest Then
                If Me.pnl_FormData.Location.Y <= Me.pnl_FormCtrl.Location.Y Then
                    M4.InternalError(20200507010102)
                End If
            End If

            Call MovePanel.RePositionDataPanel(tmr_MoveDataPanelUp, tmr_MoveDataPanelDown, pnl_FormCtrl, pnl_FormData, M4.ControlTextHeight(lbl_CompName), "MoveUp")
        End If

    End Sub

    Private Sub pnl_FormHeader_Click(sender As Object, e As EventArgs) Handles pnl_FormHeader.Click

        ' A click on the header moves the data panel down only when it is at or above the control
        ' panel.
        If Not MovePanel.InProgress Then
            If pnl_FormData.Location.Y <= pnl_FormCtrl.Location.Y Then
                Call MovePanel.RePositionDataPanel(tmr_MoveDataPanelUp, tmr_MoveDataPanelDown, pnl_FormCtrl, pnl_FormData, M4.ControlTextHeight(lbl_CompName), "MoveDown")
            End If
        End If

    End Sub

    Private Sub pnl_FormData_Click(sender As Object, e As EventArgs) Handles pnl_FormData.Click

        ' A click on the data panel moves it up only when it is at or below the control panel.
        If Not MovePanel.InProgress Then
            If pnl_FormData.Location.Y >= pnl_FormCtrl.Location.Y Then
                Call MovePanel.RePositionDataPanel(tmr_MoveDataPanelUp, tmr_MoveDataPanelDown, pnl_FormCtrl, pnl_FormData, M4.ControlTextHeight(lbl_CompName), "MoveUp")
            End If
        End If

    End Sub

    Private Sub Me_KeyDown(sender As Object, e As KeyEventArgs) Handles MyBase.KeyDown

        ' PageDown and PageUp do the same as the two control buttons; SuppressKeyPress keeps the
        ' key from also reaching the focused control. KeyPreview, set in Load, makes the form see
        ' the keys first.
        If Not MovePanel.InProgress Then

            If e.KeyCode = Keys.PageDown Then
                If pnl_FormData.Location.Y <= pnl_FormCtrl.Location.Y Then

                    e.SuppressKeyPress = True

                    Call MovePanel.RePositionDataPanel(tmr_MoveDataPanelUp, tmr_MoveDataPanelDown, pnl_FormCtrl, pnl_FormData, M4.ControlTextHeight(lbl_CompName), "MoveDown")

                End If

            End If


            If e.KeyCode = Keys.PageUp Then
                If pnl_FormData.Location.Y >= pnl_FormCtrl.Location.Y Then
                    e.SuppressKeyPress = True
                    Call MovePanel.RePositionDataPanel(tmr_MoveDataPanelUp, tmr_MoveDataPanelDown, pnl_FormCtrl, pnl_FormData, M4.ControlTextHeight(lbl_CompName), "MoveUp")

                End If

            End If
        End If

    End Sub

    Private Sub frm_TimeArena_SizeChanged(sender As Object, e As EventArgs) Handles MyBase.SizeChanged

        ' Lays out the three main panels again after a resize, except while a panel move runs,
        ' while the comp is closing, while form 14 is loading, or when another form is active.
        If Not MovePanel.InProgress Then

            If M12.sp_CompIsClosing Then
                Exit Sub
            End If

            If M12.sp_FormIsLoading(14) Then
                Exit Sub
            End If

            If M12.sp_ActiveFormNum <> 14 Then
                Exit Sub
            End If

            Call M4.InitializeMainFormsMainPanels(Me, pnl_FormHeader, pnl_FormCtrl, pnl_FormData)

        End If

    End Sub

    Private Sub handler_MoveDataPanelUp_Tick(ByVal sender As Object, ByVal e As System.EventArgs)
        ' Advances the upward move by one step. Once MovePanel reports the move finished, the
        ' panel state is stored in Comp and saved, but only for a page that has been saved before.
        Call MovePanel.MoveDataPanelUpTick(sender, pnl_FormHeader, pnl_FormData, btn_CtrlHigh, btn_CtrlLow, Me.ClientRectangle.Height, M4.ControlTextHeight(lbl_CompName))

        If MovePanel.InProgress = False Then

            If Comp.FormIsSaved(14) Then
                Comp.DataPanelStateHighForm14 = True
                Comp.SaveComp460x(M12.spCompFolder & M12.sp_CompFileName)
            End If

            Call DumpControlCoordinates()

        End If

    End Sub

    Private Sub handler_MoveDataPanelDown_Tick(ByVal sender As Object, ByVal e As System.EventArgs)

        ' Advances the downward move by one step; on finishing it stores and saves the lowered
        ' panel state under the same saved-page rule.
        Call MovePanel.MoveDataPanelDownTick(sender, pnl_FormHeader, pnl_FormCtrl, pnl_FormData, btn_CtrlHigh, btn_CtrlLow, Me.ClientRectangle.Height, M4.ControlTextHeight(lbl_CompName), M4.ControlTextHeight(lbl_CompPlaceDate))

        If MovePanel.InProgress = False Then

            If Comp.FormIsSaved(14) Then
                Comp.DataPanelStateHighForm14 = False
                Comp.SaveComp460x(M12.spCompFolder & M12.sp_CompFileName)
            End If

            Call DumpControlCoordinates()

        End If

    End Sub

    Private Sub ShowCtrlButtonToolTips(FormDataPosition As String)

    End Sub

    Private Sub ReConfigureFormPanels2(FirstTime As Boolean, NewFormDataStart As String)

    End Sub

    Private Sub btn_Ctrl_Click(sender As Object, e As EventArgs)
    End Sub


    Private Sub frm_TimeArena_PreviewKeyDown(sender As Object, e As PreviewKeyDownEventArgs)

    End Sub

    ''' <summary>
    ''' In test mode writes a text snapshot of the defaults and all heat values to a new numbered
    ''' file, unless ActionType equals the previous one. An unknown type shows an internal-error box
    ''' and writes nothing.
    ''' </summary>
    Private Sub DumpSnapShotFormInfo(ActionType As String)
        Dim Msg As String

        If tpAutoTest Then

            If ActionType <> PrevActionType Then
                PrevActionType = ActionType

                Dim OtherMsg As String = ""

                Select Case ActionType
                    Case "StartUp"
                        Msg = "The form was Loaded"

                    Case "DefaultWeekdayChange"
                        Msg = "The DefaultWeekday was Changed"

                    Case "DefaultStartTimeChange"
                        Msg = "The DefaultStartTime was Changed"

                    Case "DefaultArenaChange"
                        Msg = "The DefaultArena was Changed"

                    Case "UseArenaOnOff"
                        Msg = "The UseArena option was set On/Off"

                    Case "SingleWeekdayChange"
                        Msg = "A single Weekday field was Changed"

                    Case "SingleStartTimeChange"
                        Msg = "A single StartTime field was Changed"

                    Case "SingleArenaChange"
                        Msg = "A single Arena field was Changed"

                    Case Else
                        MsgBox("Internal error in DumpSnapShotFormInfo. ActionType = " & ActionType)
                        Exit Sub

                End Select


                Using writer As New System.IO.StreamWriter(M4.NextFileName("SnapShotDump TimeArena", "", 1))

                    writer.WriteLine("This file containes a snapshot of the Data currently Displayed on the Comp ")
                    writer.WriteLine()
                    writer.WriteLine("The User Action that triggered this dump was: " & Msg)
                    writer.WriteLine()
                    writer.WriteLine("DATA  --  DATA  --  DATA  --  DATA  --  DATA  --  DATA  --  DATA  --  DATA  --  DATA  --  DATA  --  DATA  --  DATA  --  DATA  --  DATA")
                    writer.WriteLine()
                    writer.WriteLine("Default Start Weekday = " & Me.tbox_DefaultWeekday.Text)
                    writer.WriteLine("Default Start Time =    " & CStr(Me.dtp_DefaultStartTime.Value))

                    If Comp.UseArena Then
                        OtherMsg = "Yes"
                    Else
                        OtherMsg = "No"
                    End If
                    writer.WriteLine("Is Arena Used ?         " & OtherMsg)

                    If Comp.UseArena Then
                        writer.WriteLine("Default Arena =         " & Me.tbox_DefaultArena.Text)
                    End If
                    writer.WriteLine()

                    Dim SesMax As Integer
                    SesMax = 40
                    OtherMsg = ""
                    For S = 1 To Comp.TotNumSessionsF14
                        ' Each session text is placed by cutting the line to 1 + (S - 1) * 40
                        ' characters and appending: session 1 starts in column 1, session 2 in
                        ' column 42, session 3 in column 82. The 100 trailing spaces give the next
                        ' cut something to keep, and RTrim removes what is left.
                        OtherMsg = String.Concat(Microsoft.VisualBasic.Left(OtherMsg, 1 + (S - 1) * SesMax), "Session ", CStr(S), Space(100))
                    Next
                    writer.WriteLine(RTrim(OtherMsg))
                    writer.WriteLine()

                    For H = 1 To MaxUsedHeatsF14
                        OtherMsg = ""
                        For S = 1 To Comp.TotNumSessionsF14
                            ' A row ends at the first session that has fewer than H heats.
                            If H > Comp.NumHeatsF14(S) Then
                                Exit For
                            Else
                                OtherMsg = String.Concat(Microsoft.VisualBasic.Left(OtherMsg, 1 + (S - 1) * SesMax), "Heat ", CStr(H), Space(100))
                            End If
                        Next
                        writer.WriteLine(RTrim(OtherMsg))

                        OtherMsg = ""
                        For S = 1 To Comp.TotNumSessionsF14
                            If H > Comp.NumHeatsF14(S) Then
                                Exit For
                            Else
                                OtherMsg = Microsoft.VisualBasic.Left(OtherMsg, 1 + (S - 1) * SesMax) & Form14.tbox2_StartWeekDay(S, H).Text & "  " & Form14.dtp2_StartDateTime(S, H).Value.ToString & Space(100)
                            End If
                        Next
                        writer.WriteLine(RTrim(OtherMsg))

                        If Comp.UseArena Then
                            OtherMsg = ""
                            For S = 1 To Comp.TotNumSessionsF14
                                If H > Comp.NumHeatsF14(S) Then
                                    Exit For
                                Else
                                    OtherMsg = String.Concat(Microsoft.VisualBasic.Left(OtherMsg, 1 + (S - 1) * SesMax), Form14.tbox2_Arena(S, H).Text, Space(100))
                                End If
                            Next
                            writer.WriteLine(RTrim(OtherMsg))
                        End If

                        writer.WriteLine()
                    Next
                End Using
            End If
        End If

    End Sub

    Private Sub hdlr_btn_Cancel_Click(Sender As Object, e As EventArgs)

        ' Sets DialogResult to Cancel and closes the form.
        Me.DialogResult = DialogResult.Cancel
        Me.Close()

    End Sub

    Private Sub frm_TimeArena_Click(sender As Object, e As EventArgs) Handles Me.Click

    End Sub

    Private Sub frm_FormClosed(sender As Object, e As FormClosedEventArgs) Handles MyBase.FormClosed
        '--  Reset VarForm to Nothing

        Call M4x.SetThisFormToNothing(FormNum)


    End Sub

    Private Sub frm_TimeArena_Paint(sender As Object, e As System.Windows.Forms.PaintEventArgs) Handles Me.Paint

    End Sub

    Private Sub pnl_FormCtrl_Paint(sender As Object, e As PaintEventArgs) Handles pnl_FormCtrl.Paint

        ' Draws a 2-pixel box around the default controls, from 10 px above and left of the
        ' weekday label to 10 px beyond the right edge of Reset Heats and below the bottom of the
        ' reset buttons. The fifth point repeats the first to close the box. Any drawing error is
        ' swallowed.
        If DoNotPaint = False Then

            Try

                Dim plusMargin As Integer = 10
                Dim PX(6) As Integer
                Dim PY(6) As Integer

                PX(1) = lbl_DefaultWeekday.Location.X - plusMargin
                PY(1) = lbl_DefaultWeekday.Location.Y - plusMargin

                PX(2) = btn_ResetHeats.Location.X + btn_ResetHeats.Width + plusMargin
                PY(2) = lbl_DefaultWeekday.Location.Y - plusMargin

                PX(3) = btn_ResetHeats.Location.X + btn_ResetHeats.Width + plusMargin
                PY(3) = btn_ResetWeekday.Location.Y + btn_ResetWeekday.Height + plusMargin

                PX(4) = lbl_DefaultWeekday.Location.X - plusMargin
                PY(4) = btn_ResetWeekday.Location.Y + btn_ResetWeekday.Height + plusMargin

                Dim myPointArray(4) As Point

                '== BOX around the default controls
                myPointArray(0) = New Point(PX(1), PY(1))
                myPointArray(1) = New Point(PX(2), PY(2))
                myPointArray(2) = New Point(PX(3), PY(3))
                myPointArray(3) = New Point(PX(4), PY(4))
                myPointArray(4) = New Point(PX(1), PY(1))

                Using borderPen As New Pen(Color.Black, CSng(2))
                    e.Graphics.DrawLines(borderPen, myPointArray)
                End Using

            Catch ex As Exception

            End Try

        End If

    End Sub

    Private Sub pnl_FormData_Paint(sender As Object, e As PaintEventArgs) Handles pnl_FormData.Paint
        ' Draws an open 2-pixel border around each heat: it starts 5 px right of the heat caption,
        ' 10 px below its top, runs right to 10 px past the time picker, down to 10 px below the
        ' arena box (the weekday box when arenas are off), left to 10 px before the caption, up
        ' again, then right to the caption's left edge, so the caption sits in the gap of the top
        ' border.
        If DoNotPaint = False Then
            Try

                Dim S, H As Integer

                Dim PX(6) As Integer
                Dim PY(6) As Integer

                '===  Draw a square around all heats
                For S = 1 To Comp.TotNumSessionsF14
                    For H = 1 To Comp.NumHeatsF14(S)
                        PX(1) = Form14.lbl2_Heat(S, H).Location.X + Form14.lbl2_Heat(S, H).Width + 5
                        PY(1) = Form14.lbl2_Heat(S, H).Location.Y + 10

                        PX(2) = Form14.dtp2_StartDateTime(S, H).Location.X + Form14.dtp2_StartDateTime(S, H).Width + 10
                        PY(2) = Form14.lbl2_Heat(S, H).Location.Y + 10

                        If Comp.UseArena Then
                            PX(3) = Form14.dtp2_StartDateTime(S, H).Location.X + Form14.dtp2_StartDateTime(S, H).Width + 10
                            PY(3) = Form14.tbox2_Arena(S, H).Location.Y + Form14.tbox2_Arena(S, H).Height + 10

                            PX(4) = Form14.lbl2_Heat(S, H).Location.X - 10

                            PY(4) = Form14.tbox2_Arena(S, H).Location.Y + Form14.tbox2_Arena(S, H).Height + 10

                        Else
                            PX(3) = Form14.dtp2_StartDateTime(S, H).Location.X + Form14.dtp2_StartDateTime(S, H).Width + 10

                            PY(3) = Form14.tbox2_StartWeekDay(S, H).Location.Y + Form14.tbox2_StartWeekDay(S, H).Height + 10

                            PX(4) = Form14.lbl2_Heat(S, H).Location.X - 10

                            PY(4) = Form14.tbox2_StartWeekDay(S, H).Location.Y + Form14.tbox2_StartWeekDay(S, H).Height + 10

                        End If

                        PX(5) = Form14.lbl2_Heat(S, H).Location.X - 10
                        PY(5) = Form14.lbl2_Heat(S, H).Location.Y + 10

                        PX(6) = Form14.lbl2_Heat(S, H).Location.X
                        PY(6) = Form14.lbl2_Heat(S, H).Location.Y + 10


                        Dim pts As Point() = {New Point(PX(1), PY(1)), New Point(PX(2), PY(2)), New Point(PX(3), PY(3)), New Point(PX(4), PY(4)), New Point(PX(5), PY(5)), New Point(PX(6), PY(6))}
                        Using borderPen As New Pen(Color.Black, CSng(2))
                            e.Graphics.DrawLines(borderPen, pts)
                        End Using
                    Next
                Next

            Catch ex As Exception

            End Try


        End If

    End Sub

    Private Sub lbl_Heading_Click(sender As Object, e As EventArgs) Handles lbl_Heading.MouseClick

        ' In test mode shows the tab indexes of the default arena box, its reset button and the
        ' first heat arena box.
        If tpAutoTest Then
            MsgBox("tbox_DefaultArena.TabIndex = " & CStr(tbox_DefaultArena.TabIndex))
            MsgBox("btn_ResetArena.TabIndex = " & CStr(btn_ResetArena.TabIndex))
            MsgBox("tbox_Arena(1, 1).TabIndex = " & CStr(Form14.tbox2_Arena(1, 1).TabIndex))
        End If
    End Sub

    Private Sub frm_TimeArena_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing

    End Sub


    ''' <summary>
    ''' Shared registry of the per-heat controls, keyed by strings: 'h' for row captions, 's' for
    ''' session captions and 's.h' for heat controls, so session 12 heat 3 is '12.3', distinct from
    ''' '1.23'. Being Shared, entries outlive any one form instance, which is why Shown clears them
    ''' first. A missing key reads as Nothing, which CreateDataPanelControls relies on, and an
    ''' assignment adds or replaces.
    ''' </summary>
    Public NotInheritable Class Form14

        'NOTE Form: 14
        Private Shared _lbl2_LeftSideStartTimeLabel As New Dictionary(Of String, Label)
        ''' <summary>
        ''' One dictionary per kind of control; the same key in different dictionaries belongs to
        ''' the same row or slot.
        ''' </summary>
        Private Shared _lbl2_LeftSideArenaLabel As New Dictionary(Of String, Label)

        Private Shared _lbl2_Session As New Dictionary(Of String, Label)
        Private Shared _lbl2_Heat As New Dictionary(Of String, Label)
        Private Shared _tbox2_StartWeekDay As New Dictionary(Of String, TextBox)
        Private Shared _dtp2_StartDateTime As New Dictionary(Of String, DateTimePicker)
        Private Shared _tbox2_Arena As New Dictionary(Of String, TextBox)

        ''' <summary>
        ''' 'Start time:' caption of heat row H in the left column.
        ''' </summary>
        Public Shared Property lbl2_LeftSideStartTimeLabel(H As Integer) As Label
            Get
                Dim eH As String = CStr(H)
                If _lbl2_LeftSideStartTimeLabel.ContainsKey(eH) Then
                    Return _lbl2_LeftSideStartTimeLabel.Item(eH)
                Else
                    Return Nothing
                End If
            End Get

            Set(value As Label)
                Dim pH As String = CStr(H)
                If Not _lbl2_LeftSideStartTimeLabel.ContainsKey(pH) Then
                    _lbl2_LeftSideStartTimeLabel.Add(pH, value)
                Else
                    _lbl2_LeftSideStartTimeLabel.Item(pH) = value
                End If
            End Set

        End Property

        ''' <summary>
        ''' 'Arena:' caption of heat row H, shown only while arenas are used.
        ''' </summary>
        Public Shared Property lbl2_LeftSideArenaLabel(H As Integer) As Label
            Get
                Dim eH As String = CStr(H)
                If _lbl2_LeftSideArenaLabel.ContainsKey(eH) Then
                    Return _lbl2_LeftSideArenaLabel.Item(eH)
                Else
                    Return Nothing
                End If
            End Get

            Set(value As Label)
                Dim pH As String = CStr(H)
                If Not _lbl2_LeftSideArenaLabel.ContainsKey(pH) Then
                    _lbl2_LeftSideArenaLabel.Add(pH, value)
                Else
                    _lbl2_LeftSideArenaLabel.Item(pH) = value
                End If
            End Set

        End Property

        ''' <summary>
        ''' Caption above session column S.
        ''' </summary>
        Public Shared Property lbl2_Session(S As Integer) As Label
            Get
                Dim eS As String = CStr(S)
                If _lbl2_Session.ContainsKey(eS) Then
                    Return _lbl2_Session.Item(eS)
                Else
                    Return Nothing
                End If
            End Get

            Set(value As Label)
                Dim pS As String = CStr(S)
                If Not _lbl2_Session.ContainsKey(pS) Then
                    _lbl2_Session.Add(pS, value)
                Else
                    _lbl2_Session.Item(pS) = value
                End If
            End Set

        End Property

        ''' <summary>
        ''' Caption of heat H in session S.
        ''' </summary>
        Public Shared Property lbl2_Heat(S As Integer, H As Integer) As Label
            Get
                Dim eHS As String = CStr(S) & "." & CStr(H)
                If _lbl2_Heat.ContainsKey(eHS) Then
                    Return _lbl2_Heat.Item(eHS)
                Else
                    Return Nothing
                End If
            End Get

            Set(value As Label)
                Dim pHS As String = CStr(S) & "." & CStr(H)
                If Not _lbl2_Heat.ContainsKey(pHS) Then
                    _lbl2_Heat.Add(pHS, value)
                Else
                    _lbl2_Heat.Item(pHS) = value
                End If
            End Set

        End Property

        ''' <summary>
        ''' Weekday box of heat H in session S.
        ''' </summary>
        Public Shared Property tbox2_StartWeekDay(S As Integer, H As Integer) As TextBox
            Get
                Dim eHS As String = CStr(S) & "." & CStr(H)
                If _tbox2_StartWeekDay.ContainsKey(eHS) Then
                    Return _tbox2_StartWeekDay.Item(eHS)
                Else
                    Return Nothing
                End If
            End Get

            Set(value As TextBox)
                Dim pHS As String = CStr(S) & "." & CStr(H)
                If Not _tbox2_StartWeekDay.ContainsKey(pHS) Then
                    _tbox2_StartWeekDay.Add(pHS, value)
                Else
                    _tbox2_StartWeekDay.Item(pHS) = value
                End If
            End Set

        End Property

        ''' <summary>
        ''' Time picker of heat H in session S.
        ''' </summary>
        Public Shared Property dtp2_StartDateTime(S As Integer, H As Integer) As DateTimePicker
            Get
                Dim eHS As String = CStr(S) & "." & CStr(H)
                If _dtp2_StartDateTime.ContainsKey(eHS) Then
                    Return _dtp2_StartDateTime.Item(eHS)
                Else
                    Return Nothing
                End If
            End Get

            Set(value As DateTimePicker)
                Dim pHS As String = CStr(S) & "." & CStr(H)
                If Not _dtp2_StartDateTime.ContainsKey(pHS) Then
                    _dtp2_StartDateTime.Add(pHS, value)
                Else
                    _dtp2_StartDateTime.Item(pHS) = value
                End If
            End Set

        End Property

        ''' <summary>
        ''' Arena box of heat H in session S, shown only while arenas are used.
        ''' </summary>
        Public Shared Property tbox2_Arena(S As Integer, H As Integer) As TextBox
            Get
                Dim eHS As String = CStr(S) & "." & CStr(H)
                If _tbox2_Arena.ContainsKey(eHS) Then
                    Return _tbox2_Arena.Item(eHS)
                Else
                    Return Nothing
                End If
            End Get

            Set(value As TextBox)
                Dim pHS As String = CStr(S) & "." & CStr(H)
                If Not _tbox2_Arena.ContainsKey(pHS) Then
                    _tbox2_Arena.Add(pHS, value)
                Else
                    _tbox2_Arena.Item(pHS) = value
                End If
            End Set

        End Property

        ''' <summary>
        ''' Empties every registry dictionary. The controls are neither disposed nor removed from a
        ''' panel here; only their entries are dropped.
        ''' </summary>
        Public Shared Sub ClearAllIndexedControls()
            _lbl2_LeftSideStartTimeLabel.Clear()
            _lbl2_LeftSideArenaLabel.Clear()

            _lbl2_Session.Clear()
            _lbl2_Heat.Clear()
            _tbox2_StartWeekDay.Clear()
            _dtp2_StartDateTime.Clear()
            _tbox2_Arena.Clear()

        End Sub

    End Class


End Class
