' Sets the captions and positions the controls of the label form's option screens. There are three
' layouts: a single I2 group, side-by-side P1 and P2 groups, or side-by-side T1 and T2 groups,
' plus a common area of heading and additional-text boxes. ApplyLanguage fills the captions from
' text constants on M15, optionally tagging each with its group name when tpAutoTest is set. Each
' PrepareScreen method places controls inside its group boxes on a fixed grid, sizes each box from
' its lowest control and sizes pnl_FormCtrl from the first box. One MouseClick handler serves
' every option checkbox: it raises shared flags, hands the box to ProcessUserInputCheckBox, clears
' the flags and repaints only that checkbox's group box.
Imports System.Drawing
Imports System.Drawing.Drawing2D
Imports System.Drawing.Color
Imports System.Drawing.Font
Imports System.Drawing.Rectangle
Imports PdfSharp
Imports PdfSharp.Pdf
Imports PdfSharp.Drawing


Partial Public Class frm_Label
    Inherits Form

    '****************************************************************************************************************************************************************************
    Private Sub ApplyLanguage()
        ' Fills the form's captions from text constants on M15. When tpAutoTest is True it also
        ' appends a group tag such as " (Team1)" to the shared captions, so identical options in
        ' different groups can be told apart on screen.
        Me.Text = ""

        lbl_Heading.Text = M15.txtF06T101

        lbl_I2.Text = M15.txtF06T111
        rbtn_P1.Text = M15.txtF06T112
        rbtn_P2.Text = M15.txtF06T111
        rbtn_T1.Text = M15.txtF06T113
        rbtn_T2.Text = M15.txtF06T111

        ' The five groups share one caption per option kind, so each block assigns the same
        ' constant to all five controls and then tags each copy separately.
        chbox_T1_Heading.Text = M15.txtF06T121
        chbox_T2_Heading.Text = M15.txtF06T121
        chbox_P1_Heading.Text = M15.txtF06T121
        chbox_P2_Heading.Text = M15.txtF06T121
        chbox_I2_Heading.Text = M15.txtF06T121
        ' The tags are appended with +=, which relies on the plain caption having been assigned
        ' just above; because every call reassigns the caption first, running ApplyLanguage twice
        ' does not stack the tags.
        If tpAutoTest Then chbox_I2_Heading.Text += " (Ind2)"
        If tpAutoTest Then chbox_P1_Heading.Text += " (Pair1)"
        If tpAutoTest Then chbox_P2_Heading.Text += " (Pair2)"
        If tpAutoTest Then chbox_T1_Heading.Text += " (Team1)"
        If tpAutoTest Then chbox_T2_Heading.Text += " (Team2)"
        rbtn_T1_StdHeading.Text = M15.txtF06T122
        rbtn_T2_StdHeading.Text = M15.txtF06T122
        rbtn_P1_StdHeading.Text = M15.txtF06T122
        rbtn_P2_StdHeading.Text = M15.txtF06T122
        rbtn_I2_StdHeading.Text = M15.txtF06T122
        If tpAutoTest Then rbtn_I2_StdHeading.Text += " (Ind2)"
        If tpAutoTest Then rbtn_P1_StdHeading.Text += " (Pair1)"
        If tpAutoTest Then rbtn_P2_StdHeading.Text += " (Pair2)"
        If tpAutoTest Then rbtn_T1_StdHeading.Text += " (Team1)"
        If tpAutoTest Then rbtn_T2_StdHeading.Text += " (Team2)"
        rbtn_T1_CustHeading.Text = M15.txtF06T123
        rbtn_T2_CustHeading.Text = M15.txtF06T123
        rbtn_P1_CustHeading.Text = M15.txtF06T123
        rbtn_P2_CustHeading.Text = M15.txtF06T123
        rbtn_I2_CustHeading.Text = M15.txtF06T123
        If tpAutoTest Then rbtn_I2_CustHeading.Text += " (Ind2)"
        If tpAutoTest Then rbtn_P1_CustHeading.Text += " (Pair1)"
        If tpAutoTest Then rbtn_P2_CustHeading.Text += " (Pair2)"
        If tpAutoTest Then rbtn_T1_CustHeading.Text += " (Team1)"
        If tpAutoTest Then rbtn_T2_CustHeading.Text += " (Team2)"
        chbox_T1_AddText1.Text = M15.txtF06T124
        chbox_T2_AddText1.Text = M15.txtF06T124
        chbox_P1_AddText1.Text = M15.txtF06T124
        chbox_P2_AddText1.Text = M15.txtF06T124
        chbox_I2_AddText1.Text = M15.txtF06T124
        If tpAutoTest Then chbox_I2_AddText1.Text += " (Ind2)"
        If tpAutoTest Then chbox_P1_AddText1.Text += " (Pair1)"
        If tpAutoTest Then chbox_P2_AddText1.Text += " (Pair2)"
        If tpAutoTest Then chbox_T1_AddText1.Text += " (Team1)"
        If tpAutoTest Then chbox_T2_AddText1.Text += " (Team2)"
        chbox_T1_AddText2.Text = M15.txtF06T125
        chbox_T2_AddText2.Text = M15.txtF06T125
        chbox_P1_AddText2.Text = M15.txtF06T125
        chbox_P2_AddText2.Text = M15.txtF06T125
        chbox_I2_AddText2.Text = M15.txtF06T125
        If tpAutoTest Then chbox_I2_AddText2.Text += " (Ind2)"
        If tpAutoTest Then chbox_P1_AddText2.Text += " (Pair1)"
        If tpAutoTest Then chbox_P2_AddText2.Text += " (Pair2)"
        If tpAutoTest Then chbox_T1_AddText2.Text += " (Team1)"
        If tpAutoTest Then chbox_T2_AddText2.Text += " (Team2)"
        chbox_T1_Header.Text = M15.txtF06T126
        chbox_T2_Header.Text = M15.txtF06T126
        chbox_P1_Header.Text = M15.txtF06T126
        chbox_P2_Header.Text = M15.txtF06T126
        chbox_I2_Header.Text = M15.txtF06T126
        If tpAutoTest Then chbox_I2_Header.Text += " (Ind2)"
        If tpAutoTest Then chbox_P1_Header.Text += " (Pair1)"
        If tpAutoTest Then chbox_P2_Header.Text += " (Pair2)"
        If tpAutoTest Then chbox_T1_Header.Text += " (Team1)"
        If tpAutoTest Then chbox_T2_Header.Text += " (Team2)"
        chbox_T1_Footer.Text = M15.txtF06T127
        chbox_T2_Footer.Text = M15.txtF06T127
        chbox_P1_Footer.Text = M15.txtF06T127
        chbox_P2_Footer.Text = M15.txtF06T127
        chbox_I2_Footer.Text = M15.txtF06T127
        If tpAutoTest Then chbox_I2_Footer.Text += " (Ind2)"
        If tpAutoTest Then chbox_P1_Footer.Text += " (Pair1)"
        If tpAutoTest Then chbox_P2_Footer.Text += " (Pair2)"
        If tpAutoTest Then chbox_T1_Footer.Text += " (Team1)"
        If tpAutoTest Then chbox_T2_Footer.Text += " (Team2)"
        btn_T1_PrintExample.Text = M15.txtF06T128
        btn_T2_PrintExample.Text = M15.txtF06T128
        btn_P1_PrintExample.Text = M15.txtF06T128
        btn_P2_PrintExample.Text = M15.txtF06T128
        btn_I2_PrintExample.Text = M15.txtF06T128
        If tpAutoTest Then btn_I2_PrintExample.Text += " (Ind2)"
        If tpAutoTest Then btn_P1_PrintExample.Text += " (Pair1)"
        If tpAutoTest Then btn_P2_PrintExample.Text += " (Pair2)"
        If tpAutoTest Then btn_T1_PrintExample.Text += " (Team1)"
        If tpAutoTest Then btn_T2_PrintExample.Text += " (Team2)"
        btn_T1_PrintAll.Text = M15.txtF06T129
        btn_T2_PrintAll.Text = M15.txtF06T129
        btn_P1_PrintAll.Text = M15.txtF06T129
        btn_P2_PrintAll.Text = M15.txtF06T129
        btn_I2_PrintAll.Text = M15.txtF06T129
        If tpAutoTest Then btn_I2_PrintAll.Text += " (Ind2)"
        If tpAutoTest Then btn_P1_PrintAll.Text += " (Pair1)"
        If tpAutoTest Then btn_P2_PrintAll.Text += " (Pair2)"
        If tpAutoTest Then btn_T1_PrintAll.Text += " (Team1)"
        If tpAutoTest Then btn_T2_PrintAll.Text += " (Team2)"

        ' Group-specific options follow. Each group gets only the checkboxes listed for it, and
        ' constants are reused where the captions match, for example txtF06T147 for the rider name
        ' in I2, P2 and T2.
        chbox_I2_RiderName.Text = M15.txtF06T147
        chbox_I2_RiderPhone.Text = M15.txtF06T148
        If tpAutoTest Then chbox_I2_RiderName.Text += " (Ind2)"
        If tpAutoTest Then chbox_I2_RiderPhone.Text += " (Ind2)"

        chbox_P1_PonyNames.Text = M15.txtF06T149
        chbox_P1_RiderNames.Text = M15.txtF06T150
        chbox_P1_RiderPhones.Text = M15.txtF06T151
        If tpAutoTest Then chbox_P1_PonyNames.Text += " (Pair1)"
        If tpAutoTest Then chbox_P1_RiderNames.Text += " (Pair1)"
        If tpAutoTest Then chbox_P1_RiderPhones.Text += " (Pair1)"

        chbox_P2_PairName.Text = M15.txtF06T152
        chbox_P2_RiderName.Text = M15.txtF06T147
        chbox_P2_RiderPhone.Text = M15.txtF06T148
        If tpAutoTest Then chbox_P2_PairName.Text += " (Pair2)"
        If tpAutoTest Then chbox_P2_RiderName.Text += " (Pair2)"
        If tpAutoTest Then chbox_P2_RiderPhone.Text += " (Pair2)"

        ' T1 has five data options of its own (pony names, trainer name, rider names and both
        ' phone options), which is why its layout below needs four rows in its first two columns.
        chbox_T1_PonyNames.Text = M15.txtF06T141
        chbox_T1_TrainerName.Text = M15.txtF06T142
        chbox_T1_RiderNames.Text = M15.txtF06T143
        chbox_T1_TrainerPhone.Text = M15.txtF06T144
        chbox_T1_RiderPhones.Text = M15.txtF06T145
        If tpAutoTest Then chbox_T1_PonyNames.Text += " (Team1)"
        If tpAutoTest Then chbox_T1_TrainerName.Text += " (Team1)"
        If tpAutoTest Then chbox_T1_RiderNames.Text += " (Team1)"
        If tpAutoTest Then chbox_T1_TrainerPhone.Text += " (Team1)"
        If tpAutoTest Then chbox_T1_RiderPhones.Text += " (Team1)"

        chbox_T2_TeamName.Text = M15.txtF06T146
        chbox_T2_RiderName.Text = M15.txtF06T147
        chbox_T2_TrainerName.Text = M15.txtF06T142
        chbox_T2_RiderPhone.Text = M15.txtF06T148
        chbox_T2_TrainerPhone.Text = M15.txtF06T144
        If tpAutoTest Then chbox_T2_TeamName.Text += " (Team2)"
        If tpAutoTest Then chbox_T2_RiderName.Text += " (Team2)"
        If tpAutoTest Then chbox_T2_TrainerName.Text += " (Team2)"
        If tpAutoTest Then chbox_T2_RiderPhone.Text += " (Team2)"
        If tpAutoTest Then chbox_T2_TrainerPhone.Text += " (Team2)"

        ' The common-area labels get their captions, and the heading and additional-text boxes get
        ' default contents from M15 that the user can then edit.
        lbl_HeadingText.Text = M15.txtF06T161
        tbox_HeadingText.Text = M15.txtF06T162
        lbl_AddText1.Text = M15.txtF06T171
        ' The first additional text is built from two constants joined by a CR/LF line break, so
        ' its default contents span two lines.
        tbox_AddText1.Text = String.Concat(M15.txtF06T172, vbCrLf, M15.txtF06T173)
        lbl_AddText2.Text = M15.txtF06T181
        tbox_AddText2.Text = M15.txtF06T182

        ' Balloon tooltip that stays up for 20000 ms (20 seconds) before hiding; its title is
        ' fixed English text rather than a constant from M15.
        ttip_CtrlButton.IsBalloon = True
        ttip_CtrlButton.AutoPopDelay = 20000
        ttip_CtrlButton.ToolTipTitle = "This page is Dynamic"

    End Sub
    '****************************************************************************************************************************************************************************
    Private Sub PrepareScreenForIndividual()
        ' Grid in coordinates relative to the group box: columns start at X = 20 and step by 180,
        ' rows start at Y = 20 and step by 30. I2 uses five columns at X = 20, 200, 380, 560 and
        ' 740, and two rows at Y = 20 and 50.
        Const c_LeftColX As Integer = 20
        Const c_RowY As Integer = 20
        Const c_ColSpacing As Integer = 180
        Const c_LineY As Integer = 30

        lbl_I2.Visible = True
        ' The label sits 20 px below the form heading and the group box directly under the label,
        ' so the whole layout moves with lbl_Heading's current position and height.
        lbl_I2.Location = New Point(20, lbl_Heading.Location.Y + lbl_Heading.Height + 20)

        gbox_I2.Visible = True
        gbox_I2.Location = New Point(20, lbl_I2.Location.Y + lbl_I2.Height)

        chbox_I2_Heading.Location = New Point(c_LeftColX, c_RowY)
        rbtn_I2_StdHeading.Location = New Point(c_LeftColX + c_ColSpacing, c_RowY)
        rbtn_I2_CustHeading.Location = New Point(c_LeftColX + c_ColSpacing, c_RowY + c_LineY)

        chbox_I2_RiderName.Location = New Point(c_LeftColX + c_ColSpacing + c_ColSpacing, c_RowY)
        chbox_I2_RiderPhone.Location = New Point(c_LeftColX + c_ColSpacing + c_ColSpacing, c_RowY + c_LineY)

        chbox_I2_AddText1.Location = New Point(c_LeftColX + c_ColSpacing + c_ColSpacing + c_ColSpacing, c_RowY)
        chbox_I2_AddText2.Location = New Point(c_LeftColX + c_ColSpacing + c_ColSpacing + c_ColSpacing, c_RowY + c_LineY)

        chbox_I2_Header.Location = New Point(c_LeftColX + c_ColSpacing + c_ColSpacing + c_ColSpacing + c_ColSpacing, c_RowY)
        chbox_I2_Footer.Location = New Point(c_LeftColX + c_ColSpacing + c_ColSpacing + c_ColSpacing + c_ColSpacing, c_RowY + c_LineY)

        ' Box height follows its lowest control: the footer's Y of 50, plus the footer height,
        ' plus a 10 px margin. A 24 px checkbox, for example, gives 50 + 24 + 10 = 84.
        gbox_I2.Height = chbox_I2_Footer.Location.Y + chbox_I2_Footer.Height + 10

        btn_I2_PrintAll.Visible = True
        ' The print-all button is right-aligned with the box's right edge and raised 5 px above
        ' the label's top, so it sits on the label row outside the box.
        btn_I2_PrintAll.Location = New Point(gbox_I2.Location.X + gbox_I2.Width - btn_I2_PrintAll.Width, lbl_I2.Location.Y - 5)

        ' The two heading-style radios and the rider phone option start disabled; nothing in this
        ' method enables them again.
        rbtn_I2_StdHeading.Enabled = False
        rbtn_I2_CustHeading.Enabled = False
        chbox_I2_RiderPhone.Enabled = False

        ' The panel is sized to end 20 px below the group box's bottom edge, so the group box must
        ' be placed and sized before this line.
        pnl_FormCtrl.Height = gbox_I2.Location.Y + gbox_I2.Height + 20

    End Sub
    '****************************************************************************************************************************************************************************
    Private Sub PrepareScreenForPair()
        ' Same grid constants as the individual layout, but each pair group uses three columns (X
        ' = 20, 200, 380) and four rows (Y = 20, 50, 80, 110). The footer is alone in the fourth
        ' row of the third column.
        Const c_LeftColX As Integer = 20
        Const c_RowY As Integer = 20
        Const c_ColSpacing As Integer = 180
        Const c_LineY As Integer = 30

        ' P1 goes on the left at X = 20 and P2 on the right at X = 600. Both start 20 px under the
        ' heading, so the two boxes line up at the top.
        rbtn_P1.Visible = True
        rbtn_P1.Location = New Point(20, lbl_Heading.Location.Y + lbl_Heading.Height + 20)

        gbox_P1.Visible = True
        gbox_P1.Location = New Point(20, rbtn_P1.Location.Y + rbtn_P1.Height)

        chbox_P1_Heading.Location = New Point(c_LeftColX, c_RowY)
        chbox_P1_PonyNames.Location = New Point(c_LeftColX, c_RowY + c_LineY)
        chbox_P1_RiderNames.Location = New Point(c_LeftColX, c_RowY + c_LineY + c_LineY)
        rbtn_P1_StdHeading.Location = New Point(c_LeftColX + c_ColSpacing, c_RowY)
        rbtn_P1_CustHeading.Location = New Point(c_LeftColX + c_ColSpacing, c_RowY + c_LineY)
        chbox_P1_RiderPhones.Location = New Point(c_LeftColX + c_ColSpacing, c_RowY + c_LineY + c_LineY)
        chbox_P1_AddText1.Location = New Point(c_LeftColX + c_ColSpacing + c_ColSpacing, c_RowY)
        chbox_P1_AddText2.Location = New Point(c_LeftColX + c_ColSpacing + c_ColSpacing, c_RowY + c_LineY)
        chbox_P1_Header.Location = New Point(c_LeftColX + c_ColSpacing + c_ColSpacing, c_RowY + c_LineY + c_LineY)
        chbox_P1_Footer.Location = New Point(c_LeftColX + c_ColSpacing + c_ColSpacing, c_RowY + c_LineY + c_LineY + c_LineY)

        ' With the footer at Y = 110, the box height is 110 + footer height + 10.
        gbox_P1.Height = chbox_P1_Footer.Location.Y + chbox_P1_Footer.Height + 10

        btn_P1_PrintAll.Visible = True
        btn_P1_PrintAll.Location = New Point(gbox_P1.Location.X + gbox_P1.Width - btn_P1_PrintAll.Width, rbtn_P1.Location.Y - 5)

        rbtn_P2.Visible = True
        rbtn_P2.Location = New Point(600, lbl_Heading.Location.Y + lbl_Heading.Height + 20)

        gbox_P2.Visible = True
        gbox_P2.Location = New Point(600, rbtn_P2.Location.Y + rbtn_P2.Height)

        ' The P2 controls reuse P1's coordinates because each control is positioned relative to
        ' its own group box, not the form.
        chbox_P2_Heading.Location = New Point(c_LeftColX, c_RowY)
        chbox_P2_PairName.Location = New Point(c_LeftColX, c_RowY + c_LineY)
        chbox_P2_RiderName.Location = New Point(c_LeftColX, c_RowY + c_LineY + c_LineY)
        rbtn_P2_StdHeading.Location = New Point(c_LeftColX + c_ColSpacing, c_RowY)
        rbtn_P2_CustHeading.Location = New Point(c_LeftColX + c_ColSpacing, c_RowY + c_LineY)
        chbox_P2_RiderPhone.Location = New Point(c_LeftColX + c_ColSpacing, c_RowY + c_LineY + c_LineY)
        chbox_P2_AddText1.Location = New Point(c_LeftColX + c_ColSpacing + c_ColSpacing, c_RowY)
        chbox_P2_AddText2.Location = New Point(c_LeftColX + c_ColSpacing + c_ColSpacing, c_RowY + c_LineY)
        chbox_P2_Header.Location = New Point(c_LeftColX + c_ColSpacing + c_ColSpacing, c_RowY + c_LineY + c_LineY)
        chbox_P2_Footer.Location = New Point(c_LeftColX + c_ColSpacing + c_ColSpacing, c_RowY + c_LineY + c_LineY + c_LineY)

        gbox_P2.Height = chbox_P2_Footer.Location.Y + chbox_P2_Footer.Height + 10

        btn_P2_PrintAll.Visible = True
        ' As for P1, the button's right edge meets the box's right edge, here starting from X =
        ' 600.
        btn_P2_PrintAll.Location = New Point(gbox_P2.Location.X + gbox_P2.Width - btn_P2_PrintAll.Width, rbtn_P2.Location.Y - 5)

        ' The heading-style radios and the phone options of both pair groups start disabled.
        rbtn_P1_StdHeading.Enabled = False
        rbtn_P2_StdHeading.Enabled = False
        rbtn_P1_CustHeading.Enabled = False
        rbtn_P2_CustHeading.Enabled = False
        chbox_P1_RiderPhones.Enabled = False
        chbox_P2_RiderPhone.Enabled = False

        ' Only gbox_P1 decides the panel height. gbox_P2 has the same top and the same row layout,
        ' so their bottoms match as long as the fourth-row controls are equally tall.
        pnl_FormCtrl.Height = gbox_P1.Location.Y + gbox_P1.Height + 20

    End Sub
    '****************************************************************************************************************************************************************************
    Private Sub PrepareScreenForTeam()
        ' Team layout uses the same grid as the pair layout. Here the first two columns fill all
        ' four rows (Y = 20 to 110), and the third column holds the additional-text, header and
        ' footer options.
        Const c_LeftColX As Integer = 20
        Const c_RowY As Integer = 20
        Const c_ColSpacing As Integer = 180
        Const c_LineY As Integer = 30

        rbtn_T1.Visible = True
        rbtn_T1.Location = New Point(20, lbl_Heading.Location.Y + lbl_Heading.Height + 20)

        gbox_T1.Visible = True
        gbox_T1.Location = New Point(20, rbtn_T1.Location.Y + rbtn_T1.Height)

        chbox_T1_Heading.Location = New Point(c_LeftColX, c_RowY)
        chbox_T1_PonyNames.Location = New Point(c_LeftColX, c_RowY + c_LineY)
        chbox_T1_TrainerName.Location = New Point(c_LeftColX, c_RowY + c_LineY + c_LineY)
        chbox_T1_RiderNames.Location = New Point(c_LeftColX, c_RowY + c_LineY + c_LineY + c_LineY)
        rbtn_T1_StdHeading.Location = New Point(c_LeftColX + c_ColSpacing, c_RowY)
        rbtn_T1_CustHeading.Location = New Point(c_LeftColX + c_ColSpacing, c_RowY + c_LineY)
        chbox_T1_TrainerPhone.Location = New Point(c_LeftColX + c_ColSpacing, c_RowY + c_LineY + c_LineY)
        chbox_T1_RiderPhones.Location = New Point(c_LeftColX + c_ColSpacing, c_RowY + c_LineY + c_LineY + c_LineY)
        chbox_T1_AddText1.Location = New Point(c_LeftColX + c_ColSpacing + c_ColSpacing, c_RowY)
        chbox_T1_AddText2.Location = New Point(c_LeftColX + c_ColSpacing + c_ColSpacing, c_RowY + c_LineY)
        chbox_T1_Header.Location = New Point(c_LeftColX + c_ColSpacing + c_ColSpacing, c_RowY + c_LineY + c_LineY)
        chbox_T1_Footer.Location = New Point(c_LeftColX + c_ColSpacing + c_ColSpacing, c_RowY + c_LineY + c_LineY + c_LineY)

        ' The footer is again in the fourth row at Y = 110, so the box height is 110 + footer
        ' height + 10, the same rule as the pair boxes.
        gbox_T1.Height = chbox_T1_Footer.Location.Y + chbox_T1_Footer.Height + 10

        btn_T1_PrintAll.Visible = True
        btn_T1_PrintAll.Location = New Point(gbox_T1.Location.X + gbox_T1.Width - btn_T1_PrintAll.Width, rbtn_T1.Location.Y - 5)

        ' T2 mirrors T1 at X = 600, and its controls reuse T1's box-relative coordinates row for
        ' row.
        rbtn_T2.Visible = True
        rbtn_T2.Location = New Point(600, lbl_Heading.Location.Y + lbl_Heading.Height + 20)

        gbox_T2.Visible = True
        gbox_T2.Location = New Point(600, rbtn_T2.Location.Y + rbtn_T2.Height)

        chbox_T2_Heading.Location = New Point(c_LeftColX, c_RowY)
        chbox_T2_TeamName.Location = New Point(c_LeftColX, c_RowY + c_LineY)
        chbox_T2_TrainerName.Location = New Point(c_LeftColX, c_RowY + c_LineY + c_LineY)
        chbox_T2_RiderName.Location = New Point(c_LeftColX, c_RowY + c_LineY + c_LineY + c_LineY)
        rbtn_T2_StdHeading.Location = New Point(c_LeftColX + c_ColSpacing, c_RowY)
        rbtn_T2_CustHeading.Location = New Point(c_LeftColX + c_ColSpacing, c_RowY + c_LineY)
        chbox_T2_TrainerPhone.Location = New Point(c_LeftColX + c_ColSpacing, c_RowY + c_LineY + c_LineY)
        chbox_T2_RiderPhone.Location = New Point(c_LeftColX + c_ColSpacing, c_RowY + c_LineY + c_LineY + c_LineY)
        chbox_T2_AddText1.Location = New Point(c_LeftColX + c_ColSpacing + c_ColSpacing, c_RowY)
        chbox_T2_AddText2.Location = New Point(c_LeftColX + c_ColSpacing + c_ColSpacing, c_RowY + c_LineY)
        chbox_T2_Header.Location = New Point(c_LeftColX + c_ColSpacing + c_ColSpacing, c_RowY + c_LineY + c_LineY)
        chbox_T2_Footer.Location = New Point(c_LeftColX + c_ColSpacing + c_ColSpacing, c_RowY + c_LineY + c_LineY + c_LineY)

        gbox_T2.Height = chbox_T2_Footer.Location.Y + chbox_T2_Footer.Height + 10

        btn_T2_PrintAll.Visible = True
        btn_T2_PrintAll.Location = New Point(gbox_T2.Location.X + gbox_T2.Width - btn_T2_PrintAll.Width, rbtn_T2.Location.Y - 5)

        ' In the team groups both the trainer and rider phone options start disabled, together
        ' with the heading-style radios.
        rbtn_T1_StdHeading.Enabled = False
        rbtn_T2_StdHeading.Enabled = False
        rbtn_T1_CustHeading.Enabled = False
        rbtn_T2_CustHeading.Enabled = False
        chbox_T1_TrainerPhone.Enabled = False
        chbox_T2_TrainerPhone.Enabled = False
        chbox_T1_RiderPhones.Enabled = False
        chbox_T2_RiderPhone.Enabled = False

        ' As in the pair layout, the panel height comes from the left box only, 20 px below
        ' gbox_T1's bottom.
        pnl_FormCtrl.Height = gbox_T1.Location.Y + gbox_T1.Height + 20

    End Sub
    '****************************************************************************************************************************************************************************
    Private Sub PrepareScreenCommonArea()
        ' Two fonts are created on each call: Arial 14 pt bold italic for the heading box and
        ' Arial 12 pt bold for both additional-text boxes.
        Dim HeadingFont As New Font("Arial", 14, FontStyle.Bold Or FontStyle.Italic)
        Dim NormalFont As New Font("Arial", 12, FontStyle.Bold)

        ' Positions chain from control to control, so the order of steps matters: each Location
        ' reads the Y and Height of a control placed just before it.
        lbl_HeadingText.Location = New Point(20, 20)
        tbox_HeadingText.Location = New Point(20, lbl_HeadingText.Location.Y + lbl_HeadingText.Height + 5)
        ' Font Styles for standard text
        tbox_HeadingText.Font = HeadingFont
        ' The heading box gets its font and AutoSize before lbl_AddText1 is positioned from its
        ' Height. Moving those settings below that line would place the additional-text controls
        ' against the box's earlier height.
        tbox_HeadingText.AutoSize = True
        tbox_HeadingText.Width = 600

        ' Both additional-text columns start 20 px below the bottom of the heading box.
        lbl_AddText1.Location = New Point(20, tbox_HeadingText.Location.Y + tbox_HeadingText.Height + 20)
        tbox_AddText1.Location = New Point(20, lbl_AddText1.Location.Y + lbl_AddText1.Height + 5)
        ' Font Styles for standard text
        tbox_AddText1.Font = NormalFont
        tbox_AddText1.Width = 300
        tbox_AddText1.Height = 250

        ' The second column starts 20 px right of the first: 20 + 300 + 20 = X 340. Its label uses
        ' the same Y formula as lbl_AddText1, so both columns line up at the top.
        lbl_AddText2.Location = New Point(tbox_AddText1.Location.X + tbox_AddText1.Width + 20, tbox_HeadingText.Location.Y + tbox_HeadingText.Height + 20)
        tbox_AddText2.Location = New Point(tbox_AddText1.Location.X + tbox_AddText1.Width + 20, lbl_AddText2.Location.Y + lbl_AddText2.Height + 5)
        ' Font Styles for standard text
        tbox_AddText2.Font = NormalFont
        ' At 800 px wide starting from X 340, the second text box reaches X 1140.
        tbox_AddText2.Width = 800
        tbox_AddText2.Height = 250

    End Sub
    '****************************************************************************************************************************************************************************
    Private Sub chbox_MouseClick(ByVal sender As Object, ByVal e As EventArgs) Handles chbox_T1_Heading.MouseClick, _
                    chbox_T1_TrainerName.MouseClick, chbox_T1_RiderNames.MouseClick, _
                    chbox_T1_TrainerPhone.MouseClick, chbox_T1_RiderPhones.MouseClick, chbox_T1_AddText1.MouseClick, _
                    chbox_T1_AddText2.MouseClick, chbox_T1_Header.MouseClick, chbox_T1_Footer.MouseClick, _
                    chbox_T1_PonyNames.MouseClick, _
                    chbox_T2_TeamName.MouseClick, chbox_T2_RiderName.MouseClick, chbox_T2_TrainerName.MouseClick, _
                    chbox_T2_RiderPhone.MouseClick, chbox_T2_TrainerPhone.MouseClick, chbox_T2_AddText1.MouseClick, _
                    chbox_T2_AddText2.MouseClick, chbox_T2_Header.MouseClick, chbox_T2_Footer.MouseClick, _
                    chbox_T2_Heading.MouseClick, _
                    chbox_P1_Heading.MouseClick, chbox_P1_PonyNames.MouseClick, _
                    chbox_P1_RiderNames.MouseClick, chbox_P1_RiderPhones.MouseClick, chbox_P1_AddText1.MouseClick, _
                    chbox_P1_AddText2.MouseClick, chbox_P1_Header.MouseClick, chbox_P1_Footer.MouseClick, _
                    chbox_P2_Heading.MouseClick, chbox_P2_PairName.MouseClick, chbox_P2_RiderName.MouseClick, _
                    chbox_P2_RiderPhone.MouseClick, chbox_P2_AddText1.MouseClick, chbox_P2_AddText2.MouseClick, _
                    chbox_P2_Header.MouseClick, chbox_P2_Footer.MouseClick, _
                    chbox_I2_Heading.MouseClick, chbox_I2_RiderName.MouseClick, chbox_I2_RiderPhone.MouseClick, _
                    chbox_I2_AddText1.MouseClick, chbox_I2_AddText2.MouseClick, chbox_I2_Header.MouseClick, _
                    chbox_I2_Footer.MouseClick

        ' One handler serves the option checkboxes of all five groups. The cast assumes every
        ' wired sender is a CheckBox and throws InvalidCastException otherwise.
        Dim ckbox As CheckBox = DirectCast(sender, CheckBox)
        ' The state is read when MouseClick fires, after WinForms has already toggled the box for
        ' this click, so it is the user's new choice.
        Dim Checked As Boolean = ckbox.Checked

        ' chbox_xxxx_ExecuteCode is True only while ProcessUserInputCheckBox runs and is cleared
        ' straight after, so code reading it sees True only during this call.
        chbox_xxxx_ExecuteCode = True

        ' The substring "_Heading" matches only the five heading checkboxes. "_Header" does not
        ' contain it, so clicking a header option leaves SupressStdHeadingRbtn False.
        If ckbox.Name.Contains("_Heading") Then
            SupressStdHeadingRbtn = True
        End If

        ' The checkbox and its new state are handed on together, so the processing can tell which
        ' group and option changed from the control's name.
        ProcessUserInputCheckBox(ckbox, Checked)

        ' Both flags are cleared after the call, so the next click, whichever checkbox it is,
        ' starts with them False.
        SupressStdHeadingRbtn = False

        chbox_xxxx_ExecuteCode = False

        ' Each handled name contains exactly one of the tags T1, T2, P1, P2 or I2, so exactly one
        ' group box is invalidated and repainted. For example, chbox_P2_RiderPhone repaints only
        ' gbox_P2.
        If ckbox.Name.Contains("T1") Then gbox_T1.Invalidate()
        If ckbox.Name.Contains("T2") Then gbox_T2.Invalidate()
        If ckbox.Name.Contains("P1") Then gbox_P1.Invalidate()
        If ckbox.Name.Contains("P2") Then gbox_P2.Invalidate()
        If ckbox.Name.Contains("I2") Then gbox_I2.Invalidate()


    End Sub
    '****************************************************************************************************************************************************************************

End Class
