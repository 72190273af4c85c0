' Lets the user set label printing preferences for the current competition and restores the stored
' choices when the form has already been saved. Load turns off redraw of the MDI client, sets the
' header fonts, takes its form number from sp_ActiveFormNum and, if form 11 is unsaved, clears
' that form's stored competition data. Shown then styles the buttons and wires the timers. It
' hides the five label option group boxes, prepares the screen for the competition type, copies
' the saved F6 settings into the controls, lays out the panels and turns MDI redraw back on.
' Activated marks form 11 as active each time the form comes to the front.
Partial Public Class frm_Label
    Inherits System.Windows.Forms.Form

    Friend WithEvents pnl_FormHeader As System.Windows.Forms.Panel
    Friend WithEvents pnl_FormCtrl As System.Windows.Forms.Panel
    Friend WithEvents pnl_FormData As System.Windows.Forms.Panel
    Friend WithEvents lbl_CompPlaceDate As System.Windows.Forms.Label
    Friend WithEvents lbl_CompName As System.Windows.Forms.Label
    Friend WithEvents ttip_CtrlButton As System.Windows.Forms.ToolTip
    Friend WithEvents btn_CtrlLow As System.Windows.Forms.Button
    Friend WithEvents btn_CtrlHigh As System.Windows.Forms.Button
    Friend WithEvents lbl_FormID As System.Windows.Forms.Label

    ''' <summary>
    ''' Taken from sp_ActiveFormNum in Load and used afterwards for the saved-state check, the
    ''' sp_FormIsLoading index and the auto-test file.
    ''' </summary>
    Private FormNum As Integer
    Private chbox_xxxx_ExecuteCode As Boolean
    Private SupressStdHeadingRbtn As Boolean
    Private SupressCanceledHeadingRbtnPressed As Boolean
#Region " Form Object Declarations "
    ''' <summary>
    ''' Both timers are created with the form, but their Tick handlers are attached only in Shown,
    ''' so no tick is handled before the form is first shown.
    ''' </summary>
    Private tmr_MoveDataPanelUp As New System.Windows.Forms.Timer
    Private tmr_MoveDataPanelDown As New System.Windows.Forms.Timer

#End Region 'Form Object Declarations

    ''' <summary>
    ''' Suspends painting of MyMdiClient with WM_SETREDRAW 0. The matching resume is near the end of
    ''' Shown, so the MDI area stays frozen while both events build the screen.
    ''' </summary>
    Private Sub frm_Label_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        '----------------------------------------------------------------
        '--- Hide the (F7) List of Groups
        '----------------------------------------------------------------
        SendMessage(MyMdiClient.Handle, (WM_SETREDRAW), 0, 0)

        '----------------------------------------------------------------
        '--- Set the Form Title Bar Font
        '----------------------------------------------------------------
        lbl_CompName.Font = New Font(spScreenFontName, spFormHeaderFontSizeLine1, FontStyle.Bold Or FontStyle.Italic)
        lbl_CompPlaceDate.Font = New Font(spScreenFontName, spFormHeaderFontSizeLine2, FontStyle.Bold Or FontStyle.Italic)

        '----------------------------------------------------------------
        '--- Set KeyPreview
        '----------------------------------------------------------------
        Me.KeyPreview = True

        '----------------------------------------------------------------
        '--- Identify Form Number
        '----------------------------------------------------------------
        FormNum = sp_ActiveFormNum

        ApplyLanguage()
        '----------------------------------------------------------------
        '--- Check if the Frame (Form) has been saved/committed
        '----------------------------------------------------------------
        If Not Comp.FormIsSaved(11) Then
            ' Runs only while form 11 is unsaved. Shown reads the stored F6 values only in its
            ' saved branch, so cleared data is never loaded into the controls.
            Comp.ClearComp460_Form11()
        End If
    End Sub

    Private Sub frm_Label_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown

        '----------------------------------------------------------------
        '--- 2) Configure the Control Buttons
        '----------------------------------------------------------------
        ApplyButtonStyle(btn_CtrlHigh)
        ApplyButtonStyle(btn_CtrlLow)
        ' Assigned after ApplyButtonStyle, so this font replaces whatever font that routine may
        ' have set on the buttons.
        btn_CtrlHigh.Font = GlobConst.CtrlButtonFont
        btn_CtrlLow.Font = GlobConst.CtrlButtonFont

        '----------------------------------------------------------------
        '--- 3) Set up the Move Data Panels Up/Down Timers
        '----------------------------------------------------------------
        AddHandler tmr_MoveDataPanelUp.Tick, AddressOf handler_MoveDataPanelUp_Tick
        AddHandler tmr_MoveDataPanelDown.Tick, AddressOf handler_MoveDataPanelDown_Tick

        '-----------------------------------------------------------------------
        '--- 4) Format LABELS Heading Label located at top of form which 
        '       remains (no scroll) in same position left/right by scrolling up
        '       or down
        '-----------------------------------------------------------------------
        ConfigureMainFormHeading(lbl_Heading)

        '----------------------------------------------------------------
        '--- 14) Initialise the form
        '----------------------------------------------------------------
        gbox_T1.Visible = False
        ' Every option box and its print-all button starts hidden, so only what the Prepare
        ' routines below bring back is left on screen.
        btn_T1_PrintAll.Visible = False
        gbox_T2.Visible = False
        btn_T2_PrintAll.Visible = False
        gbox_P1.Visible = False
        btn_P1_PrintAll.Visible = False
        gbox_P2.Visible = False
        btn_P2_PrintAll.Visible = False
        gbox_I2.Visible = False
        btn_I2_PrintAll.Visible = False

        ' Comp.Type is matched as "Ind", "Pair" or "Team". Any other value runs no Prepare
        ' routine, but the common area below is still prepared.
        Select Case Comp.Type
            Case "Ind"
                PrepareScreenForIndividual()
            Case "Pair"
                PrepareScreenForPair()
            Case "Team"
                PrepareScreenForTeam()
        End Select

        PrepareScreenCommonArea()

        '----------------------------------------------------------------
        '------ Allow the user to enter/modify label prefs, if reqd
        '----------------------------------------------------------------
        If Not Comp.FormIsSaved(FormNum) Then
            ' Unsaved form: an individual competition simply enables its single box. Pair and team
            ' competitions preselect the group layout (rbtn_P1 or rbtn_T1) and disable the
            ' per-rider box until the user switches.
            Select Case Comp.Type
                Case "Ind"
                    gbox_I2.Enabled = True
                    gbox_I2.Invalidate()
                Case "Pair"
                    rbtn_P1.Checked = True
                    gbox_P2.Enabled = False
                    gbox_P1.Invalidate()
                Case "Team"
                    rbtn_T1.Checked = True
                    gbox_T2.Enabled = False
                    gbox_T1.Invalidate()
            End Select

        ElseIf Comp.FormIsSaved(FormNum) Then
            '---------------------------------------------------------------------
            '--- Print Type must be "Group" or "Ind"
            '--- This is an internal error causing the following error no match in
            '--- CASE statement below
            '---------------------------------------------------------------------
            If Comp.F6PrintType <> "Group" And Comp.F6PrintType <> "Ind" Then
                ' The message appears only under auto-test. Otherwise an unexpected print type
                ' matches no inner Case, and the preference controls keep their current state.
                If tpAutoTest Then
                    MsgBox("Internal Error in frm_Label_Shown (1)")
                End If
            End If

            Select Case Comp.Type

                Case "Ind"
                    Select Case Comp.F6PrintType

                        Case "Group"
                            ' Individual competitions have only the I2 layout, so a stored "Group"
                            ' print type loads nothing into the controls.
                            If tpAutoTest Then
                                MsgBox("Internal Error in frm_Label_Shown (2)")
                            End If
                        Case "Ind"
                            ' Each F6 field maps to the control of the same role in the box being
                            ' restored. For example, F6Heading = True checks chbox_I2_Heading.
                            chbox_I2_Heading.Checked = Comp.F6Heading
                            rbtn_I2_StdHeading.Checked = Comp.F6HeadingStd
                            rbtn_I2_CustHeading.Checked = Comp.F6HeadingCust
                            chbox_I2_AddText1.Checked = Comp.F6AddText1
                            chbox_I2_AddText2.Checked = Comp.F6AddText2
                            chbox_I2_Header.Checked = Comp.F6Header
                            chbox_I2_Footer.Checked = Comp.F6Footer
                            chbox_I2_RiderName.Checked = Comp.F6RiderName
                            chbox_I2_RiderPhone.Checked = Comp.F6RiderPhone
                            gbox_I2.Enabled = True
                            gbox_I2.Invalidate()
                    End Select


                Case "Pair"
                    Select Case Comp.F6PrintType
                        Case "Group"
                            chbox_P1_Heading.Checked = Comp.F6Heading
                            rbtn_P1_StdHeading.Checked = Comp.F6HeadingStd
                            rbtn_P1_CustHeading.Checked = Comp.F6HeadingCust
                            chbox_P1_AddText1.Checked = Comp.F6AddText1
                            chbox_P1_AddText2.Checked = Comp.F6AddText2
                            chbox_P1_Header.Checked = Comp.F6Header
                            chbox_P1_Footer.Checked = Comp.F6Footer

                            chbox_P1_RiderNames.Checked = Comp.F6RiderName
                            ' Enabled is taken from the rider-names box just set, so the phone
                            ' option is usable only when names are printed. For example,
                            ' F6RiderName = False leaves phones disabled even if F6RiderPhone is
                            ' True.
                            chbox_P1_RiderPhones.Enabled = chbox_P1_RiderNames.Checked
                            chbox_P1_RiderPhones.Checked = Comp.F6RiderPhone
                            chbox_P1_PonyNames.Checked = Comp.F6PonyName

                            ' Both radio buttons are set explicitly so the selected layout matches
                            ' the saved print type whatever their previous state.
                            rbtn_P1.Checked = True
                            rbtn_P2.Checked = False
                            gbox_P1.Invalidate()

                        Case "Ind"
                            chbox_P2_Heading.Checked = Comp.F6Heading
                            rbtn_P2_StdHeading.Checked = Comp.F6HeadingStd
                            rbtn_P2_CustHeading.Checked = Comp.F6HeadingCust
                            chbox_P2_AddText1.Checked = Comp.F6AddText1
                            chbox_P2_AddText2.Checked = Comp.F6AddText2
                            chbox_P2_Header.Checked = Comp.F6Header
                            chbox_P2_Footer.Checked = Comp.F6Footer
                            ' F6GroupName is used only in the per-rider layouts (P2 and T2), where
                            ' each label carries the pair or team name beside the rider.
                            chbox_P2_PairName.Checked = Comp.F6GroupName

                            chbox_P2_RiderName.Checked = Comp.F6RiderName
                            chbox_P2_RiderPhone.Enabled = chbox_P2_RiderName.Checked
                            chbox_P2_RiderPhone.Checked = Comp.F6RiderPhone

                            rbtn_P1.Checked = False
                            rbtn_P2.Checked = True
                            gbox_P2.Invalidate()
                    End Select


                Case "Team"
                    Select Case Comp.F6PrintType
                        Case "Group"
                            chbox_T1_Heading.Checked = Comp.F6Heading
                            rbtn_T1_StdHeading.Checked = Comp.F6HeadingStd
                            rbtn_T1_CustHeading.Checked = Comp.F6HeadingCust
                            chbox_T1_AddText1.Checked = Comp.F6AddText1
                            chbox_T1_AddText2.Checked = Comp.F6AddText2
                            chbox_T1_Header.Checked = Comp.F6Header
                            chbox_T1_Footer.Checked = Comp.F6Footer

                            chbox_T1_TrainerName.Checked = Comp.F6TrainerName
                            ' The same dependency rule applies twice here: trainer phone follows
                            ' trainer name, and rider phones follow rider names, each enabled from
                            ' the checkbox assigned just before it.
                            chbox_T1_TrainerPhone.Enabled = chbox_T1_TrainerName.Checked
                            chbox_T1_TrainerPhone.Checked = Comp.F6TrainerPhone
                            chbox_T1_RiderNames.Checked = Comp.F6RiderName
                            chbox_T1_RiderPhones.Enabled = chbox_T1_RiderNames.Checked
                            chbox_T1_RiderPhones.Checked = Comp.F6RiderPhone
                            chbox_T1_PonyNames.Checked = Comp.F6PonyName

                            rbtn_T1.Checked = True
                            rbtn_T2.Checked = False
                            gbox_T1.Invalidate()

                        Case "Ind"
                            chbox_T2_Heading.Checked = Comp.F6Heading
                            rbtn_T2_StdHeading.Checked = Comp.F6HeadingStd
                            rbtn_T2_CustHeading.Checked = Comp.F6HeadingCust
                            chbox_T2_AddText1.Checked = Comp.F6AddText1
                            chbox_T2_AddText2.Checked = Comp.F6AddText2
                            chbox_T2_Header.Checked = Comp.F6Header
                            chbox_T2_Footer.Checked = Comp.F6Footer
                            ' The team layout reuses F6GroupName, just as the pair layout stores
                            ' the pair name there.
                            chbox_T2_TeamName.Checked = Comp.F6GroupName

                            chbox_T2_TrainerName.Checked = Comp.F6TrainerName
                            chbox_T2_TrainerPhone.Enabled = chbox_T2_TrainerName.Checked
                            chbox_T2_TrainerPhone.Checked = Comp.F6TrainerPhone
                            chbox_T2_RiderName.Checked = Comp.F6RiderName
                            chbox_T2_RiderPhone.Enabled = chbox_T2_RiderName.Checked
                            chbox_T2_RiderPhone.Checked = Comp.F6RiderPhone

                            rbtn_T1.Checked = False
                            rbtn_T2.Checked = True
                            gbox_T2.Invalidate()
                    End Select

            End Select

            ' The three text boxes are shared by every layout and are filled only in the saved
            ' branch. Their stored text passes through RetrieveCRLFs before display.
            tbox_HeadingText.Text = RetrieveCRLFs(Comp.F6CustHeadingText)
            tbox_AddText1.Text = RetrieveCRLFs(Comp.F6AddInfoText1)
            tbox_AddText2.Text = RetrieveCRLFs(Comp.F6AddInfoText2)
        End If

        ' Called after all controls are configured and populated, so the panel layout reflects the
        ' final contents.
        InitializeMainFormsMainPanels(Me, pnl_FormHeader, pnl_FormCtrl, pnl_FormData)

        Me.ControlBox = False

        ' Going through Minimized makes the Maximized assignment a real state change, even if the
        ' form was already maximized. Setting the same state again would have no effect.
        Me.WindowState = FormWindowState.Minimized
        Me.WindowState = FormWindowState.Maximized

        '-----------------------------------------------------------------------
        '--- 18) Set the re-paint flag to false
        '-----------------------------------------------------------------------
        sp_FormIsLoading(FormNum) = False

        '----------------------------------------------------------------
        '--- Show the (F7) List of Groups
        '----------------------------------------------------------------
        SendMessage(MyMdiClient.Handle, (WM_SETREDRAW), -1, 0)
        ' A nonzero wParam (-1) re-enables the MDI redraw turned off in Load. Refresh then
        ' repaints everything that was suppressed.
        MyMdiClient.Refresh()

        DumpScreenToFile("Displayed")

        Me.lbl_Heading.Focus()

        If tpAutoTest Then
            ' Under auto-test, the file is overwritten (append False) with this form's number once
            ' the screen is ready.
            Using sw As New System.IO.StreamWriter("D:\AutoTestTemp\ThisFormHasOpened.txt", False)
                sw.WriteLine(FormNum)
            End Using
        End If

    End Sub

    ''' <summary>
    ''' Runs on every activation, not just the first. It sets the global active-form number to the
    ''' literal 11, independent of FormNum.
    ''' </summary>
    Private Sub frm_Label_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        sp_ActiveFormNum = 11

        F0.UpdateMainMenuItems9()

        '----------------------------------------------------------------
        '--- Auto-Test
        '----------------------------------------------------------------
        If tpAutoTest Then
            ' Under auto-test, this clears the request to dump the screen when the form is brought
            ' to the front.
            spDumpWhenBroughtToFront = False
        End If

        ' Re-enables panel rebuilding each time this form becomes active.
        spSuppressRebuildOfPanels = False

        If tpAutoTest Then
            ' Writes the same file as Shown, so under auto-test the file names this form whenever
            ' it was last shown or activated.
            Using sw As New System.IO.StreamWriter("D:\AutoTestTemp\ThisFormHasOpened.txt", False)
                sw.WriteLine(FormNum)
            End Using
        End If

    End Sub
End Class
