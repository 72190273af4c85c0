' Builds the score-sheet grid inside pnl_FormDataInfo at run time: headings, a team-selection
' panel, one row of boxes per prepared line, race columns, summary columns, and the close, view
' and test buttons. Every control array is first re-dimensioned from PreparedOSSLines and
' PreparedOSSRaces, then filled from index 1 in loops. Each loop places its column with the same
' Y-offset formula and an X offset built from X2 to X8, so rows and columns line up. Every added
' control increments NumCtrls and takes CtrlInitialVisibleState, and the text, focus and click
' events of the input controls go to shared handlers, with the sender's Name holding its indices.
' The team-ID boxes must exist before the hat-colour boxes, and the last line loop must finish
' before the buttons are placed.
Imports System.Data.SqlClient
Imports System.Drawing.Printing
Imports GemBox.Spreadsheet
Imports System.ComponentModel

Partial Public Class frm_OSS
    Inherits Form


    ''' <summary>
    ''' Creates every grid control in one pass. Because ReDim without Preserve discards the old
    ''' contents, calling this again replaces all array entries with new controls and adds those
    ''' controls to the panel.
    ''' </summary>
    Private Sub CreateOSSPanel()
        Dim xLocate, xWidth, l, h As Integer
        Dim xLocateTBeF, yLocateTBeF As Integer
        ' scale, ProportionateLength and SpaceLeft split one X7-wide column into a combo box
        ' (60%), a gap (10%) and a label (the remaining 30%) for the TBeF loops.
        Dim scale, ProportionateLength, SpaceLeft As Double

        'CRITICAL PRE-REQUISITE for ANY SUCCESSFUL FORM COMPILATION
        ReDim pnl_TeamID(2)
        ' An upper bound of 2 gives slots 0 to 2. Only slot 1 of the team panel, label and
        ' radio-button arrays is filled below.
        ReDim lbl_TeamID(2)
        ReDim rbtn_TeamID1(2)
        ReDim rbtn_TeamID2(2)
        ReDim rbtn_TeamID3(2)
        ReDim rbtn_TeamID4(2)

        'Move these two to the Race Control Setup Dim section
        ReDim tbox_TeamID1(PreparedOSSLines)
        ' Per-line arrays use PreparedOSSLines as the upper bound, and the loops fill indices 1 to
        ' PreparedOSSLines. Slot 0 is filled only for lbl_TBeF, and only under tpAutoTest.
        ReDim tbox_TeamID2(PreparedOSSLines)

        'REM 2.4.0.2
        ReDim tbox_TeamHCN1(PreparedOSSLines) 'Array of Battery One (1), 1st player Hat-Colour Number inputbox 
        ReDim tbox_TeamHCo1(PreparedOSSLines) 'Array of Battery One (1), 1st player Hat-Colour inputbox
        ReDim tbox_TeamHCN2(PreparedOSSLines) 'Array of Battery One (1), 2nd player Hat-Colour Number inputbox 'REM 2.4.0.2 - Duel Racing
        ReDim tbox_TeamHCo2(PreparedOSSLines) 'Array of Battery One (1), 2nd player Hat-Colour inputbox 'REM 2.4.0.2 - Duel Racing

        ' tbox_RRE and tbox_RRS are indexed (race, line), so race column h holds one box per line.
        ReDim tbox_RRE(PreparedOSSRaces, PreparedOSSLines)
        ReDim tbox_TRRE(PreparedOSSLines)
        ReDim tbox_RRS(PreparedOSSRaces, PreparedOSSLines)
        ReDim tbox_PP(PreparedOSSLines)
        ReDim tbox_Totals(PreparedOSSLines)
        ReDim tbox_CF(PreparedOSSLines)
        ReDim tbox_GT(PreparedOSSLines)
        ReDim cbox_TBeF(PreparedOSSLines)
        ReDim lbl_TBeF(PreparedOSSLines)
        ReDim tbox_Pos(PreparedOSSLines)
        ReDim btn_CloseRace(PreparedOSSRaces)


        ' The view, test-fill and test-close arrays each hold two buttons, at indices 1 and 2,
        ' placed as a left set and a right set.
        ReDim xbtn_ViewResults(2)
        ReDim xbtn_TestFill1Race(2)
        ReDim xbtn_TestFillAllRaces(2)
        ReDim xbtn_TestCloseHeat(2)

        pnl_FormDataInfo.BackColor = spFormDataDataBackColour

        lbl_HeatHeading1 = New Label
        ' The heading sits at the panel margin (X1, Y1) in font size Z1, and it must be created
        ' first because the second heading is positioned from its width.
        lbl_HeatHeading1.Location = New Point(X1, Y1)
        lbl_HeatHeading1.Text = "Session 2, Heat 1"
        lbl_HeatHeading1.AutoSize = True
        lbl_HeatHeading1.Font = New Font("Arial", Z1, FontStyle.Bold Or FontStyle.Italic)
        pnl_FormDataInfo.Controls.Add(lbl_HeatHeading1)
        ' Each Add into the panel tree in this method is followed by exactly one NumCtrls
        ' increment, including the controls nested in pnl_TeamID(1).
        NumCtrls += 1
        lbl_HeatHeading1.Visible = CtrlInitialVisibleState

        lbl_HeatHeading2 = New Label
        ' Right-aligns the copy: with a panel width of 800, a label width of 150 and X1 of 10, x =
        ' 640, so the right edge keeps the same X1 margin as heading 1's left edge. The text is
        ' copied on the next line, so both widths match.
        lbl_HeatHeading2.Location = New Point(pnl_FormDataInfo.Width - FindLabelWidth(lbl_HeatHeading1) - X1, Y1)
        lbl_HeatHeading2.Text = lbl_HeatHeading1.Text
        lbl_HeatHeading2.AutoSize = True
        lbl_HeatHeading2.Font = New Font("Arial", Z1, FontStyle.Bold Or FontStyle.Italic)
        pnl_FormDataInfo.Controls.Add(lbl_HeatHeading2)
        NumCtrls += 1
        lbl_HeatHeading2.Visible = CtrlInitialVisibleState

        pnl_TeamID(1) = New Panel
        pnl_TeamID(1).Location = New Point(X1, 60)
        pnl_TeamID(1).BackColor = Color.Beige
        pnl_TeamID(1).Size = New Size(X3, 50)
        pnl_FormDataInfo.Controls.Add(pnl_TeamID(1))
        NumCtrls += 1
        pnl_TeamID(1).Visible = CtrlInitialVisibleState

        lbl_TeamID(1) = New Label
        lbl_TeamID(1).Location = New Point(10, 5)
        lbl_TeamID(1).AutoSize = True
        lbl_TeamID(1).Font = New Font("Arial", 11, FontStyle.Bold Or FontStyle.Italic)
        ' Children of pnl_TeamID(1) get no Visible setting of their own; they show or hide with
        ' their parent panel.
        pnl_TeamID(1).Controls.Add(lbl_TeamID(1))
        NumCtrls += 1

        rbtn_TeamID1(1) = New RadioButton
        rbtn_TeamID1(1).Location = New Point(10, 30)
        rbtn_TeamID1(1).AutoSize = True
        rbtn_TeamID1(1).Name = "1"
        ' The four radio buttons share one container, so WinForms lets only one be checked. They
        ' sit 40 px apart, have the Names "1" to "4", and all report to
        ' Handler_xrbtn_TeamID_Click.
        AddHandler rbtn_TeamID1(1).Click, AddressOf Handler_xrbtn_TeamID_Click
        pnl_TeamID(1).Controls.Add(rbtn_TeamID1(1))
        NumCtrls += 1

        rbtn_TeamID2(1) = New RadioButton
        rbtn_TeamID2(1).Location = New Point(50, 30)
        rbtn_TeamID2(1).AutoSize = True
        rbtn_TeamID2(1).Name = "2"
        AddHandler rbtn_TeamID2(1).Click, AddressOf Handler_xrbtn_TeamID_Click
        pnl_TeamID(1).Controls.Add(rbtn_TeamID2(1))
        NumCtrls += 1

        rbtn_TeamID3(1) = New RadioButton
        rbtn_TeamID3(1).Location = New Point(90, 30)
        rbtn_TeamID3(1).AutoSize = True
        rbtn_TeamID3(1).Name = "3"
        AddHandler rbtn_TeamID3(1).Click, AddressOf Handler_xrbtn_TeamID_Click
        pnl_TeamID(1).Controls.Add(rbtn_TeamID3(1))
        NumCtrls += 1

        rbtn_TeamID4(1) = New RadioButton
        rbtn_TeamID4(1).Location = New Point(130, 30)
        rbtn_TeamID4(1).AutoSize = True
        rbtn_TeamID4(1).Name = "4"
        AddHandler rbtn_TeamID4(1).Click, AddressOf Handler_xrbtn_TeamID_Click
        pnl_TeamID(1).Controls.Add(rbtn_TeamID4(1))
        NumCtrls += 1

        lbl_HS = New Label
        ' The red status label shares heading 1's row, 400 px to its right, with a transparent
        ' background over the panel colour.
        lbl_HS.Location = New Point(X1 + 400, Y1)
        lbl_HS.Font = New Font("Arial", Z1, FontStyle.Bold Or FontStyle.Italic)
        lbl_HS.AutoSize = True
        lbl_HS.ForeColor = Color.Red
        lbl_HS.BackColor = Color.Transparent
        pnl_FormDataInfo.Controls.Add(lbl_HS)
        NumCtrls += 1
        lbl_HS.Visible = CtrlInitialVisibleState


        xLocate = X2
        For l = 1 To PreparedOSSLines
            YCL = Y1 + Y2 + Y3 + Y4 + l * Y5 - Y5
            tbox_TeamID1(l) = New TextBox
            tbox_TeamID1(l).Location = New Point(xLocate, YCL)
            tbox_TeamID1(l).Font = New Font("Arial", Z3, FontStyle.Bold Or FontStyle.Italic)
            tbox_TeamID1(l).Size = New Size(X3, tbox_TeamID1(l).Height)
            tbox_TeamID1(l).Name = "1." & l
            AddHandler tbox_TeamID1(l).TextChanged, AddressOf Handler_xtbox_TeamID_TextChanged
            pnl_FormDataInfo.Controls.Add(tbox_TeamID1(l))
            NumCtrls += 1
            tbox_TeamID1(l).Visible = CtrlInitialVisibleState
        Next

        ' The right team-ID column comes after the position column plus a gap. With X2=10, X3=100,
        ' X4=10, X7=30, X8=5 and 3 races: 120 + 105 = 225 for the first summary column, +175 = 400
        ' for the position column, and +30 +10 = 440.
        xLocate = X2 + X3 + X4 + PreparedOSSRaces * (X7 + X8) + (5 * (X7 + X8) + X7 + X4)
        For l = 1 To PreparedOSSLines
            YCL = Y1 + Y2 + Y3 + Y4 + l * Y5 - Y5
            tbox_TeamID2(l) = New TextBox
            tbox_TeamID2(l).Location = New Point(xLocate, YCL)
            tbox_TeamID2(l).Font = New Font("Arial", Z3, FontStyle.Bold Or FontStyle.Italic)
            tbox_TeamID2(l).Size = New Size(X3, tbox_TeamID2(l).Height)
            tbox_TeamID2(l).Name = "2." & l
            AddHandler tbox_TeamID2(l).TextChanged, AddressOf Handler_xtbox_TeamID_TextChanged
            pnl_FormDataInfo.Controls.Add(tbox_TeamID2(l))
            NumCtrls += 1
            tbox_TeamID2(l).Visible = CtrlInitialVisibleState
        Next

        'REM 2.4.0.2
        xLocate = X2
        ' The hat-colour number boxes start at the same point as the left team-ID boxes at half
        ' their width, so they cover the left half of that area.
        For l = 1 To PreparedOSSLines
            YCL = Y1 + Y2 + Y3 + Y4 + l * Y5 - Y5
            tbox_TeamHCN1(l) = New TextBox
            tbox_TeamHCN1(l).Location = New Point(xLocate, YCL)
            tbox_TeamHCN1(l).Font = New Font("Arial", Z3, FontStyle.Bold Or FontStyle.Italic)
            ' The height is read from tbox_TeamID1(l), so the team-ID loop above must already have
            ' run.
            tbox_TeamHCN1(l).Size = New Size(CInt(X3 / 2), tbox_TeamID1(l).Height)
            ' The integer line number becomes the text Name. There is no side prefix, so the left
            ' and right hat-colour boxes of one line share the same Name and the same click
            ' handler.
            tbox_TeamHCN1(l).Name = l
            AddHandler tbox_TeamHCN1(l).Click, AddressOf Handler_OSSHatColor_Click
            AddHandler tbox_TeamHCN1(l).MouseHover, AddressOf Handler_HatColorCursor
            pnl_FormDataInfo.Controls.Add(tbox_TeamHCN1(l))
            NumCtrls += 1
            tbox_TeamHCN1(l).Visible = CtrlInitialVisibleState
        Next

        ' Shifts right by half the team-ID width; with X3=100, the colour box starts 50 px after
        ' X2 and fills the right half. Reading tbox_TeamID1(1) requires PreparedOSSLines to be at
        ' least 1, because otherwise index 1 lies outside the array.
        xLocate += CInt(tbox_TeamID1(1).Width / 2)
        For l = 1 To PreparedOSSLines
            YCL = Y1 + Y2 + Y3 + Y4 + l * Y5 - Y5
            tbox_TeamHCo1(l) = New TextBox
            tbox_TeamHCo1(l).Location = New Point(xLocate, YCL)
            tbox_TeamHCo1(l).Font = New Font("Arial", Z3, FontStyle.Bold Or FontStyle.Italic)
            tbox_TeamHCo1(l).Size = New Size(CInt(X3 / 2), tbox_TeamID1(l).Height)
            tbox_TeamHCo1(l).Name = l
            AddHandler tbox_TeamHCo1(l).Click, AddressOf Handler_OSSHatColor_Click
            AddHandler tbox_TeamHCo1(l).MouseHover, AddressOf Handler_HatColorCursor
            pnl_FormDataInfo.Controls.Add(tbox_TeamHCo1(l))
            NumCtrls += 1
            tbox_TeamHCo1(l).Visible = CtrlInitialVisibleState
        Next
        'END: REM 2.4.0.2


        xLocate = X2 + X3 + X4 + PreparedOSSRaces * (X7 + X8) + (5 * (X7 + X8) + X7 + X4)
        ' On the right side the order is reversed: the colour box takes the left half at the
        ' team-ID2 x, and the number box takes the right half.
        For l = 1 To PreparedOSSLines
            YCL = Y1 + Y2 + Y3 + Y4 + l * Y5 - Y5
            tbox_TeamHCo2(l) = New TextBox
            tbox_TeamHCo2(l).Location = New Point(xLocate, YCL)
            tbox_TeamHCo2(l).Font = New Font("Arial", Z3, FontStyle.Bold Or FontStyle.Italic)
            tbox_TeamHCo2(l).Size = New Size(CInt(X3 / 2), tbox_TeamID1(l).Height)
            tbox_TeamHCo2(l).Name = l
            AddHandler tbox_TeamHCo2(l).MouseHover, AddressOf Handler_HatColorCursor
            AddHandler tbox_TeamHCo2(l).Click, AddressOf Handler_OSSHatColor_Click
            pnl_FormDataInfo.Controls.Add(tbox_TeamHCo2(l))
            NumCtrls += 1
            tbox_TeamHCo2(l).Visible = CtrlInitialVisibleState
        Next

        ' With X3=100, the right-side number box starts 50 px after the colour box.
        xLocate += CInt(tbox_TeamID2(1).Width / 2)
        For l = 1 To PreparedOSSLines
            YCL = Y1 + Y2 + Y3 + Y4 + l * Y5 - Y5
            tbox_TeamHCN2(l) = New TextBox
            tbox_TeamHCN2(l).Location = New Point(xLocate, YCL)
            tbox_TeamHCN2(l).Font = New Font("Arial", Z3, FontStyle.Bold Or FontStyle.Italic)
            tbox_TeamHCN2(l).Size = New Size(CInt(X3 / 2), tbox_TeamID2(l).Height)
            tbox_TeamHCN2(l).Name = l
            AddHandler tbox_TeamHCN2(l).MouseHover, AddressOf Handler_HatColorCursor
            AddHandler tbox_TeamHCN2(l).Click, AddressOf Handler_OSSHatColor_Click
            pnl_FormDataInfo.Controls.Add(tbox_TeamHCN2(l))
            NumCtrls += 1
            tbox_TeamHCN2(l).Visible = CtrlInitialVisibleState
        Next

        xWidth = X5
        For h = 1 To PreparedOSSRaces
            ' Race column h starts at X2+X3+X4 + (h-1)*(X7+X8). With a base of 120 and a step of
            ' 35, races 1, 2 and 3 start at 120, 155 and 190.
            xLocate = X2 + X3 + X4 + h * (X7 + X8) - X7 - X8
            For l = 1 To PreparedOSSLines
                YCL = Y1 + Y2 + Y3 + Y4 + l * Y5 - Y5
                tbox_RRE(h, l) = New NumbersOnlyTextBox
                tbox_RRE(h, l).Location = New Point(xLocate, YCL)
                tbox_RRE(h, l).Size = New Size(xWidth, 15)
                tbox_RRE(h, l).Name = h & "." & l
                tbox_RRE(h, l).BackColor = ColorInputBoxStart
                ' Entry boxes start read-only, outside the tab order and in ColorInputBoxStart, so
                ' nothing can be typed until ReadOnly is cleared.
                tbox_RRE(h, l).ReadOnly = True
                tbox_RRE(h, l).TabStop = False
                tbox_RRE(h, l).TextAlign = HorizontalAlignment.Center
                ' Every entry box reports TextChanged, GotFocus and LostFocus to the same three
                ' handlers, which receive the box as sender.
                AddHandler tbox_RRE(h, l).TextChanged, AddressOf Handler_RaceInputChanged
                AddHandler tbox_RRE(h, l).GotFocus, AddressOf Handler_tbox_RRE_GotFocus
                AddHandler tbox_RRE(h, l).LostFocus, AddressOf Handler_tbox_RRE_LostFocus
                pnl_FormDataInfo.Controls.Add(tbox_RRE(h, l))
                NumCtrls += 1
                tbox_RRE(h, l).Visible = CtrlInitialVisibleState
            Next
        Next

        For h = 1 To PreparedOSSRaces
            ' Each sum box sits X5+X6 to the right of its entry box in the same race column. With
            ' X5=12 and X6=3, the entry box spans 120 to 132 and the sum box starts at 135.
            xLocate = X2 + X3 + X4 + X5 + X6 + h * (X7 + X8) - X7 - X8
            For l = 1 To PreparedOSSLines
                YCL = Y1 + Y2 + Y3 + Y4 + l * Y5 - Y5
                tbox_RRS(h, l) = New TextBox
                tbox_RRS(h, l).Location = New Point(xLocate, YCL)
                tbox_RRS(h, l).Size = New Size(X5, 15)
                ' Sum boxes get no Name and no handlers, and users cannot type into them.
                tbox_RRS(h, l).BackColor = ColorSumBoxStart
                tbox_RRS(h, l).ReadOnly = True
                tbox_RRS(h, l).TabStop = False
                tbox_RRS(h, l).TextAlign = HorizontalAlignment.Center
                pnl_FormDataInfo.Controls.Add(tbox_RRS(h, l))
                NumCtrls += 1
                tbox_RRS(h, l).Visible = CtrlInitialVisibleState
            Next
        Next 'h

        xWidth = X5
        ' Math.Min(1, PreparedOSSRaces) runs the loop once when at least one race is prepared and
        ' not at all when there are none, which leaves tbox_TRRE filled with Nothing. The boxes
        ' overlay the race-1 column at the same point as tbox_RRE(1, l), but X7 wide instead of
        ' X5.
        For h = 1 To Math.Min(1, PreparedOSSRaces)
            xLocate = X2 + X3 + X4 + h * (X7 + X8) - X7 - X8
            For l = 1 To PreparedOSSLines
                YCL = Y1 + Y2 + Y3 + Y4 + l * Y5 - Y5
                tbox_TRRE(l) = New NumbersOnlyTextBox
                tbox_TRRE(l).Location = New Point(xLocate, YCL)
                tbox_TRRE(l).Size = New Size(X7, 15)
                tbox_TRRE(l).Name = l
                tbox_TRRE(l).BackColor = ColorInputBoxStart
                tbox_TRRE(l).ReadOnly = True
                tbox_TRRE(l).TabStop = False
                tbox_TRRE(l).TextAlign = HorizontalAlignment.Center
                ' Text set from code still raises TextChanged on a read-only box, so
                ' Handler_TotalRaceInputChanged fires for programmatic updates too.
                AddHandler tbox_TRRE(l).TextChanged, AddressOf Handler_TotalRaceInputChanged
                AddHandler tbox_TRRE(l).GotFocus, AddressOf Handler_tbox_TRRE_GotFocus
                AddHandler tbox_TRRE(l).LostFocus, AddressOf Handler_tbox_TRRE_LostFocus
                pnl_FormDataInfo.Controls.Add(tbox_TRRE(l))
                NumCtrls += 1
                tbox_TRRE(l).Visible = CtrlInitialVisibleState
            Next
        Next

        ' The summary columns follow the races, each one X7+X8 further right. With the figures
        ' above, the columns start at 225, 260, 295, 330, 365 and 400 for the first through the
        ' position column.
        xLocate = X2 + X3 + X4 + PreparedOSSRaces * (X7 + X8)
        For l = 1 To PreparedOSSLines
            YCL = Y1 + Y2 + Y3 + Y4 + l * Y5 - Y5
            tbox_PP(l) = New NumbersOnlyTextBox
            tbox_PP(l).Location = New Point(xLocate, YCL)
            tbox_PP(l).Size = New Size(X7, 15)
            tbox_PP(l).Name = l
            tbox_PP(l).ReadOnly = True
            tbox_PP(l).TabStop = False
            tbox_PP(l).TextAlign = HorizontalAlignment.Center
            ' As with the race boxes, Handler_PP_Changed also runs when code writes into this
            ' read-only box.
            AddHandler tbox_PP(l).TextChanged, AddressOf Handler_PP_Changed
            AddHandler tbox_PP(l).GotFocus, AddressOf Handler_tbox_PP_GotFocus
            AddHandler tbox_PP(l).LostFocus, AddressOf Handler_tbox_PP_LostFocus
            pnl_FormDataInfo.Controls.Add(tbox_PP(l))
            NumCtrls += 1
            tbox_PP(l).Visible = CtrlInitialVisibleState
        Next

        xLocate = X2 + X3 + X4 + PreparedOSSRaces * (X7 + X8) + 1 * (X7 + X8)
        For l = 1 To PreparedOSSLines
            YCL = Y1 + Y2 + Y3 + Y4 + l * Y5 - Y5
            tbox_Totals(l) = New TextBox
            tbox_Totals(l).Location = New Point(xLocate, YCL)
            tbox_Totals(l).Size = New Size(X7, 15)
            tbox_Totals(l).ReadOnly = True
            tbox_Totals(l).TabStop = False
            tbox_Totals(l).TextAlign = HorizontalAlignment.Center
            pnl_FormDataInfo.Controls.Add(tbox_Totals(l))
            NumCtrls += 1
            tbox_Totals(l).Visible = CtrlInitialVisibleState
        Next

        xLocate = X2 + X3 + X4 + PreparedOSSRaces * (X7 + X8) + 2 * (X7 + X8)
        For l = 1 To PreparedOSSLines
            YCL = Y1 + Y2 + Y3 + Y4 + l * Y5 - Y5
            tbox_CF(l) = New TextBox
            tbox_CF(l).Location = New Point(xLocate, YCL)
            tbox_CF(l).Size = New Size(X7, 15)
            tbox_CF(l).Name = l
            tbox_CF(l).ReadOnly = True
            tbox_CF(l).TabStop = False
            tbox_CF(l).TextAlign = HorizontalAlignment.Center
            pnl_FormDataInfo.Controls.Add(tbox_CF(l))
            NumCtrls += 1
            tbox_CF(l).Visible = CtrlInitialVisibleState
        Next

        xLocate = X2 + X3 + X4 + PreparedOSSRaces * (X7 + X8) + 3 * (X7 + X8)
        For l = 1 To PreparedOSSLines
            YCL = Y1 + Y2 + Y3 + Y4 + l * Y5 - Y5
            tbox_GT(l) = New TextBox
            tbox_GT(l).Location = New Point(xLocate, YCL)
            tbox_GT(l).Size = New Size(X7, 15)
            tbox_GT(l).Name = l
            tbox_GT(l).ReadOnly = True
            tbox_GT(l).TabStop = False
            ' The grand total starts explicitly empty.
            tbox_GT(l).Text = ""
            tbox_GT(l).TextAlign = HorizontalAlignment.Center
            pnl_FormDataInfo.Controls.Add(tbox_GT(l))
            NumCtrls += 1
            tbox_GT(l).Visible = CtrlInitialVisibleState
        Next

        ' With X7=30, the combo box is 18 px wide, a 3 px gap follows, and the label is 9 px wide,
        ' filling the 30 px column.
        scale = 0.6
        ProportionateLength = scale * X7
        SpaceLeft = (1 - scale - 0.1) * X7
        xLocateTBeF = X2 + X3 + X4 + PreparedOSSRaces * (X7 + X8) + 4 * (X7 + X8)
        For l = 1 To PreparedOSSLines
            yLocateTBeF = Y1 + Y2 + Y3 + Y4 + l * Y5 - Y5
            cbox_TBeF(l) = New ComboBox
            cbox_TBeF(l).Location = New Point(xLocateTBeF, yLocateTBeF)
            cbox_TBeF(l).Size = New Size(CInt(ProportionateLength), 14)
            cbox_TBeF(l).TabStop = False
            cbox_TBeF(l).Name = l
            ' The combo boxes start disabled and outside the tab order, but SelectedIndexChanged
            ' is wired now so that later selections reach the handler.
            cbox_TBeF(l).Enabled = False
            AddHandler cbox_TBeF(l).SelectedIndexChanged, AddressOf Handler_cbox_TBeF_SelectedIndexChanged
            AddHandler cbox_TBeF(l).GotFocus, AddressOf Handler_cbox_TBF_GotFocus
            AddHandler cbox_TBeF(l).LostFocus, AddressOf Handler_cbox_TBF_LostFocus
            pnl_FormDataInfo.Controls.Add(cbox_TBeF(l))
            NumCtrls += 1
            cbox_TBeF(l).Visible = CtrlInitialVisibleState
        Next

        ' The extra label uses the spare slot 0 only under tpAutoTest. It gets no Location, so it
        ' appears at the panel's top-left corner.
        If tpAutoTest = True Then
            lbl_TBeF(0) = New Label
            lbl_TBeF(0).Size = New Size(CInt(ProportionateLength), 17)
            lbl_TBeF(0).Text = "TBeF X Marker"
            pnl_FormDataInfo.Controls.Add(lbl_TBeF(0))
            NumCtrls += 1
            lbl_TBeF(0).Visible = CtrlInitialVisibleState
        End If

        ' The sum is a Double because ProportionateLength is one, and CInt rounds it: 365 + 18 + 3
        ' = 386 for X7=30.
        xLocateTBeF = CInt(X2 + X3 + X4 + PreparedOSSRaces * (X7 + X8) + 4 * (X7 + X8) + ProportionateLength + 0.1 * X7)
        For l = 1 To PreparedOSSLines
            yLocateTBeF = Y1 + Y2 + Y3 + Y4 + l * Y5 - Y5
            lbl_TBeF(l) = New Label
            lbl_TBeF(l).Location = New Point(xLocateTBeF, yLocateTBeF)
            lbl_TBeF(l).Size = New Size(CInt(SpaceLeft), 17)
            ' With AutoSize off, the label keeps its SpaceLeft width whatever text is written into
            ' it later.
            lbl_TBeF(l).AutoSize = False
            lbl_TBeF(l).TabStop = False
            lbl_TBeF(l).Enabled = True
            pnl_FormDataInfo.Controls.Add(lbl_TBeF(l))
            NumCtrls += 1
            lbl_TBeF(l).Visible = CtrlInitialVisibleState
        Next

        xLocate = X2 + X3 + X4 + PreparedOSSRaces * (X7 + X8) + (5 * (X7 + X8))
        For l = 1 To PreparedOSSLines
            YCL = Y1 + Y2 + Y3 + Y4 + l * Y5 - Y5
            tbox_Pos(l) = New TextBox
            tbox_Pos(l).Location = New Point(xLocate, YCL)
            tbox_Pos(l).Size = New Size(X7, 15)
            tbox_Pos(l).ReadOnly = True
            tbox_Pos(l).TabStop = False
            tbox_Pos(l).TextAlign = HorizontalAlignment.Center
            pnl_FormDataInfo.Controls.Add(tbox_Pos(l))
            NumCtrls += 1
            tbox_Pos(l).Visible = CtrlInitialVisibleState
        Next

        ' After the loop above, l equals PreparedOSSLines + 1, so YCL is the row just below the
        ' last line (row 9 for 8 lines). With zero lines, l stays 1 and the buttons take the first
        ' row.
        YCL = Y1 + Y2 + Y3 + Y4 + l * Y5 - Y5

        For h = 1 To PreparedOSSRaces
            xLocate = X2 + X3 + X4 + h * (X7 + X8) - X7 - X8
            btn_CloseRace(h) = New Button
            ' The close buttons sit under their race columns, are named by race number, and start
            ' disabled.
            btn_CloseRace(h).Name = h
            btn_CloseRace(h).Location = New Point(xLocate, YCL)
            btn_CloseRace(h).Text = CloseRaceButtonText()
            btn_CloseRace(h).Size = New Size(X7, 10)
            ' AutoSize lets the button grow past the X7 by 10 size to fit the text from
            ' CloseRaceButtonText().
            btn_CloseRace(h).AutoSize = True
            btn_CloseRace(h).TextAlign = ContentAlignment.TopCenter
            btn_CloseRace(h).Enabled = False
            btn_CloseRace(h).BackColor = CloseRaceButtonBackColor
            btn_CloseRace(h).ForeColor = CloseRaceButtonForeColor
            AddHandler btn_CloseRace(h).Click, AddressOf Handler_btn_CloseRace_Click
            pnl_FormDataInfo.Controls.Add(btn_CloseRace(h))
            NumCtrls += 1
            btn_CloseRace(h).Visible = CtrlInitialVisibleState
        Next

        btn_CloseTotals = New Button
        btn_CloseTotals.Text = CloseAllRacesButtonText()
        ' xLocate still holds the last race column from the loop above. With no races, it keeps
        ' the position-column x set earlier.
        btn_CloseTotals.Location = New Point(xLocate, YCL)
        btn_CloseTotals.Size = New Size(X7, 10)
        btn_CloseTotals.AutoSize = True
        btn_CloseTotals.TextAlign = ContentAlignment.TopCenter
        btn_CloseTotals.Enabled = False
        AddHandler btn_CloseTotals.Click, AddressOf Handler_btn_CloseTotals_Click
        pnl_FormDataInfo.Controls.Add(btn_CloseTotals)
        NumCtrls += 1
        btn_CloseTotals.Visible = CtrlInitialVisibleState


        'ADD SECOND SET OF GROUP RESULT BUTTONS - HEAT ONE AND HEAT TWO
        xbtn_ViewResults(1) = New Button
        ' Both view-results buttons sit on the button row YCL, at x 30 and x 550, and share one
        ' click handler.
        xbtn_ViewResults(1).AutoSize = True
        xbtn_ViewResults(1).Text = txtF05T320
        xbtn_ViewResults(1).Location = New Point(30, YCL)
        AddHandler xbtn_ViewResults(1).Click, AddressOf Handler_btn_ViewResults_Click
        pnl_FormDataInfo.Controls.Add(xbtn_ViewResults(1))
        NumCtrls += 1
        xbtn_ViewResults(1).Visible = CtrlInitialVisibleState

        xbtn_ViewResults(2) = New Button
        xbtn_ViewResults(2).AutoSize = True
        xbtn_ViewResults(2).Text = txtF05T320
        xbtn_ViewResults(2).Location = New Point(550, YCL)
        AddHandler xbtn_ViewResults(2).Click, AddressOf Handler_btn_ViewResults_Click
        pnl_FormDataInfo.Controls.Add(xbtn_ViewResults(2))
        NumCtrls += 1
        xbtn_ViewResults(2).Visible = CtrlInitialVisibleState


        'Test Fill Race Results with Dummy Data - Add Handler for Test Single Race Fill
        xbtn_TestFill1Race(1) = New Button
        ' The test buttons use fixed pixels rather than the grid formulas: the left set sits at y
        ' 400 and x 100, 180 and 260, and the right set 500 px further right.
        xbtn_TestFill1Race(1).AutoSize = True
        xbtn_TestFill1Race(1).Text = txtF05T335
        xbtn_TestFill1Race(1).Location = New Point(100, 400)
        AddHandler xbtn_TestFill1Race(1).Click, AddressOf Handler_btn_TestFill1Race_Click
        pnl_FormDataInfo.Controls.Add(xbtn_TestFill1Race(1))
        NumCtrls += 1
        xbtn_TestFill1Race(1).Visible = CtrlInitialVisibleState

        xbtn_TestFill1Race(2) = New Button
        xbtn_TestFill1Race(2).AutoSize = True
        xbtn_TestFill1Race(2).Text = txtF05T335
        xbtn_TestFill1Race(2).Location = New Point(600, 400)
        AddHandler xbtn_TestFill1Race(2).Click, AddressOf Handler_btn_TestFill1Race_Click
        pnl_FormDataInfo.Controls.Add(xbtn_TestFill1Race(2))
        NumCtrls += 1
        xbtn_TestFill1Race(2).Visible = CtrlInitialVisibleState


        'Test Fill All Race Results with Dummy Data - Add Handler
        xbtn_TestFillAllRaces(1) = New Button
        xbtn_TestFillAllRaces(1).AutoSize = True
        xbtn_TestFillAllRaces(1).Text = txtF05T336
        xbtn_TestFillAllRaces(1).Location = New Point(180, 400)
        AddHandler xbtn_TestFillAllRaces(1).Click, AddressOf Handler_btn_TestFillAllRaces_Click
        pnl_FormDataInfo.Controls.Add(xbtn_TestFillAllRaces(1))
        NumCtrls += 1
        xbtn_TestFillAllRaces(1).Visible = CtrlInitialVisibleState

        xbtn_TestFillAllRaces(2) = New Button
        xbtn_TestFillAllRaces(2).AutoSize = True
        xbtn_TestFillAllRaces(2).Text = txtF05T336
        xbtn_TestFillAllRaces(2).Location = New Point(680, 400)
        AddHandler xbtn_TestFillAllRaces(2).Click, AddressOf Handler_btn_TestFillAllRaces_Click
        pnl_FormDataInfo.Controls.Add(xbtn_TestFillAllRaces(2))
        NumCtrls += 1
        xbtn_TestFillAllRaces(2).Visible = CtrlInitialVisibleState


        xbtn_TestCloseHeat(1) = New Button
        xbtn_TestCloseHeat(1).AutoSize = True
        xbtn_TestCloseHeat(1).Text = txtF05T200
        xbtn_TestCloseHeat(1).Location = New Point(260, 400)
        AddHandler xbtn_TestCloseHeat(1).Click, AddressOf Handler_btn_TestCloseHeat_Click
        pnl_FormDataInfo.Controls.Add(xbtn_TestCloseHeat(1))
        NumCtrls += 1
        xbtn_TestCloseHeat(1).Visible = CtrlInitialVisibleState

        xbtn_TestCloseHeat(2) = New Button
        xbtn_TestCloseHeat(2).AutoSize = True
        xbtn_TestCloseHeat(2).Text = txtF05T200
        xbtn_TestCloseHeat(2).Location = New Point(760, 400)
        AddHandler xbtn_TestCloseHeat(2).Click, AddressOf Handler_btn_TestCloseHeat_Click
        pnl_FormDataInfo.Controls.Add(xbtn_TestCloseHeat(2))
        NumCtrls += 1
        xbtn_TestCloseHeat(2).Visible = CtrlInitialVisibleState

        ' pnl_PaintInc spans from a race entry box's left edge to its sum box's right edge, plus
        ' X8. With X5=12, X6=3 and X8=5, that gives 32.
        pnl_PaintInc = X5 + X6 + X5 + X8

    End Sub

End Class
