Partial Public Class frm_OSS
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' This sets the captions from the language strings. ConfigureCtrlPanel overwrites several of
    ''' these captions with fixed English text.
    ''' </summary>
    Private Sub ApplyLanguage()
        '------------------------------------------------------------------------------------------------------
        gbox_SFPopMethod.Text = txtF05T120
        rbtn_SFSeeding.Text = txtF05T121
        rbtn_SFDraw.Text = txtF05T122
        gbox_PrintPreRes.Text = txtF05T130
        ' In test mode the captions are fixed strings that do not depend on the language, because
        ' a control's text doubles as its option name.
        If tpAutoTest = False Then
            btn_PrintSession1.Text = txtComT012
            btn_PrintSession2.Text = txtComT012
            btn_PrintSession3.Text = txtComT012
            btn_PrintSession4.Text = txtComT012
            btn_PrintSemiFinal.Text = txtComT012
            btn_PrintFinals1.Text = txtComT012
            btn_PrintFinalsAll.Text = txtComT012
        Else
            btn_PrintSession1.Text = ("PR_S1")
            btn_PrintSession2.Text = ("PR_S2")
            btn_PrintSession3.Text = ("PR_S3")
            btn_PrintSession4.Text = ("PR_S4")
            ' "&" binds more loosely than "+", so the sum is computed before it is joined to the
            ' text. With 4 sessions, 1 semi-final and 2 finals, the captions are PR_S5, PR_S6 and
            ' PR_S7.
            btn_PrintSemiFinal.Text = ("PR_S" & NumSessions + 1)
            btn_PrintFinals1.Text = ("PR_S" & NumSessions + NumSemiFinals + 1)
            btn_PrintFinalsAll.Text = ("PR_S" & NumSessions + NumSemiFinals + NumFinals)
        End If
        btn_Upload.Text = txtF05T131 'Upload 
        '------------------------------------------------------------------------------------------------------		
        gbox_PrintPSS.Text = txtF05T140
        If tpAutoTest = False Then
            btn_PrintPSSAll.Text = txtF05T141 'Print all Score Sheets
            btn_PrintPSSSemiFinalsOnly.Text = txtF05T142 'Print Semi-Final Score Sheets only
            btn_PrintPSSFinalsOnly.Text = txtF05T143 'Print Final Score Sheets only
            btn_PrintAddInfoSessions.Text = txtF05T161 'All
            btn_PrintAddInfoSemiFinals.Text = txtF05T162 'Semi-Finals
            btn_PrintAddInfoFinals.Text = txtF05T163 'Finals
        Else
            btn_PrintPSSAll.Text = ("SS_All")
            btn_PrintPSSSemiFinalsOnly.Text = ("SS_SF")
            btn_PrintPSSFinalsOnly.Text = ("SS_Fin")
            btn_PrintAddInfoSessions.Text = ("HI_All")
            btn_PrintAddInfoSemiFinals.Text = ("HI_SF")
            btn_PrintAddInfoFinals.Text = ("HI_Fin")
        End If
        '------------------------------------------------------------------------------------------------------
        gbox_PrintAllResults.Text = txtF05T150
        btn_PrintAllResultsPDF.Text = txtF05T151
        btn_PrintAllResultsExcel.Text = txtF05T152
        '------------------------------------------------------------------------------------------------------
        gbox_PrintAddHeatInfo.Text = txtF05T160
        If tpAutoTest = False Then
            btn_CloseHeat.Text = txtF05T200
        Else
            btn_CloseHeat.Text = ("Close_Heat")
        End If
        btn_DeleteAll.Text = txtF05T201
        btn_TestUpload.Text = txtF05T202
        If tpAutoTest = False Then
            btn_SortHeat.Text = txtF05T203
            chbox_CountBack.Text = txtF05T252
        Else
            btn_SortHeat.Text = ("Sort_Heat")
            chbox_CountBack.Text = ("Count_Back")
        End If
        btn_WriterHelp.Text = txtF05T205
        btn_ConfHatColor.Text = txtF05T206
        '------------------------------------------------------------------------------------------------------
        chbox_UsePP.Text = txtF05T250
        chbox_OSSTestMode.Text = txtF05T251
        chbox_AutoSave.Text = txtF05T253
        chbox_AutoUploadCurHeat.Text = txtF05T254
        chbox_AlwaysCF.Text = txtF05T255
        chbox_PosMode.Text = txtF05T256
        '------------------------------------------------------------------------------------------------------
        'Tooltips
        ttip_CtrlButton.IsBalloon = True
        ' The value is in milliseconds, so tooltips stay up for 20 seconds.
        ttip_CtrlButton.AutoPopDelay = 20000
        ttip_CtrlButton.ToolTipTitle = "This page is Dynamic"
        ' SetToolTip stores the string returned at this moment. The tooltip keeps that text until
        ' ApplyLanguage runs again.
        ttip_CtrlButton.SetToolTip(btn_CtrlHigh, ShowControlsMsgHigh())
        ttip_CtrlButton.SetToolTip(btn_CtrlLow, ShowControlsMsgLow())
        '------------------------------------------------------------------------------------------------------

    End Sub

    ''' <summary>
    ''' This lays out two rows on pnl_FormCtrl. The top row holds the heading, preliminary results
    ''' and switches, and the bottom row holds three print boxes. The buttons panel sits on the
    ''' right and spans both rows. Widths are percentages of the space left after the heading, the
    ''' buttons panel and the gaps.
    ''' </summary>
    Private Sub ConfigureCtrlPanel()
        'print preliminary results groupbox
        Dim GapHorizontal As Integer = 20
        Dim GapVertical As Integer = 20
        Dim TopRowGroupBoxHeight As Integer = 150
        Dim BottomRowGroupBoxHeight As Integer = 100
        Dim PrintButtonGapHorizontal As Integer = 25
        Dim PrintButtonGapVertical As Integer = 10
        Dim NumPrintButtons As Integer = 0
        Dim CurButtonHorPosition As Integer

        Dim ButtonHeight As Integer = 0
        Dim ButtonWidth As Integer = 0

        'define all label fonts
        Dim LabelFont1 As New Font("Arial", 12.0F, FontStyle.Bold Or FontStyle.Italic)
        Dim LabelFont2 As New Font("Arial", 12.0F, FontStyle.Bold Or FontStyle.Italic)
        Dim LabelFont3 As New Font("Arial", 12.0F, FontStyle.Bold Or FontStyle.Italic)
        Dim LabelFont4 As New Font("Arial", 12.0F, FontStyle.Regular)
        Dim LabelFont5 As New Font("Arial", 12.0F, FontStyle.Bold Or FontStyle.Italic)
        Dim LabelFont6 As New Font("Arial", 12.0F, FontStyle.Bold Or FontStyle.Italic)

        'define all heading fonts
        Dim HeadingFont1 As New Font(spScreenFontName, 14.0F, FontStyle.Bold Or FontStyle.Italic)
        Dim HeadingFont2 As New Font("Arial", 10.0F, FontStyle.Bold Or FontStyle.Italic)

        'Form heading (left-upper corner)
        '-------------------------------------------------------------
        ConfigureMainFormHeading(lbl_Heading)
        lbl_Heading.Text = "Online" & vbCr & "Score" & vbCr & "Sheets"
        ' Every top-row X position below depends on this width, so the heading text is set before
        ' the width is read.
        Dim MainHeadingWidth As Integer = ControlTextWidth(lbl_Heading)
        '-------------------------------------------------------------
        'configure panels, groupboxes and buttons
        '-------------------------------------------------------------------------------------		
        ' All dimensions are a % of the cpanel width. 
        ' Some widths are dynamic based on total available space and is set in the main screen.
        ' In addition to setting the width all groupboxes are also located horizontally to each other (and re-set vertically to the proper position)
        ' Common border location settings:
        ' GapHorizontal 		horizontal gap on left and right of the panel
        ' MainHeadingWidth	width of the main form heading
        ' GapHorizontal		horizontal gap between the end of the main heading and the start of the control panel the actuial controls
        ' 
        '-------------------------------------------------------------------------------------
        Dim ctrl_Sum_1 As Integer = 20   'width of button panel as percentage of NEW ctrl panel width (ie without the UpButtons width)
        ' The result of Math.Floor is a Double and is converted to Integer on assignment. Flooring
        ' keeps the sum of the part widths at or below the space available. Example: 1000 * 20 /
        ' 100 = 200.
        pnl_Buttons.Width = Math.Floor(pnl_FormCtrl.Width * ctrl_Sum_1 / 100)
        Dim ctrl_Sum_2 As Integer = 70  'width of print results box as percentage of NEW ctrl panel width (ie without the UpButtons width)
        Dim ctrl_Sum_3 As Integer = 30  'width of OSS switches box as percentage of NEW ctrl panel width (ie without the UpButtons width)
        Dim Col1_Width As Integer = 35   'As percent of available width
        Dim Col2_Width As Single = 35   'As percent of available width
        Dim Col3_Width As Single = 30   'As percent of available width
        ' The top row loses the heading width, but the bottom row does not, because the heading
        ' only sits in the top row. pnl_Buttons spans both rows, so both rows lose its width.
        ' Example: panel 1000, heading 100, buttons 200 gives 1000 - 100 - 200 - 40 - 60 = 600.
        Dim TopRowWidth As Integer = pnl_FormCtrl.Width - MainHeadingWidth - pnl_Buttons.Width - 2 * GapHorizontal - 3 * GapVertical 'Total space in the top row available for buttons
        ' With the same numbers the bottom row is 1000 - 200 - 40 - 60 = 700. The three columns
        ' then get 245, 245 and 210.
        Dim BottomRowWidth As Integer = pnl_FormCtrl.Width - pnl_Buttons.Width - 2 * GapHorizontal - 3 * GapVertical ' Total space in the bottom row available for buttons
        '-------------------------------------------------------------------------------------
        With gbox_PrintPreRes
            .Width = Math.Floor(TopRowWidth * ctrl_Sum_2 / 100)
        End With
        With pnl_OssSwitches
            .Width = Math.Floor(TopRowWidth * ctrl_Sum_3 / 100)
        End With
        With gbox_PrintPSS
            .Width = Math.Floor(BottomRowWidth * Col1_Width / 100) ' col1 width needs to be re-set so that 3 x col widths = width of bottom row
        End With
        With gbox_PrintAddHeatInfo
            .Width = Math.Floor(BottomRowWidth * Col2_Width / 100) ' col 2 width needs to be re-set so that 3 x col widths = width of bottom row
        End With
        With gbox_PrintAllResults
            .Width = Math.Floor(BottomRowWidth * Col3_Width / 100) ' col 3width needs to be re-set so that 3 x col widths = width of bottom row
        End With
        '-------------------------------------------------------------------------------------
        If tpAutoTest = True AndAlso ctrl_Sum_2 + ctrl_Sum_3 <> 100 Then
            MsgBox("Internal Error in ConfigureCtrlPanel() - Row1")
        End If
        If tpAutoTest = True AndAlso Col1_Width + Col2_Width + Col3_Width <> 100 Then
            MsgBox("Internal Error in ConfigureCtrlPanel() - Row2")
        End If
        '-------------------------------------------------------------------------------------
        'locate all groupboxes on the control panel
        gbox_PrintPreRes.Location = New Point(GapHorizontal + MainHeadingWidth + GapVertical, GapHorizontal)
        pnl_OssSwitches.Location = New Point(GapHorizontal + MainHeadingWidth + GapVertical + gbox_PrintPreRes.Width + GapVertical, GapHorizontal)
        ' The bottom row starts at Y = 20 + 150 + 20 = 190, and its boxes sit at X = 20, 285 and
        ' 550.
        gbox_PrintPSS.Location = New Point(GapHorizontal, GapHorizontal + TopRowGroupBoxHeight + GapVertical)
        gbox_PrintAddHeatInfo.Location = New Point(GapHorizontal + gbox_PrintPSS.Width + GapVertical, GapHorizontal + TopRowGroupBoxHeight + GapVertical)
        gbox_PrintAllResults.Location = New Point(GapHorizontal + gbox_PrintPSS.Width + GapVertical + gbox_PrintAddHeatInfo.Width + GapVertical, GapHorizontal + TopRowGroupBoxHeight + GapVertical)
        pnl_Buttons.Location = New Point(GapHorizontal + MainHeadingWidth + GapVertical + gbox_PrintPreRes.Width + GapVertical + pnl_OssSwitches.Width + GapVertical, GapHorizontal)

        '-------------------------------------------------------------------------------------------------------------------------
        'gbox_PrintPreRes is the top-left groupbox with up-load buttons
        'width is flexible depending on number of sessions, semi-finals and finals and is already set in the main screen when this routine is called
        '-------------------------------------------------------------------------------------------------------------------------
        With gbox_PrintPreRes
            .Height = TopRowGroupBoxHeight
            .Text = "Print && Upload Preliminary Results"
            .Font = LabelFont1
        End With
        NumPrintButtons = Comp.TotNumSessions()
        ' Every visible session, semi-final and final button takes one equal slot, so
        ' Comp.TotNumSessions() must be at least 1. With a box width of 420 and 5 buttons, the
        ' width is (420 - 6 * 10) / 5 = 72. Math.Round uses banker's rounding, so an exact .5 goes
        ' to the even number.
        ButtonWidth = Math.Round((gbox_PrintPreRes.Width - (NumPrintButtons + 1) * PrintButtonGapVertical) / NumPrintButtons)
        ButtonHeight = 50
        CurButtonHorPosition = PrintButtonGapVertical
        ' This block only ever shows buttons. A button whose condition fails keeps the Visible
        ' value it already had.
        If LastSession() >= 1 Then
            btn_PrintSession1.Visible = True
            ' Print buttons always start disabled and must be enabled one by one.
            btn_PrintSession1.Enabled = False
            btn_PrintSession1.Size = New Size(ButtonWidth, ButtonHeight)
            btn_PrintSession1.Font = LabelFont2
            ApplyButtonStyle(btn_PrintSession1)
            ' Inside the boxes the names are swapped. PrintButtonGapVertical (10) is the
            ' horizontal spacing, and PrintButtonGapHorizontal (25) is the top offset below the
            ' caption.
            btn_PrintSession1.Location = New Point(CurButtonHorPosition, PrintButtonGapHorizontal)
            CurButtonHorPosition = CurButtonHorPosition + ButtonWidth + PrintButtonGapVertical 'set up for next look
        End If
        If LastSession() >= 2 Then
            btn_PrintSession2.Visible = True
            btn_PrintSession2.Enabled = False
            btn_PrintSession2.Size = New Size(ButtonWidth, ButtonHeight)
            btn_PrintSession2.Font = LabelFont2
            ApplyButtonStyle(btn_PrintSession2)
            btn_PrintSession2.Location = New Point(CurButtonHorPosition, PrintButtonGapHorizontal)
            CurButtonHorPosition = CurButtonHorPosition + ButtonWidth + PrintButtonGapVertical 'set up for next look
        End If

        If LastSession() >= 3 Then
            btn_PrintSession3.Visible = True
            btn_PrintSession3.Enabled = False
            btn_PrintSession3.Size = New Size(ButtonWidth, ButtonHeight)
            btn_PrintSession3.Font = LabelFont2
            ApplyButtonStyle(btn_PrintSession3)
            btn_PrintSession3.Location = New Point(CurButtonHorPosition, PrintButtonGapHorizontal)
            CurButtonHorPosition = CurButtonHorPosition + ButtonWidth + PrintButtonGapVertical 'set up for next look
        End If

        ' At most four session buttons exist, so this test is "= 4" rather than ">= 4".
        If LastSession() = 4 Then
            btn_PrintSession4.Visible = True
            btn_PrintSession4.Enabled = False
            btn_PrintSession4.Size = New Size(ButtonWidth, ButtonHeight)
            btn_PrintSession4.Font = LabelFont2
            ApplyButtonStyle(btn_PrintSession4)
            btn_PrintSession4.Location = New Point(CurButtonHorPosition, PrintButtonGapHorizontal)
            CurButtonHorPosition = CurButtonHorPosition + ButtonWidth + PrintButtonGapVertical 'set up for next look
        End If
        ' A semi-final button is shown only when there is exactly one semi-final.
        If NumSemiFinals = 1 Then
            btn_PrintSemiFinal.Visible = True
            btn_PrintSemiFinal.Enabled = False
            btn_PrintSemiFinal.Size = New Size(ButtonWidth, ButtonHeight)
            btn_PrintSemiFinal.Font = LabelFont2
            ApplyButtonStyle(btn_PrintSemiFinal)
            btn_PrintSemiFinal.Location = New Point(CurButtonHorPosition, PrintButtonGapHorizontal)
            CurButtonHorPosition = CurButtonHorPosition + ButtonWidth + PrintButtonGapVertical 'set up for next look
        End If
        ' With a single final this is the last button in the row, so the position is not advanced.
        If NumFinals = 1 Then
            btn_PrintFinals1.Visible = True
            btn_PrintFinals1.Enabled = False
            btn_PrintFinals1.Size = New Size(ButtonWidth, ButtonHeight)
            btn_PrintFinals1.Font = LabelFont2
            ApplyButtonStyle(btn_PrintFinals1)
            btn_PrintFinals1.Location = New Point(CurButtonHorPosition, PrintButtonGapHorizontal)
        End If
        ' With two finals, one button prints the first final and a second button prints all
        ' finals.
        If NumFinals = 2 Then
            btn_PrintFinals1.Visible = True
            btn_PrintFinals1.Enabled = False
            btn_PrintFinals1.Size = New Size(ButtonWidth, ButtonHeight)
            btn_PrintFinals1.Font = LabelFont2
            ApplyButtonStyle(btn_PrintFinals1)
            btn_PrintFinals1.Location = New Point(CurButtonHorPosition, PrintButtonGapHorizontal)
            CurButtonHorPosition = CurButtonHorPosition + ButtonWidth + PrintButtonGapVertical 'set up for next look
            btn_PrintFinalsAll.Visible = True
            btn_PrintFinalsAll.Enabled = False
            btn_PrintFinalsAll.Size = New Size(ButtonWidth, ButtonHeight)
            btn_PrintFinalsAll.Font = LabelFont2
            ApplyButtonStyle(btn_PrintFinalsAll)
            btn_PrintFinalsAll.Location = New Point(CurButtonHorPosition, PrintButtonGapHorizontal)
        End If
        btn_Upload.Visible = True
        btn_Upload.Font = LabelFont2
        ' This English caption replaces the one set in ApplyLanguage. The same holds for the group
        ' box captions and the UsePP checkbox text set here, so whichever method runs last decides
        ' what the user sees.
        btn_Upload.Text = "Upload Preliminary Results"
        ' The button fills the box width minus a 10-pixel margin on each side: 420 - 20 = 400.
        btn_Upload.Size = New Size(gbox_PrintPreRes.Width - PrintButtonGapVertical - PrintButtonGapVertical, ButtonHeight)
        ApplyButtonStyle(btn_Upload)
        ' The Y position comes from btn_PrintSession1 even when that button is hidden. 25 + 50 +
        ' 10 = 85, so the button bottom at 135 stays inside the 150-high box.
        btn_Upload.Location = New Point(PrintButtonGapVertical, btn_PrintSession1.Location.Y + btn_PrintSession1.Height + 10)
        '-------------------------------------------------------------------------------------------------------------------------
        'pnl_OssSwitches is the top-middle Panel with, well, OSS Switches
        'width is flexible depending on number of sessions, semi-finals and finals and is already set in the main screen when this routine is called
        '-------------------------------------------------------------------------------------------------------------------------
        pnl_OssSwitches.BorderStyle = BorderStyle.FixedSingle
        ' pnl_OssSwitches height
        pnl_OssSwitches.Height = TopRowGroupBoxHeight - 40
        ' chbox_usepp
        chbox_UsePP.Location = New Point(pnl_OssSwitches.Location.X, pnl_OssSwitches.Location.Y + TopRowGroupBoxHeight - chbox_UsePP.Height - PrintButtonGapVertical) ' bottom of panel allows for 10 below
        chbox_UsePP.Font = LabelFont6
        chbox_UsePP.Text = "Include a Penalty Point Column"
        If tpAutoTest = True Then chbox_UsePP.Text = "Penalty Points" 'since the checkbox name also acts as the option name
        '-------------------------------------------------------------------------------------------------------------------------
        'gbox_PrintPSS is the bottom-left groupbox with print empty score sheet buttons
        'width is flexible depending on number of sessions, semi-finals and finals and is already set in the main screen when this routine is called
        '-------------------------------------------------------------------------------------------------------------------------
        gbox_PrintPSS.Height = BottomRowGroupBoxHeight
        gbox_PrintPSS.Text = "Print Empty Score Sheets"
        gbox_PrintPSS.Font = LabelFont1
        NumPrintButtons = 1 ' always print all
        If NumSemiFinals > 0 Then NumPrintButtons = NumPrintButtons + 1
        If NumFinals > 0 Then NumPrintButtons = NumPrintButtons + 1
        ' There are one to three buttons. With width 245 and three buttons, (245 - 40) / 3 = 68.33
        ' rounds to 68, and the height is 100 - 25 - 10 = 65.
        ButtonWidth = Math.Round((gbox_PrintPSS.Width - (NumPrintButtons + 1) * PrintButtonGapVertical) / NumPrintButtons)
        ButtonHeight = gbox_PrintPSS.Height - PrintButtonGapHorizontal - PrintButtonGapVertical
        btn_PrintPSSAll.Visible = True
        btn_PrintPSSAll.Size = New Size(ButtonWidth, ButtonHeight)
        btn_PrintPSSAll.Font = LabelFont2
        ApplyButtonStyle(btn_PrintPSSAll)
        btn_PrintPSSAll.Location = New Point(PrintButtonGapVertical, PrintButtonGapHorizontal)
        CurButtonHorPosition = btn_PrintPSSAll.Location.X + btn_PrintPSSAll.Width + PrintButtonGapVertical
        ' When there is no semi-final, the finals button moves into the second slot because the
        ' position is only advanced inside this branch.
        If NumSemiFinals > 0 Then 'option for semi-finals
            btn_PrintPSSSemiFinalsOnly.Visible = True
            btn_PrintPSSSemiFinalsOnly.Size = New Size(ButtonWidth, ButtonHeight)
            btn_PrintPSSSemiFinalsOnly.Font = LabelFont2
            ApplyButtonStyle(btn_PrintPSSSemiFinalsOnly)
            btn_PrintPSSSemiFinalsOnly.Location = New Point(CurButtonHorPosition, PrintButtonGapHorizontal)
            CurButtonHorPosition = btn_PrintPSSSemiFinalsOnly.Location.X + btn_PrintPSSSemiFinalsOnly.Width + PrintButtonGapVertical 'get set for finals button
        Else
            btn_PrintPSSSemiFinalsOnly.Visible = False
        End If
        If NumFinals > 0 Then ' option for finals (can only be one)
            btn_PrintPSSFinalsOnly.Visible = True
            btn_PrintPSSFinalsOnly.Size = New Size(ButtonWidth, ButtonHeight)
            btn_PrintPSSFinalsOnly.Font = LabelFont2
            ApplyButtonStyle(btn_PrintPSSFinalsOnly)
            btn_PrintPSSFinalsOnly.Location = New Point(CurButtonHorPosition, PrintButtonGapHorizontal)
        Else
            btn_PrintPSSFinalsOnly.Visible = False
        End If
        '-------------------------------------------------------------------------------------------------------------------------
        'gbox_PrintAddHeatInfo is the bottom-center groupbox with additional Info buttons
        'width is flexible depending on number of sessions, semi-finals and finals and is already set in the main screen when this routine is called
        '-------------------------------------------------------------------------------------------------------------------------
        gbox_PrintAddHeatInfo.Height = BottomRowGroupBoxHeight
        gbox_PrintAddHeatInfo.Text = "Print Additional Heat Info"
        gbox_PrintAddHeatInfo.Font = LabelFont1
        NumPrintButtons = 1 'always Sessions Info
        If NumSemiFinals > 0 Then NumPrintButtons = NumPrintButtons + 1
        If NumFinals > 0 Then NumPrintButtons = NumPrintButtons + 1
        ButtonWidth = Math.Round((gbox_PrintAddHeatInfo.Width - (NumPrintButtons + 1) * PrintButtonGapVertical) / NumPrintButtons)
        ButtonHeight = gbox_PrintAddHeatInfo.Height - PrintButtonGapHorizontal - PrintButtonGapVertical
        btn_PrintAddInfoSessions.Visible = True
        btn_PrintAddInfoSessions.Size = New Size(ButtonWidth, ButtonHeight)
        btn_PrintAddInfoSessions.Font = LabelFont2
        ApplyButtonStyle(btn_PrintAddInfoSessions)
        btn_PrintAddInfoSessions.Location = New Point(PrintButtonGapVertical, PrintButtonGapHorizontal)
        CurButtonHorPosition = btn_PrintAddInfoSessions.Location.X + btn_PrintAddInfoSessions.Width + PrintButtonGapVertical
        If NumSemiFinals > 0 Then ' option for semi-finals
            btn_PrintAddInfoSemiFinals.Visible = True
            btn_PrintAddInfoSemiFinals.Size = New Size(ButtonWidth, ButtonHeight)
            btn_PrintAddInfoSemiFinals.Font = LabelFont2
            ApplyButtonStyle(btn_PrintAddInfoSemiFinals)
            btn_PrintAddInfoSemiFinals.Location = New Point(CurButtonHorPosition, PrintButtonGapHorizontal)
            CurButtonHorPosition = btn_PrintAddInfoSemiFinals.Location.X + btn_PrintAddInfoSemiFinals.Width + PrintButtonGapVertical 'get set for finals button
        Else
            btn_PrintAddInfoSemiFinals.Visible = False
        End If
        If NumFinals > 0 Then ' option for finals (can only be one)
            btn_PrintAddInfoFinals.Visible = True
            btn_PrintAddInfoFinals.Size = New Size(ButtonWidth, ButtonHeight)
            btn_PrintAddInfoFinals.Font = LabelFont2
            ApplyButtonStyle(btn_PrintAddInfoFinals)
            btn_PrintAddInfoFinals.Location = New Point(CurButtonHorPosition, PrintButtonGapHorizontal)
        Else
            btn_PrintAddInfoFinals.Visible = False
        End If
        '-------------------------------------------------------------------------------------------------------------------------
        'gbox_PrintAllResults is the bottom-right groupbox with print all results buttons
        '-------------------------------------------------------------------------------------------------------------------------
        gbox_PrintAllResults.Height = BottomRowGroupBoxHeight
        gbox_PrintAllResults.Text = "Print all Race Results"
        gbox_PrintAllResults.Font = LabelFont1
        ' "/" gives a Double, which is rounded to even when stored in the Integer. Example: (211 -
        ' 30) / 2 = 90.5 gives 90.
        ButtonWidth = (gbox_PrintAllResults.Width - 3 * PrintButtonGapVertical) / 2
        ButtonHeight = gbox_PrintAllResults.Height - PrintButtonGapHorizontal - PrintButtonGapVertical ' some padding on the buttom of the box
        btn_PrintAllResultsPDF.Size = New Size(ButtonWidth, ButtonHeight)
        btn_PrintAllResultsExcel.Size = New Size(ButtonWidth, ButtonHeight)
        btn_PrintAllResultsPDF.Font = LabelFont2
        btn_PrintAllResultsExcel.Font = LabelFont2
        ApplyButtonStyle(btn_PrintAllResultsPDF)
        btn_PrintAllResultsPDF.Font = LabelFont2
        ApplyButtonStyle(btn_PrintAllResultsExcel)
        btn_PrintAllResultsPDF.Location = New Point(PrintButtonGapVertical, PrintButtonGapHorizontal)
        btn_PrintAllResultsExcel.Location = New Point(btn_PrintAllResultsPDF.Location.X + btn_PrintAllResultsPDF.Width + PrintButtonGapVertical, PrintButtonGapHorizontal)
        '-------------------------------------------------------------------------------------
        'configure the switches location and other FormCtrl settings
        '-------------------------------------------------------------------------------------------------------------------------
        pnl_Buttons.BorderStyle = BorderStyle.None
        ' This is the full height of both rows, 150 + 20 + 100 = 270, so the panel sits beside
        ' both rows.
        pnl_Buttons.Height = TopRowGroupBoxHeight + GapVertical + BottomRowGroupBoxHeight
        ' The grid has 3 rows and 2 columns with gaps of 10. With a 200-wide, 270-high panel, each
        ' button is 95 x 83 after converting (270 - 20) / 3 = 83.33 to Integer.
        ButtonWidth = (pnl_Buttons.Width - 10) / 2 'there are 2 buttons per row with a gap of 10 pixels between them
        ButtonHeight = (pnl_Buttons.Height - 20) / 3
        btn_ScoreSheetCorrections.Size = New Size(ButtonWidth, ButtonHeight)
        btn_ConfHatColor.Size = New Size(ButtonWidth, ButtonHeight)
        btn_TestUpload.Size = New Size(ButtonWidth, ButtonHeight)
        btn_PrintIndividualEndResults.Size = New Size(ButtonWidth, ButtonHeight)
        btn_OpenHeat.Size = New Size(ButtonWidth, ButtonHeight)
        btn_CloseHeat.Size = New Size(ButtonWidth, ButtonHeight)
        btn_SortHeat.Size = New Size(ButtonWidth, ButtonHeight)
        btn_ScoreSheetCorrections.Font = LabelFont3
        btn_ConfHatColor.Font = LabelFont3
        btn_TestUpload.Font = LabelFont3
        btn_PrintIndividualEndResults.Font = LabelFont3
        btn_OpenHeat.Font = LabelFont3
        btn_CloseHeat.Font = LabelFont3
        btn_SortHeat.Font = LabelFont3
        ApplyButtonStyle(btn_ScoreSheetCorrections)
        ApplyButtonStyle(btn_ConfHatColor)
        ApplyButtonStyle(btn_TestUpload)
        ApplyButtonStyle(btn_PrintIndividualEndResults)
        ApplyButtonStyle(btn_OpenHeat)
        ApplyButtonStyle(btn_CloseHeat)
        ApplyButtonStyle(btn_SortHeat)
        btn_ScoreSheetCorrections.Location = New Point(0, 0)
        btn_ConfHatColor.Location = New Point(ButtonWidth + 10, 0)
        btn_TestUpload.Location = New Point(0, ButtonHeight + 10)
        btn_PrintIndividualEndResults.Location = New Point(ButtonWidth + 10, ButtonHeight + 10)
        ' btn_OpenHeat and btn_CloseHeat are placed on the same cell and stack on top of each
        ' other.
        btn_OpenHeat.Location = New Point(0, ButtonHeight + 10 + ButtonHeight + 10)
        btn_CloseHeat.Location = New Point(0, ButtonHeight + 10 + ButtonHeight + 10)
        btn_SortHeat.Location = New Point(ButtonWidth + 10, ButtonHeight + 10 + ButtonHeight + 10)
        '-------------------------------------------------------------------------------------
        'configure printScoreSheetOnlyMsg
        '-------------------------------------------------------------------------------------
        rtbox_PrintScoreSheetsOnlyMsg.Parent = pnl_FormCtrl
        rtbox_PrintScoreSheetsOnlyMsg.Location = gbox_PrintPreRes.Location
        rtbox_PrintScoreSheetsOnlyMsg.Width = pnl_FormCtrl.Width - 2 * GapHorizontal
        rtbox_PrintScoreSheetsOnlyMsg.Height = gbox_PrintPreRes.Height
        ' Each SelectionFont applies to the text inserted by the next SelectedText assignment. The
        ' order of the font and text lines therefore sets which part is large and which is small.
        rtbox_PrintScoreSheetsOnlyMsg.SelectedText = vbCrLf
        rtbox_PrintScoreSheetsOnlyMsg.SelectionFont = New Font("Arial", 16.0F, FontStyle.Bold Or FontStyle.Italic)
        rtbox_PrintScoreSheetsOnlyMsg.SelectedText = "The Draw is incomplete, numbered or empty!"
        rtbox_PrintScoreSheetsOnlyMsg.SelectionFont = New Font("Arial", 12.0F, FontStyle.Bold Or FontStyle.Italic)
        rtbox_PrintScoreSheetsOnlyMsg.SelectedText = vbCrLf & vbCrLf & "However, you can print the Score Sheets with the incomplete, numbered or empty Draw the same way you print Score Sheets with a complete Draw using the 'Print Empty Score Sheets' buttons below. Please verify that the number of Lines, Heats, Semi-Finals & Finals are correct before printing." & vbCrLf & vbCrLf & "All other functions on this screen have been disabled until the Draw is complete."
        rtbox_PrintScoreSheetsOnlyMsg.ReadOnly = True
        rtbox_PrintScoreSheetsOnlyMsg.TabStop = False
        rtbox_PrintScoreSheetsOnlyMsg.BorderStyle = BorderStyle.FixedSingle
        rtbox_PrintScoreSheetsOnlyMsg.BackColor = Color.Yellow
        ' The centering must come after all the text has been inserted, because SelectAll only
        ' covers the text present at that moment.
        rtbox_PrintScoreSheetsOnlyMsg.SelectAll()
        rtbox_PrintScoreSheetsOnlyMsg.SelectionAlignment = HorizontalAlignment.Center
        rtbox_PrintScoreSheetsOnlyMsg.Visible = False '(visibility is turned on in frm_OpenSession)
        '-------------------------------------------------------------------------------------
        'set the control panel total height
        pnl_FormCtrl.Height = GapVertical + TopRowGroupBoxHeight + GapVertical + BottomRowGroupBoxHeight + GapVertical ' additional gapverticals to avoid bunching at bottom
        '-------------------------------------------------------------------------------------------------------------------------

    End Sub

    Private Sub DefinePrintBoxes()
        MsgBox("Do not use!")
        'not used any more 

    End Sub

    ''' <summary>
    ''' Only btn_CtrlHigh and btn_ConfirmSemiAndFinals are left enabled; every print, upload and
    ''' heat control below is switched off. btn_CtrlLow, btn_OpenHeat and the other checkboxes are
    ''' not touched and keep their current state.
    ''' </summary>
    Private Sub ReSetCtrlButtons()
        ' this is called as soon as form configuration is changed accidently or deliberately e.g. defining a custom draw or acccepting a default draw.
        ' - control panel and screen configuration process start with the menu where the sessions, semi-finals and finals are defined, also setting, saving and exporting the view for user configurations
        ' - then the user can look at viewing and selecting the default draw order which can be drawn if required
        ' - a finals draw can be generated automatically or manually
        ' - if a new settings menu is selected and configured, the complete process needs to be re-done from here again e.g. a change in LineMerges will re-number the default draws. Similarly for the Finals Draw.
        '----------------------------------------------------------------------------------------------------------------------
        btn_CtrlHigh.Enabled = True 'scale up is always possible
        btn_ConfirmSemiAndFinals.Enabled = True 'confirm Semi-Finals and Finals allways possible
        '----------------------------------------------------------------------------------------------------------------------
        'so anything after this step should be reset. 	  
        '----------------------------------------------------------------------------------------------------------------------
        'a confirmed Draw must be shown on score sheets
        'Upload preliminary results Group box
        gbox_PrintPreRes.Enabled = False
        btn_PrintSession1.Enabled = False
        btn_PrintSession2.Enabled = False
        btn_PrintSession3.Enabled = False
        btn_PrintSession4.Enabled = False
        btn_PrintSemiFinal.Enabled = False
        btn_PrintFinals1.Enabled = False
        btn_PrintFinalsAll.Enabled = False
        btn_Upload.Enabled = False
        'Print Empty Score Sheets groupbox
        gbox_PrintPSS.Enabled = False
        btn_PrintPSSAll.Enabled = False
        btn_PrintPSSSemiFinalsOnly.Enabled = False
        btn_PrintPSSFinalsOnly.Enabled = False
        'Print Additional Info
        gbox_PrintAddHeatInfo.Enabled = False
        btn_PrintAddInfoSessions.Enabled = False
        btn_PrintAddInfoSemiFinals.Enabled = False
        btn_PrintAddInfoFinals.Enabled = False
        gbox_PrintAllResults.Enabled = False
        btn_PrintAllResultsPDF.Enabled = False
        btn_PrintAllResultsExcel.Enabled = False
        'control panel
        btn_CloseHeat.Enabled = False
        btn_SortHeat.Enabled = False
        btn_DeleteAll.Enabled = False
        btn_TestUpload.Enabled = False
        btn_WriterHelp.Enabled = False
        btn_ChangeOSS.Enabled = False
        btn_ConfHatColor.Enabled = False
        chbox_UsePP.Enabled = False
        btn_PrintIndividualEndResults.Enabled = False

    End Sub

End Class
