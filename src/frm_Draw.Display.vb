' Partial form code that shows a competition draw on screen and lets the user slide its data panel
' up and down. Draw values are read from a three-dimensional session/heat/line array and written
' into per-line text boxes found by cKey(S, H, L). In "IMGADraw" mode the numbers go into the
' number boxes; in other modes participant names go into the name boxes. Panel moves are started
' by buttons, header/data clicks and PageUp/PageDown, but only while MovePanel.InProgress is
' False. The timer tick handlers run each step, and after the last step they store the panel state
' for form 4 and save the competition file.
Partial Public Class frm_Draw
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Holds Boolean flags per string key in shared dictionaries, so every frm_Draw instance sees
    ''' the same values.
    ''' </summary>
    Private NotInheritable Class ExecuteCode
        Private Shared _tboxDrawNumber As New Dictionary(Of String, Boolean)
        Public Shared Property TboxDrawNumber(ByVal shl As String) As Boolean
            Get
                ' A key that was never set reads as False, so callers need not add keys before
                ' querying them.
                If _tboxDrawNumber.ContainsKey(shl) Then
                    Return _tboxDrawNumber(shl)
                Else
                    Return False
                End If
            End Get
            Set(ByVal value As Boolean)
                If Not String.IsNullOrEmpty(value) Then
                    ' Assigning through the dictionary indexer adds the key if it is missing or
                    ' overwrites the existing value.
                    _tboxDrawNumber(shl) = value
                End If
            End Set
        End Property
        ''' <summary>
        ''' Kept separate from _tboxDrawNumber, so the same key can carry a different flag for the
        ''' name boxes than for the number boxes.
        ''' </summary>
        Private Shared _tboxDrawName As New Dictionary(Of String, Boolean)
        Public Shared Property TboxDrawName(ByVal shl As String) As Boolean
            Get
                If _tboxDrawName.ContainsKey(shl) Then
                    Return _tboxDrawName(shl)
                Else
                    Return False
                End If
            End Get
            Set(ByVal value As Boolean)
                If Not String.IsNullOrEmpty(value) Then
                    _tboxDrawName(shl) = value
                End If
            End Set
        End Property
    End Class
    'to cope with line and heat track control
    Private BestDrawSoFar(,,) As Integer
    ''' <summary>
    ''' Each Byte argument sets the matching control: 0 disables it, 1 enables it, 2 leaves it as it
    ''' is, and any other value shows a message box. Each control is refreshed after its branch.
    ''' </summary>
    Private Sub EnableDisableControls(btnDrawAllSessions As Byte, btnCancelDraw As Byte, btnPrintDraw As Byte, btnRearrange As Byte, btnAnalyseDraw As Byte, btnPrintAnalyze As Byte, btnDeleteAll As Byte, cboxNumHeats As Byte, cboxNumLines As Byte, cboxSavedDraws As Byte, btnSaveDrawToFile As Byte, btnRenameSavedDraw As Byte, btnDeleteSavedDraw As Byte, btnSave As Byte, btnClose As Byte, btnUploadDraw As Byte, btnAllocateNames As Byte)
        'NB! NB! NB! IT IS "NOT SAFE" TO USE THIS ROUTINE FOR ENABLING/DISABLING CONTROL IF THE SAME CONTROL IS INVOLVED IN A TIMER SITUATION
        MsgBox("Do Not Use!")
        End

        If btnDrawAllSessions = 0 Then
            btn_DrawAllSessions.Enabled = False
        ElseIf btnDrawAllSessions = 1 Then
            btn_DrawAllSessions.Enabled = True
        ElseIf btnDrawAllSessions = 2 Then ' do nothing
        Else
            MsgBox("Invalid input value for EnableDisableControls: ")
        End If
        btn_DrawAllSessions.Refresh()

        If btnCancelDraw = 0 Then
            btn_CancelDraw.Enabled = False
        ElseIf btnCancelDraw = 1 Then
            btn_CancelDraw.Enabled = True
        ElseIf btnCancelDraw = 2 Then ' do nothing
        Else
            MsgBox("Invalid input value for EnableDisableControls: ")
        End If
        btn_CancelDraw.Refresh()

        If btnPrintDraw = 0 Then
            btn_PrintDraw.Enabled = False
        ElseIf btnPrintDraw = 1 Then
            btn_PrintDraw.Enabled = True
        ElseIf btnPrintDraw = 2 Then ' do nothing
        Else
            MsgBox("Invalid input value for EnableDisableControls: ")
        End If
        btn_PrintDraw.Refresh()

        If btnRearrange = 0 Then
            btn_Rearrange.Enabled = False 'This is the handling according to code execution or not
        ElseIf btnRearrange = 1 Then
            btn_Rearrange.Enabled = True 'this is the handling according to code execution or not
        ElseIf btnRearrange = 2 Then 'do nothing
        Else
            MsgBox("Invalid input value for EnableDisableControls: ")
        End If
        btn_Rearrange.Refresh()
        ' Runs after the caller's choice, so outside "NormalDraw" mode the rearrange button stays
        ' disabled even if the argument was 1.
        If Comp.DrawMode <> "NormalDraw" Then ' must not be enabled right now, even if it is for other control ... this is a "mandatory" override
            btn_Rearrange.Enabled = False
        End If

        If btnAnalyseDraw = 0 Then
            btn_AnalyseDraw.Enabled = False 'This is the handling according to code execution or not
        ElseIf btnAnalyseDraw = 1 Then
            btn_AnalyseDraw.Enabled = True 'this is the handling according to code execution or not
        ElseIf btnAnalyseDraw = 2 Then 'do nothing
        Else
            MsgBox("Invalid input value for EnableDisableControls: ")
        End If
        btn_AnalyseDraw.Refresh()
        If Comp.DrawMode <> "NormalDraw" Then
            btn_AnalyseDraw.Enabled = False ' must not be enabled right now, even if it is for other control
        End If

        If btnDeleteAll = 0 Then
            btn_DeleteAll.Enabled = False
        ElseIf btnDeleteAll = 1 Then
            btn_DeleteAll.Enabled = True
        ElseIf btnDeleteAll = 2 Then ' do nothing
        Else
            MsgBox("Invalid input value for EnableDisableControls: ")
        End If
        btn_DeleteAll.Refresh()

        If cboxNumHeats = 0 Then
            cbox_NumHeats.Enabled = False
        ElseIf cboxNumHeats = 1 Then
            cbox_NumHeats.Enabled = True
        ElseIf cboxNumHeats = 2 Then ' do nothing
        Else
            MsgBox("Invalid input value for EnableDisableControls: ")
        End If
        cbox_NumHeats.Refresh()

        If cboxNumLines = 0 Then
            cbox_NumLines.Enabled = False
        ElseIf cboxNumLines = 1 Then
            cbox_NumLines.Enabled = True
        ElseIf cboxNumLines = 2 Then ' do nothing
        Else
            MsgBox("Invalid input value for EnableDisableControls: ")
        End If
        cbox_NumLines.Refresh()

        If cboxSavedDraws = 0 Then
            cbox_SavedDraws.Enabled = False
        ElseIf cboxSavedDraws = 1 Then
            cbox_SavedDraws.Enabled = True
        ElseIf cboxSavedDraws = 2 Then ' do nothing
        Else
            MsgBox("Invalid input value for EnableDisableControls: ")
        End If
        ' An empty saved-draw list disables the combo box here, but the repeated check just below
        ' sets it again from the argument, so a 1 still enables it.
        If cbox_SavedDraws.Items.Count = 0 Then cbox_SavedDraws.Enabled = False

        If cboxSavedDraws = 0 Then
            cbox_SavedDraws.Enabled = False
        ElseIf cboxSavedDraws = 1 Then
            cbox_SavedDraws.Enabled = True
        ElseIf cboxSavedDraws = 2 Then ' do nothing
        Else
            MsgBox("Invalid input value for EnableDisableControls: ")
        End If
        cbox_SavedDraws.Refresh()

        If btnSaveDrawToFile = 0 Then
            btn_SaveDrawToFile.Enabled = False
        ElseIf btnSaveDrawToFile = 1 Then
            btn_SaveDrawToFile.Enabled = True
        ElseIf btnSaveDrawToFile = 2 Then 'do nothing
        Else
            MsgBox("Invalid input value for EnableDisableControls: ")
        End If
        btn_SaveDrawToFile.Refresh()

        If btnRenameSavedDraw = 0 Then
            btn_RenameSavedDraw.Enabled = False
        ElseIf btnRenameSavedDraw = 1 Then
            btn_RenameSavedDraw.Enabled = True
        ElseIf btnRenameSavedDraw = 2 Then ' do nothing
        Else
            MsgBox("Invalid input value for EnableDisableControls: ")
        End If
        btn_RenameSavedDraw.Refresh()

        If btnDeleteSavedDraw = 0 Then
            btn_DeleteSavedDraw.Enabled = False
        ElseIf btnDeleteSavedDraw = 1 Then
            btn_DeleteSavedDraw.Enabled = True
        ElseIf btnDeleteSavedDraw = 2 Then ' do nothing
        Else
            MsgBox("Invalid input value for EnableDisableControls: ")
        End If
        btn_DeleteSavedDraw.Refresh()

        If btnUploadDraw = 0 Then
            btn_UploadDraw.Enabled = False
        ElseIf btnUploadDraw = 1 Then
            btn_UploadDraw.Enabled = True
        ElseIf btnUploadDraw = 2 Then ' do nothing
        Else
            MsgBox("Invalid input value for EnableDisableControls: ")
        End If
        btn_UploadDraw.Refresh()

        If btnAllocateNames = 0 Then
            btn_AllocateNames.Enabled = False
        ElseIf btnAllocateNames = 1 Then
            btn_AllocateNames.Enabled = True
        ElseIf btnAllocateNames = 2 Then ' do nothing
        Else
            MsgBox("Invalid input value for EnableDisableControls: ")
        End If
        btn_AllocateNames.Refresh()

        '=============================================================================================================================
        'First Exception
        If Comp.DrawMode <> "IMGADraw" Then
            ' In any mode other than "IMGADraw", allocating names stays disabled whatever the
            ' argument.
            btn_AllocateNames.Enabled = False ' must not be enabled right now, even if it is for other control
        End If

        ' Also stays disabled while lcIMGADrawPartsDone is zero, so it takes both the right mode
        ' and a nonzero count to enable it.
        If lcIMGADrawPartsDone = 0 Then
            btn_AllocateNames.Enabled = False ' must not be enabled right now, even if it is for other control
        End If

    End Sub
    ''' <summary>
    ''' The parameter has the same name as the BestDrawSoFar field and hides it, so the values shown
    ''' always come from the array the caller passes.
    ''' </summary>
    Private Sub Write_TheDraw_to_Screen(ByVal BestDrawSoFar(,,) As Integer)
        Dim S, H, L As Short
        Dim TeamName4Draw As String
        For S = 1 To Comp.NumSessions
            ' The heat count is taken from session 1 for every session, while the line count is
            ' read per session and heat.
            For H = 1 To Comp.NumHeats(1)
                For L = 1 To Comp.NumLines(S, H)
                    If Comp.DrawMode = "IMGADraw" Then
                        ' In IMGADraw mode the integer stored in the array is shown as it is,
                        ' converted to a string; for example a value of 7 is shown as "7".
                        TeamName4Draw = BestDrawSoFar(S, H, L)
                    Else
                        ' In other modes the stored integer is a participant index, and
                        ' PartisipantName turns it into the name that is displayed.
                        TeamName4Draw = PartisipantName(BestDrawSoFar(S, H, L))
                    End If
                    ' Only one reference box is checked; when the call comes from a thread other
                    ' than the UI thread, nothing is written for that cell and the loop goes on.
                    If tbox2_DrawName(cKey(1, 1, 1)).InvokeRequired = False Then
                        DisplayDraw(TeamName4Draw, S, H, L)
                    End If
                Next
            Next
        Next
    End Sub
    ''' <summary>
    ''' Picks the target box by draw mode: the number box for "IMGADraw", the name box otherwise, at
    ''' the same cKey position.
    ''' </summary>
    Public Sub DisplayDraw(TeamName As String, S As Short, H As Short, L As Short)
        If Comp.DrawMode = "IMGADraw" Then
            tbox2_DrawNumber(cKey(S, H, L)).Text = TeamName
        Else
            tbox2_DrawName(cKey(S, H, L)).Text = TeamName
        End If
    End Sub
    ''' <summary>
    ''' Unlike DisplayDraw, this ignores the draw mode and always writes into the name box.
    ''' </summary>
    Public Sub ReWriteDraw(ByVal TeamName As String, S As Short, H As Short, L As Short)
        tbox2_DrawName(cKey(S, H, L)).Text = TeamName
    End Sub
    ''' <summary>
    ''' The flag stays True only while this radio button has focus; LostFocus resets it.
    ''' </summary>
    Private Sub rbtn_DrawFast_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbtn_DrawFast.GotFocus
        rbtn_DrawFast_ExecuteCode = True
    End Sub
    Private Sub rbtn_DrawFast_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbtn_DrawFast.LostFocus
        rbtn_DrawFast_ExecuteCode = False
    End Sub
    Private Sub rbtn_DrawBestKnown_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbtn_DrawBestKnown.GotFocus
        rbtn_DrawBestKnown_ExecuteCode = True
    End Sub
    Private Sub rbtn_DrawBestKnown_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbtn_DrawBestKnown.LostFocus
        rbtn_DrawBestKnown_ExecuteCode = False
    End Sub
    Private Sub rbtn_DrawExtensive_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbtn_DrawExtensive.GotFocus
        rbtn_DrawExtensive_ExecuteCode = True
    End Sub
    Private Sub rbtn_DrawExtensive_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbtn_DrawExtensive.LostFocus
        rbtn_DrawExtensive_ExecuteCode = False
    End Sub
    ''' <summary>
    ''' Clears only what is on screen: the draw text boxes, the move buttons and the saved-draw
    ''' combo text. The draw data in Comp is left untouched.
    ''' </summary>
    Private Sub ClearDraw()
        Dim S As Integer
        Dim H As Integer
        Dim L As Integer
        For S = 1 To Comp.NumSessions
            For H = 1 To Comp.NumHeats(1)
                For L = 1 To Comp.NumLines(S, H)
                    tbox2_DrawNumber(cKey(S, H, L)).Text = ""
                    ' Refresh repaints each box at once, so the clearing shows even while the loop
                    ' is still running.
                    tbox2_DrawNumber(cKey(S, H, L)).Refresh()
                    tbox2_DrawName(cKey(S, H, L)).Text = ""
                    tbox2_DrawName(cKey(S, H, L)).Refresh()
                Next
            Next
        Next
        For S = 1 To Comp.NumSessions
            For H = 1 To Comp.NumHeats(1)
                For L = 1 To Comp.NumLines(S, H)
                    ' Each line has its own move button, keyed by session, heat and line.
                    btn2_MoveTPI(cKey(S, H, L)).Visible = False
                Next
                ' There is one heat move button per session and heat, so it uses the two-argument
                ' cKey.
                btn2_MoveHeat(cKey(S, H)).Visible = False
            Next
        Next
        cbox_SavedDraws.Text = ""
        cbox_SavedDraws.Refresh()
    End Sub
    ''' <summary>
    ''' Clears the stored draw as well: both Comp arrays are reset to Nothing for each cell, and the
    ''' boxes are then refilled from them.
    ''' </summary>
    Private Sub ClearDraw2()
        Dim S As Integer
        Dim H As Integer
        Dim L As Integer

        For S = 1 To Comp.NumSessions
            For H = 1 To Comp.NumHeats(1)
                For L = 1 To Comp.NumLines(S, H)
                    Comp.DrawNumber(S, H, L) = Nothing
                    Comp.Draw(S, H, L) = Nothing
                    ' The boxes are written from the just-reset arrays instead of being set to ""
                    ' directly, so screen and data end up showing the same state.
                    tbox2_DrawNumber(cKey(S, H, L)).Text = Comp.DrawNumber(S, H, L)
                    tbox2_DrawName(cKey(S, H, L)).Text = Comp.Draw(S, H, L)
                Next
            Next
        Next
    End Sub
    ''' <summary>
    ''' A new move starts only when no move is running. In auto-test mode, calling this while the
    ''' data panel is already at or below the control panel raises an internal error before the move
    ''' starts.
    ''' </summary>
    Private Sub btn_CtrlHigh_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_CtrlHigh.Click
        If MovePanel.InProgress = False Then
            If tpAutoTest = True Then
                If pnl_FormData.Location.Y >= pnl_FormCtrl.Location.Y Then
                    InternalError(20200507010101)
                End If
            End If
            ' The label text height is passed in, presumably so MovePanel can size the move; this
            ' button asks for "MoveDown".
            MovePanel.RePositionDataPanel(tmr_MoveDataPanelUp, tmr_MoveDataPanelDown, pnl_FormCtrl, pnl_FormData, ControlTextHeight(lbl_CompName), "MoveDown")
        End If
    End Sub
    ''' <summary>
    ''' Mirror of btn_CtrlHigh_Click: in auto-test mode it checks the opposite panel order, then
    ''' asks for "MoveUp".
    ''' </summary>
    Private Sub btn_CtrlLow_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_CtrlLow.Click
        If MovePanel.InProgress = False Then
            If tpAutoTest = True Then
                If pnl_FormData.Location.Y <= pnl_FormCtrl.Location.Y Then
                    InternalError(20200507010102)
                End If
            End If
            MovePanel.RePositionDataPanel(tmr_MoveDataPanelUp, tmr_MoveDataPanelDown, pnl_FormCtrl, pnl_FormData, ControlTextHeight(lbl_CompName), "MoveUp")
        End If
    End Sub
    Private Sub pnl_FormHeader_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles pnl_FormHeader.Click
        If MovePanel.InProgress = False Then
            ' A click on the header moves the panel down only when the data panel is at or above
            ' the control panel; otherwise the click does nothing.
            If pnl_FormData.Location.Y <= pnl_FormCtrl.Location.Y Then
                MovePanel.RePositionDataPanel(tmr_MoveDataPanelUp, tmr_MoveDataPanelDown, pnl_FormCtrl, pnl_FormData, ControlTextHeight(lbl_CompName), "MoveDown")
            End If
        End If
    End Sub
    Private Sub pnl_FormData_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles pnl_FormData.Click
        If MovePanel.InProgress = False Then 'ie not moving up or down
            ' A click on the data panel moves it up only when it is at or below the control panel.
            If pnl_FormData.Location.Y >= pnl_FormCtrl.Location.Y Then
                MovePanel.RePositionDataPanel(tmr_MoveDataPanelUp, tmr_MoveDataPanelDown, pnl_FormCtrl, pnl_FormData, ControlTextHeight(lbl_CompName), "MoveUp")
            End If
        End If
    End Sub
    Private Sub Me_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        If MovePanel.InProgress = False Then 'ie not moving up or down
            If e.KeyCode = Keys.PageDown Then
                ' PageDown is ignored when the data panel is already below the control panel.
                ' Equal positions still go on to move down.
                If pnl_FormData.Location.Y > pnl_FormCtrl.Location.Y Then
                    Exit Sub
                End If
                ' The key is suppressed only when a move is actually started, so the focused
                ' control does not also act on it.
                e.SuppressKeyPress = True
                MovePanel.RePositionDataPanel(tmr_MoveDataPanelUp, tmr_MoveDataPanelDown, pnl_FormCtrl, pnl_FormData, ControlTextHeight(lbl_CompName), "MoveDown")
            End If
            If e.KeyCode = Keys.PageUp Then
                ' PageUp moves up only when the data panel is at or below the control panel;
                ' otherwise the key passes through unchanged.
                If pnl_FormData.Location.Y >= pnl_FormCtrl.Location.Y Then
                    e.SuppressKeyPress = True
                    MovePanel.RePositionDataPanel(tmr_MoveDataPanelUp, tmr_MoveDataPanelDown, pnl_FormCtrl, pnl_FormData, ControlTextHeight(lbl_CompName), "MoveUp")
                End If
            End If
        End If
    End Sub
    Private Sub frm_Draw_SizeChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
    End Sub
    Private Sub handler_MoveDataPanelUp_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' Each tick moves the panel one step; MovePanel clears InProgress when the move has
        ' finished.
        MovePanel.MoveDataPanelUpTick(sender, pnl_FormHeader, pnl_FormData, btn_CtrlHigh, btn_CtrlLow, Me.ClientRectangle.Height, ControlTextHeight(lbl_CompName))

        If MovePanel.InProgress = True Then

        Else 'the last step in moving has just been executed
            ' The panel state and the save are done only after the final step, and only once form
            ' 4 has been saved; for an unsaved form nothing is stored.
            If Comp.FormIsSaved(4) Then
                ' True records that the panel was moved up. The down handler stores False, so the
                ' saved file keeps the last finished move.
                Comp.DataPanelStateHighForm4 = True
                Comp.SaveComp460x(spCompFolder & sp_CompFileName)
            Else 'This form not yet saved
            End If
            ' Runs after every finished move, whether or not the competition file was saved.
            DumpControlCoordinates()
        End If
    End Sub
    Private Sub handler_MoveDataPanelDown_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' The down move also gets the control panel and the place/date label height, which the up
        ' tick does not use.
        MovePanel.MoveDataPanelDownTick(sender, pnl_FormHeader, pnl_FormCtrl, pnl_FormData, btn_CtrlHigh, btn_CtrlLow, Me.ClientRectangle.Height, ControlTextHeight(lbl_CompName), ControlTextHeight(lbl_CompPlaceDate))
        If MovePanel.InProgress = True Then
        Else 'the last step in moving has just been executed
            If Comp.FormIsSaved(4) Then
                Comp.DataPanelStateHighForm4 = False
                Comp.SaveComp460x(spCompFolder & sp_CompFileName)
            Else 'This form not yet saved
            End If
            DumpControlCoordinates()
        End If

    End Sub
    Private Function DataOK() As Boolean
        'In this form, any undefined area of the data screen can be "filled in" with a default value of zero
    End Function

    Private Sub frm_FormClosed(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosedEventArgs)
        ' Index 4 is the same form index used by Comp.FormIsSaved(4) in the tick handlers.
        SetThisFormToNothing(4)
    End Sub
    Private Sub lbl_CompName_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lbl_CompName.Click
        ' Diagnostic for auto-test mode only: clicking the competition name shows
        ' NumCreatedLines(1).
        If tpAutoTest = True Then
            MsgBox("NumCreatedLines(1) = " & NumCreatedLines(1))
        End If

    End Sub

    Private Sub lbl_CompPlaceDate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lbl_CompPlaceDate.Click
        If tpAutoTest = True Then
            ' Also auto-test only: shows NumCreatedHeats when the place/date label is clicked.
            MsgBox("NumCreatedHeats = " & NumCreatedHeats)
        End If
    End Sub
    Private Function PartisipantFlag(x As Integer) As String
    End Function

    '============================================
    'HERE___TEST STUFF
    Private Sub frm_Draw_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs)
        ' In auto-test mode, the screen Y of the form's client origin is passed to
        ' PaintLaptopBottomLine, which draws with this paint event's graphics.
        If tpAutoTest = True Then PaintLaptopBottomLine(PointToScreen(New System.Drawing.Point(0, 0)).Y, e)
    End Sub
    'HERE___TEST STUFF END
    '============================================
End Class
