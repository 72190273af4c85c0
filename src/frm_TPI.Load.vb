' Prepares the TPI form when it loads, is first shown and is activated, and lays out its
' control-button area. The Load handler stops the MDI client from repainting, sets fonts, language
' and race-type texts, chooses between clearing local data and clearing pending actions, builds
' the panels and styles the buttons. The Shown handler maximizes the form, clears
' sp_FormIsLoading(iTPI), turns repainting back on and runs the dump and verify routines.
' Activated records iTPI as the active form. FirstTimeLoad, Comp and the sp_ arrays carry state
' between these steps, so the redraw-off in Load must stay paired with the redraw-on in Shown.
Imports System.IO
Imports System.Runtime.InteropServices
Imports PdfSharp
Imports PdfSharp.Drawing
Imports PdfSharp.Pdf
Imports Excel = Microsoft.Office.Interop.Excel       ' add COM > Microsoft Excel 14.0 Object Library  reference
Imports GemBox.Spreadsheet

Partial Public Class frm_TPI
    Inherits System.Windows.Forms.Form

    'Alle Buttons sind Member dieser Klasse und werden initialisiert
    'im Laufe der Ausführung des on the fly erzeugten Panel Formulars


    ' ====== FORM LOADING ==========

    Private Sub frm_TPI_Load(
                            sender As Object,
                            e As System.EventArgs
                            ) Handles MyBase.Load

        ' Repainting of the MDI client stays off from here until Shown sends WM_SETREDRAW True, so
        ' the many control creations below are not drawn one by one.
        SendMessage(MyMdiClient.Handle, WM_SETREDRAW, False, 0)

        lbl_CompName.Font = New Font(spScreenFontName, spFormHeaderFontSizeLine1, FontStyle.Italic Or FontStyle.Bold)
        lbl_CompPlaceDate.Font = New Font(spScreenFontName, spFormHeaderFontSizeLine2, FontStyle.Italic Or FontStyle.Bold)

        InitializeMainFormsMainPanels(Me, pnl_FormHeader, pnl_FormCtrl, pnl_FormData)
        Me.KeyPreview = True

        ' FirstTimeLoad is True only when Comp holds no saved state for this form; later steps use
        ' it to choose between resetting the layout and keeping stored settings.
        If Comp.FormIsSaved(iTPI) Then
            FirstTimeLoad = False
        Else
            FirstTimeLoad = True
        End If

        ApplyLanguage()

        ' The loading flag for iTPI is expected to be True throughout Load; Shown sets it to False
        ' once the form is visible.
        If sp_FormIsLoading(iTPI) = False Then
            MsgBox("Internal ERROR, sp_FormIsLoading = False while loading!")
        End If

        Me.Text = ""
        ' Race-type-specific captions are chosen here, after ApplyLanguage has set the shared
        ' ones; a Comp.Type matching none of the three cases leaves these five controls with their
        ' earlier texts.
        Select Case Comp.Type
            Case raceTypeInd
                lbl_Heading.Text = txtComT031
                btn_AddNewUnit.Text = txtF03T301
                btn_DeleteDisplayedTPI.Text = txtF03T311
                btn_Sort.Text = txtF03T321
                btn_ReadUKForm.Text = txtF03T341
            Case raceTypePair
                lbl_Heading.Text = txtComT032
                btn_AddNewUnit.Text = txtF03T302
                btn_DeleteDisplayedTPI.Text = txtF03T312
                btn_Sort.Text = txtF03T322
                btn_ReadUKForm.Text = txtF03T342
            Case raceTypeTeam
                lbl_Heading.Text = txtComT033
                btn_AddNewUnit.Text = txtF03T303
                btn_DeleteDisplayedTPI.Text = txtF03T313
                btn_Sort.Text = txtF03T323
                btn_ReadUKForm.Text = txtF03T343
        End Select

        ' On an unsaved form the local form data is cleared before any panels are built from it.
        If Comp.FormIsSaved(iTPI) = False Then
            Comp.ClearComp460_Form3()  'clear local data, i.e. TPI nationality flag position to surrent TPI number
        End If

        If FirstTimeLoad = False Then
            Dim i As Integer
            ' GetUpperBound(1) is the upper bound of the second dimension, so Action and
            ' Parameter1/2 of row 1 are blanked from index 1 up; index 0 is left as it was.
            For i = 1 To sp_xAction.GetUpperBound(1)
                sp_xAction(1, i).Action = ""
                sp_xAction(1, i).Parameter1 = ""
                sp_xAction(1, i).Parameter2 = ""
            Next i
        End If


        ' The button panel is created and the data panels repositioned before the input panels,
        ' and on first load the layout is reset to Default before CreateInputPanels reads it.
        CreateTpiButtonPanel()
        RePos_FormDataButtonsPanel()
        RePos_FormDataInfoPanel()

        If FirstTimeLoad Then
            Call Comp.ResetF3Layout(LayoutForm3.Default)
        End If

        ' On a reload the checkbox mirrors the stored start-number setting; ConfigCtrlArea below
        ' sets the reconfigure button's visibility again from Comp.UseRiderStartNumbers, so that
        ' later assignment decides.
        If FirstTimeLoad = False Then
            chbox_UseStartNumbers.Checked = Comp.UseRiderStartNumbers
            btn_ReconfigureStartNumbers.Visible = True
        End If

        CreateInputPanels()
        ReDisplayPanels()

        ' With zero TPIs the info panel is hidden, since it has nothing to show.
        If Comp.TotNumTPIs = 0 Then
            pnl_FormDataInfo.Visible = False
        End If

        chbox_UseNationality.Checked = Comp.UseNationalFlags

        ConfigCtrlArea()

        ' In auto-test mode two 20-pixel buttons get click handlers; they are not placed in any
        ' Controls collection here.
        If tpAutoTest Then
            btn_AHK1 = New Button
            btn_AHK1.Text = "btn_AHK1"
            btn_AHK1.Width = 20
            AddHandler btn_AHK1.Click, AddressOf Handler_btn_AHK1_Click
            btn_AHK2 = New Button
            btn_AHK2.Text = "btn_AHK2"
            btn_AHK2.Width = 20
            AddHandler btn_AHK2.Click, AddressOf Handler_btn_AHK2_Click
        End If

        ' Default mandatory values are saved only for an unsaved form, after panels and control
        ' area are complete.
        If Comp.FormIsSaved(iTPI) = False Then SaveDefaultMandentoryValues()

    End Sub

    Private Sub frm_TPI_Shown(sender As Object, e As System.EventArgs) _
    Handles Me.Shown

        ApplyButtonStyle(btn_CtrlHigh)
        ApplyButtonStyle(btn_CtrlLow)
        btn_CtrlHigh.Font = GlobConst.CtrlButtonFont
        btn_CtrlLow.Font = GlobConst.CtrlButtonFont

        ' Shown is raised once per form instance, so each timer gets its Tick handler attached
        ' once.
        AddHandler tmr_MoveDataPanelUp.Tick, AddressOf handler_MoveDataPanelUp_Tick
        AddHandler tmr_MoveDataPanelDown.Tick, AddressOf handler_MoveDataPanelDown_Tick

        Me.ControlBox = False
        ' Going through Minimized before Maximized forces a real window-state change even when the
        ' form already reports Maximized.
        Me.WindowState = FormWindowState.Minimized

        Me.WindowState = FormWindowState.Maximized

        ' The loading flag is cleared before repainting is restored, so code reacting to the
        ' refresh sees a finished form.
        sp_FormIsLoading(iTPI) = False

        ' Redraw is switched back on and Refresh repaints the whole MDI client in one pass, ending
        ' the freeze begun in Load.
        SendMessage(MyMdiClient.Handle, WM_SETREDRAW, True, 0)
        MyMdiClient.Refresh()

        ConfigureMainFormHeading(lbl_Heading)

        ' btn_TpiNum is addressed from index 1; with at least one TPI the first TPI button takes
        ' focus, otherwise the heading label does.
        If Comp.TotNumTPIs > 0 Then
            btn_TpiNum(1).Focus()
        Else
            lbl_Heading.Focus()
        End If

        ' The dumps and integrity checks run last, when every control has its final position and
        ' data.
        DumpNewUserInputControlInfoTPI("BEFORE")
        DumpControlCoordinates()
        VerifyUnitNamesIntegrity()
        VerifyData()

        Exit Sub

    End Sub

    Private Sub frm_TPI_Activated(sender As Object, e As System.EventArgs) _
      Handles Me.Activated

        ' Each activation records this form as the active one and refreshes the main menu items.
        sp_ActiveFormNum = iTPI  ' 03 = iTPI

        F0.UpdateMainMenuItems9()

        If tpAutoTest Then
            spDumpWhenBroughtToFront = False
        End If

        ' Rebuilding of panels is allowed again whenever the form comes to the front.
        spSuppressRebuildOfPanels = False

        If tpAutoTest Then
            ' In auto-test mode a marker file is overwritten (append False) with "03" each time
            ' the form is activated.
            Using outfile As New StreamWriter("D:\AutoTestTemp\ThisFormHasOpened.txt", False)
                outfile.WriteLine("03")
            End Using
        End If

    End Sub


    ' ====== FORM LOADING   END ==========


    Private Sub ApplyLanguage()

        ' Only texts shared by all race types are set here; the type-dependent captions follow in
        ' Load.
        btn_ReadRegForms.Text = txtF03T200
        btn_DeleteAll.Text = txtF03T201
        btn_PrintShort.Text = txtF03T202
        btn_PrintPDFLong.Text = txtF03T203
        btn_PrtParents.Text = txtF03T204
        btn_PrtAddInfo.Text = txtF03T205    'Nur für Long Print

        ttip_CtrlButton.IsBalloon = True
        ' 20000 ms keeps each balloon tip up for 20 seconds.
        ttip_CtrlButton.AutoPopDelay = 20000 'in Milliseconds ,  5000 = 5 seconds
        ttip_CtrlButton.ToolTipTitle = "This page is Dynamic"

    End Sub

    ''' <summary>
    ''' Places the control buttons on a fixed grid of equal size, independent of their text widths.
    ''' </summary>
    Private Sub ConfigCtrlArea()

        btn_ReconfigureInputPanels.Text = "Reconfigure Input Panels"

        ' Startposition
        ' rechts neben der 2. Nachbarcontrol      
        Dim xStart As Integer = 10
        Dim yStart As Integer = 10
        ' Abstand zwischen den Panels
        Const A As Integer = 5

        ' All sixteen buttons share this 166 by 50 size and the bold italic font below.
        Dim butSize As New Size(166, 50)
        Dim butFont As New Font("Microsoft Sans Serif", 10, FontStyle.Bold Or FontStyle.Italic)

        ApplyButtonStyle(btn_ReconfigureInputPanels)
        ApplyButtonStyle(btn_ReadRegForms)
        ApplyButtonStyle(btn_ReadUKForm)
        ApplyButtonStyle(btn_AddNewUnit)
        ApplyButtonStyle(btn_DeleteDisplayedTPI)
        ApplyButtonStyle(btn_DeleteAll)
        ApplyButtonStyle(btn_Sort)
        ApplyButtonStyle(btn_PrintShort)
        ApplyButtonStyle(btn_PrintPDFLong)
        ApplyButtonStyle(btn_PrtParents)
        ApplyButtonStyle(btn_PrtAddInfo)
        ApplyButtonStyle(btn_PrintStartList)
        ApplyButtonStyle(btn_PrintMasterList)
        ApplyButtonStyle(btn_ReconfigureStartNumbers)
        ApplyButtonStyle(btn_AttachFlagManually)
        ApplyButtonStyle(btn_AttachFlagsAutomatically)

        btn_ReconfigureInputPanels.Size = butSize
        btn_ReadRegForms.Size = butSize
        btn_ReadUKForm.Size = butSize
        btn_AddNewUnit.Size = butSize
        btn_DeleteDisplayedTPI.Size = butSize
        btn_DeleteAll.Size = butSize
        btn_Sort.Size = butSize
        btn_PrintShort.Size = butSize
        btn_PrintPDFLong.Size = butSize
        btn_PrtParents.Size = butSize
        btn_PrtAddInfo.Size = butSize
        btn_PrintStartList.Size = butSize
        btn_PrintMasterList.Size = butSize
        btn_ReconfigureStartNumbers.Size = butSize
        btn_AttachFlagManually.Size = butSize
        btn_AttachFlagsAutomatically.Size = butSize

        btn_ReconfigureInputPanels.Font = butFont
        btn_ReadRegForms.Font = butFont
        btn_ReadUKForm.Font = butFont
        btn_AddNewUnit.Font = butFont
        btn_DeleteDisplayedTPI.Font = butFont
        btn_DeleteAll.Font = butFont
        btn_Sort.Font = butFont
        btn_PrintShort.Font = butFont
        btn_PrintPDFLong.Font = butFont
        btn_PrtParents.Font = butFont
        btn_PrtAddInfo.Font = butFont
        btn_PrintStartList.Font = butFont
        btn_PrintMasterList.Font = butFont
        btn_ReconfigureStartNumbers.Font = butFont
        btn_AttachFlagManually.Font = butFont
        btn_AttachFlagsAutomatically.Font = butFont

        chbox_UseStartNumbers.Text = "Use Rider" & vbNewLine & "Start Numbers"
        chbox_UseNationality.Text = "Use" & vbNewLine & "National Flags"
        ' In auto-test mode the two-line checkbox captions are replaced by single-line ones.
        If tpAutoTest Then
            chbox_UseStartNumbers.Text = "Use Start Numbers"
        End If
        If tpAutoTest Then
            chbox_UseNationality.Text = "Use Flags"
        End If

        chbox_UseStartNumbers.Font = butFont
        chbox_UseNationality.Font = butFont

        Dim xCol0 As Integer = 10
        ' The horizontal step is button width plus yStart (10): xCol0=10, xCol1=186, xCol2=362,
        ' xCol3=538, xCol4=714, xCol5=890, xCol6=1066.
        Dim xCol1 As Integer = xCol0 + butSize.Width + yStart
        Dim xCol2 As Integer = xCol1 + butSize.Width + yStart
        Dim xCol3 As Integer = xCol2 + butSize.Width + yStart
        Dim xCol4 As Integer = xCol3 + butSize.Width + yStart
        Dim xCol5 As Integer = xCol4 + butSize.Width + yStart
        Dim xCol6 As Integer = xCol5 + butSize.Width + yStart

        ' Rows start at xStart (10) and step by height plus A: yRow0=10, yRow1=65, yRow2=120.
        Dim yRow0 As Integer = xStart
        Dim yRow1 As Integer = yRow0 + butSize.Height + A
        Dim yRow2 As Integer = yRow1 + butSize.Height + A

        ' Column 0 holds only the reconfigure button, in the bottom row; columns 1 to 4 are filled
        ' top to bottom.
        btn_ReconfigureInputPanels.Location = New System.Drawing.Point(xCol0, yRow2)

        btn_ReadRegForms.Location = New System.Drawing.Point(xCol1, yRow0)
        btn_ReadUKForm.Location = New System.Drawing.Point(xCol1, yRow1)
        btn_AddNewUnit.Location = New System.Drawing.Point(xCol1, yRow2)

        btn_DeleteDisplayedTPI.Location = New System.Drawing.Point(xCol2, yRow0)
        btn_DeleteAll.Location = New System.Drawing.Point(xCol2, yRow1)
        btn_Sort.Location = New System.Drawing.Point(xCol2, yRow2)

        btn_PrintShort.Location = New System.Drawing.Point(xCol3, yRow0)
        btn_PrintPDFLong.Location = New System.Drawing.Point(xCol3, yRow1)
        btn_PrtParents.Location = New System.Drawing.Point(xCol3, yRow2)
        btn_PrtAddInfo.Location = New System.Drawing.Point(xCol4, yRow0)
        btn_PrintStartList.Location = New System.Drawing.Point(xCol4, yRow1)
        btn_PrintMasterList.Location = New System.Drawing.Point(xCol4, yRow2)

        ' The +7 moves each checkbox down 7 pixels relative to the buttons in row 0.
        chbox_UseStartNumbers.Location = New System.Drawing.Point(xCol5, yRow0 + 7)
        btn_ReconfigureStartNumbers.Location = New System.Drawing.Point(xCol5, yRow1)

        chbox_UseNationality.Location = New System.Drawing.Point(xCol6, yRow0 + 7)
        btn_AttachFlagManually.Location = New System.Drawing.Point(xCol6, yRow1)
        btn_AttachFlagsAutomatically.Location = New System.Drawing.Point(xCol6, yRow2)

        btn_AttachFlagManually.Text = "Attach National Flag Manually"

        ' Visibility here follows the stored setting and overrides what Load set earlier.
        If Comp.UseRiderStartNumbers Then
            btn_ReconfigureStartNumbers.Visible = True
        Else
            btn_ReconfigureStartNumbers.Visible = False
        End If

    End Sub

    ''' <summary>
    ''' Lays out the buttons with one common width taken from their widest text, keeping each
    ''' button's current vertical position.
    ''' </summary>
    Private Sub ConfigCtrlArea_OLD()

        ' Normally a three-line caption; auto-test mode swaps in a single-line one.
        btn_ReconfigureInputPanels.Text = "National Flags" & vbNewLine &
                                          "Stable Boys" & vbNewLine &
                                          "Officials"
        If tpAutoTest Then btn_ReconfigureInputPanels.Text = "Reconfigure Input Panels"

        ' Startposition
        ' rechts neben der 2. Nachbarcontrol      
        Dim RightNextToNbr2 As Integer = 200  ' Button 1 + 1 Width
        Dim Neighb2 As Integer = 40 ' Button Space
        Dim newButtonWidth As Integer = 0

        ' newButtonWidth ends as the largest ControlTextWidth among these ten buttons; starting
        ' from 0, every larger value replaces it.
        If newButtonWidth < ControlTextWidth(btn_ReadRegForms) Then newButtonWidth = ControlTextWidth(btn_ReadRegForms)
        If newButtonWidth < ControlTextWidth(btn_ReadUKForm) Then newButtonWidth = ControlTextWidth(btn_ReadUKForm)
        If newButtonWidth < ControlTextWidth(btn_AddNewUnit) Then newButtonWidth = ControlTextWidth(btn_AddNewUnit)
        If newButtonWidth < ControlTextWidth(btn_DeleteDisplayedTPI) Then newButtonWidth = ControlTextWidth(btn_DeleteDisplayedTPI)
        If newButtonWidth < ControlTextWidth(btn_DeleteAll) Then newButtonWidth = ControlTextWidth(btn_DeleteAll)
        If newButtonWidth < ControlTextWidth(btn_Sort) Then newButtonWidth = ControlTextWidth(btn_Sort)
        If newButtonWidth < ControlTextWidth(btn_PrintShort) Then newButtonWidth = ControlTextWidth(btn_PrintShort)
        If newButtonWidth < ControlTextWidth(btn_PrintPDFLong) Then newButtonWidth = ControlTextWidth(btn_PrintPDFLong)
        If newButtonWidth < ControlTextWidth(btn_PrtParents) Then newButtonWidth = ControlTextWidth(btn_PrtParents)
        If newButtonWidth < ControlTextWidth(btn_PrtAddInfo) Then newButtonWidth = ControlTextWidth(btn_PrtAddInfo)

        ' btn_ReadRegForms is 3 pixels wider than the rest, but the columns below are spaced from
        ' newButtonWidth alone.
        btn_ReadRegForms.Width = newButtonWidth + 3 ' Der Button ist etwas breiter
        btn_ReadUKForm.Width = newButtonWidth
        btn_AddNewUnit.Width = newButtonWidth
        btn_DeleteDisplayedTPI.Width = newButtonWidth
        btn_DeleteAll.Width = newButtonWidth
        btn_Sort.Width = newButtonWidth
        btn_PrintShort.Width = newButtonWidth
        btn_PrintPDFLong.Width = newButtonWidth
        btn_PrtParents.Width = newButtonWidth
        btn_PrtAddInfo.Width = newButtonWidth

        ' draufsetzen der jeweils weiter rechts folgenden Controls
        ' zur ControlArea, also zu der Number=b aller rechter Controls nebeneinander
        btn_ReadRegForms.Location = New System.Drawing.Point(RightNextToNbr2,
                                                           btn_ReadRegForms.Location.Y)
        ' The first column sits at x=200 and holds the three read/add buttons.
        btn_ReadUKForm.Location = New System.Drawing.Point(RightNextToNbr2,
                                                             btn_ReadUKForm.Location.Y)
        btn_AddNewUnit.Location = New System.Drawing.Point(RightNextToNbr2,
                                                        btn_AddNewUnit.Location.Y)

        ' Each next column starts newButtonWidth + 40 to the right of the previous one; with a
        ' width of 150 the columns start at 200, 390, 580 and 770.
        btn_DeleteDisplayedTPI.Location = New System.Drawing.Point(btn_ReadRegForms.Location.X + newButtonWidth + Neighb2,
                                                btn_DeleteDisplayedTPI.Location.Y)
        btn_DeleteAll.Location = New System.Drawing.Point(btn_ReadRegForms.Location.X + newButtonWidth + Neighb2,
                                                btn_DeleteAll.Location.Y)
        btn_Sort.Location = New System.Drawing.Point(btn_ReadRegForms.Location.X + newButtonWidth + Neighb2,
                                                btn_Sort.Location.Y)

        btn_PrintShort.Location = New System.Drawing.Point(btn_Sort.Location.X + newButtonWidth + Neighb2,
                                                btn_PrintShort.Location.Y)
        btn_PrintPDFLong.Location = New System.Drawing.Point(btn_Sort.Location.X + newButtonWidth + Neighb2,
                                                btn_PrintPDFLong.Location.Y)
        ' lbl_NumPartisipants moves into the third column with the print buttons, keeping its Y.
        lbl_NumPartisipants.Location = New System.Drawing.Point(btn_Sort.Location.X + newButtonWidth + Neighb2,
                                                lbl_NumPartisipants.Location.Y)

        ' The fourth column is measured from btn_PrintShort, so it follows whatever position the
        ' third column received.
        btn_PrtParents.Location = New System.Drawing.Point(btn_PrintShort.Location.X + newButtonWidth + Neighb2,
                                                btn_PrtParents.Location.Y)
        btn_PrtAddInfo.Location = New System.Drawing.Point(btn_PrintShort.Location.X + newButtonWidth + Neighb2,
                                                btn_PrtAddInfo.Location.Y)

    End Sub

End Class
