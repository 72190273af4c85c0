Imports ElteLix.M4
Imports ElteLix.M4x
Imports ElteLix.M11
Imports ElteLix.M12
Imports ElteLix.M14
Imports ElteLix.M3b
Imports System.Math


Partial Public Class frm_TPI
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' The text is returned unchanged unless tpAutoTest is True. In that case every "TPI" is
    ''' replaced by the competition's singular display type.
    ''' </summary>
    Private Function ConvertFromTPI(_text As String) As String
        ConvertFromTPI = _text
        If tpAutoTest = True Then
            ConvertFromTPI = Replace(_text, "TPI", Comp.DisplayTypeSingel(False))
        End If
    End Function

    ''' <summary>
    ''' The text is converted only under tpAutoTest and only when the competition is neither Pair
    ''' nor Team. Only the first pattern found in this chain is replaced, so a text holding both
    ''' "Ri1" and "Po1" only has "Ri1" replaced.
    ''' </summary>
    Private Function ConvertFromOne(_text As String) As String
        ConvertFromOne = _text
        If tpAutoTest = True Then
            If Comp.Type = "Pair" Or Comp.Type = "Team" Then
                'do not convert
            Else
                If InStr(_text, "Ri1") > 0 Then
                    ConvertFromOne = Replace(_text, "Ri1", "Rider")
                ElseIf InStr(_text, "Pony 1 Name") > 0 Then
                    ConvertFromOne = Replace(_text, "Pony 1 Name", "Pony Name")
                ElseIf InStr(_text, "Po1") > 0 Then
                    ConvertFromOne = Replace(_text, "Po1", "Po")

                ElseIf InStr(_text, "Groom 1 Name") > 0 Then
                    ConvertFromOne = Replace(_text, "Groom 1 Name", "Groom Name")
                ElseIf InStr(_text, "Gr1 Phone") > 0 Then
                    ConvertFromOne = Replace(_text, "Gr1 Phone", "Gr Phone")
                ElseIf InStr(_text, "Gr1 Email") > 0 Then
                    ConvertFromOne = Replace(_text, "Gr1 Email", "Gr Email")

                ElseIf InStr(_text, "Parent 1 Name") > 0 Then
                    ConvertFromOne = Replace(_text, "Parent 1 Name", "Parent Name")
                ElseIf InStr(_text, "Pa1 Phone") > 0 Then
                    ConvertFromOne = Replace(_text, "Pa1 Phone", "Pa Phone")
                ElseIf InStr(_text, "Pa1 Email") > 0 Then
                    ConvertFromOne = Replace(_text, "Pa1 Email", "Pa Email")
                End If
            End If
        End If
    End Function

    ''' <summary>
    ''' A String, including Nothing, passes DirectCast unchanged, so a null input comes back as
    ''' Nothing rather than "unknown value". Other values fall back to ToString.
    ''' </summary>
    Private Function toStr(_text As Object) As String
        Try
            toStr = DirectCast(_text, String)

        Catch ex As Exception
            Try
                toStr = _text.ToString
            Catch ex1 As Exception
                toStr = "unknown value"
            End Try
        End Try
    End Function



    Private Sub btn_DeleteAll_Click(sender As System.Object, e As System.EventArgs) Handles btn_DeleteAll.Click
        ' each form name in 'FormCode' MUST be spelled the SAME on EVERY form (i.e. "ClassesCodeUsed") !!!

        Dim ResultFromSaveConfDialog As DialogResult = DialogResult.None
        Dim closeRace As Boolean = False                         'close flags (ReleaseOpenForms1)
        Dim closeTpi As Boolean = False
        Dim closeDraw As Boolean = False
        Dim closeFinals As Boolean = False
        Dim closeOss As Boolean = False
        Dim closeSigns As Boolean = False
        Dim closeWorkers As Boolean = False
        Dim closeTimeArena As Boolean = False
        Dim dropRace As Boolean = False                         'drop flags (ReleaseOpenForms2)
        Dim dropTpi As Boolean = False
        Dim dropDraw As Boolean = False
        Dim dropFinals As Boolean = False
        Dim dropOss As Boolean = False
        Dim dropSigns As Boolean = False
        Dim dropWorkers As Boolean = False
        Dim dropTimeArena As Boolean = False

        ' SaveWarnings is indexed by form code. Codes 4, 5 and 6 are written, so
        ' sp_TotNumFormsInSlot must be at least 6.
        Dim SaveWarnings(sp_TotNumFormsInSlot) As String  ' array to hold warnings
        Dim sMsgHead As String = "Delete All Partisipants"

        ' If PreFormsClosed(1) returns True, the action is treated as cancelled. Every later step
        ' checks ResultFromSaveConfDialog again, so a Cancel at any stage skips all the remaining
        ' steps.
        If PreFormsClosed(1) Then
            PreFormsClosedMsg()
            ResultFromSaveConfDialog = DialogResult.Cancel
        End If

        If ResultFromSaveConfDialog <> DialogResult.Cancel Then
            Dim MsgHead As String = "Critical Action"
            Dim MsgLine1 As String = "This action is critical and cannot be reverted! " & "Proceed?" & vbNewLine & vbNewLine
            Dim MsgLine2 As String = "All partisipant info will be deleted!" & vbNewLine & vbNewLine
            Dim MsgLine3 As String = "The current Draw (if any) will also be deleted " & "and must be recreated from scratch."
            ResultFromSaveConfDialog = gpMsgBox(MsgLine1 & MsgLine2 & MsgLine3, _
                                            MsgHead, gpMsgBoxButtons.OKCancel, gpMsgBoxIcon.Warning, 1)
        End If


        ' Forms 4, 5 and 6 get both flags and a warning, because deleting everyone invalidates
        ' them. Form 14 only gets its close flag, with no warning.
        If ResultFromSaveConfDialog <> DialogResult.Cancel Then
            ' examine forms for SAVED flag and flag those not saved for messageBox

            'logic to set flag for each form not saved, so its default can be flipped
            If Comp.FormIsSaved(4) Then
                closeDraw = True
                dropDraw = True
                SaveWarnings(4) = "When all the participants are deleted the Draw must be deleted as well"
            End If

            If Comp.FormIsSaved(5) Then
                closeFinals = True
                dropFinals = True
                SaveWarnings(5) = "When all the participants are deleted the " & _
                    "(Semi-)Final Configuration must be deleted as well"
            End If

            If Comp.FormIsSaved(6) Then                                  'check if form is saved
                closeOss = True                                 'if so set flag to TRUE
                dropOss = True
                SaveWarnings(6) = "When all the participants are deleted the " & _
                     "Online Score Sheets must be deleted as well"
            End If

            If Comp.FormIsSaved(14) Then
                closeTimeArena = True
            End If

            'call saveConfirmation dialog if necessary
            If dropRace Or dropTpi Or dropDraw Or _
            dropFinals Or dropOss Then

                ' The confirm dialog is shown only when a drop flag is set. Its
                ' result replaces the earlier one, so Cancel there stops the action.
                Dim ft2 As New frm_SaveConfirm1a(Me.Name, dropRace, dropTpi, _
                                                  dropDraw, dropFinals, dropOss, SaveWarnings)
                ResultFromSaveConfDialog = ft2.ShowDialog
                ' A form shown with ShowDialog is not disposed when it closes, so it is disposed
                ' here.
                ft2.Dispose()
            End If
        End If


        If ResultFromSaveConfDialog <> DialogResult.Cancel Then

            ' VB reads the upper bound once before the loop. So DeleteUnitID(0, 0) is called
            ' exactly as many times as there were participants at the start, even though each call
            ' changes TotNumTPIs.
            For FindIndex As Integer = 1 To Comp.TotNumTPIs
                Comp.DeleteUnitID(0, 0)
            Next

            ' The index buttons are rebuilt from the remaining data before the data panels are
            ' hidden.
            CreateTpiButtonPanel()
            pnl_FormDataButtons.Visible = False
            pnl_FormDataInfo.Visible = False

        End If     ' if block for dialogue box result

        If ResultFromSaveConfDialog <> DialogResult.Cancel Then
            ' ReleaseOpenForms1 takes the close flags and ReleaseOpenForms2 takes the drop flags,
            ' each in slot order (Race, TPI, Draw, Finals, OSS, Signs, workers, TimeArena).
            ReleaseOpenForms1(Me.Name, 1, closeRace, closeTpi, closeDraw, _
                              closeFinals, closeOss, closeSigns, _
                              closeWorkers, closeTimeArena)
            ReleaseOpenForms2(Me.Name, 1, dropRace, dropTpi, dropDraw, _
                              dropFinals, dropOss, dropSigns, _
                              dropWorkers, dropTimeArena)
        End If


        If ResultFromSaveConfDialog <> DialogResult.Cancel Then

            ' The data is verified before WriteCompFile, so the check runs on the state that is
            ' about to be written.
            VerifyData()
            F0.UpdateMainMenuItems9()
            WriteCompFile(sp_CompFileName)
            DumpSnapShotFormInfo("DeleteAll")
            DumpControlCoordinates()
        End If

        ' The user activity is logged for every outcome, including Cancel.
        UA.AddNewUserActivity(sMsgHead, ResultFromSaveConfDialog)
        lbl_Heading.Focus()
    End Sub

    Private Sub btn_DeleteAll_Click_OLD(sender As System.Object, e As System.EventArgs)
    End Sub

    Private Sub btn_DeleteDisplayedTPI_Click(sender As System.Object, e As System.EventArgs) Handles btn_DeleteDisplayedTPI.Click
        ' each form name in 'FormCode' MUST be spelled the SAME on EVERY form (i.e. "ClassesCodeUsed") !!!

        Dim ResultFromSaveConfDialog As DialogResult = DialogResult.None
        Dim closeRace As Boolean = False                         'close flags (ReleaseOpenForms1)
        Dim closeTpi As Boolean = False
        Dim closeDraw As Boolean = False
        Dim closeFinals As Boolean = False
        Dim closeOss As Boolean = False
        Dim closeSigns As Boolean = False
        Dim closeWorkers As Boolean = False
        Dim closeTimeArena As Boolean = False
        Dim dropRace As Boolean = False                         'drop flags (ReleaseOpenForms2)
        Dim dropTpi As Boolean = False
        Dim dropDraw As Boolean = False
        Dim dropFinals As Boolean = False
        Dim dropOss As Boolean = False
        Dim dropSigns As Boolean = False
        Dim dropWorkers As Boolean = False
        Dim dropTimeArena As Boolean = False
        Dim TPIaltered As Boolean = False                           'Change variables w/ same name on this form to local!
        Dim ReuseOfTPIdeleted As Boolean = False
        Dim OSSaltered As Boolean = False


        Dim SaveWarnings(sp_TotNumFormsInSlot) As String  ' array to hold warnings
        Dim DeletedTPI_ID As String = ""
        Dim sMsgHead As String = "Delete the Displayed Partisipant"
        Dim FormName3 As String = ""
        Dim FormName4 As String = ""
        Dim FormName5 As String = ""

        If PreFormsClosed(1) Then
            PreFormsClosedMsg()
            ResultFromSaveConfDialog = DialogResult.Cancel
        End If

        If ResultFromSaveConfDialog <> DialogResult.Cancel Then
            Dim MsgHead As String = "Critical Action"
            Dim MsgLine1 As String = "This action is critical and cannot be reverted! " & "Proceed?" & vbNewLine & vbNewLine
            ' The warning names the participant through the displayed index, which is 1-based.
            Dim MsgLine2 As String = "The " & Comp.DisplayTypeSingel(False) & " <" & Comp.UnitName(Comp.UnitIdFromIndex(lcCurrentlyDisplayedTPI, 1)) & _
                "> will be permanently deleted."
            ResultFromSaveConfDialog = gpMsgBox(MsgLine1 & MsgLine2, _
                                            MsgHead, gpMsgBoxButtons.OKCancel, gpMsgBoxIcon.Warning, 1)
        End If


        If ResultFromSaveConfDialog <> DialogResult.Cancel Then
            ' examine forms for SAVED flag and flag those not saved for messageBox

            'logic to set flag for each form not saved, so its default can be flipped
            If Comp.FormIsSaved(4) Then
                Dim DeviationFound As Boolean = False
                ' The bounds allow sessions 1 to 6 and heats 1 to 50. A Draw with more sessions or
                ' heats would index outside this array.
                Dim LineCount(6, 50) As Integer
                ' The ID is read now, while the displayed index still maps to this participant.
                ' After DeleteUnitID the same index points to another unit or to none.
                DeletedTPI_ID = Comp.UnitIdFromIndex(lcCurrentlyDisplayedTPI, 1)
                ' K is the 1-based position of str in AllUnitIDs. It is compared with
                ' lcCurrentlyDisplayedTPI and with DrawNumber, so this order must match the order
                ' those indexes use.
                Dim K As Integer = 1
                Dim NumSes As Integer
                For Each str As String In Comp.AllUnitIDs
                    ' The participant being deleted is left out, so its lines do not count towards
                    ' keeping a heat filled.
                    If K = lcCurrentlyDisplayedTPI Then            ' skip the Displayed unit
                    Else
                        For Sess As Integer = 1 To Comp.NumSessions
                            For Heat As Integer = 1 To Comp.NumHeats(Sess)
                                For Line As Integer = 1 To Comp.NumLines(Sess, Heat)
                                Select Case Comp.Type

                                    Case "Ind"
                                        ' In IMGADraw mode the Draw holds positions, so a match is
                                        ' made on the position number K. In other modes the Draw
                                        ' holds names, so a match is made on the unit name.
                                        If Comp.DrawMode = "IMGADraw" Then
                                            If K = Comp.DrawNumber(Sess, Heat, Line) Then  ' means these units are same
                                                LineCount(Sess, Heat) = LineCount(Sess, Heat) + 1 ' so more than one line in this heat!
                                            End If
                                        Else
                                            If Comp.UnitName(str) = Comp.DrawName(Sess, Heat, Line) Then    ' means these units are same
                                                LineCount(Sess, Heat) = LineCount(Sess, Heat) + 1   ' so more than one line in this heat!
                                            End If
                                        End If
                                    Case "Pair"
                                        If Comp.DrawMode = "IMGADraw" Then
                                            If K = Comp.DrawNumber(Sess, Heat, Line) Then  ' means these units are same
                                                LineCount(Sess, Heat) = LineCount(Sess, Heat) + 1 ' so more than one line in this heat!
                                            End If
                                        Else
                                            If Comp.UnitName(str) = Comp.DrawName(Sess, Heat, Line) Then    ' means these units are same
                                                LineCount(Sess, Heat) = LineCount(Sess, Heat) + 1   ' so more than one line in this heat!
                                            End If
                                        End If
                                    Case "Team"
                                        If Comp.DrawMode = "IMGADraw" Then
                                            If K = Comp.DrawNumber(Sess, Heat, Line) Then  ' means these units are same
                                                LineCount(Sess, Heat) = LineCount(Sess, Heat) + 1 ' so more than one line in this heat!
                                            End If
                                        Else
                                            If Comp.UnitName(str) = Comp.DrawName(Sess, Heat, Line) Then    ' means these units are same
                                                LineCount(Sess, Heat) = LineCount(Sess, Heat) + 1   ' so more than one line in this heat!
                                            End If
                                        End If
                                    Case Else
                                        MsgBox("Internal Error.")
                                End Select
                                Next
                            Next
                        Next
                    End If
                    K = K + 1
                Next

                NumSes = Comp.NumSessions
                ' In Seeding mode only session 1 is checked for empty heats. Later sessions are
                ' ignored.
                If Comp.DrawMode = "Seeding" Then NumSes = 1   ' only use 1 session
                For Sess As Integer = 1 To NumSes
                    For Heat As Integer = 1 To Comp.NumHeats(Sess)
                        ' A count of 0 means the deleted participant was the only one in that
                        ' heat. Example: a heat drawn with units 2 and 5 keeps one line when unit
                        ' 2 is removed, but a heat drawn only with unit 2 drops to 0.
                        If LineCount(Sess, Heat) = 0 Then DeviationFound = True ' at least 1 record in every heat
                    Next
                Next

                ' With no empty heat, the Draw is adjusted automatically later on through
                ' BringForewardChangesToDraw("Delete", ID, "N/A"). Otherwise no adjustment is
                ' made, and the confirm dialog warns about the form instead.
                If DeviationFound = False Then
                    TPIaltered = True
                    FormName3 = "Delete"
                    FormName4 = DeletedTPI_ID
                    FormName5 = "N/A"
                Else
                    dropDraw = True
                    SaveWarnings(4) = "Removing this " & Comp.DisplayTypeSingel(False) & " will leave one heat empty."
                End If
            End If          ' end form_04

            If Comp.FormIsSaved(5) Then
                closeFinals = True
                dropFinals = True
                SaveWarnings(5) = "Bringing forward updates to the " & _
                "(Semi-)Final Configuration is currently not supported"
            End If

            If Comp.FormIsSaved(6) Then                                  'check if form is saved
                dropOss = True
                SaveWarnings(6) = "Bringing forward updates to the " & _
                     "Online Score Sheets is currently not supported."
            End If


            ' The Draw is closed (closeDraw) whenever it is either adjusted or only flagged with a
            ' warning.
            If TPIaltered Or dropDraw Then
                closeDraw = True
            End If

            If ReuseOfTPIdeleted Or dropFinals Then
                closeFinals = True
            End If

            If OSSaltered Or dropOss Then
                closeOss = True
            End If

            If Comp.FormIsSaved(14) Then
                closeTimeArena = True
            End If

            'call saveConfirmation dialog if necessary
            If dropRace Or dropTpi Or dropDraw Or _
            dropFinals Or dropOss Then

                Dim ft2 As New frm_SaveConfirm1a(Me.Name, dropRace, dropTpi, _
                                                  dropDraw, dropFinals, dropOss, SaveWarnings)
                ResultFromSaveConfDialog = ft2.ShowDialog
                ft2.Dispose()
            End If
        End If


        If ResultFromSaveConfDialog <> DialogResult.Cancel Then

            ' The participant is deleted only after every dialog has passed, so a Cancel anywhere
            ' leaves the data untouched.
            Comp.DeleteUnitID(lcCurrentlyDisplayedTPI, 1)
            ' The index is clamped to the new count. Example: with 5 participants, deleting number
            ' 5 shows number 4. Deleting number 2 keeps index 2, which now shows the next
            ' participant. Deleting the last participant leaves 0.
            If lcCurrentlyDisplayedTPI > Comp.TotNumTPIs Then lcCurrentlyDisplayedTPI = Comp.TotNumTPIs
            CreateTpiButtonPanel()
            RePos_FormDataButtonsPanel()    ' stop at the same Slot Number (since deleted)

        End If     ' if block for dialogue box result

        If ResultFromSaveConfDialog <> DialogResult.Cancel Then
            ReleaseOpenForms1(Me.Name, 1, closeRace, closeTpi, closeDraw, _
                              closeFinals, closeOss, closeSigns, _
                              closeWorkers, closeTimeArena)
            ReleaseOpenForms2(Me.Name, 1, dropRace, dropTpi, dropDraw, _
                              dropFinals, dropOss, dropSigns, _
                              dropWorkers, dropTimeArena)
        End If


        ' The Draw is adjusted after the forms are released and before WriteCompFile below, so the
        ' file that is written holds the adjusted Draw.
        If ResultFromSaveConfDialog <> DialogResult.Cancel Then
            If TPIaltered Then
                BringForewardChangesToDraw(FormName3, FormName4, FormName5)
            End If

            If OSSaltered Then
                BringForewardChangesToOSS()
            End If

            If TPIaltered Then
                Dim MsgHead As String = "The Draw was Adjusted"
                Dim MsgLine1 As String = "The Draw was automatically adjusted acording to your last change." & vbNewLine & vbNewLine
                Dim MsgLine2 As String = "It is recomended that you verify the Draw before using it."
                gpMsgBox(MsgLine1 & MsgLine2, _
                                       MsgHead, gpMsgBoxButtons.OK, gpMsgBoxIcon.Information, 1)
            End If
        End If


        If ResultFromSaveConfDialog <> DialogResult.Cancel Then

            VerifyData()
            F0.UpdateMainMenuItems9()
            WriteCompFile(sp_CompFileName)
            DumpSnapShotFormInfo("DeleteDisplayed")
            DumpControlCoordinates()
        End If

        UA.AddNewUserActivity(sMsgHead, ResultFromSaveConfDialog)
        VerifyUnitNamesIntegrity()

        ' With no participants left the index is 0, so focus goes to the heading instead of an
        ' index button.
        If Comp.TotNumTPIs > 0 Then
            btn_TpiNum(lcCurrentlyDisplayedTPI).Focus()

        Else
            lbl_Heading.Focus()
        End If
    End Sub

    Private Sub btn_DeleteDisplayedTPI_Click_OLD(sender As System.Object, e As System.EventArgs)
    End Sub

    Private Sub btn_AddNewUnit_Click(sender As System.Object, e As System.EventArgs) Handles btn_AddNewUnit.Click
        ' each form name in 'FormCode' MUST be spelled the SAME on EVERY form (i.e. "ClassesCodeUsed") !!!

        Dim ResultFromSaveConfDialog As DialogResult = DialogResult.None
        Dim closeRace As Boolean = False                         'close flags (ReleaseOpenForms1)
        Dim closeTpi As Boolean = False
        Dim closeDraw As Boolean = False
        Dim closeFinals As Boolean = False
        Dim closeOss As Boolean = False
        Dim closeSigns As Boolean = False
        Dim closeWorkers As Boolean = False
        Dim closeTimeArena As Boolean = False
        Dim dropRace As Boolean = False                         'drop flags (ReleaseOpenForms2)
        Dim dropTpi As Boolean = False
        Dim dropDraw As Boolean = False
        Dim dropFinals As Boolean = False
        Dim dropOss As Boolean = False
        Dim dropSigns As Boolean = False
        Dim dropWorkers As Boolean = False
        Dim dropTimeArena As Boolean = False
        Dim TPIaltered As Boolean = False                           'Change variables w/ same name on this form to local!
        Dim ReuseOfTPIdeleted As Boolean = False                    'used to capture a scenario where the Compfile might need updating at the end
        Dim NewUnitChracteristic As Boolean = False                 'used to capture a scenario where the Compfile might need updating at the end

        Dim SaveWarnings(sp_TotNumFormsInSlot) As String  ' array to hold warnings
        Dim sMsgHead As String = "Add One Partisipant"
        Dim UnitName As String = vbNullString
        Dim NewLocalUnitID As String = vbNullString
        Dim FormName3 As String = ""
        Dim FormName4 As String = ""
        Dim FormName5 As String = ""


        If PreFormsClosed(1) Then
            PreFormsClosedMsg()
            ResultFromSaveConfDialog = DialogResult.Cancel
        End If


        If ResultFromSaveConfDialog <> DialogResult.Cancel Then
            'get the name for the new partisipant:
            Dim str1(2) As String                                               'declare string array
            str1(1) = "Add"                                                    'message line for form to see if adding or changing name
            ' str2 is filled from index 1 to match the 1-based participant indexes, so str2(0)
            ' stays empty.
            Dim str2(Comp.TotNumTPIs) As String                    'declare string array for list of current unit names
            Dim NameListIndex As Integer = 1                                    'declare interger
            For Each str As String In Comp.AllUnitIDs
                str2(NameListIndex) = Comp.UnitName(str)                'add current unit names to list 
                NameListIndex = NameListIndex + 1                               'increment interger
            Next
            Dim fAddData As New frm_TPIa(str1, str2)                           'call form 
            ResultFromSaveConfDialog = fAddData.ShowDialog                                  'read how users chooses to end form data input
            fAddData.Dispose()
            If ResultFromSaveConfDialog = DialogResult.OK Then                              'IF statement to determine how to end form data input 
                UnitName = str1(2)                                                  'hold the new unit name 
            ElseIf ResultFromSaveConfDialog = DialogResult.Cancel Then
            Else

                ' Any dialog result other than OK or Cancel ends the whole application through
                ' End. Under tpAutoTest a message is shown first.
                If tpAutoTest = True Then
                    MsgBox("Internal Error")
                End If
                End
            End If

        End If
        'the user inputs a new unit name or cancels the the process.


        If ResultFromSaveConfDialog <> DialogResult.Cancel Then
            ' examine forms for SAVED flag and flag those not saved for messageBox

            'logic to set flag for each form not saved, so its default can be flipped
            If Comp.FormIsSaved(4) Then
                Dim MaxNumLines As Integer

                ' The line limit is the number of heats in session 1 times 8. Example: 6 heats
                ' allow 48 lines. With exactly 48 participants the new one is not placed into the
                ' Draw, and a warning is shown instead.
                MaxNumLines = Comp.NumHeats(1) * 8
                If Comp.TotNumTPIs = MaxNumLines Then
                    dropDraw = True
                    SaveWarnings(4) = "All heats have already the maximum allowed number of lines."
                Else
                    TPIaltered = True                                                   ' allow for a change of TPIname
                    FormName3 = "Add"
                    ' The new ID is not known until NextFreeUnitID runs below. FormName4 is filled
                    ' just before the Draw is adjusted.
                    FormName4 = vbNullString                                  'Slot Number has not yet bee selected at this point
                    FormName5 = ""
                End If

            End If

            If Comp.FormIsSaved(5) Then
                closeFinals = True
                dropFinals = True
                SaveWarnings(5) = "Bringing forward updates to the " & _
                "(Semi-)Final Configuration is currently not supported"
            End If

            If Comp.FormIsSaved(6) Then                                  'check if form is saved
                dropOss = True
                SaveWarnings(6) = "Bringing forward updates to the " & _
                     "Online Score Sheets is currently not supported."
            End If


            If TPIaltered Or dropDraw Then
                closeDraw = True
            End If

            If ReuseOfTPIdeleted Or dropFinals Then
                closeFinals = True
            End If

            If NewUnitChracteristic Or dropOss Then
                closeOss = True
            End If

            If Comp.FormIsSaved(14) Then
                closeTimeArena = True
            End If

            'call saveConfirmation dialog if necessary
            If dropRace Or dropTpi Or dropDraw Or _
            dropFinals Or dropOss Then

                Dim ft2 As New frm_SaveConfirm1a(Me.Name, dropRace, dropTpi, _
                                                  dropDraw, dropFinals, dropOss, SaveWarnings)
                ResultFromSaveConfDialog = ft2.ShowDialog
                ft2.Dispose()
            End If
        End If


        'if user has selected to proceed, add the partisipant
        If ResultFromSaveConfDialog <> DialogResult.Cancel Then

            ' The ID is registered before the name and start numbers are set, because both are
            ' stored against that ID.
            NewLocalUnitID = Comp.NextFreeUnitID()                     'add next free local unit ID number for new partisipant

            Comp.AddNewUniqueUnitID(NewLocalUnitID)                    'addNewUnique Unit ID
            Comp.UnitName(NewLocalUnitID) = UnitName                  'add data to compFile
            If Comp.UseRiderStartNumbers Then             'set start number (if used)
                ' Each rider in the new unit gets the next free start number, so the existing
                ' numbers stay unchanged.
                For I As Integer = 1 To Comp.NumRidersInUnit()
                    Comp.RiderStartNumber(NewLocalUnitID, I) = Comp.NextFreeRiderStartNumber()
                Next
            End If

            'do this when TPI Data inputed is ADD.
            FormName4 = NewLocalUnitID
            CreateTpiButtonPanel()
            RePos_FormDataButtonsPanel()                                  'bring form to same Tab position
            ' The new participant is shown as the last index, which is the new total.
            lcCurrentlyDisplayedTPI = Comp.TotNumTPIs           'switch local tabSetIndex to same displayed   
            PopulateIndPairTeam(NewLocalUnitID)

        End If         ' end - Form data entry and update


        If ResultFromSaveConfDialog <> DialogResult.Cancel Then
            ReleaseOpenForms1(Me.Name, 1, closeRace, closeTpi, closeDraw, _
                              closeFinals, closeOss, closeSigns, _
                              closeWorkers, closeTimeArena)
            ReleaseOpenForms2(Me.Name, 1, dropRace, dropTpi, dropDraw, _
                              dropFinals, dropOss, dropSigns, _
                              dropWorkers, dropTimeArena)
        End If

        If ResultFromSaveConfDialog <> DialogResult.Cancel Then
            If TPIaltered Then
                BringForewardChangesToDraw(FormName3, FormName4, FormName5)
            End If

            If NewUnitChracteristic Then
                BringForewardChangesToOSS()
            End If

            If TPIaltered Then
                Dim MsgHead As String = "The Draw was Adjusted"
                Dim MsgLine1 As String = "The Draw was automatically adjusted acording to your last change." & vbNewLine & vbNewLine
                Dim MsgLine2 As String = "It is recomended that you verify the Draw before using it."
                gpMsgBox(MsgLine1 & MsgLine2, _
                                       MsgHead, gpMsgBoxButtons.OK, gpMsgBoxIcon.Information, 1)
            End If
        End If


        If ResultFromSaveConfDialog <> DialogResult.Cancel Then

            VerifyData()

            F0.UpdateMainMenuItems9()
            WriteCompFile(sp_CompFileName)
            DumpSnapShotFormInfo("AddOne")
            DumpControlCoordinates()
        End If

        UA.AddNewUserActivity(sMsgHead, ResultFromSaveConfDialog)
        VerifyUnitNamesIntegrity()

        If Comp.TotNumTPIs > 0 Then
            btn_TpiNum(lcCurrentlyDisplayedTPI).Focus()

        Else
            lbl_Heading.Focus()
        End If
    End Sub

    Private Sub btn_AddNewUnit_Click_OLD(sender As System.Object, e As System.EventArgs)
    End Sub

    Private Sub chbox_UseStartNumbers_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles chbox_UseStartNumbers.CheckedChanged
        ' checkbox action used here typically only sets the control display status, and
        '   NOT contents variables.  This is done by the calling form.

        If sp_FormIsLoading(3) Then Exit Sub

        Dim ResultFromSaveConfDialog As DialogResult = DialogResult.None
        Dim closeRace As Boolean = False                         'close flags (ReleaseOpenForms1)
        Dim closeTpi As Boolean = False
        Dim closeDraw As Boolean = False
        Dim closeFinals As Boolean = False
        Dim closeOss As Boolean = False
        Dim closeSigns As Boolean = False
        Dim closeWorkers As Boolean = False
        Dim closeTimeArena As Boolean = False
        Dim dropRace As Boolean = False                         'drop flags (ReleaseOpenForms2)
        Dim dropTpi As Boolean = False
        Dim dropDraw As Boolean = False
        Dim dropFinals As Boolean = False
        Dim dropOss As Boolean = False
        Dim dropSigns As Boolean = False
        Dim dropWorkers As Boolean = False
        Dim dropTimeArena As Boolean = False
        Dim SaveWarnings(sp_TotNumFormsInSlot) As String  ' array to hold warnings
        Dim sMsgHead As String = "Enable or Disable the use of Rider Start Numbers"


        If PreFormsClosed(1) Then
            PreFormsClosedMsg()
            ResultFromSaveConfDialog = DialogResult.Cancel
        End If


        If ResultFromSaveConfDialog <> DialogResult.Cancel Then
            ' examine forms for SAVED flag and flag those not saved for messageBox

            If Comp.FormIsSaved(14) Then                                  'check if form is saved, if so set flag to TRUE
                closeTimeArena = True
            End If


            'call saveConfirmation dialog if necessary
            If dropRace Or dropTpi Or dropDraw Or _
            dropFinals Or dropOss Then
                Dim ft2 As New frm_SaveConfirm1a(Me.Name, dropRace, dropTpi, _
                                                  dropDraw, dropFinals, dropOss, SaveWarnings)
                ResultFromSaveConfDialog = ft2.ShowDialog
                ft2.Dispose()
            End If
        End If


        ' On Cancel the checkbox is put back to the state it had before the click.
        If ResultFromSaveConfDialog = DialogResult.Cancel Then
            'bring the checkbox back to its orginal position
            RemoveHandler chbox_UseStartNumbers.CheckedChanged, AddressOf chbox_UseStartNumbers_CheckedChanged
            chbox_UseStartNumbers.Checked = Not chbox_UseStartNumbers.Checked
            AddHandler chbox_UseStartNumbers.CheckedChanged, AddressOf chbox_UseStartNumbers_CheckedChanged
        End If

        If ResultFromSaveConfDialog <> DialogResult.Cancel Then             ' do this only if this form data was not saved

            '  Update Comp file as required:
            If chbox_UseStartNumbers.Checked Then
                '       bring up a dialog to get the start number
                Dim fStartnumber As New frm_03TPIConfStNum
                fStartnumber.ShowDialog()
                ' Only OK switches start numbers on. Any other result switches them off and clears
                ' every rider number.
                If fStartnumber.DialogResult = DialogResult.OK Then
                    Comp.UseRiderStartNumbers = True
                    ' The dialog hands back the first start number as text in AccessibleName. CInt
                    ' throws if that text is not numeric.
                    Comp.RiderStartNumberStart = CInt(fStartnumber.AccessibleName)   ' Accessible name holds the form data
                    ' The start value is stored before this loop, and every rider of every unit is
                    ' then numbered through NextFreeRiderStartNumber in AllUnitIDs order.
                    For Each str As String In Comp.AllUnitIDs              ' renumber all start numbers
                        For J As Integer = 1 To Comp.NumRidersInUnit()
                            Comp.RiderStartNumber(str, J) = Comp.NextFreeRiderStartNumber()
                        Next
                    Next

                    PopulateIndPairTeam(Comp.UnitIdFromIndex(lcCurrentlyDisplayedTPI, 1))
                    btn_ReconfigureStartNumbers.Visible = True     ' It was set to false if the checkbox was unchecked

                Else                            '      If this form is CANCEld, set it as unchecked
                    chbox_UseStartNumbers.Checked = False
                    Comp.UseRiderStartNumbers = False
                    btn_ReconfigureStartNumbers.Visible = False

                    ' Switching start numbers off also removes every number already given, so
                    ' switching them back on renumbers everyone from scratch.
                    Comp.ClearAllRiderStartNumbers()
                    PopulateIndPairTeam(Comp.UnitIdFromIndex(lcCurrentlyDisplayedTPI, 1))
                End If
                fStartnumber.Dispose()
            Else
                chbox_UseStartNumbers.Checked = False
                Comp.UseRiderStartNumbers = False
                btn_ReconfigureStartNumbers.Visible = False

                Comp.ClearAllRiderStartNumbers()
                PopulateIndPairTeam(Comp.UnitIdFromIndex(lcCurrentlyDisplayedTPI, 1))
            End If

            '       make adjustments to the screen:
            ReDisplayPanels()

        End If

        If ResultFromSaveConfDialog <> DialogResult.Cancel Then
            ReleaseOpenForms1(Me.Name, 1, closeRace, closeTpi, closeDraw, _
                              closeFinals, closeOss, closeSigns, _
                              closeWorkers, closeTimeArena)
            ReleaseOpenForms2(Me.Name, 1, dropRace, dropTpi, dropDraw, _
                              dropFinals, dropOss, dropSigns, _
                              dropWorkers, dropTimeArena)
        End If

        If ResultFromSaveConfDialog <> DialogResult.Cancel Then

            VerifyData()
            F0.UpdateMainMenuItems9()
            WriteCompFile(sp_CompFileName)
            DumpSnapShotFormInfo("RiderStartNum")
            DumpControlCoordinates()

        End If

        UA.AddNewUserActivity(sMsgHead, ResultFromSaveConfDialog)
        VerifyUnitNamesIntegrity()

        btn_TpiNum(lcCurrentlyDisplayedTPI).Focus()

        If Comp.TotNumTPIs > 0 Then
            btn_TpiNum(lcCurrentlyDisplayedTPI).Focus()

        Else
            lbl_Heading.Focus()
        End If
    End Sub

    Private Sub chbox_UseStartNumbers_CheckedChangedOLD(sender As System.Object, e As System.EventArgs)
    End Sub

    Private Sub btn_ReconfigureStartNumbers_Click(sender As System.Object, e As System.EventArgs) Handles btn_ReconfigureStartNumbers.Click
        Dim ResultFromSaveConfDialog As DialogResult = DialogResult.None
        Dim closeRace As Boolean = False                         'close flags (ReleaseOpenForms1)
        Dim closeTpi As Boolean = False
        Dim closeDraw As Boolean = False
        Dim closeFinals As Boolean = False
        Dim closeOss As Boolean = False
        Dim closeSigns As Boolean = False
        Dim closeWorkers As Boolean = False
        Dim closeTimeArena As Boolean = False
        Dim dropRace As Boolean = False                         'drop flags (ReleaseOpenForms2)
        Dim dropTpi As Boolean = False
        Dim dropDraw As Boolean = False
        Dim dropFinals As Boolean = False
        Dim dropOss As Boolean = False
        Dim dropSigns As Boolean = False
        Dim dropWorkers As Boolean = False
        Dim dropTimeArena As Boolean = False
        Dim SaveWarnings(sp_TotNumFormsInSlot) As String  ' array to hold warnings
        Dim sMsgHead As String = "Reconfigure Start Numbers"


        If PreFormsClosed(1) Then
            PreFormsClosedMsg()
            ResultFromSaveConfDialog = DialogResult.Cancel
        End If

        If ResultFromSaveConfDialog <> DialogResult.Cancel Then
            ' examine forms for SAVED flag and flag those not saved for messageBox

            If Comp.FormIsSaved(14) Then                                  'check if form is saved, if so set flag to TRUE
                closeTimeArena = True
            End If

            'call saveConfirmation dialog if necessary
            If dropRace Or dropTpi Or dropDraw Or _
            dropFinals Or dropOss Then

                Dim ft2 As New frm_SaveConfirm1a(Me.Name, dropRace, dropTpi, _
                                                  dropDraw, dropFinals, dropOss, SaveWarnings)
                ResultFromSaveConfDialog = ft2.ShowDialog
                ft2.Dispose()
            End If
        End If

        If ResultFromSaveConfDialog <> DialogResult.Cancel Then

            Dim fStartnumber As New frm_03TPIConfStNum          ' OBS! not identical to the onform not modal
            '       modal interactions must be contained in the encompassing form here)
            fStartnumber.ShowDialog()
            ' Only OK renumbers the riders. After Cancel the numbers stay as they were, but the
            ' comp file is still written and the action is logged.
            If fStartnumber.DialogResult = DialogResult.OK Then
                ' UseRiderStartNumbers is not changed here. This button only renumbers.
                Comp.RiderStartNumberStart = CInt(fStartnumber.AccessibleName)   ' Accessible name holds the form data
                For Each str As String In Comp.AllUnitIDs                           ' renumber all start numbers
                    For J As Integer = 1 To Comp.NumRidersInUnit()
                        Comp.RiderStartNumber(str, J) = Comp.NextFreeRiderStartNumber()
                    Next
                Next

                PopulateIndPairTeam(Comp.UnitIdFromIndex(lcCurrentlyDisplayedTPI, 1))

            End If
            fStartnumber.Dispose()
        End If

        If ResultFromSaveConfDialog <> DialogResult.Cancel Then
            ReleaseOpenForms1(Me.Name, 1, closeRace, closeTpi, closeDraw, _
                              closeFinals, closeOss, closeSigns, _
                              closeWorkers, closeTimeArena)
            ReleaseOpenForms2(Me.Name, 1, dropRace, dropTpi, dropDraw, _
                              dropFinals, dropOss, dropSigns, _
                              dropWorkers, dropTimeArena)
        End If

        If ResultFromSaveConfDialog <> DialogResult.Cancel Then

            VerifyData()
            F0.UpdateMainMenuItems9()
            WriteCompFile(sp_CompFileName)
            DumpSnapShotFormInfo("ReconfStartNum")
            DumpControlCoordinates()

        End If

        UA.AddNewUserActivity(sMsgHead, ResultFromSaveConfDialog)
        VerifyUnitNamesIntegrity()
        btn_TpiNum(lcCurrentlyDisplayedTPI).Focus()
    End Sub

    Private Sub btn_ReconfigureStartNumbersOLD_Click(sender As System.Object, e As System.EventArgs)
    End Sub

    Private Sub chbox_UseNationality_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles chbox_UseNationality.CheckedChanged
        ' checkbox action used here typically only sets the control display status, and
        '   NOT contents variables.  This is done by the calling form.

        ' OBS! - Identical code is under "LostFocus" sub - make same modiffication there if applicable

        If sp_FormIsLoading(3) Then Exit Sub

        ' The new checked state of the checkbox is passed on, so the two handlers must keep the
        ' same behaviour.
        Dim ValueInInt As Boolean = CType(sender, CheckBox).Checked
        ProcessUserInputAttachFlags(ValueInInt)

    End Sub

End Class
