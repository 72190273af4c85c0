' Writes auto-test data files, shows this form's informational message boxes, runs the
' save-confirmation flow and drives the sliding data panel. The panel moves by click, button or
' PageUp/PageDown; each handler is ignored while MovePanel.InProgress is True, and otherwise hands
' both timers and the two panels to MovePanel.RePositionDataPanel with a direction string. The
' timer tick handlers advance the move through MovePanel. On the tick where InProgress reads
' False, they resize pnl_FormDataInfo, store the panel state when Comp.FormIsSaved(3) is True, and
' call DumpControlCoordinates. That dump, like DumpNewUserInputControlInfoTPI, writes files only
' while tpAutoTest is set.
Imports System.IO
Partial Public Class frm_TPI
    Inherits Form

#Region "SubsAndFunctions"

    ''' <summary>
    ''' Writes the screen position of each visible text box on the form, one per line, into a file
    ''' that each call creates afresh. It runs only in auto-test and only when sp_FormIsLoading(3)
    ''' is False. Groups of boxes are separated by blank lines: the unit (and, for Ind, rider 1)
    ''' fields first, then per-rider, pony and optional panel groups. An exception inside the Try
    ''' ends the dump silently, leaving the lines already written, and the Using still closes the
    ''' file.
    ''' </summary>
    Private Sub DumpControlCoordinates()
        If tpAutoTest AndAlso Not sp_FormIsLoading(3) Then
            Dim al_tboxs As New List(Of TextBox)
            Dim al_rtboxs As New List(Of RichTextBox)

            Using sw As New StreamWriter("D:\AutoTestTemp\ControlCoordinatesFormTPI.txt")
                Try

                    ' Only "Ind", "Pair" and "Team" write unit and rider lines; any other
                    ' Comp.Type goes straight to the pony group and the optional groups.
                    Select Case Comp.Type
                        Case "Ind"

                            ' Add a blank line before the location lines so that controls in the form are
                            ' isolated from controls in the MsgBox form.
                            sw.WriteLine("")
                            al_tboxs.Clear()
                            al_tboxs.Add(tbox2_UnitName)
                            al_tboxs.Add(tbox2_UnitColor)
                            al_tboxs.Add(tbox2_UnitClub)
                            al_tboxs.Add(tbox2_RiderLicence(1))
                            al_tboxs.Add(tbox2_RiderAge(1))
                            al_tboxs.Add(tbox2_UnitPhone)
                            al_tboxs.Add(tbox2_UnitEmail)
                            al_tboxs.Add(tbox2_RiderHeight(1))
                            al_tboxs.Add(tbox2_RiderWeight(1))
                            For Each tbx As TextBox In al_tboxs
                                If tbx.Visible Then
                                    ' The probe point is 10 pixels in from the left edge at half
                                    ' the box height. CInt rounds halves to even, so a height of
                                    ' 23 gives 12 and a height of 21 gives 10.
                                    Dim pcwp As New Point(10, CInt(tbx.Height / 2))
                                    ' PointToScreen turns the box-relative point into screen
                                    ' coordinates, so the numbers depend on where the form sits on
                                    ' screen at the moment of the dump.
                                    Dim cx As Integer = tbx.PointToScreen(pcwp).X
                                    Dim cy As Integer = tbx.PointToScreen(pcwp).Y
                                    ' Single boxes drop the last two characters of their Name, so
                                    ' a 10-character name keeps its first 8. A Name shorter than
                                    ' two characters throws, and the Catch then ends the whole
                                    ' dump.
                                    Dim s As String = "tbox_" & tbx.Name.Substring(0, tbx.Name.Length - 2)
                                    ' Fixed columns: the label fills characters 0–69, X fills
                                    ' 70–79 and Y starts at 80. With cx = 345 and cy = 612, the
                                    ' line is the label padded to 70, then "345" padded to 10,
                                    ' then "612". Strings.Left cuts any label longer than 70
                                    ' characters.
                                    s = s.PadRight(70, " ")
                                    s = Strings.Left(s, 70) & CStr(cx).PadRight(10, " ")
                                    s = Strings.Left(s, 80) & cy
                                    sw.WriteLine(s)
                                End If
                            Next

                        ' Pair and Team write the unit fields, then a blank line, then eight
                        ' fields per rider.
                        Case "Pair", "Team"

                            ' Add a blank line before the location lines so that controls in the form are
                            ' isolated from controls in the MsgBox form.
                            sw.WriteLine("")
                            al_tboxs.Clear()
                            al_tboxs.Add(tbox2_UnitName)
                            al_tboxs.Add(tbox2_UnitColor)
                            al_tboxs.Add(tbox2_UnitClub)
                            al_tboxs.Add(tbox2_UnitPhone)
                            al_tboxs.Add(tbox2_UnitEmail)
                            For Each tbx As TextBox In al_tboxs
                                If tbx.Visible Then
                                    Dim pcwp As New Point(10, CInt(tbx.Height / 2))
                                    Dim cx As Integer = tbx.PointToScreen(pcwp).X
                                    Dim cy As Integer = tbx.PointToScreen(pcwp).Y
                                    Dim s As String = "tbox_" & tbx.Name.Substring(0, tbx.Name.Length - 2)
                                    s = s.PadRight(70, " ")
                                    s = Strings.Left(s, 70) & CStr(cx).PadRight(10, " ")
                                    s = Strings.Left(s, 80) & cy
                                    sw.WriteLine(s)
                                End If
                            Next

                            sw.WriteLine("")

                            al_tboxs.Clear()
                            ' Boxes are queued rider by rider, so 3 riders give 24 entries: all
                            ' eight fields of rider 1, then rider 2, then rider 3. A
                            ' NumRidersInUnit of 0 adds nothing.
                            For i As Integer = 1 To (Comp.NumRidersInUnit)
                                al_tboxs.Add(tbox2_RiderName(i))
                                al_tboxs.Add(tbox2_RiderClub(i))
                                al_tboxs.Add(tbox2_RiderLicence(i))
                                al_tboxs.Add(tbox2_RiderAge(i))
                                al_tboxs.Add(tbox2_RiderPhone(i))
                                al_tboxs.Add(tbox2_RiderEmail(i))
                                al_tboxs.Add(tbox2_RiderHeight(i))
                                al_tboxs.Add(tbox2_RiderWeight(i))
                            Next

                            For Each tbx As TextBox In al_tboxs
                                If tbx.Visible Then
                                    Dim pcwp As New Point(10, CInt(tbx.Height / 2))
                                    Dim cx As Integer = tbx.PointToScreen(pcwp).X
                                    Dim cy As Integer = tbx.PointToScreen(pcwp).Y
                                    ' Indexed boxes turn the first "." in the Name into "(" and
                                    ' append ")", so a name "A.2" is written as "tbox_A(2)". A
                                    ' name with no dot just gets ")" on the end.
                                    Dim s As String = "tbox_" & tbx.Name.Replace(".", "(") & ")"
                                    s = s.PadRight(70, " ")
                                    s = Strings.Left(s, 70) & CStr(cx).PadRight(10, " ")
                                    s = Strings.Left(s, 80) & cy
                                    sw.WriteLine(s)
                                End If
                            Next

                    End Select

                    ' The pony group is written for every Comp.Type, with six fields per rider in
                    ' rider order.
                    sw.WriteLine("")
                    al_tboxs.Clear()
                    For i As Integer = 1 To Comp.NumRidersInUnit
                        al_tboxs.Add(tbox2_PonyName(i))
                        al_tboxs.Add(tbox2_PonyLicence(i))
                        al_tboxs.Add(tbox2_PonyAge(i))
                        al_tboxs.Add(tbox2_PonyHeight(i))
                        al_tboxs.Add(tbox2_PonySex(i))
                        al_tboxs.Add(tbox2_PonyOwner(i))
                    Next

                    For Each tbx As TextBox In al_tboxs
                        If tbx.Visible Then
                            Dim pcwp As New Point(10, CInt(tbx.Height / 2))
                            Dim cx As Integer = tbx.PointToScreen(pcwp).X
                            Dim cy As Integer = tbx.PointToScreen(pcwp).Y
                            Dim s As String = "tbox_" & tbx.Name.Replace(".", "(") & ")"
                            s = s.PadRight(70, " ")
                            s = Strings.Left(s, 70) & CStr(cx).PadRight(10, " ")
                            s = Strings.Left(s, 80) & cy
                            sw.WriteLine(s)
                        End If
                    Next

                    ' Each optional group below is written only when its Comp flag is set, and
                    ' each starts with its own blank line.
                    If Comp.UseF3TrainerPanel Then
                        sw.WriteLine("")
                        al_tboxs.Clear()
                        al_tboxs.Add(tbox2_TrainerName)
                        al_tboxs.Add(tbox2_TrainerClub)
                        al_tboxs.Add(tbox2_TrainerLicence)
                        al_tboxs.Add(tbox2_TrainerAge)
                        al_tboxs.Add(tbox2_TrainerPhone)
                        al_tboxs.Add(tbox2_TrainerEmail)
                        For Each tbx As TextBox In al_tboxs
                            If tbx.Visible Then
                                Dim pcwp As New Point(10, CInt(tbx.Height / 2))
                                Dim cx As Integer = tbx.PointToScreen(pcwp).X
                                Dim cy As Integer = tbx.PointToScreen(pcwp).Y
                                ' Trainer boxes are single, so they use the trim-two-characters
                                ' naming rather than the dot-to-bracket form.
                                Dim s As String = "tbox_" & tbx.Name.Substring(0, tbx.Name.Length - 2)
                                s = s.PadRight(70, " ")
                                s = Strings.Left(s, 70) & CStr(cx).PadRight(10, " ")
                                s = Strings.Left(s, 80) & cy
                                sw.WriteLine(s)
                            End If
                        Next
                    End If

                    If Comp.UseF3ParentPanel Then
                        sw.WriteLine("")
                        al_tboxs.Clear()
                        For i As Integer = 1 To Comp.NumRidersInUnit
                            al_tboxs.Add(tbox2_ParentName(i))
                            al_tboxs.Add(tbox2_ParentPhone(i))
                            al_tboxs.Add(tbox2_ParentEmail(i))
                        Next
                        For Each tbx As TextBox In al_tboxs
                            If tbx.Visible Then
                                Dim pcwp As New Point(10, CInt(tbx.Height / 2))
                                Dim cx As Integer = tbx.PointToScreen(pcwp).X
                                Dim cy As Integer = tbx.PointToScreen(pcwp).Y
                                Dim s As String = "tbox_" & tbx.Name.Replace(".", "(") & ")"
                                s = s.PadRight(70, " ")
                                s = Strings.Left(s, 70) & CStr(cx).PadRight(10, " ")
                                s = Strings.Left(s, 80) & cy
                                sw.WriteLine(s)
                            End If
                        Next
                    End If

                    If Comp.UseGroom Then
                        sw.WriteLine("")
                        al_tboxs.Clear()
                        For i As Integer = 1 To Comp.NumRidersInUnit
                            al_tboxs.Add(tbox2_GroomName(i))
                            al_tboxs.Add(tbox2_GroomPhone(i))
                            al_tboxs.Add(tbox2_GroomEmail(i))
                        Next
                        For Each tbx As TextBox In al_tboxs
                            If tbx.Visible Then
                                Dim pcwp As New Point(10, CInt(tbx.Height / 2))
                                Dim cx As Integer = tbx.PointToScreen(pcwp).X
                                Dim cy As Integer = tbx.PointToScreen(pcwp).Y
                                Dim s As String = "tbox_" & tbx.Name.Replace(".", "(") & ")"
                                s = s.PadRight(70, " ")
                                s = Strings.Left(s, 70) & CStr(cx).PadRight(10, " ")
                                s = Strings.Left(s, 80) & cy
                                sw.WriteLine(s)
                            End If
                        Next
                    End If

                    If Comp.UseArenaParty Then
                        sw.WriteLine("")
                        al_tboxs.Clear()
                        ' Arena party entries always cover two slots, whatever NumRidersInUnit is;
                        ' the assistant referee group below does the same with four fields each.
                        For i As Integer = 1 To 2
                            al_tboxs.Add(tbox2_ArenaPartyName(i))
                            al_tboxs.Add(tbox2_ArenaPartyClub(i))
                        Next
                        For Each tbx As TextBox In al_tboxs
                            If tbx.Visible Then
                                Dim pcwp As New Point(10, CInt(tbx.Height / 2))
                                Dim cx As Integer = tbx.PointToScreen(pcwp).X
                                Dim cy As Integer = tbx.PointToScreen(pcwp).Y
                                Dim s As String = "tbox_" & tbx.Name.Replace(".", "(") & ")"
                                s = s.PadRight(70, " ")
                                s = Strings.Left(s, 70) & CStr(cx).PadRight(10, " ")
                                s = Strings.Left(s, 80) & cy
                                sw.WriteLine(s)
                            End If
                        Next
                    End If

                    If Comp.UseAssRef Then
                        sw.WriteLine("")
                        al_tboxs.Clear()
                        For i As Integer = 1 To 2
                            al_tboxs.Add(tbox2_AssRefName(i))
                            al_tboxs.Add(tbox2_AssRefClub(i))
                            al_tboxs.Add(tbox2_AssRefLevel(i))
                            al_tboxs.Add(tbox2_AssRefAge(i))
                        Next
                        For Each tbx As TextBox In al_tboxs
                            If tbx.Visible Then
                                Dim pcwp As New Point(10, CInt(tbx.Height / 2))
                                Dim cx As Integer = tbx.PointToScreen(pcwp).X
                                Dim cy As Integer = tbx.PointToScreen(pcwp).Y
                                Dim s As String = "tbox_" & tbx.Name.Replace(".", "(") & ")"
                                s = s.PadRight(70, " ")
                                s = Strings.Left(s, 70) & CStr(cx).PadRight(10, " ")
                                s = Strings.Left(s, 80) & cy
                                sw.WriteLine(s)
                            End If
                        Next
                    End If

                    If Comp.UseAddInfo Then
                        sw.WriteLine("")
                        al_tboxs.Clear()
                        al_tboxs.Add(tbox2_AddInfo)
                        For Each tbx As TextBox In al_tboxs
                            If tbx.Visible Then
                                Dim pcwp As New Point(10, CInt(tbx.Height / 2))
                                Dim cx As Integer = tbx.PointToScreen(pcwp).X
                                Dim cy As Integer = tbx.PointToScreen(pcwp).Y
                                ' The additional-info box is single and uses the same
                                ' trim-two-characters naming as the unit fields.
                                Dim s As String = "tbox_" & tbx.Name.Substring(0, tbx.Name.Length - 2)
                                s = s.PadRight(70, " ")
                                s = Strings.Left(s, 70) & CStr(cx).PadRight(10, " ")
                                s = Strings.Left(s, 80) & cy
                                sw.WriteLine(s)
                            End If
                        Next
                    End If

                    ' Flags are written with no blank line before them and with no Visible check,
                    ' so hidden flag boxes still produce lines. A second flag is added only for
                    ' "Pair"; "Team" and "Ind" write flag 1 only.
                    If Comp.UseNationalFlags Then
                        al_tboxs.Clear()
                        al_tboxs.Add(tbox2_NationalFlag(1))
                        If Comp.Type = "Pair" Then
                            al_tboxs.Add(tbox2_NationalFlag(2))
                        End If
                        For Each tbx As TextBox In al_tboxs
                            Dim pcwp As New Point(10, CInt(tbx.Height / 2))
                            Dim cx As Integer = tbx.PointToScreen(pcwp).X
                            Dim cy As Integer = tbx.PointToScreen(pcwp).Y
                            Dim s As String = "tbox_" & tbx.Name.Replace(".", "(") & ")"
                            s = s.PadRight(70, " ")
                            s = Strings.Left(s, 70) & CStr(cx).PadRight(10, " ")
                            s = Strings.Left(s, 80) & cy
                            sw.WriteLine(s)
                        Next
                    End If

                Catch ex As Exception
                End Try
            End Using
        End If
    End Sub
    ''' <summary>
    ''' Only in auto-test runs 912 and 913. It writes three files, one per button name, each
    ''' prefixed by BeforeAfter. For Ind each file gets rider 1's name; for Pair or Team it gets the
    ''' unit name. Any other Comp.Type leaves all three files empty.
    ''' </summary>
    Private Sub DumpNewUserInputControlInfoTPI(ByVal BeforeAfter As String)
        If tpAutoTest _
        AndAlso (tpAutoTestNumber = "912" _
        Or tpAutoTestNumber = "913") Then
            Dim ControlName As String

            ControlName = "btn_AddNewUnit"
            ' With BeforeAfter = "Before", this creates "D:\AutoTestTemp\UIT\Before
            ' btn_AddNewUnit.txt", replacing any earlier file of that name.
            Using sw As New StreamWriter("D:\AutoTestTemp\UIT\" & BeforeAfter & " " & ControlName & ".txt")
                If Comp.Type = "Ind" Then
                    ' Write adds no line end, so each file holds at most this one text.
                    If Not tbox2_RiderName(1) Is Nothing Then
                        sw.Write("tbox_Person.Text = " & tbox2_RiderName(1).Text)
                    End If
                End If
                If Comp.Type = "Pair" Or Comp.Type = "Team" Then
                    If Not tbox2_UnitName Is Nothing Then
                        sw.Write("tbox_Unit.Text = " & tbox2_UnitName.Text)
                    End If
                End If
            End Using

            ' Same content as the first file; only the file name differs, so all three files carry
            ' identical text.
            ControlName = "btn_DeleteDisplayedTPI"
            Using sw As New StreamWriter("D:\AutoTestTemp\UIT\" & BeforeAfter & " " & ControlName & ".txt")
                If Comp.Type = "Ind" Then
                    If Not tbox2_RiderName(1) Is Nothing Then
                        sw.Write("tbox_Person.Text = " & tbox2_RiderName(1).Text)
                    End If
                End If
                If Comp.Type = "Pair" Or Comp.Type = "Team" Then
                    If Not tbox2_UnitName Is Nothing Then
                        sw.Write("tbox_Unit.Text = " & tbox2_UnitName.Text)
                    End If
                End If
            End Using

            ControlName = "btn_DeleteAll"
            Using sw As New StreamWriter("D:\AutoTestTemp\UIT\" & BeforeAfter & " " & ControlName & ".txt")
                If Comp.Type = "Ind" Then
                    If Not tbox2_RiderName(1) Is Nothing Then
                        sw.Write("tbox_Person.Text = " & tbox2_RiderName(1).Text)
                    End If
                End If
                If Comp.Type = "Pair" Or Comp.Type = "Team" Then
                    If Not tbox2_UnitName Is Nothing Then
                        sw.Write("tbox_Unit.Text = " & tbox2_UnitName.Text)
                    End If
                End If
            End Using
        End If
    End Sub

    ''' <summary>
    ''' Older variant of the coordinate dump that writes only the unit name box. It has no loading
    ''' or visibility check and no leading blank line. Its probe point sits at 90% of the box width,
    ''' so a width of 200 gives x = 180.
    ''' </summary>
    Private Sub DumpControlCoordinates_OLD1()
        If tpAutoTest Then
            Using sw As New StreamWriter("D:\AutoTestTemp\ControlCoordinatesFormTPI.txt")
                Try

                    Select Case Comp.Type
                        Case "Ind", "Pair", "Team"

                            Dim pcwp As New Point(CInt(tbox2_UnitName.Width / 100 * 90), CInt(tbox2_UnitName.Height / 2))
                            Dim cx As Integer = tbox2_UnitName.PointToScreen(pcwp).X
                            Dim cy As Integer = tbox2_UnitName.PointToScreen(pcwp).Y
                            Dim s As String = "tbox_" & "Unit"
                            s = s.PadRight(70, " ")
                            ' Here X is appended after padding rather than after Strings.Left.
                            ' Because "tbox_Unit" is short, the padding still puts X at column 70.
                            s &= cx.ToString.PadRight(10, " ")
                            s = Strings.Left(s, 80) & cy
                            sw.WriteLine(s)

                    End Select

                Catch ex As Exception
                End Try
            End Using
        End If
    End Sub

#Region "Subs Form Data Invalidation, Initialisation and DisPlay"

    Private Sub DumpSnapShotFormInfoOLD(ByVal ActionType As String)

    End Sub

#End Region ' Subs Form Data Invalidation, Initialisation and DisPlay 

#Region "Subs MsgBoxes"

    ''' <summary>
    ''' Picks a confirmation dialog and acts on its result. When Comp.FormIsSaved(6) is True it
    ''' shows frm_SaveConfirm1b. Otherwise, if spDisSaveMsg1 is set, it assumes OK without any
    ''' dialog; if not, it shows frm_SaveConfirm2. WriteCompFile runs on every path, whatever the
    ''' response.
    ''' </summary>
    Private Sub UserInputProcessTemplate()

        Dim response As DialogResult
        Dim SaveRequired As Boolean = False

        '===========================================================
        'Check Required MiniFormVar or MiniForm and set response
        '===========================================================
        If Comp.FormIsSaved(6) Then
            SaveRequired = True
        End If

        If SaveRequired Then
            Dim frmSC1b As New frm_SaveConfirm1b(1, 3, 1)
            response = frmSC1b.ShowDialog()
            frmSC1b.Dispose()
        Else
            If spDisSaveMsg1 Then
                response = DialogResult.OK
            Else
                ' A one-element array is passed so the dialog can set element 0. Arrays are
                ' reference types, so the flag it sets is visible here after ShowDialog.
                Dim DisablingMsgActuallyDisplayed() As Boolean = New Boolean(0) {}
                Dim frmSC2 As New frm_SaveConfirm2(Me.Name, "N/A", "<text>", DisablingMsgActuallyDisplayed)
                response = frmSC2.ShowDialog()
                frmSC2.Dispose()
                ' Once the dialog reports the disabling message was shown, spDisSaveMsg1 stays
                ' True and later calls skip frm_SaveConfirm2 and go straight to OK.
                If DisablingMsgActuallyDisplayed(0) Then
                    spDisSaveMsg1 = True
                End If
            End If
        End If

        ' Release Opennesss of all other Higher forms
        If (response = Windows.Forms.DialogResult.Yes Or response = Windows.Forms.DialogResult.OK) _
        And SaveRequired Then
            ' ReleaseOpenForms1 runs for Yes or OK, but only when the first dialog was used.
            ReleaseOpenForms1(Me.Name, 1, False, False, False, False, True, False, False, False)
        End If
        If response = DialogResult.OK _
        And SaveRequired Then
            ' ReleaseOpenForms2 runs only for OK, and only with SaveRequired. A Yes therefore
            ' releases through ReleaseOpenForms1 alone.
            ReleaseOpenForms2(Me.Name, 1, False, False, False, False, True, False, False, False)
        End If
        If response = DialogResult.Yes Then
            'Process RunSave in Miniform leave as is to escape current process
        End If
        WriteCompFile(sp_CompFileName)

        If Not (response = Windows.Forms.DialogResult.Yes _
        Or response = Windows.Forms.DialogResult.OK _
        Or response = Windows.Forms.DialogResult.Cancel) _
        AndAlso tpAutoTest Then
            ' Only in auto-test, any response other than Yes, OK or Cancel shows its numeric
            ' DialogResult value.
            MsgBox("Internal Error! Invalid UserResponce = " & CInt(response))
        End If

    End Sub

    ''' <summary>
    ''' Each message sub shows a fixed OK-only information box and returns nothing, so the caller
    ''' cannot branch on the user's reply.
    ''' </summary>
    Private Sub MsgUpdateDeclined()

        Dim TitleText As String

        TitleText = "Update declined"
        MessageBox.Show("No update was made." _
        & vbCrLf & vbCrLf, TitleText, MessageBoxButtons.OK, MessageBoxIcon.Information)

    End Sub

    Private Sub MsgAllHeatsAreFull()

        Dim TitleText As String
        Dim line1 As String
        Dim line2 As String
        Dim line3 As String

        ' The limit of 8 lines appears only in the message text; nothing in this sub checks the
        ' heats.
        TitleText = "All Heats have 8 Lines"
        line1 = "If you add this/these participant(s) then one or more heats in the draw will have more than 8 lines." _
        & vbCrLf & vbCrLf
        line2 = "You will not be able to Bring this update Forward to the Draw." _
        & vbCrLf & vbCrLf
        line3 = "The Draw will be deleted if you proceed with this update and then save it."
        MessageBox.Show(line1 & line2 & line3, TitleText, MessageBoxButtons.OK, MessageBoxIcon.Information)

    End Sub

    Private Sub MsgPreviousChangesMustBeSaved()

        Dim TitleText As String
        Dim line1 As String
        Dim line2 As String

        TitleText = "Previous Changes must be Saved"
        line1 = "You must save the previous updates before continuing with more updates." _
        & vbCrLf & vbCrLf
        line2 = "If you do not intend to keep the previous updates that are not saved " _
        & "then you can discard them by closing this screen and select No when asked " _
        & "if you want to save. When the screen is reopened the unsaved updates will no " _
        & "longer be available."
        MessageBox.Show(line1 & line2, TitleText, MessageBoxButtons.OK, MessageBoxIcon.Information)

    End Sub

    Private Sub MsgUpdateConfirmed()

        Dim TitleText As String
        Dim line1 As String
        Dim line2 As String
        Dim line3 As String

        TitleText = "Update confirmed"
        line1 = "The updates have been confirmed." _
        & vbCrLf & vbCrLf & vbCrLf
        line2 = "It is recommended to save these updates before you make any other " _
        & "updates or move to another screen or competition." _
        & vbCrLf & vbCrLf
        line3 = "When you later close this screen the updates must be saved unless you " _
        & "choose to close without saving."
        MessageBox.Show(line1 & line2 & line3, TitleText, MessageBoxButtons.OK, MessageBoxIcon.Information)

    End Sub

#End Region ' Subs MsgBoxes

#End Region ' SubsAndFunctions

#Region "Subs BtnCLick"

    ''' <summary>
    ''' The auto-test check raises InternalError when the data panel's Y is not above the control
    ''' panel's Y; the move then asks for "MoveDown". The pnl_FormHeader click and the PageDown key
    ''' also ask for "MoveDown" when the data panel is at or above the control panel.
    ''' </summary>
    Private Sub btn_CtrlHigh_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_CtrlHigh.Click

        If MovePanel.InProgress Then Exit Sub

        If tpAutoTest Then
            If pnl_FormData.Location.Y >= pnl_FormCtrl.Location.Y Then
                InternalError(20200507010101)
            End If
        End If

        MovePanel.RePositionDataPanel( _
        tmr_MoveDataPanelUp, tmr_MoveDataPanelDown, _
        pnl_FormCtrl, pnl_FormData, _
        ControlTextHeight(lbl_CompName), "MoveDown")

    End Sub

    ''' <summary>
    ''' The mirror of btn_CtrlHigh: in auto-test, InternalError fires unless the data panel's Y is
    ''' below the control panel's, and then the move asks for "MoveUp".
    ''' </summary>
    Private Sub btn_CtrlLow_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_CtrlLow.Click

        If MovePanel.InProgress Then Exit Sub

        If tpAutoTest Then
            If pnl_FormData.Location.Y <= pnl_FormCtrl.Location.Y Then
                InternalError(20200507010102)
            End If
        End If

        MovePanel.RePositionDataPanel( _
        tmr_MoveDataPanelUp, tmr_MoveDataPanelDown, _
        pnl_FormCtrl, pnl_FormData, _
        ControlTextHeight(lbl_CompName), "MoveUp")

    End Sub

    Private Sub pnl_FormHeader_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles pnl_FormHeader.Click

        If MovePanel.InProgress Then Exit Sub

        ' An equal Y counts for both directions, so a header click and a data panel click can each
        ' start a move from that position.
        If pnl_FormData.Location.Y <= pnl_FormCtrl.Location.Y Then
            MovePanel.RePositionDataPanel( _
            tmr_MoveDataPanelUp, tmr_MoveDataPanelDown, _
            pnl_FormCtrl, pnl_FormData, _
            ControlTextHeight(lbl_CompName), "MoveDown")
        End If

    End Sub

    ''' <summary>
    ''' Clicks on pnl_FormData or pnl_FormDataInfo start a "MoveUp" only when the data panel's Y is
    ''' at or below the control panel's.
    ''' </summary>
    Private Sub pnl_FormData_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles pnl_FormData.Click, pnl_FormDataInfo.Click

        If MovePanel.InProgress Then Exit Sub

        If pnl_FormData.Location.Y >= pnl_FormCtrl.Location.Y Then
            MovePanel.RePositionDataPanel( _
            tmr_MoveDataPanelUp, tmr_MoveDataPanelDown, _
            pnl_FormCtrl, pnl_FormData, _
            ControlTextHeight(lbl_CompName), "MoveUp")
        End If

    End Sub

    Private Sub Me_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) _
    Handles Me.KeyDown

        If MovePanel.InProgress Then Exit Sub

        ' SuppressKeyPress is set only when a move actually starts. A PageDown or PageUp that
        ' starts no move still reaches the focused control.
        If e.KeyCode = Keys.PageDown Then
            If pnl_FormData.Location.Y <= pnl_FormCtrl.Location.Y Then
                e.SuppressKeyPress = True
                MovePanel.RePositionDataPanel( _
                tmr_MoveDataPanelUp, tmr_MoveDataPanelDown, _
                pnl_FormCtrl, pnl_FormData, _
                ControlTextHeight(lbl_CompName), "MoveDown")
            End If
        End If

        If e.KeyCode = Keys.PageUp Then
            If pnl_FormData.Location.Y >= pnl_FormCtrl.Location.Y Then
                e.SuppressKeyPress = True
                MovePanel.RePositionDataPanel( _
                tmr_MoveDataPanelUp, tmr_MoveDataPanelDown, _
                pnl_FormCtrl, pnl_FormData, _
                ControlTextHeight(lbl_CompName), "MoveUp")
            End If
        End If

    End Sub

    Private Sub frm_TPI_SizeChanged(ByVal sender As Object, ByVal e As EventArgs) _
    Handles Me.SizeChanged

    End Sub

    ''' <summary>
    ''' On each tick the movement step gets the client height and the competition label's text
    ''' height. After the move ends, the resize and the save happen before the coordinate dump, so
    ''' the dump reads the final layout.
    ''' </summary>
    Private Sub handler_MoveDataPanelUp_Tick(ByVal sender As Object, ByVal e As System.EventArgs)

        ' To be passed to MovePanel.vb through the MovePanel.RePositionDataPanel Sub 
        ' as a parameter with the correct signature

        MovePanel.MoveDataPanelUpTick(sender, pnl_FormHeader, pnl_FormData, _
        btn_CtrlHigh, btn_CtrlLow, Me.ClientRectangle.Height, _
        ControlTextHeight(lbl_CompName))
        If Not MovePanel.InProgress Then
            ReSizeFormDataInfoPanel()
            If Comp.FormIsSaved(3) Then
                ' Moving up records the panel state as True and writes it to the competition file,
                ' but only when Comp.FormIsSaved(3) is True.
                Comp.DataPanelStateHighForm3 = True
                Comp.SaveComp460x(spCompFolder & sp_CompFileName)
            End If
            DumpControlCoordinates()
        End If

    End Sub

    ''' <summary>
    ''' Unlike the up tick, this passes pnl_FormCtrl and a second text height, taken from
    ''' lbl_CompPlaceDate.
    ''' </summary>
    Private Sub handler_MoveDataPanelDown_Tick(ByVal sender As Object, ByVal e As System.EventArgs)

        ' To be passed to MovePanel.vb through the MovePanel.RePositionDataPanel Sub 
        ' as a parameter with the correct signature

        MovePanel.MoveDataPanelDownTick(sender, pnl_FormHeader, pnl_FormCtrl, pnl_FormData, _
        btn_CtrlHigh, btn_CtrlLow, Me.ClientRectangle.Height, _
        ControlTextHeight(lbl_CompName), ControlTextHeight(lbl_CompPlaceDate))
        If Not MovePanel.InProgress Then
            ReSizeFormDataInfoPanel()
            If Comp.FormIsSaved(3) Then
                ' Moving down records the panel state as False, under the same Comp.FormIsSaved(3)
                ' condition as the up tick.
                Comp.DataPanelStateHighForm3 = False
                Comp.SaveComp460x(spCompFolder & sp_CompFileName)
            End If
            DumpControlCoordinates()
        End If

    End Sub

#End Region ' Subs BtnCLick

    ''' <summary>
    ''' The info panel takes what remains of the data panel after the buttons panel and three
    ''' margins. With a data panel of 600, a margin of 5 and a buttons panel of 40, the height is
    ''' 600 − 5 − 40 − 5 − 5 = 545.
    ''' </summary>
    Private Sub ReSizeFormDataInfoPanel()
        pnl_FormDataInfo.Height = pnl_FormData.Size.Height _
                                  - spPanelDataMargin _
                                  - pnl_FormDataButtons.Size.Height _
                                  - spPanelDataMargin - spPanelDataMargin
    End Sub

End Class
