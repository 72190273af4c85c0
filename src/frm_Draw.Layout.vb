Option Strict Off
Option Explicit On

Imports System.Text.RegularExpressions

Partial Public Class frm_Draw
    Inherits System.Windows.Forms.Form

    ' Last Changed <25 Jan 2012>
    ' Last Changed <9 Jan 2012>
    ' Last Changed <27 Nov 2011>
    ' Last Changed <01 July 2010>
    ' Last Changed <21 Feb 2011>
    ' Last Changed <04 Oct 2010>
    ' Last Changed <03 Oct 2010>
    ' Last Changed <13 Sep 2010>
    ' Last Changed <04 Sep 2010>
    ' Last Changed <02 Sep 2010>
    ' Last Changed <18 Aug 2010>
    ' Last Changed <06 Aug 2010>
    ' Last Changed <27 July 2010>
    ' Last Changement <10 May 2010>

    Dim LetteHeat() As Boolean

    'Key = SessionNo, Value = SessionLabel
    Dim lbl2_Session As New Dictionary(Of String, Label)
    'Key = SessionNo.HeatNo, Value = HeatLabel
    Dim lbl2_Heat As New Dictionary(Of String, Label)

    '
    ' One DrawNumber control (for each of seeding, draw1, draw2, etc) for each HeatNo in 1 to Max and LineNo in 1 to Max-per-heat within draw. 
    '

    '
    ' One DrawName control (for each of seeding, draw1, draw2, etc) for each HeatNo in 1 to Max and LineNo in 1 to Max-per-heat within draw. 
    '

    ' One move TPI button for each DrawNumber/Name control - used to move competitors
    '
    ' The sequence of actions after clicking the button is:
    '   Begin:  Gray box around the move tpi button
    '   Choose: Another tpi button is selected
    '   Done:   Swap the numbers in the Draw Number control for tpi and tpj
    '
    Dim btn2_MoveTPI As New Dictionary(Of String, Button)

    ' One move Heat button for each set of draw-numbers in a heat
    '
    ' The sequence of actions after clicking the button is:
    '   Begin:  Gray box around the button associated with the column containing HeatNum
    '   Choose: Another button is selected
    '   Done:   Move all draw Numbers in the old heat to the new heat
    '   Cancel: Return everything to original state
    '
    Dim btn2_MoveHeat As New Dictionary(Of String, Button)
    Dim NumCreatedHeats As Integer ' Number of heats for which line controls have been created
    Dim NumCreatedLines() As Integer ' Number of lines for which line controls have been created

    ' ==================================================================================================================================================
    ' General Form Functions
    ' ==================================================================================================================================================
    ' Layout On Screen 
    '
    Private Sub ConfigCtrlArea()
        Dim fontHeading As New Font("Arial", 12, FontStyle.Bold Or FontStyle.Italic)
        Dim fontSubHeading As New Font("Arial", 10, FontStyle.Bold Or FontStyle.Italic)
        Dim fontButtonText As New Font("Arial", 12, FontStyle.Bold Or FontStyle.Italic)
        Dim fontScreenFont As New Font("Arial", 14, FontStyle.Bold Or FontStyle.Italic)

        Dim hScreenSideMargin As Integer = 15
        Dim vScreenSideMargin As Integer = 15

        Dim pcN As Integer = 15 'Percentage of control area
        Dim pcM As Integer = 15 'Percentage of control area
        Dim pcP As Integer = 70 'Percentage of control area
        Dim pcT As Integer = pcN + pcM + pcP 'This must be 100

        'Heading ========================================
        Call ConfigureMainFormHeading(lbl_Heading)

        ' Checked only in auto-test runs. If the percentages miss 100 the three areas no longer
        ' fill the row.
        If tpAutoTest And (pcT <> 100) Then
            MsgBox("Internal Error: Total is not 100, TotSum = " & pcT)
        End If

        ' Takes off a side margin at each edge plus the two gaps between the three areas (2h +
        ' 2v). Example: a width of 1000 leaves 940, split as 141, 141 and 658.
        Dim HSize As Integer = (pnl_FormCtrl.ClientSize.Width - (2 * hScreenSideMargin) - (2 * vScreenSideMargin))

        ' Flooring keeps the three widths from summing past HSize.
        gbox_Noof.Width = Math.Floor(HSize * pcN / 100)
        gbox_DrawMode.Width = Math.Floor(HSize * pcM / 100)
        pnl_Buttons.Width = Math.Floor(HSize * pcP / 100)

        'Locations -------------------------------------------------------
        'Heading
        'InfoText
        'Body of Form
        '
        gbox_Noof.Location = New Point(hScreenSideMargin, lbl_Heading.Location.Y + lbl_Heading.Height + vScreenSideMargin)
        gbox_DrawMode.Location = New Point(gbox_Noof.Location.X + gbox_Noof.Width + vScreenSideMargin, gbox_Noof.Location.Y)
        ' The buttons start below the info text box, which sits at the top margin (set below).
        pnl_Buttons.Location = New Point(gbox_DrawMode.Location.X + gbox_DrawMode.Width + vScreenSideMargin, hScreenSideMargin + tbox_DrawInfo.Height + vScreenSideMargin)
        '
        tbox_DrawInfo.BackColor = spFormCtrlBackColour
        tbox_DrawInfo.Font = fontScreenFont
        ' Left-aligned with the button panel and stopping 20 pixels short of the control area's
        ' right edge.
        tbox_DrawInfo.Location = New Point(pnl_Buttons.Location.X, hScreenSideMargin)
        tbox_DrawInfo.Width = pnl_FormCtrl.ClientRectangle.Width - tbox_DrawInfo.Location.X - 20

        'Fonts ------------------------------------------------------------------

        ' Set Text Font for all Controls (Default)
        'lbl_Heading - done above
        'Data Area
        gbox_Noof.Font = fontHeading
        lbl_NumHeats.Font = fontSubHeading
        cbox_NumHeats.Font = fontSubHeading
        lbl_NumLines.Font = fontSubHeading
        cbox_NumLines.Font = fontSubHeading
        gbox_DrawMode.Font = fontHeading
        rbtn_DrawModeNormalDraw.Font = fontSubHeading
        rbtn_DrawModeSeeding.Font = fontSubHeading
        rbtn_DrawModeIMGADraw.Font = fontSubHeading

        'Buttons Area -------------------------------------------------
        'First, calc everthing

        'Sizes and Fonts
        Dim btnVGap As Integer = 15
        ' Floor wraps only the subtraction. The halving yields a Double that the Integer
        ' assignment rounds to nearest, with halves going to even. Example: a height of 100 gives
        ' 85 / 2 = 42.5, stored as 42, so two rows plus the gap fit in 99.
        Dim btnHeight As Integer = Math.Floor(pnl_Buttons.ClientRectangle.Height - btnVGap) / 2
        ' Four columns with three gaps between them. Example: a width of 658 gives (658 - 45) / 4
        ' = 153.25, floored to 153.
        Dim btnWidth As Integer = Math.Floor((pnl_Buttons.Width - (3 * btnVGap)) / 4)
        '
        ' Default Size - to change a Button change the size and font lines
        btn_DrawAllSessions.Size = New System.Drawing.Size(btnWidth, btnHeight + btnVGap + btnHeight)
        btn_AnalyseDraw.Size = New System.Drawing.Size(btnWidth, btnHeight)
        btn_AllocateNames.Size = New System.Drawing.Size(btnWidth, btnHeight)
        btn_Rearrange.Size = New System.Drawing.Size(btnWidth, btnHeight)
        btn_DeleteAll.Size = New System.Drawing.Size(btnWidth, btnHeight)
        btn_PrintDraw.Size = New System.Drawing.Size(btnWidth, btnHeight)
        btn_UploadDraw.Size = New System.Drawing.Size(btnWidth, btnHeight)
        '
        ' Default Size - to change a Button change the size and font lines
        btn_DrawAllSessions.Font = fontButtonText
        btn_AnalyseDraw.Font = fontButtonText
        btn_AllocateNames.Font = fontButtonText
        btn_Rearrange.Font = fontButtonText
        btn_DeleteAll.Font = fontButtonText
        btn_PrintDraw.Font = fontButtonText
        btn_UploadDraw.Font = fontButtonText
        '
        Call ApplyButtonStyle(btn_DrawAllSessions)
        Call ApplyButtonStyle(btn_AnalyseDraw)
        Call ApplyButtonStyle(btn_Rearrange)
        Call ApplyButtonStyle(btn_PrintDraw)
        Call ApplyButtonStyle(btn_AllocateNames)
        Call ApplyButtonStyle(btn_DeleteAll)
        Call ApplyButtonStyle(btn_UploadDraw)
        '
        ' Locations - re-arranging the buttons should be as simple as changing these lines
        '
        ' Top Row
        btn_DrawAllSessions.Location = New Point(0, 0)
        ' The buttons form a grid of 4 columns and 2 rows. Column 1 is the tall draw button.
        ' Columns 2 to 4 hold AnalyseDraw over AllocateNames, Rearrange over DeleteAll, and
        ' PrintDraw over UploadDraw. Y = 0 is the top row and btnHeight + btnVGap the bottom row.
        btn_AnalyseDraw.Location = New Point(btn_DrawAllSessions.Location.X + btn_DrawAllSessions.Width + btnVGap, 0)

        ' Middle Row
        btn_AllocateNames.Location = New Point(btn_DrawAllSessions.Location.X + btn_DrawAllSessions.Width + btnVGap, btnHeight + btnVGap)
        btn_Rearrange.Location = New Point(btn_AllocateNames.Location.X + btn_AllocateNames.Width + btnVGap, 0)

        ' Bottom Row
        btn_DeleteAll.Location = New Point(btn_AllocateNames.Location.X + btn_AllocateNames.Width + btnVGap, btnHeight + btnVGap)
        btn_PrintDraw.Location = New Point(btn_Rearrange.Location.X + btn_Rearrange.Width + btnVGap, 0)
        btn_UploadDraw.Location = New Point(btn_Rearrange.Location.X + btn_Rearrange.Width + btnVGap, btnHeight + btnVGap)
        '
        ' default - not every frame uses the rearrange button - so just hide it
        btn_Rearrange.Visible = False

    End Sub

    Private Sub ConfigCtrlArea_OLD()
        Dim ctrlR As Integer = 10 ' Right aligned controls next to their left alligned label
        Dim ctrlL As Integer = 10 ' Left aligned contrla betwee label and next control
        Dim ctrlC As Integer = 10
        Dim vHOffset As Integer = 15
        Dim vVOffset As Integer = 20
        Dim ControlWidth As Integer = 0

        Dim h1_colWidth1 As Integer
        Dim h1_colWidth2 As Integer = 40
        Dim h1_formTop As Integer
        Dim fontHeading As Font

        Dim h1_formSecondRowTop As Integer
        Const VGap2 As Integer = 20

        Call ConfigureMainFormHeading(lbl_Heading)

        ' Text item - only set FWidth to the larger of the two rows
        h1_colWidth1 = ControlTextWidth(lbl_NumHeats)
        ' The column width is the wider of the two labels so both combo boxes line up.
        If h1_colWidth1 < ControlTextWidth(lbl_NumLines) Then
            h1_colWidth1 = ControlTextWidth(lbl_NumLines)
        End If

        ' Group box wide enough for its caption and for the labels and combo boxes
        ControlWidth = vHOffset + ControlTextWidth(gbox_Noof)
        ' Wide enough for the caption, or for label, gap, combo and right padding, whichever is
        ' larger.
        If ControlWidth < ctrlR + h1_colWidth1 + ctrlL + h1_colWidth2 + ctrlC Then
            ControlWidth = ctrlR + h1_colWidth1 + ctrlL + h1_colWidth2 + ctrlC
        End If
        gbox_Noof.Width = ControlWidth
        cbox_NumHeats.Width = h1_colWidth2
        cbox_NumLines.Width = h1_colWidth2

        ' Group box wide enough for its caption and for each radio button
        ControlWidth = vHOffset + ControlTextWidth(gbox_DrawMode)
        ' Each radio button's text plus a 20-pixel allowance must fit inside the group box.
        If ControlWidth < ctrlR + vVOffset + ControlTextWidth(rbtn_DrawModeNormalDraw) Then
            ControlWidth = ctrlR + vVOffset + ControlTextWidth(rbtn_DrawModeNormalDraw)
        End If
        If ControlWidth < ctrlR + vVOffset + ControlTextWidth(rbtn_DrawModeSeeding) Then
            ControlWidth = ctrlR + vVOffset + ControlTextWidth(rbtn_DrawModeSeeding)
        End If
        If ControlWidth < ctrlR + vVOffset + ControlTextWidth(rbtn_DrawModeIMGADraw) Then
            ControlWidth = ctrlR + vVOffset + ControlTextWidth(rbtn_DrawModeIMGADraw)
        End If
        gbox_DrawMode.Width = ControlWidth

        ' Set row above left and top of section
        h1_formTop = lbl_Heading.Location.Y + lbl_Heading.Height + VGap2

        ' Top Row
        gbox_Noof.Location = New Point(gbox_Noof.Location.X, h1_formTop)
        gbox_DrawMode.Location = New Point(gbox_Noof.Location.X + gbox_Noof.Width + VGap2, h1_formTop)

        ' Set left, top positions of first control in section
        ' Set them as offsets into the section so they can be moved easily
        lbl_NumHeats.Location = New Point(ctrlR, 35)
        lbl_NumLines.Location = New Point(ctrlR, 70)
        cbox_NumHeats.Location = New Point(ctrlR + h1_colWidth1 + ctrlL, 30)
        cbox_NumLines.Location = New Point(ctrlR + h1_colWidth1 + ctrlL, 65)
        rbtn_DrawModeNormalDraw.Location = New Point(ctrlR, 30)
        rbtn_DrawModeSeeding.Location = New Point(ctrlR, 30 + 25)
        rbtn_DrawModeIMGADraw.Location = New Point(ctrlR, 30 + 25 + 25)

        Dim hGap As Integer = 20
        Call ApplyButtonStyle(btn_DrawAllSessions)
        Call ApplyButtonStyle(btn_AnalyseDraw)
        Call ApplyButtonStyle(btn_Rearrange)
        Call ApplyButtonStyle(btn_PrintDraw)
        Call ApplyButtonStyle(btn_AllocateNames)
        Call ApplyButtonStyle(btn_DeleteAll)
        Call ApplyButtonStyle(btn_UploadDraw)

        fontHeading = New Font("Microsoft Sans Serif", 14, FontStyle.Bold Or FontStyle.Italic)

        btn_DrawAllSessions.Font = fontHeading
        btn_AnalyseDraw.Font = fontHeading
        btn_Rearrange.Font = fontHeading
        btn_PrintDraw.Font = fontHeading
        btn_AllocateNames.Font = fontHeading
        btn_DeleteAll.Font = fontHeading
        btn_UploadDraw.Font = fontHeading

        ' Re-size the buttons
        Dim btnWidth As Integer = 185
        Dim btnHeight As Integer = 50

        btn_DrawAllSessions.Size = New System.Drawing.Size(btnWidth, (btnHeight + 10 + btnHeight))
        btn_AnalyseDraw.Size = New System.Drawing.Size(btnWidth, btnHeight)
        btn_DeleteAll.Size = New System.Drawing.Size(btnWidth, btnHeight)
        btn_Rearrange.Size = New System.Drawing.Size(btnWidth, btnHeight)
        btn_AllocateNames.Size = New System.Drawing.Size(btnWidth, btnHeight)
        btn_PrintDraw.Size = New System.Drawing.Size(btnWidth, btnHeight)
        btn_UploadDraw.Size = New System.Drawing.Size(btnWidth, btnHeight)

        ' The second row sits 10 below the first, the same gap built into the tall draw button's
        ' height.
        h1_formSecondRowTop = h1_formTop + btnHeight + 10

        btn_DrawAllSessions.Location = New Point(gbox_DrawMode.Location.X + gbox_DrawMode.Width + hGap, h1_formTop)
        btn_AnalyseDraw.Location = New Point(btn_DrawAllSessions.Location.X + btn_DrawAllSessions.Width + hGap, h1_formTop)
        btn_Rearrange.Location = New Point(btn_AnalyseDraw.Location.X + btn_AnalyseDraw.Width + hGap, h1_formTop)
        btn_PrintDraw.Location = New Point(btn_Rearrange.Location.X + btn_Rearrange.Width + hGap, h1_formTop)

        btn_AllocateNames.Location = New Point(btn_DrawAllSessions.Location.X + btn_DrawAllSessions.Width + hGap, h1_formSecondRowTop)
        btn_DeleteAll.Location = New Point(btn_AllocateNames.Location.X + btn_AllocateNames.Width + hGap, h1_formSecondRowTop)
        btn_UploadDraw.Location = New Point(btn_DeleteAll.Location.X + btn_DeleteAll.Width + hGap, h1_formSecondRowTop)

        ' settings applying to tbox_DrawEvent ---------------------------------------------------------------------------------
        ' Set tbox_DrawEvent font, color and size
        tbox_DrawInfo.BackColor = spFormCtrlBackColour
        tbox_DrawInfo.Font = New Font("Arial", 14, FontStyle.Bold Or FontStyle.Italic)
        ' The bottom of the info box lines up with the bottom of the heading.
        tbox_DrawInfo.Location = New Point(btn_DrawAllSessions.Location.X, lbl_Heading.Location.Y + lbl_Heading.Height - tbox_DrawInfo.Height)
        tbox_DrawInfo.Width = pnl_FormCtrl.ClientRectangle.Width - tbox_DrawInfo.Location.X - 20

    End Sub

    ' ==================================================================================================================================================
    ' Local Form Functions
    ' ==================================================================================================================================================
    '
    Private Function cKey(ByVal x1 As Integer, ByVal x2 As Integer) As String

        ' The key is "session.heat", e.g. cKey(2, 3) = "2.3". The dot keeps (1, 12) and (11, 2)
        ' apart as "1.12" and "11.2".
        cKey = x1 & "." & x2

    End Function

    Private Function cKey(ByVal x1 As Integer, ByVal x2 As Integer, ByVal x3 As Integer) As String

        ' The key is "session.heat.line", e.g. cKey(1, 4, 7) = "1.4.7".
        cKey = x1 & "." & x2 & "." & x3

    End Function
    ' ==================================================================================================================================================
    ' Form Reload - clear all entries, reset defaults and load past entries
    ' ==================================================================================================================================================
    '
    Private Function FormReadOnlyOLD() As Boolean

    End Function

    Private Sub DisableThisForm()


    End Sub
    ' ==================================================================================================================================================
    ' Form Data Formatting
    ' ==================================================================================================================================================

    Private Sub Define_ComboBoxes()
        Dim i1 As Integer
        Dim j As Integer

        ' Dim ComboBox cbx_NoOf
        cbox_NumLines.Items.Clear()
        For i1 = 1 To GlobVar.MaxNumLines
            cbox_NumLines.Items.Add(i1.ToString)
        Next i1
        ' The same 1 to 100 range applies here, so GlobVar.MaxNumLines must stay within it.
        cbox_NumLines.MaxDropDownItems = GlobVar.MaxNumLines

        ' Dim ComboBox cbx_DrawBy
        cbox_NumHeats.Items.Clear()

        ' Offers at most one heat per 2 competitors under 10, per 3 under 60, and per 4 from 60
        ' up. Examples: 7 gives 4, 25 gives 9 and 100 gives 25. ComboBox.MaxDropDownItems accepts
        ' only 1 to 100, so this needs between 1 and 400 competitors.
        If TotNumTPIs() < 10 Then
            cbox_NumHeats.MaxDropDownItems = Math.Ceiling(TotNumTPIs() / 2)
        ElseIf TotNumTPIs() < 60 Then
            cbox_NumHeats.MaxDropDownItems = Math.Ceiling(TotNumTPIs() / 3)
        Else
            cbox_NumHeats.MaxDropDownItems = Math.Ceiling(TotNumTPIs() / 4)
        End If

        ' The list runs from 1 up to that same limit, so the drop-down shows every choice without
        ' scrolling.
        For j = 1 To cbox_NumHeats.MaxDropDownItems
            cbox_NumHeats.Items.Add(j.ToString)
        Next


    End Sub

    '
    Public Sub InitializeNumLines()
        ' Sized by session 1's heat count and indexed from 1, so slot 0 stays unused. NumHeats(1)
        ' must be at least 1 because index 1 is always written.
        Dim temp_HeatLine(NumHeats(1)) As Integer
        Dim ln As Integer = 1
        Dim ht As Integer = 1
        Dim i As Integer
        Dim n As Integer
        Dim j As Integer

        ' Competitors are dealt round-robin: one to each heat in turn, then on to the next line.
        ' After the loop each slot holds the last line number used in that heat, which is that
        ' heat's line count. Example: 10 competitors over 4 heats gives heats 1 to 4 holding 3, 3,
        ' 2 and 2. Counts never differ by more than one, and the earlier heats take the extra.
        For i = 1 To TotNumTPIs()
            temp_HeatLine(ht) = ln

            If ht < NumHeats(1) Then
                ht += 1
            Else
                ln += 1
                ht = 1
            End If
        Next

        For j = 1 To NumSessions
            For n = 1 To NumHeats(1)
                ' Every session gets session 1's lane spread, whatever its own heat count.
                NumLines(j, n) = temp_HeatLine(n)
            Next
        Next

        ' ReDim discards earlier flags, so every entry starts False for this spread.
        ReDim LetteHeat(NumHeats(1))

        ' Counts only fall from heat 1 to the last heat, so equal ends mean every heat is equal.
        ' EasyHeats then stays False and every LetteHeat entry keeps the False set by the ReDim
        ' above.
        If temp_HeatLine(1) = temp_HeatLine(NumHeats(1)) Then
            EasyHeats = False
            Exit Sub
        End If

        EasyHeats = True
        ' Flags the heats holding one line fewer than heat 1. With 3, 3, 2, 2 heats 3 and 4 are
        ' True. Heat 1 is never flagged.
        For n = 2 To NumHeats(1)

            If temp_HeatLine(n) < temp_HeatLine(1) Then
                LetteHeat(n) = True
            Else
                LetteHeat(n) = False
            End If
        Next n

    End Sub
    ' ====================================================================================================================
    ' Creating labels and controls.
    '
    Private Sub CreateLables()
        Dim fontID As Integer = 25
        Dim s As Integer
        Dim c As Integer
        For s = 1 To NumSessions
            ' Under Option Strict Off the Integer index converts to its string form, so the keys
            ' are "1", "2" and so on.
            lbl2_Session(s) = New Windows.Forms.Label

            lbl2_Session(s).AutoSize = True
            lbl2_Session(s).Font = New System.Drawing.Font(spScreenFontName, fontID, System.Drawing.FontStyle.Bold Or FontStyle.Italic)
            lbl2_Session(s).Text = "Session " & s.ToString

            pnl_FormData.Controls.Add(lbl2_Session(s))
            lbl2_Session(s).Visible = False
        Next s


        ' Create more than required so they are availbe if the NumTpis increases
        NumCreatedHeats = 0
        For c = 1 To NumHeats(1)
            Call CreateOneMoreHeat()
        Next

    End Sub
    Private Sub CreateOneMoreLine(ByVal cH As Integer)
        Dim xBox1Width As Integer = 200
        Dim xBox2Width As Integer = 21
        Dim xBoxMovTPIWidth As Integer = 20
        Dim xBoxHeight As Integer = 20
        Dim xBoxMovTPIHeight As Integer = 30
        '
        Dim s As Integer
        Dim cL As Integer

        ' Increment Max Number of lines for this heat
        cL = NumCreatedLines(cH) + 1

        ' Create more than required so they are available if the NumTpis increases
        For s = 1 To NumSessions

            ' The Draw Numbers ----------------------------------------------------------------------------
            tbox2_DrawNumber(cKey(s, cH, cL)) = New TextBox
            ' The Name matches the dictionary key. The name box and move button of the same slot
            ' get the same Name.
            tbox2_DrawNumber(cKey(s, cH, cL)).Name = s & "." & cH & "." & cL
            tbox2_DrawNumber(cKey(s, cH, cL)).Size = New System.Drawing.Size(xBox2Width, xBoxMovTPIHeight)
            tbox2_DrawNumber(cKey(s, cH, cL)).Text = ""  ' Default is empty
            '  Text Alignment set to Right which is which rather than what it implies
            tbox2_DrawNumber(cKey(s, cH, cL)).TextAlign = HorizontalAlignment.Right
            ' Rebuilt from its own family and size so that only the style changes, to bold.
            tbox2_DrawNumber(cKey(s, cH, cL)).Font = New System.Drawing.Font(tbox2_DrawNumber(cKey(s, cH, cL)).Font.FontFamily, tbox2_DrawNumber(cKey(s, cH, cL)).Font.Size, System.Drawing.FontStyle.Bold)

            tbox2_DrawNumber(cKey(s, cH, cL)).Visible = True

            AddHandler tbox2_DrawNumber(cKey(s, cH, cL)).KeyPress, AddressOf CommonHandler_tbox_DrawNumber_KeyPress
            AddHandler tbox2_DrawNumber(cKey(s, cH, cL)).Leave, AddressOf CommonHandler_tbox_DrawNumber_Leave

            pnl_FormData.Controls.Add(tbox2_DrawNumber(cKey(s, cH, cL)))

            ' Added visible and then hidden, so every new control starts hidden until it is placed
            ' and shown.
            tbox2_DrawNumber(cKey(s, cH, cL)).Visible = False   ' hide visible things on form refresh

            ' The Draw Names ----------------------------------------------------------------------------
            tbox2_DrawName(cKey(s, cH, cL)) = New TextBox
            tbox2_DrawName(cKey(s, cH, cL)).Name = s & "." & cH & "." & cL
            tbox2_DrawName(cKey(s, cH, cL)).Size = New System.Drawing.Size(xBox1Width, xBoxMovTPIHeight)
            tbox2_DrawName(cKey(s, cH, cL)).Text = ""  ' Default is empty
            tbox2_DrawName(cKey(s, cH, cL)).Visible = True

            ' Handlers for these Draw Numbers and Names
            ' Must create handler in one step
            AddHandler tbox2_DrawName(cKey(s, cH, cL)).MouseDown, AddressOf CommonHandler_tbox_DrawName_MouseDown
            AddHandler tbox2_DrawName(cKey(s, cH, cL)).KeyPress, AddressOf CommonHandler_tbox_DrawName_KeyPress
            AddHandler tbox2_DrawName(cKey(s, cH, cL)).Leave, AddressOf CommonHandler_tbox_DrawName_Leave


            pnl_FormData.Controls.Add(tbox2_DrawName(cKey(s, cH, cL)))

            tbox2_DrawName(cKey(s, cH, cL)).Visible = False   ' hide visible things on form refresh


            '  Move TPI buttons ----------------------------------------------------------------------------
            btn2_MoveTPI(cKey(s, cH, cL)) = New Button
            btn2_MoveTPI(cKey(s, cH, cL)).Name = s & "." & cH & "." & cL
            btn2_MoveTPI(cKey(s, cH, cL)).Text = "M"
            ' Unlike the keys, the auto-test caption joins session, heat and line with no
            ' separator, e.g. "Move123".
            If tpAutoTest Then
                btn2_MoveTPI(cKey(s, cH, cL)).Text = "Move" & s & cH & cL
            End If
            btn2_MoveTPI(cKey(s, cH, cL)).Size = New System.Drawing.Size(xBoxMovTPIWidth, xBoxHeight)
            btn2_MoveTPI(cKey(s, cH, cL)).BackColor = Color.LightGray
            ' Kept out of the Tab order so that tabbing moves between the text boxes only.
            btn2_MoveTPI(cKey(s, cH, cL)).TabStop = False
            btn2_MoveTPI(cKey(s, cH, cL)).Visible = True


            AddHandler btn2_MoveTPI(cKey(s, cH, cL)).Click, AddressOf CommonHandler_btn_MoveLine_Click

            pnl_FormData.Controls.Add(btn2_MoveTPI(cKey(s, cH, cL)))
            btn2_MoveTPI(cKey(s, cH, cL)).Visible = False   ' hide visible things on form refresh


        Next s

        ' Stored after all sessions, so the count covers every session's controls for this heat.
        NumCreatedLines(cH) = cL

        Call DumpControlCoordinates()

    End Sub
    '
    Private Sub CreateOneMoreHeat()
        Dim fontID As Integer = 20
        Dim cH As Integer
        Dim s As Integer

        ' Increment Max Number for Creating iteration
        cH = NumCreatedHeats + 1

        ' Create more than required so they are available if the NumTpis increases
        '

        For s = 1 To NumSessions

            '  Heat Label ----------------------------------------------------------------------------
            lbl2_Heat(cKey(s, cH)) = New Windows.Forms.Label

            lbl2_Heat(cKey(s, cH)).AutoSize = True
            lbl2_Heat(cKey(s, cH)).Font = New System.Drawing.Font(spScreenFontName, fontID, System.Drawing.FontStyle.Bold Or FontStyle.Italic)
            lbl2_Heat(cKey(s, cH)).Text = txtComT112 & " " & cH

            pnl_FormData.Controls.Add(lbl2_Heat(cKey(s, cH)))

            lbl2_Heat(cKey(s, cH)).Visible = False   ' hide visible things on form refresh


            '  Move Heat buttons ----------------------------------------------------------------------------
            btn2_MoveHeat(cKey(s, cH)) = New Button
            btn2_MoveHeat(cKey(s, cH)).Name = s & "." & cH
            ' Unescape turns each \n into a line break, so the caption reads downward one letter
            ' per line.
            btn2_MoveHeat(cKey(s, cH)).Text = Regex.Unescape("M\no\nv\ne")
            If tpAutoTest Then
                btn2_MoveHeat(cKey(s, cH)).Text = "MoveHeat" & s & cH
            End If
            btn2_MoveHeat(cKey(s, cH)).BackColor = Color.LightGray
            btn2_MoveHeat(cKey(s, cH)).TabStop = False

            AddHandler btn2_MoveHeat(cKey(s, cH)).Click, AddressOf CommonHandler_btn_MoveHeat_Click

            pnl_FormData.Controls.Add(btn2_MoveHeat(cKey(s, cH)))

            btn2_MoveHeat(cKey(s, cH)).Visible = False   ' hide visible things on form refresh


        Next s

        ' Grows the per-heat line counts to cover the new heat while keeping earlier heats'
        ' counts. CreateOneMoreLine for this heat indexes this array, so it must come after this
        ' call.
        ReDim Preserve NumCreatedLines(cH)
        '
        ' Set Count - next one from this moment will become the most recently defined Line
        NumCreatedLines(cH) = 0

        ' Updated last, after every session has its label and button for this heat.
        NumCreatedHeats = cH


    End Sub
    ' ====================================================================================================================

End Class
