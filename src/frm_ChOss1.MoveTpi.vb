' Moves one entry of a heat panel to another line of the same heat, and opens the prompt for
' moving an entry to another heat. Every button and combobox here carries its position in its Name
' as "session.heat.index", and each handler splits that Name to find its row. A click on the
' move-to-line button swaps the row's controls for a line combobox and sets ComboBoxExecute. The
' combobox's selection handler then checks that flag, asks about points and confirmation, and
' rearranges the heat's per-line arrays through temporary copies before redrawing. VScrollPos is
' captured when a prompt opens and restored by each handler, and the cancel handlers clear
' ComboBoxExecute and rebuild the heat panel to abandon a prompt.
Imports System.IO
Imports ElteLix.ChOss

Partial Public Class frm_ChOss1
    Inherits System.Windows.Forms.Form

#Region "AlwaysClear"

    ' Variables used in move TPI controls

#End Region

#Region "AutoClear"

#End Region

    ' =======================================================================
#Region "Handler_Move_TPI_To_Line"

    '*********************************************************************************
    '*  SUB      : Handler_btn_MoveTPItoLine_Click
    '*
    '*  ABSTRACT : Deal with the event of pressing the Move TPI to Line button
    '*
    '*  PARAMS   : Sender    Who sent this sub
    '*             e         Eventargs passed to this sub
    '*
    '* RETURNS   : none
    '*********************************************************************************
    Private Sub Handler_btn_MoveTPItoLine_Click(ByVal Sender As System.Object, ByVal e As System.EventArgs)
        ' Opens the inline move-to-line prompt for one row; the data only changes later in
        ' Handler_cbox_NewLineNum_SelectedIndexChanged, once a line is picked.
        Dim tmpStr() As String
        Dim cS As Integer, cH As Integer, cIndex As Integer
        Dim i As Integer
        Dim tmpName As String

        ' A sender named "3.2.5" gives cS = 3, cH = 2 and cIndex = 5; a Name without three numeric
        ' parts makes CInt throw.
        tmpStr = DirectCast(Sender, Button).Name.Split(CType(".", Char))
        cS = CInt(tmpStr(0))
        cH = CInt(tmpStr(1))
        cIndex = CInt(tmpStr(2))

        ' Access is checked against ActiveSession and ActiveHeat, not the cS and cH parsed from
        ' the button; on refusal a restricted-access message is shown modally and the panel is
        ' left as it was.
        If Not ControlEnabled(GroupID("MoveTPILine"), ActiveSession, ActiveHeat) Then
            Dim frmMsg As New frm_ChOssMsg(1, newSpecificText, eMsgType.AccessRestricted)
            frmMsg.ShowDialog()
            frmMsg.Dispose()
            Exit Sub
        End If

        ' We can ot move a cS that is the low champ of a 2nd dbl final, the entire dbl final must be deleted instead
        If isSecondDblFinal(cS) Then
            ' Only a second double final that is also the last session stops here; any other
            ' second double final goes on into the move prompt.
            If cS = TotNumSessions() Then
                MsgBox("Internal ERROR! cS is 2nd. Dbl. final!")
                Exit Sub
            End If
        End If

        ' Disable this line, remove all delete and move buttons
        VScrollPos = Me.AutoScrollPosition.Y
        ' The scroll offset is saved before the row is rearranged. AutoScrollPosition reports Y as
        ' a negative offset, which is why Math.Abs is applied wherever it is written back.
        DisableAllControls(cS, cH)
        btn_DelTPI(cIndex).Visible = False
        btn_MoveTPItoHeat(cIndex).Visible = False
        btn_MoveTPItoLine(cIndex).Visible = False
        lbl_TPIName(cIndex).Visible = False

        ' The cancel button, lead text and line combobox take the place of the hidden name label
        ' and buttons, so the prompt occupies the same row.
        btn_CancelMoveTPItoLine(cIndex).Visible = True
        lbl_MoveToLineLeadText(cIndex).Visible = True
        cbox_NewLineNum(cIndex).Visible = True

        tmpName = lbl_TPIName(cIndex).Text
        ' Names longer than 40 characters are cut to 40 and given "...", so a 45-character name
        ' shows as 43 characters.
        If tmpName.Length > 40 Then
            tmpName = Strings.Left(tmpName, 40) & "..."
        End If

        lbl_MoveToLineLeadText(cIndex).Text = "Move <" & tmpName.ToString & "> to line #"
        ' The combobox is placed to the right of the lead text, at that label's X plus its width
        ' plus SpaceBetweenControlsXXXX, and keeps its own Y.
        cbox_NewLineNum(cIndex).Location = New Point(lbl_MoveToLineLeadText(cIndex).Location.X + lbl_MoveToLineLeadText(cIndex).Width + SpaceBetweenControlsXXXX, cbox_NewLineNum(cIndex).Location.Y)

        'load the combobox with available Lines
        cbox_NewLineNum(cIndex).Text = ""
        ' The items are 1 to NumLines without the row's own line, so for 5 lines and cIndex = 2
        ' the list is 1, 3, 4, 5.
        cbox_NewLineNum(cIndex).Items.Clear()
        For i = 1 To NumLines(cS, cH)
            If i <> cIndex Then
                cbox_NewLineNum(cIndex).Items.Add(i)
            End If
        Next
        ' MaxDropDownItems is set to the full line count, one more than the number of items, so
        ' the whole list drops down without scrolling.
        cbox_NewLineNum(cIndex).MaxDropDownItems = NumLines(cS, cH)

        ' The flag is set only after the list is built, and the selection handler acts only while
        ' it is True, so it responds to a selection made after this point.
        ComboBoxExecute = True
        pnl_TPIName(cIndex).Focus()
        ' The saved offset is reapplied after the focus change.
        Me.AutoScrollPosition = New System.Drawing.Point(0, Math.Abs(VScrollPos))

        ' write to a temp file so the macro can move the dropdown
        If M12.tpAutoTest Then
            ' In auto-test mode the combobox's screen rectangle is written to a text file for a
            ' macro. The form location, the pnl_Heat offset and a fixed heading height of 22 are
            ' added to the row and combobox offsets.
            Const pnlHeadingHeight As Integer = 22
            Dim Xstart As Integer
            Dim Ystart As Integer
            Dim cbo() As String

            Xstart = Me.Location.X + pnl_Heat.Location.X
            Ystart = Me.Location.Y + pnlHeadingHeight + pnl_Heat.Location.Y

            ReDim cbo(0)
            ' Each number is padded with spaces and cut to five characters before the next is
            ' appended, giving 5-column fields: X 812, Y 430, width 60, height 21 yields "812  430
            ' 60   21". A number longer than five digits keeps only its first five.
            cbo(0) = (Xstart + pnl_TPIName(cIndex).Location.X + cbox_NewLineNum(cIndex).Location.X).ToString & "     "
            cbo(0) = Strings.Left(cbo(0), 5) & (Ystart + pnl_TPIName(cIndex).Location.Y + cbox_NewLineNum(cIndex).Location.Y).ToString & "     "
            cbo(0) = Strings.Left(cbo(0), 10) & cbox_NewLineNum(cIndex).Width.ToString & "     "
            cbo(0) = Strings.Left(cbo(0), 15) & cbox_NewLineNum(cIndex).Height.ToString
            ' WriteAllLines replaces the file on each call, so it only ever holds the prompt
            ' opened last.
            File.WriteAllLines("D:\AutoTestTemp\AutoHotKeyInput2.txt", cbo)
        End If

        ' Focus ends on the combobox here, while the move-to-heat handler leaves it on the row
        ' panel.
        cbox_NewLineNum(cIndex).Focus()


    End Sub

    ''' <summary>
    ''' Abandons a move-to-line prompt: clearing ComboBoxExecute makes later selection changes
    ''' return at once, and rebuilding the heat panel brings back the row's normal controls. The
    ''' selection handler also reaches this through PerformClick when the user cancels.
    ''' </summary>
    Private Sub Handler_btn_CancelMoveTPItoLine_Click(ByVal Sender As System.Object, ByVal e As System.EventArgs)
        Dim tmpStr() As String
        Dim cS As Integer, cH As Integer, cIndex As Integer

        tmpStr = DirectCast(Sender, Button).Name.Split(CType(".", Char))
        cS = CInt(tmpStr(0))
        cH = CInt(tmpStr(1))
        cIndex = CInt(tmpStr(2))
        ComboBoxExecute = False
        ReDisplayHeatPanel(cS, cH)
        pnl_TPIName(cIndex).Focus()
        Me.AutoScrollPosition = New System.Drawing.Point(0, Math.Abs(VScrollPos))

    End Sub


    ''' <summary>
    ''' Carries out the move once a line is chosen. It sets the moved row aside, shifts the rows
    ''' between the old and new line one step toward the old line, and puts the saved row at the new
    ''' line. It then writes the result back; for a first double final, the session at cS + 1 is
    ''' shifted with the same line indices.
    ''' </summary>
    Private Sub Handler_cbox_NewLineNum_SelectedIndexChanged(ByVal Sender As System.Object, ByVal e As System.EventArgs)
        Dim tmpStr() As String
        Dim cS As Integer, cH As Integer, NewLine As Integer, DisplinedIndex As Integer
        Dim r As Integer, h As Integer
        Dim tmpTPIName As String, tmpMsgTPIName As String
        Dim tmpRRE() As String, tmpRRS() As String, tmpRRE1st() As String, tmpRRS1st() As String
        Dim tmpPP As String, tmpTotal As String, tmpCF As String, tmpGT As String, tmpPos As String
        Dim tmpPP1st As String, tmpTotal1st As String, tmpCF1st As String, tmpGT1st As String, tmpPos1st As String
        Dim tmpTBeFPos As String, tmpTBeFGroup As String

        ' prevent repeated event...
        If Not ComboBoxExecute Then
            Exit Sub
        End If
        ' The flag is cleared before any dialog or redraw, so selection changes raised while this
        ' runs, or later ones without a new button click, do nothing.
        ComboBoxExecute = False

        ' DisplinedIndex is the line the row occupies now, taken from the combobox's Name.
        tmpStr = DirectCast(Sender, ComboBox).Name.Split(CType(".", Char))

        cS = CInt(tmpStr(0))
        cH = CInt(tmpStr(1))
        DisplinedIndex = CInt(tmpStr(2))

        NewLine = 0

        tmpTPIName = Nothing
        tmpMsgTPIName = lbl_TPIName(DisplinedIndex).Text
        ' VB arrays declared with bound NumRaces hold NumRaces + 1 elements, so races 1 to
        ' NumRaces fit and index 0 stays unused.
        ReDim tmpRRE(NumRaces(cS, cH))
        ReDim tmpRRS(NumRaces(cS, cH))

        tmpPP = Nothing
        tmpTotal = Nothing
        tmpCF = Nothing
        tmpGT = Nothing
        tmpPos = Nothing
        ' These will be used if there is a first round of a 2 round dbl final
        tmpPP1st = Nothing
        tmpTotal1st = Nothing
        tmpCF1st = Nothing
        tmpGT1st = Nothing
        tmpPos1st = Nothing

        tmpTBeFPos = Nothing
        tmpTBeFGroup = Nothing

        ' In a first double final the session at cS + 1 is handled together with cS, so its
        ' holders are sized from that session's race count.
        If isFirstDblFinal(cS) Then
            ReDim tmpRRE1st(NumRaces(cS + 1, cH))
            ReDim tmpRRS1st(NumRaces(cS + 1, cH))
        End If

        Dim BeingMoved As Boolean = False
        Dim PointsMoved As Boolean = False

        ' The heat counts as having points when any RRE value, in any race and line, converts to
        ' more than zero; one line with 3 in race 2 is enough. With no points, PointsMoved stays
        ' False and only names are moved.
        For r = 1 To NumRaces(cS, cH)
            For h = 1 To NumLines(cS, cH)
                If GPC_StrToDbl(RRE(cS, cH, r, h)) > 0 Then
                    BeingMoved = True
                    Exit For
                End If
            Next
            If BeingMoved Then
                Exit For
            End If
        Next

        If BeingMoved Then
            ReDim MsgLine(7)
            MsgLine(0) = "This Heat has Points"
            MsgLine(1) = "This final has already received points" & vbCrLf & vbCrLf
            MsgLine(2) = "Do you also want to move the points?" & vbCrLf & vbCrLf
            MsgLine(3) = "It is most common to move the points along with the " & ButtonWord & " that you intend to move. However, in some rare cases the points may already have been written correctly and you only want to move the " & ButtonWord & " name in the Score Sheet." & vbCrLf & vbCrLf
            MsgLine(4) = "After the move all points in this final must be verified and manually corrected if neccessary." & vbCrLf & vbCrLf
            MsgLine(5) = "Press the Yes button to move the " & ButtonWord & " and it's points." & vbCrLf & vbCrLf
            MsgLine(6) = "Press the No button to only move the " & ButtonWord & " and leave the points as they are." & vbCrLf & vbCrLf
            MsgLine(7) = "Press the Cancel button to abort the action."


            ' Yes moves the points with the name. No moves only the name, so every line keeps its
            ' own points. Cancel clicks the row's cancel button, which clears the flag and redraws
            ' the panel, and then this handler exits.
            UserResponce = MessageBox.Show(MsgLine(1) & MsgLine(2) & MsgLine(3) & MsgLine(4) & MsgLine(5) & MsgLine(6) & MsgLine(7), MsgLine(0), MessageBoxButtons.YesNoCancel, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1)
            If UserResponce = Windows.Forms.DialogResult.Yes Then
                PointsMoved = True
            ElseIf UserResponce = Windows.Forms.DialogResult.No Then
                PointsMoved = False
            Else
                btn_CancelMoveTPItoLine(DisplinedIndex).PerformClick()
                Exit Sub
            End If
        End If

        ' The confirmation is shown until the dialog reports through tmpDisFutureSaveMsgs(0) that
        ' later messages are to be suppressed; from then on spDisSaveMsg2 stays set and moves go
        ' ahead as Yes.
        If Not spDisSaveMsg2 Then
            ' Val reads the leading number of the combobox text. This value only feeds the
            ' message; the move re-reads the text further down.
            NewLine = CInt(Val(cbox_NewLineNum(DisplinedIndex).Text))
            ReDim MsgLine(4)

            MsgLine(0) = "Confirmation - Move a " & ButtonWord & " to another Line"
            If isSession(cS) Then

                MsgLine(1) = "You have chosen to move the " & ButtonWord & " named '" & tmpMsgTPIName & "' to another Line." & vbCrLf & vbCrLf
                MsgLine(2) = "The new line will be line # " & NewLine.ToString & "." & vbCrLf & vbCrLf
                MsgLine(3) = "This move will only be done for " & HeatDesc(cS, cH, NumHeats(cS), True, True, True, True) & "." & vbCrLf & vbCrLf

            ElseIf isSemiFinal(cS) Then

                MsgLine(1) = "You have chosen to move the " & ButtonWord & " named '" & tmpMsgTPIName & "' to another Line." & vbCrLf & vbCrLf
                MsgLine(2) = "The new line will be line # " & NewLine.ToString & "." & vbCrLf & vbCrLf
                MsgLine(3) = "This move will only be done for " & HeatDesc(cS, cH, NumHeats(cS), True, True, True, True) & "." & vbCrLf & vbCrLf

            ElseIf isFinal(cS) Then

                MsgLine(1) = "You have chosen to move the " & ButtonWord & " named '" & tmpMsgTPIName & "' to another Line." & vbCrLf & vbCrLf
                MsgLine(2) = "The new line will be line # " & NewLine.ToString & "." & vbCrLf & vbCrLf
                MsgLine(3) = "This move will only be done for " & HeatDesc(cS, cH, NumHeats(cS), True, True, False, True) & "." & vbCrLf & vbCrLf

            Else
                MsgBox("Internal Error: Invalid output from WhatSessionIsIt")
            End If

            ' The element is reset before the dialog, so only a choice made in this dialog can set
            ' spDisSaveMsg2. Arrays are reference types, so the dialog can change the element that
            ' is checked afterwards.
            tmpDisFutureSaveMsgs(0) = False

            Dim frmConf As New frm_ChOssConf2(MsgLine, tmpDisFutureSaveMsgs)
            UserResponce = frmConf.ShowDialog()
            frmConf.Dispose()

            If tmpDisFutureSaveMsgs(0) Then
                spDisSaveMsg2 = True
            End If
        Else
            ' With confirmations suppressed, the move runs as if Yes had been chosen.
            UserResponce = Windows.Forms.DialogResult.Yes
        End If


        ' Now, do the move
        If UserResponce = Windows.Forms.DialogResult.Yes Then

            ' This block of code copies the data into temp arrays
            Dim tmp_Draw(NumLines(cS, cH)) As String
            ' All shifting is done on temporary copies sized NumLines + 1 (index 0 unused), and
            ' the real arrays are overwritten in one pass at the end. The "1st" copies are always
            ' allocated from cS + 1 but only filled for a first double final.
            Dim tmp_RRE(NumRaces(cS, cH), NumLines(cS, cH)) As String
            Dim tmp_RRS(NumRaces(cS, cH), NumLines(cS, cH)) As String
            Dim tmp_PP(NumLines(cS, cH)) As String
            Dim tmp_Tot(NumLines(cS, cH)) As String
            Dim tmp_CF(NumLines(cS, cH)) As String
            Dim tmp_GT(NumLines(cS, cH)) As String
            Dim tmp_Pos(NumLines(cS, cH)) As String
            ' These two may or may not be used
            Dim tmp_TBeFPos(NumLines(cS, cH)) As String
            Dim tmp_TBeFGroup(NumLines(cS, cH)) As String

            ' these will be used if there is a 1st round of a dbl final
            Dim tmp_Draw1st(NumLines(cS + 1, cH)) As String
            Dim tmp_RRE1st(NumRaces(cS + 1, cH), NumLines(cS + 1, cH)) As String
            Dim tmp_RRS1st(NumRaces(cS + 1, cH), NumLines(cS + 1, cH)) As String
            Dim tmp_PP1st(NumLines(cS + 1, cH)) As String
            Dim tmp_Tot1st(NumLines(cS + 1, cH)) As String
            Dim tmp_CF1st(NumLines(cS + 1, cH)) As String
            Dim tmp_GT1st(NumLines(cS + 1, cH)) As String
            Dim tmp_Pos1st(NumLines(cS + 1, cH)) As String


            ' TBeFPos and TBeFGroup are indexed by heat and line only, not by session, and are
            ' copied only when isEF(cS).
            For h = 1 To NumLines(cS, cH)
                tmp_Draw(h) = Draw(cS, cH, h)
                For r = 1 To NumRaces(cS, cH)
                    tmp_RRE(r, h) = RRE(cS, cH, r, h)
                    tmp_RRS(r, h) = RRS(cS, cH, r, h)
                Next
                tmp_PP(h) = PP(cS, cH, h)
                tmp_Tot(h) = Total(cS, cH, h)
                tmp_CF(h) = CF(cS, cH, h)
                tmp_GT(h) = GT(cS, cH, h)
                tmp_Pos(h) = Pos(cS, cH, h)

                If isEF(cS) Then
                    tmp_TBeFPos(h) = TBeFPos(cH, h)
                    tmp_TBeFGroup(h) = TBeFGroup(cH, h)
                End If
            Next

            ' For a first double final the partner session's lines are copied as well, and TBeFPos
            ' and TBeFGroup are filled here into the same temporary arrays.
            If isFirstDblFinal(cS) Then
                For h = 1 To NumLines(cS + 1, cH)
                    tmp_Draw1st(h) = Draw(cS + 1, cH, h)
                    For r = 1 To NumRaces(cS + 1, cH)
                        tmp_RRE1st(r, h) = RRE(cS + 1, cH, r, h)
                        tmp_RRS1st(r, h) = RRS(cS + 1, cH, r, h)
                    Next
                    tmp_PP1st(h) = PP(cS + 1, cH, h)
                    tmp_Tot1st(h) = Total(cS + 1, cH, h)
                    tmp_CF1st(h) = CF(cS + 1, cH, h)
                    tmp_GT1st(h) = GT(cS + 1, cH, h)
                    tmp_Pos1st(h) = Pos(cS + 1, cH, h)
                    tmp_TBeFPos(h) = TBeFPos(cH, h)
                    tmp_TBeFGroup(h) = TBeFGroup(cH, h)
                Next
            End If

            ' save the original data that is being moved so we can put it back later
            NewLine = CInt(cbox_NewLineNum(DisplinedIndex).Text)
            ' The moved row is read from the temporary copies. NewLine is taken from the selected
            ' text with CInt, and that text is one of the line numbers put in the list.
            tmpTPIName = tmp_Draw(DisplinedIndex)
            For r = 1 To NumRaces(cS, cH)
                tmpRRE(r) = tmp_RRE(r, DisplinedIndex)
                tmpRRS(r) = tmp_RRS(r, DisplinedIndex)
            Next
            tmpPP = tmp_PP(DisplinedIndex)
            tmpTotal = tmp_Tot(DisplinedIndex)
            tmpCF = tmp_CF(DisplinedIndex)
            tmpGT = tmp_GT(DisplinedIndex)
            tmpPos = tmp_Pos(DisplinedIndex)

            If isEF(cS) Then
                tmpTBeFPos = tmp_TBeFPos(DisplinedIndex)
                tmpTBeFGroup = tmp_TBeFGroup(DisplinedIndex)
            End If

            If isFirstDblFinal(cS) Then
                For r = 1 To NumRaces(cS + 1, cH)
                    tmpRRE1st(r) = tmp_RRE1st(r, DisplinedIndex)
                    tmpRRS1st(r) = tmp_RRS1st(r, DisplinedIndex)
                Next
                tmpPP1st = tmp_PP1st(DisplinedIndex)
                tmpTotal1st = tmp_Tot1st(DisplinedIndex)
                tmpCF1st = tmp_CF1st(DisplinedIndex)
                tmpGT1st = tmp_GT1st(DisplinedIndex)
                tmpPos1st = tmp_Pos1st(DisplinedIndex)
                tmpTBeFPos = tmp_TBeFPos(DisplinedIndex)
                tmpTBeFGroup = tmp_TBeFGroup(DisplinedIndex)

            End If

            ' remove the old data
            tmp_Draw(DisplinedIndex) = ""
            ' The name slot is always emptied. Points are cleared, and later carried along, only
            ' when PointsMoved; otherwise every line keeps its points and only the names are
            ' reordered.
            If PointsMoved Then
                For r = 1 To NumRaces(cS, cH)
                    tmp_RRE(r, DisplinedIndex) = ""
                    tmp_RRS(r, DisplinedIndex) = ""
                Next
                tmp_PP(DisplinedIndex) = ""
                tmp_Tot(DisplinedIndex) = ""
                tmp_CF(DisplinedIndex) = ""
                tmp_GT(DisplinedIndex) = ""
                tmp_Pos(DisplinedIndex) = ""
                If isEF(cS) Then
                    tmp_TBeFPos(DisplinedIndex) = ""
                    tmp_TBeFGroup(DisplinedIndex) = ""
                End If
            End If

            ' The name is also cleared from the same line of the session at cS + 1, so both rounds
            ' keep the row on matching lines.
            If isFirstDblFinal(cS) Then
                tmp_Draw1st(DisplinedIndex) = ""
                If PointsMoved Then
                    For r = 1 To NumRaces(cS + 1, cH)
                        tmp_RRE1st(r, DisplinedIndex) = ""
                        tmp_RRS1st(r, DisplinedIndex) = ""
                    Next
                    tmp_PP1st(DisplinedIndex) = ""
                    tmp_Tot1st(DisplinedIndex) = ""
                    tmp_CF1st(DisplinedIndex) = ""
                    tmp_GT1st(DisplinedIndex) = ""
                    tmp_Pos1st(DisplinedIndex) = ""
                    tmp_TBeFPos(DisplinedIndex) = ""
                    tmp_TBeFGroup(DisplinedIndex) = ""
                End If
            End If

            ' shift the other lines to make room for the insert line
            If DisplinedIndex < NewLine Then
                ' shift down
                For h = DisplinedIndex To NewLine - 1
                    ' Moving to a higher line shifts lines DisplinedIndex + 1 to NewLine up one
                    ' slot: with DisplinedIndex = 2 and NewLine = 5, the entries from 3, 4 and 5
                    ' land on 2, 3 and 4, which leaves 5 free.
                    tmp_Draw(h) = tmp_Draw(h + 1)
                    If PointsMoved Then
                        For r = 1 To NumRaces(cS, cH)
                            tmp_RRE(r, h) = tmp_RRE(r, h + 1)
                            tmp_RRS(r, h) = tmp_RRS(r, h + 1)
                        Next
                        tmp_PP(h) = tmp_PP(h + 1)
                        tmp_Tot(h) = tmp_Tot(h + 1)
                        tmp_CF(h) = tmp_CF(h + 1)
                        tmp_GT(h) = tmp_GT(h + 1)
                        tmp_Pos(h) = tmp_Pos(h + 1)
                        If isEF(cS) Then
                            tmp_TBeFPos(h) = tmp_TBeFPos(h + 1)
                            tmp_TBeFGroup(h) = tmp_TBeFGroup(h + 1)
                        End If
                    End If

                    If isFirstDblFinal(cS) Then
                        tmp_Draw1st(h) = tmp_Draw1st(h + 1)
                        If PointsMoved Then
                            For r = 1 To NumRaces(cS + 1, cH)
                                tmp_RRE1st(r, h) = tmp_RRE1st(r, h + 1)
                                tmp_RRS1st(r, h) = tmp_RRS1st(r, h + 1)
                            Next
                            tmp_PP1st(h) = tmp_PP1st(h + 1)
                            tmp_Tot1st(h) = tmp_Tot1st(h + 1)
                            tmp_CF1st(h) = tmp_CF1st(h + 1)
                            tmp_GT1st(h) = tmp_GT1st(h + 1)
                            tmp_Pos1st(h) = tmp_Pos1st(h + 1)
                            tmp_TBeFPos(h) = tmp_TBeFPos(h + 1)
                            tmp_TBeFGroup(h) = tmp_TBeFGroup(h + 1)
                        End If
                    End If
                Next
            End If

            ' Moving to a lower line runs backward, so each slot is read before it is overwritten:
            ' with DisplinedIndex = 5 and NewLine = 2, the entries from 4, 3 and 2 land on 5, 4
            ' and 3, which leaves 2 free.
            If DisplinedIndex > NewLine Then
                ' shift up
                For h = DisplinedIndex To NewLine + 1 Step -1
                    tmp_Draw(h) = tmp_Draw(h - 1)
                    If PointsMoved Then
                        For r = 1 To NumRaces(cS, cH)
                            tmp_RRE(r, h) = tmp_RRE(r, h - 1)
                            tmp_RRS(r, h) = tmp_RRS(r, h - 1)
                        Next
                        tmp_PP(h) = tmp_PP(h - 1)
                        tmp_Tot(h) = tmp_Tot(h - 1)
                        tmp_CF(h) = tmp_CF(h - 1)
                        tmp_GT(h) = tmp_GT(h - 1)
                        tmp_Pos(h) = tmp_Pos(h - 1)
                        If isEF(cS) Then
                            tmp_TBeFPos(h) = tmp_TBeFPos(h - 1)
                            tmp_TBeFGroup(h) = tmp_TBeFGroup(h - 1)
                        End If
                    End If

                    If isFirstDblFinal(cS) Then
                        tmp_Draw1st(h) = tmp_Draw1st(h - 1)
                        If PointsMoved Then
                            For r = 1 To NumRaces(cS + 1, cH)
                                tmp_RRE1st(r, h) = tmp_RRE1st(r, h - 1)
                                tmp_RRS1st(r, h) = tmp_RRS1st(r, h - 1)
                            Next
                            tmp_PP1st(h) = tmp_PP1st(h - 1)
                            tmp_Tot1st(h) = tmp_Tot1st(h - 1)
                            tmp_CF1st(h) = tmp_CF1st(h - 1)
                            tmp_GT1st(h) = tmp_GT1st(h - 1)
                            tmp_Pos1st(h) = tmp_Pos1st(h - 1)
                            tmp_TBeFPos(h) = tmp_TBeFPos(h - 1)
                            tmp_TBeFGroup(h) = tmp_TBeFGroup(h - 1)
                        End If
                    End If
                Next
            End If


            ' Write the original data to the new line
            tmp_Draw(NewLine) = tmpTPIName
            ' The saved name always goes to NewLine, and the saved points follow only when
            ' PointsMoved, matching the clearing and shifting above.
            If PointsMoved Then
                For r = 1 To NumRaces(cS, cH)
                    tmp_RRE(r, NewLine) = tmpRRE(r)
                    tmp_RRS(r, NewLine) = tmpRRS(r)
                Next
                tmp_PP(NewLine) = tmpPP
                tmp_Tot(NewLine) = tmpTotal
                tmp_CF(NewLine) = tmpCF
                tmp_GT(NewLine) = tmpGT
                tmp_Pos(NewLine) = tmpPos
                If isEF(cS) Then
                    tmp_TBeFPos(NewLine) = tmpTBeFPos
                    tmp_TBeFGroup(NewLine) = tmpTBeFGroup
                End If
            End If

            ' The partner session gets the same name on the same line, and its own saved points
            ' only when PointsMoved.
            If isFirstDblFinal(cS) Then
                tmp_Draw1st(NewLine) = tmpTPIName
                If PointsMoved Then
                    For r = 1 To NumRaces(cS + 1, cH)
                        tmp_RRE1st(r, NewLine) = tmpRRE1st(r)
                        tmp_RRS1st(r, NewLine) = tmpRRS1st(r)
                    Next
                    tmp_PP1st(NewLine) = tmpPP1st
                    tmp_Tot1st(NewLine) = tmpTotal1st
                    tmp_CF1st(NewLine) = tmpCF1st
                    tmp_GT1st(NewLine) = tmpGT1st
                    tmp_Pos1st(NewLine) = tmpPos1st
                    tmp_TBeFPos(NewLine) = tmpTBeFPos
                    tmp_TBeFGroup(NewLine) = tmpTBeFGroup
                End If
            End If

            ' transfer the new data to the real UserData array
            For h = 1 To NumLines(cS, cH)
                ' Every line of the heat is written back; lines outside the shifted range receive
                ' their unchanged copies.
                Draw(cS, cH, h) = tmp_Draw(h)
                For r = 1 To NumRaces(cS, cH)
                    RRE(cS, cH, r, h) = tmp_RRE(r, h)
                    RRS(cS, cH, r, h) = tmp_RRS(r, h)
                Next
                PP(cS, cH, h) = tmp_PP(h)
                Total(cS, cH, h) = tmp_Tot(h)
                CF(cS, cH, h) = tmp_CF(h)
                GT(cS, cH, h) = tmp_GT(h)
                Pos(cS, cH, h) = tmp_Pos(h)

                If isEF(cS) Then
                    TBeFPos(cH, h) = tmp_TBeFPos(h)
                    TBeFGroup(cH, h) = tmp_TBeFGroup(h)
                End If
            Next

            ' The loop for the partner session runs over that session's line count, and TBeFPos
            ' and TBeFGroup are written again here from the same temporary arrays.
            If isFirstDblFinal(cS) Then
                For h = 1 To NumLines(cS + 1, cH)
                    Draw(cS + 1, cH, h) = tmp_Draw1st(h)
                    For r = 1 To NumRaces(cS + 1, cH)
                        RRE(cS + 1, cH, r, h) = tmp_RRE1st(r, h)
                        RRS(cS + 1, cH, r, h) = tmp_RRS1st(r, h)
                    Next
                    PP(cS + 1, cH, h) = tmp_PP1st(h)
                    Total(cS + 1, cH, h) = tmp_Tot1st(h)
                    CF(cS + 1, cH, h) = tmp_CF1st(h)
                    GT(cS + 1, cH, h) = tmp_GT1st(h)
                    Pos(cS + 1, cH, h) = tmp_Pos1st(h)

                    TBeFPos(cH, h) = tmp_TBeFPos(h)
                    TBeFGroup(cH, h) = tmp_TBeFGroup(h)
                Next
            End If

            ' The panel is rebuilt from the updated arrays before RegisterUserInput is called for
            ' the active heat.
            ReDisplayHeatPanel(cS, cH)
            pnl_TPIName(DisplinedIndex).Focus()
            RegisterUserInput(ActiveHeat, False)

        Else
            ' If the confirmation is declined, no data changes; only the panel is rebuilt, which
            ' removes the prompt.
            ReDisplayHeatPanel(cS, cH)
        End If
        ' Focus and the saved scroll offset are restored on both paths.
        pnl_TPIName(DisplinedIndex).Focus()
        Me.AutoScrollPosition = New System.Drawing.Point(0, Math.Abs(VScrollPos))

    End Sub

#End Region

    ' =======================================================================
#Region "Handler_Move_TPI"

    '*********************************************************************************
    '*  SUB      : Handler_btn_MoveTPI_Click
    '*
    '*  ABSTRACT : Deal with the event of writing the Move TPI Name button
    '*
    '*  PARAMS   : Sender    Who sent this sub
    '*             e         Eventargs passed to this sub
    '*
    '* RETURNS   : none
    '*********************************************************************************
    Private Sub Handler_btn_MoveTPI_Click(ByVal Sender As System.Object, ByVal e As System.EventArgs)
        ' Opens the move-to-heat prompt for one row. It follows the move-to-line handler, but
        ' lists heats instead of lines and checks for an empty list before changing any control.
        Dim tmpStr() As String
        Dim cS As Integer, cH As Integer, cIndex As Integer
        Dim i As Integer
        Dim tmpName As String
        Dim heatEnabled As Boolean = False

        tmpStr = DirectCast(Sender, Button).Name.Split(CType(".", Char))
        cS = CInt(tmpStr(0))
        cH = CInt(tmpStr(1))
        cIndex = CInt(tmpStr(2))

        ' This uses the MoveTPIHeat access group, again checked against the active session and
        ' heat.
        If Not ControlEnabled(GroupID("MoveTPIHeat"), ActiveSession, ActiveHeat) Then
            Dim frmMsg As New frm_ChOssMsg(1, newSpecificText, eMsgType.AccessRestricted)
            frmMsg.ShowDialog()
            frmMsg.Dispose()
            Exit Sub
        End If

        ' We can ot move a cS that is the low champ of a 2nd dbl final, the entire dbl final must be deleted instead
        If isSecondDblFinal(cS) Then
            If cS = TotNumSessions() Then
                MsgBox("Internal ERROR! cS is 2nd. Dbl. final!")
                Exit Sub
            End If
        End If

        ' load the combobox with available heats
        cbox_NewHeatNum(cIndex).Text = ""

        ' The list holds the heats of session cS other than cH, so with 4 heats and cH = 2 it is
        ' 1, 3, 4; heatEnabled records whether at least one heat was added.
        cbox_NewHeatNum(cIndex).Items.Clear()
        For i = 1 To NumHeats(cS)
            If i <> cH Then
                cbox_NewHeatNum(cIndex).Items.Add(i)
                heatEnabled = True
            End If
        Next
        cbox_NewHeatNum(cIndex).MaxDropDownItems = NumHeats(cS)

        ' With only one heat the list is empty, so the user is told and the handler exits before
        ' VScrollPos is saved or any row control is hidden.
        If Not heatEnabled Then
            MsgBox("There are no available Heats you can move to from this heat.", MsgBoxStyle.Information, "Can't move....")
            pnl_TPIName(cIndex).Focus()
            Exit Sub
        End If

        ' Disable this line, remove all delete and move buttons
        VScrollPos = Me.AutoScrollPosition.Y
        ' The swap is the same as in the line prompt, here with the heat cancel button, the heat
        ' lead text and cbox_NewHeatNum.
        DisableAllControls(cS, cH)
        btn_DelTPI(cIndex).Visible = False
        btn_MoveTPItoHeat(cIndex).Visible = False
        btn_MoveTPItoLine(cIndex).Visible = False
        lbl_TPIName(cIndex).Visible = False

        btn_CancelMoveTPItoHeat(cIndex).Visible = True
        lbl_MoveToHeatLeadText(cIndex).Visible = True
        cbox_NewHeatNum(cIndex).Visible = True

        tmpName = lbl_TPIName(cIndex).Text
        If tmpName.Length > 40 Then
            tmpName = Strings.Left(tmpName, 40) & "..."
        End If

        lbl_MoveToHeatLeadText(cIndex).Text = "Move <" & tmpName.ToString & "> to heat #"


        cbox_NewHeatNum(cIndex).Location = New Point(lbl_MoveToHeatLeadText(cIndex).Location.X + lbl_MoveToHeatLeadText(cIndex).Width + SpaceBetweenControlsXXXX, cbox_NewHeatNum(cIndex).Location.Y)

        ' The flag is set after the list is built, as in the line prompt, and the scroll offset is
        ' restored before the auto-test coordinates are taken.
        ComboBoxExecute = True
        Me.AutoScrollPosition = New System.Drawing.Point(0, Math.Abs(VScrollPos))
        ' write to a temp file so the macro can move the dropdown
        If M12.tpAutoTest Then
            Const pnlHeadingHeight As Integer = 22
            Dim Xstart As Integer
            Dim Ystart As Integer
            Dim cbo() As String

            ' The same fixed 5-column layout and the same file as the line prompt are used, here
            ' for cbox_NewHeatNum.
            Xstart = Me.Location.X + pnl_Heat.Location.X
            Ystart = Me.Location.Y + pnlHeadingHeight + pnl_Heat.Location.Y

            ReDim cbo(0)
            cbo(0) = (Xstart + pnl_TPIName(cIndex).Location.X + cbox_NewHeatNum(cIndex).Location.X).ToString & "     "
            cbo(0) = Strings.Left(cbo(0), 5) & (Ystart + pnl_TPIName(cIndex).Location.Y + cbox_NewHeatNum(cIndex).Location.Y).ToString & "     "
            cbo(0) = Strings.Left(cbo(0), 10) & cbox_NewHeatNum(cIndex).Width.ToString & "     "
            cbo(0) = Strings.Left(cbo(0), 15) & cbox_NewHeatNum(cIndex).Height.ToString
            File.WriteAllLines("D:\AutoTestTemp\AutoHotKeyInput2.txt", cbo)
        End If

        ' Focus goes to the row panel rather than to the combobox.
        pnl_TPIName(cIndex).Focus()

    End Sub

    ''' <summary>
    ''' Abandons a move-to-heat prompt in the same way as the line cancel handler: the flag is
    ''' cleared, the heat panel rebuilt and the saved scroll offset reapplied.
    ''' </summary>
    Private Sub Handler_btn_CancelMoveTPI_Click(ByVal Sender As System.Object, ByVal e As System.EventArgs)
        Dim tmpStr() As String
        Dim cS As Integer, cH As Integer, cIndex As Integer

        tmpStr = DirectCast(Sender, Button).Name.Split(CType(".", Char))
        cS = CInt(tmpStr(0))
        cH = CInt(tmpStr(1))
        cIndex = CInt(tmpStr(2))
        ComboBoxExecute = False
        ReDisplayHeatPanel(cS, cH)
        pnl_TPIName(cIndex).Focus()
        Me.AutoScrollPosition = New System.Drawing.Point(0, Math.Abs(VScrollPos))

    End Sub

#End Region

End Class
