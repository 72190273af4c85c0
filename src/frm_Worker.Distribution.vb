Option Strict On
Option Explicit On

Imports System.IO

Partial Public Class frm_Worker
    Inherits System.Windows.Forms.Form

#Region " Distribute Teams Combo Box Changes "

    Private Sub cbox_1stPopulateSF_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbox_1stPopulateSF.SelectedIndexChanged

        'Return if the form is LOADING
        If sp_FormIsLoading(FormNum) Then Exit Sub

        'Declare and initialize variables
        Dim UserResponce As DialogResult = DialogResult.None
        ' The same activity text is logged whether the change is applied or cancelled, together
        ' with the response.
        Dim UserActivity As String = "1stPopulateSF has been updated"

        ' This check lets a SelectedIndex change made in code be ignored. It is the guard that the
        ' Cancel branch below depends on when it restores the previous selection.
        If Not DisableReset Then
            'Display a message box to confirm the ReDim procedure if it is needed            
            If InfoWillBeOverwritten("SF", 1, MaxNumLinesSF) Then
                Dim MessageBoxTitle As String = "Overwrite Existing Info"
                Dim MessageBoxPart1 As String = "Information for the Semi-Finals in lines 1 to " & MaxNumLinesSF & " will be deleted and overwritten with new information." & vbCrLf & vbCrLf
                Dim MessageBoxPart2 As String = "Please confirm by pressing the OK button or Cancel to abort."
                UserResponce = gpMsgBox(MessageBoxPart1 & MessageBoxPart2, MessageBoxTitle, gpMsgBoxButtons.OKCancel, gpMsgBoxIcon.Warning, 1)
            End If

            ' UserResponce is still None when nothing would be overwritten, so the save
            ' confirmation is shown. It is skipped only when the user cancelled the overwrite
            ' warning above.
            If UserResponce <> DialogResult.Cancel Then
                'Display message if required
                If spDisSaveMsg1 Then
                    UserResponce = DialogResult.OK
                Else
                    ' The dialog receives a one-element array and writes the "do not show again"
                    ' choice into element 0. Once spDisSaveMsg1 is set, every later change on this
                    ' form is treated as OK without asking.
                    Dim DoNotShow(0) As Boolean
                    Dim SaveConfirm2F As New frm_SaveConfirm2(Me.Name & FormType, "N/A", UserActivity, DoNotShow)
                    UserResponce = SaveConfirm2F.ShowDialog()

                    SaveConfirm2F.Dispose()
                    If DoNotShow(0) Then spDisSaveMsg1 = True
                End If
            End If

            ' Only OK applies the change and only Cancel restores the combo box. Any other result
            ' falls through to the internal error message, but it is still logged below.
            If UserResponce = Windows.Forms.DialogResult.OK Then
                'Display the new Worker Boxes
                DisplayWorkerBoxes()

                'Update, save, and existing Default Values in the Registry or initilaize them if they were not there
                SaveFirstTimeDefaultValues()

                'Clear the Team Names in the appropriate Worker Boxes for this FormType
                For CurSemiFinal = Comp.FirstSemiFinal To Comp.LastSemiFinal
                    ' The old names are cleared before FillInNamesSF runs. Any line that the new
                    ' distribution leaves unfilled therefore ends up blank instead of keeping a
                    ' stale name.
                    For SF_Heat = 1 To wwNumHeats(CurSemiFinal)
                        For Line = 1 To MaxNumLinesSF
                            tbox_Team(CurSemiFinal, SF_Heat, Line).Text = ""
                        Next
                    Next
                Next

                'Update and Fill in <Team Names>
                FillInNamesSF("Normal", cbox_1stPopulateSF.SelectedIndex)

                'Save the information to the comp file and write it to disk
                FormIsSaved(FormNum) = True
                ' FormIsSaved is set before the file is written. The snapshot is taken after the
                ' write, so it reflects the saved state.
                WriteCompFile(sp_CompFileName)
                DumpListSnapShot()
                ' Focus is moved away from the control that started the change.
                lbl_Session(1).Focus()
            ElseIf UserResponce = Windows.Forms.DialogResult.Cancel Then
                ' DisableReset is raised while the combo box is set back to its stored index. That
                ' assignment fires this handler again, and the flag makes the nested call do
                ' nothing, so it neither prompts nor saves nor logs.
                DisableReset = True
                'Reset the Combo Box to CompInfo.DistributeTo
                If FormType = "AP" Then cbox_1stPopulateSF.SelectedIndex = ApDistSFNormal
                If FormType = "AR" Then cbox_1stPopulateSF.SelectedIndex = ArDistSFNormal
                DisableReset = False
            Else
                'Display error message if UserResponce is invalid
                MsgBox("Internal Error! Invalid UserResponce in <" & UserActivity & ">" & vbCrLf & vbCrLf & "UserResponce = " & UserResponce)
            End If

            'Update User_Activity file
            UA.AddNewUserActivity(UserActivity, UserResponce)
        End If

    End Sub

    Private Sub cbox_2ndPopulateSF_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbox_2ndPopulateSF.SelectedIndexChanged

        'Return if the form is LOADING
        If sp_FormIsLoading(FormNum) Then Exit Sub

        'Declare and initialize variables
        Dim UserResponce As DialogResult = DialogResult.None
        Dim UserActivity As String = "2ndPopulateSF has been updated"

        If Not DisableReset Then
            'Display a message box to confirm the ReDim procedure if it is needed
            If InfoWillBeOverwritten("SF", MaxNumLinesSF + 1, 2 * MaxNumLinesSF) Then
                Dim MessageBoxTitle As String = "Overwrite Existing Info"
                Dim MessageBoxPart1 As String = "Information for the Semi-Finals in lines " & MaxNumLinesSF + 1 & " to " & 2 * MaxNumLinesSF & " will be deleted and overwritten with new information." & vbCrLf & vbCrLf
                Dim MessageBoxPart2 As String = "Please confirm by pressing the OK button or Cancel to abort."
                UserResponce = gpMsgBox(MessageBoxPart1 & MessageBoxPart2, MessageBoxTitle, gpMsgBoxButtons.OKCancel, gpMsgBoxIcon.Warning, 1)
            End If

            If UserResponce <> DialogResult.Cancel Then
                'Display message if required
                If spDisSaveMsg1 Then
                    UserResponce = DialogResult.OK
                Else
                    Dim DoNotShow(0) As Boolean
                    Dim SaveConfirm2F As New frm_SaveConfirm2(Me.Name & FormType, "N/A", UserActivity, DoNotShow)
                    UserResponce = SaveConfirm2F.ShowDialog()

                    SaveConfirm2F.Dispose()
                    If DoNotShow(0) Then spDisSaveMsg1 = True
                End If
            End If

            If UserResponce = Windows.Forms.DialogResult.OK Then
                'Display the new Worker Boxes
                DisplayWorkerBoxes()

                'Update, save, and existing Default Values in the Registry or initilaize them if they were not there
                SaveFirstTimeDefaultValues()

                'Clear the Team Names in the appropriate Worker Boxes for this FormType
                For CurSemiFinal = Comp.FirstSemiFinal To Comp.LastSemiFinal
                    For SF_Heat = 1 To wwNumHeats(CurSemiFinal)
                        For Line = MaxNumLinesSF + 1 To 2 * MaxNumLinesSF
                            tbox_Team(CurSemiFinal, SF_Heat, Line).Text = ""
                        Next
                    Next
                Next

                'Update and Fill in <Team Names>
                FillInNamesSF("Double", cbox_2ndPopulateSF.SelectedIndex)

                'Save the information to the comp file and write it to disk
                FormIsSaved(FormNum) = True
                WriteCompFile(sp_CompFileName)
                DumpListSnapShot()
                lbl_Session(1).Focus()
            ElseIf UserResponce = Windows.Forms.DialogResult.Cancel Then
                ' As with the first semi-final box, the flag stops the restored selection from
                ' re-entering this handler.
                DisableReset = True
                'Reset the Combo Box to CompInfo.DistributeTo
                If FormType = "AP" Then cbox_2ndPopulateSF.SelectedIndex = ApDistSFDouble
                If FormType = "AR" Then cbox_2ndPopulateSF.SelectedIndex = ArDistSFDouble
                DisableReset = False
            Else
                'Display error message if UserResponce is invalid
                MsgBox("Internal Error! Invalid UserResponce in <" & UserActivity & ">" & vbCrLf & vbCrLf & "UserResponce = " & UserResponce)
            End If

            'Update User_Activity file
            UA.AddNewUserActivity(UserActivity, UserResponce)
        End If

    End Sub

    Private Sub cbox_1stPopulateFin_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbox_1stPopulateFin.SelectedIndexChanged

        'Return if the form is LOADING
        If sp_FormIsLoading(FormNum) Then Exit Sub

        'Declare and initialize variables
        Dim UserResponce As DialogResult = DialogResult.None
        Dim UserActivity As String = "1stPopulateFin has been updated"

        If Not DisableReset Then
            'Display a message box to confirm the ReDim procedure if it is needed
            If InfoWillBeOverwritten("Fin", 1, MaxNumLinesFin) Then
                Dim MessageBoxTitle As String = "Overwrite Existing Info"
                Dim MessageBoxPart1 As String = "Information for the Finals in lines 1 to " & MaxNumLinesFin & " will be deleted and overwritten with new information." & vbCrLf & vbCrLf
                Dim MessageBoxPart2 As String = "Please confirm by pressing the OK button or Cancel to abort."
                UserResponce = gpMsgBox(MessageBoxPart1 & MessageBoxPart2, MessageBoxTitle, gpMsgBoxButtons.OKCancel, gpMsgBoxIcon.Warning, 1)
            End If

            If UserResponce <> DialogResult.Cancel Then
                'Display message if required
                If spDisSaveMsg1 Then
                    UserResponce = DialogResult.OK
                Else
                    Dim DoNotShow(0) As Boolean
                    Dim SaveConfirm2F As New frm_SaveConfirm2(Me.Name & FormType, "N/A", UserActivity, DoNotShow)
                    UserResponce = SaveConfirm2F.ShowDialog()

                    SaveConfirm2F.Dispose()
                    If DoNotShow(0) Then spDisSaveMsg1 = True
                End If
            End If

            If UserResponce = Windows.Forms.DialogResult.OK Then
                'Display the new Worker Boxes
                DisplayWorkerBoxes()

                'Update, save, and existing Default Values in the Registry or initilaize them if they were not there
                SaveFirstTimeDefaultValues()

                'Clear the Team Names in the appropriate Worker Boxes for this FormType
                For CurFinal = Comp.FirstFinal To Comp.LastFinal
                    For Fin_Heat = 1 To wwNumHeats(CurFinal)
                        For Line = 1 To MaxNumLinesFin
                            tbox_Team(CurFinal, Fin_Heat, Line).Text = ""
                        Next
                    Next
                Next

                'Update and Fill in <Team Names>
                FillInNamesFin("Normal", cbox_1stPopulateFin.SelectedIndex)

                'Save the information to the comp file and write it to disk
                FormIsSaved(FormNum) = True
                WriteCompFile(sp_CompFileName)
                DumpListSnapShot()
                lbl_Session(1).Focus()
            ElseIf UserResponce = Windows.Forms.DialogResult.Cancel Then
                ' As above, this suppresses the re-entrant SelectedIndexChanged while the finals
                ' box is restored.
                DisableReset = True
                'Reset the Combo Box to CompInfo.DistributeTo
                If FormType = "AP" Then cbox_1stPopulateFin.SelectedIndex = ApDistFinNormal
                If FormType = "AR" Then cbox_1stPopulateFin.SelectedIndex = ArDistFinNormal
                DisableReset = False
            Else
                'Display error message if UserResponce is invalid
                MsgBox("Internal Error! Invalid UserResponce in <" & UserActivity & ">" & vbCrLf & vbCrLf & "UserResponce = " & UserResponce)
            End If

            'Update User_Activity file
            UA.AddNewUserActivity(UserActivity, UserResponce)
        End If

    End Sub

    Private Sub cbox_2ndPopulateFin_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbox_2ndPopulateFin.SelectedIndexChanged

        'Return if the form is LOADING
        If sp_FormIsLoading(FormNum) Then Exit Sub

        'Declare and initialize variables
        Dim UserResponce As DialogResult = DialogResult.None
        Dim UserActivity As String = "2ndPopulateFin has been updated"

        If Not DisableReset Then
            'Display a message box to confirm the ReDim procedure if it is needed
            If InfoWillBeOverwritten("Fin", MaxNumLinesFin + 1, 2 * MaxNumLinesFin) Then
                Dim MessageBoxTitle As String = "Overwrite Existing Info"
                Dim MessageBoxPart1 As String = "Information for the Finals in lines " & MaxNumLinesFin + 1 & " to " & 2 * MaxNumLinesFin & " will be deleted and overwritten with new information." & vbCrLf & vbCrLf
                Dim MessageBoxPart2 As String = "Please confirm by pressing the OK button or Cancel to abort."
                UserResponce = gpMsgBox(MessageBoxPart1 & MessageBoxPart2, MessageBoxTitle, gpMsgBoxButtons.OKCancel, gpMsgBoxIcon.Warning, 1)
            End If

            If UserResponce <> DialogResult.Cancel Then
                'Display message if required
                If spDisSaveMsg1 Then
                    UserResponce = DialogResult.OK
                Else
                    Dim DoNotShow(0) As Boolean
                    Dim SaveConfirm2F As New frm_SaveConfirm2(Me.Name & FormType, "N/A", UserActivity, DoNotShow)
                    UserResponce = SaveConfirm2F.ShowDialog()

                    SaveConfirm2F.Dispose()
                    If DoNotShow(0) Then spDisSaveMsg1 = True
                End If
            End If

            If UserResponce = Windows.Forms.DialogResult.OK Then
                'Display the new Worker Boxes
                DisplayWorkerBoxes()

                'Update, save, and existing Default Values in the Registry or initilaize them if they were not there
                SaveFirstTimeDefaultValues()

                'Clear the Team Names in the appropriate Worker Boxes for this FormType
                For CurFinal = Comp.FirstFinal To Comp.LastFinal
                    For Fin_Heat = 1 To wwNumHeats(CurFinal)
                        For Line = MaxNumLinesFin + 1 To 2 * MaxNumLinesFin
                            tbox_Team(CurFinal, Fin_Heat, Line).Text = ""
                        Next
                    Next
                Next

                'Update and Fill in <Team Names>
                FillInNamesFin("Double", cbox_2ndPopulateFin.SelectedIndex)

                'Save the information to the comp file and write it to disk
                FormIsSaved(FormNum) = True
                WriteCompFile(sp_CompFileName)
                DumpListSnapShot()
                lbl_Session(1).Focus()
            ElseIf UserResponce = Windows.Forms.DialogResult.Cancel Then
                ' As above, this suppresses the re-entrant SelectedIndexChanged while the second
                ' finals box is restored.
                DisableReset = True
                'Reset the Combo Box to CompInfo.DistributeTo
                If FormType = "AP" Then cbox_2ndPopulateFin.SelectedIndex = ApDistFinDouble
                If FormType = "AR" Then cbox_2ndPopulateFin.SelectedIndex = ArDistFinDouble
                DisableReset = False
            Else
                'Display error message if UserResponce is invalid
                MsgBox("Internal Error! Invalid UserResponce in <" & UserActivity & ">" & vbCrLf & vbCrLf & "UserResponce = " & UserResponce)
            End If

            'Update User_Activity file
            UA.AddNewUserActivity(UserActivity, UserResponce)
        End If

    End Sub

#End Region

#Region " Delete and Reset Button Click Handelers "

    Private Sub btn_DeleteContent_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_DeleteSF.Click, btn_DeleteFin.Click, btn_DeleteSes.Click

        'Declare and initialize variables
        Dim UserResponce As DialogResult = DialogResult.None
        Dim UserActivity As String = "Delete Content has been selected."
        ' The button name chooses both the wording of the warning and which range of rounds is
        ' cleared. A renamed button would match no branch.
        Dim btn_Name As String = CType(sender, Button).Name
        Dim SFF As String = Nothing
        If btn_Name = "btn_DeleteSes" Then
            SFF = "Sessions"
        ElseIf btn_Name = "btn_DeleteSF" Then
            SFF = "Semi-Finals"
        ElseIf btn_Name = "btn_DeleteFin" Then
            SFF = "Finals"
        End If

        Dim MessageBoxTitle As String = "Delete Content"
        Dim MessageBoxPart1 As String = "All the Content for the " & SFF & " will be permanently deleted." & vbCrLf & vbCrLf
        Dim MessageBoxPart2 As String = "Please confirm by pressing the OK button or Cancel to abort."
        UserResponce = gpMsgBox(MessageBoxPart1 & MessageBoxPart2, MessageBoxTitle, gpMsgBoxButtons.OKCancel, gpMsgBoxIcon.Warning, 1)

        'If UserResponce = No then DO NOT DO ANYTHING and Exit this Sub Procedure
        If UserResponce = Windows.Forms.DialogResult.No Then Exit Sub

        'Return if the form is LOADING
        If sp_FormIsLoading(FormNum) Then
            UserResponce = Windows.Forms.DialogResult.OK
            'return if the user chooses to cancel the action
        ElseIf UserResponce <> Windows.Forms.DialogResult.Cancel Then
            'display message if required
            If spDisSaveMsg1 Then
                UserResponce = DialogResult.OK
            Else
                Dim DoNotShow(0) As Boolean
                Dim SaveConfirm2F As New frm_SaveConfirm2(Me.Name & FormType, "N/A", UserActivity, DoNotShow)
                UserResponce = SaveConfirm2F.ShowDialog()

                SaveConfirm2F.Dispose()
                If DoNotShow(0) Then spDisSaveMsg1 = True
            End If
        End If

        If UserResponce = Windows.Forms.DialogResult.OK Then
            'Clear the Team Names in ALL the Worker Boxes for this FormType
            If btn_Name = "btn_DeleteSes" Then
                'Clear Team Names in [Ses]
                For Session = 1 To NumSessions
                    For Heat = 1 To wwNumHeats(Session)
                        ' Every created text box line is cleared, not just the lines in use. The
                        ' empty text is also copied into AP or AR so the stored names match the
                        ' screen before the file is written.
                        For Line = 1 To wwNumCreatedTextBoxLines
                            tbox_Team(Session, Heat, Line).Text = ""
                            If FormType = "AP" Then
                                AP(Session, Heat, Line) = tbox_Team(Session, Heat, Line).Text
                            End If
                            If FormType = "AR" Then
                                AR(Session, Heat, Line) = tbox_Team(Session, Heat, Line).Text
                            End If
                        Next
                    Next
                Next
            ElseIf btn_Name = "btn_DeleteSF" Then
                'Clear Team Names in (SF)s
                For CurSemiFinal = NumSessions + 1 To NumSessions + NumSemiFinals
                    For SF_Heat = 1 To wwNumHeats(CurSemiFinal)
                        For Line = 1 To wwNumCreatedTextBoxLines
                            tbox_Team(CurSemiFinal, SF_Heat, Line).Text = ""
                            If FormType = "AP" Then
                                AP(CurSemiFinal, SF_Heat, Line) = tbox_Team(CurSemiFinal, SF_Heat, Line).Text
                            End If
                            If FormType = "AR" Then
                                AR(CurSemiFinal, SF_Heat, Line) = tbox_Team(CurSemiFinal, SF_Heat, Line).Text
                            End If
                        Next
                    Next
                Next
            ElseIf btn_Name = "btn_DeleteFin" Then
                'Clear Team Names in (Fin)s
                For CurFinal = NumSessions + NumSemiFinals + 1 To NumSessions + NumSemiFinals + NumFinals
                    For Fin_Heat = 1 To wwNumHeats(CurFinal)
                        For Line = 1 To wwNumCreatedTextBoxLines
                            tbox_Team(CurFinal, Fin_Heat, Line).Text = ""
                            If FormType = "AP" Then
                                AP(CurFinal, Fin_Heat, Line) = tbox_Team(CurFinal, Fin_Heat, Line).Text
                            End If
                            If FormType = "AR" Then
                                AR(CurFinal, Fin_Heat, Line) = tbox_Team(CurFinal, Fin_Heat, Line).Text
                            End If
                        Next
                    Next
                Next
            Else
                If tpAutoTest Then MsgBox("Error")
            End If

            'Save the information to the comp file and write it to disk
            FormIsSaved(FormNum) = True
            ' Default values are saved before the competition file is written, the same order used
            ' by the other handlers.
            SaveFirstTimeDefaultValues()
            WriteCompFile(sp_CompFileName)
            DumpListSnapShot()
            lbl_Session(1).Focus()

        ElseIf UserResponce <> DialogResult.Cancel Then
            MsgBox("Internal Error! Invalid UserResponce in <" & UserActivity & ">" & vbCrLf & vbCrLf & "UserResponce = " & UserResponce)
        End If

        'Update User_Activity file
        UA.AddNewUserActivity(UserActivity, UserResponce)

    End Sub

    Private Sub btn_Reset_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_ResetSes.Click, btn_ResetSF.Click, btn_ResetFin.Click

        'Declare and initialize variables
        Dim UserResponce As DialogResult = DialogResult.None
        Dim UserActivity As String = "Updating Heats and Lines has been selected."
        Dim btn_Name As String = CType(sender, Button).Name
        If btn_Name = "btn_ResetSes" Then
        ElseIf btn_Name = "btn_ResetSF" Then
        ElseIf btn_Name = "btn_ResetFin" Then
        Else
            ' Only the three Update buttons are wired to this handler, so any other name reaches
            ' this message only during automated testing.
            If tpAutoTest Then MsgBox("ERROR in Sub btn_Reset_Click")
        End If

        'Changed the existing Ses, SF, or Fin Reset Buttons to say and perform Update instead of Reset.
        'Keep the names and IDs of the buttons where the same as an efficient method of minimalizing changes in this code. 
        'It also reduces the possibility of introducing unwanted errors by being to EXACT in making all the necessary changes!

        'Return if the form is LOADING
        If sp_FormIsLoading(FormNum) Then
            UserResponce = Windows.Forms.DialogResult.OK
            'return if the user chooses to cancel the action
        ElseIf UserResponce <> Windows.Forms.DialogResult.Cancel Then
            'display message if required
            If spDisSaveMsg1 Then
                UserResponce = DialogResult.OK
            Else
                Dim DoNotShow(0) As Boolean
                Dim SaveConfirm2F As New frm_SaveConfirm2(Me.Name & FormType, "N/A", UserActivity, DoNotShow)
                UserResponce = SaveConfirm2F.ShowDialog()

                SaveConfirm2F.Dispose()
                If DoNotShow(0) Then spDisSaveMsg1 = True
            End If
        End If

        If UserResponce = Windows.Forms.DialogResult.OK Then
            ' The overall maximum line count is recomputed across all rounds whichever button was
            ' pressed. The per-stage maximum below is recomputed only for the stage of that
            ' button.
            MaxNumLines = 0
            'calculate the MaxNumLines
            For Session = 1 To TotNumSessions()
                For Heat = 1 To NumHeats(Session)
                    If MaxNumLines < NumLines(Session, Heat) Then MaxNumLines = NumLines(Session, Heat)
                Next
            Next
            ' Each form type keeps its own copy of the maximum. Any FormType other than "AP" or
            ' "AR" leaves both copies unchanged.
            If FormType = "AP" Then ApMaxNumLines = MaxNumLines
            If FormType = "AR" Then ArMaxNumLines = MaxNumLines

            'determine the wwNumHeats and wwNumUsedTextBoxLines for the Form.
            If btn_Name = "btn_ResetSes" Then
                'Update the number of WorkerHeats array for the "Sessions" portion of this Worker Form
                For Session = 1 To LastSession()
                    ' wwNumHeats is refreshed before the loop below because that loop uses it as
                    ' its heat bound.
                    wwNumHeats(Session) = NumHeats(Session)
                Next

                'Update the WorkerNumUsedTextBoxLines() contents if needed and ReDim it to the new TotNumSessions and MaxNumHeats sizes
                For Session = 1 To LastSession()
                    For Heat = 1 To wwNumHeats(Session)
                        wwNumUsedTextBoxLines(Session, Heat) = NumLines(Session, Heat)
                    Next
                Next

                MaxNumLinesSes = 0
                For Session = 1 To LastSession()
                    For Heat = 1 To NumHeats(Session)
                        If MaxNumLinesSes < NumLines(Session, Heat) Then MaxNumLinesSes = NumLines(Session, Heat)
                    Next
                Next
                If FormType = "AP" Then ApMaxNumLinesSes = MaxNumLinesSes
                If FormType = "AR" Then ArMaxNumLinesSes = MaxNumLinesSes
            ElseIf btn_Name = "btn_ResetSF" Then

                'Update the number of WorkerHeats array for the "SF" portion of this Worker Form
                For CurSemiFinal = FirstSemiFinal() To LastSemiFinal()
                    wwNumHeats(CurSemiFinal) = NumHeats(CurSemiFinal)
                Next

                'Update the WorkerNumUsedTextBoxLines() contents if needed and ReDim it to the new TotNumSessions and MaxNumHeats sizes
                For CurSemiFinal = FirstSemiFinal() To LastSemiFinal()
                    For SF_Heat = 1 To wwNumHeats(CurSemiFinal)
                        wwNumUsedTextBoxLines(CurSemiFinal, SF_Heat) = NumLines(CurSemiFinal, SF_Heat)
                    Next
                Next

                MaxNumLinesSF = 0
                For CurSemiFinal = FirstSemiFinal() To LastSemiFinal()
                    For SF_Heat = 1 To NumHeats(CurSemiFinal)
                        If MaxNumLinesSF < NumLines(CurSemiFinal, SF_Heat) Then MaxNumLinesSF = NumLines(CurSemiFinal, SF_Heat)
                    Next
                Next
                If FormType = "AP" Then ApMaxNumLinesSF = MaxNumLinesSF
                If FormType = "AR" Then ArMaxNumLinesSF = MaxNumLinesSF
            ElseIf btn_Name = "btn_ResetFin" Then

                'Update the number of WorkerHeats array for the "Fin" portion of this Worker Form
                For CurFinal = FirstFinal() To LastFinal()
                    wwNumHeats(CurFinal) = NumHeats(CurFinal)
                Next

                'Update the WorkerNumUsedTextBoxLines() contents if needed and ReDim it to the new TotNumSessions and MaxNumHeats sizes
                For CurFinal = FirstFinal() To LastFinal()
                    For Fin_Heat = 1 To wwNumHeats(CurFinal)
                        wwNumUsedTextBoxLines(CurFinal, Fin_Heat) = NumLines(CurFinal, Fin_Heat)
                    Next
                Next

                MaxNumLinesFin = 0
                For CurFinal = FirstFinal() To LastFinal()
                    For Fin_Heat = 1 To NumHeats(CurFinal)
                        If MaxNumLinesFin < NumLines(CurFinal, Fin_Heat) Then MaxNumLinesFin = NumLines(CurFinal, Fin_Heat)
                    Next
                Next
                If FormType = "AP" Then ApMaxNumLinesFin = MaxNumLinesFin
                If FormType = "AR" Then ArMaxNumLinesFin = MaxNumLinesFin
            Else
                If tpAutoTest Then MsgBox("Error")
            End If

            'Update and Fill in <Team Names>
            PopulateDistributionComboBoxs()

            'Display the new Worker Boxes
            DisplayWorkerBoxes()

            'Save the information to the comp file and write it to disk
            FormIsSaved(FormNum) = True
            SaveFirstTimeDefaultValues()
            WriteCompFile(sp_CompFileName)
            DumpListSnapShot()
            lbl_Session(1).Focus()
        ElseIf UserResponce <> DialogResult.Cancel Then
            MsgBox("Internal Error! Invalid UserResponce in <" & UserActivity & ">" & vbCrLf & vbCrLf & "UserResponce = " & UserResponce)
        End If

        'Update User_Activity file
        UA.AddNewUserActivity(UserActivity, UserResponce)

    End Sub

#End Region

    Public Sub CommonHandler_tbox_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs)

        ' BulkAdd skips the per-box confirm-and-save while many boxes are filled at once.
        If BulkAdd Then Exit Sub

        Dim AN() As String = CType(sender, TextBox).AccessibleName.Split("."c)
        Dim CurSession As Integer = CInt(AN(0))
        Dim CurHeat As Integer = CInt(AN(1))
        Dim CurLine As Integer = CInt(AN(2))

        'Declare and initialize variables
        Dim UserResponce As DialogResult = DialogResult.None
        Dim UserActivity As String = "A text field has been added or updated"

        'Return if the text field is unchanged and the existing AP or AR matches the current Worker Field
        If FormType = "AP" AndAlso AP(CurSession, CurHeat, CurLine) = tbox_Team(CurSession, CurHeat, CurLine).Text Then Exit Sub
        If FormType = "AR" AndAlso AR(CurSession, CurHeat, CurLine) = tbox_Team(CurSession, CurHeat, CurLine).Text Then Exit Sub

        'Display message if required
        If spDisSaveMsg1 Then
            UserResponce = DialogResult.OK
        Else
            Dim DoNotShow(0) As Boolean
            Dim SaveConfirm2F As New frm_SaveConfirm2(Me.Name & FormType, "N/A", UserActivity, DoNotShow)
            UserResponce = SaveConfirm2F.ShowDialog()

            SaveConfirm2F.Dispose()
            If DoNotShow(0) Then spDisSaveMsg1 = True
        End If

        If UserResponce = Windows.Forms.DialogResult.OK Then
            'Update, save, and existing Default Values in the Registry or initilaize them if they were not there
            SaveFirstTimeDefaultValues()

            'Update the Textbox contents for this Form Type
            If FormType = "AP" Then AP(CurSession, CurHeat, CurLine) = tbox_Team(CurSession, CurHeat, CurLine).Text
            ' AP or AR is updated before WriteCompFile, so the written file includes this edit.
            If FormType = "AR" Then AR(CurSession, CurHeat, CurLine) = tbox_Team(CurSession, CurHeat, CurLine).Text

            'Save the information to the comp file and write it to disk
            WriteCompFile(sp_CompFileName)
            DumpListSnapShot()
        ElseIf UserResponce = Windows.Forms.DialogResult.Cancel Then
            'ReDisplay the original Text in the changed tbox_Team
            If FormType = "AP" Then tbox_Team(CurSession, CurHeat, CurLine).Text = AP(CurSession, CurHeat, CurLine)
            If FormType = "AR" Then tbox_Team(CurSession, CurHeat, CurLine).Text = AR(CurSession, CurHeat, CurLine)
        Else
            ' This message appears only if the dialog returns something other than OK or Cancel.
            ' The response is still logged below.
            MsgBox("Internal Error! Invalid UserResponce in <" & UserActivity & ">" & vbCrLf & vbCrLf & "UserResponce = " & UserResponce)
        End If

        'Update User_Activity file
        UA.AddNewUserActivity(UserActivity, UserResponce)

    End Sub

End Class
