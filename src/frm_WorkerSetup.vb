' Handles the worker setup choices for three groups of lines (Ses, SF, Fin): whether a group uses
' Normal, Double or a typed-in number of lines, and how the Ses team boxes are filled. Each
' handler follows the same path. It ignores events that only report an unchecked button or a
' cleared list, and it stops while DisableReset is set. It then gets an OK either automatically
' (form loading or spDisSaveMsg1) or from frm_SaveConfirm2, and finally applies the change or puts
' the controls back from the values held in Comp. On OK the form is redrawn with
' DisplayWorkerBoxes, written with WriteCompFile outside loading, and recorded with
' DumpListSnapShot. DisableReset is raised while controls are reset in code, so the change events
' those assignments fire return at once instead of prompting again.
Partial Public Class frm_Worker
    Inherits System.Windows.Forms.Form

#Region "rbtn_Double"
    ''' <summary>
    ''' Shared by the three Double radio buttons. The sender's Name decides which group's controls
    ''' are touched, so a name that matches none of the three reaches the ERROR branch; that branch
    ''' shows a box only when tpAutoTest is set and otherwise carries on.
    ''' </summary>
    Private Sub rbtn_Double_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles rbtn_DoubleFin.CheckedChanged, rbtn_DoubleSes.CheckedChanged, rbtn_DoubleSF.CheckedChanged
        Dim rbtn_Name As String
        rbtn_Name = CType(sender, System.Windows.Forms.RadioButton).Name

        ' CheckedChanged fires when the button becomes checked and again when it is cleared,
        ' either by a peer in its group or by code. Only the checked transition is acted on, so
        ' when cbox_NumLines_SelectedIndexChanged clears this button, this handler does nothing.
        If rbtn_Name = "rbtn_DoubleSes" Then
            If rbtn_DoubleSes.Checked = False Then Exit Sub
        ElseIf rbtn_Name = "rbtn_DoubleSF" Then
            If rbtn_DoubleSF.Checked = False Then Exit Sub
        ElseIf rbtn_Name = "rbtn_DoubleFin" Then
            If rbtn_DoubleFin.Checked = False Then Exit Sub
        Else
            If tpAutoTest Then MsgBox("ERROR")
        End If

        Dim UserResponce As DialogResult = DialogResult.None
        Dim StepDescription As String = "Doubel number of lines has been selected"
        ' DisableReset is True while a Cancel branch resets controls in code. Those assignments
        ' raise this event again, and the event must return here before any prompt or save.
        If DisableReset = True Then Exit Sub

        ' While the form is loading, the change is accepted without asking, and the save block
        ' further down is skipped, so loading only redraws and snapshots.
        If sp_FormIsLoading(FormNum) = True Then
            UserResponce = Windows.Forms.DialogResult.OK
        Else
            If UserResponce <> DialogResult.Cancel Then

                ' Once the user ticks the do-not-show-again box, spDisSaveMsg1 becomes True. After
                ' that, later changes in every handler here are accepted without the dialog.
                If spDisSaveMsg1 = True Then
                    UserResponce = DialogResult.OK
                Else
                    ' A one-element array is passed so frm_SaveConfirm2 can write the checkbox
                    ' state into element 0. Arrays are reference objects, so that write can be
                    ' read here after the dialog closes.
                    Dim DontDisplayMsgAgain(0) As Boolean
                    Dim frmSC2 As New frm_SaveConfirm2(Me.Name & FormType, "N/A", StepDescription, DontDisplayMsgAgain)
                    UserResponce = frmSC2.ShowDialog()
                    ' A form shown with ShowDialog is not disposed when it closes, so it is
                    ' disposed here once its result has been read.
                    frmSC2.Dispose()

                    If DontDisplayMsgAgain(0) = True Then spDisSaveMsg1 = True
                End If
            End If

        End If

        If UserResponce = Windows.Forms.DialogResult.OK Then

            'Change the associated values
            If rbtn_Name = "rbtn_DoubleSes" Then
                ' A typed number of lines no longer applies, so this group's list is cleared and
                ' both populate lists are enabled. Setting SelectedIndex to -1 raises
                ' cbox_NumLines_SelectedIndexChanged, which returns at once because the index is
                ' below zero.
                cbox_NumLinesSes.SelectedIndex = -1
                cbox_1stPopulateSes.Enabled = True
                cbox_2ndPopulateSes.Enabled = True
            ElseIf rbtn_Name = "rbtn_DoubleSF" Then
                cbox_NumLinesSF.SelectedIndex = -1
                cbox_1stPopulateSF.Enabled = True
                cbox_2ndPopulateSF.Enabled = True
            ElseIf rbtn_Name = "rbtn_DoubleFin" Then
                cbox_NumLinesFin.SelectedIndex = -1
                cbox_1stPopulateFin.Enabled = True
                cbox_2ndPopulateFin.Enabled = True
            Else
                If tpAutoTest Then MsgBox("ERROR")
            End If

            ' The boxes are redrawn before saving, on both the loading and the user paths.
            DisplayWorkerBoxes()

            ' Only a user change, not loading, marks the form saved, runs
            ' SaveFirstTimeDefaultValues and writes the comp file.
            If sp_FormIsLoading(FormNum) = False Then
                Comp.FormIsSaved(FormNum) = True
                SaveFirstTimeDefaultValues()
                WriteCompFile(sp_CompFileName)
            End If

            DumpListSnapShot()
            lbl_Session(1).Focus()

        ElseIf UserResponce = DialogResult.Cancel Then
            ' On Cancel, the same group's controls are put back from Comp. DisableReset stays True
            ' until every assignment below is done, so each Checked or Text change that re-enters
            ' this handler or cbox_NumLines_SelectedIndexChanged returns without prompting.
            DisableReset = True

            If rbtn_Name = "rbtn_DoubleSes" Then
                ' The Ap checks run for either form type, and their Else arms clear both buttons
                ' and the list whenever FormType is not AP. The Ar checks that follow act only for
                ' AR, so on an AR form the controls end up matching the Ar value alone. Example:
                ' on an AR form with ArLinesSes = 8, the Ap part clears both buttons and the list;
                ' the Ar part then leaves both buttons clear and sets the list text to 8.
                If FormType = "AP" AndAlso Comp.ApLinesSes = "Normal" Then
                    rbtn_NormalSes.Checked = True
                Else
                    rbtn_NormalSes.Checked = False
                End If
                If FormType = "AP" AndAlso Comp.ApLinesSes = "Double" Then
                    rbtn_DoubleSes.Checked = True
                Else
                    rbtn_DoubleSes.Checked = False
                End If

                If FormType = "AP" AndAlso IsNumeric(Comp.ApLinesSes) Then
                    ' Text is assigned the stored number. If it matches an item, the list selects
                    ' it, and the SelectedIndexChanged that this raises is stopped by
                    ' DisableReset.
                    cbox_NumLinesSes.Text = Comp.ApLinesSes
                Else
                    cbox_NumLinesSes.SelectedIndex = -1
                End If

                If FormType = "AR" AndAlso Comp.ArLinesSes = "Normal" Then
                    rbtn_NormalSes.Checked = True
                ElseIf FormType = "AR" Then
                    rbtn_NormalSes.Checked = False
                End If
                If FormType = "AR" AndAlso Comp.ArLinesSes = "Double" Then
                    rbtn_DoubleSes.Checked = True
                ElseIf FormType = "AR" Then
                    rbtn_DoubleSes.Checked = False
                End If

                If FormType = "AR" AndAlso IsNumeric(Comp.ArLinesSes) Then
                    cbox_NumLinesSes.Text = Comp.ArLinesSes
                ElseIf FormType = "AR" Then
                    cbox_NumLinesSes.SelectedIndex = -1
                End If

            ElseIf rbtn_Name = "rbtn_DoubleSF" Then
                ' This is the same restore as the Ses block, using ApLinesSF and ArLinesSF on the
                ' SF controls.
                If FormType = "AP" AndAlso Comp.ApLinesSF = "Normal" Then
                    rbtn_NormalSF.Checked = True
                Else
                    rbtn_NormalSF.Checked = False
                End If
                If FormType = "AP" AndAlso Comp.ApLinesSF = "Double" Then
                    rbtn_DoubleSF.Checked = True
                Else
                    rbtn_DoubleSF.Checked = False
                End If

                If FormType = "AP" AndAlso IsNumeric(Comp.ApLinesSF) Then
                    cbox_NumLinesSF.Text = Comp.ApLinesSF
                Else
                    cbox_NumLinesSF.SelectedIndex = -1
                End If

                If FormType = "AR" AndAlso Comp.ArLinesSF = "Normal" Then
                    rbtn_NormalSF.Checked = True
                ElseIf FormType = "AR" Then
                    rbtn_NormalSF.Checked = False
                End If
                If FormType = "AR" AndAlso Comp.ArLinesSF = "Double" Then
                    rbtn_DoubleSF.Checked = True
                ElseIf FormType = "AR" Then
                    rbtn_DoubleSF.Checked = False
                End If

                If FormType = "AR" AndAlso IsNumeric(Comp.ArLinesSF) Then
                    cbox_NumLinesSF.Text = Comp.ArLinesSF
                ElseIf FormType = "AR" Then
                    cbox_NumLinesSF.SelectedIndex = -1
                End If

            ElseIf rbtn_Name = "rbtn_DoubleFin" Then
                ' This is the same restore again, using ApLinesFin and ArLinesFin on the Fin
                ' controls.
                If FormType = "AP" AndAlso Comp.ApLinesFin = "Normal" Then
                    rbtn_NormalFin.Checked = True
                Else
                    rbtn_NormalFin.Checked = False
                End If
                If FormType = "AP" AndAlso Comp.ApLinesFin = "Double" Then
                    rbtn_DoubleFin.Checked = True
                Else
                    rbtn_DoubleFin.Checked = False
                End If

                If FormType = "AP" AndAlso IsNumeric(Comp.ApLinesFin) Then
                    cbox_NumLinesFin.Text = Comp.ApLinesFin
                Else
                    cbox_NumLinesFin.SelectedIndex = -1
                End If

                If FormType = "AR" AndAlso Comp.ArLinesFin = "Normal" Then
                    rbtn_NormalFin.Checked = True
                ElseIf FormType = "AR" Then
                    rbtn_NormalFin.Checked = False
                End If
                If FormType = "AR" AndAlso Comp.ArLinesFin = "Double" Then
                    rbtn_DoubleFin.Checked = True
                ElseIf FormType = "AR" Then
                    rbtn_DoubleFin.Checked = False
                End If

                If FormType = "AR" AndAlso IsNumeric(Comp.ArLinesFin) Then
                    cbox_NumLinesFin.Text = Comp.ArLinesFin
                ElseIf FormType = "AR" Then
                    cbox_NumLinesFin.SelectedIndex = -1
                End If

            Else
                If tpAutoTest Then MsgBox("ERROR")
            End If

            ' DisableReset is cleared only after every control is restored. Left True, it would
            ' make all later changes in these handlers return without effect.
            DisableReset = False
        Else
            ' This branch is reached for any dialog result other than OK or Cancel. Nothing is
            ' changed or reset, but the result is still logged below.
            MsgBox("Internal Error! Invalid UserResponce in <" & StepDescription & ">" & vbCrLf & vbCrLf & "UserResponce = " & CStr(UserResponce))
        End If

        ' This runs on every path past the early exits, including the automatic OK during loading
        ' and Cancel.
        Call UA.AddNewUserActivity(StepDescription, UserResponce)
    End Sub
#End Region

#Region "cbox_NumLines_SelectedIndexChanged"
    ''' <summary>
    ''' Mirrors rbtn_Double_CheckedChanged for the three number-of-lines lists: choosing a count
    ''' replaces the Normal or Double choice for that group, with the same prompt, save and reset
    ''' logic.
    ''' </summary>
    Private Sub cbox_NumLines_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbox_NumLinesFin.SelectedIndexChanged, cbox_NumLinesSes.SelectedIndexChanged, cbox_NumLinesSF.SelectedIndexChanged
        Dim cbox_Name As String
        cbox_Name = CType(sender, System.Windows.Forms.ComboBox).Name

        ' A negative index means the list was cleared, as rbtn_Double_CheckedChanged and the
        ' Cancel branches do with SelectedIndex = -1. Such an event is ignored, so clearing a list
        ' never prompts, saves or logs.
        If cbox_Name = "cbox_NumLinesSes" Then
            If cbox_NumLinesSes.SelectedIndex < 0 Then Exit Sub
        ElseIf cbox_Name = "cbox_NumLinesSF" Then
            If cbox_NumLinesSF.SelectedIndex < 0 Then Exit Sub
        ElseIf cbox_Name = "cbox_NumLinesFin" Then
            If cbox_NumLinesFin.SelectedIndex < 0 Then Exit Sub
        Else
            If tpAutoTest Then MsgBox("ERROR in cbox_NumLines_SelectedIndexChanged")
        End If

        Dim UserResponce As DialogResult = DialogResult.None
        Dim StepDescription As String = "User specified number of lines has been selected"
        If DisableReset = True Then Exit Sub

        If sp_FormIsLoading(FormNum) = True Then
            UserResponce = Windows.Forms.DialogResult.OK
        Else
            If UserResponce <> DialogResult.Cancel Then

                If spDisSaveMsg1 = True Then
                    UserResponce = DialogResult.OK
                Else
                    Dim DontDisplayMsgAgain(0) As Boolean
                    Dim frmSC2 As New frm_SaveConfirm2(Me.Name & FormType, "N/A", StepDescription, DontDisplayMsgAgain)
                    UserResponce = frmSC2.ShowDialog()
                    frmSC2.Dispose()

                    If DontDisplayMsgAgain(0) = True Then spDisSaveMsg1 = True
                End If
            End If
        End If

        If UserResponce = Windows.Forms.DialogResult.OK Then

            'Change associate fields depending on ComboBox
            If cbox_Name = "cbox_NumLinesSes" Then
                ' Unchecking both buttons raises rbtn_Double_CheckedChanged, which returns because
                ' the Double button is not checked. The populate lists are then disabled, the
                ' reverse of what that handler does on OK.
                rbtn_NormalSes.Checked = False
                rbtn_DoubleSes.Checked = False
                cbox_1stPopulateSes.Enabled = False
                cbox_2ndPopulateSes.Enabled = False

            ElseIf cbox_Name = "cbox_NumLinesSF" Then
                rbtn_NormalSF.Checked = False
                rbtn_DoubleSF.Checked = False
                cbox_1stPopulateSF.Enabled = False
                cbox_2ndPopulateSF.Enabled = False

            ElseIf cbox_Name = "cbox_NumLinesFin" Then
                rbtn_NormalFin.Checked = False
                rbtn_DoubleFin.Checked = False
                cbox_1stPopulateFin.Enabled = False
                cbox_2ndPopulateFin.Enabled = False

            Else
                If tpAutoTest Then MsgBox("ERROR in cbox_NumLines_SelectedIndexChanged")
            End If

            DisplayWorkerBoxes()

            ' As with the radio buttons, saving happens only when the change was not made during
            ' loading.
            If sp_FormIsLoading(FormNum) = False Then
                Comp.FormIsSaved(FormNum) = True
                SaveFirstTimeDefaultValues()
                WriteCompFile(sp_CompFileName)
            End If

            DumpListSnapShot()
            lbl_Session(1).Focus()

        ElseIf UserResponce = DialogResult.Cancel Then
            ' Cancel restores the group exactly as rbtn_Double_CheckedChanged does, so the list
            ' goes back to the stored number or to -1 and the buttons to the stored Normal or
            ' Double state.
            DisableReset = True

            If cbox_Name = "cbox_NumLinesSes" Then
                If FormType = "AP" AndAlso Comp.ApLinesSes = "Normal" Then
                    rbtn_NormalSes.Checked = True
                Else
                    rbtn_NormalSes.Checked = False
                End If
                If FormType = "AP" AndAlso Comp.ApLinesSes = "Double" Then
                    rbtn_DoubleSes.Checked = True
                Else
                    rbtn_DoubleSes.Checked = False
                End If

                If FormType = "AP" AndAlso IsNumeric(Comp.ApLinesSes) Then
                    cbox_NumLinesSes.Text = Comp.ApLinesSes
                Else
                    cbox_NumLinesSes.SelectedIndex = -1
                End If

                If FormType = "AR" AndAlso Comp.ArLinesSes = "Normal" Then
                    rbtn_NormalSes.Checked = True
                ElseIf FormType = "AR" Then
                    rbtn_NormalSes.Checked = False
                End If
                If FormType = "AR" AndAlso Comp.ArLinesSes = "Double" Then
                    rbtn_DoubleSes.Checked = True
                ElseIf FormType = "AR" Then
                    rbtn_DoubleSes.Checked = False
                End If

                If FormType = "AR" AndAlso IsNumeric(Comp.ArLinesSes) Then
                    cbox_NumLinesSes.Text = Comp.ArLinesSes
                ElseIf FormType = "AR" Then
                    cbox_NumLinesSes.SelectedIndex = -1
                End If

            ElseIf cbox_Name = "cbox_NumLinesSF" Then
                If FormType = "AP" AndAlso Comp.ApLinesSF = "Normal" Then
                    rbtn_NormalSF.Checked = True
                Else
                    rbtn_NormalSF.Checked = False
                End If
                If FormType = "AP" AndAlso Comp.ApLinesSF = "Double" Then
                    rbtn_DoubleSF.Checked = True
                Else
                    rbtn_DoubleSF.Checked = False
                End If

                If FormType = "AP" AndAlso IsNumeric(Comp.ApLinesSF) Then
                    cbox_NumLinesSF.Text = Comp.ApLinesSF
                Else
                    cbox_NumLinesSF.SelectedIndex = -1
                End If

                If FormType = "AR" AndAlso Comp.ArLinesSF = "Normal" Then
                    rbtn_NormalSF.Checked = True
                ElseIf FormType = "AR" Then
                    rbtn_NormalSF.Checked = False
                End If
                If FormType = "AR" AndAlso Comp.ArLinesSF = "Double" Then
                    rbtn_DoubleSF.Checked = True
                ElseIf FormType = "AR" Then
                    rbtn_DoubleSF.Checked = False
                End If

                If FormType = "AR" AndAlso IsNumeric(Comp.ArLinesSF) Then
                    cbox_NumLinesSF.Text = Comp.ArLinesSF
                ElseIf FormType = "AR" Then
                    cbox_NumLinesSF.SelectedIndex = -1
                End If

            ElseIf cbox_Name = "cbox_NumLinesFin" Then
                If FormType = "AP" AndAlso Comp.ApLinesFin = "Normal" Then
                    rbtn_NormalFin.Checked = True
                Else
                    rbtn_NormalFin.Checked = False
                End If
                If FormType = "AP" AndAlso Comp.ApLinesFin = "Double" Then
                    rbtn_DoubleFin.Checked = True
                Else
                    rbtn_DoubleFin.Checked = False
                End If

                If FormType = "AP" AndAlso IsNumeric(Comp.ApLinesFin) Then
                    cbox_NumLinesFin.Text = Comp.ApLinesFin
                Else
                    cbox_NumLinesFin.SelectedIndex = -1
                End If

                If FormType = "AR" AndAlso Comp.ArLinesFin = "Normal" Then
                    rbtn_NormalFin.Checked = True
                ElseIf FormType = "AR" Then
                    rbtn_NormalFin.Checked = False
                End If
                If FormType = "AR" AndAlso Comp.ArLinesFin = "Double" Then
                    rbtn_DoubleFin.Checked = True
                ElseIf FormType = "AR" Then
                    rbtn_DoubleFin.Checked = False
                End If

                If FormType = "AR" AndAlso IsNumeric(Comp.ArLinesFin) Then
                    cbox_NumLinesFin.Text = Comp.ArLinesFin
                ElseIf FormType = "AR" Then
                    cbox_NumLinesFin.SelectedIndex = -1
                End If

            Else
                If tpAutoTest Then MsgBox("ERROR in cbox_NumLines_SelectedIndexChanged")
            End If

            ' The guard is lowered again only after the whole group is restored.
            DisableReset = False
        Else
            MsgBox("Internal Error! Invalid UserResponce in <" & StepDescription & ">" & vbCrLf & vbCrLf & "UserResponce = " & CStr(UserResponce))
        End If

        ' Logged for OK, for Cancel and for the internal-error case alike.
        Call UA.AddNewUserActivity(StepDescription, UserResponce)
    End Sub
#End Region

#Region "cbox_1stPopulateSes_SelectedIndexChanged"
    Private Sub cbox_1stPopulateSes_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbox_1stPopulateSes.SelectedIndexChanged
        If sp_FormIsLoading(FormNum) = True Then Exit Sub

        Dim UserResponce As DialogResult = DialogResult.None
        Dim StepDescription As String = "1stPopulateSes has been updated"
        If DisableReset = True Then Exit Sub

        'Check to see if data is about to be lost
        If InfoWillBeOverwritten("Ses", 1, MaxNumLinesSes) = True Then
            UserResponce = gpMsgBox("Information for the Sessions in lines 1 to " & CStr(MaxNumLinesSes) & " will be deleted and overwritten with new information." & vbCrLf & vbCrLf & _
                                    "Please confirm by pressing the OK button or Cancel to abort.", "Overwrite Existing Info", gpMsgBoxButtons.OKCancel, gpMsgBoxIcon.Warning, 1)
        End If

        ' None (no warning shown) and OK from the warning both go on to the spDisSaveMsg1 check or
        ' frm_SaveConfirm2.
        If UserResponce = DialogResult.Cancel Then
            'Do nothing
        ElseIf spDisSaveMsg1 = True Then
            UserResponce = DialogResult.OK
        Else
            Dim DontDisplayMsgAgain(0) As Boolean
            Dim frmSC2 As New frm_SaveConfirm2(Me.Name & FormType, "N/A", StepDescription, DontDisplayMsgAgain)
            UserResponce = frmSC2.ShowDialog()
            frmSC2.Dispose()

            If DontDisplayMsgAgain(0) = True Then spDisSaveMsg1 = True
        End If

        If UserResponce = Windows.Forms.DialogResult.OK Then

            ' The boxes are redrawn and SaveFirstTimeDefaultValues runs before the team boxes are
            ' cleared and refilled.
            DisplayWorkerBoxes()
            SaveFirstTimeDefaultValues()

            'Reset all of the fields being filled in by cbox_1stPopulateSes_SelectedIndexChanged
            For c1 As Integer = 1 To Comp.LastSession
                For c2 As Integer = 1 To wwNumHeats(c1)
                    For c3 As Integer = 1 To MaxNumLinesSes
                        tbox_Team(c1, c2, c3).Text = ""
                    Next
                Next
            Next

            FillInNamesSes("Normal", cbox_1stPopulateSes.SelectedIndex)

            ' No loading check is needed before writing, because the handler already returned
            ' during loading.
            Comp.FormIsSaved(FormNum) = True
            WriteCompFile(sp_CompFileName)
            DumpListSnapShot()
            lbl_Session(1).Focus()

        ElseIf UserResponce = DialogResult.Cancel Then
            ' Cancel sets the list back to the index stored in Comp for the form type.
            ' DisableReset makes the SelectedIndexChanged raised by that assignment return at
            ' once.
            DisableReset = True
            If FormType = "AP" Then cbox_1stPopulateSes.SelectedIndex = Comp.ApDistSesNormal
            If FormType = "AR" Then cbox_1stPopulateSes.SelectedIndex = Comp.ArDistSesNormal
            DisableReset = False
        Else
            MsgBox("Internal Error! Invalid UserResponce in <" & StepDescription & ">" & vbCrLf & vbCrLf & "UserResponce = " & CStr(UserResponce))
        End If

        Call UA.AddNewUserActivity(StepDescription, UserResponce)
    End Sub
#End Region

#Region "cbox_2ndPopulateSes_SelectedIndexChanged"
    Private Sub cbox_2ndPopulateSes_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbox_2ndPopulateSes.SelectedIndexChanged
        If sp_FormIsLoading(FormNum) = True Then Exit Sub
        If sp_FormIsLoading(FormNum) = True Then Exit Sub

        Dim UserResponce As DialogResult = DialogResult.None
        Dim StepDescription As String = "2ndPopulateSes has been updated"
        If DisableReset = True Then Exit Sub

        'Check to see if data is about to be lost
        If InfoWillBeOverwritten("Ses", MaxNumLinesSes + 1, 2 * MaxNumLinesSes) = True Then
            UserResponce = gpMsgBox("Information for the Sessions in lines " & CStr(MaxNumLinesSes + 1) & " to " & CStr(2 * MaxNumLinesSes) & " will be deleted and overwritten with new information." & vbCrLf & vbCrLf & _
                                    "Please confirm by pressing the OK button or Cancel to abort.", "Overwrite Existing Info", gpMsgBoxButtons.OKCancel, gpMsgBoxIcon.Warning, 1)
        End If

        ' As in the first populate handler, None or OK from the warning still leads to the save
        ' confirmation, and Cancel skips it.
        If UserResponce = DialogResult.Cancel Then
            'Do nothing
        ElseIf spDisSaveMsg1 = True Then
            UserResponce = DialogResult.OK
        Else
            Dim DontDisplayMsgAgain(0) As Boolean
            Dim frmSC2 As New frm_SaveConfirm2(Me.Name & FormType, "N/A", StepDescription, DontDisplayMsgAgain)
            UserResponce = frmSC2.ShowDialog()
            frmSC2.Dispose()

            If DontDisplayMsgAgain(0) = True Then spDisSaveMsg1 = True
        End If

        If UserResponce = Windows.Forms.DialogResult.OK Then

            DisplayWorkerBoxes()
            SaveFirstTimeDefaultValues()

            'Reset all of the fields being filled in by cbox_2ndPopulateSes_SelectedIndexChanged
            For c1 As Integer = 1 To Comp.LastSession
                For c2 As Integer = 1 To wwNumHeats(c1)
                    For c3 As Integer = MaxNumLinesSes + 1 To 2 * MaxNumLinesSes
                        tbox_Team(c1, c2, c3).Text = ""
                    Next
                Next
            Next

            ' FillInNamesSes is called with Double, the label this handler pairs with the upper
            ' range, and the newly selected index.
            FillInNamesSes("Double", cbox_2ndPopulateSes.SelectedIndex)

            Comp.FormIsSaved(FormNum) = True
            WriteCompFile(sp_CompFileName)
            DumpListSnapShot()
            lbl_Session(1).Focus()

        ElseIf UserResponce = DialogResult.Cancel Then
            ' Cancel restores the list from ApDistSesDouble or ArDistSesDouble, with the guard up
            ' so the assignment does not prompt again.
            DisableReset = True
            If FormType = "AP" Then cbox_2ndPopulateSes.SelectedIndex = Comp.ApDistSesDouble
            If FormType = "AR" Then cbox_2ndPopulateSes.SelectedIndex = Comp.ArDistSesDouble
            DisableReset = False
        Else
            MsgBox("Internal Error! Invalid UserResponce in <" & StepDescription & ">" & vbCrLf & vbCrLf & "UserResponce = " & CStr(UserResponce))
        End If

        ' Logged on every path past the loading and DisableReset exits.
        Call UA.AddNewUserActivity(StepDescription, UserResponce)
    End Sub
#End Region

End Class
