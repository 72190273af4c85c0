' Rebuilds the heat screen for session S, heat H. It suspends redrawing of the MDI client and
' records which session and heat are shown. It recolours the navigation buttons and sizes the
' team-name columns to the widest drawn name. It then lays out the score columns left to right
' with one running X position: race columns or a single total column, then PP, totals, CF, GT,
' TBeF, Pos and a mirrored team-name column. After loading the values from Comp, it sets colours,
' read-only flags, buttons and tab order according to the heat status, turns redrawing back on and
' moves the focus. The status branch must run after the layout because it centres the status label
' on the final position of the right-hand team column.
Partial Public Class frm_OSS
    Inherits System.Windows.Forms.Form

#Region "Base sub to display a Session/Heat complete with the control sums"

    ''' <summary>
    ''' S and H index Comp's per-session and per-heat data. Index 1 of the line-based control arrays
    ''' is read without a check, so the heat is expected to have at least one line.
    ''' </summary>
    Private Sub LoadHeat(ByVal S As Integer, ByVal H As Integer)

        If tp_FormsTestOSS Then LogActiveSubOSS(True, System.Reflection.MethodBase.GetCurrentMethod.DeclaringType.Name, System.Reflection.MethodBase.GetCurrentMethod.Name, S, H)

        SendMessage(MyMdiClient.Handle, WM_SETREDRAW, 0, 0)
        ' disable screen update while building a new screen
        CurrentlyDisplayedSession = S
        ' The displayed session and heat are stored first, because later steps in this method read
        ' CurrentlyDisplayedSession and CurrentlyDisplayedHeat instead of S and H.
        CurrentlyDisplayedHeat = H
        ' The same pair is copied into the panel paint values, so both pairs point to the heat
        ' being built.
        pnl_PaintS = S
        pnl_PaintH = H

        Dim L, R, C As Integer
        Dim TabIndex_Counter As Integer = 0
        Dim ColumnX, NameWidth, LabelX, LabelY, OpenRace As Integer

        ' Every control on the panel gets a tab index from 1001 upward, for example 1001 to 1003
        ' for three controls. The Active branch then numbers the input boxes from 1, which puts
        ' them ahead of everything else in tab order.
        For Each ctl As Control In pnl_FormDataInfo.Controls
            TabIndex_Counter = TabIndex_Counter + 1
            ctl.TabIndex = 1000 + TabIndex_Counter
        Next

        ' The open/close button state for this heat is reset before any layout or status work.
        ResetOpenCloseButtonStatus(S, H)

        btn_TBsBeforeSemiFinals.BackColor = ColorButtonPanelNotViewed
        btn_TBsBeforeFinals.BackColor = ColorButtonPanelNotViewed

        ' R runs over regular sessions, semifinals and finals as one sequence; with 2 sessions, 1
        ' semifinal and 1 final it covers buttons 1 to 4. Every session and heat button is reset
        ' first, so only the pair marked below shows as viewed.
        For R = 1 To Comp.NumSessions + Comp.NumSemiFinals + Comp.NumFinals
            btn_Session(R).BackColor = ColorButtonPanelNotViewed
            For C = 1 To Comp.NumHeats(R)
                btn_Heat(R, C).BackColor = ColorButtonPanelNotViewed
            Next C
        Next R
        btn_Session(S).BackColor = ColorButtonPanelViewed
        btn_Heat(S, H).BackColor = ColorButtonPanelViewed

        ' The tie-break panels are hidden only where they exist, since pnl_TB(n) is used only when
        ' TB_Exists(n) is true.
        If TB_Exists(1) Then pnl_TB(1).Visible = False
        If TB_Exists(2) Then pnl_TB(2).Visible = False

        ' This runs before the Visible flags below are set, so the flags set afterwards are the
        ' ones that remain.
        MakeOSSInvisible()

        pnl_FormDataInfo.Visible = True

        lbl_HS.Visible = True
        lbl_HeatHeading1.Visible = True
        lbl_HeatHeading2.Visible = True

        ' If no button of the first team-ID group is checked, the first one is checked, so the
        ' group always has a selection.
        If rbtn_TeamID1(1).Checked = False And rbtn_TeamID2(1).Checked = False And _
        rbtn_TeamID3(1).Checked = False And rbtn_TeamID4(1).Checked = False Then
            rbtn_TeamID1(1).Checked = True
        End If

        ' set the maximum team name (second level]
        X3 = 165

        ' X3 starts at 165 as a minimum and grows to the widest drawn unit name on this heat. If
        ' the names measure 140 and 190, X3 becomes 190.
        For L = 1 To Comp.NumLines(S, H)
            NameWidth = FindControlLength2(tbox_TeamID1(L), Comp.UnitName(Comp.Draw(S, H, L)))
            If X3 < NameWidth Then X3 = NameWidth
        Next L

        ' Both team-name columns and their split boxes are shown read-only and skipped by Tab. The
        ' Closed and NotOpenedYet branches hide the HCN/HCo boxes again, so only an Active heat
        ' keeps them.
        For L = 1 To Comp.NumLines(S, H)
            tbox_TeamID1(L).Visible = True
            tbox_TeamID1(L).ReadOnly = True
            tbox_TeamID1(L).TabStop = False
            tbox_TeamID2(L).Visible = True
            tbox_TeamID2(L).ReadOnly = True
            tbox_TeamID2(L).TabStop = False
            tbox_TeamHCN1(L).Visible = True
            tbox_TeamHCN1(L).ReadOnly = True
            tbox_TeamHCN1(L).TabStop = False
            tbox_TeamHCo1(L).Visible = True
            tbox_TeamHCo1(L).ReadOnly = True
            tbox_TeamHCo1(L).TabStop = False
            tbox_TeamHCN2(L).Visible = True
            tbox_TeamHCN2(L).ReadOnly = True
            tbox_TeamHCN2(L).TabStop = False
            tbox_TeamHCo2(L).Visible = True
            tbox_TeamHCo2(L).ReadOnly = True
            tbox_TeamHCo2(L).TabStop = False
            tbox_TeamID1(L).Width = X3
            tbox_TeamID2(L).Width = X3
            ' The HCN and HCo boxes each take half of X3 and sit side by side from X1. With X3 =
            ' 190, HCN1 sits at X1 with width 95 and HCo1 at X1 + 95 with width 95.
            tbox_TeamHCN1(L).Width = CInt(X3 / 2)
            tbox_TeamHCN2(L).Width = CInt(X3 / 2)
            tbox_TeamHCN1(L).Location = New System.Drawing.Point(X1, tbox_TeamHCN1(L).Location.Y)
            tbox_TeamHCN2(L).Location = New System.Drawing.Point(X1, tbox_TeamHCN2(L).Location.Y)
            tbox_TeamHCo1(L).Width = CInt(X3 / 2)
            tbox_TeamHCo2(L).Width = CInt(X3 / 2)
            tbox_TeamHCo1(L).Location = New System.Drawing.Point(X1 + CInt(X3 / 2), tbox_TeamHCo1(L).Location.Y)
            tbox_TeamHCo2(L).Location = New System.Drawing.Point(X1 + CInt(X3 / 2), tbox_TeamHCo2(L).Location.Y)
        Next L

        ' calculate starting point for the angled race names]
        ColumnX = tbox_TeamID1(1).Location.X + X3 + X4
        FindAngledRaceNameStartPoint()

        ' by default, correct heat columns to make space for the heat totals]
        If Comp.TotalsOnly = False Then
            ' Each race takes one column pair: RRE at ColumnX and RRS offset by X5 + X6. Each race
            ' then moves ColumnX on by X7 + X8. Starting at 300 with X7 + X8 = 60, three races
            ' start at 300, 360 and 420.
            For R = 1 To Comp.OsxNumRaces(S, H)
                For L = 1 To Comp.NumLines(S, H)
                    tbox_RRE(R, L).Visible = True
                    tbox_RRE(R, L).Location = New System.Drawing.Point(ColumnX, tbox_RRE(R, L).Location.Y)
                    tbox_RRS(R, L).Visible = True
                    tbox_RRS(R, L).Location = New System.Drawing.Point(ColumnX + X5 + X6, tbox_RRS(R, L).Location.Y)
                Next L
                ColumnX = ColumnX + X7 + X8
            Next R
        End If

        ' In totals-only mode no race boxes are placed. ColumnX is moved on by half a column per
        ' race plus one more half, and the single TRRE column goes there. With 3 races and X7 + X8
        ' = 60, that adds 90 + 30 = 120.
        If Comp.TotalsOnly Then
            For R = 1 To Comp.OsxNumRaces(S, H)
                ColumnX = ColumnX + CInt((X7 + X8) / 2)
            Next R
            ColumnX = ColumnX + CInt((X7 + X8) / 2)
            For L = 1 To Comp.NumLines(S, H)
                tbox_TRRE(L).Visible = True
                tbox_TRRE(L).Location = New System.Drawing.Point(ColumnX, tbox_TRRE(L).Location.Y)
            Next L
            ColumnX = ColumnX + X7 + X8
        End If

        ' check if semifinals/final heats use performance points
        If Comp.OssUsePP(S, H) Then
            ' The PP column takes a slot only when the heat uses it, so the columns to its right
            ' move left when it is absent.
            For L = 1 To Comp.NumLines(S, H)
                tbox_PP(L).Visible = True
                tbox_PP(L).Location = New System.Drawing.Point(ColumnX, tbox_PP(L).Location.Y)
            Next L
            ColumnX = ColumnX + X7 + X8
        End If

        ' The totals column is always shown and always takes one slot.
        For L = 1 To Comp.NumLines(S, H)
            tbox_Totals(L).Visible = True
            tbox_Totals(L).Location = New System.Drawing.Point(ColumnX, tbox_Totals(L).Location.Y)
        Next L
        ColumnX = ColumnX + X7 + X8

        ' CF and GT columns depend on the session, not the heat, and each takes a slot only when
        ' present.
        If Comp.hasCF(S) Then
            For L = 1 To Comp.NumLines(S, H)
                tbox_CF(L).Visible = True
                tbox_CF(L).Location = New System.Drawing.Point(ColumnX, tbox_CF(L).Location.Y)
            Next L
            ColumnX = ColumnX + X7 + X8
        End If

        If Comp.hasGT(S) Then
            For L = 1 To Comp.NumLines(S, H)
                tbox_GT(L).Visible = True
                tbox_GT(L).Location = New System.Drawing.Point(ColumnX, tbox_GT(L).Location.Y)
            Next L
            ColumnX = ColumnX + X7 + X8
        End If

        ' This holds the highest TBeF group number found among the lines. The status branches
        ' recolour the TBeF labels only when it ends up as exactly 1.
        Dim LastHeatWithTBeF As Integer = 0

        ' The TBeF column exists only for the last overall session and only for heats where
        ' Comp.TBeF(H) is set.
        If Comp.isLastOverallSession(S) AndAlso Comp.TBeF(H) Then

            For L = 1 To Comp.NumLines(S, H)
                ' A line belongs to a group when its group string converts to a number above 0.
                ' Its combo and label are shown and the label shows the group number. Lines
                ' outside any group are hidden, but their texts are still loaded.
                If GPC_StrToInt(Comp.TBeFGroup(H, L)) > 0 Then
                    cbox_TBeF(L).Visible = True
                    cbox_TBeF(L).Text = Comp.TBeFPos(H, L)
                    lbl_TBeF(L).Visible = True
                    lbl_TBeF(L).Enabled = True

                    lbl_TBeF(L).Text = Comp.TBeFGroup(H, L)

                    If LastHeatWithTBeF < CInt(lbl_TBeF(L).Text) Then LastHeatWithTBeF = CInt(lbl_TBeF(L).Text)
                Else
                    cbox_TBeF(L).Visible = False
                    cbox_TBeF(L).Text = Comp.TBeFPos(H, L)
                    lbl_TBeF(L).Visible = False
                    lbl_TBeF(L).Text = Comp.TBeFGroup(H, L)


                End If
            Next L

            For L = 1 To Comp.NumLines(S, H)
                ' The combos are switched to DropDown before their Text is set below. In
                ' DropDownList style, Text can only select an item that is already in the list.
                cbox_TBeF(L).DropDownStyle = ComboBoxStyle.DropDown
            Next L

            For L = 1 To Comp.NumLines(S, H)
                If GPC_StrToInt(Comp.TBeFGroup(H, L)) > 0 Then
                    TabIndex_Counter = 0
                    cbox_TBeF(L).Items.Clear()
                    cbox_TBeF(L).Items.Add("".ToString)
                    For R = 1 To Comp.NumLines(S, H)
                        If Comp.TBeFGroup(H, L) = Comp.TBeFGroup(H, R) Then
                            TabIndex_Counter = TabIndex_Counter + 1
                            cbox_TBeF(L).Items.Add(TabIndex_Counter.ToString)
                        End If
                    Next R
                    ' Text is assigned again after Items.Clear and the refill, so the stored
                    ' position shows in the rebuilt list.
                    cbox_TBeF(L).Text = Comp.TBeFPos(H, L)
                End If
            Next L

            If tpTB0 Then
                ' reset in auto test for displaying in editable mode]
                For L = 1 To Comp.NumLines(S, H)
                    If GPC_StrToInt(Comp.TBeFGroup(H, L)) > 0 Then
                        cbox_TBeF(L).Text = Comp.TBeFPos(H, L)
                    End If
                Next L
            End If

            For L = 1 To Comp.NumLines(S, H)
                ' Labels start black here; the status branches recolour them only when
                ' LastHeatWithTBeF is 1.
                lbl_TBeF(L).ForeColor = Color.Black
            Next L

            If tpAutoTest Then
                ' The heading label at index 0 is placed 50 pixels above the first totals box and
                ' is shown only during automatic tests.
                lbl_TBeF(0).Location = New System.Drawing.Point(ColumnX, tbox_Totals(1).Location.Y - 50)
            End If
            For L = 1 To Comp.NumLines(S, H)
                cbox_TBeF(L).Location = New System.Drawing.Point(ColumnX, cbox_TBeF(L).Location.Y)
                ' Each group label sits 0.7 × X7 to the right of its combo's left edge; with X7 =
                ' 40 that is 28 pixels.
                lbl_TBeF(L).Location = New System.Drawing.Point(CInt(ColumnX + (0.7 * X7)), lbl_TBeF(L).Location.Y)
            Next L
            ColumnX = ColumnX + X7 + X8

            If tpAutoTest Then lbl_TBeF(0).Visible = True

        End If

        ' The Pos column always follows whatever optional columns came before it.
        For L = 1 To Comp.NumLines(S, H)
            tbox_Pos(L).Visible = True
            tbox_Pos(L).Location = New System.Drawing.Point(ColumnX, tbox_Pos(L).Location.Y)
        Next L

        ColumnX = ColumnX + X7 + X8

        For L = 1 To Comp.NumLines(S, H)
            ' The right-hand team column comes last. Its split boxes are in the opposite order to
            ' the left side: HCo2 on the left half, HCN2 on the right. With ColumnX = 700 and
            ' width 190, HCo2 starts at 700 and HCN2 at 795.
            tbox_TeamID2(L).Location = New System.Drawing.Point(ColumnX, tbox_TeamID2(L).Location.Y)
            tbox_TeamHCo2(L).Location = New System.Drawing.Point(ColumnX, tbox_TeamHCo2(L).Location.Y)
            tbox_TeamHCN2(L).Location = New System.Drawing.Point(ColumnX + CInt(tbox_TeamID2(L).Width / 2), tbox_TeamHCN2(L).Location.Y)
        Next L

        ' PAINT label hSession, HEAT]
        If Comp.isSession(S) Then
            ' Only a regular session adds the session description; semifinals and finals show just
            ' the heat description. If S is none of the three, the heading keeps its previous
            ' text.
            lbl_HeatHeading1.Text = Comp.SessionDesc(S, False, False) & ", " & Comp.HeatDesc(S, H, Comp.NumHeats(S), True, False, True, False)
        ElseIf Comp.isSemiFinal(S) Then
            lbl_HeatHeading1.Text = Comp.HeatDesc(S, H, Comp.NumHeats(S), True, False, True, False)
        ElseIf Comp.isFinal(S) Then
            lbl_HeatHeading1.Text = Comp.HeatDesc(S, H, Comp.NumHeats(S), True, False, True, False)
        End If

        lbl_HeatHeading2.Text = lbl_HeatHeading1.Text
        ' The second heading is right-aligned with the right edge of the right-hand team column:
        ' its X is that edge minus the label width.
        LabelX = tbox_TeamID2(1).Location.X + tbox_TeamID2(1).Width - FindLabelWidth(lbl_HeatHeading1)
        LabelY = lbl_HeatHeading1.Location.Y
        lbl_HeatHeading2.Location = New System.Drawing.Point(LabelX, LabelY)

        ' Close heat buttons]
        xbtn_ViewResults(1).Location = New System.Drawing.Point(tbox_TeamID1(Comp.NumLines(S, H)).Location.X, tbox_TeamID1(Comp.NumLines(S, H)).Location.Y + Y5)
        ' The view-results buttons sit Y5 below the last line and take the width of the team
        ' column above them.
        xbtn_ViewResults(2).Location = New System.Drawing.Point(tbox_TeamID2(Comp.NumLines(S, H)).Location.X, tbox_TeamID2(Comp.NumLines(S, H)).Location.Y + Y5)
        xbtn_ViewResults(1).Width = tbox_TeamID1(Comp.NumLines(S, H)).Width
        xbtn_ViewResults(2).Width = tbox_TeamID2(Comp.NumLines(S, H)).Width

        For R = 1 To Comp.OsxNumRaces(S, H)
            ' Each close-race button goes under its race's RRE column, one Y5 below the last line.
            btn_CloseRace(R).Location = New System.Drawing.Point(tbox_RRE(R, 1).Location.X, tbox_TeamID1(Comp.NumLines(S, H)).Location.Y + Y5)
        Next R

        ' The totals close button is placed under the TRRE column even when that column is hidden.
        btn_CloseTotals.Location = New System.Drawing.Point(tbox_TRRE(1).Location.X, tbox_TeamID1(Comp.NumLines(S, H)).Location.Y + Y5)

        ' The left-hand test buttons form a second row (2 × Y5 down) running rightwards with
        ' 10-pixel gaps.
        xbtn_TestFill1Race(1).Location = New System.Drawing.Point(tbox_TeamID1(Comp.NumLines(S, H)).Location.X, tbox_TeamID1(Comp.NumLines(S, H)).Location.Y + Y5 + Y5)
        xbtn_TestFillAllRaces(1).Location = New System.Drawing.Point(tbox_TeamID1(Comp.NumLines(S, H)).Location.X + 10 + xbtn_TestFill1Race(1).Width, tbox_TeamID1(Comp.NumLines(S, H)).Location.Y + Y5 + Y5)
        xbtn_TestCloseHeat(1).Location = New System.Drawing.Point(tbox_TeamID1(Comp.NumLines(S, H)).Location.X + 10 + xbtn_TestFill1Race(1).Width + 10 + xbtn_TestFillAllRaces(1).Width, tbox_TeamID1(Comp.NumLines(S, H)).Location.Y + Y5 + Y5)

        ' The right-hand test buttons run leftwards from the right edge of the right team column,
        ' so that row mirrors the left one.
        xbtn_TestFill1Race(2).Location = New System.Drawing.Point(tbox_TeamID2(Comp.NumLines(S, H)).Location.X + tbox_TeamID2(Comp.NumLines(S, H)).Width - xbtn_TestFill1Race(2).Width, tbox_TeamID2(Comp.NumLines(S, H)).Location.Y + Y5 + Y5)
        xbtn_TestFillAllRaces(2).Location = New System.Drawing.Point(xbtn_TestFill1Race(2).Location.X - 10 - xbtn_TestFillAllRaces(2).Width, tbox_TeamID2(Comp.NumLines(S, H)).Location.Y + Y5 + Y5)
        xbtn_TestCloseHeat(2).Location = New System.Drawing.Point(xbtn_TestFillAllRaces(2).Location.X - 10 - xbtn_TestCloseHeat(2).Width, tbox_TeamID2(Comp.NumLines(S, H)).Location.Y + Y5 + Y5)

        ' SetTPIID is called with 1 for every status; the Active branch calls it again with
        ' Comp.OSSTPIIDType when that type is above 1.
        SetTPIID(S, H, 1)

        ' The values are loaded from Comp into whichever boxes the chosen mode laid out: per-race
        ' RRE/RRS or the single TRRE.
        If Comp.TotalsOnly = False Then
            For R = 1 To Comp.OsxNumRaces(S, H)
                For L = 1 To Comp.NumLines(S, H)
                    tbox_RRE(R, L).Text = Comp.OssRRE(S, H, R, L, False)
                    tbox_RRS(R, L).Text = Comp.OssRRS(S, H, R, L, False)
                Next L
            Next R
        Else
            For L = 1 To Comp.NumLines(S, H)
                tbox_TRRE(L).Text = Comp.OssTRRE(S, H, L)
            Next L
        End If

        For L = 1 To Comp.NumLines(S, H)
            ' PP, CF and GT are filled only when their columns exist; totals and Pos are always
            ' filled.
            If Comp.OssUsePP(S, H) Then tbox_PP(L).Text = Comp.OssPP(S, H, L, False)
            tbox_Totals(L).Text = Comp.OssTotal(S, H, L, False)
            If Comp.hasCF(S) Then tbox_CF(L).Text = Comp.OssCF(S, H, L, False)
            If Comp.hasGT(S) Then tbox_GT(L).Text = Comp.OssGT(S, H, L, False)
            tbox_Pos(L).Text = Comp.OssPos(S, H, L, False)
        Next L

        ' The status decides colours, read-only flags, buttons and tab order. A status matching no
        ' case leaves the layout as built above.
        Select Case Comp.OssHS(S, H)

            ' Closed and ClosedSorted share this branch and differ only in the status text and
            ' whether sorting is enabled.
            Case HeatStatus.Closed, HeatStatus.ClosedSorted

                chbox_UsePP.Visible = True
                chbox_UsePP.Enabled = False
                chbox_UsePP.Checked = Comp.OssUsePP(S, H)
                pnl_FormDataInfo.BackColor = ColorPanelClosed
                lbl_HS.ForeColor = Color.Red
                lbl_HS.Text = txtF05T313
                If Comp.OssHS(S, H) = HeatStatus.ClosedSorted Then lbl_HS.Text = txtF05T314
                ' The status label is centred between X1 and the right edge of the right team
                ' column. With X1 = 20, a right edge of 900 and a label width of 100: 440 − 50 +
                ' 20 = 410.
                LabelX = CInt((tbox_TeamID2(1).Location.X + tbox_TeamID2(1).Width - X1) / 2) - CInt(FindLabelWidth(lbl_HS) / 2) + X1
                LabelY = lbl_HeatHeading1.Location.Y
                lbl_HS.Location = New System.Drawing.Point(LabelX, LabelY)

                ' disable possible former change-TAB controls
                ' (e.g. team 1/team 2 for an individual heat]
                For L = 1 To Comp.NumLines(S, H)
                    ' The HCN/HCo boxes shown during layout are hidden again, so they do not stay
                    ' on screen from an earlier heat.
                    tbox_TeamHCN1(L).Visible = False
                    tbox_TeamHCo1(L).Visible = False
                    tbox_TeamHCN2(L).Visible = False
                    tbox_TeamHCo2(L).Visible = False
                Next L

                If Comp.TotalsOnly Then
                    For L = 1 To Comp.NumLines(S, H)
                        tbox_TRRE(L).BackColor = ColorInputBoxClosed
                        tbox_TRRE(L).ReadOnly = True
                        tbox_TRRE(L).TabStop = False
                    Next L
                Else
                    For R = 1 To Comp.OsxNumRaces(S, H)
                        For L = 1 To Comp.NumLines(S, H)
                            tbox_RRE(R, L).BackColor = ColorInputBoxClosed
                            tbox_RRE(R, L).ReadOnly = True
                            tbox_RRE(R, L).TabStop = False
                            tbox_RRS(R, L).BackColor = ColorSumBoxClosed
                        Next L
                    Next R
                End If
                ' modify the close race buttons]
                For R = 1 To PreparedOSSRaces
                    ' This loops over all PreparedOSSRaces buttons, not just this heat's races, so
                    ' close buttons left from a heat with more races are hidden too.
                    btn_CloseRace(R).Visible = False
                    btn_CloseTotals.Visible = False
                Next R
                ' modify the total cells]
                For L = 1 To Comp.NumLines(S, H)
                    ' PP stays visible but is locked when the heat is closed.
                    If Comp.OssUsePP(S, H) Then
                        tbox_PP(L).ReadOnly = True
                        tbox_PP(L).TabStop = False
                        tbox_PP(L).BackColor = ColorInputBoxClosed
                    End If
                    ' added for the double final case]
                    If Not Comp.isSecondDblFinal(S) Then tbox_Totals(L).BackColor = ColorSumBoxClosed
                    ' Totals are recoloured only outside the second double final, but CF, GT and
                    ' Pos always are.
                    If Comp.hasCF(S) Then tbox_CF(L).BackColor = ColorSumBoxClosed
                    If Comp.hasGT(S) Then tbox_GT(L).BackColor = ColorSumBoxClosed
                    tbox_Pos(L).BackColor = ColorSumBoxClosed
                Next L


                ' The TBeF combos stay visible but are disabled; the labels take the closed panel
                ' colour only when the highest group is 1.
                If Comp.isLastOverallSession(S) AndAlso Comp.TBeF(H) Then

                    For L = 1 To Comp.NumLines(S, H)
                        cbox_TBeF(L).DropDownStyle = ComboBoxStyle.DropDown
                        cbox_TBeF(L).Enabled = False
                    Next L
                    If LastHeatWithTBeF = 1 Then
                        For L = 1 To Comp.NumLines(S, H)
                            lbl_TBeF(L).ForeColor = ColorPanelClosed
                        Next L
                    End If
                End If

                ' modify the calculate cells]
                xbtn_ViewResults(1).Visible = True
                ' Viewing results is available for a closed heat in both panels.
                xbtn_ViewResults(1).Enabled = True
                xbtn_ViewResults(2).Visible = True
                xbtn_ViewResults(2).Enabled = True

                ' sort heat button]
                btn_SortHeat.Visible = True
                ' Sorting is offered only until the heat is ClosedSorted.
                If Comp.OssHS(S, H) = HeatStatus.Closed Then btn_SortHeat.Enabled = True
                If Comp.OssHS(S, H) = HeatStatus.ClosedSorted Then btn_SortHeat.Enabled = False

            ' An Active heat is the only status that leaves cells editable and numbers the tab
            ' order.
            Case HeatStatus.Active

                chbox_UsePP.Visible = True
                chbox_UsePP.Enabled = True
                chbox_UsePP.Checked = Comp.OssUsePP(S, H)

                pnl_FormDataInfo.BackColor = ColorPanelOpen
                lbl_HS.ForeColor = Color.Green
                lbl_HS.Text = txtF05T312
                LabelX = CInt((tbox_TeamID2(1).Location.X + tbox_TeamID2(1).Width - X1) / 2) - CInt(FindLabelWidth(lbl_HS) / 2) + X1
                LabelY = lbl_HeatHeading1.Location.Y
                lbl_HS.Location = New System.Drawing.Point(LabelX, LabelY)
                ' The first team-ID panel is shown only for an active heat.
                pnl_TeamID(1).Visible = True
                ' SET THE OSS POS FREE MODE]
                If Comp.OSSTPIIDType > 1 Then
                    ' A type above 1 replaces the type 1 set earlier for this heat.
                    SetTPIID(S, H, Comp.OSSTPIIDType)
                End If

                ' modify race input cells]
                If Comp.TotalsOnly = False Then
                    For R = 1 To Comp.OsxNumRaces(S, H)
                        For L = 1 To Comp.NumLines(S, H)

                            ' Only the RRS sums are recoloured here; the RRE input boxes get their
                            ' colour and editability from the SetRaceColumn calls below.
                            tbox_RRS(R, L).BackColor = ColorSumBoxOpen
                        Next L
                    Next R
                Else
                    For L = 1 To Comp.NumLines(S, H)

                        tbox_TRRE(L).BackColor = ColorInputBoxOpen
                    Next L
                End If
                ' modify the total cells]
                For L = 1 To Comp.NumLines(S, H)
                    ' PP becomes editable and reachable by Tab only while the heat is active and
                    ' uses it.
                    If Comp.OssUsePP(S, H) Then
                        tbox_PP(L).ReadOnly = False
                        tbox_PP(L).TabStop = True
                        tbox_PP(L).BackColor = ColorInputBoxOpen
                    End If
                    ' added for the double final case]
                    If Not Comp.isSecondDblFinal(S) Then tbox_Totals(L).BackColor = ColorSumBoxOpen
                    If Comp.hasCF(S) Then tbox_CF(L).BackColor = ColorSumBoxOpen
                    If Comp.hasGT(S) Then tbox_GT(L).BackColor = ColorSumBoxOpen
                    ' Pos is reloaded from Comp here, with the same call used to fill it above.
                    tbox_Pos(L).Text = Comp.OssPos(S, H, L, False)
                    tbox_Pos(L).BackColor = ColorSumBoxOpen
                Next L

                If Comp.isLastOverallSession(S) AndAlso Comp.TBeF(H) Then

                    For L = 1 To Comp.NumLines(S, H)
                        ' With the Text already set while the combos were DropDown, DropDownList
                        ' now restricts the user to the listed positions.
                        cbox_TBeF(L).DropDownStyle = ComboBoxStyle.DropDownList
                        cbox_TBeF(L).Enabled = True
                    Next L
                    'change color to open status for titles
                    If LastHeatWithTBeF = 1 Then
                        For L = 1 To Comp.NumLines(S, H)
                            lbl_TBeF(L).ForeColor = ColorPanelOpen
                        Next L
                    End If

                End If
                'added in order to have them visible in Open Heats
                If Comp.OSSTestMode Then
                    ' The test buttons are shown only for an active heat in OSS test mode.
                    xbtn_TestFill1Race(1).Visible = True
                    xbtn_TestFill1Race(2).Visible = True
                    xbtn_TestFillAllRaces(1).Visible = True
                    xbtn_TestFillAllRaces(2).Visible = True
                    xbtn_TestCloseHeat(1).Visible = True
                    xbtn_TestCloseHeat(2).Visible = True

                End If

                ' modify the calculate cells]
                xbtn_ViewResults(1).Visible = True
                xbtn_ViewResults(2).Visible = True

                ' modify the sort button]

                btn_SortHeat.Visible = True
                ' is desabled]
                btn_SortHeat.Enabled = False

                ' modify the close race buttons]
                If Not Comp.TotalsOnly Then
                    ' OpenRaceNum2 returns the open race, or 0 for none. Races before it are
                    ' closed, it is opened and later ones are marked not opened yet. With 4 races
                    ' and race 2 open, race 1 is closed, race 2 is open, and races 3 and 4 are not
                    ' opened yet. With 0, no race column is changed.
                    OpenRace = OpenRaceNum2(S, H)
                    If OpenRace > 0 Then
                        For R = 1 To OpenRace - 1
                            SetRaceColumnClose(S, H, R, False)
                        Next R
                        SetRaceColumnOpen(S, H, OpenRace)
                        For R = OpenRace + 1 To Comp.OsxNumRaces(S, H)
                            SetRaceColumnNotOpenedYet(S, H, R, False)
                        Next R
                    End If
                Else
                    OpenRace = OpenRaceNum2(S, H)
                    ' In totals-only mode, 0 locks the TRRE column and hides its close button; any
                    ' other value opens the column for input.
                    If OpenRace = 0 Then
                        For L = 1 To Comp.NumLines(CurrentlyDisplayedSession, CurrentlyDisplayedHeat)
                            tbox_TRRE(L).ReadOnly = True
                            tbox_TRRE(L).TabStop = False
                            tbox_TRRE(L).BackColor = ColorInputBoxClosed
                        Next L
                        btn_CloseTotals.Visible = False
                    Else
                        For L = 1 To Comp.NumLines(CurrentlyDisplayedSession, CurrentlyDisplayedHeat)
                            tbox_TRRE(L).ReadOnly = False
                            tbox_TRRE(L).TabStop = True
                            tbox_TRRE(L).BackColor = ColorInputBoxOpen
                        Next L
                        btn_CloseTotals.Visible = True
                        btn_CloseTotals.Enabled = True
                    End If
                End If
                If Comp.TotalsOnly Then
                    ' The bottom buttons are arranged by the mode-specific routine that matches
                    ' the column layout.
                    AdjustHeatBottomButtonsTO(S, H)
                Else
                    AdjustHeatBottomButtons(S, H)
                End If


                ' Tab order runs through each race's entry boxes line by line, then that race's
                ' close button, then the PP boxes. For 2 races and 3 lines: RRE(1,·) = 1–3, close
                ' 1 = 4, RRE(2,·) = 5–7, close 2 = 8, PP = 9–11.
                TabIndex_Counter = 0

                If Comp.TotalsOnly = False Then
                    For R = 1 To Comp.OsxNumRaces(CurrentlyDisplayedSession, CurrentlyDisplayedHeat)
                        For L = 1 To Comp.NumLines(CurrentlyDisplayedSession, CurrentlyDisplayedHeat)
                            TabIndex_Counter = TabIndex_Counter + 1
                            tbox_RRE(R, L).TabIndex = TabIndex_Counter
                        Next L
                        TabIndex_Counter = TabIndex_Counter + 1
                        btn_CloseRace(R).TabIndex = TabIndex_Counter

                    Next R
                Else
                    For L = 1 To Comp.NumLines(CurrentlyDisplayedSession, CurrentlyDisplayedHeat)
                        TabIndex_Counter = TabIndex_Counter + 1
                        tbox_TRRE(L).TabIndex = TabIndex_Counter
                    Next L
                    TabIndex_Counter = TabIndex_Counter + 1
                    btn_CloseTotals.TabIndex = TabIndex_Counter

                End If
                ' PP boxes get indices even when PP is unused; their TabStop flag decides whether
                ' Tab visits them.
                For L = 1 To Comp.NumLines(CurrentlyDisplayedSession, CurrentlyDisplayedHeat)
                    TabIndex_Counter = TabIndex_Counter + 1
                    tbox_PP(L).TabIndex = TabIndex_Counter
                Next L

            ' A not-yet-opened heat is shown locked in start colours, and the PP checkbox is
            ' hidden and cleared.
            Case HeatStatus.NotOpenedYet

                chbox_UsePP.Visible = False
                chbox_UsePP.Enabled = False
                chbox_UsePP.Checked = False

                pnl_FormDataInfo.BackColor = ColorPanelStart
                lbl_HS.ForeColor = Color.DarkGray
                lbl_HS.Text = txtF05T311
                LabelX = CInt((tbox_TeamID2(1).Location.X + tbox_TeamID2(1).Width - X1) / 2) - CInt(FindLabelWidth(lbl_HS) / 2) + X1
                LabelY = lbl_HeatHeading1.Location.Y
                lbl_HS.Location = New System.Drawing.Point(LabelX, LabelY)

                ' disable possible former change-TAB controls
                ' (e.g. team 1/team 2 for an individual heat]
                For L = 1 To Comp.NumLines(S, H)
                    tbox_TeamHCN1(L).Visible = False
                    tbox_TeamHCo1(L).Visible = False
                    tbox_TeamHCN2(L).Visible = False
                    tbox_TeamHCo2(L).Visible = False
                Next L

                ' In totals-only mode the TRRE boxes use the closed input colour instead of a
                ' start colour.
                If Comp.TotalsOnly Then
                    For L = 1 To Comp.NumLines(S, H)
                        tbox_TRRE(L).BackColor = ColorInputBoxClosed
                        tbox_TRRE(L).ReadOnly = True
                        tbox_TRRE(L).TabStop = False
                    Next L
                Else
                    For R = 1 To Comp.OsxNumRaces(S, H)
                        For L = 1 To Comp.NumLines(S, H)
                            tbox_RRE(R, L).BackColor = ColorInputBoxStart
                            tbox_RRE(R, L).ReadOnly = True
                            tbox_RRE(R, L).TabStop = False
                            tbox_RRS(R, L).BackColor = ColorSumBoxStart
                        Next L
                    Next R
                End If

                ' modify the close race buttons]
                For R = 1 To PreparedOSSRaces
                    ' As in the Closed branch, every prepared close button is hidden, not only
                    ' this heat's.
                    btn_CloseRace(R).Visible = False
                    btn_CloseTotals.Visible = False
                Next R


                For L = 1 To Comp.NumLines(S, H)
                    If Comp.OssUsePP(S, H) Then
                        tbox_PP(L).ReadOnly = True
                        tbox_PP(L).TabStop = False
                        tbox_PP(L).BackColor = ColorInputBoxStart
                    End If
                    ' Totals are locked here for every session, unlike the Closed branch, which
                    ' skips the second double final for colouring.
                    tbox_Totals(L).BackColor = ColorSumBoxStart
                    tbox_Totals(L).ReadOnly = True
                    tbox_Totals(L).TabStop = False
                    If Comp.hasCF(S) Then tbox_CF(L).BackColor = ColorSumBoxStart
                    If Comp.hasGT(S) Then tbox_GT(L).BackColor = ColorSumBoxStart
                    tbox_Pos(L).BackColor = ColorSumBoxStart
                Next L

                ' sort heat button]
                btn_SortHeat.Visible = True
                ' Sorting is shown but never enabled before the heat opens.
                btn_SortHeat.Enabled = False

        End Select

        ' During automatic tests the sums can be hidden after all values are loaded.
        If tpAutoTest AndAlso HideSums Then DoHideSums()

        SendMessage(MyMdiClient.Handle, WM_SETREDRAW, -1, 0)
        ' re-enable screen update

        MyMdiClient.Refresh()
        ' Mono does not pass that repaint on to the panel with the race-name headings.
        pnl_FormDataInfo.Invalidate()

        ' An active heat moves the focus to the first free position; other statuses put the focus
        ' on the status label, so no input box holds it.
        Select Case Comp.OssHS(S, H)
            Case HeatStatus.Closed, HeatStatus.ClosedSorted
                lbl_HS.Focus()
            Case HeatStatus.Active
                PosFirstFree()
            Case HeatStatus.NotOpenedYet
                lbl_HS.Focus()
        End Select

        ' This marks a heat, rather than another view, as what the form shows.
        DisplayedUnit = "Heat"

        ' The final control coordinates are dumped after all positions are set.
        DumpOssControlsCoordinates()

        If tp_FormsTestOSS Then LogActiveSubOSS(False, System.Reflection.MethodBase.GetCurrentMethod.DeclaringType.Name, System.Reflection.MethodBase.GetCurrentMethod.Name, S, H)

    End Sub

#End Region

End Class
