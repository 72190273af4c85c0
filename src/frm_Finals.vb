Imports System.IO

Public Class frm_Finals

    ''' <summary>
    ''' Slot number of this form, taken from sp_ActiveFormNum at load; Shown uses it to clear
    ''' sp_FormIsLoading and FormClosed passes it to SetThisFormToNothing.
    ''' </summary>
    Private formNum As Integer
    ''' <summary>
    ''' True when form 5 has not been saved yet; Shown then builds the default layout instead of
    ''' rebuilding the stored one.
    ''' </summary>
    Private FirstTimeLoad As Boolean
    Private ThisFormIsLoading As Boolean = True
    ''' <summary>
    ''' Working lower-finals flag; CurrentConfigVerified branches on it, and it is copied to the
    ''' shared LowerFinals only once a layout has been accepted.
    ''' </summary>
    Private wrkLowerFinals As Boolean
    ''' <summary>
    ''' Working heat counts and per-heat line counts for the semi-finals (SF) and finals (F); the
    ''' arrays are 1-based, so slot 0 is unused and slot N holds heat N.
    ''' </summary>
    Private wrkNumHeatsSF As Integer
    Private wrkNumHeatsF As Integer
    Private wrkNumLinesSF() As Integer
    Private wrkNumLinesF() As Integer
    ''' <summary>
    ''' While True, hdlr_cbox_SelectedIndexChanged returns at once, so code can set combo Text
    ''' without each change being treated as a user edit; every block that sets it clears it again
    ''' before leaving.
    ''' </summary>
    Private DisableLineUpdates As Boolean = False
    ''' <summary>
    ''' Lines per heat if all participants were dealt round-robin into NumHeats(1) heats; filled in
    ''' Shown and used by the finals-only and lower-finals layouts.
    ''' </summary>
    Private NumLinesSession() As Integer
    Private TotNumLinesSF As Integer
    Private TotNumLinesF As Integer
    Private pnl_DefaultRadioButtons As Panel
    Private rbtn_Default As RadioButton
    Private rbtn_LowerFinals As RadioButton
    Private rbtn_Custom As RadioButton
    Private btn_UseDefaultConfig As Button
    Private btn_UseLowerFinalsConfig As Button
    Private btn_AddFinal As Button
    Private btn_DelFinal As Button
    Private btn_AddSF As Button
    Private btn_DelSF As Button
    Private btn_OK As Button
    Private btn_Cancel As Button
    ''' <summary>
    ''' Parallel 1-based control arrays: row N of the semi-final or final column is label N, combo N
    ''' and the trailing "lines" label N. AddOne* and DelOne* keep the three arrays the same length.
    ''' </summary>
    Private lbl_SF() As Label
    Private lbl_SF2() As Label
    Private lbl_Final() As Label
    Private lbl_Final2() As Label
    Private cbox_SF() As ComboBox
    Private cbox_Final() As ComboBox
    ''' <summary>
    ''' One font object shared by every dynamically created label and combo box.
    ''' </summary>
    Private cboxFont As Font = New Font("Microsoft Sans Serif", 16, FontStyle.Bold Or FontStyle.Italic)

    ''' <summary>
    ''' Message pieces (LineC as caption, Line1..Line9 as body) filled by CurrentConfigVerified and
    ''' by the add/remove handlers before they call gpMsgBox.
    ''' </summary>
    Private LineC As String
    Private Line1 As String
    Private Line2 As String
    Private Line3 As String
    Private Line4 As String
    Private Line5 As String
    Private Line6 As String
    Private Line7 As String
    Private Line8 As String
    Private Line9 As String
    ''' <summary>
    ''' FinalLetter(1) to FinalLetter(26) hold "A" to "Z", filled in Shown; slot 0 is unused, and
    ''' rows above 26 get ".." where labels are built.
    ''' </summary>
    Private FinalLetter(26) As String

    ''' <summary>
    ''' One of "Default", "LowerFinals" or "Custom"; set by UpdateHeaderRadioButtens and the custom
    ''' radio handler and written into the test snapshot.
    ''' </summary>
    Private SelectedConfiguration As String
    Private LastUsedConfiguration As String
    Private ComboBoxExecuteCode As Boolean = False
    ''' <summary>
    ''' Set by the radio MouseDown handlers so the matching CheckedChanged handler acts only after a
    ''' real mouse click; ShowInitMsg makes the intro message appear once for that click.
    ''' </summary>
    Private CustomSetByUserAction As Boolean
    Private ShowInitMsg As Boolean = False
    Private rbtn_DefaultWasClicked As Boolean
    Private rbtn_LowerFinalsWasClicked As Boolean

    Private nl As String = vbNewLine
    Private nl2 As String = vbNewLine & vbNewLine

    ''' <summary>
    ''' Timers that animate the data panel; their Tick handlers are attached in Shown and the timers
    ''' are passed to MovePanel.RePositionDataPanel.
    ''' </summary>
    Private tmr_MoveDataPanelUp As New Timer
    Private tmr_MoveDataPanelDown As New Timer

    ''' <summary>
    ''' Sets header fonts and panels and records the form slot; drawing of the MDI client stays
    ''' suspended until Shown has finished building the controls.
    ''' </summary>
    Private Sub frm_Finals_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' WM_SETREDRAW with 0 stops the MDI client repainting; Shown sends it again with a nonzero
        ' value once the layout is done, so the half-built form is not drawn.
        Call SendMessage(MyMdiClient.Handle, WM_SETREDRAW, 0, 0)

        Me.lbl_CompName.Font = New Font(spScreenFontName, spFormHeaderFontSizeLine1, FontStyle.Bold Or FontStyle.Italic)
        Me.lbl_CompPlaceDate.Font = New Font(spScreenFontName, spFormHeaderFontSizeLine2, FontStyle.Bold Or FontStyle.Italic)
        Call InitializeMainFormsMainPanels(Me, Me.pnl_FormHeader, Me.pnl_FormCtrl, Me.pnl_FormData)
        Me.KeyPreview = True

        formNum = sp_ActiveFormNum
        ' FormIsSaved(5) is this form's saved flag; it is set True by every handler that
        ' completes, so later visits take the rebuild path.
        FirstTimeLoad = Not FormIsSaved(5)
        Me.Text = Nothing

    End Sub

    ''' <summary>
    ''' Builds the whole screen in a fixed order: timers, session line table, letter table, control
    ''' buttons, then the data rows (default or stored), then window state and redraw. The control
    ''' buttons must exist before the default path runs, because that path is started by
    ''' btn_UseDefaultConfig.PerformClick.
    ''' </summary>
    Private Sub frm_Finals_Shown(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Shown

        ' This form is only meaningful when the competition has at least one final; in auto-test
        ' the condition is reported.
        If tpAutoTest AndAlso NumFinals < 1 Then
            MsgBox("Internal Error in frm_Finals! We should not be here!!!!")
        End If

        Call ApplyButtonStyle(btn_CtrlHigh)
        Call ApplyButtonStyle(btn_CtrlLow)
        Me.btn_CtrlHigh.Font = GlobConst.CtrlButtonFont
        Me.btn_CtrlLow.Font = GlobConst.CtrlButtonFont

        ' Tick handlers are attached here so both timers are wired before any panel move can
        ' start.
        AddHandler tmr_MoveDataPanelUp.Tick, AddressOf handler_MoveDataPanelUp_Tick
        AddHandler tmr_MoveDataPanelDown.Tick, AddressOf handler_MoveDataPanelDown_Tick

        ' Rows can overflow the panel, so it scrolls; the 20 px margin leaves space below the
        ' lowest row.
        Me.pnl_FormData.AutoScroll = True
        Me.pnl_FormData.AutoScrollMargin = New Size(0, 20)

        'setter opp tmp array for lagring av info om antall linjer per session per heat
        'setter opp tmp array FinalLetter()
        ReDim NumLinesSession(NumHeats(1))
        ' Deals participants round-robin over the first session's heats: s counts 1..NumHeats(1)
        ' and wraps to 0. Example: 10 participants and 4 heats give NumLinesSession = 3, 3, 2, 2,
        ' so earlier heats hold the extra lines and the sum equals TotNumTPIs.
        Dim s As Integer = 0
        Dim t As Integer = 0
        Dim TotTP As Integer = TotNumTPIs()
        Dim Z As Integer
        For Z = 1 To TotTP
            s = s + 1
            NumLinesSession(s) = NumLinesSession(s) + 1
            If s = NumHeats(1) Then s = 0
        Next
        ' Character code 65 is "A", so after the loop FinalLetter(1) = "A", FinalLetter(2) = "B"
        ' and so on to FinalLetter(26) = "Z".
        t = 65                          'start with A-Final
        For Z = 1 To 26
            FinalLetter(Z) = Chr(t)
            t = t + 1
        Next

        ' The buttons are created and placed before the data rows, because the default path below
        ' clicks btn_UseDefaultConfig and PositionDataControls reads the panel sizes set up here.
        Call CreateCtrlControls()
        Call PositionCtrlControls()

        ' First visit: PerformClick runs hdlr_btn_Default_Click, which builds rows, validates,
        ' stores the layout, marks form 5 saved and writes the competition file. Later visits
        ' rebuild rows from the stored NumHeats/NumLines without saving.
        If FirstTimeLoad Then
            Call btn_UseDefaultConfig.PerformClick()
        Else
            Call UseExistingConfiguration2()
        End If

        ' The two forced-failure buttons are shown only in auto-test runs.
        If tpAutoTest Then btn_ForceInternalError.Visible = True Else btn_ForceInternalError.Visible = False
        If tpAutoTest Then btn_ForceException.Visible = True Else btn_ForceException.Visible = False

        ' Hidden here after the rows are built; the validation text is shown in tbox_Info1..3
        ' instead.
        tbox_InvalidConfigurationMsg.Visible = False

        ' Panels are initialised again now that the rows exist; switching to Minimized and then
        ' Maximized makes the form lay itself out again at maximized size.
        Call InitializeMainFormsMainPanels(Me, Me.pnl_FormHeader, Me.pnl_FormCtrl, Me.pnl_FormData)
        Me.ControlBox = False
        Me.WindowState = FormWindowState.Minimized
        Me.WindowState = FormWindowState.Maximized

        ' DumpControlCoordinates writes nothing while sp_FormIsLoading(5) is True, so clearing the
        ' flag here lets the dump at the end of Shown record the final positions.
        sp_FormIsLoading(formNum) = False
        ThisFormIsLoading = False
        ' A nonzero WM_SETREDRAW value turns drawing back on; the refresh calls then repaint
        ' everything that changed while drawing was off.
        Call SendMessage(MyMdiClient.Handle, WM_SETREDRAW, -1, 0)
        MyMdiClient.Refresh()
        Me.pnl_FormData.Refresh()
        Me.Refresh()

        pnl_FormData.Focus()


        Call DumpControlCoordinates()


    End Sub

    ''' <summary>
    ''' Marks form 5 as active and refreshes the main menu each time the form comes to the front.
    ''' </summary>
    Private Sub frm_Finals_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated

        sp_ActiveFormNum = 5
        F0.UpdateMainMenuItems9()

        If tpAutoTest Then spDumpWhenBroughtToFront = False
        spSuppressRebuildOfPanels = False

        ' In auto-test, overwrites (append = False) a fixed marker file with "05", the number of
        ' this form.
        If tpAutoTest Then
            Using SW As New StreamWriter("D:\AutoTestTemp\ThisFormHasOpened.txt", False)
                SW.WriteLine("05")
            End Using
        End If

    End Sub

    ''' <summary>
    ''' Creates the buttons of the control panel. The lower-finals and add/remove semi-final buttons
    ''' exist only when NumSemiFinals = 1, so those fields stay Nothing otherwise, and code that
    ''' touches them is reached only in the semi-final case.
    ''' </summary>
    Private Sub CreateCtrlControls()


        Dim AT02 As Font

        If NumSemiFinals = 0 Then
            Me.lbl_Heading.Text = "The Finals"
        Else
            ' A doubled ampersand shows as one literal "&" in label text instead of marking a
            ' mnemonic key.
            Me.lbl_Heading.Text = "Semi-Finals && Finals"
        End If
        Me.lbl_Heading.AutoSize = True
        Call ConfigureMainFormHeading(Me.lbl_Heading)


        ' One shared bold italic font for all control buttons.
        AT02 = New Font("Arial", 12, FontStyle.Bold Or FontStyle.Italic)

        Me.btn_UseDefaultConfig = New Button
        Me.btn_UseDefaultConfig.Font = AT02
        Call ApplyButtonStyle(btn_UseDefaultConfig)
        Me.btn_UseDefaultConfig.Text = "Use Default Configuration"
        AddHandler btn_UseDefaultConfig.Click, AddressOf hdlr_btn_Default_Click
        Me.pnl_FormCtrl.Controls.Add(Me.btn_UseDefaultConfig)

        If NumSemiFinals = 1 Then
            Me.btn_UseLowerFinalsConfig = New Button
            Call ApplyButtonStyle(btn_UseLowerFinalsConfig)
            Me.btn_UseLowerFinalsConfig.Font = AT02
            Me.btn_UseLowerFinalsConfig.Text = "Use Lower Finals Configuration"
            AddHandler btn_UseLowerFinalsConfig.Click, AddressOf hdlr_btn_LowerFinals_Click
            Me.pnl_FormCtrl.Controls.Add(Me.btn_UseLowerFinalsConfig)
        End If


        If NumSemiFinals = 1 Then

            Me.btn_AddSF = New Button
            Call ApplyButtonStyle(Me.btn_AddSF)
            Me.btn_AddSF.Font = AT02
            Me.btn_AddSF.Text = "Add an additional Semi Final"
            AddHandler btn_AddSF.Click, AddressOf hdlr_btn_AddSF_Click
            Me.pnl_FormCtrl.Controls.Add(Me.btn_AddSF)

            Me.btn_DelSF = New Button
            Call ApplyButtonStyle(Me.btn_DelSF)
            Me.btn_DelSF.Font = AT02
            Me.btn_DelSF.Text = "Remove the last Semi Final"
            AddHandler btn_DelSF.Click, AddressOf hdlr_btn_DelSF_Click
            Me.pnl_FormCtrl.Controls.Add(Me.btn_DelSF)
        End If

        Me.btn_AddFinal = New Button
        Call ApplyButtonStyle(Me.btn_AddFinal)
        Me.btn_AddFinal.Font = AT02
        Me.btn_AddFinal.Text = "Add an additional Final"
        AddHandler btn_AddFinal.Click, AddressOf hdlr_btn_AddFinal_Click
        Me.pnl_FormCtrl.Controls.Add(Me.btn_AddFinal)

        Me.btn_DelFinal = New Button
        Call ApplyButtonStyle(Me.btn_DelFinal)
        Me.btn_DelFinal.Font = AT02
        Me.btn_DelFinal.Text = "Remove the last Final"
        AddHandler btn_DelFinal.Click, AddressOf hdlr_btn_DelFinal_Click
        Me.pnl_FormCtrl.Controls.Add(Me.btn_DelFinal)

    End Sub

    ''' <summary>
    ''' Lays the control buttons out in one row of equal columns across pnl_FormCtrl: three columns,
    ''' or six when there are semi-finals.
    ''' </summary>
    Private Sub PositionCtrlControls()

        Dim NumKolUsed As Integer
        Dim HGap, KolW, RowH As Integer
        Dim X1, Y1 As Integer

        Me.lbl_Heading.Location = New Point(20, 20)

        NumKolUsed = 3
        If NumSemiFinals = 1 Then
            NumKolUsed = NumKolUsed + 3
        End If
        ' Each column leaves 4% of the panel width as a gap, and the rest is split evenly. Example
        ' with a 1000 px panel and 6 columns: HGap = 40, KolW = 1000 × ((100 − 24) / 6) / 100 ≈
        ' 127, the first button starts at x = 20 and each next one is 167 px to the right. With 3
        ' columns, KolW ≈ 293.
        Dim DistanceBetweenColumnsInPercent As Integer = 4
        HGap = CInt(pnl_FormCtrl.ClientRectangle.Width * (DistanceBetweenColumnsInPercent / 100))
        KolW = CInt(pnl_FormCtrl.ClientRectangle.Width * ((100 - NumKolUsed * DistanceBetweenColumnsInPercent) / NumKolUsed) / 100)
        RowH = 60
        X1 = CInt(HGap / 2)
        ' The button row starts 20 px below the heading label.
        Y1 = lbl_Heading.Location.Y + lbl_Heading.Height + 20

        Me.btn_UseDefaultConfig.Size = New Size(KolW, RowH)
        Me.btn_UseDefaultConfig.Location = New Point(X1, Y1)
        X1 = btn_UseDefaultConfig.Location.X + KolW + HGap


        If NumSemiFinals = 1 Then
            Me.btn_UseLowerFinalsConfig.Size = New Size(KolW, RowH)
            Me.btn_UseLowerFinalsConfig.Location = New Point(X1, Y1)
            X1 = btn_UseLowerFinalsConfig.Location.X + KolW + HGap

            ' A last session with a single heat cannot be split into the two semi-finals this
            ' layout needs, so the button is greyed out.
            If NumHeats(LastSession) = 1 Then
                btn_UseLowerFinalsConfig.Enabled = False
            End If
        End If


        If NumSemiFinals = 1 Then
            Me.btn_AddSF.Size = New Size(KolW, RowH)
            Me.btn_AddSF.Location = New Point(X1, Y1)
            Me.btn_DelSF.Size = New Size(KolW, RowH)
            Me.btn_DelSF.Location = New Point(Me.btn_AddSF.Location.X + KolW + HGap, Y1)
            X1 = Me.btn_DelSF.Location.X + KolW + HGap
        End If

        Me.btn_AddFinal.Size = New Size(KolW, RowH)
        Me.btn_AddFinal.Location = New Point(X1, Y1)
        Me.btn_DelFinal.Size = New Size(KolW, RowH)
        Me.btn_DelFinal.Location = New Point(Me.btn_AddFinal.Location.X + KolW + HGap, Y1)
    End Sub

    ''' <summary>
    ''' Places the three info boxes, the right-hand Lower Finals boxes and every visible row of
    ''' semi-final and final controls. The semi-finals take the first column, the finals the next
    ''' one, and more than six finals spill into a second finals column. Row 1 of each array must
    ''' exist, because all widths are measured from row 1.
    ''' </summary>
    Private Sub PositionDataControls()

        Dim HGap, VGap As Integer
        Dim DataW, LabelW As Integer


        HGap = 10                                             'Horisontal Margin
        VGap = 10                                             'Vertikal Margin
        LabelW = 120
        DataW = pnl_FormData.ClientRectangle.Width() - HGap - HGap
        ' With semi-finals, the info boxes are narrowed by LabelW + HGap to leave room for the
        ' Lower Finals boxes at the right edge.
        If hasSemiFinal() Then
            DataW = DataW - LabelW - HGap
        End If
        Me.tbox_Info1.Width = DataW
        Me.tbox_Info1.Location = New Point(HGap, VGap)
        Me.tbox_Info1.Font = New Font("Arial", 14, FontStyle.Bold Or FontStyle.Italic)
        Me.tbox_Info1.TextAlign = HorizontalAlignment.Center
        Me.tbox_Info1.BackColor = Color.FromArgb(230, 230, 230)
        Me.tbox_Info1.ReadOnly = True
        Me.tbox_Info1.TabStop = False

        Me.tbox_Info2.Width = DataW
        Me.tbox_Info2.Location = New Point(HGap, tbox_Info1.Location.Y + tbox_Info1.Height + VGap)
        Me.tbox_Info2.Font = New Font("Arial", 12, FontStyle.Regular)
        Me.tbox_Info2.TextAlign = HorizontalAlignment.Center
        Me.tbox_Info2.BackColor = Color.FromArgb(230, 230, 230)
        Me.tbox_Info2.ReadOnly = True
        Me.tbox_Info2.TabStop = False

        Me.tbox_Info3.Width = DataW
        Me.tbox_Info3.Location = New Point(HGap, tbox_Info2.Location.Y + tbox_Info2.Height + VGap)
        Me.tbox_Info3.Font = New Font("Arial", 12, FontStyle.Bold Or FontStyle.Italic)
        Me.tbox_Info3.TextAlign = HorizontalAlignment.Center
        Me.tbox_Info3.BackColor = Color.FromArgb(230, 230, 230)
        Me.tbox_Info3.ReadOnly = True
        Me.tbox_Info3.TabStop = False

        ' tbox_Info11..13 stack into a three-line block reading "Lower Finals / IS or is NOT /
        ' Selected"; ResetLowerFinalInfo sets the middle text and the visibility.
        Me.tbox_Info11.Width = LabelW
        Me.tbox_Info11.Location = New Point(pnl_FormData.ClientRectangle.Width() - HGap - LabelW, VGap)
        Me.tbox_Info11.Font = New Font("Arial", 12, FontStyle.Bold Or FontStyle.Italic)
        Me.tbox_Info11.TextAlign = HorizontalAlignment.Center
        Me.tbox_Info11.Text = "Lower Finals"
        Me.tbox_Info11.BackColor = Color.FromArgb(230, 230, 230)
        Me.tbox_Info11.ReadOnly = True
        Me.tbox_Info11.TabStop = False
        Me.tbox_Info11.Visible = False

        Me.tbox_Info12.Width = LabelW
        Me.tbox_Info12.Location = New Point(pnl_FormData.ClientRectangle.Width() - HGap - LabelW, tbox_Info11.Location.Y + tbox_Info11.Height)
        Me.tbox_Info12.Font = New Font("Arial", 12, FontStyle.Bold Or FontStyle.Italic)
        Me.tbox_Info12.TextAlign = HorizontalAlignment.Center
        Me.tbox_Info12.Text = Nothing                           ' will be replaced by ResetLowerFinalInfo()
        Me.tbox_Info12.BackColor = Color.FromArgb(230, 230, 230)
        Me.tbox_Info12.ReadOnly = True
        Me.tbox_Info12.TabStop = False
        Me.tbox_Info12.Visible = False

        Me.tbox_Info13.Width = LabelW
        Me.tbox_Info13.Location = New Point(pnl_FormData.ClientRectangle.Width() - HGap - LabelW, tbox_Info12.Location.Y + tbox_Info12.Height)
        Me.tbox_Info13.Font = New Font("Arial", 12, FontStyle.Bold Or FontStyle.Italic)
        Me.tbox_Info13.TextAlign = HorizontalAlignment.Center
        Me.tbox_Info13.Text = "Selected"
        Me.tbox_Info13.BackColor = Color.FromArgb(230, 230, 230)
        Me.tbox_Info13.ReadOnly = True
        Me.tbox_Info13.TabStop = False
        Me.tbox_Info13.Visible = False

        Dim Y1 As Integer
        Dim RowDistance As Integer = 40
        Dim YMAX As Integer = 0
        Dim SFLineHMargin As Integer = 10                       'space between label and combobox
        Dim SFFinalWMargin As Integer = 10                      'space between combobox and second label

        Dim BiggestWidthSf As Integer = 0
        Dim BiggestWidthSf2 As Integer = 0
        Dim BiggestWidthFinal As Integer = 0
        Dim BiggestwidthFinal2 As Integer = 0

        ' Row 1 label widths are used as the width for every row, so all combos in a column line
        ' up; every row uses the same label text apart from its number or letter.
        If NumSemiFinals = 1 Then BiggestWidthSf = ControlTextWidth(lbl_SF(1))
        If NumSemiFinals = 1 Then BiggestWidthSf2 = ControlTextWidth(lbl_SF2(1))
        BiggestWidthFinal = ControlTextWidth(lbl_Final(1))
        BiggestwidthFinal2 = ControlTextWidth(lbl_Final2(1))

        ' Width of one column: label + 10 + combo + 10 + "lines" label. With semi-finals the
        ' semi-final row width is used for every column.
        Dim ColumnWidth As Integer = ControlTextWidth(lbl_Final(1)) + SFLineHMargin + cbox_Final(1).Width + SFFinalWMargin + ControlTextWidth(lbl_Final2(1))
        If NumSemiFinals = 1 Then
            ColumnWidth = ControlTextWidth(lbl_SF(1)) + SFLineHMargin + cbox_SF(1).Width + SFFinalWMargin + ControlTextWidth(lbl_SF2(1))
        End If

        ' One column for the finals, one more when there are over 6 finals, and one more for the
        ' semi-finals. Example: semi-finals and 7 finals give 3 columns.
        Dim NumColumns As Integer = 1
        Dim MaxCountInFirstFinals As Integer = 6
        If wrkNumHeatsF > MaxCountInFirstFinals Then
            NumColumns = NumColumns + 1
        End If
        If NumSemiFinals = 1 Then
            NumColumns = NumColumns + 1
        End If

        ' The leftover width is shared equally between the columns, and the first column starts
        ' half a gap in, so the block is centred. Example: 900 px panel, ColumnWidth 250, 2
        ' columns: gap 200, first column at x = 100, second at 100 + 250 + 200 = 550.
        Dim ColumnGap As Integer = CInt((pnl_FormData.ClientRectangle.Width() - ColumnWidth * NumColumns) / (NumColumns + 0))
        Dim PosXSF As Integer = CInt(ColumnGap / 2)

        ' Rows start 40 px below tbox_Info3 and step down by RowDistance, so row i sits at Y1 + (i
        ' − 1) × 40.
        Y1 = (tbox_Info3.Location.Y + tbox_Info3.Height + 40)

        If NumSemiFinals = 1 Then

            For i As Integer = 1 To wrkNumHeatsSF
                lbl_SF(i).Location = New Point(PosXSF, Y1 + i * RowDistance - RowDistance)
                ' The combo sits 3 px above its labels so its text lines up with the label text.
                cbox_SF(i).Location = New Point(PosXSF + BiggestWidthSf + SFLineHMargin, Y1 + i * RowDistance - RowDistance - 3)
                lbl_SF2(i).Location = New Point(PosXSF + BiggestWidthSf + SFLineHMargin + cbox_SF(i).Width + SFFinalWMargin, Y1 + i * RowDistance - RowDistance)

                If YMAX < Y1 + i * RowDistance - RowDistance Then YMAX = Y1 + i * RowDistance - RowDistance

            Next

            ' After the semi-finals the x position moves one column plus gap to the right for the
            ' finals.
            PosXSF = PosXSF + ColumnWidth + ColumnGap

        End If

        Dim NumRowInFinalHeat1 As Integer = 0
        Dim NumRowInFinalHeat2 As Integer = 0

        ' Up to six finals stay in one column; beyond that they split, with the extra one in the
        ' first column. Example: 7 finals give 4 rows (A–D) in the first column and 3 (E–G) in the
        ' second, indexed as NumRowInFinalHeat1 + Z.
        If wrkNumHeatsF <= MaxCountInFirstFinals Then
            NumRowInFinalHeat1 = wrkNumHeatsF
        Else
            NumRowInFinalHeat1 = CInt(Math.Ceiling(wrkNumHeatsF / 2))
            NumRowInFinalHeat2 = CInt(Math.Floor(wrkNumHeatsF / 2))
        End If

        Dim Z As Integer

        Y1 = (tbox_Info3.Location.Y + tbox_Info3.Height + 40)

        For Z = 1 To NumRowInFinalHeat1
            lbl_Final(Z).Location = New Point(PosXSF, Y1 + Z * RowDistance - RowDistance)
            cbox_Final(Z).Location = New Point(PosXSF + BiggestWidthFinal + SFLineHMargin, Y1 + Z * RowDistance - RowDistance - 3)
            lbl_Final2(Z).Location = New Point(PosXSF + BiggestWidthFinal + SFLineHMargin + cbox_Final(Z).Width + SFFinalWMargin, Y1 + Z * RowDistance - RowDistance)

            If YMAX < Y1 + Z * RowDistance - RowDistance Then YMAX = Y1 + Z * RowDistance - RowDistance
        Next Z


        PosXSF = PosXSF + ColumnWidth + ColumnGap

        Y1 = (tbox_Info3.Location.Y + tbox_Info3.Height + 40)

        If NumRowInFinalHeat2 > 0 Then

            For Z = 1 To NumRowInFinalHeat2
                lbl_Final(Z + NumRowInFinalHeat1).Location = New Point(PosXSF, Y1 + Z * RowDistance - RowDistance)
                cbox_Final(Z + NumRowInFinalHeat1).Location = New Point(PosXSF + BiggestWidthFinal + SFLineHMargin, Y1 + Z * RowDistance - RowDistance - 3)
                lbl_Final2(Z + NumRowInFinalHeat1).Location = New Point(PosXSF + BiggestWidthFinal + SFLineHMargin + cbox_Final(Z + NumRowInFinalHeat1).Width + SFFinalWMargin, Y1 + Z * RowDistance - RowDistance)

                If YMAX < Y1 + Z * RowDistance - RowDistance Then YMAX = Y1 + Z * RowDistance - RowDistance
            Next

        End If


        ' Refreshes the Lower Finals text boxes to match the shared LowerFinals flag.
        Call ResetLowerFinalInfo()

        ' In lower-finals mode the B-final combo is read-only, because
        ' hdlr_cbox_SelectedIndexChanged copies its value from the other synced rows. The Try
        ' covers a layout with only one final, where cbox_Final(2) does not exist.
        Try
            If LowerFinals Then
                Me.cbox_Final(2).Enabled = False
            Else
                Me.cbox_Final(2).Enabled = True
            End If

        Catch ex As Exception

        End Try


    End Sub

    ''' <summary>
    ''' Rebuilds the rows from the stored first semi-final and first final sessions on a later
    ''' visit. It adds rows from index 1 upward without deleting any first, so it relies on the
    ''' arrays being empty, as they are when Shown calls it.
    ''' </summary>
    Private Sub UseExistingConfiguration2()

        ' Setting combo Text below would otherwise raise SelectedIndexChanged, and the handler
        ' would treat each value as a user edit.
        DisableLineUpdates = True

        If NumSemiFinals = 1 Then
            wrkNumHeatsSF = NumHeats(FirstSemiFinal)
            ReDim wrkNumLinesSF(wrkNumHeatsSF)
            For s = 1 To wrkNumHeatsSF
                wrkNumLinesSF(s) = NumLines(FirstSemiFinal, s)
                Call AddOneSF(s)
                cbox_SF(s).Text = CStr(wrkNumLinesSF(s))
            Next s
        End If


        wrkNumHeatsF = NumHeats(FirstFinal)
        ReDim wrkNumLinesF(wrkNumHeatsF)
        For s = 1 To wrkNumHeatsF
            wrkNumLinesF(s) = NumLines(FirstFinal, s)
            Call AddOneFinal(s)
            cbox_Final(s).Text = CStr(wrkNumLinesF(s))
        Next s


        ' Stored lower-finals mode locks the B-final combo and sets the working flag so validation
        ' checks the lower-finals rules.
        If LowerFinals Then
            cbox_Final(2).Enabled = False
            wrkLowerFinals = True
        End If

        Call PositionDataControls()
        DisableLineUpdates = False
        ' Called only to colour and fill tbox_Info1..3 for the stored layout; the result is not
        ' used and nothing is written back.
        Call CurrentConfigVerified()
        pnl_FormData.Focus()

    End Sub

    ''' <summary>
    ''' Highlights one of the Default, LowerFinals or Custom radio buttons and sets
    ''' SelectedConfiguration. With an empty argument it first works out which one matches the
    ''' working layout.
    ''' </summary>
    Private Sub UpdateHeaderRadioButtens(ByVal useThis As String)

        If useThis = "" Then
            'No values has been passed to this funsjon so we start by decideing wich of the three
            'configurations to be used.

            If NumSemiFinals = 0 Then
                ' Without semi-finals the layout counts as Default only when the finals' total
                ' lines equal the participant count; fewer or more both count as Custom.
                If TotNumLinesF = TotNumTPIs() Then
                    useThis = "Default"
                ElseIf TotNumLinesF < TotNumTPIs() Then
                    useThis = "Custom"
                Else
                    useThis = "Custom"
                End If

            ElseIf NumSemiFinals = 1 Then
                ' With semi-finals, Default means exactly two semi-finals and one final, all with
                ' the same line count. Example: 8/8 and A-final 8 is Default; 8/7 and A-final 8 is
                ' Custom.
                If wrkLowerFinals Then
                    useThis = "LowerFinals"
                ElseIf wrkNumHeatsSF = 2 And wrkNumHeatsF = 1 Then
                    If wrkNumLinesSF(1) = wrkNumLinesF(1) And wrkNumLinesSF(2) = wrkNumLinesF(1) Then
                        useThis = "Default"
                    Else
                        useThis = "Custom"
                    End If
                Else
                    useThis = "Custom"
                End If

            End If

        End If

        ' Each branch checks one radio button, shows it red in bold italic and sets the others
        ' back to black regular. The lower-finals radio is touched only when semi-finals exist.
        If useThis = "Default" Then
            SelectedConfiguration = "Default"
            rbtn_Default.Checked = True
            rbtn_Default.ForeColor = Color.Red
            rbtn_Default.Font = New Font(rbtn_Default.Font.FontFamily, rbtn_Default.Font.Size, FontStyle.Bold Or FontStyle.Italic)
            If NumSemiFinals = 1 Then
                rbtn_LowerFinals.ForeColor = Color.Black
                rbtn_LowerFinals.Font = New Font(rbtn_Default.Font.FontFamily, rbtn_Default.Font.Size, FontStyle.Regular)
            End If
            rbtn_Custom.ForeColor = Color.Black
            rbtn_Custom.Checked = False
            rbtn_Custom.Font = New Font(rbtn_Default.Font.FontFamily, rbtn_Default.Font.Size, FontStyle.Regular)
            ' The intro message appears only when a mouse click set ShowInitMsg; the message
            ' routine clears it again.
            If ShowInitMsg Then Call DefaultIntroMessage()

        ElseIf useThis = "LowerFinals" Then

            SelectedConfiguration = "LowerFinals"

            rbtn_Default.ForeColor = Color.Black
            rbtn_Default.Font = New Font(rbtn_Default.Font.FontFamily, rbtn_Default.Font.Size, FontStyle.Regular)
            rbtn_LowerFinals.Checked = True
            rbtn_LowerFinals.ForeColor = Color.Red
            rbtn_LowerFinals.Font = New Font(rbtn_Default.Font.FontFamily, rbtn_Default.Font.Size, FontStyle.Bold Or FontStyle.Italic)
            rbtn_Custom.ForeColor = Color.Black
            rbtn_Custom.Checked = False
            rbtn_Custom.Font = New Font(rbtn_Default.Font.FontFamily, rbtn_Default.Font.Size, FontStyle.Regular)
            If ShowInitMsg Then Call LowerFinalsIntroMessage()


        ElseIf useThis = "Custom" Then

            rbtn_Default.Checked = False
            rbtn_Default.ForeColor = Color.Black
            rbtn_Default.Font = New Font(rbtn_Default.Font.FontFamily, rbtn_Default.Font.Size, FontStyle.Regular)
            If NumSemiFinals = 1 Then
                rbtn_LowerFinals.Checked = False
                rbtn_LowerFinals.ForeColor = Color.Black
                rbtn_LowerFinals.Font = New Font(rbtn_Default.Font.FontFamily, rbtn_Default.Font.Size, FontStyle.Regular)
            End If
            rbtn_Custom.Checked = True
            rbtn_Custom.ForeColor = Color.Red
            rbtn_Custom.Font = New Font(rbtn_Default.Font.FontFamily, rbtn_Default.Font.Size, FontStyle.Bold Or FontStyle.Italic)


        Else

            ' Any other string is reported only in auto-test runs; otherwise no radio button
            ' changes.
            If tpAutoTest Then MsgBox("error: Invalied Configuration Type = " & useThis)

        End If

    End Sub

    ''' <summary>
    ''' Rebuilds the finals column from NumLinesSession, one final per first-session heat. Every
    ''' current final row is hidden first and AddOneFinal shows or creates the needed ones, so rows
    ''' above wrkNumHeatsF stay hidden in the arrays.
    ''' </summary>
    Private Sub CreateDynamicControlsFinalsOnly()
        Dim z As Integer

        'NumLinesSession() identifies how we should devide the heatings for
        'each session. This is stored in wrkNumLinesF()...

        wrkNumHeatsF = NumHeats(1)

        ' Sized to the heat count, with slot 0 unused.
        ReDim wrkNumLinesF(wrkNumHeatsF)
        For z = 1 To wrkNumHeatsF
            wrkNumLinesF(z) = NumLinesSession(z)
        Next z

        If lbl_Final IsNot Nothing Then
            For z = 1 To lbl_Final.GetUpperBound(0)
                lbl_Final(z).Visible = False
            Next
        End If

        If cbox_Final IsNot Nothing Then
            For z = 1 To cbox_Final.GetUpperBound(0)
                cbox_Final(z).Visible = False
            Next
        End If


        For z = 1 To wrkNumHeatsF
            Call AddOneFinal(z)
            cbox_Final(z).Text = CStr(wrkNumLinesF(z))
        Next

        Call UppdateLinesUsed()
        Call PositionDataControls()
        Call DumpSnapShot("ConfigChange")
        lbl_Final(1).Focus()

    End Sub

    Private Sub ProcessFirstTimeLoad()

        MsgBox("Do Not Use")

    End Sub

    Private Sub hdlr_btn_OK_Click(ByVal Sender As Object, ByVal e As EventArgs)
        'Not Used
    End Sub

    Private Sub hdlr_btn_OK_ClickNOTUSED(ByVal Sender As Object, ByVal e As EventArgs)

    End Sub

    ''' <summary>
    ''' Applies the default layout. Without semi-finals, the last session's lines are cut into
    ''' finals the size of its first heat. With semi-finals, there are two equal semi-finals and one
    ''' A-final of the same size. A valid result is stored in NumHeats/NumLines, then the form is
    ''' marked saved and the competition file is written.
    ''' </summary>
    Private Sub hdlr_btn_Default_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

        Dim Response As DialogResult = DialogResult.None
        Dim closeRace As Boolean = False
        Dim closeTpi As Boolean = False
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
        Dim dropWorkers As Boolean = False
        Dim dropTimeArena As Boolean = False
        Dim CloseForm(sp_TotNumFormsInSlot) As String
        Dim UserActivityName As String = "Use Default Configuration"

        ' Once semi-finals or finals have started the layout may not change; Cancel makes every
        ' later block skip, though the activity is still logged with the Cancel result.
        If SemiFinalsStarted() Or FinalsStarted() Then
            PreFormsClosedMsg()
            Response = DialogResult.Cancel
        End If

        If Response <> DialogResult.Cancel Then
            ' A saved form 14 (FormIsSaved(14)) is passed to ReleaseOpenForms1 through
            ' closeTimeArena.
            If FormIsSaved(14) Then
                closeTimeArena = True
            End If

            If dropRace Or dropTpi Or dropDraw Or
               dropFinals Or dropOss Then
                Dim frm_SaveConfirm As New frm_SaveConfirm1a(Me.Name, dropRace, dropTpi,
                                                    dropDraw, dropFinals,
                                                    dropOss, CloseForm)
                Response = frm_SaveConfirm.ShowDialog()
                frm_SaveConfirm.Dispose()
            End If
        End If

        '==========================================================================================================

        If Response <> DialogResult.Cancel Then

            DisableLineUpdates = True

            Dim TotHeats As Integer = 0
            Dim LinesPerHeat As Integer = 0
            Dim TotLines As Integer = 0

            ' Starting values come from the last session: its heat count, the lines in its first
            ' heat and its total lines.
            TotHeats = NumHeats(LastSession)
            LinesPerHeat = NumLines(LastSession, 1)
            TotLines = TotNumLines(LastSession)

            ' The two semi-finals get LinesPerHeat lines each, so 2 × LinesPerHeat must not exceed
            ' the total. Example: one 15-line heat gives floor(15 / 2) = 7; heats of 8 and 7
            ' (total 15) give 16 > 15, so 7 is used.
            If NumSemiFinals = 1 Then
                If NumHeats(LastSession) = 1 Then
                    LinesPerHeat = CInt(Math.Floor(TotNumLines(LastSession) / 2))
                ElseIf NumHeats(LastSession) > 1 Then
                    If 2 * LinesPerHeat > TotNumLines(LastSession) Then LinesPerHeat = LinesPerHeat - 1
                End If
            End If


            ' Cuts TotLines into finals of LinesPerHeat, and the last final takes the remainder.
            ' Example: TotLines 20 and LinesPerHeat 8: A = 8 leaves 12; B = 8 leaves 4; C = 4
            ' leaves 0, so wrkNumHeatsF = 3. The array is sized to TotLines, because each final
            ' holds at least one line.
            If NumSemiFinals = 0 Then
                wrkNumHeatsF = TotHeats
                ReDim wrkNumLinesF(TotLines)
                wrkNumHeatsF = 1
                wrkNumLinesF(1) = LinesPerHeat
                Dim s As Integer = 2
                Dim LinesPerHeatDelta As Integer = TotLines - LinesPerHeat
                Do Until LinesPerHeatDelta <= 0
                    If LinesPerHeat < LinesPerHeatDelta Then
                        wrkNumLinesF(s) = LinesPerHeat
                        LinesPerHeatDelta = LinesPerHeatDelta - LinesPerHeat
                    ElseIf LinesPerHeat >= LinesPerHeatDelta Then
                        wrkNumLinesF(s) = LinesPerHeatDelta
                        LinesPerHeatDelta = 0
                    End If
                    wrkNumHeatsF = s
                    s = s + 1
                Loop
            ElseIf NumSemiFinals = 1 Then
                ' Default semi-final layout: two semi-finals and one A-final, all with
                ' LinesPerHeat lines.
                wrkNumHeatsSF = 2
                ReDim wrkNumLinesSF(wrkNumHeatsSF)
                wrkNumLinesSF(1) = LinesPerHeat
                wrkNumLinesSF(2) = LinesPerHeat
                wrkNumHeatsF = 1
                ReDim wrkNumLinesF(TotLines)
                wrkNumLinesF(1) = LinesPerHeat
            End If

            ' Every existing row is hidden first, and AddOneSF/AddOneFinal show or create only the
            ' rows used now; rows from an earlier, larger layout stay hidden in the arrays.
            Call ResetComboBoxes()

            If NumSemiFinals = 0 Then
                For f = 1 To wrkNumHeatsF
                    Call AddOneFinal(f)
                    cbox_Final(f).Text = CStr(wrkNumLinesF(f))
                Next
            ElseIf NumSemiFinals = 1 Then
                Call AddOneSF(1)
                Call AddOneSF(2)
                cbox_SF(1).Text = CStr(wrkNumLinesSF(1))
                cbox_SF(2).Text = CStr(wrkNumLinesSF(2))
                Call AddOneFinal(1)
                cbox_Final(1).Text = CStr(wrkNumLinesF(1))
            End If

            ' Cleared before validation so the normal, non-lower-finals rules apply.
            wrkLowerFinals = False
            ' Only a valid layout is copied into the shared tables. A double final mirrors the
            ' first final's heats into LastFinal, and InitRaces4 fills any new empty heat with the
            ' races of the heat before it.
            If CurrentConfigVerified() Then

                If NumSemiFinals = 1 Then
                    NumHeats(FirstSemiFinal) = wrkNumHeatsSF
                    NumLines(FirstSemiFinal, 1) = wrkNumLinesSF(1)
                    NumLines(FirstSemiFinal, 2) = wrkNumLinesSF(2)
                End If
                NumHeats(FirstFinal) = wrkNumHeatsF

                If hasDoubleFinal() Then
                    NumHeats(LastFinal) = wrkNumHeatsF
                End If

                For z = 1 To wrkNumHeatsF
                    NumLines(FirstFinal, z) = wrkNumLinesF(z)
                    If hasDoubleFinal() Then
                        NumLines(LastFinal, z) = wrkNumLinesF(z)
                    End If
                Next
                LowerFinals = wrkLowerFinals

                Call InitRaces4()
                ' Marks the form held in closeOss to be closed by ReleaseOpenForms1, since its
                ' data depends on the heat layout just changed.
                closeOss = True

            End If

            ' Positioning runs even for an invalid layout, so the rows and the red message in
            ' tbox_Info1..3 are shown.
            Call PositionDataControls()
            DisableLineUpdates = False


        End If


        '==========================================================================================================

        If Response <> DialogResult.Cancel Then
            Call ReleaseOpenForms1(Me.Name, 1, closeRace, closeTpi, closeDraw,
                closeFinals, closeOss, closeSigns, closeWorkers, closeTimeArena)
            Call ReleaseOpenForms2(Me.Name, 1, dropRace, dropTpi, dropDraw,
                dropFinals, dropOss, dropSigns, dropWorkers,
                dropTimeArena)
        End If

        '==========================================================================================================

        If Response <> DialogResult.Cancel Then
            ' These steps run whenever the user did not cancel, whether or not
            ' CurrentConfigVerified accepted the layout: form 5 is marked saved and as having its
            ' mandatory data, and the competition file is written.
            FinalCheckForTieBreaks = True
            FormIsSaved(5) = True
            FormHasMandentoryData(1, 5) = True
            WriteCompFile(sp_CompFileName)
            F0.UpdateMainMenuItems9()
            Call DumpControlCoordinates()
        End If

        '==========================================================================================================

        Call UA.AddNewUserActivity(UserActivityName, Response)

    End Sub

    ''' <summary>
    ''' A mouse press sets the flag before CheckedChanged fires, so CheckedChanged can tell a user
    ''' click from code setting Checked.
    ''' </summary>
    Private Sub hdlr_rbtn_Default_MouseDown(ByVal Sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        rbtn_DefaultWasClicked = True
        ShowInitMsg = True
    End Sub

    ''' <summary>
    ''' Acts only once per mouse click: the flag is cleared before anything else, so further Checked
    ''' changes made by code do nothing here.
    ''' </summary>
    Private Sub hdlr_rbtn_Default_CheckedChanged(ByVal Sender As Object, ByVal e As System.EventArgs)

        If rbtn_DefaultWasClicked Then
            rbtn_DefaultWasClicked = False
            Call UseDefaultLayoutSFandF()
            Me.Refresh()
            If ShowInitMsg Then
                Call DefaultIntroMessage()
            End If

        End If

    End Sub

    Private Sub UseDefaultLayoutSFandF()

    End Sub

    Private Sub UseDefaultLayoutSFandF_OLD()

    End Sub

    ''' <summary>
    ''' frm_MsgBox picks the text it shows from AccessibleName; ShowInitMsg is cleared so the same
    ''' click does not show the message twice.
    ''' </summary>
    Private Sub DefaultIntroMessage()
        Dim frm_MsgBox As New frm_MsgBox
        frm_MsgBox.AccessibleName = "Default"
        frm_MsgBox.ShowDialog()
        frm_MsgBox.Dispose()
        ShowInitMsg = False
    End Sub


    ''' <summary>
    ''' Applies the lower-finals layout: two equal semi-finals, equal A- and B-finals of the same
    ''' size, and the remaining lines cut into further lower finals. A valid result sets
    ''' LowerFinals, one upper final, the count of lower finals and B_FinalNum = 2.
    ''' </summary>
    Private Sub hdlr_btn_LowerFinals_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

        If tpAutoTest Then
            If NumSemiFinals <> 1 Then
                MsgBox("Internal Error in hdlr_rbtn_LowerFinals_Click! We should not be here")
            End If
        End If

        Dim Response As DialogResult = DialogResult.None
        Dim closeRace As Boolean = False
        Dim closeTpi As Boolean = False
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
        Dim dropWorkers As Boolean = False
        Dim dropTimeArena As Boolean = False
        Dim CloseForm(sp_TotNumFormsInSlot) As String
        Dim UserActivityName As String = "Use Lower Finals Configuration"

        ' Same guard as the other editors: no change once semi-finals or finals have started.
        If SemiFinalsStarted() Or FinalsStarted() Then
            PreFormsClosedMsg()
            Response = DialogResult.Cancel
        End If

        If Response <> DialogResult.Cancel Then
            If FormIsSaved(14) Then
                closeTimeArena = True
            End If
            If dropRace Or dropTpi Or
                dropDraw Or dropFinals Or dropOss Then
                Dim frm_SaveConfirm As New frm_SaveConfirm1a(Me.Name, dropRace, dropTpi,
                                            dropDraw, dropFinals,
                                            dropOss, CloseForm)
                Response = frm_SaveConfirm.ShowDialog()
                frm_SaveConfirm.Dispose()
            End If
        End If

        If Response <> DialogResult.Cancel Then

            DisableLineUpdates = True

            Dim TotHeats As Integer = 0
            Dim LinesPerHeat As Integer = 0
            Dim TotLines As Integer = 0


            TotHeats = NumHeats(LastSession)
            LinesPerHeat = NumLines(LastSession, 1)
            ' The two semi-finals must fit in the last session's total. Example: first heat 8 and
            ' total 15 give 16 > 15, so LinesPerHeat becomes 7.
            If 2 * LinesPerHeat > TotNumLines(LastSession) Then LinesPerHeat = LinesPerHeat - 1
            TotLines = TotNumLines(LastSession)

            ' Index range 0..2, so slots 1 and 2 hold the two semi-finals.
            wrkNumLinesSF = New Integer(2) {}
            wrkNumHeatsSF = 2
            wrkNumLinesSF(1) = LinesPerHeat
            wrkNumLinesSF(2) = LinesPerHeat
            ReDim wrkNumLinesF(TotLines)
            wrkNumHeatsF = 2
            wrkNumLinesF(1) = LinesPerHeat
            wrkNumLinesF(2) = LinesPerHeat
            ' The A- and B-finals take 2 × LinesPerHeat lines, and the rest is cut into finals
            ' from C onward, the last taking the remainder. Example: LinesPerHeat 8 and total 30:
            ' A 8, B 8, then 14 remain, so C = 8 and D = 6, and wrkNumHeatsF = 4.
            Dim s As Integer = 3
            Dim LinesPerHeatDelta As Integer = TotLines - 2 * LinesPerHeat
            Do Until LinesPerHeatDelta <= 0
                If LinesPerHeat < LinesPerHeatDelta Then
                    wrkNumLinesF(s) = LinesPerHeat
                    LinesPerHeatDelta = LinesPerHeatDelta - LinesPerHeat
                ElseIf LinesPerHeat >= LinesPerHeatDelta Then
                    wrkNumLinesF(s) = LinesPerHeatDelta
                    LinesPerHeatDelta = 0
                End If
                wrkNumHeatsF = s
                s = s + 1
            Loop
            wrkLowerFinals = True
            Call ResetComboBoxes()

            Call AddOneSF(1)
            Call AddOneSF(2)
            cbox_SF(1).Text = CStr(wrkNumLinesSF(1))
            cbox_SF(2).Text = CStr(wrkNumLinesSF(2))

            For s = 1 To wrkNumHeatsF
                Call AddOneFinal(s)
                cbox_Final(s).Text = CStr(wrkNumLinesF(s))
            Next
            ' The B-final's line count is tied to the A-final and semi-finals in this mode, so its
            ' combo cannot be edited.
            cbox_Final(2).Enabled = False

            If CurrentConfigVerified() Then
                NumHeats(FirstSemiFinal) = wrkNumHeatsSF
                NumLines(FirstSemiFinal, 1) = wrkNumLinesSF(1)
                NumLines(FirstSemiFinal, 2) = wrkNumLinesSF(2)
                NumHeats(FirstFinal) = wrkNumHeatsF
                For s = 1 To wrkNumHeatsF
                    NumLines(FirstFinal, s) = wrkNumLinesF(s)
                Next
                If hasDoubleFinal() Then
                    NumHeats(LastFinal) = wrkNumHeatsF
                    For s = 1 To wrkNumHeatsF
                        NumLines(LastFinal, s) = wrkNumLinesF(s)
                    Next
                End If

                LowerFinals = wrkLowerFinals
                ' One upper final (A), B_FinalNum marks final 2 as the B-final, and every other
                ' final counts as a lower final. Example: 4 finals give NumLowerFinals = 4 − 1 − 1
                ' = 2.
                NumUpperFinals = 1
                NumLowerFinals = wrkNumHeatsF - NumUpperFinals - 1
                B_FinalNum = 2
                Call InitRaces4()
                closeOss = True
            End If

            Call PositionDataControls()
            DisableLineUpdates = False

        End If

        If Response <> DialogResult.Cancel Then
            Call ReleaseOpenForms1(Me.Name, 1, closeRace, closeTpi, closeDraw,
                closeFinals, closeOss, closeSigns, closeWorkers, closeTimeArena)
            Call ReleaseOpenForms2(Me.Name, 1, dropRace, dropTpi, dropDraw,
                dropFinals, dropOss, dropSigns, dropWorkers,
                dropTimeArena)
        End If

        If Response <> DialogResult.Cancel Then
            FinalCheckForTieBreaks = True
            FormIsSaved(5) = True
            FormHasMandentoryData(1, 5) = True
            WriteCompFile(sp_CompFileName)
            F0.UpdateMainMenuItems9()
            Call DumpControlCoordinates()
        End If

        Call UA.AddNewUserActivity(UserActivityName, Response)

    End Sub

    ''' <summary>
    ''' Records a real mouse click on the lower-finals radio; see the matching CheckedChanged
    ''' handler.
    ''' </summary>
    Private Sub hdlr_rbtn_LowerFinals_MouseDown(ByVal Sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        rbtn_LowerFinalsWasClicked = True
        ShowInitMsg = True
    End Sub

    Private Sub hdlr_rbtn_LowerFinals_CheckedChanged(ByVal Sender As Object, ByVal e As System.EventArgs)

        If rbtn_LowerFinalsWasClicked Then
            rbtn_LowerFinalsWasClicked = False
            Call UseLowerFinalsLayout()
            Me.Refresh()
            If ShowInitMsg Then
                Call LowerFinalsIntroMessage()
            End If
        End If

    End Sub

    ''' <summary>
    ''' Lower-finals layout built from the round-robin table NumLinesSession. All rows are deleted
    ''' and rebuilt, and the combo values are written straight into NumHeats/NumLines for every
    ''' semi-final and final session, without calling CurrentConfigVerified.
    ''' </summary>
    Private Sub UseLowerFinalsLayout()

        Dim Response As DialogResult = DialogResult.None
        Dim closeRace As Boolean = False
        Dim closeTpi As Boolean = False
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
        Dim dropWorkers As Boolean = False
        Dim dropTimeArena As Boolean = False
        Dim CloseForm(sp_TotNumFormsInSlot) As String

        ' This path uses PreFormsClosed(1) as its guard instead of the started checks used by the
        ' button handlers.
        If PreFormsClosed(1) Then
            PreFormsClosedMsg()
            Response = DialogResult.Cancel
        End If
        If Response <> DialogResult.Cancel Then

            If FormIsSaved(14) Then
                closeTimeArena = True
            End If
            If dropRace Or dropTpi Or
                dropDraw Or dropFinals Or dropOss Then
                Dim frm_SaveConfirm As New frm_SaveConfirm1a(Me.Name, dropRace, dropTpi,
                                            dropDraw, dropFinals,
                                            dropOss, CloseForm)
                Response = frm_SaveConfirm.ShowDialog()
                frm_SaveConfirm.Dispose()
            End If
        End If
        If Response <> DialogResult.Cancel Then

            SelectedConfiguration = "LowerFinals"
            LastUsedConfiguration = SelectedConfiguration
            wrkLowerFinals = True
            wrkNumHeatsSF = 2
            ReDim wrkNumLinesSF(wrkNumHeatsSF)
            wrkNumLinesSF(1) = NumLinesSession(1)
            wrkNumLinesSF(2) = NumLinesSession(2)


            ' DelOneSF is called from the top index down, and each call shrinks the arrays by one,
            ' so after the loop only the unused slot 0 remains.
            If lbl_SF IsNot Nothing Then
                For s = lbl_SF.GetUpperBound(0) To 1 Step -1
                    Call DelOneSF(s)
                Next
            End If

            ' Both semi-finals get the first session heat's line count, so they are equal even
            ' when the round-robin split was uneven.
            For s = 1 To wrkNumHeatsSF
                Call AddOneSF(s)
                wrkNumLinesSF(s) = NumLinesSession(1)
                cbox_SF(s).Text = CStr(NumLinesSession(1))
            Next

            wrkNumHeatsF = NumHeats(1)
            ReDim wrkNumLinesF(wrkNumHeatsF)
            For s = 1 To wrkNumHeatsF
                wrkNumLinesF(s) = NumLinesSession(s)
            Next

            If lbl_Final IsNot Nothing Then
                For s = lbl_Final.GetUpperBound(0) To 1 Step -1
                    Call DelOneFinal(s)
                Next
            End If

            For s = 1 To wrkNumHeatsF
                Call AddOneFinal(s)
                If s = 2 Then
                    cbox_Final(s).Enabled = False
                End If
            Next

            ' The A- and B-finals match the semi-finals; from C onward each final takes the line
            ' count of the matching session heat.
            wrkNumLinesF(1) = NumLinesSession(1)
            cbox_Final(1).Text = CStr(NumLinesSession(1))
            wrkNumLinesF(2) = NumLinesSession(1)
            cbox_Final(2).Text = CStr(NumLinesSession(1))
            For s = 3 To wrkNumHeatsF
                wrkNumLinesF(s) = NumLinesSession(s)
                cbox_Final(s).Text = CStr(NumLinesSession(s))
            Next

            ' When the first two session heats differ by one line, the last final gives up a line
            ' so the finals' total stays equal to the participant count. Example: 22 participants
            ' in 3 heats give 8, 7, 7; the finals become 8, 8, 7, and the last one drops to 6, for
            ' a total of 22.
            If NumLinesSession(2) = wrkNumLinesF(2) - 1 Then
                wrkNumLinesF(wrkNumHeatsF) = wrkNumLinesF(wrkNumHeatsF) - 1
                cbox_Final(wrkNumHeatsF).Text = CStr(wrkNumLinesF(wrkNumHeatsF))
            End If

            ' Lower finals need exactly two semi-finals, so adding and removing semi-finals is
            ' turned off.
            btn_AddSF.Enabled = False
            btn_DelSF.Enabled = False

            Call UppdateLinesUsed()

            ' Every semi-final session from FirstSemiFinal to LastSemiFinal gets the same heat and
            ' line counts, read back from the combo text.
            If NumSemiFinals = 1 Then
                For l = FirstSemiFinal() To LastSemiFinal()
                    NumHeats(l) = wrkNumHeatsSF
                    For s = 1 To NumHeats(l)
                        NumLines(l, s) = CInt(cbox_SF(s).Text)
                    Next
                Next
            End If

            If NumFinals > 0 Then
                For l = FirstFinal() To LastFinal()
                    NumHeats(l) = wrkNumHeatsF
                    For s = 1 To NumHeats(l)
                        NumLines(l, s) = CInt(cbox_Final(s).Text)
                    Next
                Next
            End If

            closeOss = True
            ' Global flag telling other code that the (semi-)final layout has been replaced.
            SfAndOrFinalConfigHaveBeenUpdated = True

            Me.DialogResult = DialogResult.OK
            Call UpdateHeaderRadioButtens("LowerFinals")
            Call PositionDataControls()

        End If

        If Response <> DialogResult.Cancel Then
            If closeRace Or closeTpi Or closeDraw Or
            closeFinals Or closeOss Then
                Call ReleaseOpenForms1(Me.Name, 1, closeRace, closeTpi, closeDraw,
                    closeFinals, closeOss, closeSigns, closeWorkers, closeTimeArena)
                Call ReleaseOpenForms2(Me.Name, 1, dropRace, dropTpi, dropDraw,
                    dropFinals, dropOss, dropSigns, dropWorkers,
                    dropTimeArena)
            End If
        End If

        If Response <> DialogResult.Cancel Then
            WriteCompFile(sp_CompFileName)
            F0.UpdateMainMenuItems9()
            Call DumpSnapShot("ConfigChange")
        End If

        lbl_Final(1).Focus()

    End Sub

    Private Sub UseLowerFinalsLayoutOLD()

    End Sub

    Private Sub LowerFinalsIntroMessage()

        Dim frm_MsgBox As New frm_MsgBox
        frm_MsgBox.AccessibleName = "LowerFinals"
        frm_MsgBox.ShowDialog()
        frm_MsgBox.Dispose()
        ShowInitMsg = False
    End Sub

    ''' <summary>
    ''' The Custom radio only reports the state: clicking it shows a message about when it becomes
    ''' selected or cleared, and it changes no layout.
    ''' </summary>
    Private Sub hdlr_rbtn_Custom_MouseDown(ByVal Sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)

        Dim Caption As String = "Custom Configuration is Read Only"
        Dim MsgTxt As String = Nothing
        If rbtn_Custom.Checked Then


            If NumSemiFinals = 0 Then
                MsgTxt = "This option will be deselected if you select Default Configuration."
            ElseIf NumSemiFinals = 1 Then
                MsgTxt = "This option will be deselected if you select Default Configuration or LowerFinals (IMGA) Configuration."
            End If


        Else

            If NumSemiFinals = 0 Then
                MsgTxt = "This option will be selected if you modify the Default Configuration."
            ElseIf NumSemiFinals = 1 Then
                MsgTxt = "This option will be selected if you modify the Default Configuration."
            End If


        End If

        MessageBox.Show(MsgTxt, Caption, MessageBoxButtons.OK, MessageBoxIcon.Information)

    End Sub

    ''' <summary>
    ''' Custom is chosen by UpdateHeaderRadioButtens when the layout matches neither preset; this
    ''' keeps SelectedConfiguration in step when it becomes checked.
    ''' </summary>
    Private Sub hdlr_rbtn_Custom_CheckedChanged(ByVal Sender As Object, ByVal e As System.EventArgs)
        If rbtn_Custom.Checked Then
            SelectedConfiguration = "Custom"
        End If
    End Sub

    ''' <summary>
    ''' Like UseExistingConfiguration2, but it first deletes every existing row, copies the stored
    ''' LowerFinals flag, picks the radio button from the layout and turns the semi-final add/remove
    ''' buttons on or off to suit lower-finals mode.
    ''' </summary>
    Private Sub UseExistingConfiguration()

        If NumSemiFinals = 1 Then

            wrkLowerFinals = LowerFinals

            wrkNumHeatsSF = NumHeats(FirstSemiFinal)
            ReDim wrkNumLinesSF(wrkNumHeatsSF)

            ' Rows are deleted from the highest index down, because DelOneSF truncates the arrays
            ' at the index it removes.
            If lbl_SF IsNot Nothing Then
                For s = lbl_SF.GetUpperBound(0) To 1 Step -1
                    Call DelOneSF(s)
                Next
            End If

            For s = 1 To wrkNumHeatsSF
                Call AddOneSF(s)
                wrkNumLinesSF(s) = NumLines(FirstSemiFinal, s)
                cbox_SF(s).Text = CStr(NumLines(FirstSemiFinal, s))
            Next s

        End If

        wrkNumHeatsF = NumHeats(FirstFinal)
        ReDim wrkNumLinesF(wrkNumHeatsF)

        If lbl_Final IsNot Nothing Then
            For s = lbl_Final.GetUpperBound(0) To 1 Step -1
                Call DelOneFinal(s)
            Next
        End If

        For s = 1 To wrkNumHeatsF
            Call AddOneFinal(s)
            wrkNumLinesF(s) = NumLines(FirstFinal, s)
            cbox_Final(s).Text = CStr(NumLines(FirstFinal, s))
        Next s

        Call UppdateLinesUsed()
        Call UpdateHeaderRadioButtens("")

        Call PositionDataControls()

        If NumSemiFinals = 1 Then
            If SelectedConfiguration = "LowerFinals" Then
                Me.cbox_Final(2).Enabled = False
                btn_AddSF.Enabled = False
                btn_DelSF.Enabled = False
            Else
                btn_AddSF.Enabled = True
                btn_DelSF.Enabled = True
            End If

        End If


        Call DumpSnapShot("ConfigChange")

        lbl_Final(1).Focus()

    End Sub

    ''' <summary>
    ''' Appends one empty semi-final row. The new row has 0 lines and empty combo text, so
    ''' CurrentConfigVerified reports an empty semi-final and the shared tables stay unchanged until
    ''' the user picks a line count, which the combo handler then stores.
    ''' </summary>
    Private Sub hdlr_btn_AddSF_Click(ByVal Sender As Object, ByVal e As EventArgs)

        Dim Response As DialogResult = DialogResult.None
        Dim closeRace As Boolean = False
        Dim closeTpi As Boolean = False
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
        Dim dropWorkers As Boolean = False
        Dim dropTimeArena As Boolean = False
        Dim CloseForm(sp_TotNumFormsInSlot) As String
        Dim UserActivityName As String = "Add a new Semi-Final"

        If SemiFinalsStarted() Or FinalsStarted() Then
            PreFormsClosedMsg()
            Response = DialogResult.Cancel
        End If
        If Response <> DialogResult.Cancel Then
            ' Lower finals need exactly two semi-finals, and there cannot be more semi-finals than
            ' participants, since each would need at least one line.
            If LowerFinals Then
                LineC = "Can't add any Semi-Finals"
                Line1 = "It is not possible to add more Semi-Finals." & vbNewLine
                Line2 = "Only two Semi-Finals must exist for the competition when Lower Finals is used."
                gpMsgBox(Line1 & Line2, LineC, gpMsgBoxButtons.OK, gpMsgBoxIcon.Information, 1)
                Response = DialogResult.Cancel
            ElseIf wrkNumHeatsSF >= TotNumTPIs() Then
                LineC = "Cannot Add more Semi-Finals"
                Line1 = "It is not possible to add more Semi-Finals than there are participants." & vbNewLine
                gpMsgBox(Line1, LineC, gpMsgBoxButtons.OK, gpMsgBoxIcon.Information, 1)
                Response = DialogResult.Cancel
            End If
        End If
        If Response <> DialogResult.Cancel Then
            If FormIsSaved(14) Then
                closeTimeArena = True
            End If
            If dropRace Or dropTpi Or dropDraw Or
            dropFinals Or dropOss Then
                Dim frm_SaveConfirm As New frm_SaveConfirm1a(Me.Name, dropRace, dropTpi,
                                            dropDraw, dropFinals,
                                            dropOss, CloseForm)
                Response = frm_SaveConfirm.ShowDialog()
                frm_SaveConfirm.Dispose()
            End If
        End If
        If Response <> DialogResult.Cancel Then
            DisableLineUpdates = True
            ' AutoScrollPosition reads back negative offsets, so the position is saved, the panel
            ' is scrolled to the top so new locations are in unscrolled coordinates, and the
            ' positive value is restored with Math.Abs.
            Dim CurrentScrollPosition As Integer = pnl_FormData.AutoScrollPosition.Y
            pnl_FormData.AutoScrollPosition = New Point(0, 0)
            ' Grows the working array first, so that AddOneSF and the validation loop both see the
            ' new index.
            wrkNumHeatsSF = wrkNumHeatsSF + 1
            ReDim Preserve wrkNumLinesSF(wrkNumHeatsSF)
            wrkNumLinesSF(wrkNumHeatsSF) = 0
            Call AddOneSF(wrkNumHeatsSF)
            cbox_SF(wrkNumHeatsSF).Text = Nothing
            If CurrentConfigVerified() Then
                NumHeats(FirstSemiFinal) = wrkNumHeatsSF
                For s = 1 To wrkNumHeatsSF
                    NumLines(FirstSemiFinal, s) = wrkNumLinesSF(s)
                Next s
                closeOss = True
                Call InitRaces4()
            End If
            Call PositionDataControls()
            pnl_FormData.AutoScrollPosition = New Point(0, Math.Abs(CurrentScrollPosition))
            DisableLineUpdates = False
        End If
        If Response <> DialogResult.Cancel Then
            Call ReleaseOpenForms1(Me.Name, 1, closeRace, closeTpi, closeDraw,
                closeFinals, closeOss, closeSigns, closeWorkers, closeTimeArena)
            Call ReleaseOpenForms2(Me.Name, 1, dropRace, dropTpi, dropDraw,
                dropFinals, dropOss, dropSigns, dropWorkers,
                dropTimeArena)
        End If
        If Response <> DialogResult.Cancel Then
            FinalCheckForTieBreaks = True
            FormIsSaved(5) = True
            FormHasMandentoryData(1, 5) = True
            WriteCompFile(sp_CompFileName)
            F0.UpdateMainMenuItems9()
            Call DumpSnapShot("HeatNumChange")
            Call DumpControlCoordinates()
        End If
        Call UA.AddNewUserActivity(UserActivityName, Response)
        ' Moves focus to the newest semi-final label.
        lbl_SF(wrkNumHeatsSF).Focus()
    End Sub

    Private Sub hdlr_btn_AddSF_Click_OLD(ByVal Sender As Object, ByVal e As EventArgs)

    End Sub

    ''' <summary>
    ''' Removes the last semi-final row and stores the shorter layout if it validates. In
    ''' lower-finals mode two semi-finals must remain, and otherwise at least one.
    ''' </summary>
    Private Sub hdlr_btn_DelSF_Click(ByVal Sender As Object, ByVal e As EventArgs)

        Dim Response As DialogResult = DialogResult.None
        Dim closeRace As Boolean = False
        Dim closeTpi As Boolean = False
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
        Dim dropWorkers As Boolean = False
        Dim dropTimeArena As Boolean = False
        Dim CloseForm(sp_TotNumFormsInSlot) As String
        Dim UserActivityName As String = "Delete a Semi-Final"


        If SemiFinalsStarted() Or FinalsStarted() Then
            PreFormsClosedMsg()
            Response = DialogResult.Cancel
        End If

        If Response <> DialogResult.Cancel Then
            If LowerFinals Then
                If wrkNumHeatsSF = 2 Then
                    LineC = "Can't remove the 2nd. Semi-Final"
                    Line1 = "It is not possible to remove the 2nd. Semi-Final." & vbNewLine
                    Line2 = "Two Semi-Finals must exist for the competition when Lower Finals is used."
                    gpMsgBox(Line1 & Line2, LineC, gpMsgBoxButtons.OK, gpMsgBoxIcon.Information, 1)
                    Response = DialogResult.Cancel
                End If
            ElseIf wrkNumHeatsSF = 1 Then
                LineC = "Can't remove the last Semi-Final"
                Line1 = "It is not possible to remove all the Semi-Finals." & vbNewLine
                Line2 = "At least one Semi-Final must exist for this competition."
                gpMsgBox(Line1 & Line2, LineC, gpMsgBoxButtons.OK, gpMsgBoxIcon.Information, 1)
                Response = DialogResult.Cancel
            End If
        End If

        If Response <> DialogResult.Cancel Then
            If FormIsSaved(14) Then
                closeTimeArena = True
            End If
            If dropRace Or dropTpi Or dropDraw Or
            dropFinals Or dropOss Then
                Dim frm_SaveConfirm As New frm_SaveConfirm1a(Me.Name, dropRace, dropTpi,
                                            dropDraw, dropFinals,
                                            dropOss, CloseForm)
                Response = frm_SaveConfirm.ShowDialog()
                frm_SaveConfirm.Dispose()
            End If
        End If

        If Response <> DialogResult.Cancel Then
            DisableLineUpdates = True
            Dim CurrentScrollPosition As Integer = Me.pnl_FormData.AutoScrollPosition.Y
            Me.pnl_FormData.AutoScrollPosition = New Point(0, 0)
            ' The working array shrinks before the controls are removed; DelOneSF is given the old
            ' top index, so both end at the same length.
            wrkNumLinesSF(wrkNumHeatsSF) = 0
            wrkNumHeatsSF = wrkNumHeatsSF - 1
            ReDim Preserve wrkNumLinesSF(wrkNumHeatsSF)
            Call DelOneSF(wrkNumHeatsSF + 1)
            Call DumpSnapShot("HeatNumChange")
            If CurrentConfigVerified() Then
                NumHeats(FirstSemiFinal) = wrkNumHeatsSF                               ' updates Comp
                For s = 1 To wrkNumHeatsSF
                    NumLines(FirstSemiFinal, s) = wrkNumLinesSF(s)
                Next s
                closeOss = True
                Call InitRaces4()
            End If
            Call PositionDataControls()
            Me.pnl_FormData.AutoScrollPosition = New Point(0, Math.Abs(CurrentScrollPosition))
            DisableLineUpdates = False
        End If

        If Response <> DialogResult.Cancel Then
            Call ReleaseOpenForms1(Me.Name, 1, closeRace, closeTpi, closeDraw,
                closeFinals, closeOss, closeSigns, closeWorkers, closeTimeArena)
            Call ReleaseOpenForms2(Me.Name, 1, dropRace, dropTpi, dropDraw,
                dropFinals, dropOss, dropSigns, dropWorkers,
                dropTimeArena)
        End If

        If Response <> DialogResult.Cancel Then
            FinalCheckForTieBreaks = True
            FormIsSaved(5) = True
            FormHasMandentoryData(1, 5) = True
            WriteCompFile(sp_CompFileName)
            F0.UpdateMainMenuItems9()
            Call DumpSnapShot("HeatNumChange")
            Call DumpControlCoordinates()
        End If

        Call UA.AddNewUserActivity(UserActivityName, Response)
        lbl_SF(wrkNumHeatsSF).Focus()

    End Sub

    Private Sub hdlr_btn_DelSF_Click_OLD(ByVal Sender As Object, ByVal e As EventArgs)

        ShowInitMsg = False
        Dim CurrentScrollPosition As Integer = Me.pnl_FormData.AutoScrollPosition.Y
        Me.pnl_FormData.AutoScrollPosition = New Point(0, 0)
        ComboBoxExecuteCode = False


        If wrkNumHeatsSF > 1 Then

            Call DelOneSF(wrkNumHeatsSF)

            wrkNumLinesSF(wrkNumHeatsSF) = 0
            wrkNumHeatsSF = wrkNumHeatsSF - 1
            ReDim Preserve wrkNumLinesSF(wrkNumHeatsSF)

            Call UppdateLinesUsed()
            Call PositionDataControls()

            Call DumpSnapShot("HeatNumChange")

            'Configuration Radio Buttons no longer applay to LowerFinalas.
            If SelectedConfiguration <> "LowerFinals" Then
                Call UpdateHeaderRadioButtens("")
            End If

        Else

            LineC = "Can't remove the last Semi-Final"
            Line1 = "It is not possible to remove all the Semi-Finals." & vbNewLine
            Line2 = "At least one Semi-Final must exist for this competition."
            MessageBox.Show(Line1 & Line2, LineC, MessageBoxButtons.OK, MessageBoxIcon.Information)

        End If

        Me.pnl_FormData.AutoScrollPosition = New Point(0, Math.Abs(CurrentScrollPosition))
        Me.lbl_SF(1).Focus()


    End Sub

    ''' <summary>
    ''' Appends one final with no lines. As with semi-finals, validation fails on the empty combo
    ''' until the user picks a value; a double final mirrors the count into LastFinal.
    ''' </summary>
    Private Sub hdlr_btn_AddFinal_Click(ByVal Sender As Object, ByVal e As EventArgs)

        Dim Response As DialogResult = DialogResult.None
        Dim closeRace As Boolean = False
        Dim closeTpi As Boolean = False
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
        Dim dropWorkers As Boolean = False
        Dim dropTimeArena As Boolean = False
        Dim CloseForm(sp_TotNumFormsInSlot) As String
        Dim UserActivityName As String = "Add a new Final"


        If SemiFinalsStarted() Or FinalsStarted() Then
            PreFormsClosedMsg()
            Response = DialogResult.Cancel
        End If

        If Response <> DialogResult.Cancel Then
            ' Each final needs at least one participant, so the count is capped at TotNumTPIs.
            If wrkNumHeatsF = TotNumTPIs() Then
                LineC = "Cannot Add more Finals"
                Line1 = "It is not possible to add more Finals than there are participants." & vbNewLine
                gpMsgBox(Line1, LineC, gpMsgBoxButtons.OK, gpMsgBoxIcon.Information, 1)
                Response = DialogResult.Cancel
            End If
        End If

        If Response <> DialogResult.Cancel Then
            If FormIsSaved(14) Then
                closeTimeArena = True
            End If
            If dropRace Or dropTpi Or dropDraw Or
            dropFinals Or dropOss Then
                Dim frm_SaveConfirm As New frm_SaveConfirm1a(Me.Name, dropRace, dropTpi,
                                            dropDraw, dropFinals,
                                            dropOss, CloseForm)
                Response = frm_SaveConfirm.ShowDialog()
                frm_SaveConfirm.Dispose()
            End If
        End If

        If Response <> DialogResult.Cancel Then
            DisableLineUpdates = True
            Dim CurrentScrollPosition As Integer = pnl_FormData.AutoScrollPosition.Y
            pnl_FormData.AutoScrollPosition = New Point(0, 0)
            wrkNumHeatsF = wrkNumHeatsF + 1
            ReDim Preserve wrkNumLinesF(wrkNumHeatsF)
            wrkNumLinesF(wrkNumHeatsF) = 0
            Call AddOneFinal(wrkNumHeatsF)
            cbox_Final(wrkNumHeatsF).Text = Nothing
            Call DumpSnapShot("HeatNumChange")
            If CurrentConfigVerified() Then
                NumHeats(FirstFinal) = wrkNumHeatsF
                If hasDoubleFinal() Then
                    NumHeats(LastFinal) = wrkNumHeatsF
                End If
                For s = 1 To wrkNumHeatsF
                    NumLines(FirstFinal, s) = wrkNumLinesF(s)
                    If hasDoubleFinal() Then
                        NumLines(LastFinal, s) = wrkNumLinesF(s)
                    End If
                Next s
                closeOss = True
                Call InitRaces4()
            End If
            Call PositionDataControls()
            pnl_FormData.AutoScrollPosition = New Point(0, Math.Abs(CurrentScrollPosition))
            DisableLineUpdates = False
        End If
        If Response <> DialogResult.Cancel Then
            Call ReleaseOpenForms1(Me.Name, 1, closeRace, closeTpi, closeDraw,
                closeFinals, closeOss, closeSigns, closeWorkers, closeTimeArena)
            Call ReleaseOpenForms2(Me.Name, 1, dropRace, dropTpi, dropDraw,
                dropFinals, dropOss, dropSigns, dropWorkers,
                dropTimeArena)
        End If
        If Response <> DialogResult.Cancel Then
            FinalCheckForTieBreaks = True
            FormIsSaved(5) = True
            FormHasMandentoryData(1, 5) = True
            WriteCompFile(sp_CompFileName)
            F0.UpdateMainMenuItems9()
            Call DumpSnapShot("HeatNumChange")
            Call DumpControlCoordinates()
        End If

        Call UA.AddNewUserActivity(UserActivityName, Response)

        lbl_Final(wrkNumHeatsF).Focus()

    End Sub

    Private Sub hdlr_btn_AddFinal_ClickOLD(ByVal Sender As Object, ByVal e As EventArgs)

    End Sub

    ''' <summary>
    ''' Removes the last final row. In lower-finals mode the A- and B-finals must both remain;
    ''' otherwise the A-final must remain.
    ''' </summary>
    Private Sub hdlr_btn_DelFinal_Click(ByVal Sender As Object, ByVal e As EventArgs)

        Dim Response As DialogResult = DialogResult.None
        Dim closeRace As Boolean = False
        Dim closeTpi As Boolean = False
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
        Dim dropWorkers As Boolean = False
        Dim dropTimeArena As Boolean = False
        Dim CloseForm(sp_TotNumFormsInSlot) As String
        Dim UserActivityName As String = "Delete a Final"


        If SemiFinalsStarted() Or FinalsStarted() Then
            PreFormsClosedMsg()
            Response = DialogResult.Cancel
        End If
        If Response <> DialogResult.Cancel Then
            If LowerFinals Then
                If wrkNumHeatsF = 2 Then
                    LineC = "The B-Final can not be Removed"
                    Line1 = "It is not possible to remove the B-Final." & vbNewLine
                    Line2 = "The A-Final and the B-Final must exist for the competition when Lower Finals is used."
                    gpMsgBox(Line1 & Line2, LineC, gpMsgBoxButtons.OK, gpMsgBoxIcon.Information, 1)
                    Response = DialogResult.Cancel
                End If
            ElseIf wrkNumHeatsF = 1 Then
                LineC = "The A-Final can not be Removed"
                Line1 = "It is not possible to remove all the Finals." & vbNewLine
                Line2 = "At least one Final (the A-Final) must exist for this competition."
                gpMsgBox(Line1 & Line2, LineC, gpMsgBoxButtons.OK, gpMsgBoxIcon.Information, 1)
                Response = DialogResult.Cancel
            End If
        End If

        If Response <> DialogResult.Cancel Then
            If FormIsSaved(14) Then
                closeTimeArena = True
            End If
            If dropRace Or dropTpi Or dropDraw Or
            dropFinals Or dropOss Then
                Dim frm_SaveConfirm As New frm_SaveConfirm1a(Me.Name, dropRace, dropTpi,
                                            dropDraw, dropFinals,
                                            dropOss, CloseForm)
                Response = frm_SaveConfirm.ShowDialog()
                frm_SaveConfirm.Dispose()
            End If
        End If

        If Response <> DialogResult.Cancel Then
            DisableLineUpdates = True
            Dim CurrentScrollPosition As Integer = pnl_FormData.AutoScrollPosition.Y
            pnl_FormData.AutoScrollPosition = New Point(0, 0)
            ' Clears and drops the top slot, then DelOneFinal disposes the controls at the old
            ' index so the arrays end at the same length.
            wrkNumLinesF(wrkNumHeatsF) = 0
            wrkNumHeatsF = wrkNumHeatsF - 1
            ReDim Preserve wrkNumLinesF(wrkNumHeatsF)
            Call DelOneFinal(wrkNumHeatsF + 1)
            Call DumpSnapShot("HeatNumChange")
            If CurrentConfigVerified() Then
                NumHeats(FirstFinal) = wrkNumHeatsF
                If hasDoubleFinal() Then
                    NumHeats(LastFinal) = wrkNumHeatsF
                End If
                For s = 1 To wrkNumHeatsF
                    NumLines(FirstFinal, s) = wrkNumLinesF(s)
                    If hasDoubleFinal() Then
                        NumLines(LastFinal, s) = wrkNumLinesF(s)
                    End If
                Next s
                closeOss = True
            End If
            Call PositionDataControls()
            pnl_FormData.AutoScrollPosition = New Point(0, Math.Abs(CurrentScrollPosition))
            DisableLineUpdates = False
        End If
        If Response <> DialogResult.Cancel Then
            Call ReleaseOpenForms1(Me.Name, 1, closeRace, closeTpi, closeDraw,
                closeFinals, closeOss, closeSigns, closeWorkers, closeTimeArena)
            Call ReleaseOpenForms2(Me.Name, 1, dropRace, dropTpi, dropDraw,
                dropFinals, dropOss, dropSigns, dropWorkers,
                dropTimeArena)
        End If
        If Response <> DialogResult.Cancel Then
            FinalCheckForTieBreaks = True
            FormIsSaved(5) = True
            FormHasMandentoryData(1, 5) = True
            WriteCompFile(sp_CompFileName)
            F0.UpdateMainMenuItems9()
            Call DumpSnapShot("HeatNumChange")
            Call DumpControlCoordinates()
        End If
        Call UA.AddNewUserActivity(UserActivityName, Response)
        lbl_Final(wrkNumHeatsF).Focus()

    End Sub

    Private Sub hdlr_btn_DelFinal_ClickOLD(ByVal Sender As Object, ByVal e As EventArgs)

        ShowInitMsg = False

        Dim CurrentScrollPosition As Integer = Me.pnl_FormData.AutoScrollPosition.Y
        Me.pnl_FormData.AutoScrollPosition = New Point(0, 0)

        ComboBoxExecuteCode = False

        If wrkNumHeatsF > 1 Then

            Call DelOneFinal(wrkNumHeatsF)

            wrkNumLinesF(wrkNumHeatsF) = 0
            wrkNumHeatsF = wrkNumHeatsF - 1

            ReDim Preserve wrkNumLinesF(wrkNumHeatsF)

            Call UppdateLinesUsed()
            Call PositionDataControls()

            Call DumpSnapShot("HeatNumChange")

            If SelectedConfiguration <> "LowerFinals" Then
                Call UpdateHeaderRadioButtens("")
            End If


        Else

            LineC = "The A-Final can not be Removed"
            Line1 = "It is not possible to remove all the Finals." & vbNewLine
            Line2 = "At least one Final (the A-Final) must exist for this competition."
            MessageBox.Show(Line1 & Line2, LineC, MessageBoxButtons.OK, MessageBoxIcon.Information)

        End If


        Me.pnl_FormData.AutoScrollPosition = New Point(0, Math.Abs(CurrentScrollPosition))
        Me.lbl_Final(1).Focus()

    End Sub


    ''' <summary>
    ''' Shared SelectedIndexChanged handler for every semi-final and final combo. The combo's
    ''' AccessibleName holds its row number and AccessibleDescription says "Semi-Final" or "Final";
    ''' both are set in AddOneSF/AddOneFinal. The new value goes into the matching working slot, is
    ''' synced across the four locked rows in lower-finals mode, and is stored if the layout
    ''' validates.
    ''' </summary>
    Private Sub hdlr_cbox_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs)

        ' Changes made by code, not by the user, are ignored here.
        If DisableLineUpdates Then Exit Sub

        Dim Response As DialogResult = DialogResult.None
        Dim closeRace As Boolean = False
        Dim closeTpi As Boolean = False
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
        Dim dropWorkers As Boolean = False
        Dim dropTimeArena As Boolean = False
        Dim CloseForm(sp_TotNumFormsInSlot) As String
        Dim UserActivityName As String = "Adding or Deleting a Line"

        If SemiFinalsStarted() Or FinalsStarted() Then
            PreFormsClosedMsg()
            Response = DialogResult.Cancel
        End If
        If Response <> DialogResult.Cancel Then

            If FormIsSaved(14) Then
                closeTimeArena = True
            End If
            If dropRace Or dropTpi Or dropDraw Or
            dropFinals Or dropOss Then
                Dim frm_SaveConfirm As New frm_SaveConfirm1a(Me.Name, dropRace, dropTpi,
                                            dropDraw, dropFinals,
                                            dropOss, CloseForm)
                Response = frm_SaveConfirm.ShowDialog()
                frm_SaveConfirm.Dispose()
            End If
        End If

        ' On cancel, every combo is put back to the stored NumLines values, with updates
        ' suppressed so this does not re-enter the handler.
        If Response = DialogResult.Cancel Then                          'restore the values to the boxes
            DisableLineUpdates = True
            If NumSemiFinals = 1 Then
                For s = 1 To NumHeats(FirstSemiFinal)
                    cbox_SF(s).Text = CStr(NumLines(FirstSemiFinal, s))
                Next
            End If
            For s = 1 To NumHeats(FirstFinal)
                cbox_Final(s).Text = CStr(NumLines(FirstFinal, s))
            Next
            DisableLineUpdates = False
        End If


        If Response <> DialogResult.Cancel Then

            Dim CurrentScrollPosition As Integer = Me.pnl_FormData.AutoScrollPosition.Y
            ' The combo items are the integers 1..MaxNumLines, so the selected Text converts to a
            ' line count.
            Dim cboxNewNumLinesValue As Integer = CInt(DirectCast(sender, ComboBox).Text)
            Dim cboxSfOrF As Integer = CInt(DirectCast(sender, ComboBox).AccessibleName)
            Dim SandOrF As String = DirectCast(sender, ComboBox).AccessibleDescription

            If SandOrF = "Semi-Final" Then
                wrkNumLinesSF(cboxSfOrF) = cboxNewNumLinesValue
            End If

            If SandOrF = "Final" Then
                wrkNumLinesF(cboxSfOrF) = cboxNewNumLinesValue
            End If


            ' Lower finals keep semi-finals 1 and 2 and finals A and B equal. A change in any row
            ' numbered 1 or 2 is copied to the other three. Example: choosing 7 in semi-final 1
            ' sets semi-final 2, A and B to 7; only the row the user changed is skipped. A change
            ' in the C-final or below is not synced.
            If LowerFinals Then
                DisableLineUpdates = True
                If cboxSfOrF <= 2 Then
                    If cboxSfOrF <> 1 Or SandOrF <> "Semi-Final" Then cbox_SF(1).Text = CStr(cboxNewNumLinesValue)
                    If cboxSfOrF <> 2 Or SandOrF <> "Semi-Final" Then cbox_SF(2).Text = CStr(cboxNewNumLinesValue)

                    cbox_Final(1).Text = CStr(cboxNewNumLinesValue)
                    cbox_Final(2).Text = CStr(cboxNewNumLinesValue)


                    Dim Caption As String = "Lines have been Synced"
                    Dim MsgTxt As String = "It is mandentory that the Number of Lines" & _
                        " in the two Semi-Finals and the A & B Finals stay the same" & nl2 & _
                        "Number of Lines in the two Semi-Finals and the A & B Finals" & _
                        " have therefor been synced with the new value you entered."
                    gpMsgBox(MsgTxt, Caption, gpMsgBoxButtons.OK, gpMsgBoxIcon.Information, 1)

                    wrkNumLinesSF(1) = cboxNewNumLinesValue
                    wrkNumLinesSF(2) = cboxNewNumLinesValue
                    wrkNumLinesF(1) = cboxNewNumLinesValue
                    wrkNumLinesF(2) = cboxNewNumLinesValue

                End If
                DisableLineUpdates = False

            End If

            ' Only a valid layout reaches the shared tables; a double final mirrors the finals
            ' into LastFinal, and InitRaces4 fills new empty heats.
            If CurrentConfigVerified() Then

                NumHeats(FirstSemiFinal) = wrkNumHeatsSF
                For s = 1 To wrkNumHeatsSF
                    NumLines(FirstSemiFinal, s) = wrkNumLinesSF(s)
                Next s

                NumHeats(FirstFinal) = wrkNumHeatsF
                If hasDoubleFinal() Then
                    NumHeats(LastFinal) = wrkNumHeatsF
                End If

                For s = 1 To wrkNumHeatsF
                    NumLines(FirstFinal, s) = wrkNumLinesF(s)
                    If hasDoubleFinal() Then
                        NumLines(LastFinal, s) = wrkNumLinesF(s)
                    End If
                Next s

                closeOss = True
                Call InitRaces4()

            End If
            Call UppdateLinesUsed()

            closeOss = True

            Me.pnl_FormData.AutoScrollPosition = New Point(0, Math.Abs(CurrentScrollPosition))

        End If

        If Response <> DialogResult.Cancel Then
            Call ReleaseOpenForms1(Me.Name, 1, closeRace, closeTpi, closeDraw,
                closeFinals, closeOss, closeSigns, closeWorkers, closeTimeArena)
            Call ReleaseOpenForms2(Me.Name, 1, dropRace, dropTpi, dropDraw,
                dropFinals, dropOss, dropSigns, dropWorkers,
                dropTimeArena)
        End If

        If Response <> DialogResult.Cancel Then
            FinalCheckForTieBreaks = True
            FormIsSaved(5) = True
            FormHasMandentoryData(1, 5) = True
            WriteCompFile(sp_CompFileName)
            F0.UpdateMainMenuItems9()
            Call DumpSnapShot("LineNumChange")
        End If

        Call UA.AddNewUserActivity(UserActivityName, Response)

    End Sub

    ''' <summary>
    ''' Hides every row of all six control arrays without disposing them. Count is the upper bound +
    ''' 1 because slot 0 exists, so the loops cover slots 1..upper bound. Each Try covers an array
    ''' that was never created, as happens with the semi-final arrays when there are no semi-finals.
    ''' </summary>
    Private Sub ResetComboBoxes()

        'Routine hides all current defined labels and comboboxes

        Try
            For s = 1 To lbl_SF.Count - 1
                lbl_SF(s).Visible = False
            Next
        Catch ex As Exception

        End Try


        Try
            For s = 1 To cbox_SF.Count - 1
                cbox_SF(s).Visible = False
            Next
        Catch ex As Exception

        End Try


        Try
            For s = 1 To lbl_SF2.Count - 1
                lbl_SF2(s).Visible = False
            Next
        Catch ex As Exception

        End Try

        Try
            For s = 1 To lbl_Final.Count - 1
                lbl_Final(s).Visible = False
            Next
        Catch ex As Exception

        End Try


        Try
            For s = 1 To cbox_Final.Count - 1
                cbox_Final(s).Visible = False
            Next
        Catch ex As Exception

        End Try


        Try
            For s = 1 To lbl_Final2.Count - 1
                lbl_Final2(s).Visible = False
            Next
        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Shows row Y of the semi-final column, creating its controls when needed. Reading lbl_SF(Y)
    ''' throws when the array is Nothing or Y is past its end, and the Catch then grows the array to
    ''' Y and builds the control. Every caller adds rows in ascending order, so each new index is
    ''' one past the end.
    ''' </summary>
    Private Sub AddOneSF(ByVal Y As Integer)

        Try
            lbl_SF(Y).Visible = True
        Catch ex As Exception
            ReDim Preserve lbl_SF(Y)
            lbl_SF(Y) = New Label
            lbl_SF(Y).AutoSize = True
            lbl_SF(Y).Text = "Semi Final " & CStr(Y)
            lbl_SF(Y).Font = cboxFont
            Me.pnl_FormData.Controls.Add(lbl_SF(Y))
        End Try

        Try
            cbox_SF(Y).Visible = True
        Catch ex As Exception
            ReDim Preserve cbox_SF(Y)
            cbox_SF(Y) = New ComboBox
            ' Row number and kind are stored on the combo so the shared change handler knows which
            ' working slot to update.
            cbox_SF(Y).AccessibleName = CStr(Y)
            cbox_SF(Y).AccessibleDescription = "Semi-Final"
            cbox_SF(Y).Width = 45
            ' DropDownList limits input to the listed values 1..MaxNumLines, so the change handler
            ' can always convert Text to an integer once a value is chosen.
            cbox_SF(Y).DropDownStyle = ComboBoxStyle.DropDownList
            cbox_SF(Y).Font = cboxFont
            AddHandler cbox_SF(Y).SelectedIndexChanged, AddressOf hdlr_cbox_SelectedIndexChanged
            Me.pnl_FormData.Controls.Add(cbox_SF(Y))
            For i = 1 To GlobVar.MaxNumLines
                cbox_SF(Y).Items.Add(i)
            Next
        End Try

        Try
            lbl_SF2(Y).Visible = True
        Catch ex As Exception
            ReDim Preserve lbl_SF2(Y)
            lbl_SF2(Y) = New Label
            lbl_SF2(Y).AutoSize = True
            lbl_SF2(Y).Text = "lines"
            lbl_SF2(Y).Font = cboxFont
            Me.pnl_FormData.Controls.Add(lbl_SF2(Y))
        End Try


    End Sub

    ''' <summary>
    ''' Removes and disposes the three controls of row Y and shrinks each array to Y − 1; any slot
    ''' above Y is dropped as well, so callers pass the highest index they want removed.
    ''' </summary>
    Private Sub DelOneSF(ByVal Y As Integer)

        Me.pnl_FormData.Controls.Remove(lbl_SF(Y))
        lbl_SF(Y).Dispose()
        lbl_SF(Y) = Nothing
        ReDim Preserve lbl_SF(Y - 1)

        Me.pnl_FormData.Controls.Remove(cbox_SF(Y))
        cbox_SF(Y).Dispose()
        cbox_SF(Y) = Nothing
        ReDim Preserve cbox_SF(Y - 1)

        Me.pnl_FormData.Controls.Remove(lbl_SF2(Y))
        lbl_SF2(Y).Dispose()
        lbl_SF2(Y) = Nothing
        ReDim Preserve lbl_SF2(Y - 1)

    End Sub

    ''' <summary>
    ''' Shows or creates final row Y. Labels take their letter from FinalLetter up to 26, and ".."
    ''' beyond that.
    ''' </summary>
    Private Sub AddOneFinal(ByVal Y As Integer)

        Dim s As String

        Try
            lbl_Final(Y).Visible = True
        Catch ex As Exception
            If Y <= 26 Then s = FinalLetter(Y) Else s = ".."
            ReDim Preserve lbl_Final(Y)
            lbl_Final(Y) = New Label
            lbl_Final(Y).Font = cboxFont
            lbl_Final(Y).Text = s & "-Final:"
            lbl_Final(Y).AutoSize = True
            Me.pnl_FormData.Controls.Add(lbl_Final(Y))
        End Try


        Try
            cbox_Final(Y).Visible = True
            ' A re-shown B-final combo is turned back on, since lower-finals mode may have
            ' disabled it; callers that need it locked disable it again afterwards.
            If Y = 2 Then
                cbox_Final(Y).Enabled = True
            End If
        Catch ex As Exception
            ReDim Preserve cbox_Final(Y)
            cbox_Final(Y) = New ComboBox
            cbox_Final(Y).AccessibleName = CStr(Y)
            cbox_Final(Y).AccessibleDescription = "Final"
            cbox_Final(Y).Width = 45
            cbox_Final(Y).Font = cboxFont
            cbox_Final(Y).DropDownStyle = ComboBoxStyle.DropDownList
            AddHandler cbox_Final(Y).SelectedIndexChanged, AddressOf hdlr_cbox_SelectedIndexChanged
            Me.pnl_FormData.Controls.Add(cbox_Final(Y))
            For i = 1 To GlobVar.MaxNumLines
                cbox_Final(Y).Items.Add(i)
            Next
            ' An empty item is added briefly so Text can be set to "", then removed; this leaves
            ' the new combo with no value, which CurrentConfigVerified reports as an empty final.
            cbox_Final(Y).Items.Add("")
            cbox_Final(Y).Text = ""
            cbox_Final(Y).Items.Remove("")

        End Try

        Try
            lbl_Final2(Y).Visible = True
        Catch ex As Exception
            ReDim Preserve lbl_Final2(Y)
            lbl_Final2(Y) = New Label
            lbl_Final2(Y).AutoSize = True
            lbl_Final2(Y).Text = "lines"
            lbl_Final2(Y).Font = cboxFont
            Me.pnl_FormData.Controls.Add(lbl_Final2(Y))

        End Try

    End Sub

    Private Sub DelOneFinal(ByVal Y As Integer)

        'Deletes evrything
        '===============================================

        Me.pnl_FormData.Controls.Remove(lbl_Final(Y))
        lbl_Final(Y).Dispose()
        lbl_Final(Y) = Nothing
        ReDim Preserve lbl_Final(Y - 1)

        Me.pnl_FormData.Controls.Remove(cbox_Final(Y))
        cbox_Final(Y).Dispose()
        cbox_Final(Y) = Nothing
        ReDim Preserve cbox_Final(Y - 1)

        Me.pnl_FormData.Controls.Remove(lbl_Final2(Y))
        lbl_Final2(Y).Dispose()
        lbl_Final2(Y) = Nothing
        ReDim Preserve lbl_Final2(Y - 1)


    End Sub

    ''' <summary>
    ''' Auto-test only: writes the screen coordinates of each combo's centre to a fixed file, one
    ''' line per combo. The name is padded to column 70 and X to column 80, then Y follows. Nothing
    ''' is written while form 5 is still loading.
    ''' </summary>
    Private Sub DumpControlCoordinates()

        If tpAutoTest AndAlso sp_FormIsLoading(5) = False Then
            Using fsFile As New StreamWriter("D:\AutoTestTemp\ControlCoordinatesForm05.txt")

                Dim controlX, controlY As Integer
                Dim wrkPoint As Point
                Dim WriteString As String

                If NumSemiFinals = 1 Then
                    For j = 1 To cbox_SF.Count + 1
                        Try
                            ' PointToScreen turns the combo's centre into screen coordinates; any
                            ' slot that cannot be read is skipped by the empty Catch.
                            wrkPoint = New Point((cbox_SF(j).Width / 2), (cbox_SF(j).Height / 2))
                            controlX = cbox_SF(j).PointToScreen(wrkPoint).X
                            controlY = cbox_SF(j).PointToScreen(wrkPoint).Y
                            WriteString = "cbox_SF(" & j & ")".PadRight(70, " ")
                            WriteString = Microsoft.VisualBasic.Left(WriteString, 70) & CStr(controlX).PadRight(10, " ")
                            WriteString = Microsoft.VisualBasic.Left(WriteString, 80) & CStr(controlY)
                            fsFile.WriteLine(WriteString)
                        Catch ex As Exception

                        End Try
                    Next j
                End If

                'Final
                If NumFinals > 0 Then
                    For j = 1 To cbox_Final.Count + 1
                        Try
                            wrkPoint = New Point((cbox_Final(j).Width / 2), (cbox_Final(j).Height / 2))
                            controlX = cbox_Final(j).PointToScreen(wrkPoint).X
                            controlY = cbox_Final(j).PointToScreen(wrkPoint).Y
                            WriteString = "cbox_Final(" & FromNumberToLetter(j) & ")".PadRight(70, " ")
                            WriteString = Microsoft.VisualBasic.Left(WriteString, 70) & CStr(controlX).PadRight(10, " ")
                            WriteString = Microsoft.VisualBasic.Left(WriteString, 80) & CStr(controlY)
                            fsFile.WriteLine(WriteString)
                        Catch ex As Exception

                        End Try
                    Next j
                End If

            End Using
        End If

    End Sub

    ''' <summary>
    ''' Maps 1..26 to "A".."Z" through Chr(64 + n); for example, 3 gives "C". Any other number
    ''' leaves the result Nothing and is reported in auto-test.
    ''' </summary>
    Private Function FromNumberToLetter(ByVal number As Integer) As String

        Dim i As Integer

        For i = 1 To 26                                 'lar oss gå fra A til Z
            If i = number Then
                FromNumberToLetter = Chr(64 + i)
                GoTo done
            End If
        Next i

        'Burde ikke komme hit...
        If tpAutoTest Then
            MsgBox("Internal ERROR in FromNumberToLetter()")
        End If

done:


    End Function

    ''' <summary>
    ''' Runs only once form 6 has been saved. For each heat from 2 upward, an empty race heat copies
    ''' the race list of the heat before it, so a run of empty heats all inherit the last filled
    ''' one. Example: heat 2 has 3 races and heats 3 and 4 are empty, so both get those 3 races.
    ''' </summary>
    Private Sub InitRaces4()

        If FormIsSaved(6) = False Then Exit Sub

        Dim s As Integer
        Dim i As Integer

        Dim SF As Integer = 0

        If hasSemiFinal() Then

            SF = FirstSemiFinal()

            ' Works on the first semi-final session; heats are taken from the working count, not
            ' the stored one.
            For s = 2 To wrkNumHeatsSF
                If OsxNumRaces(SF, s) < 1 Then                      'An empty Semi Raceheat
                    OsxNumRaces(SF, s) = OsxNumRaces(SF, s - 1)
                    For i = 1 To OsxNumRaces(SF, s)
                        OsxRaces(SF, s, i) = OsxRaces(SF, s - 1, i)
                    Next
                End If
            Next

        End If

        If hasFinal() Then

            SF = FirstFinal()

            For s = 2 To wrkNumHeatsF
                If OsxNumRaces(SF, s) < 1 Then                      'An empty Final Raceheat
                    OsxNumRaces(SF, s) = OsxNumRaces(SF, s - 1)
                    ' In a double final the session after FirstFinal gets the same count and
                    ' races, so both finals stay identical.
                    If hasDoubleFinal() Then
                        OsxNumRaces(SF + 1, s) = OsxNumRaces(SF, s)     'add second Final raceheat
                    End If
                    For i = 1 To OsxNumRaces(SF, s)

                        OsxRaces(SF, s, i) = OsxRaces(SF, s - 1, i)
                        If hasDoubleFinal() Then
                            OsxRaces(SF + 1, s, i) = OsxRaces(SF, s, i)     'add same raceheat to second Final
                        End If

                    Next
                End If
            Next

        End If


    End Sub

    ''' <summary>
    ''' Shows the Lower Finals box only when there are semi-finals, with the middle line reading
    ''' "IS" or "is NOT" according to the stored LowerFinals flag.
    ''' </summary>
    Private Sub ResetLowerFinalInfo()

        If NumSemiFinals = 0 Then
            Me.tbox_Info11.Visible = False
            Me.tbox_Info12.Visible = False
            Me.tbox_Info13.Visible = False
        ElseIf NumSemiFinals = 1 Then
            Me.tbox_Info11.Visible = True
            Me.tbox_Info12.Visible = True
            Me.tbox_Info13.Visible = True
            If LowerFinals = False Then
                Me.tbox_Info12.Text = "is NOT"
            Else
                Me.tbox_Info12.Text = "IS"
            End If
        End If

    End Sub

    Private Sub UppdateLinesUsed()

    End Sub

    ''' <summary>
    ''' Auto-test only: writes the current working layout, as shown in the combos, to the first
    ''' unused numbered snapshot file in the print folder. An empty combo is written as 0 lines.
    ''' </summary>
    Private Sub DumpSnapShot(ByVal SnapType As String)

        If tpAutoTest Then

            '----------------------------------------------------------------------------------
            'Ensure that Print Folder (and all its parents) do exist in the file system
            '----------------------------------------------------------------------------------
            Try
                ' CreateDirectory also creates any missing parent folders and does nothing if the
                ' folder already exists.
                Directory.CreateDirectory(spFullPrintFolderName)
            Catch ex As Exception
                MsgBox(ex.Message)
            End Try

            Dim FirstTime As Boolean = False
            Dim SeqNumber As Integer = 0
            Dim WorkFilename As String = ""
            ' Tries sequence numbers 1, 2, 3, ... until a file name is free, so earlier snapshots
            ' are never overwritten.
            Do While FirstTime = False
                SeqNumber = SeqNumber + 1
                WorkFilename = spFullPrintFolderName & _
                        "SnapShotSpecify(Semi-)Finals " & SeqNumber & ".txt"
                Dim FInfo As New FileInfo(WorkFilename)
                If FInfo.Exists = False Then
                    FirstTime = True
                End If
            Loop

            Dim i As Integer
            Dim FinalNameLetter, TmpHeatNum As String

            Using objWriter As New StreamWriter(WorkFilename)

                objWriter.WriteLine("This file containes a snapshot of the current " &
                                "unsaved configuration of the (Semi-)Finals.")

                ' SnapType picks the reason line; any other value writes no reason line.
                If SnapType = "ConfigChange" Then
                    objWriter.WriteLine("Reason for Dump: Configuration has changed")
                End If
                If SnapType = "HeatNumChange" Then
                    objWriter.WriteLine("Reason for Dump: Number of Heats have changed")
                End If
                If SnapType = "LineNumChange" Then
                    objWriter.WriteLine("Reason for Dump: Number of Lines have changed")
                End If

                objWriter.WriteLine()

                objWriter.WriteLine("Selected Configuration = " & SelectedConfiguration)

                If NumSemiFinals = 1 Then
                    objWriter.WriteLine()
                    For i = 1 To wrkNumHeatsSF
                        If cbox_SF(i).Text = "" Then
                            TmpHeatNum = "0"
                        Else
                            TmpHeatNum = cbox_SF(i).Text
                        End If
                        objWriter.WriteLine("Semi-Final " & CStr(i) & ": " &
                                            TmpHeatNum & " lines")
                    Next i
                End If

                objWriter.WriteLine()
                For i = 1 To wrkNumHeatsF
                    If i <= 26 Then FinalNameLetter = FinalLetter(i) Else FinalNameLetter = ".."
                    If cbox_Final(i).Text = "" Then
                        TmpHeatNum = "0"
                    Else
                        TmpHeatNum = cbox_Final(i).Text
                    End If
                    objWriter.WriteLine("     " & FinalNameLetter & "-Final: " &
                                        TmpHeatNum & " lines")
                Next i

                objWriter.WriteLine()

            End Using

        End If


    End Sub

    ''' <summary>
    ''' Validates the working layout and sets tbox_Info1..3 to match. Hard errors leave red text and
    ''' return False, and callers then keep the shared tables unchanged. Unusual but allowed layouts
    ''' get blue "not recommended" text and return True. Regular layouts get black text and return
    ''' True. LineC/Line1..9 are rebuilt on each call.
    ''' </summary>
    Private Function CurrentConfigVerified() As Boolean

        Dim wrkSFLines As Integer
        Dim wrkFLines As Integer
        Dim M1 As String = "This Configuration is not valied!"
        Dim M2 As String = "This Configuration is not Recomended or commonly used!"
        Dim M3 As String = "This Configuration can NOT be saved and will NOT be used for the Score Sheets"
        Dim M4 As String = "This Configuration has been saved and will be used for the Score Sheets"
        Dim M5 As String = "This Configuration has been saved and will be used for the Score Sheets"

        ' Total lines over all semi-finals and all finals; the locals start at 0.
        If NumSemiFinals = 1 Then
            For s = 1 To wrkNumHeatsSF
                wrkSFLines = wrkSFLines + wrkNumLinesSF(s)
            Next s
        End If
        For s = 1 To wrkNumHeatsF
            wrkFLines = wrkFLines + wrkNumLinesF(s)
        Next s

        LineC = ""
        Line1 = ""
        Line2 = ""
        Line3 = ""
        Line4 = ""
        Line5 = ""
        Line6 = ""
        Line7 = ""
        Line8 = ""
        Line9 = ""

        ' The text is red and says "not valid" until every hard check has passed.
        tbox_Info1.ForeColor = Color.Red
        tbox_Info2.ForeColor = Color.Red
        tbox_Info3.ForeColor = Color.Red

        tbox_Info1.Text = M1
        tbox_Info2.Text = Nothing
        tbox_Info3.Text = M3

        If NumSemiFinals = 1 Then

            For s = 1 To wrkNumHeatsSF
                ' A row whose combo has no value (for example one just added) fails first, before
                ' the sums are compared.
                If cbox_SF(s).Text = "" Then
                    LineC = "Empty Semi-Finals are not allowed" & nl2
                    Line1 = "One or more of the Semi-Finals have no Lines." & nl
                    Line2 = "Semi-Finals with no lines must be removed or Lines must be specified for it."
                    tbox_Info2.Text = "One or more of the Semi-Finals have no Lines"
                    Return False
                End If
            Next

            For s = 1 To wrkNumHeatsSF
                ' The combos cannot go past MaxNumLines, so in auto-test this stops the program at
                ' once; otherwise it is reported like the other errors.
                If wrkNumLinesSF(s) > GlobVar.MaxNumLines Then
                    If tpAutoTest Then
                        MsgBox("We have an impossible Error (1)!")
                        End
                    End If
                    LineC = "Semi-Final has to many Lines" & nl2
                    Line1 = "One or more Semi-Finals have to many lines!" &
                        " Only " & CStr(GlobVar.MaxNumLines) & " is allowed."
                    tbox_Info2.Text = "One or more Semi-Finals have to many lines!" &
                        " Only " & CStr(GlobVar.MaxNumLines) & " is allowed"
                    Return False
                End If
            Next

            ' The semi-finals together cannot hold more lines than there are participants.
            If wrkSFLines > TotNumTPIs() Then
                LineC = "To may lines in the Semi-Finals!" & nl2
                Line1 = "The number of Lines in the Semi-Final must not be higher than for the Sessions."
                tbox_Info2.Text = "The number of Lines in the Semi-Final must not be " &
                                "higher than for the Last Session (" & _
                                CStr(TotNumLines(LastSession)) & " " & _
                                DisplayTypePlural(False) & ")."
                Return False
            End If

        End If

        For s = 1 To wrkNumHeatsF
            If cbox_Final(s).Text = "" Then
                LineC = "Empty Finals are not allowed" & nl2
                Line1 = "One or more of the Finals have no Lines." & nl
                Line2 = "Finals with no lines must be removed or Lines must be specified for it."
                tbox_Info2.Text = "One or more of the Finals have no Lines"
                Return False
            End If
        Next

        For s = 1 To wrkNumHeatsF
            If wrkNumLinesF(s) > GlobVar.MaxNumLines Then
                If tpAutoTest Then
                    MsgBox("We have an impossible Error (2)!")
                    End
                End If
                LineC = "Final has to many Lines" & nl2
                Line1 = "One or more Finals have to many lines!" &
                        " Only " & CStr(GlobVar.MaxNumLines) & " is allowed."
                tbox_Info2.Text = "One or more Finals have to many lines!" &
                    " Only " & CStr(GlobVar.MaxNumLines) & " is allowed"
                Return False
            End If
        Next

        ' The finals cannot hold more lines than there are participants. Without lower finals they
        ' also cannot hold more than the semi-finals. Example: semi-finals 8 + 8 and finals 8 + 9
        ' fail, since 17 > 16.
        If wrkFLines > TotNumTPIs() Then
            LineC = "To may lines in the Finals!" & nl2
            Line1 = "The number of Lines in the Final must not be higher than for the Sessions."
            tbox_Info2.Text = "The number of Lines in the Final must not be " &
                            "higher than for the Last Session (" & _
                            CStr(TotNumLines(LastSession)) & " " & _
                            DisplayTypePlural(False) & ")."
            Return False
            '============================================================================================
            'Normal LowerFinals=false case in which there are ONE SF
        ElseIf NumSemiFinals = 1 And wrkLowerFinals = False Then
            If wrkFLines > wrkSFLines Then
                LineC = "To may lines in the Finals!" & nl2
                Line1 = "The number of Lines in the Final must not be higher than for the Semi-Finals."
                tbox_Info2.Text = "The number of Lines in the Final must not be " &
                            "higher than for the Semi-Finals (" & _
                            CStr(TotNumLines(FirstSemiFinal)) & " " & _
                            DisplayTypePlural(False) & ")."
                Return False
            End If
            '============================================================================================
            ' If wrkLowerFinals = true then.....

        ElseIf NumSemiFinals = 1 And wrkLowerFinals = True Then

            ' Lower finals need exactly two semi-finals, at least A and B finals, and equal lines
            ' in semi-finals 1 and 2 and finals A and B. The add/remove guards and the line
            ' syncing normally prevent the first and last of these.
            If wrkNumHeatsSF <> 2 Then
                If tpAutoTest Then
                    MsgBox("We have an impossible Error (3)!")
                    End
                End If
                LineC = "Semi-Finals must have two heats" & nl2
                Line1 = "It is mandentory that the Semi-Finals must have two heats!"
                tbox_Info2.Text = "It is mandentory that the Semi-Finals must have two heats!"
                Return False
            End If

            If wrkNumHeatsF < 2 Then
                LineC = "A & B Finals must be present" & nl2
                Line1 = "It is mandentory that the A & B Finals are present!"
                tbox_Info2.Text = "It is mandentory that the A & B Finals are present!"
                Return False
            End If

            If wrkNumLinesSF(1) <> wrkNumLinesSF(2) Or _
                wrkNumLinesSF(1) <> wrkNumLinesF(1) Or _
                wrkNumLinesSF(1) <> wrkNumLinesF(2) Then
                If tpAutoTest Then
                    MsgBox("We have an impossible Error (4)!")
                    End
                End If
                LineC = "Lines in Semi-Finals and Finals must be the same" & nl2
                Line1 = "It is mandentory that the number of Lines in the 2 Semi-Finals and the A/B Finals must be the same"
                tbox_Info2.Text = "It is mandentory that the number of Lines in the 2 Semi-Finals and the A/B Finals must be the same"
                Return False
            End If

            '============================================================================================
        End If


        ' Every hard rule has passed; from here the result is True and only the colour and wording
        ' vary.
        tbox_Info1.ForeColor = Color.Blue
        tbox_Info2.ForeColor = Color.Blue
        tbox_Info3.ForeColor = Color.Blue

        tbox_Info1.Text = M2
        tbox_Info2.Text = Nothing
        tbox_Info3.Text = M4

        LineC = "Please verify Configuration" & nl2
        Line1 = "The configuration you have choosen is not commonly used." & nl
        Line8 = "Please verify that you intend to use this configuration " & _
                "and that it was not choosen by mistake." & nl
        Line9 = "Press OK to use this configuration or Cancel to correct it."


        If NumSemiFinals = 0 Then

            ' Without semi-finals, fewer final lines than participants is allowed but shown in
            ' blue. Example: 20 participants and finals 8, 8, 3 (19 lines) give the blue warning.
            If wrkFLines < TotNumTPIs() Then
                Line2 = "All lines should be used in the Final if there are no Semi-Finals." & nl
                If tbox_Info2.Text IsNot Nothing Then tbox_Info2.Text = tbox_Info2.Text & nl
                tbox_Info2.Text = tbox_Info2.Text & "Unless some partisipants have withdrawn from the " & _
                                "competition, the total number of Lines in the Finals should be" & _
                                " equal to what were used for the Last Session (" & _
                                CStr(TotNumLines(LastSession)) & " " & _
                                DisplayTypePlural(False) & ")."

                Return True
            End If
            '================================================================================================
        ElseIf NumSemiFinals = 1 And wrkLowerFinals = False Then
            ' Any departure from two equal semi-finals and a single A-final of the same size adds
            ' a blue warning line to tbox_Info2 but still returns True.
            Dim FoundConfigError As Boolean = False
            If wrkNumHeatsSF <> 2 Then
                FoundConfigError = True
                Line2 = "There should be only 2 Semi-Finals." & nl
                If tbox_Info2.Text IsNot Nothing Then tbox_Info2.Text = tbox_Info2.Text & nl
                tbox_Info2.Text = tbox_Info2.Text & "There should be only 2 Semi-Finals."
            End If
            If wrkNumHeatsF <> 1 Then
                FoundConfigError = True
                Line3 = "There should be only one Final (the A-Final)" & nl
                If tbox_Info2.Text IsNot Nothing Then tbox_Info2.Text = tbox_Info2.Text & nl
                tbox_Info2.Text = tbox_Info2.Text & "There should be only one Final (the A-Final)"
            End If
            If wrkNumHeatsSF = 2 And wrkNumHeatsF = 1 Then
                If (wrkNumLinesSF(1) <> wrkNumLinesF(1)) Or (wrkNumLinesSF(2) <> wrkNumLinesF(1)) Then
                    FoundConfigError = True
                    Line4 = "Number of Lines in the 2 Semi-Finals and and the A-final should be identical." & nl
                    If tbox_Info2.Text IsNot Nothing Then tbox_Info2.Text = tbox_Info2.Text & nl
                    tbox_Info2.Text = tbox_Info2.Text & "Number of Lines in the 2 Semi-Finals and and the A-final should be identical."
                End If
            End If

            If FoundConfigError = True Then
                Return True
            End If
            '================================================================================================
        ElseIf NumSemiFinals = 1 And wrkLowerFinals = True Then

            ' In lower-finals mode, finals with fewer lines than participants are warned about,
            ' not rejected.
            If wrkFLines < TotNumTPIs() Then
                Line2 = "Unless some partisipants have withdrawn from the " & _
                        "competition, the total number of Lines in the Finals should be " & _
                        "equal to what were used for the Sessions." & nl2
                If tbox_Info2.Text IsNot Nothing Then tbox_Info2.Text = tbox_Info2.Text & nl
                tbox_Info2.Text = tbox_Info2.Text & "Unless some partisipants have withdrawn from the " & _
                            "competition, the total number of Lines in the Finals should be" & _
                            " equal to what were used for the Last Session (" & _
                            CStr(TotNumLines(LastSession)) & " " & _
                            DisplayTypePlural(False) & ")."

                Return True    'This is not a CONFIG ERROR and will NOT be prevented from take place
            End If


        End If


        ' Black text: the layout passed every check without warnings.
        tbox_Info1.ForeColor = Color.Black
        tbox_Info2.ForeColor = Color.Black
        tbox_Info3.ForeColor = Color.Black

        If NumSemiFinals = 0 Then
            tbox_Info1.Text = "This is the Standard Configuration (it may have been modified)"
        ElseIf NumSemiFinals = 1 Then
            If wrkLowerFinals = False Then
                tbox_Info1.Text = "This is the Standard Configuration NOT using Lower Finals (it may have been modified)"
            Else
                tbox_Info1.Text = "This is the Standard Configuration using Lower Finals (it may have been modified)"
            End If
        End If

        tbox_Info2.Text = Nothing
        tbox_Info3.Text = M5

        Return True

    End Function

    ''' <summary>
    ''' Frees this form's slot so the main program can open it again.
    ''' </summary>
    Private Sub frm_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed

        Call SetThisFormToNothing(formNum)

    End Sub

    ''' <summary>
    ''' Starts the animated move of the data panel. Clicks are ignored while a move is running, and
    ''' in auto-test an impossible starting position raises an internal error.
    ''' </summary>
    Private Sub btn_CtrlHigh_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_CtrlHigh.Click

        If MovePanel.InProgress Then Exit Sub

        If tpAutoTest Then
            If pnl_FormData.Location.Y >= pnl_FormCtrl.Location.Y Then Call InternalError(20200507010101)
        End If

        Call MovePanel.RePositionDataPanel(tmr_MoveDataPanelUp, tmr_MoveDataPanelDown, pnl_FormCtrl, pnl_FormData, _
                                           ControlTextHeight(lbl_CompName), "MoveDown")

    End Sub

    Private Sub btn_CtrlLow_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_CtrlLow.Click

        If MovePanel.InProgress Then Exit Sub

        If tpAutoTest Then
            If pnl_FormData.Location.Y <= pnl_FormCtrl.Location.Y Then Call InternalError(20200507010102)
        End If

        Call MovePanel.RePositionDataPanel(tmr_MoveDataPanelUp, tmr_MoveDataPanelDown, pnl_FormCtrl, pnl_FormData, _
                                           ControlTextHeight(lbl_CompName), "MoveUp")

    End Sub

    ''' <summary>
    ''' Clicking the header or the data panel moves the data panel only when it is not already in
    ''' the target position.
    ''' </summary>
    Private Sub pnl_FormHeader_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles pnl_FormHeader.Click

        If MovePanel.InProgress Then Exit Sub

        If pnl_FormData.Location.Y <= pnl_FormCtrl.Location.Y Then
            Call MovePanel.RePositionDataPanel(tmr_MoveDataPanelUp, tmr_MoveDataPanelDown, pnl_FormCtrl, pnl_FormData, _
                                               ControlTextHeight(lbl_CompName), "MoveDown")
        End If

    End Sub

    Private Sub pnl_FormData_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles pnl_FormData.Click

        If MovePanel.InProgress Then Exit Sub

        If pnl_FormData.Location.Y >= pnl_FormCtrl.Location.Y Then
            Call MovePanel.RePositionDataPanel(tmr_MoveDataPanelUp, tmr_MoveDataPanelDown, pnl_FormCtrl, pnl_FormData, _
                                               ControlTextHeight(lbl_CompName), "MoveUp")
        End If

    End Sub

    ''' <summary>
    ''' PageDown and PageUp move the data panel when it can move that way; SuppressKeyPress keeps
    ''' the key from also scrolling the focused control.
    ''' </summary>
    Private Sub Me_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown

        If MovePanel.InProgress Then Exit Sub

        If e.KeyCode = Keys.PageDown Then
            If pnl_FormData.Location.Y > pnl_FormCtrl.Location.Y Then Exit Sub
            e.SuppressKeyPress = True
            Call MovePanel.RePositionDataPanel(tmr_MoveDataPanelUp, tmr_MoveDataPanelDown, pnl_FormCtrl, pnl_FormData, _
                                               ControlTextHeight(lbl_CompName), "MoveDown")

        End If
        If e.KeyCode = Keys.PageUp Then
            If pnl_FormData.Location.Y >= pnl_FormCtrl.Location.Y Then
                e.SuppressKeyPress = True
                Call MovePanel.RePositionDataPanel(tmr_MoveDataPanelUp, tmr_MoveDataPanelDown, pnl_FormCtrl, pnl_FormData, _
                                                   ControlTextHeight(lbl_CompName), "MoveUp")
            End If
        End If

    End Sub

    Private Sub frm_TimeArena_SizeChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.SizeChanged

    End Sub

    '=======================================================================================================
    'MoveDataPanelUpTick  (12. Juni 2017)
    '=======================================================================================================
    Private Sub handler_MoveDataPanelUp_Tick(ByVal sender As Object, ByVal e As System.EventArgs)

        Call MovePanel.MoveDataPanelUpTick(sender, pnl_FormHeader, pnl_FormData, btn_CtrlHigh, btn_CtrlLow, _
                                           Me.ClientRectangle.Height, ControlTextHeight(lbl_CompName))

        If MovePanel.InProgress = False Then
            If FormIsSaved(5) Then
                ' The Up animation stores True here and the Down animation stores False, so the
                ' panel position is restored the next time the form opens.
                Comp.DataPanelStateHighForm5 = True
                Call SaveComp460x(spCompFolder & sp_CompFileName)
            End If
            Call DumpControlCoordinates()
        End If

    End Sub

    '=======================================================================================================
    'MoveDataPanelDownTick  (12. Juni 2017)
    '=======================================================================================================
    Private Sub handler_MoveDataPanelDown_Tick(ByVal sender As Object, ByVal e As System.EventArgs)

        Call MovePanel.MoveDataPanelDownTick(sender, pnl_FormHeader, pnl_FormCtrl, pnl_FormData, btn_CtrlHigh, btn_CtrlLow, _
                                             Me.ClientRectangle.Height, ControlTextHeight(lbl_CompName), _
                                             ControlTextHeight(lbl_CompPlaceDate))

        If MovePanel.InProgress = False Then
            If FormIsSaved(5) Then
                Comp.DataPanelStateHighForm5 = False
                Call SaveComp460x(spCompFolder & sp_CompFileName)
            End If
            Call DumpControlCoordinates()
        End If

    End Sub

    ''' <summary>
    ''' Auto-test buttons that trigger an internal error on purpose.
    ''' </summary>
    Private Sub btn_ForceInternalError_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btn_ForceInternalError.Click

        Call InternalError(20200218221300)

    End Sub

    Private Sub btn_ForceException_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_ForceException.Click

        ' File.Move with empty paths throws an ArgumentException, which exercises the program's
        ' exception handling.
        Call System.IO.File.Move("", "")

    End Sub

    Private Sub frm_Finals_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Me.Paint

        ' Auto-test only: draws a line marking the bottom of a laptop screen, measured from the
        ' form's top on screen.
        If tpAutoTest Then Call PaintLaptopBottomLine(Me.PointToScreen(New Point(0, 0)).Y, e)

    End Sub

    Private Sub InitRaces1(ByVal cS As Integer)

        End

    End Sub

    Private Sub InitRaces2(ByVal cS As Integer, ByVal cH As Integer)

        End

    End Sub

    Private Sub InitRaces3(ByVal cS As Integer)

        End

    End Sub

    ''' <summary>
    ''' Sets the form's result to Cancel and closes it.
    ''' </summary>
    Private Sub hdlr_btn_Cancel_Click(ByVal Sender As Object, ByVal e As EventArgs)

        DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()

    End Sub

    Private Sub hdlr_rbtn_All_MouseDown(ByVal Sender As Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub VerifyCustomConfig()

    End Sub


End Class
