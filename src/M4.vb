Option Strict Off
'@(#)20120305_GP410 Pro
Imports System.IO
Imports System.Net

''' <summary>
''' Shared helper routines for the main forms, FTP publishing, PDF printing, and text and array
''' housekeeping. The panel routines size a header panel HP, a control panel CP and an optional data
''' panel DP on a form, stacking them down from the top margin. DP either sits just under a one-line
''' header with CP hidden, or it sits under CP. FtpUpload lists and creates the country and
''' competition folders on the FTP site before FilesUploaded stores the files, and every failure is
''' routed through AnalyzeFTPErrorMsg to a user dialog. PDF helpers measure text on throwaway
''' PdfSharp pages and draw headers and footers that line up with the body limits from DefinePaper2.
''' Most routines read the module-level Comp, GlobVar, sp-prefixed settings and tpAutoTest; in test
''' mode, tpAutoTest turns several input errors into a process exit.
''' </summary>
Public Module M4

    '13-03-18: SyveVel410a04  (Moving from 4.2.z to 4.3.0: An instance of PdfPage class can now only be added to one document.
    '20-04-24: GP4.60: Switched to use of new controls frm_gpMsgBox & frm_gpInputBox

#Region "Panels on Main Forms, BEGINNING"
    ''' <summary>
    ''' Shows a fixed warning box and returns at once. None of the arguments is read, and the
    ''' heading panel is not changed.
    ''' </summary>
    Public Sub ReSetHeadingPanel(ByVal SlotNum As Integer, ByVal FirstTime As Boolean, ByVal HP As Panel, ByVal FormWidth As Integer)
        MsgBox("Do Not Use 77!")
        Exit Sub
    End Sub

    ''' <summary>
    ''' Lays out HP, CP and DP on PF for one of two states. "High" gives HP a single line, places DP
    ''' right under HP and hides CP. "Low" gives HP two lines, shows CP and places DP under CP.
    ''' "Auto" picks the state from where DP currently sits relative to CP, so DP must be passed for
    ''' "Auto". HP must hold controls named lbl_CompName, lbl_CompPlaceDate and btn_Ctrl, since each
    ''' is used without a Nothing check.
    ''' </summary>
    Public Sub ReConfMainPanels2(ByVal CallingForm As String, ByVal FirstTime As Boolean, ByVal NewFormDataStart As String, _
                                 ByVal PF As Form, ByRef HP As Panel, ByRef CP As Panel, Optional ByRef DP As Panel = Nothing)
        Dim extraMargin As Integer = 10
        Dim FormWidth As Integer
        Dim HL_onHL, _PDlen, _CtrlButtonTextHeight, _PDtext As Integer
        Dim lblCompName As Label
        Dim lblCompPlaceDate As Label
        Dim _btn_Ctrl As Button

        ' Under tpAutoTest, any mode other than the three known names stops the process with End.
        ' Outside test mode an unknown name passes on. Neither Select Case below matches it, so HP
        ' height, button size and DP are left as they were.
        If NewFormDataStart <> "Auto" And NewFormDataStart <> "High" And NewFormDataStart <> "Low" AndAlso tpAutoTest = True Then
            MsgBox("Error")
            End
        End If

        If NewFormDataStart = "Auto" Then
            ' A DP top above CP's top means the data panel is currently raised, so the layout is
            ' rebuilt as "High"; a lower top gives "Low". Equal tops leave the mode at "Auto",
            ' which ends the process in test mode and otherwise matches no layout branch.
            If DP.Location.Y < CP.Location.Y Then
                NewFormDataStart = "High" : GoTo AA

            ElseIf DP.Location.Y > CP.Location.Y Then
                NewFormDataStart = "Low" : GoTo AA
            Else
                If tpAutoTest = True Then
                    MsgBox("ERROR in ReConfMainPanels2!")
                    End
                End If
            End If
        End If
AA:
        ' Width shared by all three panels: the client width less one margin on each side. For
        ' example, a client width of 1000 with spFormMargin 10 gives 980.
        FormWidth = PF.ClientRectangle.Width - (2 * spFormMargin)

        '1. Configure All bassic Panel Parameters
        HP.Location = New Point(spFormMargin, spFormMargin)
        HP.Width = FormWidth
        HP.BorderStyle = spFormHeaderBorderStyle : HP.BackColor = spFormHeaderBackColour
        CP.Width = FormWidth
        CP.BorderStyle = spFormCtrlBorderStyle : CP.BackColor = spFormCtrlBackColour
        If Not DP Is Nothing Then
            DP.Width = FormWidth
            DP.BorderStyle = spFormDataBorderStyle : DP.BackColor = spFormDataBackColour
        End If

        '2. Configure HP Properties First
        For Each HPctrl As Control In HP.Controls
            ' Controls are matched by exact Name. If two share a name, the later one in
            ' HP.Controls is kept.
            If HPctrl.Name = "lbl_CompName" Then lblCompName = HPctrl
            If HPctrl.Name = "lbl_CompPlaceDate" Then lblCompPlaceDate = HPctrl
            If HPctrl.Name = "btn_Ctrl" Then _btn_Ctrl = HPctrl
        Next
        'A. Determine the HP 1st Line Height based in its longest possible Text
        lblCompName.Text = "EXAMPLE text j" : lblCompName.ForeColor = spFormHeaderForeColour
        ' The height is measured on a sample string that has capitals and a descender, so the line
        ' height does not depend on whether the real competition name has tall or low letters.
        ' Comp.Name is put in only after measuring.
        HL_onHL = ControlTextHeight(lblCompName)
        lblCompName.Location = New Point(20, extraMargin)
        lblCompName.Text = Comp.Name

        ' B. Determine the HP Comp Description text based in its longest possible Text
        lblCompPlaceDate.Text = "EXAMPLE text j" : lblCompPlaceDate.ForeColor = spFormHeaderForeColour
        _PDlen = ControlTextHeight(lblCompPlaceDate)
        ' The second line starts one line height plus two gaps down. With extraMargin 10 and a
        ' first-line height of 20 it sits at y = 40.
        lblCompPlaceDate.Location = New Point(20, (extraMargin + HL_onHL + extraMargin))
        ' While the competition has never been saved there is no place or duration to show, so the
        ' second line is blank.
        If sp_CompNotYetSaved1stTime = True Then
            lblCompPlaceDate.Text = ""
        Else
            lblCompPlaceDate.Text = Comp.Location & ", " & Comp.Duration
        End If

        'btn_Ctrl Defaults - Both Line 1 & 2
        _btn_Ctrl.Enabled = True

        'Contol Operations here
        Select Case NewFormDataStart
            ' In "High" the button is inset 4 pixels and HP covers only line one. With a
            ' first-line height of 20, HP.Height = 10 + 20 + 10 = 40, the button is 200 - 8 = 192
            ' wide and, below, 40 - 8 = 32 high.
            Case "High"
                _CtrlButtonTextHeight = 4
                HP.Height = extraMargin + HL_onHL + extraMargin
                _btn_Ctrl.Width = 200 - _CtrlButtonTextHeight - _CtrlButtonTextHeight
                _btn_Ctrl.Text = txtComT004 '"Display Buttons CheckBoxes etc"
                If tpAutoTest = True Then _btn_Ctrl.Text = "Expand Buttons CheckBoxes etc"

            ' In "Low" the inset is 7 and HP covers both lines. With line heights 20 and 16,
            ' HP.Height = 10 + 20 + 10 + 16 + 10 = 66, the button is 100 - 14 = 86 wide and 66 -
            ' 14 = 52 high.
            Case "Low"
                _CtrlButtonTextHeight = 7
                HP.Height = extraMargin + HL_onHL + extraMargin + _PDlen + extraMargin
                _btn_Ctrl.Width = 100 - _CtrlButtonTextHeight - _CtrlButtonTextHeight
                _btn_Ctrl.Text = txtComT003 '"Restore Data Panel Position"
        End Select

        ' 3. Configure ALL Properties Second
        _btn_Ctrl.Height = HP.Height - _CtrlButtonTextHeight - _CtrlButtonTextHeight
        ' The button is right-aligned inside HP, with the inset as the gap to both the right edge
        ' and the top.
        _btn_Ctrl.Location = New Point(FormWidth - _btn_Ctrl.Width - _CtrlButtonTextHeight, _CtrlButtonTextHeight)
        _btn_Ctrl.Refresh()

        ' CP's top is always taken from the two-line header height, whatever the mode, so CP keeps
        ' one place. With margin 10, extraMargin 10 and line heights 20 and 16, it is 10 + 10 + 20
        ' + 10 + 16 + 10 + 10 = 86. In "Low" this equals HP's bottom plus one margin.
        CP.Location = New Point(spFormMargin, spFormMargin + _
                                extraMargin + HL_onHL + extraMargin + _PDlen + extraMargin + _
                                spFormMargin)

        ' Without a data panel, only the header and control panels are laid out.
        If DP Is Nothing Then Exit Sub

        ' DP is brought to the front so that in "High" it covers the area where CP would be.
        DP.BringToFront()

        Select Case NewFormDataStart
            Case "High"
                DP.Location = New Point(spFormMargin, spFormMargin + HP.Height + spFormMargin)
                ' DP runs from one margin under HP down to one margin above the client bottom.
                ' With client height 700, margin 10 and HP height 40, it gets 700 - 60 - 10 = 630.
                DP.Height = PF.ClientRectangle.Height - (spFormMargin + HP.Height + spFormMargin) - spFormMargin
                CP.Visible = False
            Case "Low"
                DP.Location = New Point(spFormMargin, spFormMargin + HP.Height + spFormMargin + CP.Height + spFormMargin)
                DP.Height = PF.ClientRectangle.Height - (spFormMargin + HP.Height + spFormMargin + CP.Height + spFormMargin) - spFormMargin
                CP.Visible = True
        End Select

    End Sub

    ''' <summary>
    ''' Same layout as ReConfMainPanels2, with "MoveUp" in place of "High" and "MoveDown" in place
    ''' of "Low". Here, bad input in test mode calls InternalError with a code instead of ending the
    ''' process. DP must be given when DataPanelMotion is "Auto", since the Auto branch reads DP's
    ''' position.
    ''' </summary>
    Public Sub ReConfMainPanels3(ByVal DataPanelMotion As String, ByVal PF As Form, ByRef HP As Panel, ByRef CP As Panel, Optional ByRef DP As Panel = Nothing)
        Dim extraMargin As Integer = 10
        Dim FormWidth As Integer
        Dim HL_onHL, _PDlen, _CtrlButtonTextHeight, _PDtext As Integer
        Dim lblCompName As Label
        Dim lblCompPlaceDate As Label
        Dim _btn_Ctrl As Button

        ' Every call shows this box before any layout is done, so the caller waits on the user.
        MsgBox("Entering ReConfMainPanels3")

        ' InternalError shows its dialog and closes forms but then returns. Execution therefore
        ' carries on into the layout code below with the unchanged value.
        If tpAutoTest = True AndAlso
            (DataPanelMotion <> "Auto" And DataPanelMotion <> "MoveUp" And DataPanelMotion <> "MoveDown") Then
            InternalError(20200504010101)
        End If

        If DataPanelMotion = "Auto" Then
            If DP.Location.Y < CP.Location.Y Then
                DataPanelMotion = "MoveUp" : GoTo AA

            ElseIf DP.Location.Y > CP.Location.Y Then
                DataPanelMotion = "MoveDown" : GoTo AA
            Else
                If tpAutoTest = True Then
                    InternalError(20200504010102)
                End If
            End If
        End If
AA:
        FormWidth = PF.ClientRectangle.Width - (2 * spFormMargin)

        '1. Configure All bassic Panel Parameters
        HP.Location = New Point(spFormMargin, spFormMargin)
        HP.Width = FormWidth
        HP.BorderStyle = spFormHeaderBorderStyle : HP.BackColor = spFormHeaderBackColour
        CP.Width = FormWidth
        CP.BorderStyle = spFormCtrlBorderStyle : CP.BackColor = spFormCtrlBackColour
        If Not DP Is Nothing Then
            DP.Width = FormWidth
            DP.BorderStyle = spFormDataBorderStyle : DP.BackColor = spFormDataBackColour
        End If

        '2. Configure HP Properties First
        For Each HPctrl As Control In HP.Controls
            If HPctrl.Name = "lbl_CompName" Then lblCompName = HPctrl
            If HPctrl.Name = "lbl_CompPlaceDate" Then lblCompPlaceDate = HPctrl
            If HPctrl.Name = "btn_Ctrl" Then _btn_Ctrl = HPctrl
        Next
        'A. Determine the HP 1st Line Height based in its longest possible Text
        lblCompName.Text = "EXAMPLE text j" : lblCompName.ForeColor = spFormHeaderForeColour
        HL_onHL = ControlTextHeight(lblCompName)
        lblCompName.Location = New Point(20, extraMargin)
        lblCompName.Text = Comp.Name

        ' B. Determine the HP Comp Description text based in its longest possible Text
        lblCompPlaceDate.Text = "EXAMPLE text j" : lblCompPlaceDate.ForeColor = spFormHeaderForeColour
        _PDlen = ControlTextHeight(lblCompPlaceDate)
        lblCompPlaceDate.Location = New Point(20, (extraMargin + HL_onHL + extraMargin))
        If sp_CompNotYetSaved1stTime = True Then
            lblCompPlaceDate.Text = ""
        Else
            lblCompPlaceDate.Text = Comp.Location & ", " & Comp.Duration
        End If

        'btn_Ctrl Defaults - Both Line 1 & 2
        _btn_Ctrl.Enabled = True

        'Contol Operations here
        Select Case DataPanelMotion
            Case "MoveUp"
                _CtrlButtonTextHeight = 4
                HP.Height = extraMargin + HL_onHL + extraMargin
                _btn_Ctrl.Width = 200 - _CtrlButtonTextHeight - _CtrlButtonTextHeight
                _btn_Ctrl.Text = txtComT004 '"Display Buttons CheckBoxes etc"
                If tpAutoTest = True Then _btn_Ctrl.Text = "Expand Buttons CheckBoxes etc"

            Case "MoveDown"
                _CtrlButtonTextHeight = 7
                HP.Height = extraMargin + HL_onHL + extraMargin + _PDlen + extraMargin
                _btn_Ctrl.Width = 100 - _CtrlButtonTextHeight - _CtrlButtonTextHeight
                _btn_Ctrl.Text = txtComT003 '"Restore Data Panel Position"
        End Select

        ' 3. Configure ALL Properties Second
        _btn_Ctrl.Height = HP.Height - _CtrlButtonTextHeight - _CtrlButtonTextHeight
        _btn_Ctrl.Location = New Point(FormWidth - _btn_Ctrl.Width - _CtrlButtonTextHeight, _CtrlButtonTextHeight)
        _btn_Ctrl.Refresh()

        ' CP's top uses the two-line header height in both modes, exactly as in ReConfMainPanels2,
        ' so CP only changes visibility, never position.
        CP.Location = New Point(spFormMargin, spFormMargin + _
                                extraMargin + HL_onHL + extraMargin + _PDlen + extraMargin + _
                                spFormMargin)

        If DP Is Nothing Then Exit Sub

        DP.BringToFront()

        Select Case DataPanelMotion
            Case "MoveUp"
                DP.Location = New Point(spFormMargin, spFormMargin + HP.Height + spFormMargin)
                DP.Height = PF.ClientRectangle.Height - (spFormMargin + HP.Height + spFormMargin) - spFormMargin
                CP.Visible = False
            Case "MoveDown"
                DP.Location = New Point(spFormMargin, spFormMargin + HP.Height + spFormMargin + CP.Height + spFormMargin)
                DP.Height = PF.ClientRectangle.Height - (spFormMargin + HP.Height + spFormMargin + CP.Height + spFormMargin) - spFormMargin
                CP.Visible = True
        End Select

    End Sub

    ''' <summary>
    ''' Performs the first layout of HP, CP and DP when a main form opens. The starting state comes
    ''' from PF.AccessibleDescription, which selects one of Comp's per-form DataPanelStateHigh
    ''' flags. True starts with a one-line header and only btn_CtrlHigh shown; False starts with a
    ''' two-line header and btn_CtrlLow. Fonts and label texts are set here, and every form other
    ''' than frm_Comp must have both buttons in HP.
    ''' </summary>
    Public Sub InitializeMainFormsMainPanels(ByVal PF As Form, ByRef HP As Panel, ByRef CP As Panel, Optional ByRef DP As Panel = Nothing)

        Dim FrmHeadingCtrl As System.Windows.Forms.Control

        'HP Related
        Dim HP_BorderMargin As Integer                  'Vertical space between the HP border and its client area
        Dim HP_HLonHL As Integer                        't OK Tested 20160908
        Dim PF_Name As String
        Dim PF_ADE As String
        Dim HP_ControlsTextHeight As Integer           't OK Tested 20160908    'The height of any text on HP Control within HP
        Dim HP_Child0 As Integer            'Number of controls with different number of text lines
        Dim HP_1stLine_onCtrls As Integer
        Dim HP_2ndLine_onCtrls As Integer
        Dim CP_Y As Integer
        Dim FormWidth As Integer
        'Line 1 stuff
        Dim _lblCompName As Label
        Dim _DescrTextHeight As Integer
        'Line 2 stuff
        Dim _lblCompPlaceDate As Label
        Dim Line2TextHeight As Integer
        'P01 and P02 stuff
        Dim _btn_Ctrl_High As Button
        Dim _btn_Ctrl_Low As Button
        Dim _CtrlButtonTextHeight As Integer
        'Others
        Dim _MyMarginL1 As Integer
        Dim _MyMarginL2 As Integer
        Dim _HL_Height As Integer           'Height for Line 1
        Dim _PL_Height As Integer           'Height for Line 2
        Dim DataPanelHLevel As Boolean = False
        Dim DataPanelLLevel As Boolean = False
        Dim DataPanelAutoLevel As Boolean = True

        'Determine if the Parent Form's Data Panel has to be Expanded (Start on High Level and Expanded):
        Const TrueHL = True
        Const TrueLL = False
        Const TrueAL = True

        ' Border thickness on one side: half the gap between outer and client height, for example
        ' (44 - 40) / 2 = 2. It is added above and below the text when sizing HP.
        HP_BorderMargin = (HP.Height - HP.ClientSize.Height) / 2
        PF_Name = PF.Name
        PF_ADE = PF.AccessibleDescription

        DataPanelHLevel = False         'does NOT start at HIGH level
        DataPanelAutoLevel = True       'default start mode is AUTO

        '20170911 Changed to examine HP Control Structure for determination of extra space for controls (Buttons, Checkboxes etc)

        Select Case PF_ADE
            ' The form number read from AccessibleDescription picks the stored start state. Form
            ' "1" always starts with the data panel low.
            Case "1" : DataPanelHLevel = False

            Case "2" : DataPanelHLevel = Comp.DataPanelStateHighForm2

            Case "3" : DataPanelHLevel = Comp.DataPanelStateHighForm3

            Case "4" : DataPanelHLevel = Comp.DataPanelStateHighForm4

            Case "5" : DataPanelHLevel = Comp.DataPanelStateHighForm5

            Case "6" : DataPanelHLevel = Comp.DataPanelStateHighForm6
                ' Form 6 is forced to start low when both empty-print flags are set, whatever its
                ' stored state.
                If Comp.xRaceOnlyPrintEmptySS = True And Comp.xDrawOnlyPrintEmptySS = True Then DataPanelHLevel = False

            Case "11" : DataPanelHLevel = Comp.DataPanelStateHighForm11

            Case "12" : DataPanelHLevel = Comp.DataPanelStateHighForm12

            Case "13" : DataPanelHLevel = Comp.DataPanelStateHighForm13

            Case "14" : DataPanelHLevel = Comp.DataPanelStateHighForm14

            ' Any other description shows the form name and calls InternalError. That call returns
            ' here, so layout goes on with DataPanelHLevel still False.
            Case Else
                MsgBox("InternalError: PF.Name = " & PF.Name)
                InternalError(20200504010110)
        End Select

        ' Panel width is the client width less two margins, the same rule as in the other layout
        ' routines.
        FormWidth = PF.ClientRectangle.Width - (2 * spFormMargin)

        'Find the HP controls
        _lblCompName = Nothing : _lblCompPlaceDate = Nothing : _btn_Ctrl_High = Nothing : _btn_Ctrl_Low = Nothing
        ' Each reference is cleared first, so a missing control is Nothing rather than a leftover
        ' value, and its first use below then raises.
        For Each FrmHeadingCtrl In HP.Controls
            If FrmHeadingCtrl.Name = "lbl_CompName" Then _lblCompName = FrmHeadingCtrl
            If FrmHeadingCtrl.Name = "lbl_CompPlaceDate" Then _lblCompPlaceDate = FrmHeadingCtrl
            If FrmHeadingCtrl.Name = "btn_CtrlHigh" Then _btn_Ctrl_High = FrmHeadingCtrl
            If FrmHeadingCtrl.Name = "btn_CtrlLow" Then _btn_Ctrl_Low = FrmHeadingCtrl
        Next

        ' Fonts are set before measuring because ControlTextHeight measures with the control's
        ' current Font.
        _lblCompName.Font = New Font(spScreenFontName, spFormHeaderFontSizeLine1, FontStyle.Bold Or FontStyle.Italic)
        _lblCompPlaceDate.Font = New Font(spScreenFontName, spFormHeaderFontSizeLine2, FontStyle.Bold Or FontStyle.Italic)

        ' A. Determine the HP 1st Line Height based in its longest possible Text
        _lblCompName.Text = "EXAMPLE text j" : _lblCompName.ForeColor = spFormHeaderForeColour
        ' Same measure-on-sample approach as ReConfMainPanels2, but the vertical gaps come from
        ' spHeaderLabelMargins.
        _DescrTextHeight = ControlTextHeight(_lblCompName)
        _lblCompName.Location = New Point(20, spHeaderLabelMargins)
        _lblCompName.Text = Comp.Name

        ' B. Determine the HP Comp Description text based in its longest possible Text
        _lblCompPlaceDate.Text = "EXAMPLE text j" : _lblCompPlaceDate.ForeColor = spFormHeaderForeColour
        Line2TextHeight = ControlTextHeight(_lblCompPlaceDate)
        _lblCompPlaceDate.Location = New Point(20, spHeaderLabelMargins + _DescrTextHeight + spHeaderLabelMargins)
        If sp_CompNotYetSaved1stTime = True Then
            _lblCompPlaceDate.Text = ""
        Else
            _lblCompPlaceDate.Text = Comp.Location & ", " & Comp.Duration
        End If

        'btn_Ctrl Defaults - Both Line 1 & 2
        If PF_Name <> "frm_Comp" Then
            ' _CtrlButtonTextHeight is reused here as an inset: 4 for the high button and 7 for
            ' the low one, giving widths of 296 and 93. The same insets are applied again below
            ' when the buttons are sized.
            _btn_Ctrl_High.Enabled = True
            _CtrlButtonTextHeight = 4
            _btn_Ctrl_High.Width = 300 - _CtrlButtonTextHeight
            _btn_Ctrl_High.Text = txtComT004 '"Display Buttons CheckBoxes etc"
            If tpAutoTest = True Then _btn_Ctrl_High.Text = "Expand Buttons CheckBoxes etc"
            _btn_Ctrl_Low.Enabled = True
            _CtrlButtonTextHeight = 7
            _btn_Ctrl_Low.Width = 100 - _CtrlButtonTextHeight
            _btn_Ctrl_Low.Text = txtComT003 '"Restore Data Panel Position"
            If tpAutoTest = True Then _btn_Ctrl_Low.Text = "Expand Data Area"
        End If

        'Contol Operations here
        'DataPanelAutoLevel = w_AutoMatic mode for the Data panel is Always used except when FIXED display mode is requested.
        HP.Location = New Point(spFormMargin, spFormMargin)
        HP.Width = FormWidth
        HP.BorderStyle = spFormHeaderBorderStyle : HP.BackColor = spFormHeaderBackColour
        ' Content heights of a one-line and a two-line header. With spHeaderLabelMargins 5 and
        ' line heights 20 and 16, L1 = 30 and L2 = 5 + 20 + 5 + 16 + 5 = 51.
        _MyMarginL1 = spHeaderLabelMargins + _DescrTextHeight + spHeaderLabelMargins              '20160908
        _MyMarginL2 = spHeaderLabelMargins + _DescrTextHeight + spHeaderLabelMargins + Line2TextHeight + spHeaderLabelMargins '20160908
        ' For a high start, HP holds only line one plus the border, and only the high button is
        ' shown. With border 2 and L1 = 30, HP.Height = 34.
        If DataPanelHLevel = True Then
            If DataPanelHLevel = TrueHL Then
                HP.Height = HP_BorderMargin + _MyMarginL1 + HP_BorderMargin : _btn_Ctrl_High.Visible = True : _btn_Ctrl_Low.Visible = False
            End If
        Else
            ' For a low start, HP holds both lines plus the border: with border 2 and L2 = 51,
            ' HP.Height = 55. frm_Comp has no buttons and skips the visibility changes.
            HP.Height = HP_BorderMargin + _MyMarginL2 + HP_BorderMargin
            If PF_Name <> "frm_Comp" Then _btn_Ctrl_High.Visible = False
            If PF_Name <> "frm_Comp" Then _btn_Ctrl_Low.Visible = True
        End If

        'Set Ctrl Buttons, location and size
        If PF_Name <> "frm_Comp" Then
            _CtrlButtonTextHeight = 4
            ' Button heights come from the content heights, not from HP.Height, so the border is
            ' not counted. L1 = 30 gives a high button 30 - 8 = 22 tall, and L2 = 51 gives a low
            ' button 51 - 14 = 37 tall.
            _btn_Ctrl_High.Height = _MyMarginL1 - _CtrlButtonTextHeight - _CtrlButtonTextHeight
            _btn_Ctrl_High.Location = New Point(FormWidth - _btn_Ctrl_High.Width - _CtrlButtonTextHeight, _CtrlButtonTextHeight)
            _btn_Ctrl_High.Refresh()

            _CtrlButtonTextHeight = 7
            _btn_Ctrl_Low.Height = _MyMarginL2 - _CtrlButtonTextHeight - _CtrlButtonTextHeight
            _btn_Ctrl_Low.Location = New Point(FormWidth - _btn_Ctrl_Low.Width - _CtrlButtonTextHeight, _CtrlButtonTextHeight)
            _btn_Ctrl_Low.Refresh()
        End If

        'Calculate new CP Vertical Position
        CP_Y = spHeaderLabelMargins + _DescrTextHeight + spHeaderLabelMargins + Line2TextHeight + spHeaderLabelMargins

        ' CP's top is one margin below the two-line header content height, and the same value is
        ' used for both start states.
        CP.Location = New Point(spFormMargin, spFormMargin + CP_Y + spFormMargin)
        CP.Width = FormWidth
        CP.BorderStyle = spFormCtrlBorderStyle : CP.BackColor = spFormCtrlBackColour

        'Set Size and Position for DP
        If Not DP Is Nothing Then
            ' DP is brought to the front before it is placed, so it covers CP when raised.
            DP.BringToFront()                       'Bring DP to front
            DP.Width = FormWidth
            DP.BorderStyle = spFormDataBorderStyle : DP.BackColor = spFormDataBackColour

            ' A raised DP fills from below HP to the bottom margin. A lowered DP starts below CP
            ' and loses CP's height plus one margin.
            If DataPanelHLevel = True Then
                If DataPanelHLevel = TrueHL Then
                    DP.Location = New Point(spFormMargin, spFormMargin + HP.Height + spFormMargin)
                    DP.Height = PF.ClientRectangle.Height - (spFormMargin + HP.Height + spFormMargin) - spFormMargin
                End If
            Else
                DP.Location = New Point(spFormMargin, spFormMargin + HP.Height + spFormMargin + CP.Height + spFormMargin)
                DP.Height = PF.ClientRectangle.Height - (spFormMargin + HP.Height + spFormMargin + CP.Height + spFormMargin) - spFormMargin
            End If
        End If

    End Sub

    ''' <summary>
    ''' Builds the two-line hint text for the control that reveals the control panel. The second
    ''' line names PageDown and a click in the header panel as alternatives.
    ''' </summary>
    Public Function ShowControlsMsgHigh() As String
        Dim msgText1 As String
        Dim msgText2 As String

        msgText1 = "Click here and the Buttons, CheckBoxes, etc will be displayed." & vbNewLine
        msgText2 = "You may also use the PageDown keyboard key or simply click inside the header panel."

        ShowControlsMsgHigh = msgText1 & msgText2
    End Function

    ''' <summary>
    ''' Builds the hint text for the control that expands the data panel. The second line names
    ''' PageUp and a click in the data panel.
    ''' </summary>
    Public Function ShowControlsMsgLow() As String
        Dim msgText1 As String
        Dim msgText2 As String

        msgText1 = "Click here and the main Data panel will be expanded." & vbNewLine
        msgText2 = "You may also use the PageUp keyboard key or simply click inside the data panel."

        ShowControlsMsgLow = msgText1 & msgText2
    End Function

#End Region

#Region "FTP Module (Used: DoCoThiL , SlUpl, SlMInfo, SlPrnInfo) BEGINNING"

    '******************************************************
    'FTP Module (Used: DoCoThiL , SlUpl, SlMInfo, SlPrnInfo) BEGINNING
    '******************************************************
    Public Sub FtpUpload(ByVal DoWait As Boolean, ByVal SlotNum As Integer, ByVal Country As String, ByVal CompID As String, _
                         ByVal CompInfo() As Byte, ByVal TextFile() As Byte, ByVal PdfFile As String, ByVal FileName As String, _
                         Optional ByRef Failed As Boolean = False)

        ' Failed stays True unless the files are uploaded.
        Failed = True
        ' Publishes the competition files under Country/CompID on the FTP site, first creating
        ' either folder when the listing lacks it, then calling FilesUploaded. In test mode a
        ' country other than "Testing" ends the process, so test runs never write into another
        ' country's folder.
        If tpAutoTest = True AndAlso Country <> "Testing" Then
            MessageBox.Show("AutoTesting is ON, but Area/Country is set for " & Country & "!" & vbNewLine & vbNewLine & "IT MUST BE SET FOR TESTING!!" & vbNewLine & vbNewLine & "SyveVel will exit.", "Area/Country is NOT set for Testing!", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End
        End If

        ' Either missing value stops the routine before any window opens or any request is sent,
        ' leaving Failed True.
        If Country = "" Then MsgBox("Area/Country is not set. Please close this competition and choose 'File - Start-up Parameters' from the main menu. Then update the Country field in the 'SyveVel Info Center' box.") : Exit Sub
        If CompID = "" Then MsgBox("CompID is not defined. Upload not possible.") : Exit Sub
        ' The wait window is created in every case but shown only when DoWait is True. The end of
        ' the routine closes it under the same condition and always disposes it.
        Dim PwWindow As New PleaseWait
        If DoWait = True Then PwWindow.Show() '20160125 Enable PleaseWait
        ' One error flag and one message are passed by reference through every helper. A helper
        ' that returns False with the flag still False means "not found" without an exception.
        ' With the flag True, ErrMsg holds the exception text that AnalyzeFTPErrorMsg inspects.
        Dim FoundCountryFolderError As Boolean = False       'Specifies result for Folder Search, Folder Creation OR File Upload command
        Dim ErrMsg As String = ""

        ' Three paths lead to an upload: both folders exist; the country exists and the
        ' competition folder is created; or both folders are created in turn. Failed becomes False
        ' only when FilesUploaded returns True on one of these paths.
        If CountryFolderExists(Country, FoundCountryFolderError, ErrMsg) = True Then
            If FtpTesting = True Then MsgBox("An existing country folder was found.")
            If CompFolderExists(Country, CompID, FoundCountryFolderError, ErrMsg) = True Then
                If FtpTesting = True Then MsgBox("An existing competition folder was found.")
                If FilesUploaded(SlotNum, Country, CompID, CompInfo, TextFile, PdfFile, FileName, FoundCountryFolderError, ErrMsg) = True Then
                    If FtpTesting = True Then MsgBox("All files successfully uploaded.")
                    Failed = False
                Else
                    If FoundCountryFolderError = False Then
                        If FtpTesting = True Then MsgBox("Unknown error while uploading files!!")
                        AnalyzeFTPErrorMsg("UnknownError", FileName)
                    Else
                        ' In a single-line If, every colon-separated statement belongs to Then, so
                        ' the raw ErrMsg is shown only when FtpTesting is on. The user always gets
                        ' the mapped dialog from AnalyzeFTPErrorMsg.
                        If FtpTesting = True Then MsgBox("FTP error occured!!") : MsgBox(ErrMsg)
                        AnalyzeFTPErrorMsg(ErrMsg, FileName)
                    End If
                End If
            Else  'Competition Not Found
                If FtpTesting = True Then MsgBox("The competition folder was not found.")
                ' The flag tells an empty listing apart from a failed listing. Creation is tried
                ' only after a clean listing, and a failed listing goes straight to the error
                ' dialog.
                If FoundCountryFolderError = False Then                                        'No Error!
                    If CompFolderCreated(Country, CompID, FoundCountryFolderError, ErrMsg) = True Then      'Create Competition
                        If FtpTesting = True Then MsgBox("The new competition folder has been created.")
                        If FilesUploaded(SlotNum, Country, CompID, CompInfo, TextFile, PdfFile, FileName, FoundCountryFolderError, ErrMsg) = True Then
                            If FtpTesting = True Then MsgBox("All files successfully uploaded.")
                            Failed = False
                        Else
                            If FoundCountryFolderError = False Then
                                If FtpTesting = True Then MsgBox("Unknown error while uploading files!!")
                                AnalyzeFTPErrorMsg("UnknownError", FileName)
                            Else
                                If FtpTesting = True Then MsgBox("FTP error occured!!") : MsgBox(ErrMsg)
                                AnalyzeFTPErrorMsg(ErrMsg, FileName)
                            End If
                        End If
                    Else                                                                    'Create Competition
                        If FoundCountryFolderError = False Then
                            If FtpTesting = True Then MsgBox("Unknown error while creating Competition folder!!")
                            AnalyzeFTPErrorMsg("UnknownError", FileName)
                        Else
                            If FtpTesting = True Then MsgBox("FTP error occured!!") : MsgBox(ErrMsg)
                            AnalyzeFTPErrorMsg(ErrMsg, FileName)
                        End If
                    End If
                Else
                    If FtpTesting = True Then MsgBox("FTP error occured!!") : MsgBox(ErrMsg)
                    AnalyzeFTPErrorMsg(ErrMsg, FileName)
                End If
            End If
        Else  'Country Folder Not Found
            If FtpTesting = True Then MsgBox("The country folder was not found.")
            ' The country folder is created only after a clean listing that did not contain it.
            ' Creation of the competition folder follows at once, since a new country folder holds
            ' nothing.
            If FoundCountryFolderError = False Then                'No error
                If CountryFolderCreated(Country, FoundCountryFolderError, ErrMsg) = True Then    'Create Country
                    If FtpTesting = True Then MsgBox("The new country folder has been created.")
                    If CompFolderCreated(Country, CompID, FoundCountryFolderError, ErrMsg) = True Then  'Create Competition
                        If FtpTesting = True Then MsgBox("The new competition folder has been created.")
                        If FilesUploaded(SlotNum, Country, CompID, CompInfo, TextFile, PdfFile, FileName, FoundCountryFolderError, ErrMsg) = True Then
                            If FtpTesting = True Then MsgBox("All files successfully uploaded.")
                            Failed = False
                        Else
                            If FoundCountryFolderError = False Then
                                If FtpTesting = True Then MsgBox("Unknown error while uploading files!!")
                                AnalyzeFTPErrorMsg("UnknownError", FileName)
                            Else
                                If FtpTesting = True Then MsgBox("FTP error occured!!") : MsgBox(ErrMsg)
                                AnalyzeFTPErrorMsg(ErrMsg, FileName)
                            End If
                        End If
                    Else                                                                        'Create Competition
                        If FoundCountryFolderError = False Then
                            If FtpTesting = True Then MsgBox("Unknown error while creating Competition folder!!")
                            AnalyzeFTPErrorMsg("UnknownError", FileName)
                        Else
                            If FtpTesting = True Then MsgBox("FTP error occured!!") : MsgBox(ErrMsg)
                            AnalyzeFTPErrorMsg(ErrMsg, FileName)
                        End If
                    End If
                Else                                                                    'Create Country
                    If FoundCountryFolderError = False Then
                        If FtpTesting = True Then MsgBox("Unknown error while creating Country folder!!")
                        AnalyzeFTPErrorMsg("UnknownError", FileName)
                    Else
                        If FtpTesting = True Then MsgBox("FTP error occured!!") : MsgBox(ErrMsg)
                        AnalyzeFTPErrorMsg(ErrMsg, FileName)
                    End If
                End If
            Else
                If FtpTesting = True Then MsgBox("FTP error occured!!") : MsgBox(ErrMsg)
                AnalyzeFTPErrorMsg(ErrMsg, FileName)
            End If
        End If
        ' The window is closed only if it was shown; Dispose runs in every case.
        If DoWait = True Then PwWindow.Close()
        PwWindow.Dispose()
        PwWindow = Nothing
    End Sub

    ''' <summary>
    ''' Same folder-check, create and upload tree as FtpUpload. Here the wait window is always
    ''' shown, and success is reported by a message box instead of a Failed argument.
    ''' </summary>
    Public Sub FtpUpload_OLD(ByVal SlotNum As Integer, ByVal Country As String, ByVal CompID As String, _
                             ByVal CompInfo() As Byte, ByVal TextFile() As Byte, ByVal PdfFile As String, ByVal FileName As String)
        If Country = "" Then MsgBox("Area/Country is not set. Please close this competition and choose 'File - Start-up Parameters' from the main menu. Then update the Country field in the 'SyveVel Info Center' box.") : Exit Sub
        If CompID = "" Then MsgBox("CompID is not defined. Upload not possible.") : Exit Sub
        Dim PwWindow As New PleaseWait
        PwWindow.Show()

        Dim FoundCountryFolderError As Boolean = False '20170320 Renamed from FoundCountryFolderOK = False        'Specifies result for Folder Search OR Folder Creation command
        Dim ErrMsg As String = ""
        ' This flag is set in each branch where a step returned False without an exception, so the
        ' closing success message is also withheld in those cases.
        Dim FileUploadError As Boolean = False                '20160114 'Specify if any non handled FTP error was found

        If CountryFolderExists(Country, FoundCountryFolderError, ErrMsg) = True Then
            If FtpTesting = True Then MsgBox("An existing country folder was found.")
            If CompFolderExists(Country, CompID, FoundCountryFolderError, ErrMsg) = True Then 'Competition Exist
                If FtpTesting = True Then MsgBox("An existing competition folder was found.")
                If FilesUploaded(SlotNum, Country, CompID, CompInfo, TextFile, PdfFile, FileName, FoundCountryFolderError, ErrMsg) = True Then 'Upload Files
                    If FtpTesting = True Then MsgBox("All files successfully uploaded.")
                Else
                    If FoundCountryFolderError = False Then
                        If FtpTesting = True Then MsgBox("Unknown error while uploading files!!")
                        FileUploadError = True '20160114
                        AnalyzeFTPErrorMsg("UnknownError", FileName)
                    Else
                        If FtpTesting = True Then MsgBox("FTP error occured!!") : MsgBox(ErrMsg)
                        AnalyzeFTPErrorMsg(ErrMsg, FileName)
                    End If

                End If
            Else  'Competition Not Found
                If FtpTesting = True Then MsgBox("The competition folder was not found.")
                If FoundCountryFolderError = False Then                                        'No Error!
                    If CompFolderCreated(Country, CompID, FoundCountryFolderError, ErrMsg) = True Then      'Create Competition
                        If FtpTesting = True Then MsgBox("The new competition folder has been created.")
                        If FilesUploaded(SlotNum, Country, CompID, CompInfo, TextFile, PdfFile, FileName, FoundCountryFolderError, ErrMsg) = True Then
                            If FtpTesting = True Then MsgBox("All files successfully uploaded.")
                        Else
                            If FoundCountryFolderError = False Then
                                If FtpTesting = True Then MsgBox("Unknown error while uploading files!!")
                                FileUploadError = True '20160114
                                AnalyzeFTPErrorMsg("UnknownError", FileName)
                            Else
                                If FtpTesting = True Then MsgBox("FTP error occured!!") : MsgBox(ErrMsg)
                                AnalyzeFTPErrorMsg(ErrMsg, FileName)
                            End If
                        End If
                    Else                                                                    'Create Competition
                        If FoundCountryFolderError = False Then
                            If FtpTesting = True Then MsgBox("Unknown error while creating Competition folder!!")
                            FileUploadError = True '20160114
                            AnalyzeFTPErrorMsg("UnknownError", FileName)
                        Else
                            If FtpTesting = True Then MsgBox("FTP error occured!!") : MsgBox(ErrMsg)
                            AnalyzeFTPErrorMsg(ErrMsg, FileName)
                        End If
                    End If
                Else
                    If FtpTesting = True Then MsgBox("FTP error occured!!") : MsgBox(ErrMsg)
                    AnalyzeFTPErrorMsg(ErrMsg, FileName)
                End If
            End If
        Else  'Country Folder Not Found
            If FtpTesting = True Then MsgBox("The country folder was not found.")
            If FoundCountryFolderError = False Then                'No error
                If CountryFolderCreated(Country, FoundCountryFolderError, ErrMsg) = True Then    'Create Country
                    If FtpTesting = True Then MsgBox("The new country folder has been created.")
                    If CompFolderCreated(Country, CompID, FoundCountryFolderError, ErrMsg) = True Then  'Create Competition
                        If FtpTesting = True Then MsgBox("The new competition folder has been created.")
                        If FilesUploaded(SlotNum, Country, CompID, CompInfo, TextFile, PdfFile, FileName, FoundCountryFolderError, ErrMsg) = True Then
                            If FtpTesting = True Then MsgBox("All files successfully uploaded.")
                        Else
                            If FoundCountryFolderError = False Then
                                If FtpTesting = True Then MsgBox("Unknown error while uploading files!!")
                                FileUploadError = True '20160114
                                AnalyzeFTPErrorMsg("UnknownError", FileName)
                            Else
                                If FtpTesting = True Then MsgBox("FTP error occured!!") : MsgBox(ErrMsg)
                                AnalyzeFTPErrorMsg(ErrMsg, FileName)
                            End If
                        End If
                    Else                                                                        'Create Competition
                        If FoundCountryFolderError = False Then
                            If FtpTesting = True Then MsgBox("Unknown error while creating Competition folder!!")
                            FileUploadError = True '20160114
                            AnalyzeFTPErrorMsg("UnknownError", FileName)
                        Else
                            If FtpTesting = True Then MsgBox("FTP error occured!!") : MsgBox(ErrMsg)
                            AnalyzeFTPErrorMsg(ErrMsg, FileName)
                        End If
                    End If
                Else                                                                    'Create Country
                    If FoundCountryFolderError = False Then
                        If FtpTesting = True Then MsgBox("Unknown error while creating Country folder!!")
                        FileUploadError = True '20160114
                        AnalyzeFTPErrorMsg("UnknownError", FileName)
                    Else
                        If FtpTesting = True Then MsgBox("FTP error occured!!") : MsgBox(ErrMsg)
                        AnalyzeFTPErrorMsg(ErrMsg, FileName)
                    End If
                End If
            Else
                If FtpTesting = True Then MsgBox("FTP error occured!!") : MsgBox(ErrMsg)
                AnalyzeFTPErrorMsg(ErrMsg, FileName)
            End If
        End If
        PwWindow.Close()
        PwWindow.Dispose()
        ' The message appears only when neither an exception nor a silent failure was seen. It
        ' names GlobVar.Country, not the Country argument.
        If FoundCountryFolderError = False And FileUploadError = False Then         '20160420 Added And FoundCompFolderError...
            MsgBox(FileName & " successfully uploaded to SyveVel Info Center, Area/Country = " & GlobVar.Country & ".")
        End If

    End Sub

    ''' <summary>
    ''' Lists the FTP root with NLST and returns True when one returned line equals Country. Any
    ''' exception, including a listing too long for the array, returns False with FtpError True and
    ''' the exception text. This is how FtpUpload tells a failed check from a missing folder.
    ''' </summary>
    Public Function CountryFolderExists(ByVal Country As String, ByRef FtpError As Boolean, ByRef FtpErrorText As String) As Boolean
        Dim tmpResult As Boolean = False        'Function Result Value
        FtpError = False

        'Check if an entry matching the Parameter "Competition Name" exist in the Country/Root folder
        Dim Cntr As Integer
        ' Room for 1000 lines at indexes 1 to 1000; a 1001st line raises and is caught below as an
        ' FTP error.
        Dim DirListing(1000) As String
        ' The request goes to GlobVar.FtpPublicPath itself, so its listing is the set of country
        ' folders.
        Dim request As FtpWebRequest = WebRequest.Create(GlobVar.FtpPublicPath)
        request.EnableSsl = GlobVar.FtpEnableSsl
        request.UsePassive = GlobVar.FtpUsePassive
        request.UseBinary = GlobVar.FtpUseBinary
        request.KeepAlive = GlobVar.FtpKeepAlive
        request.Credentials = New NetworkCredential(GlobVar.FtpSite, spFtpPwdEncrypted)
        ' NLST returns bare names, one per line, which can be compared directly with Country.
        request.Method = "NLST"
        Dim reader As StreamReader
        Try
            reader = New StreamReader(request.GetResponse().GetResponseStream())

            'Read the response and store Folder/Competition names in DirListing Array
            Cntr = 0
            ' Lines are stored from index 1, so index 0 stays Nothing.
            Do While reader.EndOfStream = False
                Cntr += 1
                DirListing(Cntr) = reader.ReadLine
            Loop
            'Trim array to correct length
            ReDim Preserve DirListing(Cntr)

            'Search the Arrey for the name specified by the Country parameter
            For Each DirEntry As String In DirListing
                ' The trimmed array still has slot 0, which holds Nothing and matches no non-empty
                ' Country.
                If Country = DirEntry Then tmpResult = True : Exit For
            Next

        Catch ex As Exception
            ' FtpError is reset to False at the start, so after a call it reflects this request
            ' only.
            tmpResult = False
            FtpError = True
            FtpErrorText = ex.Message
        End Try

        'Close the request. 
        Try
            ' Each cleanup step has its own empty Catch, so a reader left Nothing by a failed
            ' GetResponse raises nothing here.
            reader.Close()
        Catch ex As Exception
        End Try
        Try
            reader = Nothing
        Catch ex As Exception
        End Try
        Try
            reader.Dispose() '20190123
        Catch ex As Exception
        End Try
        Try
            request = Nothing
        Catch ex As Exception
        End Try

        CountryFolderExists = tmpResult
    End Function

    ''' <summary>
    ''' Same NLST check as CountryFolderExists, one level down: it lists Country/ and looks for an
    ''' entry equal to CompID.
    ''' </summary>
    Public Function CompFolderExists(ByVal Country As String, ByVal CompID As String, ByRef FtpError As Boolean, ByRef FtpErrorText As String) As Boolean
        'Does not abort if an error is found
        Dim tmpResult As Boolean = False        'Function Result Value
        FtpError = False
        'Check if an entry matching the Parameter "Competition Name" exist in the specified Country Folder
        Dim Cntr As Integer
        ' Room for 10000 competition entries per country; more entries raise an exception that is
        ' reported as an FTP error.
        Dim DirListing(10000) As String
        ' The trailing slash makes the request list the contents of the country folder.
        Dim request As FtpWebRequest = WebRequest.Create(GlobVar.FtpPublicPath & Country & "/")
        request.EnableSsl = GlobVar.FtpEnableSsl
        request.UsePassive = GlobVar.FtpUsePassive
        request.UseBinary = GlobVar.FtpUseBinary
        request.KeepAlive = GlobVar.FtpKeepAlive
        request.Credentials = New NetworkCredential(GlobVar.FtpSite, spFtpPwdEncrypted)
        request.Method = "NLST"
        Dim reader As StreamReader
        Try
            reader = New StreamReader(request.GetResponse().GetResponseStream())

            'Read the response and store Folder/Competition names in DirListing Array
            Cntr = 0
            Do While reader.EndOfStream = False
                Cntr += 1
                DirListing(Cntr) = reader.ReadLine
            Loop
            'Trim array to correct length
            ReDim Preserve DirListing(Cntr)

            'Search the Arrey for the name specified by the CompID parameter
            For Each DirEntry As String In DirListing
                ' As in CountryFolderExists, a match only ends the loop early. No match leaves
                ' tmpResult False with FtpError False.
                If CompID = DirEntry Then tmpResult = True : Exit For
            Next

        Catch ex As Exception
            tmpResult = False
            FtpError = True
            FtpErrorText = ex.Message
        End Try

        'Close the request. 
        Try
            reader.Close()
        Catch ex As Exception
        End Try
        Try
            reader = Nothing
        Catch ex As Exception
        End Try
        Try
            reader.Dispose() '20190123
        Catch ex As Exception
        End Try
        Try
            request = Nothing
        Catch ex As Exception
        End Try

        CompFolderExists = tmpResult
    End Function

    ''' <summary>
    ''' Creates the folder with MKD. Success means only that GetResponse returned without an
    ''' exception, so any refusal by the server comes back as an error with its message text.
    ''' </summary>
    Public Function CountryFolderCreated(ByVal Country As String, ByRef FtpError As Boolean, ByRef FtpErrorText As String) As Boolean
        Dim tmpResult As Boolean = False        'Function Result Value      20160114
        ' Unlike the Exists functions, this function does not reset FtpError. FtpUpload calls it
        ' only after a clean listing, when the flag is already False.
        Dim request As FtpWebRequest = WebRequest.Create(GlobVar.FtpPublicPath & Country)
        request.EnableSsl = GlobVar.FtpEnableSsl
        request.UsePassive = GlobVar.FtpUsePassive
        request.UseBinary = GlobVar.FtpUseBinary
        request.KeepAlive = GlobVar.FtpKeepAlive
        request.Credentials = New NetworkCredential(GlobVar.FtpSite, spFtpPwdEncrypted)
        request.Method = "MKD"

        Dim response As FtpWebResponse
        Try
            ' response stays Nothing when GetResponse throws, which is why closing it below sits
            ' in its own Try.
            response = request.GetResponse()                                        'Create Country
            tmpResult = True
        Catch ex As Exception
            tmpResult = False
            FtpError = True
            FtpErrorText = ex.Message
        End Try
        Try
            response.Close()                                                '........Close the request. 
        Catch ex As Exception
        End Try
        Try
            request = Nothing
        Catch ex As Exception
        End Try
        CountryFolderCreated = tmpResult

    End Function

    ''' <summary>
    ''' Creates Country/CompID with MKD. The country folder must already exist, which FtpUpload
    ''' ensures by checking for it or creating it first.
    ''' </summary>
    Public Function CompFolderCreated(ByVal Country As String, ByVal CompID As String, ByRef FtpError As Boolean, ByRef FtpErrorText As String) As Boolean
        Dim tmpResult As Boolean = False        'Function Result Value
        Dim request As FtpWebRequest = WebRequest.Create(GlobVar.FtpPublicPath & Country & "/" & CompID)
        request.EnableSsl = GlobVar.FtpEnableSsl
        request.UsePassive = GlobVar.FtpUsePassive
        request.UseBinary = GlobVar.FtpUseBinary
        request.KeepAlive = GlobVar.FtpKeepAlive
        request.Credentials = New NetworkCredential(GlobVar.FtpSite, spFtpPwdEncrypted)
        request.Method = "MKD"

        Dim response As FtpWebResponse
        Try
            response = request.GetResponse()                                          ' .....Create Competition
            tmpResult = True
        Catch ex As Exception
            tmpResult = False
            FtpError = True
            FtpErrorText = ex.Message
        End Try
        Try
            response.Close()                                                    '........Close the request. 
        Catch ex As Exception
        End Try
        Try
            request = Nothing
        Catch ex As Exception
        End Try
        CompFolderCreated = tmpResult
    End Function

    ''' <summary>
    ''' Stores up to three files in Country/CompID: CompInfo.txt from CompInfo, FileName.txt from
    ''' TextFile, and FileName.pdf read from the print folder. The Trys are nested, so each upload
    ''' runs only after the previous one succeeded. The first exception sets FtpError and
    ''' FtpErrorText and returns False, leaving any earlier files on the server. FtpError is not
    ''' reset at the start.
    ''' </summary>
    Public Function FilesUploaded(ByVal SlotNum As Integer, ByVal Country As String, ByVal CompID As String, ByVal CompInfo() As Byte, ByVal TextFile() As Byte, ByVal PdfFile As String, ByVal FileName As String, ByRef FtpError As Boolean, ByRef FtpErrorText As String) As Boolean
        Dim tmpResult As Boolean = False        'Function Result Value
        ' All three requests are built up front; only those reached by the nested Trys are sent.
        Dim request As FtpWebRequest = WebRequest.Create(GlobVar.FtpPublicPath & Country & "/" & CompID & "/" & "CompInfo.txt")
        request.EnableSsl = GlobVar.FtpEnableSsl
        request.UsePassive = GlobVar.FtpUsePassive
        request.UseBinary = GlobVar.FtpUseBinary
        request.KeepAlive = GlobVar.FtpKeepAlive
        request.Credentials = New NetworkCredential(GlobVar.FtpSite, spFtpPwdEncrypted)
        request.Method = "STOR"
        Dim mByte() As Byte
        Dim streamTemp As Stream

        Dim request2 As FtpWebRequest = WebRequest.Create(GlobVar.FtpPublicPath & Country & "/" & CompID & "/" & FileName & ".txt")
        request2.EnableSsl = GlobVar.FtpEnableSsl
        request2.UsePassive = GlobVar.FtpUsePassive
        request2.UseBinary = GlobVar.FtpUseBinary
        request2.KeepAlive = GlobVar.FtpKeepAlive
        request2.Credentials = New NetworkCredential(GlobVar.FtpSite, spFtpPwdEncrypted)
        request2.Method = "STOR"
        Dim mByte2() As Byte
        Dim streamTemp2 As Stream

        Dim request3 As FtpWebRequest = WebRequest.Create(GlobVar.FtpPublicPath & Country & "/" & CompID & "/" & FileName & ".pdf")
        request3.EnableSsl = GlobVar.FtpEnableSsl
        request3.UsePassive = GlobVar.FtpUsePassive
        request3.UseBinary = GlobVar.FtpUseBinary
        request3.KeepAlive = GlobVar.FtpKeepAlive
        request3.Credentials = New NetworkCredential(GlobVar.FtpSite, spFtpPwdEncrypted)
        request3.Method = "STOR"
        Dim mByte3() As Byte
        Dim streamTemp3 As Stream

        ' Each upload writes the whole byte array to the request stream, and closing that stream
        ' completes the STOR transfer.
        Try
            'First Upload "CompInfo.txt"
            mByte = CompInfo
            streamTemp = request.GetRequestStream
            streamTemp.Write(mByte, 0, mByte.Length)
            streamTemp.Close()
            streamTemp.Dispose()
            request = Nothing
            Try
                'Second Upload "Comp in Public_html - The Score Sheet Print file".txt"
                mByte2 = TextFile
                streamTemp2 = request2.GetRequestStream
                streamTemp2.Write(mByte2, 0, mByte2.Length)
                streamTemp2.Close()
                streamTemp2.Dispose()
                request2 = Nothing
                Try
                    ' The literal "NoPdfFile" skips the PDF upload, and the call still counts as
                    ' successful.
                    If PdfFile <> "NoPdfFile" Then
                        'Third Upload "Comp in Public_html - The Score Sheet PDF file".pdf
                        mByte3 = System.IO.File.ReadAllBytes(spFullPrintFolderName & PdfFile)
                        streamTemp3 = request3.GetRequestStream
                        streamTemp3.Write(mByte3, 0, mByte3.Length)
                        streamTemp3.Close()
                        streamTemp3.Dispose()
                        request3 = Nothing
                    End If
                    ' Reached only when every required upload has finished.
                    tmpResult = True
                Catch ex As Exception
                    tmpResult = False
                    FtpError = True
                    FtpErrorText = ex.Message
                End Try
            Catch ex As Exception                       ' Catch for Second Upload "Comp in Public_htmlT - The Score Sheet Print file".txt"
                tmpResult = False
                FtpError = True
                FtpErrorText = ex.Message
            End Try
        Catch ex As Exception                           ' Catch for First Upload "CompInfo.txt"
            tmpResult = False
            FtpError = True
            FtpErrorText = ex.Message
        End Try
        Try
            ' The cleanup closes streams that may already be closed or were never opened. Each
            ' call is guarded, so nothing here changes the result.
            streamTemp.Close()
        Catch ex As Exception
        End Try
        Try
            streamTemp.Dispose()
        Catch ex As Exception
        End Try
        Try
            request = Nothing
        Catch ex As Exception
        End Try
        Try
            streamTemp2.Close()
        Catch ex As Exception
        End Try
        Try
            streamTemp2.Dispose()
        Catch ex As Exception
        End Try
        Try
            request2 = Nothing
        Catch ex As Exception
        End Try
        Try
            streamTemp3.Close()
        Catch ex As Exception
        End Try
        Try
            streamTemp3.Dispose()
        Catch ex As Exception
        End Try
        Try
            request3 = Nothing
        Catch ex As Exception
        End Try

        FilesUploaded = tmpResult
    End Function

    ''' <summary>
    ''' Picks a dialog by searching the error text for fixed phrases in a fixed order; the first
    ''' phrase found wins. So "Could not find file" takes precedence over any FTP code in the same
    ''' text. "550", the caller's literal "UnknownError" and text with no known phrase all lead to
    ''' the generic dialog.
    ''' </summary>
    Public Sub AnalyzeFTPErrorMsg(ByVal RawMsg As String, ByVal FileName As String)
        'Call the appropriate Subroutine according to Error Text
        If InStr(RawMsg, "Could not find file") > 0 Then
            ' The local file is missing; this is raised by ReadAllBytes in FilesUploaded, not by
            ' the server.
            CreateFtpErrorMsg1(FileName)
        ElseIf InStr(RawMsg, "could not be resolved") > 0 Then
            CreateFtpErrorMsg2(FileName)
        ElseIf InStr(RawMsg, "530") > 0 Then
            ' A "530" anywhere in the text routes to the access-denied dialog, even if those
            ' digits appear for another reason.
            CreateFtpErrorMsg3(FileName)
        ElseIf InStr(RawMsg, "TimedOut") > 0 Then
            CreateFtpErrorMsg4(FileName)
        ElseIf InStr(RawMsg, "550") > 0 Then
            ' The last three branches all call the same generic dialog.
            CreateFtpErrorMsg5(FileName)
        ElseIf InStr(RawMsg, "UnknownError") > 0 Then
            CreateFtpErrorMsg5(FileName)
        Else
            CreateFtpErrorMsg5(FileName)
        End If

    End Sub

    ''' <summary>
    ''' Dialog for a local file that could not be read. FileDescription is the FileName passed
    ''' through from the upload.
    ''' </summary>
    Public Sub CreateFtpErrorMsg1(ByVal FileDescription As String)
        DisplayFTPError("The " & FileDescription & " could not be uploadet to the FTP site." & _
               vbNewLine & vbNewLine & "Reason: The PDF file to upload could not be found on your local disk." & _
               vbNewLine & vbNewLine & "The most commen reasons for this problem is....." & _
               vbNewLine & vbNewLine & "- The file to upload was not saved to disk before uploading." & _
               vbNewLine & "- Your operating system may experience disk problems.")
    End Sub

    ''' <summary>
    ''' Dialog for a host name that could not be resolved.
    ''' </summary>
    Public Sub CreateFtpErrorMsg2(ByVal FileDescription As String)
        DisplayFTPError("The " & FileDescription & " could not be uploadet to the FTP site." & _
                        vbNewLine & vbNewLine & "Reason: SyveVel was not able to connect to the web site." & _
                        vbNewLine & vbNewLine & "The most commen reasons for this problem is....." & _
                        vbNewLine & vbNewLine & "- Your PC is not connected to the internet." & _
                        vbNewLine & "- Your Firewall is preventing SyveVel from uploading." & _
                        vbNewLine & "- You are experiencing network problems" & _
                        vbNewLine & "- The web site you are accessing is down" & _
                        vbNewLine & "- The URL you have specified is invalid.")
    End Sub

    ''' <summary>
    ''' Access-denied dialog. It also shows the configured FTP ID and the password setting in use,
    ''' so the user can compare them with the start-up parameters.
    ''' </summary>
    Public Sub CreateFtpErrorMsg3(ByVal FileDescription As String)
        DisplayFTPError("The " & FileDescription & " could not be uploadet to the FTP site." & _
                        vbNewLine & vbNewLine & "Reason: SyveVel was denied access to the web site." & _
                        vbNewLine & vbNewLine & "The most commen reasons for this problem is....." & _
                        vbNewLine & vbNewLine & "- The FTP userID you are using is not correct." & _
                        vbNewLine & "- The FTP password you are using is not correct." & _
                        vbNewLine & vbNewLine & "The ID you are currently using is: " & GlobVar.FtpSite & _
                        vbNewLine & "The password you are currently using is: " & spFtpPwdEncrypted & _
                        vbNewLine & "This ID and password used are specified in File - Start-up Parameters." & _
                        vbNewLine & "The correct ID and password to use is always found at www.scoring-info.example")
    End Sub

    ''' <summary>
    ''' Dialog for a transfer that timed out.
    ''' </summary>
    Public Sub CreateFtpErrorMsg4(ByVal FileDescription As String)
        DisplayFTPError("The " & FileDescription & " could not be uploadet to the FTP site." & _
                        vbNewLine & vbNewLine & "Reason: The upload timed out before finishing." & _
                        vbNewLine & vbNewLine & "The most commen reasons for this problem is....." & _
                        vbNewLine & vbNewLine & "- Your Time Out settings are to strict." & _
                        vbNewLine & "- You are experiencing network problems")
    End Sub

    ''' <summary>
    ''' Generic dialog used for every unmatched or unknown error.
    ''' </summary>
    Public Sub CreateFtpErrorMsg5(ByVal FileDescription As String)
        DisplayFTPError("The " & FileDescription & " could not be uploadet to the FTP site." & _
                        vbNewLine & vbNewLine & "Reason: Unknown." & _
                        vbNewLine & vbNewLine & "The most commen reasons for this problem is....." & _
                        vbNewLine & vbNewLine & "- Your PC is not connected to the internet." & _
                        vbNewLine & "- Your Firewall is preventing SyveVel from uploading." & _
                        vbNewLine & "- You are experiencing network problems" & _
                        vbNewLine & "- The web site you are accessing is down" & _
                        vbNewLine & "- The URL you have specified is invalid.")
    End Sub

    ''' <summary>
    ''' The single place where all FTP error dialogs are shown, with a fixed title and the
    ''' exclamation icon.
    ''' </summary>
    Public Sub DisplayFTPError(ByVal Msg As String)
        MessageBox.Show(Msg, "An FTP error has occured!", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
    End Sub

    ''' <summary>
    ''' Builds the seven-line CompInfo text: name, location, duration and type, then the start
    ''' date's year, month and day on separate lines. Month and day are padded to two digits (day 5
    ''' becomes "05"), while the year is written as is.
    ''' </summary>
    Public Function CreateWebCompInfo(ByVal SlotNum As Integer) As String
        Dim tmpDate As Date
        Dim tmpString As String
        Dim _sd_Day, _sd_Month, _sd_Year As String

        ' An unparsable start date shows a dialog and yields the current date, so the text is
        ' still built.
        tmpDate = GPC_StringToDate(Comp.StartDate, "WebCompInfo Date")
        _sd_Day = tmpDate.Day
        _sd_Month = tmpDate.Month
        _sd_Year = tmpDate.Year
        ' Month and day pass through String and back to Integer only so they can be handed to
        ' PrefixInteger.
        tmpString = Comp.Name & vbNewLine & _
                    Comp.Location & vbNewLine & _
                    Comp.Duration & vbNewLine & _
                    Comp.Type & vbNewLine & _
                    _sd_Year & vbNewLine & _
                    PrefixInteger(GPC_StrToInt(_sd_Month), 2, "0"c) & vbNewLine & _
                    PrefixInteger(GPC_StrToInt(_sd_Day), 2, "0"c)

        CreateWebCompInfo = tmpString
    End Function

    ''' <summary>
    ''' Stores one text file as Country/CompID/FileName.txt. No folder listing or MKD is done, so
    ''' the folder must already exist. Any failure is shown in a plain message box and returned
    ''' through FtpError and FtpErrorText.
    ''' </summary>
    Public Sub UploadLastHeat(ByVal Country As String, ByVal CompID As String, ByVal TextFile() As Byte, ByVal FileName As String, ByRef FtpError As Boolean, ByRef FtpErrorText As String)

        If tpAutoTest = True AndAlso Country <> "Testing" Then
            MessageBox.Show("AutoTesting is ON, but Area/Country is set for " & Country & "!" & vbNewLine & vbNewLine & "IT MUST BE SET FOR TESTING!!" & vbNewLine & vbNewLine & "SyveVel will exit.", "Area/Country is NOT set for Testing!", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End
        End If

        FtpError = False
        ' The same test-mode country guard as FtpUpload has already run above, so in test mode no
        ' request is built for a live country.
        Dim request As FtpWebRequest = WebRequest.Create(GlobVar.FtpPublicPath & Country & "/" & CompID & "/" & FileName & ".txt")
        request.EnableSsl = GlobVar.FtpEnableSsl
        request.UsePassive = GlobVar.FtpUsePassive
        request.UseBinary = GlobVar.FtpUseBinary
        request.KeepAlive = GlobVar.FtpKeepAlive
        request.Credentials = New NetworkCredential(GlobVar.FtpSite, spFtpPwdEncrypted)
        request.Method = "STOR"
        Dim mByte() As Byte
        Dim streamTemp As Stream

        ' The stream is closed inside the Try, so STOR completes there. The second close below is
        ' guarded and changes nothing.
        Try
            mByte = TextFile
            streamTemp = request.GetRequestStream
            streamTemp.Write(mByte, 0, mByte.Length)
            streamTemp.Close()
            streamTemp.Dispose()
            request = Nothing
        Catch ex As Exception
            ' The error is shown to the user here as well as returned, so it is seen even by
            ' callers that ignore FtpError.
            MsgBox(ex.Message)
            FtpError = True
            FtpErrorText = ex.Message
        End Try
        Try
            streamTemp.Close()
        Catch ex As Exception
        End Try
        Try
            streamTemp.Dispose()
        Catch ex As Exception
        End Try
        Try
            request = Nothing
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Same single-file STOR to Country/CompID/FileName.txt as UploadLastHeat, with the same
    ''' test-mode guard and error handling.
    ''' </summary>
    Public Sub UpdateWideScreen(ByVal Country As String, ByVal CompID As String, ByVal TextFile() As Byte, ByVal FileName As String, ByRef FtpError As Boolean, ByRef FtpErrorText As String)

        If tpAutoTest = True AndAlso Country <> "Testing" Then
            MessageBox.Show("AutoTesting is ON, but Area/Country is set for " & Country & "!" & vbNewLine & vbNewLine & "IT MUST BE SET FOR TESTING!!" & vbNewLine & vbNewLine & "SyveVel will exit.", "Area/Country is NOT set for Testing!", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End
        End If

        FtpError = False
        Dim request As FtpWebRequest = WebRequest.Create(GlobVar.FtpPublicPath & Country & "/" & CompID & "/" & FileName & ".txt")
        request.EnableSsl = GlobVar.FtpEnableSsl
        request.UsePassive = GlobVar.FtpUsePassive
        request.UseBinary = GlobVar.FtpUseBinary
        request.KeepAlive = GlobVar.FtpKeepAlive
        request.Credentials = New NetworkCredential(GlobVar.FtpSite, spFtpPwdEncrypted)
        request.Method = "STOR"
        Dim mByte() As Byte
        Dim streamTemp As Stream

        Try
            mByte = TextFile
            streamTemp = request.GetRequestStream
            streamTemp.Write(mByte, 0, mByte.Length)
            streamTemp.Close()
            streamTemp.Dispose()
            request = Nothing
        Catch ex As Exception
            MsgBox(ex.Message)
            FtpError = True
            FtpErrorText = ex.Message
        End Try
        Try
            streamTemp.Close()
        Catch ex As Exception
        End Try
        Try
            streamTemp.Dispose()
        Catch ex As Exception
        End Try
        Try
            request = Nothing
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Same single-file STOR as UploadLastHeat and UpdateWideScreen; only the routine name differs.
    ''' </summary>
    Public Sub UpdateDetailedResults(ByVal Country As String, ByVal CompID As String, ByVal TextFile() As Byte, ByVal FileName As String, ByRef FtpError As Boolean, ByRef FtpErrorText As String)
        If tpAutoTest = True AndAlso Country <> "Testing" Then
            MessageBox.Show("AutoTesting is ON, but Area/Country is set for " & Country & "!" & vbNewLine & vbNewLine & "IT MUST BE SET FOR TESTING!!" & vbNewLine & vbNewLine & "SyveVel will exit.", "Area/Country is NOT set for Testing!", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End
        End If

        FtpError = False
        Dim request As FtpWebRequest = WebRequest.Create(GlobVar.FtpPublicPath & Country & "/" & CompID & "/" & FileName & ".txt")
        request.EnableSsl = GlobVar.FtpEnableSsl
        request.UsePassive = GlobVar.FtpUsePassive
        request.UseBinary = GlobVar.FtpUseBinary
        request.KeepAlive = GlobVar.FtpKeepAlive
        request.Credentials = New NetworkCredential(GlobVar.FtpSite, spFtpPwdEncrypted)
        request.Method = "STOR"
        Dim mByte() As Byte
        Dim streamTemp As Stream

        Try
            mByte = TextFile
            streamTemp = request.GetRequestStream
            streamTemp.Write(mByte, 0, mByte.Length)
            streamTemp.Close()
            streamTemp.Dispose()
            request = Nothing
        Catch ex As Exception
            MsgBox(ex.Message)
            FtpError = True
            FtpErrorText = ex.Message
        End Try
        Try
            streamTemp.Close()
        Catch ex As Exception
        End Try
        Try
            streamTemp.Dispose()
        Catch ex As Exception
        End Try
        Try
            request = Nothing
        Catch ex As Exception
        End Try
    End Sub

    '******************************************************
    'FTP Module END
    '******************************************************
#End Region

    ''' <summary>
    ''' Sets the page's paper size from GlobVar.PaperType and its orientation, then returns the page
    ''' size and the vertical limits of the printable body. InnerStartH is the top margin plus the
    ''' three header rows drawn by WritePaperHeader5. InnerEndH is the y of the footer rule drawn by
    ''' WritePaperFooter2.
    ''' </summary>
    Public Sub DefinePaper2(ByVal Page As PdfSharp.Pdf.PdfPage, ByVal Orientation As String, ByRef Width As Integer, ByRef Height As Integer, ByRef InnerStartH As Integer, ByRef InnerEndH As Integer)
        'Initialize all variables used in the print module
        'Page Format Sizes have been confirmed to give corerct size A4

        Select Case GlobVar.PaperType
            ' PdfSharp sizes are in points of 1/72 inch.
            Case "A4" : Page.Size = PdfSharp.PageSize.A4 '595 x 842 (point = 1/72 INCH) - 210 x 297 millimeters
            Case "Letter" : Page.Size = PdfSharp.PageSize.Letter '612 x 792 (point = 1/72 INCH)
            ' Any other paper type shows a message and leaves the page size as PdfSharp created
            ' it.
            Case Else : MsgBox("Invalid Paper Type Value in Definepaper: " & GlobVar.PaperType)
        End Select

        Select Case Orientation
            Case "Portrait" : Page.Orientation = PdfSharp.PageOrientation.Portrait
            Case "Landscape" : Page.Orientation = PdfSharp.PageOrientation.Landscape
            Case Else : MsgBox("Invalid Paper Orientation Value in DefinePaper: " & Orientation)
        End Select

        ' Read after both size and orientation are set, so the values match the final page.
        Width = Page.Width                                                  '21-04-23:CONSIDER TO CONVERT EVERYTHING TO "Points!!
        Height = Page.Height
        ' Each header row reserves its font size times its spacing factor. With margin 40, factors
        ' of 1.5 and font sizes 10, 16 and 12, this gives 40 + 15 + 24 + 18 = 97.
        InnerStartH = spPaperMargin
        InnerStartH = InnerStartH + (spPaperDocTypeSpaceFactor * spPaperFontSizeDocType)
        InnerStartH = InnerStartH + (spPaperCompNameSpaceFactor * spPaperFontSizeCompName)
        InnerStartH = InnerStartH + (spPaperCompPlaceDateSpaceFactor * spPaperFontSizeCompPlaceDate)
        ' With A4 portrait (842 high), margin 40, footer font 8 and indent 4, the body ends at 842
        ' - 40 - 8 - 4 = 790, the same y as the footer rule.
        InnerEndH = Height - spPaperMargin - spPaperFontSizeFooter - spPaperFooterLineIndent

    End Sub

    ''' <summary>
    ''' Draws the page header: up to two logos in the top corners, DocTypeText in the first row,
    ''' Comp.Name centred in the second and place and duration in the third. When half the name's
    ''' width would run into a logo, the name moves below the logos, the DocType row drops to the
    ''' margin and the place line is left out.
    ''' </summary>
    Public Sub WritePaperHeader5(ByVal gfx As PdfSharp.Drawing.XGraphics, ByVal DocTypeText As String,
                                 Optional ByVal printDocType As Boolean = True, Optional ByVal printCompNamePlaceDate As Boolean = True)

        Dim DocTypeRectAngl As PdfSharp.Drawing.XRect
        Dim CompNameRectAngl As PdfSharp.Drawing.XRect
        Dim HaveLeftLogo As Boolean = False
        Dim HaveRightLogo As Boolean = False
        Dim commonMargin As Integer = 10            'points

        ' Page size and orientation are taken from the page behind gfx, so DefinePaper2 must
        ' already have run on that page.
        Dim pWidth As Integer = gfx.PdfPage.Width
        Dim pHeight As Integer = gfx.PdfPage.Height
        Dim MySection As String = gfx.PdfPage.Orientation.ToString

        Dim CompNameLen As Integer     'Simulated Text Width
        ' Width of the name at full bold-italic size, used only to test its clearance against the
        ' logos.
        CompNameLen = PDFSharpTextWidth(Comp.Name, spPaperFontName, spPaperFontSizeCompName, True, True)

        'Set Document Name
        Dim _docTypeText As String
        ' The text drawn on the name row is Comp.Name; DocTypeText is drawn on the first row.
        _docTypeText = Comp.Name

        ' With an A4 width of 595, midPageX is 298 after conversion to Integer.
        Dim midPageX As Integer = pWidth / 2
        Dim _LeftMargin As Integer = spPaperMargin        'Margin from Page Side!
        Dim DocTypeFont As New PdfSharp.Drawing.XFont(spPaperFontName, spPaperFontSizeDocType, PdfSharp.Drawing.XFontStyle.BoldItalic)
        Dim CompNameFont As PdfSharp.Drawing.XFont
        ' Each side gets half the printable width less 20. With width 595 and margin 40 that is
        ' (515 / 2) - 20 = 237.5, stored as 238.
        Dim docTypeTextMaxLen As Integer = ((pWidth - (2 * spPaperMargin)) / 2) - 20        'simulated Text Length Available
        Dim docTypeFontSize As Integer = spPaperFontSizeDocType
        Dim BackGroundPen As New PdfSharp.Drawing.XPen(PdfSharp.Drawing.XColors.Transparent)
        Dim fullPaperFormatter As New PdfSharp.Drawing.Layout.XTextFormatter(gfx)
        ' Both logos are scaled to this height, keeping their aspect ratio.
        Dim logoHeight As Integer = 60       '60 points seems OK without being too high
        ' Logos are drawn 20 points above the margin line.
        Dim absoluteMargin As Integer = spPaperMargin - 20          'added to center Logo Area in the top margin
        Dim imgLeftLogo As PdfSharp.Drawing.XImage
        Dim imgRightLogo As PdfSharp.Drawing.XImage
        Dim imgLeftWidth, imgRightWidth, imgLeftPos, imgRightPos As Integer

        ' Rows step down by font size times spacing factor, starting 10 points above the margin.
        ' These values are the y tops passed to the draw calls.
        Dim _docTypeIndentX As Integer = spPaperMargin - commonMargin    'determines the distance of DocType from the top border page
        Dim _compNameIndentX As Integer = _docTypeIndentX + (spPaperDocTypeSpaceFactor * spPaperFontSizeDocType)
        Dim _compNamePlaceDateIndentX As Integer = _compNameIndentX + (spPaperCompNameSpaceFactor * spPaperFontSizeCompName)
        ' The clearance tests below set this to False, which then suppresses the place and
        ' duration line.
        Dim PrintedCompNameAvailable As Boolean = True        'If = True then everything is OK. If left unmodified
        '..................                            .......writePaperHeader5 sets it to false.

        If Not String.IsNullOrEmpty(Comp.UpperLeftLogo) AndAlso IO.File.Exists(LogoFullPathNameToDisplay(Comp.UpperLeftLogo)) Then HaveLeftLogo = True
        ' A logo counts only when its name is set and the file exists, so a stale name is skipped
        ' without an error.
        If Not String.IsNullOrEmpty(Comp.UpperRightLogo) AndAlso IO.File.Exists(LogoFullPathNameToDisplay(Comp.UpperRightLogo)) Then HaveRightLogo = True

        If HaveLeftLogo = True Then
            imgLeftLogo = PdfSharp.Drawing.XImage.FromFile(LogoFullPathNameToDisplay(Comp.UpperLeftLogo))
            ' Scale factor from the source height to 60 points: a 300 by 120 image gives 2, and so
            ' a drawn width of 150.
            Dim LeftlogoHorizAspect As Double = (imgLeftLogo.Height / logoHeight)
            imgLeftWidth = imgLeftLogo.Width / LeftlogoHorizAspect
            ' The left logo's left edge is 10 points outside the margin.
            imgLeftPos = spPaperMargin - commonMargin

            ' Adjust top and font size of Comp Name depending on Logo Image Size
            Dim leftLimit As Integer = midPageX - (imgLeftPos + imgLeftWidth)
            ' Compares half the name width with the room between the page middle and the logo's
            ' right edge. With midPageX 298, the logo at 30 and width 150, the room is 118, so a
            ' 300-point name (150 per side) is moved down.
            If (CompNameLen / 2) > leftLimit Then                               'Logo Image too wide!
                _docTypeIndentX = spPaperMargin                                        'Removes Printing of Page DocType
                _compNameIndentX = absoluteMargin + logoHeight + 5        'Moves Comp Name Printing further down on page
                PrintedCompNameAvailable = False
            End If

        End If

        If HaveRightLogo = True Then
            imgRightLogo = PdfSharp.Drawing.XImage.FromFile(LogoFullPathNameToDisplay(Comp.UpperRightLogo))
            Dim RightlogoHorizAspect As Double = (imgRightLogo.Height / logoHeight)
            imgRightWidth = imgRightLogo.Width / RightlogoHorizAspect
            ' The right logo's right edge is 10 points outside the right margin.
            imgRightPos = (pWidth - spPaperMargin) + commonMargin - imgRightWidth

            ' Adjust top and font size of Comp Name depending on Logo Image Size
            Dim rightLimit As Integer = imgRightPos - midPageX
            ' Same test on the right: the room from the page middle to the logo's left edge.
            If (CompNameLen / 2) > rightLimit Then
                _docTypeIndentX = spPaperMargin
                _compNameIndentX = absoluteMargin + logoHeight + 5
                PrintedCompNameAvailable = False
            End If

        End If

        CompNameFont = New PdfSharp.Drawing.XFont(spPaperFontName, spPaperFontSizeCompName, PdfSharp.Drawing.XFontStyle.BoldItalic)

        ' On portrait pages a positive reduced size replaces the normal name font; a value of 0 or
        ' less keeps the normal size.
        If MySection = "Portrait" AndAlso spPaperFontSizeCompNameReduced > 0 Then
            CompNameFont = New PdfSharp.Drawing.XFont(spPaperFontName, spPaperFontSizeCompNameReduced, PdfSharp.Drawing.XFontStyle.BoldItalic)
        End If

        Dim CompPlaceDateFont As New PdfSharp.Drawing.XFont(spPaperFontName, spPaperFontSizeCompPlaceDate, PdfSharp.Drawing.XFontStyle.BoldItalic)

        ' Finally Draw Logos (if present) regardless of DocType or CompNamePlaceDate values
        If HaveLeftLogo = True Then
            ' Logos are drawn whatever printDocType and printCompNamePlaceDate say.
            gfx.DrawImage(imgLeftLogo, imgLeftPos, absoluteMargin, imgLeftWidth, logoHeight)
        End If

        If HaveRightLogo = True Then
            gfx.DrawImage(imgRightLogo, imgRightPos, absoluteMargin, imgRightWidth, logoHeight)
        End If

        ' DocTypeText goes on each side that has no logo: both sides when there are no logos, the
        ' opposite side when there is one. The transparent rectangle draws nothing visible.
        If printDocType = True AndAlso HaveLeftLogo = False Then
            DocTypeRectAngl = New PdfSharp.Drawing.XRect(spPaperMargin, _docTypeIndentX, docTypeTextMaxLen, docTypeFontSize)
            gfx.DrawRectangle(BackGroundPen, DocTypeRectAngl)
            fullPaperFormatter.Alignment = PdfSharp.Drawing.Layout.XParagraphAlignment.Left
            fullPaperFormatter.DrawString(ValPrtTxt(DocTypeText), DocTypeFont, PdfSharp.Drawing.XBrushes.Black, DocTypeRectAngl)
        End If
        If printDocType = True AndAlso HaveRightLogo = False Then
            DocTypeRectAngl = New PdfSharp.Drawing.XRect(pWidth - spPaperMargin - docTypeTextMaxLen, _docTypeIndentX, docTypeTextMaxLen, docTypeFontSize)
            gfx.DrawRectangle(BackGroundPen, DocTypeRectAngl)
            fullPaperFormatter.Alignment = PdfSharp.Drawing.Layout.XParagraphAlignment.Right
            fullPaperFormatter.DrawString(ValPrtTxt(DocTypeText), DocTypeFont, PdfSharp.Drawing.XBrushes.Black, DocTypeRectAngl)
        End If
        ' With both logos present, the text is centred between them on the DocType row.
        If printDocType = True AndAlso HaveLeftLogo = True And HaveRightLogo = True Then     'Print Doctype in center
            gfx.DrawString(ValPrtTxt(DocTypeText), DocTypeFont, PdfSharp.Drawing.XBrushes.Black, midPageX, _docTypeIndentX, PdfSharp.Drawing.XStringFormats.TopCenter)
        End If
        ' The name row is drawn whenever requested, moved below the logos when it would collide
        ' with them.
        If printCompNamePlaceDate = True Then
            gfx.DrawString(ValPrtTxt(_docTypeText), CompNameFont, PdfSharp.Drawing.XBrushes.Black, midPageX, _compNameIndentX, PdfSharp.Drawing.XStringFormats.TopCenter)
        End If           'Normal Case
        If printCompNamePlaceDate = True Then
            ' The place line is dropped whenever a clearance test moved the name down.
            If PrintedCompNameAvailable = True Then
                gfx.DrawString(ValPrtTxt(Comp.Location & ", " & Comp.Duration), CompPlaceDateFont, PdfSharp.Drawing.XBrushes.Black, midPageX, _compNamePlaceDateIndentX, PdfSharp.Drawing.XStringFormats.TopCenter)
            End If                                                                               'When Comp name is printed
        End If           'Normal Case

        'NOTE Default Margin from side to sidez is = spPaperMargin

    End Sub

    ''' <summary>
    ''' Returns the path to open for a stored logo name. Names containing either official-logo
    ''' folder marker (matched case-insensitively) get spOfficialLogosFolder put in front; other
    ''' names are returned unchanged.
    ''' </summary>
    Public Function LogoFullPathNameToDisplay(shortPathFileName As String) As String
        ' A leading backslash only raises a notice; the name is not altered.
        If Left(shortPathFileName, 1) = "\" Then MsgBox("FOUND a \")
        ' Comparing with Nothing is also True for "", so empty names come back unchanged.
        If shortPathFileName = Nothing Then
            LogoFullPathNameToDisplay = shortPathFileName
        ElseIf InStr(shortPathFileName, "ImgaOfficialLogos", CompareMethod.Text) Then
            ' InStr returns a position, and any non-zero position counts as True here.
            LogoFullPathNameToDisplay = spOfficialLogosFolder & shortPathFileName
        ElseIf InStr(shortPathFileName, "SecondaryOfficialLogos", CompareMethod.Text) Then
            LogoFullPathNameToDisplay = spOfficialLogosFolder & shortPathFileName
        Else
            LogoFullPathNameToDisplay = shortPathFileName
        End If
    End Function

    ''' <summary>
    ''' Draws the footer: a rule across the printable width and three text boxes under it. The boxes
    ''' hold the program version on the left, "page X of Y" in the centre and today's date on the
    ''' right. The rule's y matches InnerEndH from DefinePaper2 for the same page size.
    ''' </summary>
    Public Sub WritePaperFooter2(ByVal gfx As PdfSharp.Drawing.XGraphics, ByVal PageNo As Integer, ByVal NumPages As Integer, ByVal pWidth As Integer, ByVal pHeight As Integer)
        Dim FooterRectAngl As PdfSharp.Drawing.XRect                                                        '20-04-23
        Dim leftfooterFont As New PdfSharp.Drawing.XFont(spPaperFontName, spPaperFontSizeFooter, PdfSharp.Drawing.XFontStyle.Regular)
        Dim BlackLine As New PdfSharp.Drawing.XPen(PdfSharp.Drawing.XColors.Black)
        Dim BackGroundLine As New PdfSharp.Drawing.XPen(PdfSharp.Drawing.XColors.Transparent)
        Dim fullPaperFormatter As New PdfSharp.Drawing.Layout.XTextFormatter(gfx)
        ' Each box is a third of the printable width less 20. Width 595 with margin 40 gives
        ' 171.67 - 20, stored as 152.
        Dim FooterWidth As Integer = ((pWidth - (2 * spPaperMargin)) / 3) - 20        'simulated Text Length Available
        Dim FooterSize As Integer = spPaperFontSizeFooter

        'Define Footer Position.....Moved from WritePaperFooter partially Rel18
        Dim FooterStartH As Integer = pHeight - spPaperMargin - spPaperFontSizeFooter - spPaperFooterLineIndent
        ' The rule's y is the height less the margin, footer font and indent, for example 842 - 40
        ' - 8 - 4 = 790.
        gfx.DrawLine(BlackLine, spPaperMargin, FooterStartH, pWidth - spPaperMargin, FooterStartH)

        'Print Football LowerLeftText Left
        FooterRectAngl = New PdfSharp.Drawing.XRect(spPaperMargin, pHeight - spPaperMargin - FooterSize, FooterWidth, FooterSize)
        ' The boxes sit one font height above the bottom margin; their transparent outlines draw
        ' nothing visible.
        gfx.DrawRectangle(BackGroundLine, FooterRectAngl)
        fullPaperFormatter.Alignment = PdfSharp.Drawing.Layout.XParagraphAlignment.Left
        Dim FooterText As String = "SyveVel v" & sp_thisGP_VersionDotReleaseDotFix
        fullPaperFormatter.DrawString(ValPrtTxt(FooterText), leftfooterFont, PdfSharp.Drawing.XBrushes.Black, FooterRectAngl, PdfSharp.Drawing.XStringFormats.TopLeft)

        'Print Football LowerLeftText Center
        FooterRectAngl = New PdfSharp.Drawing.XRect(CInt((pWidth / 2) - (FooterWidth / 2)), pHeight - spPaperMargin - FooterSize, FooterWidth, FooterSize)
        ' The centre box is placed at the page middle less half its width.
        gfx.DrawRectangle(BackGroundLine, FooterRectAngl)
        fullPaperFormatter.Alignment = PdfSharp.Drawing.Layout.XParagraphAlignment.Center
        fullPaperFormatter.DrawString(ValPrtTxt("page " & PageNo & " of " & NumPages), leftfooterFont, PdfSharp.Drawing.XBrushes.Black, FooterRectAngl, PdfSharp.Drawing.XStringFormats.TopLeft)

        'Print Football LowerLeftText Right
        FooterRectAngl = New PdfSharp.Drawing.XRect(pWidth - spPaperMargin - FooterWidth, pHeight - spPaperMargin - FooterSize, FooterWidth, FooterSize)
        gfx.DrawRectangle(BackGroundLine, FooterRectAngl)
        fullPaperFormatter.Alignment = PdfSharp.Drawing.Layout.XParagraphAlignment.Right
        ' The date uses the d.M.yyyy format, so day and month have no leading zeros.
        fullPaperFormatter.DrawString(ValPrtTxt("Created: " & Today.ToString("d.M.yyyy")), leftfooterFont, PdfSharp.Drawing.XBrushes.Black, FooterRectAngl, PdfSharp.Drawing.XStringFormats.TopLeft)
    End Sub

    ''' <summary>
    ''' Returns the largest font size at which TextItem, measured in bold italic, fits the printable
    ''' width of a portrait page of the current paper type. It counts down from InitFontSize in
    ''' steps of 1. An empty TextItem returns 0, and so does a text that still does not fit at size
    ''' 1.
    ''' </summary>
    Public Function FontSizeToUse(ByVal TextItem As String, ByVal FontName As String, ByVal InitFontSize As Integer, ByVal Bold As Boolean, ByVal Italic As Boolean, ByVal ErrorCode As String) As Integer
        ErrorCode = ""
        If TextItem = "" Then FontSizeToUse = 0 : ErrorCode = "Input string is zero" : Exit Function  '20160229 ErrorCode is not used in the Calling Subroutine

        Dim pHeight, pWidth As Integer
        Dim MyDoc As New PdfSharp.Pdf.PdfDocument
        Dim page = MyDoc.AddPage
        ' A throwaway document and page supply the paper width. Nothing passed for the two ByRef
        ' limits sends temporary values whose results are discarded.
        Call DefinePaper2(page, "Portrait", pWidth, pHeight, Nothing, Nothing)
        ' Printable width: A4 with margin 40 gives 595 - 80 = 515.
        pWidth = pWidth - (spPaperMargin * 2)
        Dim _FontSize As Integer = 0
        Dim _FontStartSize As Integer = InitFontSize
        Dim _PrintLength, _ItemLength As Integer

        ' For example, if the text measures 560 at size 12 and 510 at size 11, the first pass
        ' steps down and the second returns 11.
        While _FontSize = 0
            _ItemLength = PDFSharpTextWidth(TextItem, FontName, _FontStartSize, True, True)         '20160531

            If _ItemLength > pWidth Then
                _FontStartSize -= 1
                ' Reaching size 0 ends the loop with a result of 0.
                If _FontStartSize = 0 Then _FontSize = 0 : ErrorCode = "Fontsize has become zero" : Exit While

            Else
                _FontSize = _FontStartSize
            End If
        End While
        FontSizeToUse = _FontSize
    End Function

    ''' <summary>
    ''' Turns Nothing, and "" (which compares equal to Nothing), into "", so the draw calls never
    ''' receive Nothing.
    ''' </summary>
    Public Function ValPrtTxt(ByVal TextString As String) As String
        If TextString = Nothing Then
            ValPrtTxt = ""
        Else
            ValPrtTxt = TextString
        End If
    End Function

#Region "Sequence Sub"

    ''' <summary>
    ''' Builds a run of consecutive letters starting at 'A': forward with 3 gives "ABC", backward
    ''' gives "CBA". Counts above 26 run past 'Z' into the following character codes. A count of 0
    ''' returns Nothing, because no character is added.
    ''' </summary>
    Public Function FinalCharSequence(ByVal Foreward As Boolean, ByVal NumHeats As Integer) As String
        'This Fucntion only works for alphabets. For Numbers change 65 to 1
        Dim tmpString As Char()
        Dim tmpResult As String = Nothing
        Dim tmpCntr As Integer
        Dim TmpASCII As Integer
        ReDim tmpString(NumHeats)
        'Positive Sequence 1, 2, 3,...
        If Foreward = True Then
            TmpASCII = 65
            For tmpCntr = 1 To NumHeats
                tmpResult += Chr(TmpASCII)
                TmpASCII += 1
            Next tmpCntr
            'Negative Sequence ..., 3, 2, 1
        Else
            ' Backward starts at the NumHeats-th letter: 65 + 3 - 1 = 67, 'C', for three heats.
            TmpASCII = 65 + NumHeats - 1
            For tmpCntr = 1 To NumHeats
                tmpResult += Chr(TmpASCII)
                TmpASCII -= 1
            Next tmpCntr
        End If

        FinalCharSequence = tmpResult
    End Function

    ''' <summary>
    ''' Returns the letter of one heat. Forward, heat 1 is 'A'. Backward counts from the heat count
    ''' of session Comp.TotNumSessions(), so with 4 heats, heat 1 is 'D' and heat 4 is 'A'.
    ''' </summary>
    Public Function FinalLetter2(ByVal forward As Boolean, ByVal heatNum As Integer) As String
        Dim outScore As Integer
        If forward Then
            ' 65 is A
            outScore = 64 + heatNum
        Else
            ' 65 is A
            outScore = 65 + Comp.NumHeats(Comp.TotNumSessions()) - heatNum
        End If
        FinalLetter2 = Chr(outScore)
    End Function

#End Region

#Region "GP_Type to String and String to GP_Type Functions"

    ''' <summary>
    ''' Turns a HeatStatus into its stored name. String2HS is the reverse, and the pair round-trips
    ''' for the four listed values.
    ''' </summary>
    Public Function HS2String(ByVal HS As HeatStatus) As String
        Select Case HS
            Case HeatStatus.NotOpenedYet : HS2String = "NotOpenedYet"
            Case HeatStatus.Active : HS2String = "Active"
            Case HeatStatus.Closed : HS2String = "Closed"
            Case HeatStatus.ClosedSorted : HS2String = "ClosedSorted"
        End Select
    End Function

    ''' <summary>
    ''' Turns a RaceStatus into its stored name; an unlisted value returns Nothing.
    ''' </summary>
    Public Function RS2String(ByVal RS As RaceStatus) As String
        Select Case RS
            Case RaceStatus.NotOpenedYet : RS2String = "NotOpenedYet"
            Case RaceStatus.Open : RS2String = "Open"
            Case RaceStatus.Closed : RS2String = "Closed"
        End Select
    End Function

    ''' <summary>
    ''' Text that matches no Case returns the enum's zero value.
    ''' </summary>
    Public Function String2HS(ByVal HS As String) As HeatStatus
        Select Case HS
            Case "NotOpenedYet" : String2HS = HeatStatus.NotOpenedYet
            Case "Active" : String2HS = HeatStatus.Active
            Case "Closed" : String2HS = HeatStatus.Closed
            Case "ClosedSorted" : String2HS = HeatStatus.ClosedSorted
        End Select
    End Function

    ''' <summary>
    ''' Reverse of RS2String; unknown text returns RaceStatus's zero value.
    ''' </summary>
    Public Function String2RS(ByVal RS As String) As RaceStatus
        Select Case RS
            Case "NotOpenedYet" : String2RS = RaceStatus.NotOpenedYet
            Case "Open" : String2RS = RaceStatus.Open
            Case "Closed" : String2RS = RaceStatus.Closed
        End Select
    End Function

    ''' <summary>
    ''' Turns a TBStatus into its stored name; String2TBS reverses it.
    ''' </summary>
    Public Function TBS2String(ByVal TBS As TBStatus) As String
        Select Case TBS
            Case TBStatus.NotOpenedYet : TBS2String = "NotOpenedYet"
            Case TBStatus.Active : TBS2String = "Active"
            Case TBStatus.Closed : TBS2String = "Closed"
        End Select
    End Function

    Public Function String2TBS(ByVal TBS As String) As TBStatus
        Select Case TBS
            Case "NotOpenedYet" : String2TBS = TBStatus.NotOpenedYet
            Case "Active" : String2TBS = TBStatus.Active
            Case "Closed" : String2TBS = TBStatus.Closed
        End Select
    End Function

#End Region

#Region "Other Conversion Functions"

    ''' <summary>
    ''' True becomes 1 and False becomes 0.
    ''' </summary>
    Public Function Boolean2Integer(ByVal tmpBoolean As Boolean) As Integer
        'Boolean values are often stored as Integers in the Database

        Select Case tmpBoolean
            Case True : Boolean2Integer = 1
            Case False : Boolean2Integer = 0
            Case Else : MsgBox("Error in Boolean2Integer. Input value = " & tmpBoolean)
        End Select
    End Function

    Public Function Text2Boolean(ByVal TmpText As String) As Boolean
        'This function handles two data spourses:
        '1-A text from a texbox.
        '2-A text value from the DB data table.
        'CAUTION: False value from a check box returns "", True from the a Text rexbox is "True".

        Select Case TmpText
            Case "True" : Text2Boolean = True
            Case "1" : Text2Boolean = True
            Case "False" : Text2Boolean = False
            Case "0" : Text2Boolean = False
            Case "" : Text2Boolean = False
            ' Any other text, such as "yes" or " True" with a space, shows an error box and
            ' returns False, the function's default.
            Case Else
                MsgBox("Error in Text2Boolean. Input value = " & TmpText)
        End Select
    End Function

    ''' <summary>
    ''' "", "." and "," return 0, so a field holding only a separator does not raise. Other text
    ''' goes through CSng under the current culture, and text that cannot convert raises
    ''' InvalidCastException.
    ''' </summary>
    Public Function Text2Single(ByVal TextStr As String) As Single
        '20180016
        Select Case TextStr
            Case ""
                Text2Single = 0
            Case "."
                Text2Single = 0
            Case ","
                Text2Single = 0
            Case Else
                Text2Single = CSng(TextStr)
        End Select
    End Function

    ''' <summary>
    ''' Same rules as Text2Single, for Double.
    ''' </summary>
    Public Function Text2Double(ByVal TextStr As String) As Double
        '20160915
        Select Case TextStr
            Case ""
                Text2Double = 0
            Case "."
                Text2Double = 0
            Case ","
                Text2Double = 0
            Case Else
                Text2Double = CDbl(TextStr)
        End Select
    End Function

    ''' <summary>
    ''' "" returns 0. Other text is converted implicitly, as CInt would do it, so "3.6" gives 4
    ''' under a culture using "." as the decimal separator. Non-numeric text raises
    ''' InvalidCastException.
    ''' </summary>
    Public Function GPC_StrToInt(ByVal TextString As String) As Integer
        If TextString = "" Then GPC_StrToInt = 0 : Exit Function
        GPC_StrToInt = TextString
    End Function

    ''' <summary>
    ''' "" returns 0; other text goes through CSng under the current culture.
    ''' </summary>
    Public Function GPC_StrToSng(ByVal TextString As String) As Single
        If TextString = "" Then GPC_StrToSng = 0 : Exit Function
        GPC_StrToSng = CSng(TextString) '20160219 CSng() is needed for pair, Rel32
    End Function

    ''' <summary>
    ''' Same as GPC_StrToSng, for Double.
    ''' </summary>
    Public Function GPC_StrToDbl(ByVal TextString As String) As Double
        If TextString = "" Then GPC_StrToDbl = 0 : Exit Function
        GPC_StrToDbl = CDbl(TextString) '20160219 CDbl() is needed for pair, Rel32
    End Function

    ''' <summary>
    ''' Returns the string's UTF-8 bytes without a byte-order mark, since GetBytes never adds one.
    ''' HandleError3 uses it for its log upload.
    ''' </summary>
    Public Function String2ByteArray(ByVal str As String) As Byte()
        Return (New System.Text.UTF8Encoding).GetBytes(str)
    End Function

    ''' <summary>
    ''' Rejects input that holds the current culture's decimal separator more than once; the first
    ''' and last positions agree only when there is one separator or none. "1,2,3" with "," gives 2
    ''' and 4, so "" is returned after an error dialog, while "1,5" passes unchanged.
    ''' </summary>
    Public Function VeryfyUserInputOSS(ByVal TextStr As String) As String
        Dim DeciSeparator As String

        DeciSeparator = System.Globalization.CultureInfo.CurrentCulture.NumberFormat.NumberDecimalSeparator

        If InStr(TextStr, DeciSeparator) = InStrRev(TextStr, DeciSeparator) Then
            VeryfyUserInputOSS = TextStr
        Else
            VeryfyUserInputOSS = ""
            Dim msgCaption As String = "Invalid Decimal Separators"
            Dim msgText1 As String = "The input field was found to contain more than one Decimal Separator. The value will be reset to Zero." & vbNewLine & vbNewLine
            Dim msgText2 As String = "Please re-enter and verify that the input field has the correct value"
            MessageBox.Show(msgText1 & msgText2, msgCaption, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End If
    End Function

    ''' <summary>
    ''' Shows a do-not-use box, then removes every decimal separator when more than one is present:
    ''' "1.2.3" with "." becomes "123". Text with one separator or none is returned unchanged.
    ''' </summary>
    Public Function CheckForDoubleDecimalPoint(ByVal TextStr As String) As String
        MsgBox("Do not use this Function")

        Dim DeciSeparator As String
        Dim SeparatorCount As Integer

        DeciSeparator = System.Globalization.CultureInfo.CurrentCulture.NumberFormat.NumberDecimalSeparator

        If InStr(TextStr, DeciSeparator) = InStrRev(TextStr, DeciSeparator) Then
            CheckForDoubleDecimalPoint = TextStr
        Else
            Dim tmpString As String = ""
            Dim tmpChar As String = ""
            For SeparatorCount = 1 To Len(TextStr)
                tmpChar = Mid(TextStr, SeparatorCount, 1)
                If tmpChar <> DeciSeparator Then
                    tmpString += tmpChar
                End If
            Next SeparatorCount
            CheckForDoubleDecimalPoint = tmpString
            MsgBox("An input field was found to contain more than one Decimal Separator. All Decimal Separators will be removed from the input field. Please verify that the input field have the correct value!")
        End If
    End Function

    ''' <summary>
    ''' Maps stored "0" and "1" to Draw and Seeding. Any other text shows an error and falls back to
    ''' Draw.
    ''' </summary>
    Public Function GPC_SFPopMode(tmpstring As String) As SFPopulationMethod
        Select Case tmpstring
            Case "0" : GPC_SFPopMode = SFPopulationMethod.Draw
            Case "1" : GPC_SFPopMode = SFPopulationMethod.Seeding
            Case Else : MsgBox("Error in GPC_SFPopMode. Input string = '" & tmpstring & "'.") : GPC_SFPopMode = SFPopulationMethod.Draw
        End Select
    End Function

    ''' <summary>
    ''' Parses a stored date text with IsDate and CDate under the current culture. Text that does
    ''' not parse shows a dialog naming dateType and returns the current date and time, so callers
    ''' always get a value.
    ''' </summary>
    Public Function GPC_StringToDate(ByVal stringDate As String, ByVal dateType As String) As DateTime
        'Converts the DB (Text) format of a Date to the Date/Time format used in SyveVel.
        '20160414 + 20160906
        '20200420 IsDate() added to handle incomming Dates from other Programs.
        If IsDate(stringDate) Then
            GPC_StringToDate = CDate(stringDate)
        Else
            Dim msgCaption As String = "Date convertion failure"
            Dim msgText1 As String = "The " + dateType + " used by this competition could not be converted to the Date/Time format currently used by your PC/laptop." & vbNewLine & vbNewLine
            Dim msgText2 As String = "Todays Date and Time will be used insted." & vbNewLine & vbNewLine
            Dim msgText3 As String = "Please consider to correct this date before saving the competition."
            MsgBox(msgText1 & msgText2 & msgText3, MsgBoxStyle.Information, msgCaption)
            GPC_StringToDate = Date.Now
        End If

    End Function

    ''' <summary>
    ''' Zero becomes "" so empty fields stay empty, mirroring GPC_StrToInt, which turns "" back into
    ''' 0. Other values use implicit conversion, so 12 gives "12".
    ''' </summary>
    Public Function GPC_IntegerToString(ByVal _integer As Integer) As String
        '20160313
        If _integer = 0 Then GPC_IntegerToString = "" : Exit Function
        GPC_IntegerToString = _integer
    End Function

#End Region

#Region "Module de to Insert Prefix in Text to get Max Length"
    ''' <summary>
    ''' VB's Mod keeps the sign of the dividend, so -4 Mod 2 = 0 counts as even and -3 Mod 2 = -1 as
    ''' odd. isOddNumber tests for non-zero and so also handles negatives.
    ''' </summary>
    Public Function isEvenNumber(ByVal TheNumber As Integer) As Boolean
        If (TheNumber Mod 2 = 0) Then
            isEvenNumber = True
        Else
            isEvenNumber = False
        End If
    End Function

    Public Function isOddNumber(ByVal TheNumber As Integer) As Boolean
        If (TheNumber Mod 2 <> 0) Then
            isOddNumber = True
        Else
            isOddNumber = False
        End If
    End Function

    ''' <summary>
    ''' Same test as isEvenNumber, used for heat numbers.
    ''' </summary>
    Public Function isEvenHeat(ByVal TheHeatNumber As Integer) As Boolean
        If (TheHeatNumber Mod 2 = 0) Then
            isEvenHeat = True
        Else
            isEvenHeat = False
        End If
    End Function

    ''' <summary>
    ''' Pads a number on the left to a fixed length by putting TotNewLen copies of PrefixChar before
    ''' it and keeping the rightmost TotNewLen characters. 7 with length 2 gives "07". Longer
    ''' numbers lose digits on the left, so 123 gives "23".
    ''' </summary>
    Public Function PrefixInteger(ByVal Number As Integer, ByVal TotNewLen As Integer, ByVal PrefixChar As Char) As String
        Dim BaseString As String = ""
        For cnt = 1 To TotNewLen
            BaseString += PrefixChar
        Next cnt
        PrefixInteger = Right(BaseString & Number, TotNewLen)
    End Function

    ''' <summary>
    ''' Right-aligns a number in NewLen characters using spaces, optionally putting "." between
    ''' groups of three digits. The warning checks the length before grouping.
    ''' </summary>
    Public Function PrepareNumForPrint(ByVal Number As Integer, ByVal SpacePrefix As Boolean, ByVal DigitGrouping As Boolean, ByVal NewLen As Integer) As String
        Dim tmpString As String = Number
        If Len(Trim(Str(Number))) > NewLen Then MsgBox("Truncation in PrefixSpace! Len = " & Number)
        If DigitGrouping = True Then
            ' The loop range is set once from the ungrouped length. For 1234567 it inserts at 4
            ' and then at 1, giving "1234.567" and then "1.234.567".
            For cnt = Len(tmpString) - 3 To 1 Step -3
                tmpString = tmpString.Insert(cnt, ".")
            Next
        End If
        ' Right then keeps the last NewLen characters of the space-padded text, so 12 with NewLen
        ' 5 gives three spaces followed by "12".
        tmpString = "                                     " & tmpString
        PrepareNumForPrint = Right(tmpString, NewLen)
    End Function
    ''' <summary>
    ''' Pads the number with Prefix up to NewLen on the left. A number whose text has no
    ''' spDecimalSeparator gets two trailing spaces first. With Prefix "_" and NewLen 6, 12 gives
    ''' "__12  " and 1.5 (separator ".") gives "___1.5".
    ''' </summary>
    Public Function PrepareNumForPrint2(ByVal Number As Double, ByVal Prefix As Char, ByVal NumDecimals As Integer, ByVal ForceDecimals As Boolean, ByVal NewLen As Integer, ByVal DigitGrouping As Boolean) As String
        ' The implicit conversion uses the current culture, so the decimal mark in the text is the
        ' culture's, and the separator test below compares it with spDecimalSeparator.
        Dim tmpString As String = Number
        If Len(LTrim(RTrim(tmpString))) > NewLen Then MsgBox("Truncation in PrepareNumForPrint2! Len = " & Number)
        tmpString = StrDup(NewLen, Prefix) + tmpString

        '20171216 Force add 2 Decimal Places if needed
        If InStr(tmpString, spDecimalSeparator) = 0 Then tmpString = tmpString + "  "
        PrepareNumForPrint2 = Right(tmpString, NewLen)
    End Function

#End Region

    ''' <summary>
    ''' Maps the stored competition type to a display word: "Ind" with AllLowerCase and Plural gives
    ''' "riders". Unknown types return "ERROR!" after a message, without case or plural changes.
    ''' </summary>
    Public Function DisplayCompType(ByVal CompType As String, ByVal AllLowerCase As Boolean, ByVal Plural As Boolean) As String
        Select Case CompType
            Case "Ind" : DisplayCompType = "Rider"
            Case "Pair" : DisplayCompType = "Pair"
            Case "Team" : DisplayCompType = "Team"
            Case Else
                MsgBox("Invalid CompType value for Function DisplayCompType!")
                DisplayCompType = "ERROR!"
                Exit Function
        End Select
        ' Lower case is applied before the plural "s" is added.
        If AllLowerCase = True Then DisplayCompType = DisplayCompType.ToLower()
        If Plural = True Then DisplayCompType += "s"
    End Function

    ''' <summary>
    ''' Returns the file-name part of a path, with or without its extension, after converting "/" to
    ''' "\". CutAtPos is the length of the part after the last backslash, and DotPos is the last
    ''' dot's position counted from the end, so extensions of any length are handled.
    ''' "C:\a\Report.pdf" gives "Report.pdf", or "Report" with RemoveExtention.
    ''' </summary>
    Public Function FindFileName(ByVal PathFile As String, ByVal RemoveExtention As Boolean) As String
        'This Function Assumes that any filename-Extention is 3 characters long (i.e. xxxxxxxx.xxx)
        Dim CutAtPos As Integer     'Pos of Start of First Ext Character (i.e first color if exe. file is 12 characters
        Dim ContentStartPos, ContentEndPos As Integer

        ' Under Mono, GetFiles joins the folder and the name with "/".
        PathFile = PathFile.Replace("/", "\")
        ' Without a backslash, the whole string is the name.
        If PathFile.IndexOf("\") < 0 Then
            CutAtPos = Len(PathFile)
        Else
            ' The position of the last backslash counted from the end, less one, is the name's
            ' length: 11 - 1 = 10 in the example above.
            CutAtPos = InStr(1, StrReverse(PathFile), "\", vbBinaryCompare) - 1
        End If

        ' DotPos is 0 when there is no dot, and then nothing is cut from the name.
        Dim DotPos As Integer = InStr(1, StrReverse(PathFile), ".", vbBinaryCompare)

        ' The name starts after Len - CutAtPos characters: 15 - 10 = 5, so Mid starts at position
        ' 6.
        ContentStartPos = Len(PathFile) - CutAtPos
        ContentEndPos = CutAtPos

        ' The length without the extension is CutAtPos - DotPos: 10 - 4 = 6, giving "Report".
        If RemoveExtention = True Then
            'Return FileName without the separating DOT followed by the Extention
            FindFileName = Mid(PathFile, ContentStartPos + 1, ContentEndPos - DotPos)
        Else
            'Return FileName includeing the separating DOT followed by the Extention
            FindFileName = Mid(PathFile, ContentStartPos + 1, ContentEndPos)
        End If

    End Function

    ''' <summary>
    ''' Returns the text after the last dot, so "a.tar.gz" gives "gz". With no dot the length
    ''' becomes -1, and Right raises ArgumentException.
    ''' </summary>
    Public Function FindFileExtention(ByVal PathFile As String) As String
        Dim PosBeforeStartOfExtention As Integer
        PosBeforeStartOfExtention = InStr(1, StrReverse(PathFile), ".", vbBinaryCompare) - 1

        FindFileExtention = Right(PathFile, PosBeforeStartOfExtention)

    End Function

    ''' <summary>
    ''' Width to give a radio button: 20 pixels for the round glyph plus the GDI+ measured text
    ''' width rounded up, so a text 57.3 wide gives 78.
    ''' </summary>
    Public Function ActualTextRadioButtonWidth(ByVal rbtn As RadioButton) As Integer
        Dim size As SizeF
        Dim img_wid As Integer = 20

        ' Get the size.
        Using g As Graphics = rbtn.CreateGraphics
            size = g.MeasureString(rbtn.Text, rbtn.Font)
        End Using

        ' Add the checkbox and the text, rounding the text width up.
        Return img_wid + CInt(Math.Ceiling(size.Width))
    End Function

    ''' <summary>
    ''' GDI+ measured width of the button's text in its font, not rounded.
    ''' </summary>
    Public Function FindButtonWidth(ByVal btn As Button) As Single
        Dim size As SizeF

        ' Get the size.
        size = btn.CreateGraphics.MeasureString(btn.Text, btn.Font)

        Return size.Width
    End Function

    ''' <summary>
    ''' GDI+ text width rounded to the nearest Integer.
    ''' </summary>
    Public Function FindLabelWidth(ByVal lbl As Label) As Integer
        Dim size As SizeF
        Dim wid As Double
        ' Get the size.
        size = lbl.CreateGraphics.MeasureString(lbl.Text, lbl.Font)
        wid = 1 * size.Width
        Return CInt(wid)
    End Function

    Public Function FindGroupboxWidth(ByVal lbl As GroupBox) As Double
        Dim size As SizeF
        Dim wid As Double
        ' Get the size.
        size = lbl.CreateGraphics.MeasureString(lbl.Text, lbl.Font)
        ' Adds 30% to the measured caption width, so 100 becomes 130.
        wid = 1.3 * size.Width
        Return wid
    End Function

    'You can use the Measuretext property only when the font size has been defined to integers (e.g. 12). it will not work
    'with font sizes like 13.5 or 12.8.
    '20170321 = Test The Control Width
    Public Function ControlTextWidth(ByVal ctrl As Control) As Integer
        ' GDI measured width with 2% added, rounded up: 200 gives 204. This uses TextRenderer
        ' rather than GDI+ MeasureString, so its result can differ from the helpers above for the
        ' same text.
        ControlTextWidth = Math.Ceiling(System.Windows.Forms.TextRenderer.MeasureText(ctrl.Text, ctrl.Font).Width * 1.02)
        Exit Function
    End Function

    '20170321 = Test The Control Height
    Public Function ControlTextHeight(ByVal ctrl As Control) As Integer
        ' GDI measured text height, rounded up. The panel layout routines use it on a sample text
        ' to size the header lines.
        ControlTextHeight = System.Convert.ToInt32(Math.Ceiling(System.Windows.Forms.TextRenderer.MeasureText(ctrl.Text, ctrl.Font).Height * 1))
        Exit Function
    End Function

    ''' <summary>
    ''' GDI+ width of the control's own text, rounded to Integer. FindControlLength2 measures any
    ''' given text in the control's font the same way.
    ''' </summary>
    Public Function FindControlLength(ByVal Ctrl As Control) As Integer
        Dim size As SizeF
        Dim ctrllen As Double

        ' Get the size.
        size = Ctrl.CreateGraphics.MeasureString(Ctrl.Text, Ctrl.Font)
        ctrllen = 1 * size.Width
        Return CInt(ctrllen)
    End Function
    Public Function FindControlLength2(ByVal Ctrl As Control, ByVal Text As String) As Integer
        Dim size As SizeF
        Dim ctrllen As Double

        ' Get the size.
        size = Ctrl.CreateGraphics.MeasureString(Text, Ctrl.Font)
        ctrllen = 1 * size.Width
        Return CInt(ctrllen)
    End Function

    ''' <summary>
    ''' Counts words as the number of spaces plus one, so "" gives 1 and "a  b" with two spaces
    ''' gives 3.
    ''' </summary>
    Public Function NumWords(ByVal TheText As String) As Integer
        Dim loopcntr As Integer
        Dim tmpChar As String

        NumWords = 1
        For loopcntr = 1 To Len(TheText)
            tmpChar = GetChar(TheText, loopcntr)
            If tmpChar = " " Then NumWords += 1
        Next loopcntr
    End Function

    '20130306....Start
    Public Sub FindPDFTextBoxInfo(ByRef tmpTotHeight As Integer, ByRef tmpTextLines As ArrayList, ByVal tmpText As String, ByVal tmpMaxTextWidth As Integer, ByVal Font As PdfSharp.Drawing.XFont)
        ' Word-wraps tmpText to tmpMaxTextWidth using PdfSharp measurements on a throwaway page.
        ' Finished lines are added to tmpTextLines and the total height goes to tmpTotHeight.
        ' Words are split at single spaces, and a line is closed when adding the next word reaches
        ' or passes the width.
        Dim tmpNumLines, LineLen As Integer
        Dim LineSpacing As Single = 1.15
        Dim TextLen As Integer
        Dim tmpPDF As New PdfSharp.Pdf.PdfDocument
        Dim tmpGfx As PdfSharp.Drawing.XGraphics = PdfSharp.Drawing.XGraphics.FromPdfPage(tmpPDF.AddPage)
        Dim size As PdfSharp.Drawing.XSize
        Dim Iz, LoopCntr, TotLen, PrevLineLen, TextHeight As Integer
        PrevLineLen = 0
        Dim tmpLine As String = ""
        ' A placeholder at index 0, so wrapped lines start at index 1; the word list below uses
        ' the same scheme.
        tmpTextLines.Add("")
        Dim tmpPrevLine As String
        tmpText = LTrim(RTrim(tmpText))
        Dim tmpTextLen As Integer = Len(tmpText)
        Dim tmpChar As Char
        Dim tmpWordString, tmpPrevWordString, Iz_WordString As String
        Dim tmpArrayList As New ArrayList
        tmpArrayList.Add("")
        '=========================================================================
        'Split tmpText into an array of individual words

        For LoopCntr = 1 To tmpTextLen
            tmpChar = GetChar(tmpText, LoopCntr)
            If tmpChar <> " " Then
                tmpWordString += tmpChar
            ElseIf tmpChar = " " Then
                tmpArrayList.Add(tmpWordString)
                tmpWordString = ""
            End If
        Next
        tmpArrayList.Add(tmpWordString)
        ' Number of real words, leaving out the placeholder at index 0.
        TextLen = tmpArrayList.Count - 1

        LineLen = 0 : tmpNumLines = 0

        For Iz = 1 To TextLen
            LineLen += 1
            Dim _WordSeparator As String
            If tmpLine = "" Then
                _WordSeparator = ""
            Else
                _WordSeparator = " "
            End If
            ' Words are joined with one space, with none before the first word on a line.
            tmpLine += _WordSeparator & DirectCast(tmpArrayList(Iz), String)
            size = tmpGfx.MeasureString(tmpLine, Font, PdfSharp.Drawing.XStringFormats.Default)
            Dim tmpint As Integer = CInt(size.Width)
            Select Case tmpint
                ' Still narrower than the box, so words keep being added; on the last word the
                ' open line is counted.
                Case Is < tmpMaxTextWidth
                    If Iz = TextLen Then
                        tmpNumLines += 1
                    End If
                    tmpPrevLine = tmpLine           'Test Line
                ' Exactly the box width: the line is closed and the next word starts a new one.
                Case Is = tmpMaxTextWidth
                    tmpNumLines += 1
                    tmpTextLines.Add(tmpLine)
                    tmpPrevLine = tmpLine           'Good Line
                    LineLen = 0 : tmpLine = ""
                ' Too wide with more than one word on the line: Iz is stepped back, so the word
                ' that overflowed is taken again on the next line.
                Case Is > tmpMaxTextWidth
                    If LineLen <= 1 Then
                        'Multiple words doesn't fit in the textsbox row
                        Iz_WordString = tmpWordString
                    Else
                        'Multiple words fits in the textsbox row
                        Iz = Iz - 1
                        tmpNumLines += 1
                        tmpTextLines.Add(tmpLine)
                        tmpPrevLine = tmpLine           'Good Line
                        LineLen = 0 : tmpLine = ""
                    End If
            End Select
        Next Iz
        '=========================================================================
        If tmpNumLines > 0 Then
            TextHeight = tmpGfx.MeasureString(tmpPrevLine, Font, PdfSharp.Drawing.XStringFormats.Default).Height
            ' Height is the number of lines times the rounded, spaced line height: 3 lines at
            ' height 14 give 3 × CInt(14 × 1.15) = 3 × 16 = 48. With no lines, tmpTotHeight is
            ' left as passed.
            tmpTotHeight = tmpNumLines * CInt(TextHeight * LineSpacing)
            If tmpNumLines = 0 Then
                TotLen = 0
            Else
                TotLen = LineSpacing * (tmpNumLines * TextHeight)
            End If
        Else
            TotLen = 0
        End If

        tmpPDF.Dispose()
    End Sub

    ''' <summary>
    ''' Measures one line in the given font on a throwaway PdfSharp page and returns its width and
    ''' height in points.
    ''' </summary>
    Public Function FindPrintLineXSize(ByVal TextLine As String, ByVal Font As PdfSharp.Drawing.XFont) As PdfSharp.Drawing.XSize
        Dim tmpPDF As New PdfSharp.Pdf.PdfDocument                                                                  '20180204
        Dim gfxPrep As PdfSharp.Drawing.XGraphics = PdfSharp.Drawing.XGraphics.FromPdfPage(tmpPDF.AddPage())      '20180204
        Dim tmpText As PdfSharp.Drawing.XSize
        tmpText = gfxPrep.MeasureString(TextLine, Font, PdfSharp.Drawing.XStringFormats.Default)
        tmpPDF.Dispose()                                                                                  '20180204
        FindPrintLineXSize = tmpText
    End Function

    ''' <summary>
    ''' Measures a line's width in points for a font built from the name, size and two style flags,
    ''' rounded to Integer. An empty line shows an error box and returns 0; Nothing raises at the
    ''' Length check.
    ''' </summary>
    Public Function PDFSharpTextWidth(ByVal TextLine As String, FontName As String, FontSize As Integer, Bold As Boolean, Italic As Boolean) As Integer
        If TextLine.Length < 1 Then
            MsgBox("ERROR: Input string to Function PDFSharpTextWidth is empty!")
            Exit Function
        End If
        Dim tmpPDF As New PdfSharp.Pdf.PdfDocument
        Dim gfxPrep As PdfSharp.Drawing.XGraphics = PdfSharp.Drawing.XGraphics.FromPdfPage(tmpPDF.AddPage())
        Dim font As PdfSharp.Drawing.XFont
        ' The two flags select one of four XFontStyle values.
        If Bold = False And Italic = False Then
            font = New PdfSharp.Drawing.XFont(FontName, FontSize, PdfSharp.Drawing.XFontStyle.Regular)
        ElseIf Bold = False And Italic = True Then
            font = New PdfSharp.Drawing.XFont(FontName, FontSize, PdfSharp.Drawing.XFontStyle.Italic)
        ElseIf Bold = True And Italic = False Then
            font = New PdfSharp.Drawing.XFont(FontName, FontSize, PdfSharp.Drawing.XFontStyle.Bold)
        Else
            font = New PdfSharp.Drawing.XFont(FontName, FontSize, PdfSharp.Drawing.XFontStyle.BoldItalic)
        End If
        PDFSharpTextWidth = gfxPrep.MeasureString(TextLine, font, PdfSharp.Drawing.XStringFormats.Default).Width
        gfxPrep.Dispose()
        tmpPDF.Dispose()

    End Function

    Public Function HideCRLFs(ByVal InText As String, ByVal Remove As Boolean) As String
        'Carriage Returns (ASC 13) may follow Line Feeds character (ASC 10) on systems that supports html and should be Removed
        'Windows OS uses ASC 13+10 (CRLF)
        'Before running this function first investigate if the Database field contains Bells and CRs as well. If Yes this functin
        'will not work!!! USE Function 'HideCRLFs2(ByVal InText As String) As String'
        'If InText contains Bells then set Remove to False and do not used the results as Bells will be saved as an HTML <Br>
        'which will distroy a lot of printing code
        'The result returned will be null if the Windows Line Feed plus Carriage Return only is used in the text.
        'However if the DB text was entered including a Line Feed (Web browser) the text returned will be as entered.
        'However associated "returns" will be converted into Bells

        If InText Is Nothing Then HideCRLFs = "" : Exit Function
        ' Steps, in order: make every line break a CRLF, drop any bells already in the text, turn
        ' each CRLF into two bells (or into one space when Remove is True), then drop any lone CR
        ' or LF left over. So "a" CRLF "b" becomes "a", two bells, "b", which RetrieveCRLFs turns
        ' back.
        If InText = "" Then HideCRLFs = "" : Exit Function
        'A TextBox under Mono joins its lines with a lone LF: it counts as the line break CRLF
        InText = Replace(Replace(InText, vbCrLf, vbLf), vbLf, vbCrLf)
        ' After the replace, a lone LF has become a CRLF, while a lone CR is still alone and is
        ' dropped by the last pass.
        Dim tmpChars As Char()
        Dim Cntr, Cntr2, tmpMax As Integer
        tmpChars = InText.ToCharArray

        ' Test aid: with tp_AdditionalInfo, each character is shown in its own box.
        If tp_AdditionalInfo = True Then
            Cntr = -1
            tmpMax = tmpChars.Length - 1
            Do While Cntr < tmpMax
                Cntr += 1
                MsgBox("Char " & Cntr + 1 & " = " & tmpChars(Cntr))
            Loop
        End If

        'First remove any Bells in the original Text
        Cntr = -1
        tmpMax = tmpChars.Length - 1
        Do While Cntr < tmpMax
            Cntr += 1
            ' A removed bell shifts the rest of the array left and shrinks it by one. Cntr is
            ' stepped back so the character moved into this slot is tested too.
            If Convert.ToInt32(tmpChars(Cntr)) = 7 Then
                If tp_AdditionalInfo = True Then MsgBox("We have found a Bell that will be removed.")
                For Cntr2 = Cntr To tmpMax - 1
                    tmpChars(Cntr2) = tmpChars(Cntr2 + 1)
                Next
                ReDim Preserve tmpChars(tmpMax - 1)
                tmpMax = tmpMax - 1
                Cntr -= 1
            End If
        Loop

        'Remove both CR and LF and replace them with a Bell (ASCI 7)
        Cntr = -1
        tmpMax = tmpChars.Length - 1
        Do While Cntr < tmpMax
            Cntr += 1
            ' A CR in the last slot has no next character, hence the bound check before reading
            ' Cntr + 1.
            If Convert.ToInt32(tmpChars(Cntr)) = 13 AndAlso Cntr < tmpMax Then
                If Convert.ToInt32(tmpChars(Cntr + 1)) = 10 Then
                    If tp_AdditionalInfo = True Then MsgBox("We have found a Windows CRLF that will be converted to Bells")
                    ' Without Remove, both characters become bells and Cntr skips the pair,
                    ' keeping the length. With Remove, the CR becomes a space and the LF is
                    ' squeezed out.
                    If Remove = False Then
                        tmpChars(Cntr) = Convert.ToChar(7)                              'Replace CR with Bell
                        tmpChars(Cntr + 1) = Convert.ToChar(7)                          'Replace LF with Bell
                        Cntr += 1

                    Else
                        tmpChars(Cntr) = Convert.ToChar(32)                              'Replace CR with a space for readability
                        For Cntr2 = Cntr + 1 To tmpMax - 1
                            tmpChars(Cntr2) = tmpChars(Cntr2 + 1)
                        Next
                        ReDim Preserve tmpChars(tmpMax - 1)
                        tmpMax = tmpMax - 1
                    End If
                End If

            End If

        Loop
        Cntr = -1
        tmpMax = tmpChars.Length - 1
        Do While Cntr < tmpMax
            Cntr += 1
            ' Leftover single line-break characters are removed by shifting the tail left.
            If Convert.ToInt32(tmpChars(Cntr)) = 10 Or Convert.ToInt32(tmpChars(Cntr)) = 13 Then
                If tp_AdditionalInfo = True Then MsgBox("We have found a UNIX or MAC CRLF that will be removed")
                For Cntr2 = Cntr To tmpMax - 1
                    tmpChars(Cntr2) = tmpChars(Cntr2 + 1)
                Next
                ReDim Preserve tmpChars(tmpMax - 1)
                tmpMax = tmpMax - 1
            End If
        Loop

        ' Builds the result string from what remains of the array.
        HideCRLFs = New [String](tmpChars)
    End Function

    Public Function HideCRLFs2(ByVal InText As String) As String
        'Attention: HideCRLFs2 will replace Bells with Lf and remove Cr. This function must only be used if a the DB text field
        'Attention: contains both Bells and CRs. After running this function the text must be displayed without any Styling.
        'Carriage Returns (ASC 13) may follow Line Feeds character (ASC 10) on systems that supports html and should be Removed
        'Windows OS uses ASC 13+10 (CRLF)
        'However, if the original text was entered as if a WEB phone, tablet or PC application, entire texts with embedded
        'Bells (ASC 7) may be retrieved from the database.
        'Bells must be treated differently in this case as they, in the original text, represented Returns without the a carriage
        'Return. This characteristic is perticularly visable in the Referee Reports for the MX & BMX disciplines
        'The result returned by this function will replace any remaining Bells with Line Feeds to preserve the WEB formating
        'found in the original text.
        '20170821 Nested a lot of code in following IF Statement
        Dim Remove As Boolean = False
        ' Steps, in order: drop existing bells, turn each CRLF into two bells, turn each remaining
        ' LF into one bell, then remove any CR that is left. So "a" LF "b" becomes "a", bell, "b",
        ' which RetrieveCRLFs2 turns back into an LF.
        If InText Is Nothing Then HideCRLFs2 = "" : Exit Function
        If InText = "" Then HideCRLFs2 = "" : Exit Function
        Dim tmpCharOld, tmpCharNew, tmpMax As Integer
        Dim tmpChars As Char() = InText.ToCharArray

        If tp_AdditionalInfo = True Then
            tmpCharOld = -1
            tmpMax = tmpChars.Length - 1
            Do While tmpCharOld < tmpMax
                tmpCharOld += 1
                MsgBox("Char " & tmpCharOld + 1 & " = " & tmpChars(tmpCharOld))
            Loop
        End If

        'First remove any Bells in the original Text
        tmpCharOld = -1
        ' Same bell removal as in HideCRLFs.
        tmpMax = tmpChars.Length - 1
        Do While tmpCharOld < tmpMax
            tmpCharOld += 1
            If Convert.ToInt32(tmpChars(tmpCharOld)) = 7 Then
                If tp_AdditionalInfo = True Then MsgBox("We have found a Bell that will be removed.")
                For tmpCharNew = tmpCharOld To tmpMax - 1
                    tmpChars(tmpCharNew) = tmpChars(tmpCharNew + 1)
                Next
                ReDim Preserve tmpChars(tmpMax - 1)
                tmpMax = tmpMax - 1
                tmpCharOld -= 1
            End If
        Loop

        'Remove both CR and LF and replace them with a Bell (ASCI 7)
        tmpCharOld = -1
        ' CRLF pairs become two bells here, before lone LFs are handled, so a CRLF is not read as
        ' a CR plus an LF.
        tmpMax = tmpChars.Length - 1
        Do While tmpCharOld < tmpMax
            tmpCharOld += 1
            If Convert.ToInt32(tmpChars(tmpCharOld)) = 13 AndAlso tmpCharOld < tmpMax Then
                If Convert.ToInt32(tmpChars(tmpCharOld + 1)) = 10 Then
                    If tp_AdditionalInfo = True Then MsgBox("We have found a Windows CRLF that will be converted to Bells")
                    If Remove = False Then
                        tmpChars(tmpCharOld) = Convert.ToChar(7)                            'Replace CR with Bell
                        tmpChars(tmpCharOld + 1) = Convert.ToChar(7)                      'Replace LF with Bell
                        tmpCharOld = tmpCharOld + 1

                    Else
                        tmpChars(tmpCharOld) = Convert.ToChar(32)                       'Replace CR with a space for readability
                        For tmpCharNew = tmpCharOld + 1 To tmpMax - 1
                            tmpChars(tmpCharNew) = tmpChars(tmpCharNew + 1)
                        Next
                        ReDim Preserve tmpChars(tmpMax - 1)
                        tmpMax = tmpMax - 1
                    End If
                End If

            End If

        Loop

        'Remove LineFeeds and replace them with a Bell (ASCI 7)
        tmpCharOld = -1
        ' Lone LFs become a single bell. The index check skips an LF in the last slot.
        tmpMax = tmpChars.Length - 1
        Do While tmpCharOld < tmpMax
            tmpCharOld += 1
            If tmpCharOld < tmpMax AndAlso Convert.ToInt32(tmpChars(tmpCharOld)) = 10 Then
                If tp_AdditionalInfo = True Then MsgBox("We have found a LF that will be converted to a Bell")
                If Remove = False Then
                    tmpChars(tmpCharOld) = Convert.ToChar(7)                            'Replace LF with Bell
                    tmpCharOld = tmpCharOld + 1
                Else
                    tmpChars(tmpCharOld) = Convert.ToChar(32)                       'Replace LF with a space for readability
                    For tmpCharNew = tmpCharOld + 1 To tmpMax - 1
                        tmpChars(tmpCharNew) = tmpChars(tmpCharNew + 1)
                    Next
                    ReDim Preserve tmpChars(tmpMax - 1)
                    tmpMax = tmpMax - 1
                End If
            End If

        Loop


        'Remove Carriage Returns
        tmpCharOld = -1
        ' Any CR still present is removed by shifting the tail left.
        tmpMax = tmpChars.Length - 1
        Do While tmpCharOld < tmpMax
            tmpCharOld += 1
            If Convert.ToInt32(tmpChars(tmpCharOld)) = 13 Then
                If tp_AdditionalInfo = True Then MsgBox("We have found a CR that will be removed")
                For tmpCharNew = tmpCharOld To tmpMax - 1
                    tmpChars(tmpCharNew) = tmpChars(tmpCharNew + 1)
                Next
                ReDim Preserve tmpChars(tmpMax - 1)
                tmpMax = tmpMax - 1
            End If
        Loop
        HideCRLFs2 = New [String](tmpChars)
    End Function

    ''' <summary>
    ''' Reverses HideCRLFs: two bells in a row become CR and LF, and a single bell becomes a space.
    ''' A bell in the last slot is left as is, because there is no next character to test.
    ''' </summary>
    Public Function RetrieveCRLFs(ByVal InText As String) As String
        If InText Is Nothing Then RetrieveCRLFs = "" : Exit Function
        If InText = "" Then RetrieveCRLFs = "" : Exit Function
        Dim tmpLen, Cntr As Integer
        Dim tmpChars As Char()
        tmpLen = InText.Length
        tmpChars = InText.ToCharArray

        For Cntr = 0 To tmpLen - 1
            If Convert.ToInt32(tmpChars(Cntr)) = 7 AndAlso Cntr < tmpLen - 1 Then
                If Convert.ToInt32(tmpChars(Cntr + 1)) = 7 Then
                    If tp_AdditionalInfo = True Then MsgBox("We have found a double Bell that will be converted into CRLF.")
                    tmpChars(Cntr) = Convert.ToChar(13)
                    tmpChars(Cntr + 1) = Convert.ToChar(10)
                    ' VB allows changing the For variable inside the loop; together with Next,
                    ' this skips the second bell of the pair.
                    Cntr += 1
                Else
                    If tp_AdditionalInfo = True Then MsgBox("We have found a single Bell that will be converted into a space.")
                    tmpChars(Cntr) = Convert.ToChar(32)
                End If
            End If
        Next

        RetrieveCRLFs = New [String](tmpChars)
    End Function

    ''' <summary>
    ''' Same as RetrieveCRLFs, except that a single bell becomes an LF, matching the single bells
    ''' HideCRLFs2 writes for lone LFs.
    ''' </summary>
    Public Function RetrieveCRLFs2(ByVal InText As String) As String
        If InText Is Nothing Then RetrieveCRLFs2 = "" : Exit Function
        If InText = "" Then RetrieveCRLFs2 = "" : Exit Function
        Dim tmpLen, Cntr As Integer
        Dim tmpChars As Char()
        tmpLen = InText.Length
        tmpChars = InText.ToCharArray

        For Cntr = 0 To tmpLen - 1
            If Convert.ToInt32(tmpChars(Cntr)) = 7 AndAlso Cntr < tmpLen - 1 Then
                If Convert.ToInt32(tmpChars(Cntr + 1)) = 7 Then
                    If tp_AdditionalInfo = True Then MsgBox("We have found a double Bell that will be converted into CRLF.")
                    tmpChars(Cntr) = Convert.ToChar(13)
                    tmpChars(Cntr + 1) = Convert.ToChar(10)
                    Cntr += 1
                Else
                    If tp_AdditionalInfo = True Then MsgBox("We have found a single Bell that will be converted into a space.")
                    tmpChars(Cntr) = Convert.ToChar(10)
                End If
            End If
        Next

        RetrieveCRLFs2 = New [String](tmpChars)
    End Function

    ''' <summary>
    ''' Releases a COM object and then forces a garbage collection. A non-COM object makes
    ''' ReleaseComObject raise; that exception is caught, and the collection runs either way.
    ''' </summary>
    Public Sub ReleaseObject(ByVal obj As Object)

        Try
            System.Runtime.InteropServices.Marshal.ReleaseComObject(obj)
            obj = Nothing
        Catch ex As Exception
            obj = Nothing
        Finally
            GC.Collect()                        'Garbage Collector
        End Try

    End Sub

    ''' <summary>
    ''' Returns the fractional part using Int, which rounds down toward minus infinity: 1.25 gives
    ''' 0.25, and -1.25 gives -1.25 - (-2) = 0.75.
    ''' </summary>
    Public Function Frac(ByVal Expresion As Double) As Double
        Frac = Expresion - Int(Expresion)
    End Function

    ''' <summary>
    ''' Numbers the sessions of slot SlotNum: preliminaries 1 to NumSessions, then at most one
    ''' semifinal, then one or two finals, with 99 marking an absent stage. For 3 sessions, 1
    ''' semifinal and 2 finals, FirstSemiFinal = LastSemiFinal = 4, FirstFinal = 5 and LastFinal =
    ''' 6. Invalid counts only show a message, and the values already set remain.
    ''' </summary>
    Public Sub CreateFirstLast(ByVal SlotNum As Integer, ByVal NumSessions As Integer, ByVal NumSemiFinals As Integer, ByVal NumFinals As Integer)

        'This Sub Programmed To Handle MAXIMUM Four Preliminary Sessions and ONLY ONE or TWO Final Rounds and TWO SemiFinals
        'This Sub Assumes that these vars have all received correct values

        spFirstSession = 1
        ' LastSession is stored even when the count is outside 1 to 4.
        CC(SlotNum).LastSession = NumSessions
        If NumSessions < 1 Or NumSessions > 4 Then MsgBox("Invalid number of sessions <" & NumSessions & "> in CreateFirstLast!")

        Select Case NumSemiFinals               'ASSUMPTION: SEMIFINALS are never played in the same slot as Preliminary Rounds
            Case 0
                ' Without a semifinal, LastSemiFinal equals the last preliminary session, so final
                ' numbering continues from there.
                CC(SlotNum).FirstSemiFinal = 99
                CC(SlotNum).LastSemiFinal = NumSessions

            Case 1
                CC(SlotNum).FirstSemiFinal = NumSessions + 1
                CC(SlotNum).LastSemiFinal = NumSessions + 1
            Case Else
                MsgBox("Invalid number of semifinals <" & NumSemiFinals & "> in CreateFirstLast!")
        End Select

        Select Case NumFinals
            Case 0
                CC(SlotNum).FirstFinal = 99
                CC(SlotNum).LastFinal = NumSessions + NumSemiFinals

            Case 1, 2
                ' Finals follow directly after preliminaries and semifinals: with 2 sessions, no
                ' semifinal and 1 final, FirstFinal = LastFinal = 3.
                CC(SlotNum).FirstFinal = NumSessions + NumSemiFinals + 1
                CC(SlotNum).LastFinal = NumSessions + NumSemiFinals + NumFinals

            Case Else
                MsgBox("Invalid number of finals <" & NumFinals & "> in CreateFirstLast!")
        End Select

        ' A semifinal requires exactly one final. This check runs after the values have been set.
        If NumSemiFinals = 1 And (NumFinals <> 1) Then MsgBox("Invalid number of finals <" & NumFinals & "> in CreateFirstLast!")

    End Sub

    ''' <summary>
    ''' Shows which module and routine failed; eType is not shown.
    ''' </summary>
    Public Sub DisplayError(ByVal eType As Integer, ByVal eModule As String, ByVal eSub As String)
        MsgBox("Error in Module = " & eModule & ", Subrutine = " & eSub)
        Exit Sub

    End Sub

    ''' <summary>
    ''' The process list for this program's name includes the current process, so an upper bound
    ''' above 0 means at least two copies are running.
    ''' </summary>
    Public Function PrevInstance() As Boolean
        PrevInstance = IIf(UBound(Process.GetProcessesByName _
                        (Process.GetCurrentProcess.ProcessName)) > 0, True, False)

    End Function

    ''' <summary>
    ''' Builds a spreadsheet-style cell name from a column index Y (1 = A, 27 = AA, up to 52 = AZ)
    ''' and a row X, so R1C1(5, 3) gives "C5". Y = 0 picks the empty first entry and returns only
    ''' the row. Y above 52 raises IndexOutOfRangeException.
    ''' </summary>
    Public Function R1C1(ByVal X As Integer, ByVal Y As Integer) As String
        Return ",A,B,C,D,E,F,G,H,I,J,K,L,M,N,O,P,Q,R,S,T,U,V,W,X,Y,Z,AA,AB,AC,AD,AE,AF,AG,AH,AI,AJ,AK,AL,AM,AN,AO,AP,AQ,AR,AS,AT,AU,AV,AW,AX,AY,AZ".Split(","c)(Y) & X
    End Function

    Public Function EncryptFtpPassword(ByVal fVisiblePassword As String) As String
        'Character         Decimal     Char        'Paired with Checksum
        'A (Upprecase)     65          >> +3  68 'D
        'B                 66          >> +3  69 'E
        'C                 67          >> +3  70 'F
        'D                 68          >> +3  71 'G
        'E                 69          >> +3  72 'H
        'F                 70          >> +3  73 'I
        'G                 71          >> +3  74 'J
        'H                 72          >> +3  75 'K
        'I                 73          >> +3  76 'L
        'J                 74          >> +3  77 'M
        'K                 75          >> +3  78 'N
        'L                 76          >> +3  79 'O
        'M                 77          >> +3  80 'P
        'N                 78          >> +3  81 'Q
        'O                 79          >> +3  82 'R
        'P                 80          >> +3  83 'S
        'Q                 81          >> +3  84 'T
        'R                 82          >> +3  85 'U
        'S                 83          >> +3  86 'V
        'T                 84          >> +3  87 'W
        'U                 85          >> +3  88 'X
        'V                 86          >> +3  89 'Y
        'W                 87          >> +3  90 'Z
        'X                 88          >> +3  91 '0
        'Y                 89          >> +3  92 '1
        'Z                 90          >> +3  93 '2
        '0                 48          >> -5  43 'Do not Use Na
        '1                 49          >> -5  44 'Do not Use Na
        '2                 50          >> -5  45 'Do not Use -
        '3                 51          >> -5  46 '.
        '4                 52          >> -5  47 'Do not Use /
        '5                 53          >> +10 63 '?
        '6                 54          >> +10 64 'Do not Use @
        '7                 55          >> +10 65 'A
        '8                 56          >> +10 66 'B
        '9                 57          >> +10 67 'C
        'a                 97          >> -32 65 'A
        'b                 98          >> -32 66 'B
        'c                 99          >> -32 67 'C
        'd                 100         >> -32 68 'D
        'e                 101         >> -32 69 'E
        'f                 102         >> -32 70 'F
        'g                 103         >> -32 71 'G
        'h                 104         >> -32 72 'H
        'i                 105         >> -32 73 'I
        'j                 106         >> -32 74 'J
        'k                 107         >> -32 75 'K
        'l                 108         >> -32 76 'L
        'm                 109         >> -32 77 'M
        'n                 110         >> -32 78 'N
        'o                 111         >> -32 79 'O
        'p                 112         >> -32 80 'P
        'q                 113         >> -32 81 'Q
        'r                 114         >> -32 82 'R
        's                 115         >> -32 83 'S
        't                 116         >> -32 84 'T
        'u                 117         >> -32 85 'U
        'v                 118         >> -32 86 'V
        'w                 119         >> -32 87 'W
        'x                 120         >> -32 88 'X
        'y                 121         >> -32 89 'Y
        'z                 122         >> -32 90 'Z
        '{                 123         >>>      33 '!    '123 for "{" to 33 for "!"
        '|                 124         >>>      34 '(")  '124 for "|" to 34 for '"'
        '}                 125         >>>      35 '#    '125 for "}" to 35 for "#"
        '~                 126         <<<<<<<<<<<<<<<<<<<DO NOT USE!!
        '(Space)           32          <<<<<<<<<<<<<<<<<<<DO NOT USE!!

        Dim tmp_TextLen As Integer = fVisiblePassword.Length
        ' Works on a 1-based byte array of the text in three steps. First it remaps each byte:
        ' three listed values go to fixed results, and every other byte is raised by 3. Then it
        ' swaps positions 2, 4 and 6 with n-1, n-3 and n-5, and finally it flips the letter case
        ' ranges. Texts shorter than 6 characters raise IndexOutOfRangeException at the third
        ' swap, and characters above one byte raise OverflowException.
        Dim tmp_VisibleChars(tmp_TextLen) As Byte
        Dim Cntr As Integer
        Dim tmpSwap1, tmpSwap2 As Byte
        Dim cEncryptedPassword As String

        ' Index 0 is left at 0, and only indexes 1 to n hold characters. With n = 6, the third
        ' swap exchanges positions 6 and 1.
        For Cntr = 1 To tmp_TextLen
            tmp_VisibleChars(Cntr) = Convert.ToByte(CChar(Mid(fVisiblePassword, Cntr, 1)))
        Next

        'Initial Encription of Each Character
        For Cntr = 1 To tmp_TextLen
            ' A byte of 100, for example, becomes 103 here, which the case flip below then lowers
            ' by 32 to 71.
            Select Case tmp_VisibleChars(Cntr)
                Case 123 : tmp_VisibleChars(Cntr) = 33
                Case 124 : tmp_VisibleChars(Cntr) = 34
                Case 125 : tmp_VisibleChars(Cntr) = 35
                Case Else
                    tmp_VisibleChars(Cntr) += 3
            End Select
        Next

        'Character Swap Encryption
        'Swap First and Secound last pos
        tmpSwap1 = tmp_VisibleChars(2) : tmpSwap2 = tmp_VisibleChars(tmp_TextLen - 1)
        ' The swaps run in this fixed order; for short texts the positions overlap, so the undo
        ' must run them in reverse.
        tmp_VisibleChars(2) = tmpSwap2 : tmp_VisibleChars(tmp_TextLen - 1) = tmpSwap1

        'Swap Third and Secound last pos
        tmpSwap1 = tmp_VisibleChars(4) : tmpSwap2 = tmp_VisibleChars(tmp_TextLen - 3)
        tmp_VisibleChars(4) = tmpSwap2 : tmp_VisibleChars(tmp_TextLen - 3) = tmpSwap1

        'Swap Fourth and Secound last pos
        tmpSwap1 = tmp_VisibleChars(6) : tmpSwap2 = tmp_VisibleChars(tmp_TextLen - 5)
        tmp_VisibleChars(6) = tmpSwap2 : tmp_VisibleChars(tmp_TextLen - 5) = tmpSwap1

        'Case Swap Invertion of all Characters
        For Cntr = 1 To tmp_TextLen
            ' Bytes 97 to 122 drop by 32 and bytes 64 to 90 rise by 32; all other bytes stay as
            ' they are.
            If tmp_VisibleChars(Cntr) >= 97 And tmp_VisibleChars(Cntr) <= 122 Then
                tmp_VisibleChars(Cntr) -= 32
            ElseIf tmp_VisibleChars(Cntr) >= 64 And tmp_VisibleChars(Cntr) <= 90 Then
                tmp_VisibleChars(Cntr) += 32
            End If
        Next

        'Build Encrypted Text from Bytes of tmp_VisibleChars
        For Cntr = 1 To tmp_TextLen
            ' Each byte becomes one character, so the result has the same length as the input.
            cEncryptedPassword = cEncryptedPassword & Convert.ToChar(tmp_VisibleChars(Cntr))
        Next Cntr
        EncryptFtpPassword = cEncryptedPassword

    End Function

    ''' <summary>
    ''' Runs EncryptFtpPassword's steps in the opposite order: the case flip, the three swaps from
    ''' last to first, then bytes 33 to 35 mapped back to their listed values and every other byte
    ''' lowered by 3.
    ''' </summary>
    Public Function UnEncryptFtpPassword(ByVal fEncryptedPassword As String) As String
        Dim tmp_TextLen As Integer = fEncryptedPassword.Length
        Dim tmp_VisibleChars(tmp_TextLen) As Byte
        Dim Cntr As Integer
        Dim tmpSwap1, tmpSwap2 As Byte
        Dim cEncryptedPassword As String

        For Cntr = 1 To tmp_TextLen
            tmp_VisibleChars(Cntr) = Convert.ToByte(CChar(Mid(fEncryptedPassword, Cntr, 1)))
        Next

        'Case Swap Invertion of all Characters
        For Cntr = 1 To tmp_TextLen
            ' The same case flip as in the encoder, applied first because the encoder applies it
            ' last.
            If tmp_VisibleChars(Cntr) >= 97 And tmp_VisibleChars(Cntr) <= 122 Then
                tmp_VisibleChars(Cntr) -= 32
            ElseIf tmp_VisibleChars(Cntr) >= 64 And tmp_VisibleChars(Cntr) <= 90 Then
                tmp_VisibleChars(Cntr) += 32
            End If
        Next

        'Swap Fourth and Secound last pos
        tmpSwap1 = tmp_VisibleChars(6) : tmpSwap2 = tmp_VisibleChars(tmp_TextLen - 5)
        tmp_VisibleChars(6) = tmpSwap2 : tmp_VisibleChars(tmp_TextLen - 5) = tmpSwap1

        'Swap Third and Secound last pos
        tmpSwap1 = tmp_VisibleChars(4) : tmpSwap2 = tmp_VisibleChars(tmp_TextLen - 3)
        tmp_VisibleChars(4) = tmpSwap2 : tmp_VisibleChars(tmp_TextLen - 3) = tmpSwap1

        'Swap First and Secound last pos
        tmpSwap1 = tmp_VisibleChars(2) : tmpSwap2 = tmp_VisibleChars(tmp_TextLen - 1)
        tmp_VisibleChars(2) = tmpSwap2 : tmp_VisibleChars(tmp_TextLen - 1) = tmpSwap1

        'First Decription of Each Character
        For Cntr = 1 To tmp_TextLen
            ' Bytes 33, 34 and 35 are remapped before the general -3, mirroring the encoder's
            ' special cases.
            Select Case tmp_VisibleChars(Cntr)
                Case 33 : tmp_VisibleChars(Cntr) = 123
                Case 34 : tmp_VisibleChars(Cntr) = 124
                Case 35 : tmp_VisibleChars(Cntr) = 125
                Case Else
                    tmp_VisibleChars(Cntr) -= 3
            End Select
        Next

        'Build Decrypted Text from TextBytes of tmp_VisibleChars
        For Cntr = 1 To tmp_TextLen
            cEncryptedPassword = cEncryptedPassword & Convert.ToChar(tmp_VisibleChars(Cntr))
        Next Cntr
        UnEncryptFtpPassword = cEncryptedPassword
    End Function

    ''' <summary>
    ''' Splits a competition file name made of ID, name, place and date joined by
    ''' sp_FileNameSeparator, followed by an extension. With separator "#", "7#Cup#Town#D1.gp" gives
    ''' CompID "7", CompName "Cup", CompPlace "Town" and CompDate "D1". A name with fewer than three
    ''' separators makes Mid raise ArgumentException.
    ''' </summary>
    Public Sub SplitCompFileName2(ByVal CompFileName As String, ByRef CompID As String, ByRef CompName As String, ByRef CompPlace As String, ByRef CompDate As String)
        '20150409 ID Code added.
        Dim LeftStr As String = CompFileName

        Dim SepPos As Integer
        ' Each field ends at the next separator, and the text after it is kept for the next field.
        SepPos = InStr(LeftStr, sp_FileNameSeparator)
        CompID = Mid(LeftStr, 1, SepPos - 1)
        LeftStr = Mid(LeftStr, SepPos + 1)
        '20140322....
        SepPos = InStr(LeftStr, sp_FileNameSeparator)
        CompName = Mid(LeftStr, 1, SepPos - 1)
        LeftStr = Mid(LeftStr, SepPos + 1)
        SepPos = InStr(LeftStr, sp_FileNameSeparator)
        CompPlace = Mid(LeftStr, 1, SepPos - 1)
        LeftStr = Mid(LeftStr, SepPos + 1)
        ' The date is what precedes the last dot: "D1.gp" has its dot 3 from the end, so 5 - 3 = 2
        ' characters are kept.
        Dim StartOfExtPos As Integer = InStr(1, StrReverse(LeftStr), ".", vbBinaryCompare)
        CompDate = Mid(LeftStr, 1, Len(LeftStr) - StartOfExtPos)
    End Sub

    ''' <summary>
    ''' Counts the positions whose single character equals xChar, so a multi-character xChar never
    ''' matches and yields 0.
    ''' </summary>
    Public Function NumChar(xText As String, xChar As String) As Integer
        Dim Cntr As Integer
        NumChar = 0
        For Cntr = 1 To Len(xText)
            If Mid(xText, Cntr, 1) = xChar Then NumChar += 1
        Next Cntr

    End Function

    ''' <summary>
    ''' Resizes a two-dimensional String array while keeping the content that fits. VB's ReDim
    ''' Preserve can only change the last dimension, so the old array is kept aside, a new one is
    ''' allocated and the overlap is copied. Cells from index 1 up get "" first, while row and
    ''' column 0 are neither filled nor copied and stay Nothing. Old bounds (3, 5) resized to (4, 2)
    ''' keep cells (1..3, 1..2).
    ''' </summary>
    Public Sub ReDimPreserve_2levelsString(ByRef tmp_Arr2Level As String(,), ByVal New1stLevel As Integer, ByVal New2ndLevel As Integer)
        'Posible when prefillig with data in Array comes in random sequense and NOT sequently from the start!! 170502
        'Set the Upper Bounds of both DIMs

        Dim LVL1_Cntr, LVL2_Cntr As Integer

        'set New Array as a copy of the Parameter Array
        Dim tmpArr As String(,) = tmp_Arr2Level

        With tmpArr
            'Get the Upper Bounds for both LVL1 and LVL2
            Dim Arr01, Arr02 As Integer                                         'Will hold Old Upper Levels of each of the two Dimentions of Array

            ' An array that is Nothing makes GetUpperBound raise. The bound is then taken as 0, so
            ' nothing is copied.
            Try
                Arr01 = tmpArr.GetUpperBound(0)
            Catch ex As Exception
                Arr01 = 0
            End Try

            Try
                Arr02 = tmpArr.GetUpperBound(1)
            Catch ex As Exception
                Arr02 = 0
            End Try

            'Define Max Number of Possible Coms to be Copied
            Dim Copy_Arr01, Copy_Arr02 As Integer
            ' The copy range in each dimension is the smaller of the old and new bounds.
            If New1stLevel < Arr01 Then Copy_Arr01 = New1stLevel Else Copy_Arr01 = Arr01
            If New2ndLevel < Arr02 Then Copy_Arr02 = New2ndLevel Else Copy_Arr02 = Arr02

            'Initialize New Array
            ReDim tmp_Arr2Level(New1stLevel, New2ndLevel)

            ' Filling with "" first gives every new cell a value; the copy then overwrites the
            ' overlap.
            For LVL1_Cntr = 1 To New1stLevel
                For LVL2_Cntr = 1 To New2ndLevel
                    tmp_Arr2Level(LVL1_Cntr, LVL2_Cntr) = ""
                Next LVL2_Cntr
            Next LVL1_Cntr

            'Copy first Number of Competitions to Mark as Removed
            For LVL1_Cntr = 1 To Copy_Arr01
                For LVL2_Cntr = 1 To Copy_Arr02
                    tmp_Arr2Level(LVL1_Cntr, LVL2_Cntr) = tmpArr(LVL1_Cntr, LVL2_Cntr)
                Next LVL2_Cntr
            Next LVL1_Cntr

        End With
    End Sub

    ''' <summary>
    ''' Three-dimensional form of ReDimPreserve_2levelsString with the same rules: new cells from
    ''' index 1 get "", index 0 stays Nothing, and the overlap of the old and new bounds is copied.
    ''' </summary>
    Public Sub ReDimPreserve_3levelsString(ByRef Array3Levels As String(,,), ByVal NewLevel1 As Integer, ByVal NewLevel2 As Integer, ByVal NewLevel3 As Integer)
        'This Sub is not necessary as it does exactly the same as re pre-filling Array with empty string cell values

        Dim Level1Cntr As Integer, Level2Cntr As Integer, Level3Cntr As Integer
        Dim UBLevel1 As Integer
        Dim UBLevel2 As Integer
        Dim UBLevel3 As Integer
        Dim CopyNumL1, CopyNumL2, CopyNumL3 As Integer
        Dim tmp_ArrayThreeLevels As String(,,)
        tmp_ArrayThreeLevels = Array3Levels
        With tmp_ArrayThreeLevels
            'Get the Upper Bounds for all Levels

            Try
                UBLevel1 = tmp_ArrayThreeLevels.GetUpperBound(0)
            Catch ex As Exception
                UBLevel1 = 0
            End Try

            Try
                UBLevel2 = tmp_ArrayThreeLevels.GetUpperBound(1)
            Catch ex As Exception
                UBLevel2 = 0
            End Try

            Try
                UBLevel3 = tmp_ArrayThreeLevels.GetUpperBound(2)
            Catch ex As Exception
                UBLevel3 = 0
            End Try

            ' For old bounds (2, 4, 4) and new bounds (3, 3, 5), the copied range is (1..2, 1..3,
            ' 1..4).
            If NewLevel1 < UBLevel1 Then CopyNumL1 = NewLevel1 Else CopyNumL1 = UBLevel1
            If NewLevel2 < UBLevel2 Then CopyNumL2 = NewLevel2 Else CopyNumL2 = UBLevel2
            If NewLevel3 < UBLevel3 Then CopyNumL3 = NewLevel3 Else CopyNumL3 = UBLevel3

            ReDim Array3Levels(NewLevel1, NewLevel2, NewLevel3)

            For Level1Cntr = 1 To NewLevel1
                For Level2Cntr = 1 To NewLevel2
                    For Level3Cntr = 1 To NewLevel3
                        Array3Levels(Level1Cntr, Level2Cntr, Level3Cntr) = ""
                    Next
                Next
            Next

            'Copy first Number of Competitions to Mark as Removed
            For Level1Cntr = 1 To CopyNumL1
                For Level2Cntr = 1 To CopyNumL2
                    For Level3Cntr = 1 To CopyNumL3
                        Array3Levels(Level1Cntr, Level2Cntr, Level3Cntr) = tmp_ArrayThreeLevels(Level1Cntr, Level2Cntr, Level3Cntr)
                    Next Level3Cntr
                Next Level2Cntr
            Next Level1Cntr
        End With
    End Sub

    ''' <summary>
    ''' Four-dimensional form of the same resize: fill from index 1 with "", then copy the overlap.
    ''' A Nothing source copies nothing.
    ''' </summary>
    Public Sub ReDimPreserve_4levelsString(ByRef Array4Levels As String(,,,), ByVal NewLevel1 As Integer, ByVal NewLevel2 As Integer, ByVal NewLevel3 As Integer, ByVal NewLevel4 As Integer)
        Dim Level1Cntr As Integer, Level2Cntr As Integer, Level3Cntr As Integer, Level4Cntr As Integer
        Dim UBLevel1 As Integer
        Dim UBLevel2 As Integer
        Dim UBLevel3 As Integer
        Dim UBLevel4 As Integer
        Dim CopyNumL1, CopyNumL2, CopyNumL3, CopyNumL4 As Integer
        Dim tmp_ArrayFourLevels As String(,,,)
        tmp_ArrayFourLevels = Array4Levels
        With tmp_ArrayFourLevels
            'Get the Upper Bounds for all Levels

            Try
                UBLevel1 = tmp_ArrayFourLevels.GetUpperBound(0)
            Catch ex As Exception
                UBLevel1 = 0
            End Try

            Try
                UBLevel2 = tmp_ArrayFourLevels.GetUpperBound(1)
            Catch ex As Exception
                UBLevel2 = 0
            End Try

            Try
                UBLevel3 = tmp_ArrayFourLevels.GetUpperBound(2)
            Catch ex As Exception
                UBLevel3 = 0
            End Try

            Try
                UBLevel4 = tmp_ArrayFourLevels.GetUpperBound(3)
            Catch ex As Exception
                UBLevel4 = 0
            End Try

            If NewLevel1 < UBLevel1 Then CopyNumL1 = NewLevel1 Else CopyNumL1 = UBLevel1
            If NewLevel2 < UBLevel2 Then CopyNumL2 = NewLevel2 Else CopyNumL2 = UBLevel2
            If NewLevel3 < UBLevel3 Then CopyNumL3 = NewLevel3 Else CopyNumL3 = UBLevel3
            If NewLevel4 < UBLevel4 Then CopyNumL4 = NewLevel4 Else CopyNumL4 = UBLevel4

            ReDim Array4Levels(NewLevel1, NewLevel2, NewLevel3, NewLevel4)

            For Level1Cntr = 1 To NewLevel1
                For Level2Cntr = 1 To NewLevel2
                    For Level3Cntr = 1 To NewLevel3
                        For Level4Cntr = 1 To NewLevel4
                            Array4Levels(Level1Cntr, Level2Cntr, Level3Cntr, Level4Cntr) = ""
                        Next
                    Next
                Next
            Next

            'Copy first Number of Competitions to Mark as Removed
            For Level1Cntr = 1 To CopyNumL1
                For Level2Cntr = 1 To CopyNumL2
                    For Level3Cntr = 1 To CopyNumL3
                        For Level4Cntr = 1 To CopyNumL4
                            Array4Levels(Level1Cntr, Level2Cntr, Level3Cntr, Level4Cntr) = tmp_ArrayFourLevels(Level1Cntr, Level2Cntr, Level3Cntr, Level4Cntr)
                        Next Level4Cntr
                    Next Level3Cntr
                Next Level2Cntr
            Next Level1Cntr
        End With
    End Sub

    ''' <summary>
    ''' Three-dimensional resize for RaceStatus. New cells are filled with RaceStatus.NotOpenedYet
    ''' instead of "" before the overlap is copied, and index 0 cells keep the enum's zero value.
    ''' </summary>
    Public Sub ReDimPreserve_3levelsRaceStatus(ByRef Array3Levels As RaceStatus(,,), ByVal NewLevel1 As Integer, ByVal NewLevel2 As Integer, ByVal NewLevel3 As Integer)
        'This Sub is not necessary as it does exactly the same as re pre-filling Array with empty string cell values

        Dim Level1Cntr As Integer, Level2Cntr As Integer, Level3Cntr As Integer
        Dim UBLevel1 As Integer
        Dim UBLevel2 As Integer
        Dim UBLevel3 As Integer
        Dim CopyNumL1, CopyNumL2, CopyNumL3 As Integer
        Dim tmp_ArrayThreeLevels As RaceStatus(,,)
        tmp_ArrayThreeLevels = Array3Levels
        With tmp_ArrayThreeLevels
            'Get the Upper Bounds for all Levels

            Try
                UBLevel1 = tmp_ArrayThreeLevels.GetUpperBound(0)
            Catch ex As Exception
                UBLevel1 = 0
            End Try

            Try
                UBLevel2 = tmp_ArrayThreeLevels.GetUpperBound(1)
            Catch ex As Exception
                UBLevel2 = 0
            End Try

            Try
                UBLevel3 = tmp_ArrayThreeLevels.GetUpperBound(2)
            Catch ex As Exception
                UBLevel3 = 0
            End Try

            If NewLevel1 < UBLevel1 Then CopyNumL1 = NewLevel1 Else CopyNumL1 = UBLevel1
            If NewLevel2 < UBLevel2 Then CopyNumL2 = NewLevel2 Else CopyNumL2 = UBLevel2
            If NewLevel3 < UBLevel3 Then CopyNumL3 = NewLevel3 Else CopyNumL3 = UBLevel3

            ReDim Array3Levels(NewLevel1, NewLevel2, NewLevel3)

            For Level1Cntr = 1 To NewLevel1
                For Level2Cntr = 1 To NewLevel2
                    For Level3Cntr = 1 To NewLevel3
                        Array3Levels(Level1Cntr, Level2Cntr, Level3Cntr) = RaceStatus.NotOpenedYet
                    Next
                Next
            Next

            'Copy first Number of Competitions to Mark as Removed
            For Level1Cntr = 1 To CopyNumL1
                For Level2Cntr = 1 To CopyNumL2
                    For Level3Cntr = 1 To CopyNumL3
                        Array3Levels(Level1Cntr, Level2Cntr, Level3Cntr) = tmp_ArrayThreeLevels(Level1Cntr, Level2Cntr, Level3Cntr)
                    Next Level3Cntr
                Next Level2Cntr
            Next Level1Cntr
        End With
    End Sub

    ''' <summary>
    ''' Same as ReDimPreserve_2levelsString.
    ''' </summary>
    Public Sub ReDimPreserve_2levels(ByRef tmp_Arr2Level As String(,), ByVal New1stLevel As Integer, ByVal New2ndLevel As Integer)
        'Posible when prefillig with data in Array comes in random sequense and NOT sequently from the start!! 170502
        'Set the Upper Bounds of both DIMs

        Dim LVL1_Cntr, LVL2_Cntr As Integer

        'set New Array as a copy of the Parameter Array
        Dim tmpArr As String(,) = tmp_Arr2Level

        With tmpArr
            'Get the Upper Bounds for both LVL1 and LVL2
            Dim Arr01, Arr02 As Integer                                         'Will hold Old Upper Levels of each of the two Dimentions of Array

            Try
                Arr01 = tmpArr.GetUpperBound(0)
            Catch ex As Exception
                Arr01 = 0
            End Try

            Try
                Arr02 = tmpArr.GetUpperBound(1)
            Catch ex As Exception
                Arr02 = 0
            End Try

            'Define Max Number of Possible Coms to be Copied
            Dim Copy_Arr01, Copy_Arr02 As Integer
            If New1stLevel < Arr01 Then Copy_Arr01 = New1stLevel Else Copy_Arr01 = Arr01
            If New2ndLevel < Arr02 Then Copy_Arr02 = New2ndLevel Else Copy_Arr02 = Arr02

            'Initialize New Array
            ReDim tmp_Arr2Level(New1stLevel, New2ndLevel)

            For LVL1_Cntr = 1 To New1stLevel
                For LVL2_Cntr = 1 To New2ndLevel
                    tmp_Arr2Level(LVL1_Cntr, LVL2_Cntr) = ""
                Next LVL2_Cntr
            Next LVL1_Cntr

            'Copy first Number of Competitions to Mark as Removed
            For LVL1_Cntr = 1 To Copy_Arr01
                For LVL2_Cntr = 1 To Copy_Arr02
                    tmp_Arr2Level(LVL1_Cntr, LVL2_Cntr) = tmpArr(LVL1_Cntr, LVL2_Cntr)
                Next LVL2_Cntr
            Next LVL1_Cntr

        End With
    End Sub

    ''' <summary>
    ''' Same as ReDimPreserve_3levelsString.
    ''' </summary>
    Public Sub ReDimPreserve_3levels(ByRef Array3Levels As String(,,), ByVal NewLevel1 As Integer, ByVal NewLevel2 As Integer, ByVal NewLevel3 As Integer)
        'This Sub is not necessary as it does exactly the same as re pre-filling Array with empty string cell values

        Dim Level1Cntr As Integer, Level2Cntr As Integer, Level3Cntr As Integer
        Dim UBLevel1 As Integer
        Dim UBLevel2 As Integer
        Dim UBLevel3 As Integer
        Dim CopyNumL1, CopyNumL2, CopyNumL3 As Integer
        Dim tmp_ArrayThreeLevels As String(,,)
        tmp_ArrayThreeLevels = Array3Levels
        With tmp_ArrayThreeLevels
            'Get the Upper Bounds for all Levels

            Try
                UBLevel1 = tmp_ArrayThreeLevels.GetUpperBound(0)
            Catch ex As Exception
                UBLevel1 = 0
            End Try

            Try
                UBLevel2 = tmp_ArrayThreeLevels.GetUpperBound(1)
            Catch ex As Exception
                UBLevel2 = 0
            End Try

            Try
                UBLevel3 = tmp_ArrayThreeLevels.GetUpperBound(2)
            Catch ex As Exception
                UBLevel3 = 0
            End Try

            If NewLevel1 < UBLevel1 Then CopyNumL1 = NewLevel1 Else CopyNumL1 = UBLevel1
            If NewLevel2 < UBLevel2 Then CopyNumL2 = NewLevel2 Else CopyNumL2 = UBLevel2
            If NewLevel3 < UBLevel3 Then CopyNumL3 = NewLevel3 Else CopyNumL3 = UBLevel3

            ReDim Array3Levels(NewLevel1, NewLevel2, NewLevel3)

            For Level1Cntr = 1 To NewLevel1
                For Level2Cntr = 1 To NewLevel2
                    For Level3Cntr = 1 To NewLevel3
                        Array3Levels(Level1Cntr, Level2Cntr, Level3Cntr) = ""
                    Next
                Next
            Next

            'Copy first Number of Competitions to Mark as Removed
            For Level1Cntr = 1 To CopyNumL1
                For Level2Cntr = 1 To CopyNumL2
                    For Level3Cntr = 1 To CopyNumL3
                        Array3Levels(Level1Cntr, Level2Cntr, Level3Cntr) = tmp_ArrayThreeLevels(Level1Cntr, Level2Cntr, Level3Cntr)
                    Next Level3Cntr
                Next Level2Cntr
            Next Level1Cntr
        End With
    End Sub

    ''' <summary>
    ''' Same as ReDimPreserve_4levelsString.
    ''' </summary>
    Public Sub ReDimPreserve_4levels(ByRef Array4Levels As String(,,,), ByVal NewLevel1 As Integer, ByVal NewLevel2 As Integer, ByVal NewLevel3 As Integer, ByVal NewLevel4 As Integer)
        Dim Level1Cntr As Integer, Level2Cntr As Integer, Level3Cntr As Integer, Level4Cntr As Integer
        Dim UBLevel1 As Integer
        Dim UBLevel2 As Integer
        Dim UBLevel3 As Integer
        Dim UBLevel4 As Integer
        Dim CopyNumL1, CopyNumL2, CopyNumL3, CopyNumL4 As Integer
        Dim tmp_ArrayFourLevels As String(,,,)
        tmp_ArrayFourLevels = Array4Levels
        With tmp_ArrayFourLevels
            'Get the Upper Bounds for all Levels

            Try
                UBLevel1 = tmp_ArrayFourLevels.GetUpperBound(0)
            Catch ex As Exception
                UBLevel1 = 0
            End Try

            Try
                UBLevel2 = tmp_ArrayFourLevels.GetUpperBound(1)
            Catch ex As Exception
                UBLevel2 = 0
            End Try

            Try
                UBLevel3 = tmp_ArrayFourLevels.GetUpperBound(2)
            Catch ex As Exception
                UBLevel3 = 0
            End Try

            Try
                UBLevel4 = tmp_ArrayFourLevels.GetUpperBound(3)
            Catch ex As Exception
                UBLevel4 = 0
            End Try

            If NewLevel1 < UBLevel1 Then CopyNumL1 = NewLevel1 Else CopyNumL1 = UBLevel1
            If NewLevel2 < UBLevel2 Then CopyNumL2 = NewLevel2 Else CopyNumL2 = UBLevel2
            If NewLevel3 < UBLevel3 Then CopyNumL3 = NewLevel3 Else CopyNumL3 = UBLevel3
            If NewLevel4 < UBLevel4 Then CopyNumL4 = NewLevel4 Else CopyNumL4 = UBLevel4

            ReDim Array4Levels(NewLevel1, NewLevel2, NewLevel3, NewLevel4)

            For Level1Cntr = 1 To NewLevel1
                For Level2Cntr = 1 To NewLevel2
                    For Level3Cntr = 1 To NewLevel3
                        For Level4Cntr = 1 To NewLevel4
                            Array4Levels(Level1Cntr, Level2Cntr, Level3Cntr, Level4Cntr) = ""
                        Next
                    Next
                Next
            Next

            'Copy first Number of Competitions to Mark as Removed
            For Level1Cntr = 1 To CopyNumL1
                For Level2Cntr = 1 To CopyNumL2
                    For Level3Cntr = 1 To CopyNumL3
                        For Level4Cntr = 1 To CopyNumL4
                            Array4Levels(Level1Cntr, Level2Cntr, Level3Cntr, Level4Cntr) = tmp_ArrayFourLevels(Level1Cntr, Level2Cntr, Level3Cntr, Level4Cntr)
                        Next Level4Cntr
                    Next Level3Cntr
                Next Level2Cntr
            Next Level1Cntr
        End With
    End Sub

    'Copylists and Dislists are Fixed Size (NOT Redimmable) Arrays
    Public Sub ReDimPreserve_Draw(ByRef tmp_Draw As String(,,), ByVal newSessions As Integer, ByVal newHeats As Integer, ByVal newLines As Integer)
        ' Resizes a draw array indexed by session, heat and line, in the same way as the other
        ' ReDimPreserve routines. There is no Try around GetUpperBound, so the array must already
        ' exist; Nothing raises NullReferenceException.
        Dim currentSession, currenteHeat, currentLine, OldSessions, OldHeats, oldlines, LessSessions, LessHeats, Lesslines As Integer
        'Keep the previous "tmp_Draw" Array
        Dim old_Draw As String(,,) = tmp_Draw
        'Get the Upper Bound for the previous "tmp_Draw" Array
        With old_Draw
            OldSessions = old_Draw.GetUpperBound(0)
            OldHeats = old_Draw.GetUpperBound(1)
            oldlines = old_Draw.GetUpperBound(2)
        End With

        'Determine if Parameter "tmp_Draw" Array or Parameter Values to be used for "new tmp_Draw" Array is smallest
        If newSessions < OldSessions Then LessSessions = newSessions Else LessSessions = OldSessions
        ' The copy range is the smaller bound of each pair, so shrinking from 5 heats to 3 drops
        ' heats 4 and 5.
        If newHeats < OldHeats Then LessHeats = newHeats Else LessHeats = OldHeats
        If newLines < oldlines Then Lesslines = newLines Else Lesslines = oldlines

        'Resize Parameter "tmp_Draw" Array to accept new values
        ReDim tmp_Draw(newSessions, newHeats, newLines)
        '170824 Clear Array values for all Cells
        For currentSession = 1 To newSessions
            ' New cells from index 1 are set to "" before the overlap is copied back.
            For currenteHeat = 1 To newHeats
                For currentLine = 1 To newLines
                    tmp_Draw(currentSession, currenteHeat, currentLine) = ""            '170824 New
                Next
            Next
        Next
        'Copy previous "tmp_Draw" values to new "tmp_Draw" Array
        For currentSession = 1 To LessSessions
            For currenteHeat = 1 To LessHeats
                For currentLine = 1 To Lesslines
                    tmp_Draw(currentSession, currenteHeat, currentLine) = old_Draw(currentSession, currenteHeat, currentLine)
                Next
            Next
        Next

    End Sub

    ''' <summary>
    ''' RaceStatus form of ReDimPreserve_Draw: new cells get NotOpenedYet, and the array must not be
    ''' Nothing.
    ''' </summary>
    Public Sub ReDimPreserve_RS(ByRef tmp_RS As RaceStatus(,,), ByVal newSessions As Integer, ByVal newHeats As Integer, ByVal newLines As Integer)
        Dim currentSession, currenteHeat, currentLine, OldSessions, OldHeats, oldlines, LessSessions, LessHeats, Lesslines As Integer
        'Keep the previous "tmp_RS" Array
        Dim old_RS As RaceStatus(,,) = tmp_RS
        'Get the Upper Bound for the previous "tmp_RS" Array
        With old_RS
            OldSessions = old_RS.GetUpperBound(0)
            OldHeats = old_RS.GetUpperBound(1)
            oldlines = old_RS.GetUpperBound(2)
        End With

        'Determine if Parameter "tmp_RS" Array or Parameter Values to be used for "new tmp_RS" Array is smallest
        If newSessions < OldSessions Then LessSessions = newSessions Else LessSessions = OldSessions
        If newHeats < OldHeats Then LessHeats = newHeats Else LessHeats = OldHeats
        If newLines < oldlines Then Lesslines = newLines Else Lesslines = oldlines

        'Resize Parameter "tmp_RS" Array to accept new values
        ReDim tmp_RS(newSessions, newHeats, newLines)
        '170824 Clear Array values for all Cells
        For currentSession = 1 To newSessions
            For currenteHeat = 1 To newHeats
                For currentLine = 1 To newLines
                    tmp_RS(currentSession, currenteHeat, currentLine) = RaceStatus.NotOpenedYet     '170824 New
                Next
            Next
        Next
        'Copy previous "tmp_RS" values to new "tmp_RS" Array
        For currentSession = 1 To LessSessions
            For currenteHeat = 1 To LessHeats
                For currentLine = 1 To Lesslines
                    tmp_RS(currentSession, currenteHeat, currentLine) = old_RS(currentSession, currenteHeat, currentLine)
                Next
            Next
        Next

    End Sub

    ''' <summary>
    ''' Four-dimensional resize by session, heat, race and line, with the same fill-then-copy rule
    ''' using "". The array must already exist.
    ''' </summary>
    Public Sub ReDimPreserve_RRx(ByRef tmp_RRx As String(,,,), ByVal newNumSessions As Integer, ByVal newNumHeats As Integer, ByVal newNumRaces As Integer, ByVal newNumLines As Integer)
        Dim currentSession, currenteHeat, currentRace, currentLine As Integer
        Dim OldSessions, OldHeats, oldRaces, oldlines As Integer
        Dim LessSessions, LessHeats, LessRaces, Lesslines As Integer

        'Keep the previous "tmp_RRx" Array
        Dim old_RRx As String(,,,) = tmp_RRx
        'Get the Upper Bound for the previous "tmp_RRx" Array
        With old_RRx
            OldSessions = old_RRx.GetUpperBound(0)
            OldHeats = old_RRx.GetUpperBound(1)
            oldRaces = old_RRx.GetUpperBound(2)
            oldlines = old_RRx.GetUpperBound(3)
        End With

        'Determine if Parameter "tmp_RRx" Array or Parameter Values to be used for "new tmp_RRx" Array is smallest
        If newNumSessions < OldSessions Then LessSessions = newNumSessions Else LessSessions = OldSessions
        If newNumHeats < OldHeats Then LessHeats = newNumHeats Else LessHeats = OldHeats
        If newNumRaces < oldRaces Then LessRaces = newNumRaces Else LessRaces = oldRaces
        If newNumLines < oldlines Then Lesslines = newNumLines Else Lesslines = oldlines

        'Resize Parameter "tmp_RRx" Array to accept new values
        ReDim tmp_RRx(newNumSessions, newNumHeats, newNumRaces, newNumLines)
        For currentSession = 1 To newNumSessions
            For currenteHeat = 1 To newNumHeats
                For currentRace = 1 To newNumRaces
                    For currentLine = 1 To newNumLines
                        tmp_RRx(currentSession, currenteHeat, currentRace, currentLine) = ""
                    Next
                Next
            Next
        Next
        'Copy previous "tmp_RRx" values to new "tmp_RRx" Array
        For currentSession = 1 To LessSessions
            For currenteHeat = 1 To LessHeats
                For currentRace = 1 To LessRaces
                    For currentLine = 1 To Lesslines
                        tmp_RRx(currentSession, currenteHeat, currentRace, currentLine) = _
                                old_RRx(currentSession, currenteHeat, currentRace, currentLine)
                    Next
                Next
            Next
        Next

    End Sub

    ''' <summary>
    ''' Shows the confirmation dialog unless element 0 of the caller's array is True. The dialog is
    ''' given its own fresh array, so the caller's flag is never updated here.
    ''' </summary>
    Public Sub ChOssConfirmationOLD(ByVal ConfirmationType As String, ByRef tmp_DisableChOssConfirmation() As Boolean)
        'If Const ChOssConfirmationMsg already equal to "DONT_SHOW_THIS_MESSAGE_AGAIN" the Warning Message will be bypaced
        If tmp_DisableChOssConfirmation(0) = True Then Exit Sub

        Dim tmp_DisableFrmCheckBox As Boolean()
        ReDim tmp_DisableFrmCheckBox(0)
        Dim Frm As New frm_ChOssConf(ConfirmationType, tmp_DisableFrmCheckBox)
        Frm.ShowDialog()
        Frm.Dispose()
    End Sub

    ''' <summary>
    ''' Shows the confirmation dialog unless the module-wide spChOssMsgDisabled is set.
    ''' </summary>
    Public Sub ChOssConfirmation(ByVal ConfirmationType As String)
        'If Const ChOssConfirmationMsg already equal to "DONT_SHOW_THIS_MESSAGE_AGAIN" the Warning Message will be bypaced
        If spChOssMsgDisabled = True Then Exit Sub

        ' A one-element array is passed so the dialog can report back through element 0. A True
        ' there keeps the message off until spChOssMsgDisabled is cleared.
        Dim tmp_DisableFrmCheckBox As Boolean()
        ReDim tmp_DisableFrmCheckBox(0)
        Dim Frm As New frm_ChOssConf(ConfirmationType, tmp_DisableFrmCheckBox)
        Frm.ShowDialog()
        Frm.Dispose()
        If tmp_DisableFrmCheckBox(0) = True Then spChOssMsgDisabled = True
    End Sub

    ''' <summary>
    ''' Has the event-handler signature for a button Click and only shows a fixed message.
    ''' </summary>
    Public Sub Handler_btn_AHK1_Click(ByVal Sender As System.Object, ByVal e As System.EventArgs)
        MsgBox("Ctrl Panel is Visible", MsgBoxStyle.Information, "Ctrl Panel is Visible")
        Exit Sub
    End Sub

    ''' <summary>
    ''' The same kind of handler, showing the data-panel message.
    ''' </summary>
    Public Sub Handler_btn_AHK2_Click(ByVal Sender As System.Object, ByVal e As System.EventArgs)
        MsgBox("Data Panel is Expanded", MsgBoxStyle.Information, "Data Panel is Expanded")
        Exit Sub
    End Sub

    ''' <summary>
    ''' Clears the caller's flag before showing the keyboard help for radio buttons, so the caller
    ''' sees False after the box closes.
    ''' </summary>
    Public Sub RadioButtonArrowKeyMessage(ByRef rbtnArrowPressedMsg As Boolean)
        rbtnArrowPressedMsg = False

        Dim msgCaption = "Caption"

        Dim msgText1 As String = "To select a new value for the Radio Buttons using keyboard only:" & vbNewLine & vbNewLine
        Dim msgText2 As String = "Use the Keyboard arrows to move Focus to the Radio Button you intend to select." & vbNewLine & vbNewLine
        Dim msgText3 As String = "Activate the Radio button that now has the Focus by pressing either the Space Key or the Enter Key."

        MessageBox.Show(msgText1 & msgText2 & msgText3, msgCaption, MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
    End Sub

    ''' <summary>
    ''' Returns True once any result has been entered in session 1. Results are scanned only when
    ''' the UPA setup form has been saved: the race-by-race cells OssRRE, or the total cells OssTRRE
    ''' when TotalsOnly is set. The first non-empty cell returns True; otherwise the result is
    ''' False.
    ''' </summary>
    Public Function PreFormsClosed(ByVal SN As Integer) As Boolean
        'Set Parameter to indicate if ANY Input Form has been activated to accept any Input Data

        'Check if UPA Form 1005 ONLY has been filled in - Then assume that the Competition has NOT started
        If Comp.FormIsSaved(cfn.UPA_Setup) = True Then
            'Check if any Race Resukt has been registered
            Dim Cntr2, Cntr3 As Integer
            If Comp.TotalsOnly = False Then
                For Cntr2 = 1 To Comp.NumHeats(1)
                    For Cntr3 = 1 To Comp.OsxNumRaces(1, Cntr2)
                        For Cntr4 = 1 To Comp.NumLines(1, Cntr2)
                            ' The loops run from 1 over the heats of session 1, the races of each
                            ' heat and the lines of each heat.
                            If Comp.OssRRE(1, Cntr2, Cntr3, Cntr4) <> "" Then PreFormsClosed = True : Exit Function
                        Next
                    Next
                Next
            ElseIf Comp.TotalsOnly = True Then
                For Cntr2 = 1 To Comp.NumHeats(1)
                    For Cntr4 = 1 To Comp.NumLines(1, Cntr2)
                        If Comp.OssTRRE(1, Cntr2, Cntr4) <> "" Then PreFormsClosed = True : Exit Function
                    Next
                Next
            End If
            ' Reached only when every scanned cell was empty.
            PreFormsClosed = False
        Else
            PreFormsClosed = False
        End If

    End Function

    ''' <summary>
    ''' Fixed notice, shown through gpMsgBox, saying that updates must now go through the score
    ''' sheet corrections.
    ''' </summary>
    Public Sub PreFormsClosedMsg()
        Dim msgText1, msgText2, msgText3 As String
        Dim msgCaption As String


        msgCaption = "This Form is Closed"

        msgText1 = "The competition has started." & vbNewLine & vbNewLine
        msgText2 = "It is no longer possible to do any updates from this screen." & vbNewLine & vbNewLine
        msgText3 = "Further updates must be done using the 'Score Sheet Corrections' button located on the Online Score Sheets screen."

        gpMsgBox(msgText1 & msgText2 & msgText3, msgCaption, gpMsgBoxButtons.OK, gpMsgBoxIcon.Information)

    End Sub

    ''' <summary>
    ''' Returns the first unused numbered print-file path in spFullPrintFolderName: "PostName
    ''' ActionType N.txt", or "PostName N.txt" when ActionType is "". With files 1 and 3 present, 2
    ''' is returned. The file is not created, so two calls before anything is written return the
    ''' same path.
    ''' </summary>
    Public Function NextFileName(ByVal PostName As String, ByVal ActionType As String, ByVal SN As Integer) As String
        'Used by SlUpl

        'Next File Name Function     '20091114
        '1-Checks if a File exist on disk.
        '2-If not then assume: that it is OK to use the next PrintFileName value, as it cant possibly already ecist on disk.
        '   This is done by simply adding 1 to the last step value (i.e. 1 + 1 = 2
        '3-The function returns the next value if it contains: 1) any file that does not exist Or 2) the first file missing a
        'step number loweer than the value it would be used in Step 2.

        Dim ContinueSearchFlag As Boolean = False
        Dim iyy As Integer = 0
        Dim NextPrintFileName As String = ""
        Dim Spacer As String = ""

        'Add this code block for (Rel19) first definitaion of FullPrintFolderName Const
        If ActionType <> "" Then Spacer = " "
        'The following Folder name is defined in SlFile.OpenFileDialog1_FileOk preferabely when file is selectes must get tested
        Try
            ' The folder is created if absent. A failure only shows its message, and the search
            ' still runs.
            System.IO.Directory.CreateDirectory(spFullPrintFolderName)
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try

        ' Counts up from 1 until a path does not exist.
        While ContinueSearchFlag = False
            iyy += 1
            NextPrintFileName = spFullPrintFolderName & PostName & " " & ActionType & Spacer & iyy & ".txt"
            Dim fileInfo As New System.IO.FileInfo(NextPrintFileName)

            If fileInfo.Exists = False Then
                ContinueSearchFlag = True              'Next FileName value is found. End search
            End If

        End While

        Return NextPrintFileName

    End Function

    '20091114.....End
    '(Rel27 Ends here)....Calculate File name for Missing File
    Public Function ShortenedNamePDF(ByVal textString As String, fontUsed As PdfSharp.Drawing.XFont, maxLength As Integer) As String
        ' Shortens text by dropping characters from its end until its width in fontUsed is at most
        ' maxLength points, then adds "..." if anything was removed. Nothing or "" returns "".
        If textString = Nothing Or textString = "" Then ShortenedNamePDF = "" : Exit Function

        Dim abreviated As Boolean = False
        Dim doc As New PdfSharp.Pdf.PdfDocument
        Dim gfx As PdfSharp.Drawing.XGraphics = PdfSharp.Drawing.XGraphics.FromPdfPage(doc.AddPage())
        ' One character is removed per measurement. If no single character fits, the loop ends at
        ' "" and the result is "...".
        While gfx.MeasureString(textString, fontUsed, PdfSharp.Drawing.XStringFormats.Default).Width > maxLength
            textString = Left(textString, Len(textString) - 1)
            abreviated = True
        End While
        gfx.Dispose()
        doc.Dispose()

        If abreviated Then
            textString = textString & "..."
        End If
        ShortenedNamePDF = textString
    End Function

    ''' <summary>
    ''' Returns True when heat cH of the first final session has any drawn line. That session is
    ''' numbered after the preliminaries and semifinals, for example 3 + 1 + 1 = 5. With no finals
    ''' the result is False; with finals, _numLines and _draw must be passed.
    ''' </summary>
    Public Function vvFinalPopulated(ByVal cH As Integer, Optional ByVal _numLines As Integer(,) = Nothing, Optional ByVal _draw As String(,,) = Nothing) As Boolean
        Dim FinalSessionNum As Integer
        FinalSessionNum = Comp.NumSessions + Comp.NumSemiFinals + 1
        If Comp.NumFinals > 0 Then
            'Code Inserted 130419
            Dim Cntr As Integer
            For Cntr = 1 To _numLines(FinalSessionNum, cH)
                If _draw(FinalSessionNum, cH, Cntr) <> "" Then vvFinalPopulated = True : Exit For
            Next
        End If
    End Function

    ''' <summary>
    ''' Largest line count over all heats of session cS; 0 when the session has no heats.
    ''' </summary>
    Public Function MaxNumLines(ByVal cS As Integer) As Integer
        'Used in vvWS1 to find Form Width
        Dim Cntr As Integer
        MaxNumLines = 0

        For Cntr = 1 To Comp.NumHeats(cS)
            If MaxNumLines < Comp.NumLines(cS, Cntr) Then MaxNumLines = Comp.NumLines(cS, Cntr)
        Next Cntr
    End Function

    ''' <summary>
    ''' Last-resort error handler. It shows an abend dialog (with the exception text only in test
    ''' mode), writes a text log into spAppData and may upload it, then ends the process with exit
    ''' code 0. It never returns to the caller.
    ''' </summary>
    Public Sub HandleError3(ByVal getBaseException As String)
        Dim ftpCrachReport As Boolean = False
        Dim logFileHeader, logFileName, ftpFileName As String                                       '20190428
        Dim headerText, detailedText, captionText As String
        Dim dt As Date = Now
        ' Timestamp with every part zero-padded, so minute 7 gives "07" and millisecond 45 gives
        ' "045", which keeps names in time order when sorted.
        Dim dtFormated As String = dt.Year & "_" & PrefixInteger(dt.Month, 2, "0"c) & "_" & PrefixInteger(dt.Day, 2, "0"c) & "_" & PrefixInteger(dt.Hour, 2, "0"c) & "_" & PrefixInteger(dt.Minute, 2, "0"c) & "_" & PrefixInteger(dt.Second, 2, "0"c) & "_" & PrefixInteger(dt.Millisecond, 3, "0"c)
        ' The local log name uses spaces where the upload name uses underscores.
        logFileHeader = "Crach Report " & Replace(dtFormated, "_", " ") & ".txt"
        ftpFileName = "crach_report_" & dtFormated & ".txt"

        If tpAutoTest = False Then
            captionText = "An abend has occured"
            headerText = "Unfortunately SyveVel has abended and needs to close."
            detailedText = "Detailed Info = " & getBaseException
            MessageBox.Show(headerText, captionText, MessageBoxButtons.OK, MessageBoxIcon.Error)
            ftpCrachReport = False
        ElseIf tpAutoTest = True Then
            captionText = "An abend has occured"
            headerText = "SyveVel has abended and will be closed." & vbNewLine & vbNewLine
            detailedText = "Detailed Info = " & getBaseException
            MessageBox.Show(headerText & detailedText, captionText, MessageBoxButtons.OK, MessageBoxIcon.Error)
            ftpCrachReport = False
        End If

        Try
            ' The log overwrites any file with the same timestamp. A failure to write only shows a
            ' message.
            Using writer As IO.StreamWriter = New IO.StreamWriter(spAppData & "\" & logFileHeader, False)
                writer.WriteLine("Information regarding the Abend.......")
                writer.WriteLine(headerText)
                writer.WriteLine(detailedText)
            End Using
        Catch ex As Exception
            MsgBox("Crach Log File could not be saved")
        End Try

        Dim streamTemp As IO.Stream
        ' The upload reads the local log back and sends it with the same FTP settings as the other
        ' uploads. It runs only when ftpCrachReport is True.
        If ftpCrachReport = True Then
            Try
                Dim mByteFtp() As Byte
                Dim request As System.Net.FtpWebRequest = System.Net.WebRequest.Create("ftp://scoring-info.example/public_html/crachreports/" & ftpFileName)
                request.EnableSsl = GlobVar.FtpEnableSsl
                request.UsePassive = GlobVar.FtpUsePassive
                request.UseBinary = GlobVar.FtpUseBinary
                request.KeepAlive = GlobVar.FtpKeepAlive
                request.Credentials = New System.Net.NetworkCredential(GlobVar.FtpSite, spFtpPwdEncrypted)
                request.Method = System.Net.WebRequestMethods.Ftp.UploadFile
                mByteFtp = String2ByteArray(New IO.StreamReader(spAppData & "\" & logFileHeader).ReadToEnd())
                streamTemp = request.GetRequestStream
                streamTemp.Write(mByteFtp, 0, mByteFtp.Length)
                streamTemp.Close()
                streamTemp.Dispose()
            Catch ex As Exception
                MsgBox("Crach Report could not upload.")
                MsgBox(ex.Message)
            End Try

            Try
                streamTemp.Close()
            Catch ex As Exception
            End Try
            Try
                streamTemp.Dispose()
            Catch ex As Exception
            End Try
            Try
            Catch ex As Exception
            End Try

        End If
        ' Environment.Exit ends the process even when called from inside an event handler, so
        ' nothing after a call to this routine runs.
        Environment.Exit(0)
    End Sub

    Public Sub ForcedErrorInM4()
        '20160420 Emulates and error in code to test : "HandleError()"
        Dim A As Integer = 0
        Try
            ' With Integer operands, / is floating division, so 1 / 0 gives Infinity. Storing that
            ' in an Integer raises OverflowException, which the Catch passes to HandleError3,
            ' ending the process.
            Dim B As Integer = 1 / A                        'Division with Zero!
        Catch ex As Exception
            HandleError3(ex.GetBaseException.ToString())
        End Try
    End Sub

    ''' <summary>
    ''' Test mode only: appends the current logos' paths and their bytes as Base64 to "Logos In
    ''' Use.txt" in the print folder, writing the two-line heading first when the file is new. An
    ''' absent logo is written as its path followed by an empty line.
    ''' </summary>
    Public Sub DumpLogosToFile(ByVal docType As String)
        If tpAutoTest = False Then Exit Sub

        Dim hasLeftLogo As Boolean = False
        Dim hasRightLogo As Boolean = False

        ' Same presence test as WritePaperHeader5, so the dump covers the logos that pass the test
        ' used when drawing.
        If Not String.IsNullOrEmpty(Comp.UpperLeftLogo) AndAlso IO.File.Exists(LogoFullPathNameToDisplay(Comp.UpperLeftLogo)) Then
            hasLeftLogo = True
        End If

        If Not String.IsNullOrEmpty(Comp.UpperRightLogo) AndAlso IO.File.Exists(LogoFullPathNameToDisplay(Comp.UpperRightLogo)) Then
            hasRightLogo = True
        End If
        Dim encodedLeftLogoString As String = Nothing
        Dim encodedRightLogoString As String = Nothing
        If hasLeftLogo = True Then
            encodedLeftLogoString = Convert.ToBase64String(IO.File.ReadAllBytes(LogoFullPathNameToDisplay(Comp.UpperLeftLogo)))
        End If

        If hasRightLogo = True Then
            encodedRightLogoString = Convert.ToBase64String(IO.File.ReadAllBytes(LogoFullPathNameToDisplay(Comp.UpperRightLogo)))
        End If

        Dim fileName As String = spFullPrintFolderName & "Logos In Use.txt"
        Dim myLine1 = "This file containes the Name & Bitmap Dump of both Logos used by the currently open competition."
        Dim myLine2 = "All dumps are done when a PDF document was saved."

        If Not IO.File.Exists(fileName) Then
            Dim wr As IO.StreamWriter = IO.File.AppendText(fileName)
            wr.WriteLine(myLine1)
            wr.WriteLine(myLine2)
            wr.WriteLine()
            wr.WriteLine()
            wr.Close()
        End If

        ' Each entry ends with a line of asterisks and blank lines, so dumps from successive saves
        ' stay apart.
        Dim w As IO.StreamWriter = IO.File.AppendText(fileName)
        w.WriteLine("DOCUMENT TYPE: " & docType)
        w.WriteLine("LEFT LOGO, - Name and Bitmap dump:")
        w.WriteLine(LogoFullPathNameToDisplay(Comp.UpperLeftLogo))
        w.WriteLine(encodedLeftLogoString)
        w.WriteLine("RIGHT LOGO, - Name and Bitmap dump:")
        w.WriteLine(LogoFullPathNameToDisplay(Comp.UpperRightLogo))
        w.WriteLine(encodedRightLogoString)
        w.WriteLine("********************************************************************************************************************************************************************************************************")
        w.WriteLine()

        w.WriteLine()
        w.Close()
    End Sub

    ''' <summary>
    ''' Returns the y, in containerWithAlignedCtrl's client coordinates, that puts alignedCtrl level
    ''' with orgCtrl's top. orgCtrl's origin is converted to screen coordinates and then into the
    ''' container's. Only Y is returned; the caller places the control.
    ''' </summary>
    Public Function AlignControlY(orgCtrl As Control, alignedCtrl As Control, containerWithAlignedCtrl As Control) As Integer

        Dim tmpPoint As Point = alignedCtrl.Location
        Dim orgX As Integer = tmpPoint.X 'Horizontal position of the aligned Control will not be touched!!
        tmpPoint = containerWithAlignedCtrl.PointToClient(orgCtrl.PointToScreen(New Point(0, 0)))
        tmpPoint = New Point(orgX, tmpPoint.Y)
        Return tmpPoint.Y

    End Function

    Public Function SplitTextLine(reduceFont As Boolean, sourceLine As String, maxAvailableWidth As Integer, usedFont As PdfSharp.Drawing.XFont,
                                  ByRef newFont As PdfSharp.Drawing.XFont,
                                  ByRef outLine1 As String, Optional ByRef outLine2 As String = Nothing, Optional minAllowedFontSize As Integer = 0) As Boolean
        '20181009 A generalized Textcutter
        '*reduceFont..........Determines if Font Size will be reduxed to fit the max Line Length, minAllowedFontSize must be >0 if True.
        '*sourceLine..........From this line the function returns 2 output lines
        '*maxAvailableWidth...Max Line Length measured in Points (e.g. 165mm)
        '*usedFont............Used in Physical measurement of the outime Line Lengths = This Function will cut out text to much for the outline2.
        '*newFont.............Is the reduced font (if this option is used)
        '*outLine1............The part of sourceLine that fits within maxAvailableWidth
        '*outLine2............The remaining part of sourceLine
        '*minAllowedFontSize..If reduceFont= True then define the Minimum Font Size (0 and lower is not allowed)
        outLine1 = sourceLine
        outLine2 = ""                   '20200309

        If String.IsNullOrEmpty(sourceLine) Then
            outLine1 = ""
            newFont = usedFont
            Return False
        End If

        ' Works in two stages. If reduceFont is set, the font shrinks one point at a time until
        ' the text fits or the size reaches minAllowedFontSize; then characters are dropped from
        ' the end until the text fits, so the cut can fall inside a word. It returns True only
        ' when characters were dropped. With limit 100 and widths 130, 117 and 104 at sizes 10, 9
        ' and 8 with minimum 8, size 8 is kept and the text is then cut.
        Dim initialFontSize As Integer = usedFont.Size
        Dim gfx As PdfSharp.Drawing.XGraphics = PdfSharp.Drawing.XGraphics.FromPdfPage(New PdfSharp.Pdf.PdfDocument().AddPage())
        Dim _FontStartSize As Integer = initialFontSize
        Dim usedFontFamily = usedFont.FontFamily
        Dim usedFontStyle As PdfSharp.Drawing.XFontStyle = usedFont.Style
        While CInt(gfx.MeasureString(sourceLine, usedFont, PdfSharp.Drawing.XStringFormats.Default).Width) > maxAvailableWidth
            ' The size test runs before each step down, so the font never goes below
            ' minAllowedFontSize.
            If reduceFont = False OrElse _FontStartSize <= minAllowedFontSize Then Exit While                          'If NOT a FIXED Font Size
            _FontStartSize -= 1
            ' Family and style are kept; only the size changes.
            usedFont = New PdfSharp.Drawing.XFont(usedFontFamily.Name, _FontStartSize, usedFontStyle)
        End While

        Dim tmpOutTextLine1 As String = sourceLine
        Dim tmpOutTextLine1Cut As Boolean = False
        While CInt(gfx.MeasureString(tmpOutTextLine1, usedFont, PdfSharp.Drawing.XStringFormats.Default).Width) > maxAvailableWidth
            tmpOutTextLine1 = Left(tmpOutTextLine1, Len(tmpOutTextLine1) - 1)
            tmpOutTextLine1Cut = True
        End While

        newFont = usedFont

        outLine1 = tmpOutTextLine1
        ' outLine2 is the rest of sourceLine after the characters of outLine1, so outLine1 &
        ' outLine2 equals sourceLine.
        outLine2 = Mid(sourceLine, Len(outLine1) + 1)

        Return tmpOutTextLine1Cut
    End Function

    ''' <summary>
    ''' Test mode only: opens the log file in append mode and closes it at once, which creates the
    ''' file when it is absent.
    ''' </summary>
    Private Sub LogCodeFlow()

        If tpAutoTest = False Then Exit Sub

        Using sw As IO.StreamWriter = New IO.StreamWriter("D:\AutoTestTemp\LogCodeFlow.txt", True)
        End Using

    End Sub

    ''' <summary>
    ''' Test mode only: draws two 5-pixel lines from x 0 to x 1280, one at y = 768 - indentY and one
    ''' higher by the taskbar height.
    ''' </summary>
    Public Sub PaintLaptopBottomLine(indentY As Integer, e As System.Windows.Forms.PaintEventArgs)
        If tpAutoTest = False Then Exit Sub

        ' Height of the area reserved at the bottom of the screen: the screen bottom less the
        ' working-area bottom, for example 1080 - 1040 = 40.
        Dim taskBarHeight As Integer = Screen.PrimaryScreen.Bounds.Bottom - Screen.PrimaryScreen.WorkingArea.Bottom
        Dim myPen As Pen = New Pen(Brushes.Black)
        myPen.Width = 5
        e.Graphics.DrawLine(myPen, 0, 768 - indentY - taskBarHeight, 1280, 768 - indentY - taskBarHeight)
        e.Graphics.DrawLine(myPen, 0, 768 - indentY, 1280, 768 - indentY)
    End Sub

    'The Following 2 subs added in order to duplicate a section of original code to fix a Visual Studio distortion bug...see sub ConfigurePopupWindow2
    Public Sub ConfigurePopupWindow(ByRef frm As System.Windows.Forms.Form, Optional _width As Integer = 0, Optional _height As Integer = 0)
        ' Turns frm into a fixed-size popup: normal state, no minimise or maximise box,
        ' scrollable, with a Wheat background. Width and height, when given, are percentages of
        ' M11.F0's size, so 50 with a width of 1200 gives 600. The form is then centred using only
        ' M11.F0's size, not its position.
        frm.WindowState = FormWindowState.Normal
        frm.MinimizeBox = False
        frm.MaximizeBox = False
        frm.AutoScroll = True
        frm.BackColor = Color.Wheat
        If _width > 0 Then frm.Width = M11.F0.Width * (_width / 100)
        If _height > 0 Then frm.Height = M11.F0.Height * (_height / 100)
        frm.Location = New Point((M11.F0.Width - frm.Width) / 2, (M11.F0.Height - frm.Height) / 2)

    End Sub

    ''' <summary>
    ''' Same setup as ConfigurePopupWindow but without positioning. ConfigurePopupWindow2 does only
    ''' the centring, so a caller can run other code between the two.
    ''' </summary>
    Public Sub ConfigurePopupWindow1(ByRef frm As System.Windows.Forms.Form, Optional _width As Integer = 0, Optional _height As Integer = 0)
        frm.WindowState = FormWindowState.Normal
        frm.MinimizeBox = False
        frm.MaximizeBox = False
        frm.AutoScroll = True
        frm.BackColor = Color.Wheat
        If _width > 0 Then frm.Width = M11.F0.Width * (_width / 100)
        If _height > 0 Then frm.Height = M11.F0.Height * (_height / 100)
    End Sub

    ''' <summary>
    ''' Centres frm using M11.F0's width and height; for example, widths 1200 and 600 give x = 300.
    ''' </summary>
    Public Sub ConfigurePopupWindow2(ByRef frm As System.Windows.Forms.Form)
        frm.Location = New Point((M11.F0.Width - frm.Width) / 2, (M11.F0.Height - frm.Height) / 2)
    End Sub

    ''' <summary>
    ''' Saves pdfDoc as printName.pdf in the print folder, creating the folder if absent, and
    ''' records the full path in spFullPrintName. It then runs the test-mode logo dump and, unless
    ''' suppressed, tells the user where the file is. Any exception, such as a file held open
    ''' elsewhere, shows the error and then a help text instead.
    ''' </summary>
    Public Sub SavePdfDocument(pdfDoc As PdfSharp.Pdf.PdfDocument, printName As String, Optional suppressMessage As Boolean = False)
        Try
            System.IO.Directory.CreateDirectory(spFullPrintFolderName)
            ' spFullPrintName is set before saving, so it holds the attempted path even when Save
            ' fails.
            spFullPrintName = spFullPrintFolderName & printName & ".pdf"
            pdfDoc.Save(spFullPrintName)
            DumpLogosToFile(printName)    '20170913

            If suppressMessage = False Then
                Dim captionText As String = "PDF Document has been Created"
                Dim headerText As String = "The " & printName & " has been Saved to the following folder and file name:" & vbNewLine & vbNewLine
                Dim folderText As String = "Folder (path) = " & spFullPrintFolderName & vbNewLine
                Dim fileNameText As String = "File name = " & printName & ".pdf" & vbNewLine & vbNewLine
                Dim PrintNavigationText_1 As String = "From the Main Menu you may Select:" & vbNewLine
                Dim PrintNavigationText_2 As String = "File -> Show Printed Documents -> This Competition Only" & vbNewLine
                Dim PrintNavigationText_3 As String = "to view this document."
                gpMsgBox(headerText & folderText & fileNameText & PrintNavigationText_1 & PrintNavigationText_2 & PrintNavigationText_3, captionText, gpMsgBoxButtons.OK, gpMsgBoxIcon.Information)
            End If
        Catch ex As Exception
            Dim msgText As String = ex.Message
            Dim msgCap As String = "Could not Create PDF Document"
            gpMsgBox(msgText, msgCap, gpMsgBoxButtons.OK, gpMsgBoxIcon.Error)

            'Show Hints to the User
            Dim msgHeader As String = "SyveVel Help Info"
            Dim msgText1 As String = "The most common reason that creating a document fails is when a similar document is open in another program, typically a PDF viewer." & vbNewLine & vbNewLine
            Dim msgText2 As String = "To prevent this from happening you could try the following and then attempt to create the document:" & vbNewLine
            Dim msgText3 As String = "1) Close the program that any similar PDF documents are opened in." & vbNewLine
            Dim msgText4 As String = "2) Close all other programs on your computer." & vbNewLine
            Dim msgText5 As String = "3) Restart your computer." & vbNewLine & vbNewLine
            Dim msgText6 As String = "If this does not solve the problem then consider to ask for assistance at support@scoring-info.example"
            gpMsgBox(msgText1 + msgText2 + msgText3 + msgText4 + msgText5 + msgText6, msgHeader, gpMsgBoxButtons.OK, gpMsgBoxIcon.Information)
        End Try
    End Sub

#Region "NEW MODULES...BEGGINING"

    ''' <summary>
    ''' Shows frm_gpMsgBox modally and returns its DialogResult. An empty message ends the process
    ''' in test mode and is shown as "" otherwise. An empty caption gets the default caption, and a
    ''' default button of 0 becomes 1.
    ''' </summary>
    Public Function gpMsgBox(ByVal gpMessage As String, Optional gpCaption As String = "SyveVel Information", Optional gpButtons As gpMsgBoxButtons = gpMsgBoxButtons.OK,
                       Optional gpMsgType As gpMsgBoxIcon = gpMsgBoxIcon.Information,
                       Optional gpDefaultButton As Integer = 1) As DialogResult
        If String.IsNullOrEmpty(gpMessage) Then
            If tpAutoTest = True Then
                MessageBox.Show("Message is missing!", "Message is missing!", MessageBoxButtons.OK, MessageBoxIcon.Error)
                End
            End If
            gpMessage = ""
        End If
        If String.IsNullOrEmpty(gpCaption) Then gpCaption = "SyveVel Information"
        If gpDefaultButton = 0 Then gpDefaultButton = 1
        Dim msgBoxForm As New frm_gpMsgBox(gpMessage, gpCaption, gpButtons, gpMsgType, gpDefaultButton)
        ' ShowDialog returns once the box closes; the form is disposed after the result is taken.
        gpMsgBox = msgBoxForm.ShowDialog
        msgBoxForm.Dispose()
    End Function

    ''' <summary>
    ''' Shows the crash dialog with errorID, then closes Frm(1, n) for n = 14 down to 11 and 6 down
    ''' to 1, and then F0. Each close is guarded, so a missing or already closed form is ignored.
    ''' The routine then returns to its caller; it does not end the process itself.
    ''' </summary>
    Public Sub InternalError(errorID As Long)
        '20200429 New
        Dim crashDialogue = New frm_CrashDialogue("SyveVel Internal Error with errorID = " & errorID)
        crashDialogue.ShowDialog()
        crashDialogue.Dispose()

        'Close any open forms 
        Try : Frm(1, 14).Close() : Catch ex As Exception : End Try
        Try : Frm(1, 13).Close() : Catch ex As Exception : End Try
        Try : Frm(1, 12).Close() : Catch ex As Exception : End Try
        Try : Frm(1, 11).Close() : Catch ex As Exception : End Try
        Try : Frm(1, 6).Close() : Catch ex As Exception : End Try
        Try : Frm(1, 5).Close() : Catch ex As Exception : End Try
        Try : Frm(1, 4).Close() : Catch ex As Exception : End Try
        Try : Frm(1, 3).Close() : Catch ex As Exception : End Try
        Try : Frm(1, 2).Close() : Catch ex As Exception : End Try
        Try : Frm(1, 1).Close() : Catch ex As Exception : End Try
        Try : F0.Close() : Catch ex As Exception : End Try
        Exit Sub

    End Sub

    ''' <summary>
    ''' Opens a document or a link (http, mailto) with the desktop's handler, as Process.Start does on
    ''' Windows. Mono's Process.Start starts programs only (its xdg-open fallback returns early), so an
    ''' existing file or a link it refuses goes to explorer.exe, which on Linux is the stand-in
    ''' stubs/explorer.exe on the start command's PATH. A missing file still throws.
    ''' </summary>
    Public Sub ShellOpen(ByVal target As String)
        ' The When filter is tested before the Catch is entered. A Win32Exception for a relative
        ' target or an existing file is retried through explorer.exe with the target in quotes.
        ' Other exceptions, and a rooted path that does not exist, propagate unchanged.
        Try
            Process.Start(target)
        Catch ex As System.ComponentModel.Win32Exception When File.Exists(target) OrElse Not Path.IsPathRooted(target)
            Process.Start("explorer.exe", """" & target & """")
        End Try
    End Sub

    ''' <summary>
    ''' Shows frm_gpInputBox modally and returns the text the form left in its AccessibleName. A
    ''' missing message, caption or confirmative response ends the process in test mode. Otherwise
    ''' fixed placeholders are used, so the form always receives non-empty values.
    ''' </summary>
    Public Function gpInputBox(ByVal gpMessage As String, ByVal gpCaption As String, ByVal gpConfirmativeResponce As String) As String
        If String.IsNullOrEmpty(gpMessage) Then
            If tpAutoTest = True Then
                MessageBox.Show("Message is missing!", "Message is missing!", MessageBoxButtons.OK, MessageBoxIcon.Error)
                End
            End If
            gpMessage = "Message is missing....."
        End If

        If String.IsNullOrEmpty(gpCaption) Then
            If tpAutoTest = True Then
                MessageBox.Show("Caption is missing!", "Caption is missing!", MessageBoxButtons.OK, MessageBoxIcon.Error)
                End
            End If
            gpCaption = "Caption is missing"
        End If

        If String.IsNullOrEmpty(gpConfirmativeResponce) Then
            If tpAutoTest = True Then
                MessageBox.Show("ConfirmativeResponce is missing!", "ConfirmativeResponce is missing!", MessageBoxButtons.OK, MessageBoxIcon.Error)
                End
            End If
            gpConfirmativeResponce = "qwerty"
        End If

        Dim result As String = Nothing
        Dim inputBoxForm = New frm_gpInputBox(gpMessage, gpCaption, gpConfirmativeResponce)
        inputBoxForm.ShowDialog()
        ' The result is read after ShowDialog but before Dispose, while the form object is still
        ' usable.
        result = inputBoxForm.AccessibleName
        inputBoxForm.Dispose()
        Return result
    End Function

    ''' <summary>
    ''' Gives the button a flat look with a black border and a light-grey background.
    ''' </summary>
    Public Sub ApplyButtonStyle(ByRef theButton As Button)
        theButton.FlatStyle = FlatStyle.Flat
        theButton.FlatAppearance.BorderColor = Color.Black
        theButton.BackColor = Color.LightGray
    End Sub

    ''' <summary>
    ''' Applies the shared heading font and puts the label at the fixed position (20, 20).
    ''' </summary>
    Public Sub ConfigureMainFormHeading(ByRef theHeading As Label)
        theHeading.Font = spMainWindowHeadingFont
        theHeading.Location = New Point(20, 20)

    End Sub

    ''' <summary>
    ''' Same value as the control's Bottom property: its top plus its height.
    ''' </summary>
    Public Function ControlBottom(ctrl As Control) As Integer
        Return ctrl.Location.Y + ctrl.Height
    End Function

    ''' <summary>
    ''' ContentsResized handler that fits a RichTextBox's height to its content. The height is at
    ''' least one font line and at most the box's current height less 10 and less its Top; the
    ''' border difference plus 1 is then added back. With content 100, font 15, height 80, top 20
    ''' and border 4: Min(100, 50) = 50, then 50 + 5 = 55.
    ''' </summary>
    Public Sub RtboxContentsHeightResized(ByVal sender As Object, ByVal e As ContentsResizedEventArgs)
        ' Set the height of the RTB to the top above the caret
        ' and add the height of one line (plus a little buffer?):
        Dim rtb As RichTextBox = CType(sender, RichTextBox)
        Dim width As Integer = e.NewRectangle.Width
        Dim height As Integer = e.NewRectangle.Height

        ' Make sure the RTB is at least 1 line high:
        ' and no more than 10 lines high:
        height = Math.Max(height, rtb.Font.Height)
        height = Math.Min(height, rtb.Height - 10 - rtb.Top)
        height += (rtb.Height - rtb.ClientSize.Height + 1)
        rtb.Height = height
    End Sub

#End Region
End Module
