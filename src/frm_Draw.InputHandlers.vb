' Handles user edits on the draw form: per-cell draw name boxes, the heat and line count combo
' boxes, the draw-effort radio buttons, the millions box and the weight combos. A MouseDown or
' KeyPress arms a flag, and the Leave or SelectedIndexChanged handler clears it before acting, so
' changes made by code are ignored. Each ProcessUserInput method runs a chain of stages gated by
' one DialogResult. The stages are: pre-form check, validation and warnings, marking saved
' downstream forms to close or drop behind a confirmation dialog, revert on Cancel, or else
' commit, release forms, revalidate, write the comp file and log the activity. The handlers share
' the ExecuteCode flags, the NumHeats/NumLines/Draw stores and the draw-effort fields DrawNumTot
' and the three weights.
Partial Public Class frm_Draw
    Inherits System.Windows.Forms.Form

#Region "Controls"
#End Region

#Region "Special TextBoxes"
    ''' <summary>
    ''' Holds a count in millions; the millions handlers multiply it by 1,000,000 into DrawNumTot
    ''' and keep it between 1 and 2000.
    ''' </summary>
    Private tbox_Millions As M9.NumbersOnlyTextBox
#End Region

#Region "Execute Code variables"
    ''' <summary>
    ''' Arming flags for the heat count, line count and saved-draw boxes. ResetAllExecute2 clears
    ''' them, and a MouseDown sets exactly one, so only a selection the user started is processed.
    ''' </summary>
    Private rbtn_NumHeats_ExecuteCode2 As Boolean
    Private rbtn_NumLines_ExecuteCode2 As Boolean
    Private cbox_ChooseSavedDraw_ExecuteCode2 As Boolean

    ''' <summary>
    ''' Arming flags for the draw-effort controls; each CheckedChanged or TextChanged handler below
    ''' acts only while its flag is True.
    ''' </summary>
    Private rbtn_DrawFast_ExecuteCode As Boolean
    Private rbtn_DrawBestKnown_ExecuteCode As Boolean
    Private rbtn_DrawExtensive_ExecuteCode As Boolean
    Private tbox_Millions_ExecuteCode As Boolean

#End Region


#Region "Draw"

    ''' <summary>
    ''' The weight fields copy the numeric text of their combo boxes. DrawNumTot is the draw count
    ''' set by the draw-effort controls: 1000 or 100000 for the fast option, millions times
    ''' 1,000,000 for the extensive option.
    ''' </summary>
    Private Weight2times As Integer
    Private Weight3times As Integer
    Private Weight4times As Integer
    Private DrawNumTot As Integer

#End Region

#Region "Common Event Handlers"

    ''' <summary>
    ''' Arms the Leave handler for one name cell. If pre-forms are still open it shows the message
    ''' and returns unarmed, so leaving the box later changes nothing.
    ''' </summary>
    Public Sub CommonHandler_tbox_DrawName_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        If PreFormsClosed(1) Then
            PreFormsClosedMsg()
            Exit Sub
        End If
        Dim SS As Integer
        Dim HH As Integer
        Dim LL As Integer
        ' The textbox Name encodes session, heat and line, for example "1.3.2" gives SS=1, HH=3,
        ' LL=2. The key is rebuilt from the parsed integers so it matches the key the Leave
        ' handler builds.
        Dim tempArray() As String = CType(sender, System.Windows.Forms.TextBox).Name.Split(CChar("."))
        SS = CInt(tempArray(0))
        HH = CInt(tempArray(1))
        LL = CInt(tempArray(2))
        ExecuteCode.TboxDrawName(SS & "." & HH & "." & LL) = True
    End Sub

    Private Sub CommonHandler_tbox_DrawName_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs)
        If PreFormsClosed(1) Then
            PreFormsClosedMsg()
            ' Replaces the typed character with a null character so the keystroke adds no text
            ' while pre-forms are open.
            e.KeyChar = Chr(0)
            Exit Sub
        End If
        Dim SS As Integer
        Dim HH As Integer
        Dim LL As Integer
        Dim tempArray() As String = CType(sender, System.Windows.Forms.TextBox).Name.Split(CChar("."))
        SS = CInt(tempArray(0))
        HH = CInt(tempArray(1))
        LL = CInt(tempArray(2))
        ExecuteCode.TboxDrawName(SS & "." & HH & "." & LL) = True
    End Sub

    ''' <summary>
    ''' Runs the name update only if a mouse press or keystroke armed this cell and the text now
    ''' differs from the stored DrawName. Tabbing through a cell without typing therefore changes
    ''' nothing.
    ''' </summary>
    Public Sub CommonHandler_tbox_DrawName_Leave(ByVal Sender As Object, ByVal e As System.EventArgs)
        Dim SS As Integer
        Dim HH As Integer
        Dim LL As Integer
        Dim tempArray() As String = CType(Sender, System.Windows.Forms.TextBox).Name.Split(CChar("."))
        SS = CInt(tempArray(0))
        HH = CInt(tempArray(1))
        LL = CInt(tempArray(2))

        ' The flag is cleared before processing, so any later Leave of the same cell does nothing
        ' until the user clicks or types in it again.
        If ExecuteCode.TboxDrawName(SS & "." & HH & "." & LL) Then

            ' Set it back to false
            ExecuteCode.TboxDrawName(SS & "." & HH & "." & LL) = False

            ' Now update the underlying data
            If tbox2_DrawName(cKey(SS, HH, LL)).Text <> DrawName(SS, HH, LL) Then

                ' Only a real change reaches validation; retyping the stored name skips all
                ' dialogs and the comp file write.
                ProcessUserInputDrawNumberName("Name", SS, HH, LL)

            End If

        End If
    End Sub


    ''' <summary>
    ''' Validates and commits one draw cell, either its number or its unit name. Every stage runs
    ''' only while ans is not Cancel. On Cancel the textbox is reset from the stored value and
    ''' refocused; otherwise the value is stored, dependent forms are released and the comp file is
    ''' rewritten.
    ''' </summary>
    Private Sub ProcessUserInputDrawNumberName(ByVal InfoType As String, ByVal cS As Integer, ByVal cH As Integer, ByVal cL As Integer)
        ' InfoType can be either "Number" or "Name"

        Dim userinput As String
        ' Starts as None. Any stage that sets Cancel skips every later commit stage, and the final
        ' value is what the activity log records.
        Dim ans As DialogResult = DialogResult.None
        ' The close flags go to ReleaseOpenForms1 and the drop flags to ReleaseOpenForms2. In both
        ' calls the forms come in the order race, TPI, draw, finals, OSS, signs, workers, time
        ' arena.
        Dim closeRace As Boolean
        Dim closeTpi As Boolean
        Dim closeDraw As Boolean
        Dim closeFinals As Boolean
        Dim closeOss As Boolean
        Dim closeSigns As Boolean
        Dim closeWorkers As Boolean
        Dim closeTimeArena As Boolean
        ' A drop flag also selects the forms named in the confirmation dialog; only race, TPI,
        ' draw, finals and OSS are passed to it.
        Dim dropRace As Boolean
        Dim dropTpi As Boolean
        Dim dropDraw As Boolean
        Dim dropFinals As Boolean
        Dim dropOss As Boolean
        Dim dropSigns As Boolean
        Dim dropWorkers As Boolean
        Dim dropTimeArena As Boolean
        Dim DoBringForewardChangesToOSS As Boolean

        ' Indexed by form slot number; an entry holds the reason text the confirmation dialog
        ' shows for that slot.
        Dim HeatsPreFormsSlot(M12.sp_TotNumFormsInSlot) As String
        Dim LineUp As String = Nothing
        Dim myMsgBoxText As String = Nothing

        ' LineUp is the raw textbox text to validate; myMsgBoxText names the action for the
        ' activity log at the end.
        If InfoType = "Number" Then
            LineUp = tbox2_DrawNumber(cKey(cS, cH, cL)).Text
            myMsgBoxText = "Updating a Partisipant Number in the Draw"
        ElseIf InfoType = "Name" Then
            LineUp = tbox2_DrawName(cKey(cS, cH, cL)).Text
            myMsgBoxText = "Updating a Partisipant Name in the Draw"
        End If

        If PreFormsClosed(1) Then
            PreFormsClosedMsg()
            ans = DialogResult.Cancel
        End If

        If ans <> DialogResult.Cancel Then

            ' Names cannot be entered directly in an IMGA draw
            If (InfoType = "Name" AndAlso Comp.DrawMode = "IMGADraw") Then
                Dim MessageBoxTitle As String = "IMGA Draw - Special Requirements"
                Dim messageBoxText As String = "This is an IMGA Draw! " &
                                               "Names can only be added using the 'Allocate Names' button." + vbCrLf + vbCrLf
                Dim messageBoxText2 As String = "If the numbers have not yet been generated, then please do so " &
                                               "before allocating names to the numbers."

                ' The message box result is not used; setting Cancel is what makes the revert
                ' stage restore the stored name.
                gpMsgBox(messageBoxText + messageBoxText2, MessageBoxTitle, gpMsgBoxButtons.OK, gpMsgBoxIcon.Information, 1)

                ans = DialogResult.Cancel
            End If

        End If

        If ans <> DialogResult.Cancel Then


            ' First - ensure that the value entered is between 1 and the max number of partisipants / teams in the COMP
            Dim Test3 As Boolean = True
            If InfoType = "Number" Then

                ' Test3 starts True, meaning invalid, and is cleared only when the value is in
                ' range. With 24 units, 1 to 24 pass and 0 or 25 fail. An emptied box counts as 0,
                ' and "05" is compared below as "5".
                LineUp = CStr(CInt(Val(LineUp)))
                If CInt(LineUp) >= 1 And CInt(LineUp) <= TotNumTPIs() Then Test3 = False

            ElseIf InfoType = "Name" Then


                ' The name must exactly equal a unit name, case and spaces included, so "abc" does
                ' not match a unit named "ABC". The first match ends the scan.
                For ii = 1 To TotNumTPIs()
                    Select Case Comp.Type
                        Case "Ind" : userinput = UnitName(UnitIdFromIndex(ii, 1))
                        Case "Pair" : userinput = UnitName(UnitIdFromIndex(ii, 1))
                        Case "Team" : userinput = UnitName(UnitIdFromIndex(ii, 1))
                    End Select
                    If LineUp = userinput Then
                        Test3 = False
                        Exit For
                    End If
                Next

            End If

            ' Then Second - make sure it is not already entered elsewhere in the Draw
            Dim Test2 As Boolean = False
            Dim TestCH As Integer
            Dim TestCL As Integer

            ' Scans every heat and line of the same session except the edited cell. Inner Exit For
            ' leaves only the line loop; the check below then leaves the heat loop. TestCH and
            ' TestCL therefore hold the first duplicate found, in heat then line order.
            For CSCNT = 1 To NumHeats(cS)
                For CHCNT = 1 To NumLines(cS, CSCNT)
                    If cH <> CSCNT Or cL <> CHCNT Then
                        If InfoType = "Number" Then
                            userinput = DrawNumber(cS, CSCNT, CHCNT)
                        ElseIf InfoType = "Name" Then
                            userinput = DrawName(cS, CSCNT, CHCNT)
                        End If
                        If LineUp = userinput Then
                            Test2 = True
                            TestCH = CSCNT
                            TestCL = CHCNT
                            Exit For
                        End If
                    End If
                Next
                If Test2 Then Exit For
            Next

            Dim tempstring As String = ""

            ' Chooses the unit word for the messages; an unrecognised competition type leaves it
            ' empty.
            Select Case Comp.Type
                Case "Ind" : tempstring = "Rider"
                Case "Pair" : tempstring = "Pair"
                Case "Team" : tempstring = "Team"
            End Select

            Dim tempstring2 As String = InfoType.ToLower

            ' Then Third - Warn the user of incorrect data
            Dim MessageBoxTitle As String = "Invalid " & tempstring & " " & tempstring2 & " entered in the Draw"
            Dim messageBoxText As String = "The " & tempstring & " " & tempstring2 & " you entered in" + vbCrLf + vbCrLf
            Dim messageBoxText2 As String = "Session " & cS & ", Heat " & cH & ", Line " & cL & "." + vbCrLf + vbCrLf
            Dim messageBoxText3 As String = "The value will be reset to it’s initial value." + vbCrLf
            Dim messageBoxText4 As String = "Please verify and correct if neccessary."
            Dim FullMessage As String = ""

            ' An out-of-range or unknown value is reported in preference to a duplicate; only one
            ' error message is shown per edit.
            If Test3 Then

                Dim messageBoxText5 As String = ""
                If InfoType = "Number" Then
                    messageBoxText5 = "is higher (or lower) than the number of " & tempstring & "s found on the " & tempstring & "s form." + vbCrLf + vbCrLf
                ElseIf InfoType = "Name" Then
                    messageBoxText5 = "is not listed among the " & tempstring2 & "s on the " & tempstring & "s form." + vbCrLf + vbCrLf
                End If

                FullMessage = messageBoxText & messageBoxText2 & messageBoxText5 & messageBoxText3 & messageBoxText4
                gpMsgBox(FullMessage, MessageBoxTitle, gpMsgBoxButtons.OK, gpMsgBoxIcon.Error, 1)

            ElseIf Test2 Then

                Dim messageBoxText5 As String = "is a duplicate of the " & tempstring & " " & tempstring2 & " in" + vbCrLf + vbCrLf
                Dim messageBoxText6 As String = "Session " & cS & ", Heat " & TestCH & ", Line " & TestCL & "." + vbCrLf + vbCrLf
                FullMessage = messageBoxText & messageBoxText2 & messageBoxText5 & messageBoxText6 & messageBoxText3 & messageBoxText4
                gpMsgBox(FullMessage, MessageBoxTitle, gpMsgBoxButtons.OK, gpMsgBoxIcon.Error, 1)

            End If


            ' Using the test variables, set the input focus back on the textbox if input error
            If Test3 Or Test2 Then

                If InfoType = "Number" Then
                    tbox2_DrawNumber(cKey(cS, cH, cL)).Focus()
                ElseIf InfoType = "Name" Then
                    tbox2_DrawName(cKey(cS, cH, cL)).Focus()
                End If

                ' Cancel here sends control to the revert stage, which restores the stored value
                ' and refocuses the same box.
                ans = DialogResult.Cancel
            End If

        End If

        If ans <> DialogResult.Cancel Then

            ' Online Score Sheets
            If FormIsSaved(6) Then

                ' A saved OSS form (slot 6) is marked both closed and dropped with an explanation.
                ' It is the only drop set in this method, so the confirmation dialog appears only
                ' when slot 6 is saved.
                closeOss = True
                dropOss = True
                HeatsPreFormsSlot(6) = "Bringing forward updates to the Online Score Sheets is currently not supported."

            End If

            If FormIsSaved(14) Then

                closeTimeArena = True
            End If

            ' The confirmation dialog appears only for these five flags. A saved form 14 alone
            ' sets closeTimeArena, which is not among them, so no dialog is shown for it.
            If dropRace Or
                    dropTpi Or
                    dropDraw Or
                    dropFinals Or
                    dropOss Then

                Dim save1 As New frm_SaveConfirm1a(Me.Name,
                                             dropRace,
                                             dropTpi,
                                             dropDraw,
                                             dropFinals,
                                             dropOss,
                                             HeatsPreFormsSlot)

                ' Cancel from the dialog reverts the edit; any other result lets the commit go
                ' ahead. A form shown with ShowDialog is not disposed on close, hence the explicit
                ' Dispose.
                ans = save1.ShowDialog()
                save1.Dispose()
            End If
        End If

        If ans = DialogResult.Cancel Then
            If InfoType = "Number" Then
                ' A stored 0 means an empty cell, so it is shown as an empty box rather than "0".
                tbox2_DrawNumber(cKey(cS, cH, cL)).Text = CStr(DrawNumber(cS, cH, cL))
                If tbox2_DrawNumber(cKey(cS, cH, cL)).Text = "0" Then
                    ' Reset the initial textbox to empty
                    tbox2_DrawNumber(cKey(cS, cH, cL)).Text = ""
                End If
                tbox2_DrawNumber(cKey(cS, cH, cL)).Focus()
            ElseIf InfoType = "Name" Then
                tbox2_DrawName(cKey(cS, cH, cL)).Text = DrawName(cS, cH, cL)
                tbox2_DrawName(cKey(cS, cH, cL)).Focus()
            End If
        End If

        If ans <> DialogResult.Cancel Then
            If InfoType = "Number" Then
                ' LineUp was normalised to an integer string earlier, so CInt cannot fail here.
                ' The Name case stores the unit id looked up from the name into Draw, not the name
                ' text.
                DrawNumber(cS, cH, cL) = CInt(LineUp)
            ElseIf InfoType = "Name" Then
                Draw(cS, cH, cL) = UnitIdFromUnitName(LineUp)
            End If
        End If

        If ans <> DialogResult.Cancel Then

            ' Call the common procedure
            ReleaseOpenForms1(Me.Name,
                             1,
                             closeRace,
                             closeTpi,
                             closeDraw,
                             closeFinals,
                             closeOss,
                             closeSigns,
                             closeWorkers,
                             closeTimeArena)

            ' Close flags are handed over before drop flags; both calls pass form slot 1 and this
            ' form's name.
            ReleaseOpenForms2(Me.Name,
                             1,
                             dropRace,
                             dropTpi,
                             dropDraw,
                             dropFinals,
                             dropOss,
                             dropSigns,
                             dropWorkers,
                             dropTimeArena)

        End If

        If ans <> DialogResult.Cancel Then
            If DoBringForewardChangesToOSS Then
                BringForewardChangesToOSS()
            End If
        End If


        If ans <> DialogResult.Cancel Then

            ' Runs after the new value is stored, so validation, control state, menu state and the
            ' written comp file all reflect it.
            VerifyData()
            EnableDisableControls2()

            ' Update Menu item State
            F0.UpdateMainMenuItems9()
            WriteCompFile(M12.sp_CompFileName)

            DumpSnapShotFormInfo("UpdateTPI")
            DumpNewUserInputControlInfoDraw("AFTER")
        End If

        ' Logged on both paths with the final result, so rejected and cancelled edits are recorded
        ' too.
        UA.AddNewUserActivity(myMsgBoxText, ans)

    End Sub

    Private Sub ProcessUserInputDrawNumberName_OLD(ByVal InfoType As String, ByVal cS As Integer, ByVal cH As Integer, ByVal cL As Integer)

    End Sub


#End Region

#Region "Special Events"
    Private Sub ProcessUserInputDrawName_OLD(ByVal cS As Integer, ByVal cH As Integer, ByVal cL As Integer)

    End Sub

    Private Sub ProcessUserInputDrawNumber(ByVal cS As Integer, ByVal cH As Integer, ByVal cL As Integer)


    End Sub

    Private Sub cbox_ChooseSavedDraw_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs)
    End Sub
#End Region

#Region "cbox_NumHeats"
    ''' <summary>
    ''' Clears every arming flag, then arms only the heat count box; a SelectedIndexChanged not
    ''' preceded by a press on this box is ignored.
    ''' </summary>
    Private Sub cbox_NumHeats_MouseDown(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbox_NumHeats.MouseDown
        ResetAllExecute2()
        rbtn_NumHeats_ExecuteCode2 = True
    End Sub

    ''' <summary>
    ''' Same arming scheme for the line count box.
    ''' </summary>
    Private Sub cbox_Numlines_MouseDown(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbox_NumLines.MouseDown
        ResetAllExecute2()
        rbtn_NumLines_ExecuteCode2 = True
    End Sub

    Private Sub cbox_NumHeats_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbox_NumHeats.SelectedIndexChanged

        ' Disarmed before processing, so the Text assignments inside ProcessUserInputNumHeats
        ' cannot trigger a second run.
        If rbtn_NumHeats_ExecuteCode2 Then
            rbtn_NumHeats_ExecuteCode2 = False

            ' Compares with session 1 only; a commit writes the same heat count to every session.
            If cbox_NumHeats.Text <> CStr(NumHeats(1)) Then

                ProcessUserInputNumHeats(cbox_NumHeats.Text)
                pnl_FormData.Focus()
            End If
        End If
    End Sub

    Private Sub cbox_NumLines_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbox_NumLines.SelectedIndexChanged


        If rbtn_NumLines_ExecuteCode2 Then
            rbtn_NumLines_ExecuteCode2 = False

            ' Compares with the lines of session 1, heat 1, which is what the box is reloaded from
            ' after any change.
            If cbox_NumLines.Text <> CStr(NumLines(1, 1)) Then
                ProcessUserInputNumLines(cbox_NumLines.Text)
                pnl_FormData.Focus()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Changes the heat count for every session, which discards the current draw. newValue is
    ''' expected to be a positive whole number taken from the combo list.
    ''' </summary>
    Private Sub ProcessUserInputNumHeats(ByVal newValue As String)
        Dim ans As DialogResult = DialogResult.None

        Dim closeRace As Boolean
        Dim closeTpi As Boolean
        Dim closeDraw As Boolean
        Dim closeFinals As Boolean
        Dim closeOss As Boolean
        Dim closeSigns As Boolean
        Dim closeWorkers As Boolean
        Dim closeTimeArena As Boolean
        Dim dropRace As Boolean
        Dim dropTpi As Boolean
        Dim dropDraw As Boolean
        Dim dropFinals As Boolean
        Dim dropOss As Boolean
        Dim dropSigns As Boolean
        Dim dropWorkers As Boolean
        Dim dropTimeArena As Boolean
        Dim DoBringForewardChangesToOSS As Boolean

        Dim HeatsPreFormsSlot(M12.sp_TotNumFormsInSlot) As String

        Dim MessageBoxTitle As String = "Updating the Number of Heats"

        If PreFormsClosed(1) Then
            PreFormsClosedMsg()
            ans = DialogResult.Cancel
        End If

        If ans <> DialogResult.Cancel Then
            ' Lines per heat is the unit count divided by heats, rounded up. With 25 units and 4
            ' heats, 25/4 = 6.25 gives 7 lines.
            Dim tempNumLines As Integer = CInt(Math.Ceiling(TotNumTPIs() / CInt(newValue)))

            ' With 25 units, 4 heats and a maximum of 6 lines, 7 > 6, so the choice is rejected
            ' and both boxes revert.
            If tempNumLines > GlobVar.MaxNumLines Then
                ' Alert the user
                Dim MessageBoxTitle2 As String = "Maximum number of Lines exeeded."
                Dim messageBoxText As String = "The number of Heats choosen exceeds the maximum number of Lines allowed." + vbCrLf + vbCrLf
                Dim messageBoxText2 As String = "Please increase the number of Heats or increase the maximum " &
                                                "number of Lines allowed on the Startup Parameter screen."
                gpMsgBox(messageBoxText + messageBoxText2, MessageBoxTitle2, gpMsgBoxButtons.OK, gpMsgBoxIcon.Information, 1)
                ans = DialogResult.Cancel
            Else
                ' Just update the interface level - this change has not been saved to the Comp level variables
                cbox_NumLines.Text = CStr(tempNumLines)
            End If

        End If

        ' Critical Action Warning Popup
        If ans <> DialogResult.Cancel Then
            ' The irreversible-action warning is shown only when the draw holds data. OKCancel
            ' lets the user abort here before any form is dropped.
            If DrawIsNotEmpty() Then

                Dim MessageBoxTitle20 As String = "Critical Action"
                Dim messageBoxText2 As String = "This action is critical and cannot be reverted! Proceed?" + vbCrLf + vbCrLf
                Dim messageBoxText3 As String = "The current Draw (if any) will be deleted and must be recreated from scratch."
                ans = gpMsgBox(messageBoxText2 + messageBoxText3, MessageBoxTitle20, gpMsgBoxButtons.OKCancel, gpMsgBoxIcon.Warning, 1)

            End If
        End If

        If ans <> DialogResult.Cancel Then

            ' (Semi-)Final Configuration
            If FormIsSaved(5) Then

                ' A saved finals configuration (slot 5) is closed and dropped, so the confirmation
                ' dialog appears when slot 5 or slot 6 is saved.
                closeFinals = True
                dropFinals = True
                HeatsPreFormsSlot(5) = "Bringing forward updates to the (Semi-)Final Configuration is currently not supported"
            End If

            ' Online Score Sheets
            If FormIsSaved(6) Then

                dropOss = True
                HeatsPreFormsSlot(6) = "Bringing forward updates to the Online Score Sheets is currently not supported."
            End If

            If FormIsSaved(14) Then
                closeTimeArena = True
            End If

            ' An OSS slot that is dropped is closed first as well.
            If dropOss Then
                closeOss = True
            End If

            If FormIsSaved(14) Then
                closeTimeArena = True
            End If

            If dropRace Or
                    dropTpi Or
                    dropDraw Or
                    dropFinals Or
                    dropOss Then

                Dim save1 As New frm_SaveConfirm1a(Me.Name,
                                              dropRace,
                                              dropTpi,
                                              dropDraw,
                                              dropFinals,
                                              dropOss,
                                              HeatsPreFormsSlot)
                ans = save1.ShowDialog()
                save1.Dispose()
            End If
        End If

        If ans = DialogResult.Cancel Then

            ' Reset Both Values for now since this action will invariably change the number of lines
            cbox_NumHeats.Text = CStr(NumHeats(1))
            ' Both boxes revert, because the lines box may already show a value derived from the
            ' rejected heat count.
            cbox_NumLines.Text = CStr(NumLines(1, 1))
        End If

        If ans <> DialogResult.Cancel Then

            ' Clear the draw dictionaries and request a new draw
            NumHeats(1) = CInt(cbox_NumHeats.Text)

            ' Both draw dictionaries are emptied before the heat counts change, so no old cell
            ' survives under the new layout.
            ClearDict("Draw")
            ClearDict("DrawNumber")
            Dim ActiveSglSessions As Integer = NumSessions
            For ss = 1 To ActiveSglSessions
                NumHeats(ss) = CInt(cbox_NumHeats.Text)
            Next

            ' Runs only after NumHeats holds the new value for every session; redisplay and button
            ' text then follow the new layout.
            InitializeNumLines()
            ReDisplayDraw()
            EnableDisableControls2()
            ConfigureCreateDrawButtonText()

        End If

        If ans <> DialogResult.Cancel Then
            ReleaseOpenForms1(Me.Name,
                             1,
                             closeRace,
                             closeTpi,
                             closeDraw,
                             closeFinals,
                             closeOss,
                             closeSigns,
                             closeWorkers,
                             closeTimeArena)

            ReleaseOpenForms2(Me.Name,
                             1,
                             dropRace,
                             dropTpi,
                             dropDraw,
                             dropFinals,
                             dropOss,
                             dropSigns,
                             dropWorkers,
                             dropTimeArena)

        End If

        If ans <> DialogResult.Cancel Then
            If DoBringForewardChangesToOSS Then
                BringForewardChangesToOSS()
            End If
        End If

        If ans <> DialogResult.Cancel Then
            VerifyData()
            EnableDisableControls2()

            F0.UpdateMainMenuItems9()
            WriteCompFile(M12.sp_CompFileName)

            DumpControlCoordinates()
            ApplyLanguage2()
        End If

        UA.AddNewUserActivity(MessageBoxTitle, ans)

        ' Focus leaves the combo box on both paths, so a further change needs a new mouse press to
        ' re-arm it.
        pnl_FormData.Focus()

    End Sub

    ''' <summary>
    ''' Changes the line count indirectly: it derives the heat count from it and discards the draw.
    ''' Unlike the heat path, no maximum-lines check is made here.
    ''' </summary>
    Private Sub ProcessUserInputNumLines(ByVal newValue As String)
        Dim ans As DialogResult = DialogResult.None

        Dim closeRace As Boolean
        Dim closeTpi As Boolean
        Dim closeDraw As Boolean
        Dim closeFinals As Boolean
        Dim closeOss As Boolean
        Dim closeSigns As Boolean
        Dim closeWorkers As Boolean
        Dim closeTimeArena As Boolean
        Dim dropRace As Boolean
        Dim dropTpi As Boolean
        Dim dropDraw As Boolean
        Dim dropFinals As Boolean
        Dim dropOss As Boolean
        Dim dropSigns As Boolean
        Dim dropWorkers As Boolean
        Dim dropTimeArena As Boolean
        Dim DoBringForewardChangesToOSS As Boolean

        Dim HeatsPreFormsSlot(M12.sp_TotNumFormsInSlot) As String

        Dim MessageBoxTitle As String = "Updating the Number of Lines"

        If PreFormsClosed(1) Then
            PreFormsClosedMsg()
            ans = DialogResult.Cancel
        End If

        ' Critical Action Warning Popup
        ' ----------------------
        If ans <> DialogResult.Cancel Then

            ' No need to display this message if the Draw holds no info
            If DrawIsNotEmpty() Then

                Dim MessageBoxTitle20 As String = "Critical Action"
                Dim messageBoxText2 As String = "This action is critical and cannot be reverted! Proceed?" + vbCrLf + vbCrLf
                Dim messageBoxText3 As String = "The current Draw (if any) will be deleted and must be recreated from scratch."
                ans = gpMsgBox(messageBoxText2 + messageBoxText3, MessageBoxTitle20, gpMsgBoxButtons.OKCancel, gpMsgBoxIcon.Warning, 1)

            End If
        End If

        If ans <> DialogResult.Cancel Then

            ' (Semi-)Final Configuration
            If FormIsSaved(5) Then

                closeFinals = True
                dropFinals = True
                HeatsPreFormsSlot(5) = "Bringing forward updates to the (Semi-)Final Configuration is currently not supported"
            End If

            ' Online Score Sheets
            If FormIsSaved(6) Then

                dropOss = True
                HeatsPreFormsSlot(6) = "Bringing forward updates to the Online Score Sheets is currently not supported."
            End If

            If FormIsSaved(14) Then
                closeTimeArena = True
            End If

            If dropOss Then
                closeOss = True
            End If

            If FormIsSaved(14) Then
                closeTimeArena = True
            End If

            If dropRace Or
                    dropTpi Or
                    dropDraw Or
                    dropFinals Or
                    dropOss Then

                Dim save1 As New frm_SaveConfirm1a(Me.Name,
                                              dropRace,
                                              dropTpi,
                                              dropDraw,
                                              dropFinals,
                                              dropOss,
                                              HeatsPreFormsSlot)

                ans = save1.ShowDialog()
                save1.Dispose()

            End If

        End If

        If ans = DialogResult.Cancel Then
            ' Only the lines box needs resetting; the heats box is changed solely in the commit
            ' stage.
            cbox_NumLines.Text = CStr(NumLines(1, 1))
        End If

        If ans <> DialogResult.Cancel Then

            ' Only the number of Heats needs to change:
            cbox_NumHeats.Text = CStr(Math.Ceiling(TotNumTPIs() / CInt(newValue)))

            ' Heats come from units divided by lines, rounded up. With 25 units and 6 lines, 4.17
            ' gives 5 heats for every session.
            ClearDict("Draw")
            ClearDict("DrawNumber")
            Dim ActiveSglSessions As Integer = NumSessions
            For ss = 1 To ActiveSglSessions
                NumHeats(ss) = CInt(cbox_NumHeats.Text)
            Next

            InitializeNumLines()
            ' The box is reloaded from the stored value, so it shows what InitializeNumLines
            ' produced, which need not equal the number picked.
            cbox_NumLines.Text = CStr(NumLines(1, 1))

            ReDisplayDraw()
            ConfigureCreateDrawButtonText()

        End If

        If ans <> DialogResult.Cancel Then
            ReleaseOpenForms1(Me.Name,
                             1,
                             closeRace,
                             closeTpi,
                             closeDraw,
                             closeFinals,
                             closeOss,
                             closeSigns,
                             closeWorkers,
                             closeTimeArena)

            ReleaseOpenForms2(Me.Name,
                             1,
                             dropRace,
                             dropTpi,
                             dropDraw,
                             dropFinals,
                             dropOss,
                             dropSigns,
                             dropWorkers,
                             dropTimeArena)

        End If

        If ans <> DialogResult.Cancel Then
            If DoBringForewardChangesToOSS Then
                BringForewardChangesToOSS()
            End If
        End If

        If ans <> DialogResult.Cancel Then
            VerifyData()
            EnableDisableControls2()

            ' Update Menu item State
            F0.UpdateMainMenuItems9()
            WriteCompFile(M12.sp_CompFileName)

            DumpControlCoordinates()
            ApplyLanguage2()
        End If

        UA.AddNewUserActivity(MessageBoxTitle, ans)

        pnl_FormData.Focus()

    End Sub

    Private Sub cbox_NumHeats_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub ProcessUserInputNumHeats_OLD(ByVal newValue As String)

    End Sub

    Private Sub ProcessUserInputNumLines_OLD(ByVal newValue As String)

    End Sub

#End Region

#Region "Common Event Handlers"

    ''' <summary>
    ''' The fast option fixes DrawNumTot at 1000 in the development phase and 100000 otherwise, and
    ''' locks the millions box.
    ''' </summary>
    Private Sub rbtn_DrawFast_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If rbtn_DrawFast_ExecuteCode Then
            If M12.spDevelopmentPhase Then
                DrawNumTot = 1000
            Else
                DrawNumTot = 100000
            End If
            tbox_Millions.Enabled = False
        End If
    End Sub
    ''' <summary>
    ''' Only locks the millions box; DrawNumTot keeps whatever value it last had.
    ''' </summary>
    Private Sub rbtn_DrawBestKnown_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

        If rbtn_DrawBestKnown_ExecuteCode Then
            tbox_Millions.Enabled = False
        End If
    End Sub
    ''' <summary>
    ''' Unlocks the millions box; an empty box becomes 1, so DrawNumTot is at least 1,000,000, for
    ''' example "3" gives 3,000,000.
    ''' </summary>
    Private Sub rbtn_DrawExtensive_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

        If rbtn_DrawExtensive_ExecuteCode Then
            tbox_Millions.Enabled = True
            If tbox_Millions.Text = "" Then
                tbox_Millions.Text = "1"
            End If
            DrawNumTot = GPC_StrToInt(tbox_Millions.Text) * 1000000
        End If
    End Sub

    ''' <summary>
    ''' Setting Text inside this handler raises TextChanged again. The second pass finds a non-empty
    ''' value within range and only recomputes DrawNumTot.
    ''' </summary>
    Private Sub tbox_Millions_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

        If tbox_Millions_ExecuteCode Then
            If tbox_Millions.Text = "" Then
                tbox_Millions.Text = "1"
            End If

            ' The cap of 2000 keeps 2000 × 1,000,000 = 2,000,000,000 below the Integer maximum of
            ' 2,147,483,647. CInt rounds first, so 2000.4 passes and gives 2,000,400,000, still in
            ' range.
            If CInt(Text2Double(tbox_Millions.Text)) > 2000 Then
                tbox_Millions.Text = CStr(2000)
            End If

            ' Fractions are kept: "1.5" gives 1,500,000.
            DrawNumTot = CInt(Text2Double(tbox_Millions.Text) * 1000000)
        End If

    End Sub

    ''' <summary>
    ''' Applies the same empty-to-1 rule, 2000 cap and DrawNumTot calculation as
    ''' tbox_Millions_TextChanged.
    ''' </summary>
    Public Sub CommonHandler_tbox_Millions_TextChanged(Sender As Object, e As EventArgs)
        If tbox_Millions_ExecuteCode Then
            If tbox_Millions.Text = "" Then
                tbox_Millions.Text = "1"
            End If

            If CInt(Text2Double(tbox_Millions.Text)) > 2000 Then
                tbox_Millions.Text = CStr(2000)
            End If

            DrawNumTot = CInt(Text2Double(tbox_Millions.Text) * 1000000)
        End If
    End Sub

    Private Sub cbox_2times_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' CInt needs numeric combo text; each weight is copied without a range check.
        Weight2times = CInt(cbox_2times.Text)
    End Sub

    Private Sub cbox_3times_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Weight3times = CInt(cbox_3times.Text)
    End Sub

    Private Sub cbox_4times_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Weight4times = CInt(cbox_4times.Text)
    End Sub

#End Region

#Region "ResetAllExecuteCodes"

    ''' <summary>
    ''' Clears every "2" arming flag, including the three draw-mode ones, so at most one of these
    ''' controls is armed at a time.
    ''' </summary>
    Private Sub ResetAllExecute2()

        rbtn_DrawModeNormalDraw_ExecuteCode2 = False
        rbtn_DrawModeSeeding_ExecuteCode2 = False
        rbtn_DrawModeIMGADraw_ExecuteCode2 = False

        rbtn_NumHeats_ExecuteCode2 = False
        rbtn_NumLines_ExecuteCode2 = False

        cbox_ChooseSavedDraw_ExecuteCode2 = False
    End Sub

#End Region
End Class
