' Writes single field edits from the participant text boxes back into the shared Comp store,
' switches which unit is displayed when a number button gets focus, and clears the per-box
' ExecuteCode2 flags. ProcessUserInputSubData runs in gated phases: a closed-forms check, an
' optional confirmation dialog, the field write chosen by cName, release of dependent forms, then
' saving the comp file. A Cancel at any gate skips every later phase, but the activity log entry
' is still recorded. Handler_btn_TpiNum_GotFocus sets lcCurrentlyDisplayedTPI, which
' ProcessUserInputSubData later reads to find the unit it updates.
Partial Public Class frm_TPI
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' cName picks the field to store; cX picks which slot's text box and stored value are used for
    ''' the per-slot fields, and is not read for unit, trainer or AddInfo fields.
    ''' </summary>
    Private Sub ProcessUserInputSubData(ByVal cName As String, ByVal cX As Integer, ByVal SubDataType As Byte)

        'PRE PROCESSING PHASE #1

        Dim ReturnValue As DialogResult = Windows.Forms.DialogResult.None
        ' These flags are passed to ReleaseOpenForms1 after the write; within this method only
        ' closeTimeArena can become True.
        Dim closeRace As Boolean = False
        Dim closeTpi As Boolean = False
        Dim closeDraw As Boolean = False
        Dim closeFinals As Boolean = False
        Dim closeOss As Boolean = False
        Dim closeSigns As Boolean = False
        Dim closeWorkers As Boolean = False
        Dim closeTimeArena As Boolean = False

        'Slots to drop (ReleaseOpenForms2)
        Dim dropRace As Boolean = False
        Dim dropTpi As Boolean = False
        Dim dropDraw As Boolean = False
        Dim dropFinals As Boolean = False
        Dim dropOss As Boolean = False
        Dim dropSigns As Boolean = False
        Dim dropWorkers As Boolean = False
        Dim dropTimeArena As Boolean = False

        ' VB array bounds are inclusive, so this holds sp_TotNumFormsInSlot + 1 entries; it is
        ' handed to the confirmation dialog.
        Dim RowSelected(sp_TotNumFormsInSlot) As String
        Dim TpiNo As String

        ' Label under which the outcome is recorded in the recent activity list at the end.
        Dim NewSubDataName As String = "Updating Partisipant Info"


        ' When PreFormsClosed(1) reports True the user is told and the whole update is abandoned,
        ' though the activity is still logged as Cancel.
        If PreFormsClosed(1) = True Then
            PreFormsClosedMsg()
            ReturnValue = Windows.Forms.DialogResult.Cancel
        End If

        'PRE PROCESSING PHASE #2
        If ReturnValue <> Windows.Forms.DialogResult.Cancel Then
            ' If form 14 has been saved, the time arena form is marked for closing by
            ' ReleaseOpenForms1.
            If Comp.FormIsSaved(14) = True Then closeTimeArena = True

            ' The dialog appears only when one of the first five drop flags is set; the signs,
            ' workers and time arena flags are not considered here.
            If dropRace = True Or dropTpi = True Or dropDraw = True Or
                dropFinals = True Or dropOss = True Then
                Dim OverRideFormx As New frm_SaveConfirm1a(Me.Name,
                    dropRace, dropTpi, dropDraw,
                    dropFinals, dropOss, RowSelected)
                ' The dialog's result replaces ReturnValue, so choosing Cancel there abandons the
                ' write, the release and the save.
                ReturnValue = OverRideFormx.ShowDialog()
                ' A form shown with ShowDialog is not disposed when it closes, so it is disposed
                ' explicitly.
                OverRideFormx.Dispose()
            End If

        End If

        If ReturnValue <> Windows.Forms.DialogResult.Cancel Then

            ' Converts the highlighted button index into the unit id that every Comp property
            ' below is keyed by.
            TpiNo = Comp.UnitIdFromIndex(lcCurrentlyDisplayedTPI, 1)

            ' Each case copies one text box into Comp, e.g. cName "RiderAge" with cX = 2 stores
            ' tbox2_RiderAge(2).Text as Comp.RiderAge(TpiNo, 2).
            Select Case cName
                Case "UnitName" : Comp.UnitName(TpiNo) = tbox2_UnitName.Text
                Case "UnitColor" : Comp.RidingColor(TpiNo) = tbox2_UnitColor.Text
                Case "UnitClub" : Comp.UnitClub(TpiNo) = tbox2_UnitClub.Text
                Case "UnitPhone" : Comp.UnitPhone(TpiNo) = tbox2_UnitPhone.Text
                Case "UnitEmail" : Comp.UnitEmail(TpiNo) = tbox2_UnitEmail.Text

                Case "TrainerName" : Comp.TrainerName(TpiNo) = tbox2_TrainerName.Text
                Case "TrainerClub" : Comp.TrainerClub(TpiNo) = tbox2_TrainerClub.Text
                Case "TrainerLicence" : Comp.TrainerLicence(TpiNo) = tbox2_TrainerLicence.Text
                Case "TrainerAge" : Comp.TrainerAge(TpiNo) = tbox2_TrainerAge.Text
                Case "TrainerPhone" : Comp.TrainerPhone(TpiNo) = tbox2_TrainerPhone.Text
                Case "TrainerEmail" : Comp.TrainerEmail(TpiNo) = tbox2_TrainerEmail.Text

                Case "RiderName" : Comp.RiderName(TpiNo, cX) = tbox2_RiderName(cX).Text
                Case "RiderClub" : Comp.RiderClub(TpiNo, cX) = tbox2_RiderClub(cX).Text
                Case "RiderLicence" : Comp.RiderLicence(TpiNo, cX) = tbox2_RiderLicence(cX).Text
                Case "RiderAge" : Comp.RiderAge(TpiNo, cX) = tbox2_RiderAge(cX).Text
                Case "RiderPhone" : Comp.RiderPhone(TpiNo, cX) = tbox2_RiderPhone(cX).Text
                Case "RiderEmail" : Comp.RiderEmail(TpiNo, cX) = tbox2_RiderEmail(cX).Text
                Case "RiderHeight" : Comp.RiderHeight(TpiNo, cX) = tbox2_RiderHeight(cX).Text
                Case "RiderWeight" : Comp.RiderWeight(TpiNo, cX) = tbox2_RiderWeight(cX).Text

                Case "PonyName" : Comp.PonyName(TpiNo, cX) = tbox2_PonyName(cX).Text
                Case "PonyLicence" : Comp.PonyLicence(TpiNo, cX) = tbox2_PonyLicence(cX).Text
                Case "PonyAge" : Comp.PonyAge(TpiNo, cX) = tbox2_PonyAge(cX).Text
                Case "PonyHeight" : Comp.PonyHeight(TpiNo, cX) = tbox2_PonyHeight(cX).Text
                Case "PonySex" : Comp.PonySex(TpiNo, cX) = tbox2_PonySex(cX).Text
                Case "PonyOwner" : Comp.PonyOwner(TpiNo, cX) = tbox2_PonyOwner(cX).Text

                ' Guardian values are read from the tbox2_Parent boxes.
                Case "GuardianName" : Comp.GuardianName(TpiNo, cX) = tbox2_ParentName(cX).Text
                Case "GuardianPhone" : Comp.GuardianPhone(TpiNo, cX) = tbox2_ParentPhone(cX).Text
                Case "GuardianEmail" : Comp.GuardianEmail(TpiNo, cX) = tbox2_ParentEmail(cX).Text

                Case "GroomName" : Comp.GroomName(TpiNo, cX) = tbox2_GroomName(cX).Text
                Case "GroomPhone" : Comp.GroomPhone(TpiNo, cX) = tbox2_GroomPhone(cX).Text
                Case "GroomEmail" : Comp.GroomEmail(TpiNo, cX) = tbox2_GroomEmail(cX).Text

                Case "ArenaPartyName" : Comp.ArenaPartyName(TpiNo, cX) = tbox2_ArenaPartyName(cX).Text
                Case "ArenaPartyClub" : Comp.ArenaPartyClub(TpiNo, cX) = tbox2_ArenaPartyClub(cX).Text

                Case "AssRefName" : Comp.AssRefName(TpiNo, cX) = tbox2_AssRefName(cX).Text
                Case "AssRefClub" : Comp.AssRefClub(TpiNo, cX) = tbox2_AssRefClub(cX).Text
                Case "AssRefLevel" : Comp.AssRefLevel(TpiNo, cX) = tbox2_AssRefLevel(cX).Text
                Case "AssRefAge" : Comp.AssRefAge(TpiNo, cX) = tbox2_AssRefAge(cX).Text

                Case "Nationality"
                    Comp.Nationality(TpiNo, cX) = tbox2_NationalFlag(cX).Text
                    ' Besides storing the value, the flag display is refreshed for the same unit.
                    AttachTheNationalFlag(Comp.UnitIdFromIndex(lcCurrentlyDisplayedTPI, 1))

                ' The text passes through HideCRLFs with False before it is stored.
                Case "AddInfo" : Comp.AddInfo(TpiNo) = HideCRLFs(tbox2_AddInfo.Text, False)

                Case Else
                    ' An unrecognised cName writes nothing, but the release, the save and the log
                    ' still run; only in auto test mode is it reported.
                    If tpAutoTest = True Then MsgBox("ProcessUserInputSubData: Unknown cName = <" & cName & ">")

            End Select

        End If

        If ReturnValue <> Windows.Forms.DialogResult.Cancel Then
            ' Dependent forms are released only after the new value is in Comp.
            ReleaseOpenForms1(Me.Name, 1, closeRace, closeTpi, closeDraw,
                 closeFinals, closeOss, closeSigns,
                 closeWorkers, closeTimeArena)
            ReleaseOpenForms2(Me.Name, 1, dropRace, dropTpi, dropDraw,
                 dropFinals, dropOss, dropSigns,
                 dropWorkers, dropTimeArena)
        End If

        If ReturnValue <> Windows.Forms.DialogResult.Cancel Then
            ' The comp file is rewritten on every accepted edit, followed by a snapshot tagged
            ' "AddSubData".
            WriteCompFile(sp_CompFileName)
            DumpSnapShotFormInfo("AddSubData")
        End If

        'Update Recently Performed Activities
        UA.AddNewUserActivity(NewSubDataName, ReturnValue)

    End Sub

    Private Sub ProcessUserInputSubData_OLD1(ByVal cName As String, ByVal cX As Integer, ByVal SubDataType As Byte)

    End Sub

    ''' <summary>
    ''' The sender's button Name must be a numeric string, since it is converted directly into the
    ''' unit index.
    ''' </summary>
    Private Sub Handler_btn_TpiNum_GotFocus(ByVal Sender As Object, ByVal e As System.EventArgs)

        'Display the data for the selected unit.  Updates occur on TextChange
        'events so there is no need to update the global pool of TPIs here

        Try
            Dim TpiIndex As Integer
            Dim TpiNum As Integer

            If tpAutoTest = True Then
                ' Appends a trace line to the code flow log, only in auto test mode.
                Using sw As New System.IO.StreamWriter("D:\AutoTestTemp\LogCodeFlow.txt", True)
                    sw.WriteLine("Executing: Handler_btn_TpiNum_GotFocus")
                End Using
            End If

            ' Focus events that arrive while form 3 is still loading are ignored.
            If sp_FormIsLoading(3) = True Then Exit Sub

            'Extract the TPI Num from the button name
            TpiNum = CInt(CType(Sender, Button).Name)

            ' This flag brackets the repopulation of the text boxes and is cleared once
            ' PopulateIndPairTeam returns.
            LoadingNewUnitInProgres = True
            lcCurrentlyDisplayedTPI = TpiNum

            'Set all the colors of the TPINum buttons to White and then select the desired one as AquaBlue
            For TpiIndex = 1 To Comp.TotNumTPIs()
                btn_TpiNum(TpiIndex).BackColor = Color.White
            Next
            btn_TpiNum(lcCurrentlyDisplayedTPI).BackColor = Color.Aqua

            'Load the Unit Details to the textboxes on this form
            PopulateIndPairTeam(Comp.UnitIdFromIndex(lcCurrentlyDisplayedTPI, 1))
            LoadingNewUnitInProgres = False

            ' Snapshot tagged "DisplayNew" after the new unit is shown.
            DumpSnapShotFormInfo("DisplayNew")
        Catch ex As Exception
        End Try

    End Sub

    Private Sub Handler_btn_TpiNum_Click(ByVal Sender As Object, ByVal e As System.EventArgs)

    End Sub

    ''' <summary>
    ''' Clears every text box's ExecuteCode2 flag so that the next user input is handled as fresh
    ''' input.
    ''' </summary>
    Private Sub ResetAllExecuteCode2()

        'Each time DisplayData is executed the program has to resent the execute code 2 flags to False
        'so that the next time a user inout if intercepted it wille be correctly processed.

        Dim Index As Integer
        Dim Max As Integer

        ' Max is the number of per-unit slots: Ind 1, Pair 2, Team 5; any other type leaves 0, so
        ' the rider, pony, parent and groom loops clear nothing.
        Max = 0
        If Comp.Type = "Ind" Then Max = 1
        If Comp.Type = "Pair" Then Max = 2
        If Comp.Type = "Team" Then Max = 5

        tbox2_UnitName_ExecuteCode2 = False
        tbox2_UnitClub_ExecuteCode2 = False
        tbox2_UnitColor_ExecuteCode2 = False
        tbox2_UnitPhone_ExecuteCode2 = False
        tbox2_UnitEmail_ExecuteCode2 = False
        tbox2_TrainerName_ExecuteCode2 = False
        tbox2_TrainerClub_ExecuteCode2 = False
        tbox2_TrainerLicence_ExecuteCode2 = False
        tbox2_TrainerAge_ExecuteCode2 = False
        tbox2_TrainerPhone_ExecuteCode2 = False
        tbox2_TrainerEmail_ExecuteCode2 = False

        ' Only slots 1 to Max are cleared, e.g. a Pair clears rider flags 1 and 2.
        For Index = 1 To Max
            tbox2_RiderName_ExecuteCode2(Index) = False
            tbox2_RiderClub_ExecuteCode2(Index) = False
            tbox2_RiderLicence_ExecuteCode2(Index) = False
            tbox2_RiderAge_ExecuteCode2(Index) = False
            tbox2_RiderPhone_ExecuteCode2(Index) = False
            tbox2_RiderEmail_ExecuteCode2(Index) = False
            tbox2_RiderHeight_ExecuteCode2(Index) = False
            tbox2_RiderWeight_ExecuteCode2(Index) = False
        Next

        For Index = 1 To Max
            tbox2_PonyName_ExecuteCode2(Index) = False
            tbox2_PonyLicence_ExecuteCode2(Index) = False
            tbox2_PonyAge_ExecuteCode2(Index) = False
            tbox2_PonyHeight_ExecuteCode2(Index) = False
            tbox2_PonySex_ExecuteCode2(Index) = False
            tbox2_PonyOwner_ExecuteCode2(Index) = False
        Next

        For Index = 1 To Max
            tbox2_ParentName_ExecuteCode2(Index) = False
            tbox2_ParentPhone_ExecuteCode2(Index) = False
            tbox2_ParentEmail_ExecuteCode2(Index) = False
        Next

        For Index = 1 To Max
            tbox2_GroomName_ExecuteCode2(Index) = False
            tbox2_GroomPhone_ExecuteCode2(Index) = False
            tbox2_GroomEmail_ExecuteCode2(Index) = False
        Next

        ' Arena party and assistant referee flags are always cleared for two slots, whatever the
        ' competition type.
        For Index = 1 To 2
            tbox2_ArenaPartyName_ExecuteCode2(Index) = False
            tbox2_ArenaPartyClub_ExecuteCode2(Index) = False
        Next

        For Index = 1 To 2
            tbox2_AssRefName_ExecuteCode2(Index) = False
            tbox2_AssRefClub_ExecuteCode2(Index) = False
            tbox2_AssRefLevel_ExecuteCode2(Index) = False
            tbox2_AssRefAge_ExecuteCode2(Index) = False
        Next

        ' AddInfo has a single flag and no slot index.
        tbox2_AddInfo_ExecuteCode2 = False

    End Sub

End Class
