' Builds and refreshes the heat panel of the form, with one bordered row of controls for each line
' of the shown heat. CCR creates a single row at the shared vertical cursor YYY and then moves the
' cursor down, so rows have to be built in increasing order. ReDisplayHeatPanel fills, tags, hides
' and sizes those rows for a given session and heat, and re-enables the toolbar, session and heat
' buttons that DisableAllControls turns off. Adding a new entrant extends heat 1 of every session
' and its result arrays, builds one more row if needed, and then redisplays session 1 heat 1.
Imports System.Drawing
Imports System.Drawing.Printing
Imports System.Windows.Forms
Imports System.IO
Imports ElteLix.ChOss
Partial Public Class frm_ChOss1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Builds control row RowIndex inside pnl_Heat. The row's left edge resets to MarginXXX, and
    ''' its top is wherever earlier calls left YYY. Inside the row, XXXX moves left to right, each
    ''' step adding the previous control's width plus SpaceBetweenControlsXXXX. The control arrays
    ''' must already have a slot for RowIndex.
    ''' </summary>
    Private Sub CCR(ByVal RowIndex As Integer)
        XXX = MarginXXX
        pnl_TPIName(RowIndex) = New Panel
        pnl_TPIName(RowIndex).Location = New System.Drawing.Point(XXX, YYY)
        pnl_TPIName(RowIndex).BackColor = PanelBackColor
        pnl_TPIName(RowIndex).BorderStyle = BorderStyle.Fixed3D
        pnl_Heat.Controls.Add(pnl_TPIName(RowIndex))

        XXXX = MarginXXXX
        YYYY = MarginYYYY
        lbl_LineNum(RowIndex) = New Label
        lbl_LineNum(RowIndex).Location = New System.Drawing.Point(XXXX, YYYY)
        lbl_LineNum(RowIndex).Font = New Font(M12.spScreenFontName, FontSizeLineNum, FontStyle.Bold Or FontStyle.Italic)
        lbl_LineNum(RowIndex).AutoSize = True
        lbl_LineNum(RowIndex).Text = "Line " & RowIndex
        pnl_TPIName(RowIndex).Controls.Add(lbl_LineNum(RowIndex))

        ' For example, if MarginXXXX were 5, LengthLabelLineNum 50 and the spacing 5, the delete
        ' button would start at x = 60 and the move-to-heat button at 60 + DeleteButtonWidth + 5.
        XXXX = XXXX + LengthLabelLineNum + SpaceBetweenControlsXXXX
        btn_DelTPI(RowIndex) = New Button
        btn_DelTPI(RowIndex).Location = New System.Drawing.Point(XXXX, YYYY)
        btn_DelTPI(RowIndex).Font = New Font("Arial", FontSizeButtonText)
        btn_DelTPI(RowIndex).Width = DeleteButtonWidth
        btn_DelTPI(RowIndex).Text = ButtonTextDelete
        AddHandler btn_DelTPI(RowIndex).Click, AddressOf Handler_btn_DelTPI_Click
        pnl_TPIName(RowIndex).Controls.Add(btn_DelTPI(RowIndex))

        XXXX = XXXX + DeleteButtonWidth + SpaceBetweenControlsXXXX
        btn_MoveTPItoHeat(RowIndex) = New Button
        btn_MoveTPItoHeat(RowIndex).Location = New System.Drawing.Point(XXXX, YYYY)
        btn_MoveTPItoHeat(RowIndex).Font = New Font("Arial", FontSizeButtonText)
        btn_MoveTPItoHeat(RowIndex).Width = MoveToHeatButtonWidth
        btn_MoveTPItoHeat(RowIndex).Text = ButtonTextMoveToHeat
        AddHandler btn_MoveTPItoHeat(RowIndex).Click, AddressOf Handler_btn_MoveTPI_Click
        pnl_TPIName(RowIndex).Controls.Add(btn_MoveTPItoHeat(RowIndex))

        XXXX = XXXX + MoveToHeatButtonWidth + SpaceBetweenControlsXXXX
        btn_MoveTPItoLine(RowIndex) = New Button
        btn_MoveTPItoLine(RowIndex).Location = New System.Drawing.Point(XXXX, YYYY)
        btn_MoveTPItoLine(RowIndex).Font = New Font("Arial", FontSizeButtonText)
        btn_MoveTPItoLine(RowIndex).Width = MoveToLineButtonWidth
        btn_MoveTPItoLine(RowIndex).Text = ButtonTextMoveToLine
        AddHandler btn_MoveTPItoLine(RowIndex).Click, AddressOf Handler_btn_MoveTPItoLine_Click
        pnl_TPIName(RowIndex).Controls.Add(btn_MoveTPItoLine(RowIndex))

        XXXX = XXXX + MoveToLineButtonWidth + SpaceBetweenControlsXXXX
        lbl_TPIName(RowIndex) = New Label
        lbl_TPIName(RowIndex).Location = New System.Drawing.Point(XXXX, YYYY)
        lbl_TPIName(RowIndex).Font = New Font(M12.spScreenFontName, FontSizeTPIName, FontStyle.Bold Or FontStyle.Italic)
        lbl_TPIName(RowIndex).AutoSize = True
        ' The name label's text is left empty here. ReDisplayHeatPanel fills it from UnitName for
        ' the shown heat.
        lbl_TPIName(RowIndex).Visible = True
        pnl_TPIName(RowIndex).Controls.Add(lbl_TPIName(RowIndex))

        ' XXXX returns to the delete button's x, so the cancel-move-to-heat set sits in the same
        ' strip as the delete and move buttons. It is hidden here and again on every redisplay.
        XXXX = MarginXXXX + LengthLabelLineNum + SpaceBetweenControlsXXXX
        btn_CancelMoveTPItoHeat(RowIndex) = New Button
        btn_CancelMoveTPItoHeat(RowIndex).Location = New System.Drawing.Point(XXXX, YYYY)
        btn_CancelMoveTPItoHeat(RowIndex).Font = New Font("Arial", FontSizeButtonText)
        btn_CancelMoveTPItoHeat(RowIndex).Width = CancelMoveToHeatButtonWidth
        btn_CancelMoveTPItoHeat(RowIndex).Text = ButtonTextCancelMoveToHeat
        btn_CancelMoveTPItoHeat(RowIndex).Visible = False
        AddHandler btn_CancelMoveTPItoHeat(RowIndex).Click, AddressOf Handler_btn_CancelMoveTPI_Click
        pnl_TPIName(RowIndex).Controls.Add(btn_CancelMoveTPItoHeat(RowIndex))

        XXXX = XXXX + CancelMoveToHeatButtonWidth + SpaceBetweenControlsXXXX
        lbl_MoveToHeatLeadText(RowIndex) = New Label
        lbl_MoveToHeatLeadText(RowIndex).Location = New System.Drawing.Point(XXXX, YYYY)
        lbl_MoveToHeatLeadText(RowIndex).Font = New Font("Arial", FontSizeMoveLeadText, FontStyle.Bold Or FontStyle.Italic)
        lbl_MoveToHeatLeadText(RowIndex).Visible = False
        lbl_MoveToHeatLeadText(RowIndex).AutoSize = True
        pnl_TPIName(RowIndex).Controls.Add(lbl_MoveToHeatLeadText(RowIndex))

        ' The list is placed a fixed 100 pixels past the lead-in label's left edge, not after the
        ' label's width. The label is AutoSize and has no text yet.
        XXXX = XXXX + 100
        cbox_NewHeatNum(RowIndex) = New ComboBox
        cbox_NewHeatNum(RowIndex).Text = ""
        cbox_NewHeatNum(RowIndex).Location = New System.Drawing.Point(XXXX, YYYY)
        cbox_NewHeatNum(RowIndex).Font = New Font("Arial", 8)
        cbox_NewHeatNum(RowIndex).Size = New System.Drawing.Size(ComboBoxHeatNumWidth, cbox_NewHeatNum(RowIndex).Height)
        cbox_NewHeatNum(RowIndex).Visible = False
        ' DropDownList lets the user pick only listed items. The selection reaches
        ' Handler_cbox_NewHeatNum_SelectedIndexChanged.
        cbox_NewHeatNum(RowIndex).DropDownStyle = ComboBoxStyle.DropDownList
        AddHandler cbox_NewHeatNum(RowIndex).SelectedIndexChanged, AddressOf Handler_cbox_NewHeatNum_SelectedIndexChanged
        pnl_TPIName(RowIndex).Controls.Add(cbox_NewHeatNum(RowIndex))

        ' The cancel-move-to-line set also starts at the delete button's x, so it overlaps the
        ' heat-move set. Both sets start hidden.
        XXXX = MarginXXXX + LengthLabelLineNum + SpaceBetweenControlsXXXX
        btn_CancelMoveTPItoLine(RowIndex) = New Button
        btn_CancelMoveTPItoLine(RowIndex).Location = New System.Drawing.Point(XXXX, YYYY)
        btn_CancelMoveTPItoLine(RowIndex).Font = New Font("Arial", FontSizeButtonText)
        btn_CancelMoveTPItoLine(RowIndex).Width = CancelMoveToLineButtonWidth
        btn_CancelMoveTPItoLine(RowIndex).Text = ButtonTextCancelMoveToLine
        btn_CancelMoveTPItoLine(RowIndex).Visible = False
        AddHandler btn_CancelMoveTPItoLine(RowIndex).Click, AddressOf Handler_btn_CancelMoveTPItoLine_Click
        pnl_TPIName(RowIndex).Controls.Add(btn_CancelMoveTPItoLine(RowIndex))

        XXXX = XXXX + CancelMoveToLineButtonWidth + SpaceBetweenControlsXXXX
        lbl_MoveToLineLeadText(RowIndex) = New Label
        lbl_MoveToLineLeadText(RowIndex).Location = New System.Drawing.Point(XXXX, YYYY)
        lbl_MoveToLineLeadText(RowIndex).Font = New Font("Arial", FontSizeMoveLeadText, FontStyle.Bold Or FontStyle.Italic)
        lbl_MoveToLineLeadText(RowIndex).Visible = False
        lbl_MoveToLineLeadText(RowIndex).AutoSize = True
        pnl_TPIName(RowIndex).Controls.Add(lbl_MoveToLineLeadText(RowIndex))

        XXXX = XXXX + 100
        cbox_NewLineNum(RowIndex) = New ComboBox
        cbox_NewLineNum(RowIndex).Text = ""
        cbox_NewLineNum(RowIndex).Location = New System.Drawing.Point(XXXX, YYYY)
        cbox_NewLineNum(RowIndex).Font = New Font("Arial", 8)
        cbox_NewLineNum(RowIndex).Size = New System.Drawing.Size(ComboBoxLineNumWidth, cbox_NewLineNum(RowIndex).Height)
        cbox_NewLineNum(RowIndex).Visible = False
        cbox_NewLineNum(RowIndex).DropDownStyle = ComboBoxStyle.DropDownList
        AddHandler cbox_NewLineNum(RowIndex).SelectedIndexChanged, AddressOf Handler_cbox_NewLineNum_SelectedIndexChanged
        pnl_TPIName(RowIndex).Controls.Add(cbox_NewLineNum(RowIndex))

        ' Every control in the row uses YYYY = MarginYYYY, so the row is the delete button's
        ' height plus that margin above and below.
        pnl_TPIName(RowIndex).Height = MarginYYYY + btn_DelTPI(RowIndex).Height + MarginYYYY

        ' Advances the shared cursor so the next CCR call places its row below this one, separated
        ' by SpaceBetweenTpiPanels.
        YYY = YYY + pnl_TPIName(RowIndex).Height + SpaceBetweenTpiPanels
    End Sub
    ''' <summary>
    ''' Refreshes the heat view for session cS and heat cH. It sets the headings and enables every
    ''' toolbar, session and heat button. It fills and tags rows 1 to NumLines(cS, cH) and hides
    ''' rows from there up to MaxUsedControlRows. It then sizes pnl_Heat and lets GreyOutControls
    ''' narrow what stays usable. Rows must already exist for every index up to MaxUsedControlRows.
    ''' </summary>
    Private Sub ReDisplayHeatPanel(ByVal cS As Integer, ByVal cH As Integer)
        InitDisabledFunctionsGroups()
        lbl_Session.Text = SessionDesc(cS, False, False)
        lbl_Heat.Text = HeatDesc(cS, cH, NumHeats(cS), True, False, False, False)
        ' For a first double final, the session heading is replaced by the fixed text "1st. /
        ' 2nd.". The heat heading is computed again with the same arguments.
        If isFirstDblFinal(cS) Then
            lbl_Session.Text = "1st. / 2nd."
            lbl_Heat.Text = HeatDesc(cS, cH, NumHeats(cS), True, False, False, False)
        End If
        ' In auto-test mode, both headings get an "x" prefix.
        If tpAutoTest Then
            lbl_Session.Text = "x" & lbl_Session.Text
        End If
        If tpAutoTest Then
            lbl_Heat.Text = "x" & lbl_Heat.Text
        End If
        ' Undoes everything DisableAllControls switched off. GreyOutControls at the end decides
        ' what actually stays enabled.
        btn_Save.Enabled = True
        btn_Close.Enabled = True
        btn_RenameTPI.Enabled = True
        btn_AddNewTPI.Enabled = True
        btn_AddExistingTPI.Enabled = True
        btn_AddHeat.Enabled = True
        btn_DelHeat.Enabled = True
        btn_AddLine.Enabled = True
        btn_DelLine.Enabled = True

        'Enable buttons
        Dim i As Integer
        Dim j As Integer
        For i = 1 To NumSessionsToDisplay
            btn_Session(i).Enabled = True
            ' Each session has its own heat count, so btn_Heat(i, j) must exist for j up to
            ' NumHeats(i) of every displayed session.
            For j = 1 To NumHeats(i)
                btn_Heat(i, j).Enabled = True
            Next
        Next

        'Display TPIs
        For i = 1 To NumLines(cS, cH)
            pnl_TPIName(i).Visible = True
            btn_DelTPI(i).Visible = True
            btn_DelTPI(i).Enabled = True
            btn_DelTPI(i).Name = cS & "." & cH & "." & i
            btn_MoveTPItoHeat(i).Visible = True
            btn_MoveTPItoHeat(i).Enabled = True
            btn_MoveTPItoHeat(i).Name = cS & "." & cH & "." & i
            btn_MoveTPItoLine(i).Visible = True
            btn_MoveTPItoLine(i).Enabled = True
            btn_MoveTPItoLine(i).Name = cS & "." & cH & "." & i
            btn_CancelMoveTPItoHeat(i).Name = cS & "." & cH & "." & i
            ' Any half-finished move shown in the row is reset: cancel buttons, new-number lists
            ' and lead-in labels are all hidden.
            btn_CancelMoveTPItoHeat(i).Visible = False
            btn_CancelMoveTPItoLine(i).Name = cS & "." & cH & "." & i
            btn_CancelMoveTPItoLine(i).Visible = False
            cbox_NewHeatNum(i).Name = cS & "." & cH & "." & i
            cbox_NewHeatNum(i).Visible = False
            cbox_NewLineNum(i).Name = cS & "." & cH & "." & i
            cbox_NewLineNum(i).Visible = False
            lbl_TPIName(i).Visible = True
            lbl_TPIName(i).Enabled = True
            lbl_TPIName(i).Text = UnitName(cS, cH, i)
            lbl_MoveToHeatLeadText(i).Visible = False
            lbl_MoveToLineLeadText(i).Visible = False
        Next

        'Hide unused TPIs
        For i = NumLines(cS, cH) + 1 To MaxUsedControlRows
            pnl_TPIName(i).Visible = False
        Next

        ' With no lines, the panel is one margin tall. Otherwise it ends one margin below the last
        ' shown row; for example, a last row at y = 200 and 30 high, with MarginYYY 10, gives a
        ' height of 240.
        If NumLines(cS, cH) = 0 Then
            pnl_Heat.Height = 1 * MarginYYY
        Else
            pnl_Heat.Height = pnl_TPIName(NumLines(cS, cH)).Location.Y + pnl_TPIName(NumLines(cS, cH)).Height + MarginYYY
        End If
        For i = 1 To NumLines(cS, cH)
            ' Runs after pnl_Heat is sized, so each shown row fills the panel's client width less
            ' MarginXXX on both sides.
            pnl_TPIName(i).Width = pnl_Heat.ClientRectangle.Width - MarginXXX - MarginXXX
        Next
        GreyOutControls(cS, cH)

        ' Math.Abs supplies a positive offset to the setter, since WinForms reports
        ' AutoScrollPosition with negative coordinates.
        Me.AutoScrollPosition = New Point(0, Math.Abs(VScrollPos))

        'Diagnostic output
        If tpAutoTest Then
            Dim formPosY As Integer
            ' formPosY is a fixed offset added to the form's Y position when computing the button
            ' positions below.
            formPosY = 22
            Dim panelPosX As Integer
            Dim panelPosY As Integer
            panelPosX = Me.Location.X + pnl_Heat.Location.X
            panelPosY = Me.Location.Y + formPosY + pnl_Heat.Location.Y
            ' Writes one text line for every built row, including hidden ones. Each line gives the
            ' screen x, y, width and height of the delete, move-to-heat and move-to-line buttons
            ' in five-character columns. Each field is padded with spaces, and Strings.Left cuts
            ' the text back to the next column start; for example, "123" becomes "123  ".
            Dim MsgLine(MaxUsedControlRows - 1) As String
            For j = 1 To MaxUsedControlRows
                MsgLine(j - 1) = panelPosX + pnl_TPIName(j).Location.X + btn_DelTPI(j).Location.X & "     "
                MsgLine(j - 1) = Strings.Left(MsgLine(j - 1), 5) & panelPosY + pnl_TPIName(j).Location.Y + btn_DelTPI(j).Location.Y & "     "
                MsgLine(j - 1) = Strings.Left(MsgLine(j - 1), 10) & btn_DelTPI(j).Width & "     "
                MsgLine(j - 1) = Strings.Left(MsgLine(j - 1), 15) & btn_DelTPI(j).Height & "     "
                MsgLine(j - 1) = Strings.Left(MsgLine(j - 1), 20) & panelPosX + pnl_TPIName(j).Location.X + btn_MoveTPItoHeat(j).Location.X & "     "
                MsgLine(j - 1) = Strings.Left(MsgLine(j - 1), 25) & panelPosY + pnl_TPIName(j).Location.Y + btn_MoveTPItoHeat(j).Location.Y & "     "
                MsgLine(j - 1) = Strings.Left(MsgLine(j - 1), 30) & btn_MoveTPItoHeat(j).Width & "     "
                MsgLine(j - 1) = Strings.Left(MsgLine(j - 1), 35) & btn_MoveTPItoHeat(j).Height & "     "
                MsgLine(j - 1) = Strings.Left(MsgLine(j - 1), 40) & panelPosX + pnl_TPIName(j).Location.X + btn_MoveTPItoLine(j).Location.X & "     "
                MsgLine(j - 1) = Strings.Left(MsgLine(j - 1), 45) & panelPosY + pnl_TPIName(j).Location.Y + btn_MoveTPItoLine(j).Location.Y & "     "
                MsgLine(j - 1) = Strings.Left(MsgLine(j - 1), 50) & btn_MoveTPItoLine(j).Width & "     "
                MsgLine(j - 1) = Strings.Left(MsgLine(j - 1), 55) & btn_MoveTPItoLine(j).Height
            Next
            ' WriteAllLines replaces any existing file content with these lines.
            System.IO.File.WriteAllLines("D:\AutoTestTemp\AutoHotKeyInput1.txt", MsgLine)
        End If
    End Sub
    ''' <summary>
    ''' Turns off the toolbar, session and heat buttons, plus the delete and move buttons and name
    ''' labels of rows 1 to NumLines(cS, cH). Cancel buttons and new-number lists are left as they
    ''' are. ReDisplayHeatPanel switches everything back on.
    ''' </summary>
    Private Sub DisableAllControls(ByVal cS As Integer, ByVal cH As Integer)
        btn_Save.Enabled = False
        btn_Close.Enabled = False
        btn_RenameTPI.Enabled = False
        btn_AddNewTPI.Enabled = False
        btn_AddExistingTPI.Enabled = False
        btn_AddHeat.Enabled = False
        btn_DelHeat.Enabled = False
        btn_AddLine.Enabled = False
        btn_DelLine.Enabled = False
        Dim i As Integer
        Dim j As Integer
        For i = 1 To NumSessionsToDisplay
            btn_Session(i).Enabled = False
            For j = 1 To NumHeats(i)
                btn_Heat(i, j).Enabled = False
            Next
        Next
        For i = 1 To NumLines(cS, cH)
            btn_DelTPI(i).Enabled = False
            btn_MoveTPItoHeat(i).Enabled = False
            btn_MoveTPItoLine(i).Enabled = False
            lbl_TPIName(i).Enabled = False
        Next
    End Sub
    ''' <summary>
    ''' Adds a user-named entrant as a new last line in heat 1 of every session. The user is asked
    ''' for confirmation first unless they have turned that message off. Heat 1 is then shown as the
    ''' active heat.
    ''' </summary>
    Private Sub btn_AddNewTPI_Click(ByVal Sender As Object, ByVal e As System.EventArgs) Handles btn_AddNewTPI.Click
        ' If the add-new group is disabled for the active session and heat, a message is shown and
        ' nothing changes.
        If Not ControlEnabled(GroupID("AddNewTPI"), ActiveSession, ActiveHeat) Then
            Dim msg As New frm_ChOssMsg(1, newSpecificText, 1)
            msg.ShowDialog()
            msg.Dispose()
            Exit Sub
        End If

        Dim nu As String
        Dim s As Integer
        nu = InputBox("Write the name of the new " & ButtonWord & " in the box and press OK", "Adding a new " & ButtonWord & "...")
        ' An empty name, which is also what InputBox returns on Cancel, ends the handler without
        ' changes.
        If nu <> "" Then
            UserResponce = DialogResult.Yes
            ' The confirmation appears unless spDisSaveMsg2 is already set.
            ' tmpDisFutureSaveMsgs(0) is cleared before the dialog and read after it, so ticking
            ' the box in the dialog suppresses the message for later adds. Any answer other than
            ' Yes abandons the add.
            If Not spDisSaveMsg2 Then
                ReDim MsgLine(5)
                MsgLine(0) = "Confirmation - Adding a new " & ButtonWord
                MsgLine(1) = "You have chosen to add the " & ButtonWord & " named '" & nu & "' to the competition." & vbCrLf & vbCrLf
                MsgLine(2) = "The new " & ButtonWord & " will be added as the last line in the first Heat in all the Sessions." & vbCrLf
                MsgLine(3) = "If this is a competition using seeding then an extra empty line will instead be added to the remaining sessions." & vbCrLf & vbCrLf
                MsgLine(4) = "The number of lines in the final (and semi-finals if used) will not be altered." & vbCrLf & vbCrLf
                MsgLine(5) = "After the " & ButtonWord & " has been added you should review all the sessions and consider moving the new " & ButtonWord & " to another heat and adjust the number of lines in the finals and semi-finals if used." & vbCrLf & vbCrLf

                tmpDisFutureSaveMsgs(0) = False

                Dim msg As New frm_ChOssConf2(MsgLine, tmpDisFutureSaveMsgs)
                UserResponce = msg.ShowDialog()
                msg.Dispose()

                If tmpDisFutureSaveMsgs(0) Then
                    spDisSaveMsg2 = True
                End If
            Else
                UserResponce = DialogResult.Yes
            End If

            If UserResponce = DialogResult.Yes Then
                Dim NewUnitID As String
                Dim p As Integer

                ' The new ID is registered and named before any line counts change.
                NewUnitID = NextFreeUnitID()
                AddNewUniqueUnitID(NewUnitID)
                UnitName(NewUnitID) = nu
                If Comp.DrawMode = "IMGADraw" Then
                    AddNewUnitDrawNumber(NewUnitID)
                End If
                For s = 1 To NumSessions

                Next

                ' Heat 1 of each session grows by one line. The new count NumLines(s, 1) is then
                ' the index of the added line in the loops that follow.
                For s = 1 To NumSessions
                    NumLines(s, 1) = NumLines(s, 1) + 1
                Next

                ' Clears RRE and RRS for the new line in every race of heat 1, and clears its PP
                ' entry. Without this, the new line could show values left in the arrays from
                ' earlier use.
                For s = 1 To NumSessions
                    For p = 1 To NumRaces(s, 1)
                        RRE(s, 1, p, NumLines(s, 1)) = ""
                        RRS(s, 1, p, NumLines(s, 1)) = ""
                    Next
                    PP(s, 1, NumLines(s, 1)) = ""
                Next

                ' Session 1 always gets the new ID on its new line. Later sessions get it only
                ' when ChOss.DrawMode is not "Seeding"; otherwise their Draw entry for that line
                ' is not written.
                For s = 1 To NumSessions
                    If s = 1 Then
                        Draw(s, 1, NumLines(s, 1)) = NewUnitID
                    Else
                        If Not ChOss.DrawMode = "Seeding" Then
                            Draw(s, 1, NumLines(s, 1)) = NewUnitID
                        End If
                    End If
                Next

                ' Resizes the working arrays to the current MaxUsedHeats and MaxUsedLines while
                ' keeping their existing contents.
                ReDim Preserve wrk_TBeFPos(MaxUsedHeats, MaxUsedLines)
                ReDim Preserve wrk_TBeFGroup(MaxUsedHeats, MaxUsedLines)

                ' If the longest heat now has more lines than rows were built, the control arrays
                ' are grown and one more row is built at index MaxUsedControlRows. CCR places it
                ' below the existing rows using YYY.
                If MaxUsedControlRows < MaxUsedLines Then
                    MaxUsedControlRows = MaxUsedLines
                    ReDimPreserveControls()
                    CCR(MaxUsedControlRows)
                End If
                ' Shows session 1, heat 1, where the new entrant was placed, and makes it the active
                ' session and heat, as a click on its heat button does.
                Handler_btn_Heat_Click(btn_Heat(1, 1), EventArgs.Empty)

                ' Runs after the heat click, so ActiveHeat already refers to the heat just shown.
                RegisterUserInput(ActiveHeat, False)
                tmpReSeed = True
            End If
        End If
    End Sub

End Class
