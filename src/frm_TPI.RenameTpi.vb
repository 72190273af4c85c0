' Renames the participant shown on the TPI form, and turns mouse-down events from the detail text
' boxes into per-field flags. The rename is a chain of stages, each gated by one shared dialog
' result. The stages are: a check that no previous forms are open, a rename dialog fed with the
' current ID and all existing names, a save confirmation when dependent forms are saved, the name
' change, release of those forms, and then verification, menu refresh, writing the competition
' file and snapshot dumps. The activity log, the unit-name integrity check and the button focus
' run however the chain ends. The mouse-down handler parses the sender's name and sets the
' matching ExecuteCode2 flag after calling ResetAllExecuteCode2.
Imports System.IO
Imports System.Math
Imports VB = Microsoft.VisualBasic
Imports Microsoft.VisualBasic.FileIO
Imports Excel = Microsoft.Office.Interop.Excel
Imports AppCode = ElteLix.M12
Imports CompCode = ElteLix.M11
Imports CommonCode = ElteLix.M4
Imports MiscCode = ElteLix.M3
Imports Db_Code = ElteLix.M3a
Imports UserActAdmin = ElteLix.M3b
Imports DumpCode = ElteLix.M3c
Imports ResizeCode = ElteLix.M4x
Imports DetailInputCode = ElteLix.M6
Imports DetailInputCode_IND = ElteLix.M6i
Imports DetailInputCode_IPT = ElteLix.M6a
Imports ResultInputCode = ElteLix.M7
Imports ResultInputCode_IND = ElteLix.M8
Imports ResultInputCode_IPT = ElteLix.M8i
Imports ResultInputCode_TPI = ElteLix.M8a
Imports ResultInputCode_TPT = ElteLix.M8t
Imports ReportCode1 = ElteLix.M9
Imports ReportCode1_IND = ElteLix.M9a
Imports ReportCode2 = ElteLix.M9b
Imports RMenuCode = ElteLix.M9_RMenu

Partial Public Class frm_TPI
    Inherits System.Windows.Forms.Form

#Region "Process User Input"

    ''' <summary>
    ''' Every stage after the first runs only while MyReturnCode is not Cancel. A Cancel from the
    ''' open-forms check, the rename dialog or the save confirmation therefore skips all later data
    ''' changes and the file write.
    ''' </summary>
    Private Sub ProcessUserInputRenameTPI()
        ' ----------------------------------
        ' Process the User Data
        ' ----------------------------------
        Dim MyReturnCode As DialogResult = DialogResult.None
        ' Of these flags, only Res2, Rep1 and SI are set in this method, from the saved state of
        ' forms 4, 6 and 14; the others stay False.
        Dim lcUpdateRequired_Prev1 As Boolean = False
        Dim lcUpdateRequired_Prev2 As Boolean = False
        Dim lcUpdateRequired_Prev3 As Boolean = False
        Dim lcUpdateRequired_Res1 As Boolean = False
        Dim lcUpdateRequired_Res2 As Boolean = False
        Dim lcUpdateRequired_Res3 As Boolean = False
        Dim lcUpdateRequired_Res4 As Boolean = False
        Dim lcUpdateRequired_Rep1 As Boolean = False
        Dim lcUpdateRequired_Rep1all As Boolean = False
        Dim lcUpdateRequired_Xcel0 As Boolean = False
        Dim lcUpdateRequired_Xcel1 As Boolean = False
        Dim lcUpdateRequired_Tmg As Boolean = False
        Dim lcUpdateRequired_OA As Boolean = False
        Dim lcUpdateRequired_IL As Boolean = False
        Dim lcUpdateRequired_ER As Boolean = False
        Dim lcUpdateRequired_Anet As Boolean = False
        Dim lcUpdateRequired_SI As Boolean = False
        ' VB array bounds are inclusive, so this holds sp_TotNumFormsInSlot + 1 entries; it is
        ' handed to the save-confirmation form.
        Dim lcTmpPrevForm(AppCode.sp_TotNumFormsInSlot) As String        ' Don't want to use sparrow slot to avoid false positives
        ' Logged at the end together with the final dialog result, so cancelled attempts are
        ' recorded as well.
        Dim lcActivityName As String = "Rename a Partisipant"
        ' Stays empty unless the rename dialog stage runs; it is then reused as the key for the
        ' name change and the display refresh.
        Dim lcUnitId As String = ""
        Dim lcNewUnitName As String = ""

        ' -----------------------------------
        ' Verification of Close of Prev Forms
        ' -----------------------------------
        If CommonCode.PreFormsClosed(1) = True Then
            ' Setting Cancel here blocks every later gated stage; only the log entry, the
            ' integrity check and the focus call still run.
            CommonCode.PreFormsClosedMsg()
            MyReturnCode = DialogResult.Cancel
        End If

        ' -----------------------------------------------
        ' Enter and Verify the New Unit Name from the User
        ' -----------------------------------------------
        If MyReturnCode <> DialogResult.Cancel Then
            ' Slot 1 carries the mode and slot 2 the current unit ID. After OK the name is read
            ' back from slot 2, which the dialog can change because arrays are passed as
            ' references.
            Dim inpArray(2) As String
            Dim lcUnitNamesArray() As String
            Dim sIndex As Integer
            inpArray(1) = "Rename"

            ' Sized to the TPI count and filled from index 1, so with 3 TPIs the bounds are 0..3
            ' and the names land in 1..3. More IDs from AllUnitIDs than TotNumTPIs would raise
            ' IndexOutOfRangeException.
            ReDim lcUnitNamesArray(Comp.TotNumTPIs())

            lcUnitId = Comp.UnitIdFromIndex(lcCurrentlyDisplayedTPI, 1)
            inpArray(2) = Comp.UnitIdFromIndex(lcCurrentlyDisplayedTPI, 1)
            Call Comp.UnitIdFromIndex(lcCurrentlyDisplayedTPI, 1)
            ' Starts at 1 so the name list uses the same 1-based slots as the rest of the arrays
            ' here.
            sIndex = 1
            For Each unitId As String In Comp.AllUnitIDs()
                lcUnitNamesArray(sIndex) = Comp.UnitName(unitId)
                sIndex += 1
            Next

            ' The dialog receives the full list of current names alongside the input array.
            Dim MyForm As New frm_TPIa(inpArray, lcUnitNamesArray)
            MyReturnCode = MyForm.ShowDialog()
            ' A form shown with ShowDialog is not disposed when it closes, so it is disposed
            ' explicitly once its result has been read.
            MyForm.Dispose()                     ' Frees up memory

            ' Only an OK result copies the edited name out of slot 2.
            If MyReturnCode = DialogResult.OK Then
                lcNewUnitName = inpArray(2)
            End If
        End If

        ' -----------------------------------
        ' Verification of Close of Open Forms
        ' -----------------------------------
        If MyReturnCode <> DialogResult.Cancel Then
            ' Each dependent form that is currently saved raises its flag, so that it is offered
            ' for confirmation and later released.
            If Comp.FormIsSaved(4) = True Then
                lcUpdateRequired_Res2 = True
            End If
            If Comp.FormIsSaved(6) = True Then
                lcUpdateRequired_Rep1 = True
            End If
            If Comp.FormIsSaved(14) = True Then
                lcUpdateRequired_SI = True
            End If

            ' If no flag is set, no confirmation dialog appears and MyReturnCode keeps the rename
            ' dialog's result, so the rename goes ahead directly.
            If lcUpdateRequired_Prev1 Or lcUpdateRequired_Prev2 Or lcUpdateRequired_Prev3 _
                Or lcUpdateRequired_Res1 Or lcUpdateRequired_Res2 Or lcUpdateRequired_Res3 Or lcUpdateRequired_Res4 _
                Or lcUpdateRequired_Rep1 Or lcUpdateRequired_Rep1all Or lcUpdateRequired_Xcel0 Or lcUpdateRequired_Xcel1 _
                Or lcUpdateRequired_Tmg Or lcUpdateRequired_OA Or lcUpdateRequired_IL Or lcUpdateRequired_ER Or lcUpdateRequired_Anet Or lcUpdateRequired_SI Then

                ' Only the Res2 and Rep1 flags are passed to the confirmation form; SI reaches
                ' only the release calls. The result of this form replaces MyReturnCode, so a
                ' Cancel here still aborts the rename.
                Dim MyForm As New frm_SaveConfirm1a(Me.Name, False, False, lcUpdateRequired_Res2, False, lcUpdateRequired_Rep1, lcTmpPrevForm)

                MyReturnCode = MyForm.ShowDialog()
                MyForm.Dispose()                     ' Frees up memory
            End If
        End If

        ' --------------------------------------------------
        ' Change Data in Array
        ' --------------------------------------------------
        If MyReturnCode <> DialogResult.Cancel Then
            ' Stores the new name under the unit ID first, then repopulates the display for that
            ' same ID.
            Comp.UnitName(lcUnitId) = lcNewUnitName
            PopulateIndPairTeam(lcUnitId)
        End If

        ' -------------------------------
        ' Release Previous Open Forms - if needed
        ' -------------------------------
        If MyReturnCode <> DialogResult.Cancel Then
            ' Both release passes get identical flags, and they run only after the name change has
            ' been applied.
            Call ResizeCode.ReleaseOpenForms1(Me.Name, 1, False, False, lcUpdateRequired_Res2, False, lcUpdateRequired_Rep1, False, False, lcUpdateRequired_SI)
            Call ResizeCode.ReleaseOpenForms2(Me.Name, 1, False, False, lcUpdateRequired_Res2, False, lcUpdateRequired_Rep1, False, False, lcUpdateRequired_SI)
        End If

        ' --------------------------------
        ' Final Admin Code
        ' --------------------------------
        If MyReturnCode <> DialogResult.Cancel Then
            ' Runs only after a completed rename: the data is verified and the menu refreshed
            ' before WriteCompFile saves to sp_CompFileName, and the snapshot dumps come last.
            VerifyData()
            CompCode.F0.UpdateMainMenuItems9()
            MiscCode.WriteCompFile(AppCode.sp_CompFileName)
            DumpSnapShotFormInfo("Rename")
            DumpControlCoordinates()
        End If

        ' --------------------------
        ' Update User Activity Log
        ' --------------------------
        UserActAdmin.UA.AddNewUserActivity(lcActivityName, MyReturnCode)

        ' -------------
        ' Integrity Check
        ' -------------
        VerifyUnitNamesIntegrity()

        ' -----------------------------
        ' Standard Wrap-up
        ' -----------------------------
        btn_TpiNum(lcCurrentlyDisplayedTPI).Focus()

    End Sub

    Private Sub ProcessUserInputRenameTPI_OLD()
    End Sub

#End Region


    ''' <summary>
    ''' The sender name is expected as "&lt;Field&gt;.&lt;index&gt;". For example, "RiderName.2"
    ''' gives tmpName "RiderName" and tmpIndex 2, which sets tbox2_RiderName_ExecuteCode2(2). Unit,
    ''' trainer and AddInfo fields ignore the index, but their names still need one to parse.
    ''' </summary>
    Public Sub CommonHandler_tbox_SubData_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        ' ----------------------------------------------
        ' This SUB handles all MouseDown Events
        '    for the sub_data
        ' ----------------------------------------------
        Dim myNameElementArray() As String
        Dim tmpName As String
        Dim tmpIndex As Integer

        ' In auto-test mode each call appends a line to a flow log; Using closes the writer even
        ' if WriteLine throws.
        If tpAutoTest = True Then
            Using outputFile As New IO.StreamWriter("D:\AutoTestTemp\LogCodeFlow.txt", True)
                outputFile.WriteLine("Executing: CommonHandler_tbox_SubData_MouseDown")
            End Using
        End If

        ' -----------------------------------------------
        ' Verification of Close of "Prev" / Previous Forms
        ' -----------------------------------------------
        If CommonCode.PreFormsClosed(1) = True Then
            ' Leaves before any parsing or flag reset, so the flags keep their values while
            ' previous forms are open.
            CommonCode.PreFormsClosedMsg()
            Exit Sub
        End If

        ' ---------------------------------------
        ' No Previous Forms Open, so that we can
        ' work with the current form...
        ' ---------------------------------------
        myNameElementArray = CType(sender, TextBox).Name.Split("."c)
        ' A name without a dot makes the index lookup throw IndexOutOfRangeException.
        tmpName = myNameElementArray(0)
        ' A non-numeric suffix makes CType throw InvalidCastException.
        tmpIndex = CType(myNameElementArray(1), Integer)

        ' ------------------------------------
        ' Beeing prepared - where are we from?
        ' ------------------------------------
        Call ResetAllExecuteCode2()

        ' The field part must match a case label as written; the Guardian fields set the Parent
        ' flags.
        Select Case tmpName

            Case Is = "UnitName"
                tbox2_UnitName_ExecuteCode2 = True
            Case Is = "UnitColor"
                tbox2_UnitColor_ExecuteCode2 = True
            Case Is = "UnitClub"
                tbox2_UnitClub_ExecuteCode2 = True
            Case Is = "UnitPhone"
                tbox2_UnitPhone_ExecuteCode2 = True
            Case Is = "UnitEmail"
                tbox2_UnitEmail_ExecuteCode2 = True

            Case Is = "TrainerName"
                tbox2_TrainerName_ExecuteCode2 = True
            Case Is = "TrainerClub"
                tbox2_TrainerClub_ExecuteCode2 = True
            Case Is = "TrainerLicence"
                tbox2_TrainerLicence_ExecuteCode2 = True
            Case Is = "TrainerAge"
                tbox2_TrainerAge_ExecuteCode2 = True
            Case Is = "TrainerPhone"
                tbox2_TrainerPhone_ExecuteCode2 = True
            Case Is = "TrainerEmail"
                tbox2_TrainerEmail_ExecuteCode2 = True

            Case Is = "RiderName"
                tbox2_RiderName_ExecuteCode2(tmpIndex) = True
            Case Is = "RiderClub"
                tbox2_RiderClub_ExecuteCode2(tmpIndex) = True
            Case Is = "RiderLicence"
                tbox2_RiderLicence_ExecuteCode2(tmpIndex) = True
            Case Is = "RiderAge"
                tbox2_RiderAge_ExecuteCode2(tmpIndex) = True
            Case Is = "RiderPhone"
                tbox2_RiderPhone_ExecuteCode2(tmpIndex) = True
            Case Is = "RiderEmail"
                tbox2_RiderEmail_ExecuteCode2(tmpIndex) = True
            Case Is = "RiderHeight"
                tbox2_RiderHeight_ExecuteCode2(tmpIndex) = True
            Case Is = "RiderWeight"
                tbox2_RiderWeight_ExecuteCode2(tmpIndex) = True

            Case Is = "PonyName"
                tbox2_PonyName_ExecuteCode2(tmpIndex) = True
            Case Is = "PonyLicence"
                tbox2_PonyLicence_ExecuteCode2(tmpIndex) = True
            Case Is = "PonyAge"
                tbox2_PonyAge_ExecuteCode2(tmpIndex) = True
            Case Is = "PonyHeight"
                tbox2_PonyHeight_ExecuteCode2(tmpIndex) = True
            Case Is = "PonySex"
                tbox2_PonySex_ExecuteCode2(tmpIndex) = True
            Case Is = "PonyOwner"
                tbox2_PonyOwner_ExecuteCode2(tmpIndex) = True

            Case Is = "GuardianName"
                tbox2_ParentName_ExecuteCode2(tmpIndex) = True
            Case Is = "GuardianPhone"
                tbox2_ParentPhone_ExecuteCode2(tmpIndex) = True
            Case Is = "GuardianEmail"
                tbox2_ParentEmail_ExecuteCode2(tmpIndex) = True

            Case Is = "GroomName"
                tbox2_GroomName_ExecuteCode2(tmpIndex) = True
            Case Is = "GroomPhone"
                tbox2_GroomPhone_ExecuteCode2(tmpIndex) = True
            Case Is = "GroomEmail"
                tbox2_GroomEmail_ExecuteCode2(tmpIndex) = True

            Case Is = "ArenaPartyName"
                tbox2_ArenaPartyName_ExecuteCode2(tmpIndex) = True
            Case Is = "ArenaPartyClub"
                tbox2_ArenaPartyClub_ExecuteCode2(tmpIndex) = True

            Case Is = "AssRefName"
                tbox2_AssRefName_ExecuteCode2(tmpIndex) = True
            Case Is = "AssRefClub"
                tbox2_AssRefClub_ExecuteCode2(tmpIndex) = True
            Case Is = "AssRefLevel"
                tbox2_AssRefLevel_ExecuteCode2(tmpIndex) = True
            Case Is = "AssRefAge"
                tbox2_AssRefAge_ExecuteCode2(tmpIndex) = True

            Case Is = "Nationality"
                tbox2_Nationality_ExecuteCode2(tmpIndex) = True

            Case Is = "AddInfo"
                tbox2_AddInfo_ExecuteCode2 = True

            ' An unrecognised field sets no flag, so all flags stay as ResetAllExecuteCode2 left
            ' them; the message appears only in auto-test mode.
            Case Else
                If tpAutoTest = True Then MsgBox("CommonHandler_tbox_SubData_MouseDown: Unknown cName = <" & tmpName & ">")

        End Select

    End Sub

End Class
