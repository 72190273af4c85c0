' Builds a form's control panel and its grid of entry boxes: a text box for each line of each
' heat, in a column for each session, semi-final and final. FormType "AP" or "AR" selects the
' heading and info texts, and selects which Comp line counters are written. ConfigureCtrlPanel
' lays out the option rows and offers line counts. CreateDistributionDropDownValues must run
' before PopulateDistributionComboBoxs. CreateLables must run before DisplayWorkerBoxes, which
' hides everything, lays out each visible column, grows tbox_Team one line at a time through
' CreateOneMoreLine, and writes the used line counts back to Comp.
Partial Public Class frm_Worker
    Inherits Form

    ' *****************************************************************************************************************
    ' *** Control Panel Functions
    ' *****************************************************************************************************************

    Private Sub ConfigureCtrlPanel()

        Dim FontHeading1 As Font = New Font("Arial", 14, FontStyle.Bold Or FontStyle.Italic)
        Dim FontHeading2 As Font = New Font("Arial", 14, FontStyle.Bold Or FontStyle.Italic)
        Dim FontBtn As Font = New Font("Arial", 10, FontStyle.Bold Or FontStyle.Italic)
        Dim FontCbox As Font = New Font("Arial", 10, FontStyle.Bold Or FontStyle.Italic)
        Dim FontRbtn As Font = New Font("Arial", 10, FontStyle.Bold Or FontStyle.Italic)
        Dim FontLabel As Font = New Font("Arial", 10, FontStyle.Bold Or FontStyle.Italic)

        ' These sizes are used twice: once to size the buttons and once in the X chain below, so
        ' changing one moves every column to its right.
        Dim BtnSize_Print As Size = New Size(65, 26)
        Dim BtnSize_Delete As Size = New Size(130, 26)
        Dim BtnSize_Reset As Size = New Size(165, 26)

        ' The distribution combo boxes get this width before the X chain reads
        ' cbox_1stPopulateSes.Width and cbox_2ndPopulateSes.Width, so this assignment has to come
        ' before those reads.
        Dim Cbox_Width As Integer = 145
        Dim FontTextBox As Font = New Font("Arial", 10, FontStyle.Regular)
        Dim ctrlCornerY As Integer = 0
        Dim ctrlCornerX As Integer
        Dim ctrlLeftPart1_X As Integer
        Dim ctrlLeftPart2_X As Integer
        Dim ctrlRightPart1_X As Integer
        Dim ctrlRightPart2_X As Integer
        Dim ctrlRightPart3_X As Integer
        Dim ctrlRightPart4_X As Integer
        Dim ctrlRightPart5_X As Integer
        Dim ctrlRightPart6_X As Integer
        Dim ctrlRightPart7_X As Integer
        ' ctrlPanelBorder is the top margin of each row and the right margin of the row panels.
        ' ctrlPanelToText is the panels' X on the form, and it is also added to the heading X
        ' values so the headings line up over the row columns.
        Dim ctrlPanelBorder As Integer = 10
        Dim ctrlPanelToText As Integer = 20
        Dim ctrlXspace As Integer
        Dim ctrlYspacetoHeading As Integer


        ConfigureMainFormHeading(lbl_Heading)

        ' Only "AP" and "AR" assign a heading; any other FormType leaves lbl_Heading with whatever
        ' text it already has.
        Select Case FormType
            Case "AP" : lbl_Heading.Text = txtF07T322
            Case "AR" : lbl_Heading.Text = txtF07T302
        End Select

        lbl_Sessions.Text = "Sessions:"
        lbl_SemiFinals.Text = "Semi-Finals:"
        lbl_Finals.Text = "Finals:"

        btn_PrintSes.Text = "Print"
        btn_PrintSF.Text = "Print"
        btn_PrintFin.Text = "Print"

        btn_DeleteSes.Text = "Delete Content"
        btn_DeleteSF.Text = "Delete Content"
        btn_DeleteFin.Text = "Delete Content"

        ' In Windows Forms button text a single & marks a mnemonic key, so "&&" is needed to show
        ' one literal ampersand.
        btn_ResetSes.Text = "Reset Heats && Lines"
        btn_ResetSF.Text = "Reset Heats && Lines"
        btn_ResetFin.Text = "Reset Heats && Lines"

        lbl_Sessions.Font = FontHeading2
        lbl_SemiFinals.Font = FontHeading2
        lbl_Finals.Font = FontHeading2

        rbtn_NormalSes.Font = FontRbtn
        rbtn_NormalSF.Font = FontRbtn
        rbtn_NormalFin.Font = FontRbtn

        rbtn_DoubleSes.Font = FontRbtn
        rbtn_DoubleSF.Font = FontRbtn
        rbtn_DoubleFin.Font = FontRbtn

        cbox_NumLinesSes.Font = FontCbox
        cbox_NumLinesSF.Font = FontCbox
        cbox_NumLinesFin.Font = FontCbox

        lbl_NumLinesSes.Font = FontLabel
        lbl_NumLinesSF.Font = FontLabel
        lbl_NumLinesFin.Font = FontLabel

        cbox_1stPopulateSes.Font = FontCbox
        cbox_1stPopulateSF.Font = FontCbox
        cbox_1stPopulateFin.Font = FontCbox

        cbox_2ndPopulateSes.Font = FontCbox
        cbox_2ndPopulateSF.Font = FontCbox
        cbox_2ndPopulateFin.Font = FontCbox

        btn_PrintSes.Font = FontBtn
        btn_PrintSF.Font = FontBtn
        btn_PrintFin.Font = FontBtn

        btn_DeleteSes.Font = FontBtn
        btn_DeleteSF.Font = FontBtn
        btn_DeleteFin.Font = FontBtn

        btn_ResetSes.Font = FontBtn
        btn_ResetSF.Font = FontBtn
        btn_ResetFin.Font = FontBtn

        btn_PrintSes.TextAlign = ContentAlignment.MiddleCenter
        btn_PrintSF.TextAlign = ContentAlignment.MiddleCenter
        btn_PrintFin.TextAlign = ContentAlignment.MiddleCenter

        btn_DeleteSes.TextAlign = ContentAlignment.MiddleCenter
        btn_DeleteSF.TextAlign = ContentAlignment.MiddleCenter
        btn_DeleteFin.TextAlign = ContentAlignment.MiddleCenter

        btn_ResetSes.TextAlign = ContentAlignment.MiddleCenter
        btn_ResetSF.TextAlign = ContentAlignment.MiddleCenter
        btn_ResetFin.TextAlign = ContentAlignment.MiddleCenter

        btn_PrintSes.Size = BtnSize_Print
        btn_PrintSF.Size = BtnSize_Print
        btn_PrintFin.Size = BtnSize_Print

        btn_DeleteSes.Size = BtnSize_Delete
        btn_DeleteSF.Size = BtnSize_Delete
        btn_DeleteFin.Size = BtnSize_Delete

        btn_ResetSes.Size = BtnSize_Reset
        btn_ResetSF.Size = BtnSize_Reset
        btn_ResetFin.Size = BtnSize_Reset

        cbox_1stPopulateSes.Width = Cbox_Width
        cbox_1stPopulateSF.Width = Cbox_Width
        cbox_1stPopulateFin.Width = Cbox_Width

        cbox_2ndPopulateSes.Width = Cbox_Width
        cbox_2ndPopulateSF.Width = Cbox_Width
        cbox_2ndPopulateFin.Width = Cbox_Width

        ' ctrlYspacetoHeading is used in the X chain as a wider 40-pixel horizontal gap, placed
        ' before the distribution combos and before the action buttons.
        ctrlXspace = 15
        ctrlYspacetoHeading = 40

        ctrlCornerX = 5
        ' Each column X is the previous X plus the width of the control before it plus a gap. The
        ' chain starts after lbl_SemiFinals, the longest of the three row titles in characters, so
        ' all three rows share one first column.
        ctrlLeftPart1_X = ctrlCornerX + ControlTextWidth(lbl_SemiFinals) + ctrlXspace
        ctrlLeftPart2_X = ctrlLeftPart1_X + rbtn_NormalSes.Width + ctrlXspace
        ctrlRightPart1_X = ctrlLeftPart2_X + rbtn_DoubleSes.Width + ctrlXspace
        ' No gap is added here, so lbl_NumLinesSes sits directly against the right edge of
        ' cbox_NumLinesSes.
        ctrlRightPart2_X = ctrlRightPart1_X + cbox_NumLinesSes.Width
        ctrlRightPart3_X = ctrlRightPart2_X + ControlTextWidth(lbl_NumLinesSes) + ctrlYspacetoHeading
        ctrlRightPart4_X = ctrlRightPart3_X + cbox_1stPopulateSes.Width + ctrlXspace
        ctrlRightPart5_X = ctrlRightPart4_X + cbox_2ndPopulateSes.Width + ctrlYspacetoHeading
        ctrlRightPart6_X = ctrlRightPart5_X + BtnSize_Print.Width + ctrlXspace
        ' Worked example: RightPart6 = RightPart5 + 65 + 15 and RightPart7 = RightPart6 + 130 +
        ' 15. The Delete and Reset buttons therefore start 80 and 225 pixels after the Print
        ' button.
        ctrlRightPart7_X = ctrlRightPart6_X + BtnSize_Delete.Width + ctrlXspace


        ' **************************************************************************************
        ' *** Set up 3 Info windows
        tbox_Info.ReadOnly = True
        tbox_Info.TabStop = False
        tbox_Info.BorderStyle = BorderStyle.None
        tbox_Info.BackColor = spFormCtrlBackColour
        tbox_Info.Font = FontTextBox
        ' The info box sits 50 pixels to the right of the heading's right edge and shares the
        ' heading's top.
        tbox_Info.Location = New Point(lbl_Heading.Location.X + lbl_Heading.Width + 50, lbl_Heading.Location.Y)
        tbox_Info.Width = 700
        tbox_Info.Height = 40

        Select Case FormType
            Case "AP" : tbox_Info.Text = txtF07T331
            Case "AR" : tbox_Info.Text = txtF07T311
        End Select

        tbox_Heading1.ReadOnly = True
        tbox_Heading1.TabStop = False
        tbox_Heading1.BorderStyle = BorderStyle.None
        tbox_Heading1.BackColor = spFormCtrlBackColour
        tbox_Heading1.Font = FontHeading1
        tbox_Heading1.TextAlign = HorizontalAlignment.Center
        tbox_Heading1.Text = "----- Number of Officials -----"

        tbox_Heading2.ReadOnly = True
        tbox_Heading2.TabStop = False
        tbox_Heading2.BorderStyle = BorderStyle.None
        tbox_Heading2.BackColor = spFormCtrlBackColour
        tbox_Heading2.Font = FontHeading1
        tbox_Heading2.TextAlign = HorizontalAlignment.Center
        tbox_Heading2.Text = "----- Distribution of Officials -----"

        tbox_Heading3.ReadOnly = True
        tbox_Heading3.TabStop = False
        tbox_Heading3.BorderStyle = BorderStyle.None
        tbox_Heading3.BackColor = spFormCtrlBackColour
        tbox_Heading3.Font = FontHeading1
        tbox_Heading3.TextAlign = HorizontalAlignment.Center
        tbox_Heading3.Text = "------------------------- Actions -------------------------"

        ' *** Session
        lbl_Sessions.Location = New Point(ctrlCornerX, ctrlPanelBorder)
        ' Every row control uses Y = ctrlPanelBorder with small nudges: +2 for radio buttons, +5
        ' for the line-count label and -1 for buttons, relative to the combo boxes.
        rbtn_NormalSes.Location = New Point(ctrlLeftPart1_X, ctrlPanelBorder + 2)
        rbtn_DoubleSes.Location = New Point(ctrlLeftPart2_X, ctrlPanelBorder + 2)
        cbox_NumLinesSes.Location = New Point(ctrlRightPart1_X, ctrlPanelBorder)
        lbl_NumLinesSes.Location = New Point(ctrlRightPart2_X, ctrlPanelBorder + 5)
        cbox_1stPopulateSes.Location = New Point(ctrlRightPart3_X, ctrlPanelBorder)
        cbox_2ndPopulateSes.Location = New Point(ctrlRightPart4_X, ctrlPanelBorder)
        btn_PrintSes.Location = New Point(ctrlRightPart5_X, ctrlPanelBorder - 1)
        btn_DeleteSes.Location = New Point(ctrlRightPart6_X, ctrlPanelBorder - 1)
        btn_ResetSes.Location = New Point(ctrlRightPart7_X, ctrlPanelBorder - 1)

        ' The semi-final and final rows receive exactly the same coordinates as the session row;
        ' they are positioned only when the competition has that stage.
        If Comp.NumSemiFinals > 0 Then
            ' *** SemiFinals
            lbl_SemiFinals.Location = New Point(ctrlCornerX, ctrlPanelBorder)
            rbtn_NormalSF.Location = New Point(ctrlLeftPart1_X, ctrlPanelBorder + 2)
            rbtn_DoubleSF.Location = New Point(ctrlLeftPart2_X, ctrlPanelBorder + 2)
            cbox_NumLinesSF.Location = New Point(ctrlRightPart1_X, ctrlPanelBorder)
            lbl_NumLinesSF.Location = New Point(ctrlRightPart2_X, ctrlPanelBorder + 5)
            cbox_1stPopulateSF.Location = New Point(ctrlRightPart3_X, ctrlPanelBorder)
            cbox_2ndPopulateSF.Location = New Point(ctrlRightPart4_X, ctrlPanelBorder)
            btn_PrintSF.Location = New Point(ctrlRightPart5_X, ctrlPanelBorder - 1)
            btn_DeleteSF.Location = New Point(ctrlRightPart6_X, ctrlPanelBorder - 1)
            btn_ResetSF.Location = New Point(ctrlRightPart7_X, ctrlPanelBorder - 1)
        End If

        If Comp.NumFinals > 0 Then
            lbl_Finals.Location = New Point(ctrlCornerX, ctrlPanelBorder)
            rbtn_NormalFin.Location = New Point(ctrlLeftPart1_X, ctrlPanelBorder + 2)
            rbtn_DoubleFin.Location = New Point(ctrlLeftPart2_X, ctrlPanelBorder + 2)
            cbox_NumLinesFin.Location = New Point(ctrlRightPart1_X, ctrlPanelBorder)
            lbl_NumLinesFin.Location = New Point(ctrlRightPart2_X, ctrlPanelBorder + 5)
            cbox_1stPopulateFin.Location = New Point(ctrlRightPart3_X, ctrlPanelBorder)
            cbox_2ndPopulateFin.Location = New Point(ctrlRightPart4_X, ctrlPanelBorder)
            btn_PrintFin.Location = New Point(ctrlRightPart5_X, ctrlPanelBorder - 1)
            btn_DeleteFin.Location = New Point(ctrlRightPart6_X, ctrlPanelBorder - 1)
            btn_ResetFin.Location = New Point(ctrlRightPart7_X, ctrlPanelBorder - 1)
        End If

        pnl_Sessions.BorderStyle = BorderStyle.FixedSingle
        pnl_SemiFinals.BorderStyle = BorderStyle.FixedSingle
        pnl_Finals.BorderStyle = BorderStyle.FixedSingle

        ' *****************************************************************
        ' *** Set Up Panel
        ctrlCornerY = lbl_Heading.Location.Y + lbl_Heading.Height + 25
        tbox_Heading1.Location = New Point(ctrlPanelToText + ctrlLeftPart1_X, ctrlCornerY)
        ' Heading1 spans from the first radio-button column to the end of the line-count label
        ' text, so it covers the whole "Number of Officials" group.
        tbox_Heading1.Width = ctrlRightPart2_X + ControlTextWidth(lbl_NumLinesSes) - ctrlLeftPart1_X

        tbox_Heading2.Location = New Point(ctrlPanelToText + ctrlRightPart3_X, ctrlCornerY)
        tbox_Heading2.Width = ctrlRightPart4_X + cbox_2ndPopulateSes.Width - ctrlRightPart3_X

        tbox_Heading3.Location = New Point(ctrlPanelToText + ctrlRightPart5_X, ctrlCornerY)
        ' Worked example: RightPart7 + 165 - RightPart5 = (65 + 15 + 130 + 15) + 165 = 390 pixels.
        ' That width covers the Print, Delete and Reset buttons.
        tbox_Heading3.Width = ctrlRightPart7_X + btn_ResetSes.Width - ctrlRightPart5_X

        ' *****************************************************************
        ' *** Set Up Sessions Panel
        ctrlCornerY = tbox_Heading1.Location.Y + tbox_Heading1.Height + 5
        pnl_Sessions.Location = New Point(ctrlPanelToText, ctrlCornerY)
        ' Panel width runs to the right edge of the Reset button plus a 10-pixel margin. Height is
        ' the combo height with a 10-pixel border above and below.
        pnl_Sessions.Width = ctrlRightPart7_X + BtnSize_Reset.Width + ctrlPanelBorder
        pnl_Sessions.Height = ctrlPanelBorder + cbox_1stPopulateSes.Height + ctrlPanelBorder

        ' *****************************************************************
        ' *** Set Up SemiFinals Panel
        ctrlCornerY = pnl_Sessions.Location.Y + pnl_Sessions.Height + 5
        If Comp.NumSemiFinals > 0 Then
            pnl_SemiFinals.Location = New Point(ctrlPanelToText, ctrlCornerY)
            pnl_SemiFinals.Width = pnl_Sessions.Width
            pnl_SemiFinals.Height = pnl_Sessions.Height
            ctrlCornerY = pnl_SemiFinals.Location.Y + pnl_SemiFinals.Height + 5
        Else
            pnl_SemiFinals.Visible = False
        End If

        ' *****************************************************************
        ' *** Set Up Finals Panel
        If Comp.NumFinals > 0 Then
            pnl_Finals.Location = New Point(ctrlPanelToText, ctrlCornerY)
            pnl_Finals.Width = pnl_Sessions.Width
            pnl_Finals.Height = pnl_Sessions.Height
            ctrlCornerY = pnl_Finals.Location.Y + pnl_Finals.Height + 5
        Else
            pnl_Finals.Visible = False
        End If

        ' The control area's height follows the last placed panel plus 15 pixels, so it shrinks
        ' when the semi-final or final panels are hidden.
        pnl_FormCtrl.Height = ctrlCornerY + 15

        ' ************************************************************************************
        ' ***** find max numlines expected in OSS
        wwMaxNumOssLines = 0
        For ws As Integer = 1 To Comp.TotNumSessions()
            For wh As Integer = 1 To wwNumHeats(ws)
                If wwMaxNumOssLines < Comp.NumLines(ws, wh) Then wwMaxNumOssLines = Comp.NumLines(ws, wh)
            Next
        Next

        ' *************************************************************************
        ' *** Set up options for Heat Lines with double the max needed
        For i As Integer = 1 To (2 * wwMaxNumOssLines)
            cbox_NumLinesSes.Items.Add(i.ToString)
            cbox_NumLinesSF.Items.Add(i.ToString)
            cbox_NumLinesFin.Items.Add(i.ToString)
        Next

        cbox_NumLinesSes.MaxDropDownItems = 2 * wwMaxNumOssLines
        cbox_NumLinesSF.MaxDropDownItems = 2 * wwMaxNumOssLines
        cbox_NumLinesFin.MaxDropDownItems = 2 * wwMaxNumOssLines

    End Sub

    ''' <summary>
    ''' Fills slots 0 to 9 of HeatDescriptionArray, the ten descriptions
    ''' PopulateDistributionComboBoxs draws from.
    ''' </summary>
    Private Sub CreateDistributionDropDownValues()

        '**************************************************************************************************************
        ' *** Set up ComboBoxes - Distribution of Officials (1st population)
        HeatDescriptionArray(0) = txtF07T350
        HeatDescriptionArray(1) = txtF07T351
        HeatDescriptionArray(2) = txtF07T352
        HeatDescriptionArray(3) = txtF07T353
        HeatDescriptionArray(4) = txtF07T354
        HeatDescriptionArray(5) = txtF07T355
        HeatDescriptionArray(6) = txtF07T356
        HeatDescriptionArray(7) = txtF07T357
        HeatDescriptionArray(8) = txtF07T358
        HeatDescriptionArray(9) = txtF07T359

    End Sub

    Private Sub PopulateDistributionComboBoxs()

        ' *** Make sure HeatDesription has already been defined before Calling this Routine

        Dim MaxHeats As Integer = 10
        Dim tempVal As Integer


        ' *** Find max number of Heats that can be distributed
        tempVal = MaxHeats
        ' The list length is the smaller of 10 and the heat count of session 1. With 6 heats the
        ' combos get descriptions 0 to 5; with 14 heats they stop at 10.
        If tempVal > wwNumHeats(1) Then tempVal = wwNumHeats(1)

        ' The lists are cleared first, so calling this routine again rebuilds them instead of
        ' appending.
        cbox_1stPopulateSes.Items.Clear()
        cbox_2ndPopulateSes.Items.Clear()

        ' The 1st and 2nd population combos always receive identical lists.
        For i As Integer = 1 To tempVal
            cbox_1stPopulateSes.Items.Add(HeatDescriptionArray(CInt(i - 1)).ToString)
            cbox_2ndPopulateSes.Items.Add(HeatDescriptionArray(CInt(i - 1)).ToString)
        Next

        If Comp.NumSemiFinals > 0 Then

            ' *** Find max number of Heats that can be distributed
            tempVal = MaxHeats
            ' Semi-finals are limited by the heat count of the first semi-final session only.
            If tempVal > wwNumHeats(Comp.FirstSemiFinal()) Then tempVal = wwNumHeats(Comp.FirstSemiFinal())

            cbox_1stPopulateSF.Items.Clear()
            cbox_2ndPopulateSF.Items.Clear()

            For i As Integer = 1 To tempVal
                cbox_1stPopulateSF.Items.Add(HeatDescriptionArray(CInt(i - 1)).ToString)
                cbox_2ndPopulateSF.Items.Add(HeatDescriptionArray(CInt(i - 1)).ToString)
            Next

        End If

        If Comp.NumFinals > 0 Then

            ' *** Find max number of Heats that can be distributed
            tempVal = MaxHeats
            ' Finals are likewise limited by the heat count of the first final session.
            If tempVal > wwNumHeats(Comp.FirstFinal()) Then tempVal = wwNumHeats(Comp.FirstFinal())

            cbox_1stPopulateFin.Items.Clear()
            cbox_2ndPopulateFin.Items.Clear()

            For i As Integer = 1 To tempVal
                cbox_1stPopulateFin.Items.Add(HeatDescriptionArray(CInt(i - 1)).ToString)
                cbox_2ndPopulateFin.Items.Add(HeatDescriptionArray(CInt(i - 1)).ToString)
            Next

        End If

    End Sub

    Private Sub ApplyLanguage()

        ttip_CtrlButton.IsBalloon = True
        ' AutoPopDelay is in milliseconds, so the balloon tip stays for 20 seconds.
        ttip_CtrlButton.AutoPopDelay = 20000
        ttip_CtrlButton.ToolTipTitle = "This page is Dynamic"

    End Sub

    ' *****************************************************************************************************************
    ' *** End of Control Panel Functions
    ' *****************************************************************************************************************


    ' *****************************************************************************************************************
    ' *** Enter Worker Initials functions
    ' *****************************************************************************************************************

    Private Sub CreateLables()

        ' Both arrays are sized up to the last final's session index, with the heat dimension
        ' fixed at MaxNumHeats; index 0 is never filled. Because there is no Preserve, earlier
        ' label references are dropped from the arrays.
        ReDim lbl_Session(Comp.LastFinal())
        ReDim lbl_Heat(Comp.LastFinal(), MaxNumHeats)

        For Ses As Integer = 1 To Comp.NumSessions    ' *** Just go through the normal Prelims session(s)
            lbl_Session(Ses) = New Label
            lbl_Session(Ses).AutoSize = True
            lbl_Session(Ses).Font = FontSessionLabel
            ' The session number is concatenated directly, giving "Session 1", "Session 2" and so
            ' on; each heat label likewise reads "Heat n".
            lbl_Session(Ses).Text = "Session " & Ses
            pnl_FormData.Controls.Add(lbl_Session(Ses))

            For Heat As Integer = 1 To wwNumHeats(Ses)
                lbl_Heat(Ses, Heat) = New Label
                lbl_Heat(Ses, Heat).AutoSize = True
                lbl_Heat(Ses, Heat).Font = FontHeatLabel
                lbl_Heat(Ses, Heat).Text = "Heat " & Heat
                pnl_FormData.Controls.Add(lbl_Heat(Ses, Heat))
            Next
        Next

        ' Semi-final labels are created only when there is exactly one semi-final stage.
        If Comp.NumSemiFinals = 1 Then
            For Ses As Integer = Comp.FirstSemiFinal() To Comp.LastSemiFinal()
                lbl_Session(Ses) = New Label
                lbl_Session(Ses).AutoSize = True
                lbl_Session(Ses).Font = FontSessionLabel
                lbl_Session(Ses).Text = "Semi-Finals"
                pnl_FormData.Controls.Add(lbl_Session(Ses))

                For Heat As Integer = 1 To wwNumHeats(Ses)
                    lbl_Heat(Ses, Heat) = New Label
                    lbl_Heat(Ses, Heat).AutoSize = True
                    lbl_Heat(Ses, Heat).Font = FontHeatLabel
                    lbl_Heat(Ses, Heat).Text = "Semi-Final " & Heat
                    pnl_FormData.Controls.Add(lbl_Heat(Ses, Heat))
                Next
            Next
        End If

        For Ses As Integer = Comp.FirstFinal() To Comp.LastFinal()
            lbl_Session(Ses) = New Label
            lbl_Session(Ses).AutoSize = True
            lbl_Session(Ses).Font = FontSessionLabel
            ' A single final is titled "Finals". With more than one final, only the first and last
            ' final sessions receive a title.
            If (Comp.NumFinals = 1) Then
                lbl_Session(Ses).Text = "Finals"
            Else
                If Ses = Comp.FirstFinal() Then lbl_Session(Ses).Text = "1st. Finals"
                If Ses = Comp.LastFinal() Then lbl_Session(Ses).Text = "2nd. Finals"
            End If
            pnl_FormData.Controls.Add(lbl_Session(Ses))

            For Heat As Integer = 1 To wwNumHeats(Ses)
                lbl_Heat(Ses, Heat) = New Label
                lbl_Heat(Ses, Heat).AutoSize = True
                lbl_Heat(Ses, Heat).Font = FontHeatLabel
                lbl_Heat(Ses, Heat).Text = FinalLetter(Heat) & "-Final"
                pnl_FormData.Controls.Add(lbl_Heat(Ses, Heat))
            Next
        Next

    End Sub

    Private Sub CreateOneMoreLine(ByVal cL As Integer, ByVal cWidth As Integer, ByVal cHeight As Integer)

        Dim indexNum As Integer

        ' ReDim Preserve can only resize the last dimension, so only the line count grows; the
        ' session and heat dimensions must stay TotNumSessions and MaxNumHeats.
        ReDim Preserve tbox_Team(Comp.TotNumSessions(), MaxNumHeats, cL)

        For ws As Integer = 1 To Comp.TotNumSessions()
            For wh As Integer = 1 To wwNumHeats(ws)
                tbox_Team(ws, wh, cL) = New TextBox
                tbox_Team(ws, wh, cL).Size = New System.Drawing.Size(cWidth, cHeight)
                tbox_Team(ws, wh, cL).AccessibleName = CStr(ws) & "." & CStr(wh) & "." & CStr(cL)
                ' New boxes start hidden; DisplayWorkerBoxes makes visible only the lines each
                ' heat needs, and positions them.
                tbox_Team(ws, wh, cL).Visible = False
                AddHandler tbox_Team(ws, wh, cL).Leave, AddressOf CommonHandler_tbox_Leave
                pnl_FormData.Controls.Add(tbox_Team(ws, wh, cL))
            Next
        Next

        ' Tab order runs down a session heat by heat. Each session starts at 1000 times its
        ' number, so session 2 with 3 lines per heat gets 2001 to 2003 for heat 1 and 2004 to 2006
        ' for heat 2.
        For Ses As Integer = 1 To Comp.TotNumSessions()
            indexNum = 1000 * Ses
            For Heat As Integer = 1 To wwNumHeats(Ses)
                For Line As Integer = 1 To cL
                    indexNum += 1
                    tbox_Team(Ses, Heat, Line).TabIndex = indexNum
                Next
            Next
        Next

        ' The line count is stored so DisplayWorkerBoxes knows when Line needs a new call, and how
        ' far its hide loop must go.
        wwNumCreatedTextBoxLines = cL

    End Sub

    ''' <summary>
    ''' Hides every label and box, then lays out one column per session, semi-final and final with
    ''' stacked heat blocks. Missing lines are created on demand, and each heat's used line count is
    ''' recorded in the form fields and in Comp.
    ''' </summary>
    Private Sub DisplayWorkerBoxes()

        Dim LX As Integer
        Dim LY As Integer
        Dim LYh As Integer
        Dim LYl As Integer
        Dim Line As Integer
        Dim FinalLineIdx As Integer

        Dim baseX As Integer = 20
        Dim baseY As Integer = 20
        ' Each column is one text box wide plus 50 pixels of spacing.
        Dim stepX As Integer = TextBoxWidth + 50

        Dim hY As Integer = 15
        Dim hStepY As Integer = 15
        Dim lineY As Integer = 25
        Dim lYskip As Integer = 40
        Dim tY As Integer = TextBoxHeight

        Dim First1 As Integer
        Dim First2 As Integer
        Dim First3 As Integer

        If rbtn_NormalSes.Checked Then        ' ********************************************************
            First1 = cbox_1stPopulateSes.SelectedIndex
            First2 = cbox_1stPopulateSF.SelectedIndex
            First3 = cbox_1stPopulateFin.SelectedIndex
        End If

        ' Locations inside an auto-scrolling panel are relative to the current scroll offset, so
        ' scrolling back to the origin first makes the coordinates below absolute.
        pnl_FormData.AutoScrollPosition = New Point(0, 0)
        pnl_FormData.SuspendLayout()

        ' ************************************************************************************************************************
        ' *** Need to eliminate all fields first then display correct fields in sequence
        For Ses As Integer = 1 To Comp.TotNumSessions()
            lbl_Session(Ses).Visible = False
            For Heat As Integer = 1 To MaxNumHeats
                ' Heats beyond a session's wwNumHeats never received a label or boxes, so those
                ' slots are Nothing. The empty Catch swallows the resulting exception and lets the
                ' loop continue.
                Try
                    lbl_Heat(Ses, Heat).Visible = False
                Catch ex As Exception
                End Try
                For ln As Integer = 1 To wwNumCreatedTextBoxLines
                    Try
                        tbox_Team(Ses, Heat, ln).Visible = False
                    Catch ex As Exception
                    End Try
                Next
            Next
        Next

        ' ****************************************************************************************************************************************
        ' *** Session Loop
        For Ses As Integer = 1 To Comp.NumSessions
            lbl_Session(Ses).Visible = True
            ' Worked example: session 3 gets X = 20 + 2 * (TextBoxWidth + 50).
            lbl_Session(Ses).Location = New Point(baseX + ((Ses - 1) * stepX), baseY)
            ' Every column uses session 1's label height, so the heat blocks start at the same Y
            ' in all columns.
            LY = baseY + lbl_Session(1).Height + hY

            ' *************************************************************************************************************************************************
            ' *** Heat Loop
            LYh = 0
            For Heat As Integer = 1 To wwNumHeats(Ses)
                lbl_Heat(Ses, Heat).Visible = True
                ' Label Y = LY + (Heat-1)*15 + LYh*25 + (Heat-1)*40. Worked example: with 3 lines
                ' in heat 1, the heat 2 label lands at LY + 15 + 75 + 40 = LY + 130.
                lbl_Heat(Ses, Heat).Location = New Point((baseX + ((Ses - 1) * stepX)), LY + ((Heat - 1) * hStepY + LYh * lineY + (Heat - 1) * lYskip))

                LYl = LastLine("Ses", True, Ses, Heat) ' *** Get last valid line of OSS

                ' **********************************************************************************************************************************************************
                ' *** Line Loop
                For Line = 1 To LYl
                    ' *** make more boxes
                    If Line > wwNumCreatedTextBoxLines Then CreateOneMoreLine(Line, TextBoxWidth, tY)

                    LYh += 1
                    tbox_Team(Ses, Heat, Line).Visible = True
                    tbox_Team(Ses, Heat, Line).Location = New Point((baseX + ((Ses - 1) * stepX)), LY + (Heat * hStepY + LYh * lineY + (Heat - 1) * lYskip))
                Next

                ' After a VB For loop, Line is one past LYl, so Line - 1 equals LYl. When LYl is 0
                ' the loop body never runs and the used count is 0.
                wwNumUsedTextBoxLines(Ses, Heat) = Line - 1

                ' The used count is written to the Ap or Ar counters in Comp to match FormType.
                If FormType = "AP" Then Comp.ApNumLines(Ses, Heat) = wwNumUsedTextBoxLines(Ses, Heat)
                If FormType = "AR" Then Comp.ArNumLines(Ses, Heat) = wwNumUsedTextBoxLines(Ses, Heat)
            Next
        Next

        ' *** Semi-Finals 
        If Comp.hasSemiFinal() Then
            For Ses As Integer = Comp.FirstSemiFinal() To Comp.LastSemiFinal()
                lbl_Session(Ses).Visible = True
                lbl_Session(Ses).Location = New Point(baseX + ((Ses - 1) * stepX), baseY)
                LY = (baseY + lbl_Session(1).Height + hY)

                ' *************************************************************************************************************************************************
                ' *** Heat Loop
                LYh = 0
                For Heat As Integer = 1 To wwNumHeats(Ses)
                    lbl_Heat(Ses, Heat).Visible = True
                    lbl_Heat(Ses, Heat).Location = New Point((baseX + ((Ses - 1) * stepX)), LY + ((Heat - 1) * hStepY + LYh * lineY + (Heat - 1) * lYskip))

                    LYl = LastLine("SF", True, Ses, Heat) ' *** Get last valid line of OSS

                    ' **********************************************************************************************************************************************************
                    ' *** Line Loop
                    For Line = 1 To LYl
                        ' *** make more boxes
                        If Line > wwNumCreatedTextBoxLines Then CreateOneMoreLine(Line, TextBoxWidth, tY)

                        LYh += 1
                        tbox_Team(Ses, Heat, Line).Visible = True
                        tbox_Team(Ses, Heat, Line).Location = New Point((baseX + ((Ses - 1) * stepX)), LY + (Heat * hStepY + LYh * lineY + (Heat - 1) * lYskip))
                    Next

                    wwNumUsedTextBoxLines(Ses, Heat) = Line - 1

                    If FormType = "AP" Then Comp.ApNumLines(Ses, Heat) = wwNumUsedTextBoxLines(Ses, Heat)
                    If FormType = "AR" Then Comp.ArNumLines(Ses, Heat) = wwNumUsedTextBoxLines(Ses, Heat)
                Next
            Next
        End If

        ' *** Finals 
        If Comp.hasFinal() Then
            For Ses As Integer = Comp.FirstFinal() To Comp.LastFinal()
                lbl_Session(Ses).Visible = True
                lbl_Session(Ses).Location = New Point(baseX + ((Ses - 1) * stepX), baseY)
                LY = (baseY + lbl_Session(1).Height + hY)

                ' *************************************************************************************************************************************************
                ' *** Heat Loop
                LYh = 0
                ' FinalLineIdx rises by one per heat, so it always equals Heat, and the final
                ' columns match the session layout.
                FinalLineIdx = 0
                For Heat As Integer = 1 To wwNumHeats(Ses)
                    FinalLineIdx += 1
                    lbl_Heat(Ses, Heat).Visible = True
                    lbl_Heat(Ses, Heat).Location = New Point((baseX + ((Ses - 1) * stepX)), LY + ((FinalLineIdx - 1) * hStepY + LYh * lineY + (FinalLineIdx - 1) * lYskip))

                    LYl = LastLine("Fin", True, Ses, Heat) ' *** Get last valid line of OSS

                    ' **********************************************************************************************************************************************************
                    ' *** Line Loop
                    For Line = 1 To LYl
                        ' *** make more boxes
                        If Line > wwNumCreatedTextBoxLines Then CreateOneMoreLine(Line, TextBoxWidth, tY)

                        LYh += 1
                        tbox_Team(Ses, Heat, Line).Visible = True
                        tbox_Team(Ses, Heat, Line).Location = New Point((baseX + ((Ses - 1) * stepX)), LY + (FinalLineIdx * hStepY + LYh * lineY + (FinalLineIdx - 1) * lYskip))
                    Next

                    wwNumUsedTextBoxLines(Ses, Heat) = Line - 1

                    If FormType = "AP" Then Comp.ApNumLines(Ses, Heat) = wwNumUsedTextBoxLines(Ses, Heat)
                    If FormType = "AR" Then Comp.ArNumLines(Ses, Heat) = wwNumUsedTextBoxLines(Ses, Heat)
                Next
            Next
        End If

        ' ***************************************************************************************************************
        ' *** Update MAXIMUMS
        If FormType = "AP" Then Comp.ApMaxNumHeats = MaxNumHeats
        If FormType = "AP" Then Comp.ApMaxGenLines = wwNumCreatedTextBoxLines

        If FormType = "AR" Then Comp.ArMaxNumHeats = MaxNumHeats
        If FormType = "AR" Then Comp.ArMaxGenLines = wwNumCreatedTextBoxLines

        ' Layout is resumed only after every control has been positioned, so the panel lays out
        ' once instead of after each change.
        pnl_FormData.ResumeLayout()

        DumpControlCoordinates()

    End Sub

    ' *****************************************************************************************************************
    ' *** End of Enter Worker Initials functions
    ' *****************************************************************************************************************

End Class
