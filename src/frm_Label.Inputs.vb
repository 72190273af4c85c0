' Handles the label form's option controls: the checkboxes for heading, header, footer, names and
' phones, the radio buttons that choose between team and pair layouts and between standard and
' customised headings, and the three shared text boxes. Each handler follows the same path. A
' frm_SaveConfirm2 dialog asks for confirmation unless spDisSaveMsg1 is set or the form is
' loading. On OK, dependent controls are updated, SaveAllxx copies control states into the F6
' fields, FormIsSaved is set, WriteCompFile runs and the screen is dumped; on Cancel, the control
' is reverted. Group box Paint handlers re-derive child Enabled states. Two Supress flags stop
' heading radio buttons that code changes from prompting again.
Imports System.Drawing.Printing
Imports System.IO.Directory


Partial Public Class frm_Label
    Inherits System.Windows.Forms.Form
   ' ========================================================================
   ' ================= START OF FORM EVENTS =================================
   ' ========================================================================

    '  **********************************************************************
    '  **************************** General USER INPUT **********************
    '  **********************************************************************

    ' NOTE: An OK UserResponce Enables the WRITE function to the C_ and UA_ files (via the SaveAllxx sub).
    ' This sub is tailored for CheckBox input
    Private Sub ProcessUserInputCheckBox(ByVal thisSender As System.Windows.Forms.CheckBox, ByVal newValue As Boolean)
        Dim UserResponce As DialogResult = Windows.Forms.DialogResult.None
        Dim thisDataSavingSequence(sp_TotNumFormsInSlot) As String
        ' The note logged and shown in the dialog stays "unknown reason" when the name matches
        ' none of the substrings below.
        Dim UserNote As String = "unknown reason"

        ' The tests run in order and a later match overwrites an earlier one. For example,
        ' "chbox_T1_StdHeading" matches "Heading" and then "StdHeading", so it ends with the
        ' Standard Heading note. "Header" does not contain "Heading", so header and heading names
        ' never collide.
        If thisSender.Name.Contains("Heading") Then UserNote = "Heading was Enabled or Disabled"
        If thisSender.Name.Contains("StdHeading") Then UserNote = "Standard Heading was Enabled or Disabled"
        If thisSender.Name.Contains("CustHeading") Then UserNote = "Customised Heading was Enabled or Disabled"
        If thisSender.Name.Contains("AddText1") Then UserNote = "Addidional Text #1 was Enabled or Disabled"
        If thisSender.Name.Contains("AddText2") Then UserNote = "Addidional Text #2 was Enabled or Disabled"

        If thisSender.Name.Contains("Header") Then UserNote = "Header was Enabled or Disabled"
        If thisSender.Name.Contains("Footer") Then UserNote = "Footer was Enabled or Disabled"

        If thisSender.Name.Contains("TeamName") Then UserNote = "Team Name was Enabled or Disabled"
        If thisSender.Name.Contains("PairName") Then UserNote = "Pair Name was Enabled or Disabled"

        If thisSender.Name.Contains("TrainerName") Then UserNote = "Trainer Name was Enabled or Disabled"
        If thisSender.Name.Contains("TrainerPhone") Then UserNote = "Trainer Phone was Enabled or Disabled"
        If thisSender.Name.Contains("RiderName") Then UserNote = "Rider Name(s) was Enabled or Disabled"
        If thisSender.Name.Contains("RiderPhone") Then UserNote = "Rider Phone(s) was Enabled or Disabled"
        If thisSender.Name.Contains("PonyNames") Then UserNote = "Pony Names was Enabled or Disabled"

        If UserResponce <> Windows.Forms.DialogResult.Cancel Then
            If spDisSaveMsg1 = True Then   ' User selected DO NOT ASK AGAIN
                UserResponce = DialogResult.OK
            Else
                ' A one-element array is passed to the dialog constructor and read after
                ' ShowDialog returns. If element 0 is True, spDisSaveMsg1 is set, so this handler
                ' and every other handler in the file skip the dialog from then on.
                Dim MoreInfoAvail(0) As Boolean
                Dim SpDisSaveMsgForm As frm_SaveConfirm2 = New frm_SaveConfirm2(Me.Name, "N/A", UserNote, MoreInfoAvail)
                UserResponce = SpDisSaveMsgForm.ShowDialog()
                ' The dialog is disposed right after ShowDialog because a form shown modally is
                ' not disposed when it closes.
                SpDisSaveMsgForm.Dispose()
                If MoreInfoAvail(0) = True Then spDisSaveMsg1 = True
            End If
        End If

        ' Only an OK answer changes dependent controls and saves. Cancel reverts the checkbox, and
        ' any other result only reports an error and logs it.
        If UserResponce = Windows.Forms.DialogResult.OK Then
            ' ================================ has Heading been Disabled
            If thisSender.Name = "chbox_T1_Heading" Then ' clear/reset any children
                ' The heading checkbox owns its two radio buttons. Checking it enables both and
                ' selects Standard. Unchecking it disables both and clears Custom as well, so no
                ' heading choice remains. Setting StdHeading.Checked raises
                ' rbtn_xx_StdHeading_CheckedChanged, which runs its own confirmation subject to
                ' its flags.
                rbtn_T1_StdHeading.Enabled = thisSender.Checked
                rbtn_T1_CustHeading.Enabled = thisSender.Checked
                rbtn_T1_StdHeading.Checked = thisSender.Checked
                If thisSender.Checked = False Then rbtn_T1_CustHeading.Checked = False
            End If
            If thisSender.Name = "chbox_T2_Heading" Then
                rbtn_T2_StdHeading.Enabled = thisSender.Checked
                rbtn_T2_CustHeading.Enabled = thisSender.Checked
                rbtn_T2_StdHeading.Checked = thisSender.Checked
                If thisSender.Checked = False Then rbtn_T2_CustHeading.Checked = False
            End If

            If thisSender.Name = "chbox_P1_Heading" Then
                rbtn_P1_StdHeading.Enabled = thisSender.Checked
                rbtn_P1_CustHeading.Enabled = thisSender.Checked
                rbtn_P1_StdHeading.Checked = thisSender.Checked
                If thisSender.Checked = False Then rbtn_P1_CustHeading.Checked = False
            End If
            If thisSender.Name = "chbox_P2_Heading" Then
                rbtn_P2_StdHeading.Enabled = thisSender.Checked
                rbtn_P2_CustHeading.Enabled = thisSender.Checked
                rbtn_P2_StdHeading.Checked = thisSender.Checked
                If thisSender.Checked = False Then rbtn_P2_CustHeading.Checked = False
            End If
            ' The I2 group also updates the shared heading label and text box here, from whether
            ' Custom is still selected after the lines above.
            If thisSender.Name = "chbox_I2_Heading" Then
                rbtn_I2_StdHeading.Enabled = thisSender.Checked
                rbtn_I2_CustHeading.Enabled = thisSender.Checked
                rbtn_I2_StdHeading.Checked = thisSender.Checked
                If thisSender.Checked = False Then rbtn_I2_CustHeading.Checked = False
                lbl_HeadingText.Enabled = rbtn_I2_CustHeading.Checked
                tbox_HeadingText.Enabled = rbtn_I2_CustHeading.Checked
            End If

            ' ================================ has TrainerName been Disabled
            If thisSender.Name = "chbox_T1_TrainerName" Then
                ' Trainer phone depends on trainer name. Disabling the name disables the phone and
                ' clears it, so a phone is never saved without a name.
                chbox_T1_TrainerPhone.Enabled = thisSender.Checked
                If thisSender.Checked = False Then chbox_T1_TrainerPhone.Checked = False
            End If
            If thisSender.Name = "chbox_T2_TrainerName" Then
                chbox_T2_TrainerPhone.Enabled = thisSender.Checked
                If thisSender.Checked = False Then chbox_T2_TrainerPhone.Checked = False
            End If
            ' ================================ has RiderName(s) been Disabled
            If thisSender.Name = "chbox_T1_RiderNames" Then
                ' These tests use exact string equality, and the designer names differ by group:
                ' T1 and P1 use the plural "RiderNames"/"RiderPhones", while T2, P2 and I2 use the
                ' singular. A renamed control would silently skip this cascade.
                chbox_T1_RiderPhones.Enabled = thisSender.Checked
                If thisSender.Checked = False Then chbox_T1_RiderPhones.Checked = False
            End If
            If thisSender.Name = "chbox_T2_RiderName" Then
                chbox_T2_RiderPhone.Enabled = thisSender.Checked
                If thisSender.Checked = False Then chbox_T2_RiderPhone.Checked = False
            End If
            If thisSender.Name = "chbox_P1_RiderNames" Then
                chbox_P1_RiderPhones.Enabled = thisSender.Checked
                If thisSender.Checked = False Then chbox_P1_RiderPhones.Checked = False
            End If
            If thisSender.Name = "chbox_P2_RiderName" Then
                chbox_P2_RiderPhone.Enabled = thisSender.Checked
                If thisSender.Checked = False Then chbox_P2_RiderPhone.Checked = False
            End If
            If thisSender.Name = "chbox_I2_RiderName" Then
                chbox_I2_RiderPhone.Enabled = thisSender.Checked
                If thisSender.Checked = False Then chbox_I2_RiderPhone.Checked = False
            End If
            ' ================================ has AddText1 been Disabled
            If thisSender.Name.Contains("AddText1") Then
                ' Contains is used here, so any group's AddText1 checkbox drives the one label and
                ' text box that all groups share. The same applies to AddText2 below.
                lbl_AddText1.Enabled = thisSender.Checked
                tbox_AddText1.Enabled = thisSender.Checked
            End If
            ' ================================ has AddText2 been Disabled
            If thisSender.Name.Contains("AddText2") Then
                lbl_AddText2.Enabled = thisSender.Checked
                tbox_AddText2.Enabled = thisSender.Checked
            End If

            ' The matching SaveAllxx is chosen by substring, so a name containing "T1" copies the
            ' T1 controls into the F6 fields. Each runs before FormIsSaved is set and
            ' WriteCompFile is called, so the F6 fields hold the new states at that point.
            If thisSender.Name.Contains("T1") Then SaveAllT1()
            If thisSender.Name.Contains("T2") Then SaveAllT2()
            If thisSender.Name.Contains("P1") Then SaveAllP1()
            If thisSender.Name.Contains("P2") Then SaveAllP2()
            If thisSender.Name.Contains("I2") Then SaveAllI2()

            FormIsSaved(FormNum) = True
            WriteCompFile(sp_CompFileName)
            DumpScreenToFile(thisSender.Name)

        ElseIf UserResponce = Windows.Forms.DialogResult.Cancel Then
            ' Cancel restores the previous Checked value. A CheckBox raises CheckedChanged when
            ' Checked changes, so any handler wired to this checkbox also sees the reversal.
            thisSender.Checked = Not (thisSender.Checked)

        Else
            ' Any result other than OK or Cancel only shows this message. Nothing is saved or
            ' reverted.
            MsgBox("Internal Error! Invalid UserResponce in <" & UserNote & ">" & vbCrLf & vbCrLf &
                "UserResponce = " & CStr(UserResponce))
        End If

        ' Every outcome is logged with its response, including Cancel and the error case.
        UA.AddNewUserActivity(UserNote, UserResponce)
    End Sub

    ''' <summary>
    ''' Switching a radio button raises CheckedChanged on both the button being cleared and the one
    ''' being selected. The Checked test keeps only the newly selected one, so each switch is
    ''' confirmed and saved once.
    ''' </summary>
    Private Sub rbtn_xx_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbtn_T1.CheckedChanged, rbtn_T2.CheckedChanged, rbtn_P1.CheckedChanged, rbtn_P2.CheckedChanged
        Dim thisRadioButton As RadioButton = DirectCast(sender, RadioButton)
        If thisRadioButton.Checked Then
            Dim UserResponce As DialogResult = Windows.Forms.DialogResult.None
            Dim UserNote As String = "A GroupBox Radio Button was pressed"
            ' A T name gives the Team note and a P name gives the Pair note. Names with neither
            ' keep the generic GroupBox note.
            If thisRadioButton.Name.Contains("T1") Or thisRadioButton.Name.Contains("T2") Then UserNote = "Team parameters was Enabled or Disabled"
            If thisRadioButton.Name.Contains("P1") Or thisRadioButton.Name.Contains("P2") Then UserNote = "Pair parameters was Enabled or Disabled"

            If spDisSaveMsg1 = True Then   ' User pressed DO NOT ASK AGAIN
                UserResponce = DialogResult.OK

            Else
                ' While sp_FormIsLoading(FormNum) is True, changes made by code during loading
                ' count as OK with no dialog. The group boxes below are still enabled to match,
                ' but saving is skipped.
                If sp_FormIsLoading(FormNum) = False Then
                    Dim MoreInfoAvail(0) As Boolean
                    Dim SpDisSaveMsgForm As frm_SaveConfirm2 = New frm_SaveConfirm2(Me.Name, "N/A", UserNote, MoreInfoAvail)
                    UserResponce = SpDisSaveMsgForm.ShowDialog()
                    SpDisSaveMsgForm.Dispose()
                    If MoreInfoAvail(0) = True Then spDisSaveMsg1 = True
                Else
                    UserResponce = DialogResult.OK
                End If
            End If

            If UserResponce = Windows.Forms.DialogResult.OK Then
                ' T1 and T2 are mutually exclusive, as are P1 and P2: selecting one enables its
                ' group box and disables the other. Disabling a GroupBox disables its child
                ' controls, and the repaint runs the gbox_xx_Paint handlers, which update the
                ' print-all buttons.
                If thisRadioButton.Name.Contains("T1") Then
                    gbox_T1.Enabled = True
                    gbox_T2.Enabled = False
                End If
                If thisRadioButton.Name.Contains("T2") Then
                    gbox_T1.Enabled = False
                    gbox_T2.Enabled = True
                End If

                If thisRadioButton.Name.Contains("P1") Then
                    gbox_P1.Enabled = True
                    gbox_P2.Enabled = False
                End If
                If thisRadioButton.Name.Contains("P2") Then
                    gbox_P1.Enabled = False
                    gbox_P2.Enabled = True
                End If

                ' Saving is again skipped during loading, so loading saved values does not write
                ' them back out.
                If sp_FormIsLoading(FormNum) = False Then
                    If thisRadioButton.Name.Contains("T1") Then SaveAllT1()
                    If thisRadioButton.Name.Contains("T2") Then SaveAllT2()
                    If thisRadioButton.Name.Contains("P1") Then SaveAllP1()
                    If thisRadioButton.Name.Contains("P2") Then SaveAllP2()
                    If thisRadioButton.Name.Contains("I2") Then SaveAllI2()

                    FormIsSaved(FormNum) = True
                    WriteCompFile(sp_CompFileName)
                    DumpScreenToFile(thisRadioButton.Name)
                End If

            ElseIf UserResponce = Windows.Forms.DialogResult.Cancel Then
                ' Cancel unchecks the button that was just selected. The CheckedChanged event this
                ' raises has Checked False, so the outer test ignores it and no second prompt or
                ' log occurs.
                thisRadioButton.Checked = Not (thisRadioButton.Checked)

            Else
                MsgBox("Internal Error! Invalid UserResponce in <" & UserNote & ">" & vbCrLf & vbCrLf &
                    "UserResponce = " & CStr(UserResponce))
            End If
            UA.AddNewUserActivity(UserNote, UserResponce)
        End If

    End Sub

    ''' <summary>
    ''' Runs on every repaint of the T1 box. While the box is enabled, it re-derives its children's
    ''' Enabled states from the current checkbox and radio values, so they stay consistent however
    ''' those values were set. The heading and additional-text label and text boxes are shared, so
    ''' each enabled group's Paint sets them from its own controls.
    ''' </summary>
    Private Sub gbox_T1_Paint(ByVal sender As Object, ByVal e As PaintEventArgs) Handles gbox_T1.Paint
        If gbox_T1.Enabled = True Then
            rbtn_T1_StdHeading.Enabled = chbox_T1_Heading.Checked
            rbtn_T1_CustHeading.Enabled = chbox_T1_Heading.Checked
            chbox_T1_RiderPhones.Enabled = chbox_T1_RiderNames.Checked
            lbl_HeadingText.Enabled = rbtn_T1_CustHeading.Checked
            tbox_HeadingText.Enabled = rbtn_T1_CustHeading.Checked
            lbl_AddText1.Enabled = chbox_T1_AddText1.Checked
            tbox_AddText1.Enabled = chbox_T1_AddText1.Checked
            lbl_AddText2.Enabled = chbox_T1_AddText2.Checked
            tbox_AddText2.Enabled = chbox_T1_AddText2.Checked
        End If
        ' The print-all button follows the group box's Enabled state whether or not the box is
        ' enabled, so it turns off when the other team option is chosen.
        btn_T1_PrintAll.Enabled = gbox_T1.Enabled
    End Sub

    ''' <summary>
    ''' Same derivation for the T2 box, using the singular RiderName/RiderPhone controls.
    ''' </summary>
    Private Sub gbox_T2_Paint(ByVal sender As Object, ByVal e As PaintEventArgs) Handles gbox_T2.Paint
        If gbox_T2.Enabled = True Then
            rbtn_T2_StdHeading.Enabled = chbox_T2_Heading.Checked
            rbtn_T2_CustHeading.Enabled = chbox_T2_Heading.Checked
            chbox_T2_RiderPhone.Enabled = chbox_T2_RiderName.Checked
            lbl_HeadingText.Enabled = rbtn_T2_CustHeading.Checked
            tbox_HeadingText.Enabled = rbtn_T2_CustHeading.Checked
            lbl_AddText1.Enabled = chbox_T2_AddText1.Checked
            tbox_AddText1.Enabled = chbox_T2_AddText1.Checked
            lbl_AddText2.Enabled = chbox_T2_AddText2.Checked
            tbox_AddText2.Enabled = chbox_T2_AddText2.Checked
        End If
        btn_T2_PrintAll.Enabled = gbox_T2.Enabled
    End Sub

    ''' <summary>
    ''' Same derivation for the P1 box, using the plural RiderNames/RiderPhones controls.
    ''' </summary>
    Private Sub gbox_P1_Paint(ByVal sender As Object, ByVal e As PaintEventArgs) Handles gbox_P1.Paint
        If gbox_P1.Enabled = True Then
            rbtn_P1_StdHeading.Enabled = chbox_P1_Heading.Checked
            rbtn_P1_CustHeading.Enabled = chbox_P1_Heading.Checked
            chbox_P1_RiderPhones.Enabled = chbox_P1_RiderNames.Checked
            lbl_HeadingText.Enabled = rbtn_P1_CustHeading.Checked
            tbox_HeadingText.Enabled = rbtn_P1_CustHeading.Checked
            lbl_AddText1.Enabled = chbox_P1_AddText1.Checked
            tbox_AddText1.Enabled = chbox_P1_AddText1.Checked
            lbl_AddText2.Enabled = chbox_P1_AddText2.Checked
            tbox_AddText2.Enabled = chbox_P1_AddText2.Checked
        End If
        btn_P1_PrintAll.Enabled = gbox_P1.Enabled
    End Sub

    ''' <summary>
    ''' Same derivation for the P2 box, using the singular rider controls.
    ''' </summary>
    Private Sub gbox_P2_Paint(ByVal sender As Object, ByVal e As PaintEventArgs) Handles gbox_P2.Paint
        If gbox_P2.Enabled = True Then
            rbtn_P2_StdHeading.Enabled = chbox_P2_Heading.Checked
            rbtn_P2_CustHeading.Enabled = chbox_P2_Heading.Checked
            chbox_P2_RiderPhone.Enabled = chbox_P2_RiderName.Checked
            lbl_HeadingText.Enabled = rbtn_P2_CustHeading.Checked
            tbox_HeadingText.Enabled = rbtn_P2_CustHeading.Checked
            lbl_AddText1.Enabled = chbox_P2_AddText1.Checked
            tbox_AddText1.Enabled = chbox_P2_AddText1.Checked
            lbl_AddText2.Enabled = chbox_P2_AddText2.Checked
            tbox_AddText2.Enabled = chbox_P2_AddText2.Checked
        End If
        btn_P2_PrintAll.Enabled = gbox_P2.Enabled
    End Sub

    ''' <summary>
    ''' Same derivation for the I2 box. The shown code never disables gbox_I2, so its print-all
    ''' button follows whatever Enabled state it has.
    ''' </summary>
    Private Sub gbox_I2_Paint(ByVal sender As Object, ByVal e As PaintEventArgs) Handles gbox_I2.Paint
        If gbox_I2.Enabled = True Then
            rbtn_I2_StdHeading.Enabled = chbox_I2_Heading.Checked
            rbtn_I2_CustHeading.Enabled = chbox_I2_Heading.Checked
            chbox_I2_RiderPhone.Enabled = chbox_I2_RiderName.Checked
            lbl_HeadingText.Enabled = rbtn_I2_CustHeading.Checked
            tbox_HeadingText.Enabled = rbtn_I2_CustHeading.Checked
            lbl_AddText1.Enabled = chbox_I2_AddText1.Checked
            tbox_AddText1.Enabled = chbox_I2_AddText1.Checked
            lbl_AddText2.Enabled = chbox_I2_AddText2.Checked
            tbox_AddText2.Enabled = chbox_I2_AddText2.Checked
        End If
        btn_I2_PrintAll.Enabled = gbox_I2.Enabled
    End Sub

    ' ================================== Standard Heading Button was (de)selected
    Private Sub rbtn_xx_StdHeading_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbtn_T1_StdHeading.CheckedChanged, rbtn_T2_StdHeading.CheckedChanged, rbtn_P1_StdHeading.CheckedChanged, rbtn_P2_StdHeading.CheckedChanged, rbtn_I2_StdHeading.CheckedChanged
        Dim thisRadioButton As RadioButton = DirectCast(sender, RadioButton)
        If SupressStdHeadingRbtn = False Then
            If thisRadioButton.Checked Then
                If SupressStdHeadingRbtn = False Then
                    If SupressCanceledHeadingRbtnPressed = False Then
                        Dim UserResponce As DialogResult = Windows.Forms.DialogResult.None
                        Dim UserNote As String = "The Standard Heading was Enabled or Disabled"

                        If spDisSaveMsg1 = True Then   ' User selected DO NOT ASK AGAIN
                            UserResponce = DialogResult.OK
                        Else
                            If sp_FormIsLoading(FormNum) = False Then
                                Dim MoreInfoAvail(0) As Boolean
                                Dim SpDisSaveMsgForm As frm_SaveConfirm2 = New frm_SaveConfirm2(Me.Name, "N/A", UserNote, MoreInfoAvail)
                                UserResponce = SpDisSaveMsgForm.ShowDialog()
                                SpDisSaveMsgForm.Dispose()
                                If MoreInfoAvail(0) = True Then spDisSaveMsg1 = True
                            Else
                                UserResponce = DialogResult.OK
                            End If
                        End If

                        ' On OK, outside loading, choosing Standard disables the shared
                        ' custom-heading label and text box. The group is then saved and written.
                        If UserResponce = Windows.Forms.DialogResult.OK Then
                            If sp_FormIsLoading(FormNum) = False Then
                                If thisRadioButton.Checked Then
                                    lbl_HeadingText.Enabled = False
                                    tbox_HeadingText.Enabled = False
                                End If
                                If thisRadioButton.Name.Contains("T1") Then SaveAllT1()
                                If thisRadioButton.Name.Contains("T2") Then SaveAllT2()
                                If thisRadioButton.Name.Contains("P1") Then SaveAllP1()
                                If thisRadioButton.Name.Contains("P2") Then SaveAllP2()
                                If thisRadioButton.Name.Contains("I2") Then SaveAllI2()
                                FormIsSaved(FormNum) = True
                                WriteCompFile(sp_CompFileName)
                                DumpScreenToFile(thisRadioButton.Name)
                            End If

                        ElseIf UserResponce = Windows.Forms.DialogResult.Cancel Then
                            ' Cancel unchecks Standard and then re-selects Custom in the same
                            ' group, with the suppress flag raised so the Custom handler returns
                            ' at once. Example: Custom is selected on T1, the user picks Standard
                            ' and presses Cancel. Standard is unchecked, the flag goes True,
                            ' Custom is re-checked silently and the flag goes False. The Standard
                            ' unchecked event is skipped by the Checked test.
                            thisRadioButton.Checked = Not (thisRadioButton.Checked)
                            If thisRadioButton.Checked = False Then
                                SupressCanceledHeadingRbtnPressed = True
                                If thisRadioButton.Name.Contains("T1") Then rbtn_T1_CustHeading.Checked = True
                                If thisRadioButton.Name.Contains("T2") Then rbtn_T2_CustHeading.Checked = True
                                If thisRadioButton.Name.Contains("P1") Then rbtn_P1_CustHeading.Checked = True
                                If thisRadioButton.Name.Contains("P2") Then rbtn_P2_CustHeading.Checked = True
                                If thisRadioButton.Name.Contains("I2") Then rbtn_I2_CustHeading.Checked = True
                                ' The flag must be cleared here. If it stayed True, the Custom
                                ' handler would ignore all later user selections.
                                SupressCanceledHeadingRbtnPressed = False
                            End If
                        Else
                            MsgBox("Internal Error! Invalid UserResponce in <" & UserNote & ">" & vbCrLf & vbCrLf &
                                "UserResponce = " & CStr(UserResponce))
                        End If
                        ' Invalidating the group box forces its Paint handler to re-derive the
                        ' heading text box state and the other dependents after either outcome.
                        If thisRadioButton.Name.Contains("T1") Then gbox_T1.Invalidate()
                        If thisRadioButton.Name.Contains("T2") Then gbox_T2.Invalidate()
                        If thisRadioButton.Name.Contains("P1") Then gbox_P1.Invalidate()
                        If thisRadioButton.Name.Contains("P2") Then gbox_P2.Invalidate()
                        If thisRadioButton.Name.Contains("I2") Then gbox_I2.Invalidate()

                        UA.AddNewUserActivity(UserNote, UserResponce)
                    End If
                End If
            End If
        End If
    End Sub


    ''' <summary>
    ''' Mirror of the Standard handler. Only a button becoming checked is processed, and the
    ''' suppress flag set by the Standard handler's Cancel path makes it skip the silent
    ''' re-selection. It does not test SupressStdHeadingRbtn.
    ''' </summary>
    Private Sub rbtn_xx_CustHeading_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbtn_T1_CustHeading.CheckedChanged, rbtn_T2_CustHeading.CheckedChanged, rbtn_P1_CustHeading.CheckedChanged, rbtn_P2_CustHeading.CheckedChanged, rbtn_I2_CustHeading.CheckedChanged
        Dim thisRadioButton As RadioButton = DirectCast(sender, RadioButton)
        If SupressCanceledHeadingRbtnPressed = False Then
            If thisRadioButton.Checked Then
                Dim UserResponce As DialogResult = Windows.Forms.DialogResult.None
                Dim UserNote As String = "The Customised Heading was Enabled or Disabled"

                If spDisSaveMsg1 = True Then   ' User selected DO NOT ASK AGAIN
                    UserResponce = DialogResult.OK
                Else
                    If sp_FormIsLoading(FormNum) = False Then
                        Dim MoreInfoAvail(0) As Boolean
                        Dim SpDisSaveMsgForm As frm_SaveConfirm2 = New frm_SaveConfirm2(Me.Name, "N/A", UserNote, MoreInfoAvail)
                        UserResponce = SpDisSaveMsgForm.ShowDialog()
                        SpDisSaveMsgForm.Dispose()
                        If MoreInfoAvail(0) = True Then spDisSaveMsg1 = True
                    Else
                        UserResponce = DialogResult.OK
                    End If
                End If

                If UserResponce = Windows.Forms.DialogResult.OK Then
                    If sp_FormIsLoading(FormNum) = False Then
                        ' On OK, selecting Custom enables the shared heading label and text box so
                        ' the user can type the heading.
                        If thisRadioButton.Checked Then
                            lbl_HeadingText.Enabled = True
                            tbox_HeadingText.Enabled = True
                        Else
                            lbl_HeadingText.Enabled = False
                            tbox_HeadingText.Enabled = False
                        End If
                        If thisRadioButton.Name.Contains("T1") Then SaveAllT1()
                        If thisRadioButton.Name.Contains("T2") Then SaveAllT2()
                        If thisRadioButton.Name.Contains("P1") Then SaveAllP1()
                        If thisRadioButton.Name.Contains("P2") Then SaveAllP2()
                        If thisRadioButton.Name.Contains("I2") Then SaveAllI2()

                        FormIsSaved(FormNum) = True
                        WriteCompFile(sp_CompFileName)
                        DumpScreenToFile(thisRadioButton.Name)
                    End If

                ElseIf UserResponce = Windows.Forms.DialogResult.Cancel Then
                    ' Cancel unchecks Custom and silently re-selects Standard in the same group,
                    ' with the flag raised so the Standard handler ignores that change. The flag
                    ' is then cleared so later user clicks prompt normally.
                    thisRadioButton.Checked = Not (thisRadioButton.Checked)
                    If thisRadioButton.Checked = False Then
                        SupressCanceledHeadingRbtnPressed = True
                        If thisRadioButton.Name.Contains("T1") Then rbtn_T1_StdHeading.Checked = True
                        If thisRadioButton.Name.Contains("T2") Then rbtn_T2_StdHeading.Checked = True
                        If thisRadioButton.Name.Contains("P1") Then rbtn_P1_StdHeading.Checked = True
                        If thisRadioButton.Name.Contains("P2") Then rbtn_P2_StdHeading.Checked = True
                        If thisRadioButton.Name.Contains("I2") Then rbtn_I2_StdHeading.Checked = True
                        SupressCanceledHeadingRbtnPressed = False
                    End If
                Else
                    MsgBox("Internal Error! Invalid UserResponce in <" & UserNote & ">" & vbCrLf & vbCrLf &
                        "UserResponce = " & CStr(UserResponce))
                End If
                ' Repaints the affected group so its Paint handler brings the dependents in line
                ' with the final selection.
                If thisRadioButton.Name.Contains("T1") Then gbox_T1.Invalidate()
                If thisRadioButton.Name.Contains("T2") Then gbox_T2.Invalidate()
                If thisRadioButton.Name.Contains("P1") Then gbox_P1.Invalidate()
                If thisRadioButton.Name.Contains("P2") Then gbox_P2.Invalidate()
                If thisRadioButton.Name.Contains("I2") Then gbox_I2.Invalidate()

                UA.AddNewUserActivity(UserNote, UserResponce)
            End If
        End If
    End Sub


    ''' <summary>
    ''' Runs when focus leaves the custom heading box. The prompt appears only when the text differs
    ''' from the stored F6CustHeadingText after RetrieveCRLFs. Leaving without an edit does nothing,
    ''' not even logging. The same box serves every group, and only one stored field is shown.
    ''' </summary>
    Private Sub tbox_HeadingText_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles tbox_HeadingText.Leave
        Dim thisTextBox As TextBox = DirectCast(sender, TextBox)
        If thisTextBox.Text <> RetrieveCRLFs(F6CustHeadingText) Then

            Dim UserResponce As DialogResult = Windows.Forms.DialogResult.None
            Dim UserNote As String = "The Customized Heading Text was Updated"

            If spDisSaveMsg1 = True Then   ' User selected DO NOT ASK AGAIN
                UserResponce = DialogResult.OK
            Else
                If sp_FormIsLoading(FormNum) = False Then
                    Dim MoreInfoAvail(0) As Boolean
                    Dim SpDisSaveMsgForm As frm_SaveConfirm2 = New frm_SaveConfirm2(Me.Name, "N/A", UserNote, MoreInfoAvail)
                    UserResponce = SpDisSaveMsgForm.ShowDialog()
                    SpDisSaveMsgForm.Dispose()
                    If MoreInfoAvail(0) = True Then spDisSaveMsg1 = True
                Else
                    UserResponce = DialogResult.OK
                End If
            End If

            If UserResponce = Windows.Forms.DialogResult.OK Then
                If sp_FormIsLoading(FormNum) = False Then
                    ' Only the text field is stored here and no SaveAllxx runs. The second
                    ' HideCRLFs argument is True, while SaveAllT1 passes False for the same field.
                    F6CustHeadingText = HideCRLFs(tbox_HeadingText.Text, True)

                    FormIsSaved(FormNum) = True
                    WriteCompFile(sp_CompFileName)
                    DumpScreenToFile("Customized Heading Text")
                End If

            ElseIf UserResponce = Windows.Forms.DialogResult.Cancel Then
                If sp_FormIsLoading(FormNum) = False Then
                    ' Cancel discards the edit by reloading the box from the stored value, so the
                    ' next Leave sees no difference and does not prompt again.
                    thisTextBox.Text = RetrieveCRLFs(F6CustHeadingText)
                End If

            Else
                MsgBox("Internal Error! Invalid UserResponce in <" & UserNote & ">" & vbCrLf & vbCrLf &
                    "UserResponce = " & CStr(UserResponce))
            End If

            UA.AddNewUserActivity(UserNote, UserResponce)
        End If
    End Sub

    ''' <summary>
    ''' Same flow as the heading text box, for the shared Additional Text #1 box and its stored
    ''' F6AddInfoText1.
    ''' </summary>
    Private Sub tbox_AddText1_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles tbox_AddText1.Leave
        Dim thisTextBox As TextBox = DirectCast(sender, TextBox)
        If thisTextBox.Text <> RetrieveCRLFs(F6AddInfoText1) Then

            Dim UserResponce As DialogResult = Windows.Forms.DialogResult.None
            Dim UserNote As String = "The Additional Text #1 was Updated"

            If spDisSaveMsg1 = True Then   ' User selected DO NOT ASK AGAIN
                UserResponce = DialogResult.OK
            Else
                If sp_FormIsLoading(FormNum) = False Then
                    Dim MoreInfoAvail(0) As Boolean
                    Dim SpDisSaveMsgForm As frm_SaveConfirm2 = New frm_SaveConfirm2(Me.Name, "N/A", UserNote, MoreInfoAvail)
                    UserResponce = SpDisSaveMsgForm.ShowDialog()
                    SpDisSaveMsgForm.Dispose()
                    If MoreInfoAvail(0) = True Then spDisSaveMsg1 = True
                Else
                    UserResponce = DialogResult.OK
                End If
            End If

            If UserResponce = Windows.Forms.DialogResult.OK Then
                If sp_FormIsLoading(FormNum) = False Then
                    ' The stored value is the HideCRLFs form of the box text with False as the
                    ' second argument, matching SaveAllT1.
                    F6AddInfoText1 = HideCRLFs(tbox_AddText1.Text, False)

                    FormIsSaved(FormNum) = True
                    WriteCompFile(sp_CompFileName)
                    DumpScreenToFile("Additional Text #1")
                End If

            ElseIf UserResponce = Windows.Forms.DialogResult.Cancel Then
                If sp_FormIsLoading(FormNum) = False Then
                    ' Cancel restores the stored text and discards the user's edit.
                    thisTextBox.Text = RetrieveCRLFs(F6AddInfoText1)
                End If

            Else
                MsgBox("Internal Error! Invalid UserResponce in <" & UserNote & ">" & vbCrLf & vbCrLf &
                    "UserResponce = " & CStr(UserResponce))
            End If

            UA.AddNewUserActivity(UserNote, UserResponce)
        End If
    End Sub

    ''' <summary>
    ''' Same flow for the shared Additional Text #2 box and F6AddInfoText2.
    ''' </summary>
    Private Sub tbox_AddText2_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles tbox_AddText2.Leave
        Dim thisTextBox As TextBox = DirectCast(sender, TextBox)
        If thisTextBox.Text <> RetrieveCRLFs(F6AddInfoText2) Then

            Dim UserResponce As DialogResult = Windows.Forms.DialogResult.None
            Dim UserNote As String = "The Additional Text #2 was Updated"

            If spDisSaveMsg1 = True Then   ' User selected DO NOT ASK AGAIN
                UserResponce = DialogResult.OK
            Else
                If sp_FormIsLoading(FormNum) = False Then
                    Dim MoreInfoAvail(0) As Boolean
                    Dim SpDisSaveMsgForm As frm_SaveConfirm2 = New frm_SaveConfirm2(Me.Name, "N/A", UserNote, MoreInfoAvail)
                    UserResponce = SpDisSaveMsgForm.ShowDialog()
                    SpDisSaveMsgForm.Dispose()
                    If MoreInfoAvail(0) = True Then spDisSaveMsg1 = True
                Else
                    UserResponce = DialogResult.OK
                End If
            End If

            If UserResponce = Windows.Forms.DialogResult.OK Then
                If sp_FormIsLoading(FormNum) = False Then
                    ' The stored value is the HideCRLFs form of the text with False, as SaveAllT1
                    ' does.
                    F6AddInfoText2 = HideCRLFs(tbox_AddText2.Text, False)

                    FormIsSaved(FormNum) = True
                    WriteCompFile(sp_CompFileName)
                    DumpScreenToFile("Additional Text #2")
                End If

            ElseIf UserResponce = Windows.Forms.DialogResult.Cancel Then
                If sp_FormIsLoading(FormNum) = False Then
                    ' Cancel restores the stored text, so leaving the box again does not prompt.
                    thisTextBox.Text = RetrieveCRLFs(F6AddInfoText2)
                End If

            Else
                MsgBox("Internal Error! Invalid UserResponce in <" & UserNote & ">" & vbCrLf & vbCrLf &
                    "UserResponce = " & CStr(UserResponce))
            End If

            UA.AddNewUserActivity(UserNote, UserResponce)
        End If
    End Sub


    ''' <summary>
    ''' Copies every T1 control's state into the F6 fields, overwriting all of them, so the fields
    ''' describe the T1 layout after a T1 change. F6PrintType is fixed to "Group" and F6GroupName to
    ''' False, since no T1 control sets them. The three text fields come from the text boxes that
    ''' all groups share.
    ''' </summary>
    Private Sub SaveAllT1()
        F6PrintType = "Group"
        F6Heading = chbox_T1_Heading.Checked
        F6HeadingStd = rbtn_T1_StdHeading.Checked
        F6HeadingCust = rbtn_T1_CustHeading.Checked
        F6Header = chbox_T1_Header.Checked
        F6Footer = chbox_T1_Footer.Checked
        F6AddText1 = chbox_T1_AddText1.Checked
        F6AddText2 = chbox_T1_AddText2.Checked
        F6GroupName = False
        F6TrainerName = chbox_T1_TrainerName.Checked
        F6TrainerPhone = chbox_T1_TrainerPhone.Checked
        F6RiderName = chbox_T1_RiderNames.Checked
        F6RiderPhone = chbox_T1_RiderPhones.Checked
        F6PonyName = chbox_T1_PonyNames.Checked
        ' The heading text is stored with HideCRLFs(..., False), unlike the heading box's Leave
        ' handler, which passes True for this same field.
        F6CustHeadingText = HideCRLFs(tbox_HeadingText.Text, False)
        F6AddInfoText1 = HideCRLFs(tbox_AddText1.Text, False)
        F6AddInfoText2 = HideCRLFs(tbox_AddText2.Text, False)
    End Sub

End Class
