Imports System.Math ' abs() absolute value of x.  abs(5.1) = 5.1;  abs(-3.7) = 3.7 

Partial Public Class frm_Race
    Inherits System.Windows.Forms.Form

#Region "SpecifyUniqueRacesPerSession"

#Region "Race Control Box Actions"

#Region "Reset Config TB Race"
    ''' <summary>
    ''' Handles a change of one race name, at session cS and race cR. It checks for closed forms,
    ''' asks for confirmation only when a dependent form is saved, and then either restores the box
    ''' or stores NewValue. The competition file is written only when the change is kept.
    ''' </summary>
    Private Sub ProcessUserInputRaces(ByVal cS As Integer, ByVal cR As Integer, ByVal OrgValue As String, ByVal NewValue As String) '(P1.Detail_Race.V2)
        Dim UserConfirmsChanges As DialogResult = DialogResult.None
        Dim frm_SaveConfirm1aLoaded As Boolean = False
        Dim frm_SaveConfirm2Loaded As Boolean = False
        Dim frm_SaveConfirm1bLoaded As Boolean = False
        Dim frm_SaveConfirm1cLoaded As Boolean = False
        Dim OLSSs_provisionalLoaded As Boolean = False
        Dim frm_SaveConfirm4Loaded As Boolean = False
        Dim frm_SaveConfirm5Loaded As Boolean = False
        Dim frm_SaveConfirm3aLoaded As Boolean = False
        Dim frm_SaveConfirm_Time1_2Loaded As Boolean = False
        Dim frm_SaveConfirm_Odds3ALoaded As Boolean = False
        Dim frm_SaveConfirm6Loaded As Boolean = False
        Dim closeRace As Boolean = False
        Dim closeTpi As Boolean = False
        Dim closeDraw As Boolean = False
        Dim closeFinals As Boolean = False
        Dim closeOss As Boolean = False
        Dim closeSigns As Boolean = False
        Dim closeWorkers As Boolean = False
        Dim closeTimeArena As Boolean = False
        Dim dropRace As Boolean = False
        Dim dropTpi As Boolean = False
        Dim dropDraw As Boolean = False
        ' VB sizes an array by its upper bound, so the array has sp_TotNumFormsInSlot + 1 entries,
        ' from 0 to sp_TotNumFormsInSlot. Index 6 is used for the Online Score Sheets note,
        ' matching FormIsSaved(6).
        Dim InputErrorNotes(M12.sp_TotNumFormsInSlot) As String
        Dim SimpleActivityStr As String = "Updating a Race in the Race List"

#Region "Pre form close checks"
        'Testing if a form was closed with since last Program was loaded and re-load those forms (P0.Imp.V.9.2)
        If M4.PreFormsClosed(1) Then
            'Do nothing; exit and do not make any changes;  forms closed since last save have aborted input; do not save any changes
            M4.PreFormsClosedMsg()
            ' Setting Cancel here skips the dialog, the save, the release and the file write,
            ' because each later step tests this value. The control is restored and the activity
            ' is still logged.
            UserConfirmsChanges = DialogResult.Cancel 'Cancel any changes;  do not save any chages
        End If
#End Region

#Region "Save and Process Confirmations"
        'Save and Process Information and Confirmations
        If UserConfirmsChanges <> DialogResult.Cancel Then
            'Test whether frm_SaveConfirm3a should be loaded (User Input affects Snipes, stimes, ratings)
            'must be first (before frm_SaveConfirm1c) due to external influence (Load Software Modules) (P0.Imp.V.9.4)
            If Comp.FormIsSaved(6) Then
                frm_SaveConfirm3aLoaded = True
                InputErrorNotes(6) = "Bringing forward updates to the Online Score Sheets is currently not supported."
            End If

            ' frm_SaveConfirm_Time1_2Loaded is never set in this method, so frm_SaveConfirm1c
            ' follows frm_SaveConfirm3a alone. This test must stay after the FormIsSaved(6) check
            ' that sets frm_SaveConfirm3aLoaded.
            If frm_SaveConfirm_Time1_2Loaded Or frm_SaveConfirm3aLoaded Then 'Module 2: Snipes
                frm_SaveConfirm1cLoaded = True
            End If

            'Test whether frm_SaveConfirm_Odds3A should be loaded (User Input affects money winnings, Lowest Possible Odds two years ago, Lowest Possible Odds last year)
            If Comp.FormIsSaved(14) Then
                frm_SaveConfirm_Odds3ALoaded = True
            End If

            'Load only those frm_SaveConfirm requiring user save/load confirmation
            If frm_SaveConfirm1aLoaded _
            Or frm_SaveConfirm2Loaded _
            Or frm_SaveConfirm1bLoaded _
            Or frm_SaveConfirm1cLoaded _
            Or OLSSs_provisionalLoaded _
            Or frm_SaveConfirm4Loaded _
            Or frm_SaveConfirm5Loaded _
            Or frm_SaveConfirm3aLoaded _
            Or frm_SaveConfirm_Time1_2Loaded _
            Or frm_SaveConfirm_Odds3ALoaded _
            Or frm_SaveConfirm6Loaded Then
                Dim frm_SaveConfirm As New frm_SaveConfirm1a(Me.Name, False, False, False, False, frm_SaveConfirm3aLoaded, InputErrorNotes)
                ' Any result other than Cancel counts as confirmation in every step below.
                UserConfirmsChanges = frm_SaveConfirm.ShowDialog()
                ' A form shown with ShowDialog is not disposed when it closes, so it is disposed
                ' here.
                frm_SaveConfirm.Dispose()
            End If
        End If 'cancel

#End Region
#Region "Delete or Reject User Input Changes"
        'Deleting any User Input Changes
        If UserConfirmsChanges = DialogResult.Cancel Then
            ' Cancel restores the box text from the stored race name.
            cbox_Race(cS, cR).Text = Comp.RaceName(cS, cR)
        End If 'cancel

#End Region
#Region "Save User Input"
        'Save User Input
        If UserConfirmsChanges <> DialogResult.Cancel Then
            ' The stored name changes only after confirmation.
            Comp.RaceName(cS, cR) = NewValue
        End If 'cancel

#End Region
#Region "Release Unneeded Oject Files"
        If UserConfirmsChanges <> DialogResult.Cancel Then
            ' All close and drop flags are still False in this method when they are passed here.
            M4x.ReleaseOpenForms1(Me.Name, 1, closeRace, closeTpi, closeDraw, closeFinals, closeOss, closeSigns, closeWorkers, closeTimeArena)

            'Datamodule 2 & 3 Related
            M4x.ReleaseOpenForms2(Me.Name, 1, dropRace, dropTpi, dropDraw, False, False, False, False, False)

        End If
#End Region
#Region "Verify and Update compeition information file"
        ' VerifyData runs before the file is written, so the file holds the data as it stands
        ' after verification.
        If UserConfirmsChanges <> DialogResult.Cancel Then
            'Verify Tournament/Comp File
            VerifyData()

            'Update the VB .SLN projectname.COMP.txt (Competions Information File)
            M3.WriteCompFile(M12.sp_CompFileName) '(P1.Comp.V1.0)

            'Update Main Menu
            M11.F0.UpdateMainMenuItems9() 'Changes to frm = False (P9.Diag.2.16.5)

        End If
#End Region
#Region "Capture User Activity"
        ' The activity is logged for every outcome, including Cancel.
        M3b.UA.AddNewUserActivity(SimpleActivityStr, UserConfirmsChanges)
        DumpSnapShotFormInfo("UpdateRace")
        DumpNewUserInputControlInfoRace("AFTER")
#End Region
    End Sub

    '1. User inputs a Tie-Break Race - Triggers pass parameters
    Sub Handler_cbox_RaceTB_MouseDown(ByVal Sender As Object, ByVal e As System.EventArgs)
        ' The control name must start with the session index followed by a dot. For example, "3.x"
        ' gives 3. CInt raises an exception if that first part is not a whole number.
        Dim SubX As Integer = CInt(CType(Sender, System.Windows.Forms.ComboBox).Name.Split("."c)(0))

        cbox_RaceTB_ExecuteCode2(SubX) = True
    End Sub
    '2. Tie-Break Race Changes - Triggers processing of New Value
    Sub Handler_cbox_RaceTB_RaceHasChanged2(ByVal Sender As Object, ByVal e As System.EventArgs)
        Dim SubX As Integer = CInt(CType(Sender, System.Windows.Forms.ComboBox).Name.Split("."c)(0))

        If cbox_RaceTB_ExecuteCode2(SubX) = True Then
            ResetAllExecuteCode2()

            'Process
            ProcessUserInputTieBreakRaces(SubX, Comp.TB_Race(SubX), cbox_TieBreakRace(SubX).Text)
            lbl_Heading.Focus() 'Remove focus from last combo box

        End If
    End Sub
    '3. Trys to change back
    Private Sub ProcessUserInputTieBreakRaces(ByVal cX As Integer, ByVal OrgValue As String, ByVal NewValue As String) '(P1.Detail_Race.V2.0)
        Dim UserConfirmsChanges As DialogResult = DialogResult.None
        Dim frm_SaveConfirm1aLoaded As Boolean = False
        Dim frm_SaveConfirm2Loaded As Boolean = False
        Dim frm_SaveConfirm1bLoaded As Boolean = False
        Dim frm_SaveConfirm1cLoaded As Boolean = False
        Dim OLSSs_provisionalLoaded As Boolean = False
        Dim frm_SaveConfirm4Loaded As Boolean = False
        Dim frm_SaveConfirm5Loaded As Boolean = False
        Dim frm_SaveConfirm3aLoaded As Boolean = False
        Dim frm_SaveConfirm_Time1_2Loaded As Boolean = False
        Dim frm_SaveConfirm_Odds3ALoaded As Boolean = False
        Dim frm_SaveConfirm6Loaded As Boolean = False
        Dim closeRace As Boolean = False
        Dim closeTpi As Boolean = False
        Dim closeDraw As Boolean = False
        Dim closeFinals As Boolean = False
        Dim closeOss As Boolean = False
        Dim closeSigns As Boolean = False
        Dim closeWorkers As Boolean = False
        Dim closeTimeArena As Boolean = False
        Dim dropRace As Boolean = False
        Dim dropTpi As Boolean = False
        Dim dropDraw As Boolean = False
        Dim InputErrorNotes(M12.sp_TotNumFormsInSlot) As String
        Dim SimpleActivityStr As String = "Updating a Tie-Break Race"

#Region "Pre form close checks"
        'Testing if a form was closed with since last Program was loaded and re-load those forms (P0.Imp.V.9.2)
        If M4.PreFormsClosed(1) Then
            'Do nothing; exit and do not make any changes;  forms closed since last save have aborted input; do not save any changes
            M4.PreFormsClosedMsg()
            UserConfirmsChanges = DialogResult.Cancel 'Cancel any changes;  do not save any chages
        End If

#End Region
#Region "Save and Process Confirmations"
        'Save and Process Information and Confirmations
        If UserConfirmsChanges <> DialogResult.Cancel Then
            'Test whether frm_SaveConfirm_Odds3A should be loaded (User Input affects money winnings, Lowest Possible Odds two years ago, Lowest Possible Odds last year)
            If Comp.FormIsSaved(14) Then
                frm_SaveConfirm_Odds3ALoaded = True
            End If

            'Load only those frm_SaveConfirm requiring user save/load confirmation
            If frm_SaveConfirm1aLoaded _
            Or frm_SaveConfirm2Loaded _
            Or frm_SaveConfirm1bLoaded _
            Or frm_SaveConfirm1cLoaded _
            Or OLSSs_provisionalLoaded _
            Or frm_SaveConfirm4Loaded _
            Or frm_SaveConfirm5Loaded _
            Or frm_SaveConfirm3aLoaded _
            Or frm_SaveConfirm_Time1_2Loaded _
            Or frm_SaveConfirm_Odds3ALoaded _
            Or frm_SaveConfirm6Loaded Then
                Dim frm_SaveConfirm As New frm_SaveConfirm1a(Me.Name, False, False, False, False, frm_SaveConfirm3aLoaded, InputErrorNotes)
                UserConfirmsChanges = frm_SaveConfirm.ShowDialog()
                frm_SaveConfirm.Dispose()
            End If
        End If 'cancel

#End Region
#Region "Delete or Reject User Input Changes"
        'Deleting any User Input Changes
        If UserConfirmsChanges = DialogResult.Cancel Then
            ' Cancel restores the box text from the stored tie-break race.
            cbox_TieBreakRace(cX).Text = Comp.TB_Race(cX) 'Set cbox back to original setting
        End If 'cancel

#End Region
#Region "Save User Input"
        'Save User Input
        If UserConfirmsChanges <> DialogResult.Cancel Then
            ' The stored tie-break race changes only after confirmation.
            Comp.TB_Race(cX) = NewValue
        End If 'cancel

#End Region
#Region "Release Unneeded Oject Files"
        If UserConfirmsChanges <> DialogResult.Cancel Then
            M4x.ReleaseOpenForms1(Me.Name, 1, closeRace, closeTpi, closeDraw, closeFinals, closeOss, closeSigns, closeWorkers, closeTimeArena)

            'Datamodule 2 & 3 Related
            M4x.ReleaseOpenForms2(Me.Name, 1, dropRace, dropTpi, dropDraw, False, False, False, False, False)

        End If
#End Region
#Region "Verify and Update compeition information file"
        If UserConfirmsChanges <> DialogResult.Cancel Then
            'Verify Tournament/Comp File
            VerifyData()

            'Update the VB .SLN projectname.COMP.txt (Competions Information File)
            M3.WriteCompFile(M12.sp_CompFileName) '(P1.Comp.V1.0)

            'Update Main Menu
            M11.F0.UpdateMainMenuItems9() 'Changes to frm = False (P9.Diag.2.16.5)

        End If
#End Region
#Region "Capture User Activity"
        M3b.UA.AddNewUserActivity(SimpleActivityStr, UserConfirmsChanges)
        DumpSnapShotFormInfo("UpdateTBRace")
        DumpNewUserInputControlInfoRace("AFTER")
#End Region
    End Sub
#End Region


#Region "Number of Races in Session"
    ''' <summary>
    ''' Clicking one number-of-races combo box clears the flags of the other two. Only the box the
    ''' user actually clicked processes its SelectedIndexChanged.
    ''' </summary>
    Private Sub cbox_NumRaceSes_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles cbox_NumRaceSes.MouseDown
        'User clicks on Control
        cbox_NumRaceSes_ExecuteCode2 = True
        cbox_NumRaceSemiFin_ExecuteCode2 = False
        cbox_NumRaceFin_ExecuteCode2 = False
    End Sub

    Private Sub cbox_NumRaceSemiFin_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles cbox_NumRaceSemiFin.MouseDown
        'User clicks on Control
        cbox_NumRaceSes_ExecuteCode2 = False
        cbox_NumRaceSemiFin_ExecuteCode2 = True
        cbox_NumRaceFin_ExecuteCode2 = False
    End Sub

    Private Sub cbox_NumRaceFin_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles cbox_NumRaceFin.MouseDown
        'User clicks on Control
        cbox_NumRaceSes_ExecuteCode2 = False
        cbox_NumRaceSemiFin_ExecuteCode2 = False
        cbox_NumRaceFin_ExecuteCode2 = True
    End Sub

    Private Sub cbox_NumRaceSes_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbox_NumRaceSes.SelectedIndexChanged
        If cbox_NumRaceSes_ExecuteCode2 = True Then
            ' The flag is cleared before processing, so setting Text back after Cancel does not
            ' run this handler a second time.
            cbox_NumRaceSes_ExecuteCode2 = False

            'Process
            ProcessUserInputNumRaces("S", cbox_NumRaceSes.Text)
            lbl_Heading.Focus() 'Remove focus from last combo box

        End If

    End Sub

    Private Sub cbox_NumRaceSemiFin_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbox_NumRaceSemiFin.SelectedIndexChanged
        If cbox_NumRaceSemiFin_ExecuteCode2 = True Then
            cbox_NumRaceSemiFin_ExecuteCode2 = False

            'Process
            ProcessUserInputNumRaces("SF", cbox_NumRaceSemiFin.Text)
            lbl_Heading.Focus() 'Remove focus from last combo box

        End If

    End Sub

    Private Sub cbox_NumRaceFin_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbox_NumRaceFin.SelectedIndexChanged
        If cbox_NumRaceFin_ExecuteCode2 = True Then
            cbox_NumRaceFin_ExecuteCode2 = False

            'Process
            ProcessUserInputNumRaces("F", cbox_NumRaceFin.Text)
            lbl_Heading.Focus() 'Remove focus from last combo box

        End If

    End Sub

    ''' <summary>
    ''' Handles a change in one of the three general number-of-races boxes. SesType picks which
    ''' session range is updated.
    ''' </summary>
    Private Sub ProcessUserInputNumRaces(ByVal SesType As String, ByVal NewValue As String) '(P1.Detail_Session.V2.1)
        ' SesType must be "S", "SF" or "F". Any other value shows a message and changes nothing.
        If (SesType = "S" Or SesType = "SF" Or SesType = "F") = False Then
            MsgBox("Internal Error! Invalid Session Type = " & SesType)
            Exit Sub
        End If

        Dim c As Integer  'Session counters S, SF, or F
        Dim UserConfirmsChanges As DialogResult = DialogResult.None
        Dim frm_SaveConfirm1aLoaded As Boolean = False
        Dim frm_SaveConfirm2Loaded As Boolean = False
        Dim frm_SaveConfirm1bLoaded As Boolean = False
        Dim frm_SaveConfirm1cLoaded As Boolean = False
        Dim OLSSs_provisionalLoaded As Boolean = False
        Dim frm_SaveConfirm4Loaded As Boolean = False
        Dim frm_SaveConfirm5Loaded As Boolean = False
        Dim frm_SaveConfirm3aLoaded As Boolean = False
        Dim frm_SaveConfirm_Time1_2Loaded As Boolean = False
        Dim frm_SaveConfirm_Odds3ALoaded As Boolean = False
        Dim frm_SaveConfirm6Loaded As Boolean = False
        Dim closeRace As Boolean = False
        Dim closeTpi As Boolean = False
        Dim closeDraw As Boolean = False
        Dim closeFinals As Boolean = False
        Dim closeOss As Boolean = False
        Dim closeSigns As Boolean = False
        Dim closeWorkers As Boolean = False
        Dim closeTimeArena As Boolean = False
        Dim dropRace As Boolean = False
        Dim dropTpi As Boolean = False
        Dim dropDraw As Boolean = False
        Dim InputErrorNotes(M12.sp_TotNumFormsInSlot) As String
        Dim SimpleActivityStr As String = "Updating the number of Races in the Race List"

#Region "Pre form close checks"
        'Testing if a form was closed with since last Program was loaded and re-load those forms (P0.Imp.V.9.2)
        If M4.PreFormsClosed(1) Then 'Return FalseIfFormNotOpened (P0.Imp.V.9.2)
            'Do nothing; exit and do not make any changes;  forms closed since last save have aborted input; do not save any changes
            M4.PreFormsClosedMsg()
            UserConfirmsChanges = DialogResult.Cancel
        End If
#End Region
#Region "Save and Process Confirmations"
        'Save and Process Information and Confirmations
        If UserConfirmsChanges <> DialogResult.Cancel Then
            'Open frm_SaveConfirm1a and/or ___Confirm1b/c if there is User Save Confirmation (P0.Imp.V.9.1)
            'Open frm_SaveConfirm2 if saved Program is to be loaded (P0.Imp.V.9.1), so User must first Save his input

            'Test whether frm_SaveConfirm3a should be loaded (User Input affects Snipes, stimes, ratings)
            'must be first (before frm_SaveConfirm1c) due to external influence (Load Software Modules) (P0.Imp.V.9.4)
            If Comp.FormIsSaved(6) Then
                frm_SaveConfirm3aLoaded = True
                InputErrorNotes(6) = "Bringing forward updates to the Online Score Sheets is currently not supported."
            End If

            If frm_SaveConfirm_Time1_2Loaded Or frm_SaveConfirm3aLoaded Then 'Module 2: Snipes
                frm_SaveConfirm1cLoaded = True
            End If

            'Test whether frm_SaveConfirm_Odds3A should be loaded (User Input affects money winnings, Lowest Possible Odds two years ago, Lowest Possible Odds last year)
            If Comp.FormIsSaved(14) Then
                frm_SaveConfirm_Odds3ALoaded = True
            End If

            'Load only those frm_SaveConfirm requiring user save/load confirmation
            If frm_SaveConfirm1aLoaded _
            Or frm_SaveConfirm2Loaded _
            Or frm_SaveConfirm1bLoaded _
            Or frm_SaveConfirm1cLoaded _
            Or OLSSs_provisionalLoaded _
            Or frm_SaveConfirm4Loaded _
            Or frm_SaveConfirm5Loaded _
            Or frm_SaveConfirm3aLoaded _
            Or frm_SaveConfirm_Time1_2Loaded _
            Or frm_SaveConfirm_Odds3ALoaded _
            Or frm_SaveConfirm6Loaded Then
                Dim frm_SaveConfirm As New frm_SaveConfirm1a(Me.Name, False, False, False, False, frm_SaveConfirm3aLoaded, InputErrorNotes)
                UserConfirmsChanges = frm_SaveConfirm.ShowDialog()
                frm_SaveConfirm.Dispose()

            End If
        End If 'cancel

#End Region
#Region "Delete or Reject User Input Changes"
        'Deleting any User Input Changes
        If UserConfirmsChanges = DialogResult.Cancel Then
            'P(1.Detail_Session.2)
            If SesType = "S" Then
                ' The general combo boxes show the count of the first session of their type. After
                ' Cancel they are restored from session 1, the first semi-final or the first
                ' final.
                cbox_NumRaceSes.Text = CStr(Comp.NumRaces(1))

            ElseIf SesType = "SF" Then
                cbox_NumRaceSemiFin.Text = CStr(Comp.NumRaces(Comp.FirstSemiFinal()))

            ElseIf SesType = "F" Then
                cbox_NumRaceFin.Text = CStr(Comp.NumRaces(Comp.FirstFinal()))
            End If

        End If 'cancel

#End Region
#Region "Save User Input"
        'Save User Input
        If UserConfirmsChanges <> DialogResult.Cancel Then
            'NumRaces( = NewValue For all sessions 
            If SesType = "S" Then
                ' A general count is applied to every session of its type. Example: with
                ' LastSession = 4 and NewValue "6", NumRaces(1) to NumRaces(4) all become 6. CInt
                ' raises an exception if NewValue is not a whole number.
                For c = 1 To Comp.LastSession 'Session Type = S (combo box control BND was changed manually by User)
                    Comp.NumRaces(c) = CInt(NewValue)
                Next

            ElseIf SesType = "SF" Then
                For c = Comp.FirstSemiFinal To Comp.LastSemiFinal 'Session Type = SF (combo box control BND was changed manually by User)
                    Comp.NumRaces(c) = CInt(NewValue)
                Next

            ElseIf SesType = "F" Then
                For c = Comp.FirstFinal To Comp.LastFinal 'Session Type = F (combo box control BND was changed manually by User)
                    Comp.NumRaces(c) = CInt(NewValue)
                Next
            End If

            ' ReSetNumRaces runs first, then Sett_RaceBokser_Visible, after the stored counts have
            ' changed.
            ReSetNumRaces()
            Sett_RaceBokser_Visible()
        End If 'cancel

#End Region
#Region "Release Unneeded Oject Files"
        If UserConfirmsChanges <> DialogResult.Cancel Then
            M4x.ReleaseOpenForms1(Me.Name, 1, closeRace, closeTpi, closeDraw, closeFinals, closeOss, closeSigns, closeWorkers, closeTimeArena)

            'Datamodule 2 & 3 Related
            M4x.ReleaseOpenForms2(Me.Name, 1, dropRace, dropTpi, dropDraw, False, False, False, False, False)

        End If
#End Region
#Region "Verify and Update compeition information file"
        If UserConfirmsChanges <> DialogResult.Cancel Then
            'Verify Tournament/Comp File
            VerifyData()

            'Update the VB .SLN projectname.COMP.txt (Competions Information File)
            M3.WriteCompFile(M12.sp_CompFileName) '(P1.Comp.V1.0)

            'Update Main Menu
            M11.F0.UpdateMainMenuItems9() 'Changes to frm = False (P9.Diag.2.16.5)

            'Capture User Activity
            DumpControlCoordinates() 'Change to controls on frm & Not frm information (P9.Diag.2.16.4.2.4.1)
        End If
#End Region
#Region "Capture User Activity"
        M3b.UA.AddNewUserActivity(SimpleActivityStr, UserConfirmsChanges)
        DumpSnapShotFormInfo("NumRaces")
        DumpNewUserInputControlInfoRace("AFTER")
#End Region
    End Sub
#End Region

#Region "Specify number of Races individualy"
    Private Sub chbox_SpecifyIndividualy_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles chbox_SpecifyIndividualy.MouseDown
        chbox_SpecifyIndividualy_ExecuteCode2 = True
    End Sub

    ''' <summary>
    ''' Turns individual race counts per session on or off. After confirmation it shows or hides the
    ''' per-session boxes and the general boxes. The general boxes are enabled only while individual
    ''' counts are off.
    ''' </summary>
    Private Sub chbox_SpecifyIndividualy_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chbox_SpecifyIndividualy.CheckedChanged
        If chbox_SpecifyIndividualy_ExecuteCode2 = True Then
            chbox_SpecifyIndividualy_ExecuteCode2 = False

            'Process
            Dim x As Integer
            Dim UserConfirmsChanges As DialogResult = DialogResult.None
            Dim frm_SaveConfirm1aLoaded As Boolean = False
            Dim frm_SaveConfirm2Loaded As Boolean = False
            Dim frm_SaveConfirm1bLoaded As Boolean = False
            Dim frm_SaveConfirm1cLoaded As Boolean = False
            Dim OLSSs_provisionalLoaded As Boolean = False
            Dim frm_SaveConfirm4Loaded As Boolean = False
            Dim frm_SaveConfirm5Loaded As Boolean = False
            Dim frm_SaveConfirm3aLoaded As Boolean = False
            Dim frm_SaveConfirm_Time1_2Loaded As Boolean = False
            Dim frm_SaveConfirm_Odds3ALoaded As Boolean = False
            Dim frm_SaveConfirm6Loaded As Boolean = False
            Dim closeRace As Boolean = False
            Dim closeTpi As Boolean = False
            Dim closeDraw As Boolean = False
            Dim closeFinals As Boolean = False
            Dim closeOss As Boolean = False
            Dim closeSigns As Boolean = False
            Dim closeWorkers As Boolean = False
            Dim closeTimeArena As Boolean = False
            Dim dropRace As Boolean = False
            Dim dropTpi As Boolean = False
            Dim dropDraw As Boolean = False
            Dim InputErrorNotes(M12.sp_TotNumFormsInSlot) As String
            Dim SimpleActivityStr As String = "Specify Individual Number of Races per Session On/Off"

            '1. Pre form close checks
            'Testing if a form was closed with since last Program was loaded and re-load those forms (P0.Imp.V.9.2)
            If M4.PreFormsClosed(1) Then 'Return FalseIfFormNotOpened (P0.Imp.V.9.2)
                'Do nothing; exit and do not make any changes;  forms closed since last save have aborted input; do not save any changes

                M4.PreFormsClosedMsg()

                UserConfirmsChanges = DialogResult.Cancel
            End If

            'Save and Process Information and Confirmations
            If UserConfirmsChanges <> DialogResult.Cancel Then
                'Open frm_SaveConfirm1a and/or ___Confirm1b/c if there is User Save Confirmation (P0.Imp.V.9.1)
                'Open frm_SaveConfirm2 if saved Program is to be loaded (P0.Imp.V.9.1), so User must first Save his input

                'Test whether frm_SaveConfirm3a should be loaded (User Input affects Snipes, stimes, ratings)
                'must be first (before frm_SaveConfirm1c) due to external influence (Load Software Modules) (P0.Imp.V.9.4)
                'Bringing forward updates to the Online Score Sheets is currently not supported.
                'Specifying races invididually changes Snipes logic due to all not having the same number of races in each session.
                If Comp.FormIsSaved(6) Then 'Online Score Sheets (P0.Imp.V.9.2)
                    ' After the click, Checked already holds the new state. This test only runs
                    ' when individual counts are being turned off.
                    If chbox_SpecifyIndividualy.Checked = False Then
                        Dim RacesAreTheSame As Boolean = False

                        'Check to see if all Number of races in each session are the same
                        For x = 2 To Comp.NumSessions Step 1
                            If Comp.NumRaces(1) <> Comp.NumRaces(x) Then
                                ' RacesAreTheSame becomes True when any session's race count
                                ' differs from session 1's. Only then is the Online Score Sheets
                                ' note raised. Example: counts 6, 6, 5 set it True; counts 6, 6, 6
                                ' leave it False.
                                RacesAreTheSame = True

                            End If
                        Next x

                        'Check to see if all Number of races in Final are the same
                        If Comp.NumRaces(Comp.FirstFinal) <> Comp.NumRaces(Comp.LastFinal) Then
                            RacesAreTheSame = True
                        End If

                        If RacesAreTheSame = True Then 'Sessions with unevern number of races in a session
                            frm_SaveConfirm3aLoaded = True
                            InputErrorNotes(6) = "Bringing forward updates to the Online Score Sheets is currently not supported." 'Column DS (P0.Imp.V.9.3)
                        End If
                    End If

                End If ' information already entered into form frm_SaveConfirm1a (P0.Imp.V.9.2)

                If frm_SaveConfirm_Time1_2Loaded Or frm_SaveConfirm3aLoaded Then 'Module 2: Snipes
                    frm_SaveConfirm1cLoaded = True
                End If

                'Test whether frm_SaveConfirm_Odds3A should be loaded (User Input affects money winnings, Lowest Possible Odds two years ago, Lowest Possible Odds last year)
                If Comp.FormIsSaved(14) Then 'P(81.4.Odds3A.13.1.1.16.1.1)
                    frm_SaveConfirm_Odds3ALoaded = True
                End If

                'Load only those frm_SaveConfirm requiring user save/load confirmation
                If frm_SaveConfirm1aLoaded _
                Or frm_SaveConfirm2Loaded _
                Or frm_SaveConfirm1bLoaded _
                Or frm_SaveConfirm1cLoaded _
                Or OLSSs_provisionalLoaded _
                Or frm_SaveConfirm4Loaded _
                Or frm_SaveConfirm5Loaded _
                Or frm_SaveConfirm3aLoaded _
                Or frm_SaveConfirm_Time1_2Loaded _
                Or frm_SaveConfirm_Odds3ALoaded _
                Or frm_SaveConfirm6Loaded Then
                    Dim frm_SaveConfirm As New frm_SaveConfirm1a(Me.Name, False, False, False, False, frm_SaveConfirm3aLoaded, InputErrorNotes)
                    UserConfirmsChanges = frm_SaveConfirm.ShowDialog()
                    frm_SaveConfirm.Dispose()

                End If
            End If 'cancel

            'Deleting any User Input Changes
            If UserConfirmsChanges = DialogResult.Cancel Then
                ' Reverting Checked raises CheckedChanged again. The flag was cleared at the top
                ' of the handler, so the revert is not processed as new input.
                chbox_SpecifyIndividualy.Checked = Not chbox_SpecifyIndividualy.Checked
            End If 'cancel

            'Save User Input
            If UserConfirmsChanges <> DialogResult.Cancel Then
                ' Checked already holds the new state chosen by the user.
                Select Case chbox_SpecifyIndividualy.Checked
                    Case True 'On: All number of races in a session can be specified
                        'Set Global variable 
                        SpecifyRacesIndividualy = True
                        'Set Module variable in PerfCalcs
                        Comp.SpecifyRacesIndividualy = True

                        ' TotSessions covers every session, semi-final and final. The boxes are
                        ' indexed from 1.
                        For x = 1 To TotSessions Step 1
                            cbox_NumRacesIndividualy(x).Visible = True
                            cbox_NumRacesIndividualy(x).Enabled = True
                            cbox_NumRacesIndividualy(x).Text = CStr(Comp.NumRaces(x))
                        Next x

                        'Disable general combo boxes (ql_Race3)
                        cbox_NumRaceSes.Enabled = False
                        cbox_NumRaceSemiFin.Enabled = False
                        cbox_NumRaceFin.Enabled = False

                        ReSetNumRaces()

                    Case False 'Off: All number of races in a each session will be same as first race
                        'Set Global variable 
                        SpecifyRacesIndividualy = False
                        'Set Module variable in PerfCalcs
                        Comp.SpecifyRacesIndividualy = False

                        'Enable general combo boxes (ql_Race3)
                        cbox_NumRaceSes.Enabled = True
                        cbox_NumRaceSemiFin.Enabled = True
                        cbox_NumRaceFin.Enabled = True


                        'General Number of Races combo box(s) will be = 1st Race
                        cbox_NumRaceSes.Text = cbox_NumRacesIndividualy(1).Text
                        ' With no semi-finals, box NumSessions + 1 is the first final. With no
                        ' semi-finals and no finals, only the session combo box is set.
                        If Comp.NumSemiFinals = 0 Then
                            If Comp.NumFinals > 0 Then
                                cbox_NumRaceFin.Text = cbox_NumRacesIndividualy(Comp.NumSessions + 1).Text
                            End If
                        Else
                            cbox_NumRaceSemiFin.Text = cbox_NumRacesIndividualy(Comp.NumSessions + 1).Text
                            cbox_NumRaceFin.Text = cbox_NumRacesIndividualy(Comp.NumSessions + Comp.NumSemiFinals + 1).Text
                        End If


                        'Individual Number of Race Combo Box's will be = Blank
                        For x = 1 To TotSessions Step 1
                            ' The individual boxes are blanked only after the general boxes have
                            ' copied their values above. Doing this step first would copy empty
                            ' text.
                            cbox_NumRacesIndividualy(x).Text = ""
                            cbox_NumRacesIndividualy(x).Visible = False
                        Next x

                        ReSetNumRaces()
                        Sett_RaceBokser_Visible()
                End Select

            End If 'cancel

            If UserConfirmsChanges <> DialogResult.Cancel Then
                M4x.ReleaseOpenForms1(Me.Name, 1, closeRace, closeTpi, closeDraw, closeFinals, closeOss, closeSigns, closeWorkers, closeTimeArena)

                'Datamodule 2 & 3 Related
                M4x.ReleaseOpenForms2(Me.Name, 1, dropRace, dropTpi, dropDraw, False, False, False, False, False)

            End If

            If UserConfirmsChanges <> DialogResult.Cancel Then
                'Verify Tournament/Comp File
                VerifyData()

                'Update the VB .SLN projectname.COMP.txt (Competions Information File)
                M3.WriteCompFile(M12.sp_CompFileName) '(P1.Comp.V1.0)

                'Update Main Menu
                M11.F0.UpdateMainMenuItems9() 'Changes to frm = False (P9.Diag.2.16.5)

            End If
            M3b.UA.AddNewUserActivity(SimpleActivityStr, UserConfirmsChanges)
            DumpSnapShotFormInfo("UseSpecifyInd")
            DumpNewUserInputControlInfoRace("AFTER")
        End If ' checked event has been executed

    End Sub 'chbox_SpecifyIndividualy

    Public Sub Handler_cbox_NumRacesIndividualy_MouseDown(ByVal Sender As Object, ByVal e As System.EventArgs)
        Dim SubX As Integer = CInt(CType(Sender, System.Windows.Forms.ComboBox).Name.Split("."c)(0))
        Dim y As Integer

        cbox_NumRacesIndividualy_ExecuteCode2(SubX) = True

        ' Clears every other session's flag so that only the clicked combo box is processed. The
        ' clicked box keeps its flag until its own SelectedIndexChanged.
        For y = 1 To TotSessions Step 1
            If y <> SubX Then
                cbox_NumRacesIndividualy_ExecuteCode2(y) = False
            End If
        Next y
    End Sub

    ''' <summary>
    ''' Handles a change of one session's race count while individual counts are on. SubX is the
    ''' session index taken from the control name.
    ''' </summary>
    Private Sub Handler_cbox_NumRacesIndividualy_SelectedIndexChanged(ByVal Sender As Object, ByVal e As System.EventArgs)
        Dim SubX As Integer = CInt(CType(Sender, System.Windows.Forms.ComboBox).Name.Split("."c)(0))


        If cbox_NumRacesIndividualy_ExecuteCode2(SubX) = True Then
            cbox_NumRacesIndividualy_ExecuteCode2(SubX) = False

            'Process
            Dim UserConfirmsChanges As DialogResult = DialogResult.None
            Dim frm_SaveConfirm1aLoaded As Boolean = False
            Dim frm_SaveConfirm2Loaded As Boolean = False
            Dim frm_SaveConfirm1bLoaded As Boolean = False
            Dim frm_SaveConfirm1cLoaded As Boolean = False
            Dim OLSSs_provisionalLoaded As Boolean = False
            Dim frm_SaveConfirm4Loaded As Boolean = False
            Dim frm_SaveConfirm5Loaded As Boolean = False
            Dim frm_SaveConfirm3aLoaded As Boolean = False
            Dim frm_SaveConfirm_Time1_2Loaded As Boolean = False
            Dim frm_SaveConfirm_Odds3ALoaded As Boolean = False
            Dim frm_SaveConfirm6Loaded As Boolean = False
            Dim closeRace As Boolean = False
            Dim closeTpi As Boolean = False
            Dim closeDraw As Boolean = False
            Dim closeFinals As Boolean = False
            Dim closeOss As Boolean = False
            Dim closeSigns As Boolean = False
            Dim closeWorkers As Boolean = False
            Dim closeTimeArena As Boolean = False
            Dim dropRace As Boolean = False
            Dim dropTpi As Boolean = False
            Dim dropDraw As Boolean = False
            Dim InputErrorNotes(M12.sp_TotNumFormsInSlot) As String
            Dim SimpleActivityStr As String = "Specify Individual Number of Races in a Session"

            '1. Pre form close checks
            'Testing if a form was closed with since last Program was loaded and re-load those forms (P0.Imp.V.9.2)
            If M4.PreFormsClosed(1) Then 'Return FalseIfFormNotOpened (P0.Imp.V.9.2)
                'Do nothing; exit and do not make any changes;  forms closed since last save have aborted input; do not save any changes

                M4.PreFormsClosedMsg()

                UserConfirmsChanges = DialogResult.Cancel 'Cancel any changes;  do not save any chages
            End If

            'Save and Process Information and Confirmations
            If UserConfirmsChanges <> DialogResult.Cancel Then
                'Open frm_SaveConfirm1a and/or ___Confirm1b/c if there is User Save Confirmation (P0.Imp.V.9.1)
                'Open frm_SaveConfirm2 if saved Program is to be loaded (P0.Imp.V.9.1), so User must first Save his input

                'Test whether frm_SaveConfirm3a should be loaded (User Input affects Snipes, stimes, ratings)
                'must be first (before frm_SaveConfirm1c) due to external influence (Load Software Modules) (P0.Imp.V.9.4)
                If Comp.FormIsSaved(6) Then
                    frm_SaveConfirm3aLoaded = True
                    InputErrorNotes(6) = "Bringing forward updates to the Online Score Sheets is currently not supported."
                End If

                If frm_SaveConfirm_Time1_2Loaded Or frm_SaveConfirm3aLoaded Then 'Module 2: Snipes
                    frm_SaveConfirm1cLoaded = True
                End If

                'Test whether frm_SaveConfirm_Odds3A should be loaded (User Input affects money winnings, Lowest Possible Odds two years ago, Lowest Possible Odds last year)
                If Comp.FormIsSaved(14) Then 'P(81.4.Odds3A.13.1.1.16.1.1)
                    frm_SaveConfirm_Odds3ALoaded = True
                End If

                'Load only those frm_SaveConfirm requiring user save/load confirmation
                If frm_SaveConfirm1aLoaded _
                Or frm_SaveConfirm2Loaded _
                Or frm_SaveConfirm1bLoaded _
                Or frm_SaveConfirm1cLoaded _
                Or OLSSs_provisionalLoaded _
                Or frm_SaveConfirm4Loaded _
                Or frm_SaveConfirm5Loaded _
                Or frm_SaveConfirm3aLoaded _
                Or frm_SaveConfirm_Time1_2Loaded _
                Or frm_SaveConfirm_Odds3ALoaded _
                Or frm_SaveConfirm6Loaded Then
                    Dim frm_SaveConfirm As New frm_SaveConfirm1a(Me.Name, False, False, False, False, frm_SaveConfirm3aLoaded, InputErrorNotes)
                    UserConfirmsChanges = frm_SaveConfirm.ShowDialog()
                    frm_SaveConfirm.Dispose()
                End If
            End If 'cancel

            'Deleting any User Input Changes
            If UserConfirmsChanges = DialogResult.Cancel Then
                ' Cancel restores the box from the stored count for this session. The flag was
                ' cleared above, so this change to Text is ignored.
                cbox_NumRacesIndividualy(SubX).Text = CStr(Comp.NumRaces(SubX)) 'Set cbox back to original setting (Val1a = True)
            End If 'cancel

            'Save User Input
            If UserConfirmsChanges <> DialogResult.Cancel Then
                ' The stored count is read back from the box text. CInt raises an exception if the
                ' text is not a whole number.
                Comp.NumRaces(SubX) = CInt(cbox_NumRacesIndividualy(SubX).Text) ' clear all configurations as number of races have changed (Val1c = False)
                ReSetNumRaces()
                Sett_RaceBokser_Visible()
            End If 'cancel

            If UserConfirmsChanges <> DialogResult.Cancel Then
                M4x.ReleaseOpenForms1(Me.Name, 1, closeRace, closeTpi, closeDraw, closeFinals, closeOss, closeSigns, closeWorkers, closeTimeArena)

                'Datamodule 2 & 3 Related
                M4x.ReleaseOpenForms2(Me.Name, 1, dropRace, dropTpi, dropDraw, False, False, False, False, False)

            End If

            If UserConfirmsChanges <> DialogResult.Cancel Then
                'Verify Tournament/Comp File
                VerifyData()

                'Update the VB .SLN projectname.COMP.txt (Competions Information File)
                M3.WriteCompFile(M12.sp_CompFileName) '(P1.Comp.V1.0)

                'Update Main Menu
                M11.F0.UpdateMainMenuItems9() 'Changes to frm = False (P9.Diag.2.16.5)

                'Capture User Activity
                DumpControlCoordinates() 'Change to controls on frm & Not frm information (P9.Diag.2.16.4.2.4.1)
            End If
            M3b.UA.AddNewUserActivity(SimpleActivityStr, UserConfirmsChanges)
            DumpSnapShotFormInfo("SpecifyInd")
            DumpNewUserInputControlInfoRace("AFTER")

            lbl_Heading.Focus() 'Remove focus from last combo box

        End If

    End Sub
#End Region

#End Region

#Region "Race Checkbox Actions"

#Region "Swap Races In Even Heats"
    Private Sub chbox_UseSwapRacesInEvenHeats_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles chbox_UseSwapRacesInEvenHeats.MouseDown
        'User clicks on Control
        chbox_UseSwapRacesInEvenHeats_ExecuteCode2 = True
    End Sub

    ''' <summary>
    ''' Switches Swap or Reverse for even heats on or off for the whole competition. Switching on
    ''' restores the stored choice. Switching off clears every per-session setting.
    ''' </summary>
    Private Sub chbox_UseSwapRacesInEvenHeats_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chbox_UseSwapRacesInEvenHeats.CheckedChanged
        ' The flag is not cleared at the start, unlike the other handlers. It stays True through
        ' the save so that per-session checkbox changes can tell that the master switch is being
        ' processed.
        If chbox_UseSwapRacesInEvenHeats_ExecuteCode2 = True Then
            'Process
            Dim x As Integer
            Dim UserConfirmsChanges As DialogResult = DialogResult.None
            Dim frm_SaveConfirm1aLoaded As Boolean = False
            Dim frm_SaveConfirm2Loaded As Boolean = False
            Dim frm_SaveConfirm1bLoaded As Boolean = False
            Dim frm_SaveConfirm1cLoaded As Boolean = False
            Dim OLSSs_provisionalLoaded As Boolean = False
            Dim frm_SaveConfirm4Loaded As Boolean = False
            Dim frm_SaveConfirm5Loaded As Boolean = False
            Dim frm_SaveConfirm3aLoaded As Boolean = False
            Dim frm_SaveConfirm_Time1_2Loaded As Boolean = False
            Dim frm_SaveConfirm_Odds3ALoaded As Boolean = False
            Dim frm_SaveConfirm6Loaded As Boolean = False
            Dim closeRace As Boolean = False
            Dim closeTpi As Boolean = False
            Dim closeDraw As Boolean = False
            Dim closeFinals As Boolean = False
            Dim closeOss As Boolean = False
            Dim closeSigns As Boolean = False
            Dim closeWorkers As Boolean = False
            Dim closeTimeArena As Boolean = False
            Dim dropRace As Boolean = False
            Dim dropTpi As Boolean = False
            Dim dropDraw As Boolean = False
            Dim InputErrorNotes(M12.sp_TotNumFormsInSlot) As String
            Dim SimpleActivityStr As String = "Swap or Reverse Races On/Off"

#Region "Pre form close checks"
            'Testing if a form was closed with since last Program was loaded and re-load those forms (P0.Imp.V.9.2)
            If M4.PreFormsClosed(1) Then
                'Do nothing; exit and do not make any changes;  forms closed since last save have aborted input; do not save any changes
                M4.PreFormsClosedMsg()
                UserConfirmsChanges = DialogResult.Cancel
            End If
#End Region
#Region "Save and Process Confirmations"
            'Save and Process Information and Confirmations
            If UserConfirmsChanges <> DialogResult.Cancel Then
                'Test whether frm_SaveConfirm3a should be loaded (User Input affects Snipes, stimes, ratings)
                'must be first (before frm_SaveConfirm1c) due to external influence (Load Software Modules) (P0.Imp.V.9.4)
                If Comp.FormIsSaved(6) Then 'Online Score Sheets (P0.Imp.V.9.2)
                    frm_SaveConfirm3aLoaded = True
                    InputErrorNotes(6) = "Bringing forward updates to the Online Score Sheets is currently not supported." 'Column DS (P0.Imp.V.9.3)
                End If

                If frm_SaveConfirm_Time1_2Loaded Or frm_SaveConfirm3aLoaded Then 'Module 2: Snipes
                    frm_SaveConfirm1cLoaded = True
                End If

                'Test whether frm_SaveConfirm_Odds3A should be loaded (User Input affects money winnings, Lowest Possible Odds two years ago, Lowest Possible Odds last year)
                If Comp.FormIsSaved(14) Then 'P(81.4.Odds3A.13.1.1.16.1.1)
                    frm_SaveConfirm_Odds3ALoaded = True
                End If

                'Load only those frm_SaveConfirm requiring user save/load confirmation
                If frm_SaveConfirm1aLoaded _
                Or frm_SaveConfirm2Loaded _
                Or frm_SaveConfirm1bLoaded _
                Or frm_SaveConfirm1cLoaded _
                Or OLSSs_provisionalLoaded _
                Or frm_SaveConfirm4Loaded _
                Or frm_SaveConfirm5Loaded _
                Or frm_SaveConfirm3aLoaded _
                Or frm_SaveConfirm_Time1_2Loaded _
                Or frm_SaveConfirm_Odds3ALoaded _
                Or frm_SaveConfirm6Loaded Then
                    Dim frm_SaveConfirm As New frm_SaveConfirm1a(Me.Name, False, False, False, False, frm_SaveConfirm3aLoaded, InputErrorNotes)
                    UserConfirmsChanges = frm_SaveConfirm.ShowDialog()
                    frm_SaveConfirm.Dispose()
                End If
            End If 'cancel
#End Region
#Region "Delete or Reject User Input Changes"
            'Deleting any User Input Changes
            If UserConfirmsChanges = DialogResult.Cancel Then
                ' The flag must be cleared before Checked is reverted. The revert raises
                ' CheckedChanged again, and a flag still True would re-run this whole handler on
                ' the restored value.
                chbox_UseSwapRacesInEvenHeats_ExecuteCode2 = False
                chbox_UseSwapRacesInEvenHeats.Checked = Not chbox_UseSwapRacesInEvenHeats.Checked
            End If
#End Region
#Region "Save User Input"
            'Save User Input
            If UserConfirmsChanges <> DialogResult.Cancel Then
                ' Checked already holds the new state chosen by the user.
                If chbox_UseSwapRacesInEvenHeats.Checked = True Then
                    rbtn_Swap.Enabled = True
                    rbtn_ReverseOrder.Enabled = True


                    ' UseSwapRacesInEvenHeats holds 0, 1 or 2. Both 0 and 1 select Swap when the
                    ' option is switched on, and 2 selects Reverse Order.
                    If Comp.UseSwapRacesInEvenHeats = 0 Or Comp.UseSwapRacesInEvenHeats = 1 Then
                        ' The radio button's flag is set just as its MouseDown would set it,
                        ' before Checked is changed. The matching ProcessUserInput routine is then
                        ' called directly.
                        rbtn_Swap_ExecuteCode2 = True
                        rbtn_Swap.Checked = True
                        ProcessUserInputSwap()

                    ElseIf Comp.UseSwapRacesInEvenHeats = 2 Then
                        rbtn_ReverseOrder_ExecuteCode2 = True
                        rbtn_ReverseOrder.Checked = True
                        ProcessUserInputReverse()

                    End If

                Else 'Disable Swap or Reverse Controls
                    ' Switching off stores 0 and clears the per-session swap setting for every
                    ' session, 1 to TotSessions.
                    Comp.UseSwapRacesInEvenHeats = 0

                    rbtn_Swap.Enabled = False
                    rbtn_ReverseOrder.Enabled = False
                    rbtn_Swap.Checked = False
                    rbtn_ReverseOrder.Checked = False

                    For x = 1 To TotSessions Step 1
                        Comp.SwapRacesInThisSession(x) = False 'Use same swap/revese setting for all races in a heat
                        chbox_SwapRacesInEvenHeats(x).Visible = False
                        ' The per-session handler only acts on a box whose flag was set by its own
                        ' MouseDown. Clearing Checked here is therefore not processed as user
                        ' input.
                        chbox_SwapRacesInEvenHeats(x).Checked = False
                    Next x
                End If
            End If 'cancel

#End Region
#Region "Release Unneeded Oject Files"
            If UserConfirmsChanges <> DialogResult.Cancel Then
                M4x.ReleaseOpenForms1(Me.Name, 1, closeRace, closeTpi, closeDraw, closeFinals, closeOss, closeSigns, closeWorkers, closeTimeArena)

                'Datamodule 2 & 3 Related
                M4x.ReleaseOpenForms2(Me.Name, 1, dropRace, dropTpi, dropDraw, False, False, False, False, False)

            End If
#End Region
#Region "Verify and Update compeition information file"
            'Verify Tournament/Comp File
            If UserConfirmsChanges <> DialogResult.Cancel Then
                ' While sp_FormIsLoading(2) is True, the data is not verified and the competition
                ' file is not written.
                If M12.sp_FormIsLoading(2) = False Then
                    VerifyData()

                    'Update the VB .SLN projectname.COMP.txt (Competions Information File)
                    M3.WriteCompFile(M12.sp_CompFileName) '(P1.Comp.V1.0)

                    'Update Main Menu
                    M11.F0.UpdateMainMenuItems9()
                End If
                ' Cleared only after saving and writing the file, so any per-session change raised
                ' during the save above still sees the master switch as in progress. On the cancel
                ' path the flag is cleared at the revert instead.
                chbox_UseSwapRacesInEvenHeats_ExecuteCode2 = False

            End If
#End Region
#Region "Capture User Activity"
            M3b.UA.AddNewUserActivity(SimpleActivityStr, UserConfirmsChanges)
            DumpSnapShotFormInfo("UseSwap")
            DumpNewUserInputControlInfoRace("AFTER")
#End Region
        End If ' checked event has been executed
    End Sub

    Private Sub Handler_chbox_SwapRacesInEvenHeats_MouseDown(ByVal Sender As Object, ByVal e As System.EventArgs)
        Dim SubX As Integer = CInt(CType(Sender, System.Windows.Forms.CheckBox).Name.Split("."c)(0))

        chbox_SwapRacesInEvenHeats_ExecuteCode2(SubX) = True

    End Sub

    ''' <summary>
    ''' Handles one session's swap checkbox. The save is confirmed by the user, unless the master
    ''' switch is still being processed.
    ''' </summary>
    Private Sub Handler_chbox_SwapRacesInEvenHeats_CheckedChanged(ByVal Sender As Object, ByVal e As System.EventArgs)
        Dim SubX As Integer = CInt(CType(Sender, System.Windows.Forms.CheckBox).Name.Split("."c)(0))

#Region "Change User Input and Configuration 1 (P(1.Detail_Session.3.2)"
        If chbox_SwapRacesInEvenHeats_ExecuteCode2(SubX) = True Then
            chbox_SwapRacesInEvenHeats_ExecuteCode2(SubX) = False

            Dim UserConfirmsChanges As DialogResult = DialogResult.None
            Dim frm_SaveConfirm1aLoaded As Boolean = False
            Dim frm_SaveConfirm2Loaded As Boolean = False
            Dim frm_SaveConfirm1bLoaded As Boolean = False
            Dim frm_SaveConfirm1cLoaded As Boolean = False
            Dim OLSSs_provisionalLoaded As Boolean = False
            Dim frm_SaveConfirm4Loaded As Boolean = False
            Dim frm_SaveConfirm5Loaded As Boolean = False
            Dim frm_SaveConfirm3aLoaded As Boolean = False
            Dim frm_SaveConfirm_Time1_2Loaded As Boolean = False
            Dim frm_SaveConfirm_Odds3ALoaded As Boolean = False
            Dim frm_SaveConfirm6Loaded As Boolean = False
            Dim closeRace As Boolean = False
            Dim closeTpi As Boolean = False
            Dim closeDraw As Boolean = False
            Dim closeFinals As Boolean = False
            Dim closeOss As Boolean = False
            Dim closeSigns As Boolean = False
            Dim closeWorkers As Boolean = False
            Dim closeTimeArena As Boolean = False
            Dim dropRace As Boolean = False
            Dim dropTpi As Boolean = False
            Dim dropDraw As Boolean = False
            Dim InputErrorNotes(M12.sp_TotNumFormsInSlot) As String
            Dim SimpleActivityStr As String = "Swap or Reverse Races On/Off"

#Region "Pre form close checks"
            'Testing if a form was closed with since last Program was loaded and re-load those forms (P0.Imp.V.9.2)
            If M4.PreFormsClosed(1) Then 'Return FalseIfFormNotOpened (P0.Imp.V.9.2)
                'Do nothing; exit and do not make any changes;  forms closed since last save have aborted input; do not save any changes
                M4.PreFormsClosedMsg()
                UserConfirmsChanges = DialogResult.Cancel
            End If

#End Region
#Region "Save and Process Confirmations"
            'Save and Process Information and Confirmations
            If UserConfirmsChanges <> DialogResult.Cancel Then
                'Open frm_SaveConfirm1a and/or ___Confirm1b/c if there is User Save Confirmation (P0.Imp.V.9.1)
                'Open frm_SaveConfirm2 if saved Program is to be loaded (P0.Imp.V.9.1), so User must first Save his input

                'Test whether frm_SaveConfirm3a should be loaded (User Input affects Snipes, stimes, ratings)
                'must be first (before frm_SaveConfirm1c) due to external influence (Load Software Modules) (P0.Imp.V.9.4)
                If Comp.FormIsSaved(6) Then 'Online Score Sheets (P0.Imp.V.9.2)
                    frm_SaveConfirm3aLoaded = True
                    InputErrorNotes(6) = "Bringing forward updates to the Online Score Sheets is currently not supported." 'Column DS (P0.Imp.V.9.3)

                End If ' information already entered into form frm_SaveConfirm1a (P0.Imp.V.9.2)

                If frm_SaveConfirm_Time1_2Loaded Or frm_SaveConfirm3aLoaded Then 'Module 2: Snipes
                    frm_SaveConfirm1cLoaded = True
                End If

                'Test whether frm_SaveConfirm_Odds3A should be loaded (User Input affects money winnings, Lowest Possible Odds two years ago, Lowest Possible Odds last year)
                If Comp.FormIsSaved(14) Then 'P(81.4.Odds3A.13.1.1.16.1.1)
                    frm_SaveConfirm_Odds3ALoaded = True
                End If

                'Changed while Swap or Reverse is being switched on: no confirmation needed
                If chbox_UseSwapRacesInEvenHeats_ExecuteCode2 = True Then
                    UserConfirmsChanges = DialogResult.OK
                    frm_SaveConfirm1cLoaded = False
                    frm_SaveConfirm3aLoaded = False
                    frm_SaveConfirm_Time1_2Loaded = False

                'Load only those frm_SaveConfirm requiring user save/load confirmation
                ElseIf frm_SaveConfirm1aLoaded _
                Or frm_SaveConfirm2Loaded _
                Or frm_SaveConfirm1bLoaded _
                Or frm_SaveConfirm1cLoaded _
                Or OLSSs_provisionalLoaded _
                Or frm_SaveConfirm4Loaded _
                Or frm_SaveConfirm5Loaded _
                Or frm_SaveConfirm3aLoaded _
                Or frm_SaveConfirm_Time1_2Loaded _
                Or frm_SaveConfirm_Odds3ALoaded _
                Or frm_SaveConfirm6Loaded Then
                    Dim frm_SaveConfirm As New frm_SaveConfirm1a(Me.Name, False, False, False, False, frm_SaveConfirm3aLoaded, InputErrorNotes)
                    UserConfirmsChanges = frm_SaveConfirm.ShowDialog()
                    frm_SaveConfirm.Dispose()
                End If
            End If 'cancel

#End Region
#Region "Delete or Reject User Input Changes"
            'Deleting any User Input Changes
            If UserConfirmsChanges = DialogResult.Cancel Then
                ' The flag was cleared at the top of the handler, so reverting Checked here is not
                ' processed again.
                chbox_SwapRacesInEvenHeats(SubX).Checked = Not chbox_SwapRacesInEvenHeats(SubX).Checked 'Set cbox back to original setting (Val1a = True)
            End If 'cancel

#End Region
#Region "Save User Input"
            'Save User Input
            If UserConfirmsChanges <> DialogResult.Cancel Then
                ' The stored setting is taken from the checkbox, which already holds the state
                ' after the click.
                Comp.SwapRacesInThisSession(SubX) = chbox_SwapRacesInEvenHeats(SubX).Checked

            End If 'cancel

#End Region
#Region "Release Unneeded Oject Files"
            If UserConfirmsChanges <> DialogResult.Cancel Then
                M4x.ReleaseOpenForms1(Me.Name, 1, closeRace, closeTpi, closeDraw, closeFinals, closeOss, closeSigns, closeWorkers, closeTimeArena)
                'Datamodule 2 & 3 Related
                M4x.ReleaseOpenForms2(Me.Name, 1, dropRace, dropTpi, dropDraw, False, False, False, False, False)
            End If
#End Region
#Region "Verify and Update compeition information file"
            If UserConfirmsChanges <> DialogResult.Cancel Then
                ' Verifying and writing the competition file is skipped while the master swap
                ' handler is still running. The master handler writes the file itself once it
                ' finishes, so the file is written once per user action.
                If chbox_UseSwapRacesInEvenHeats_ExecuteCode2 = False Then
                    VerifyData()
                    'Update the VB .SLN projectname.COMP.txt (Competions Information File)
                    M3.WriteCompFile(M12.sp_CompFileName) '(P1.Comp.V1.0)
                    'Update Main Menu
                    M11.F0.UpdateMainMenuItems9()
                End If

            End If
#End Region
#Region "Capture User Activity"
            M3b.UA.AddNewUserActivity(SimpleActivityStr, UserConfirmsChanges)
            DumpSnapShotFormInfo("SwapReverse")
            DumpNewUserInputControlInfoRace("AFTER")
#End Region
        End If
#End Region

    End Sub
#End Region

#Region "Afinal Qualifies for Champions Finals Only"
    Private Sub Handler_chbox_AfinalOnly_MouseClick(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' AccessibleName must hold two whole numbers separated by a dot, R then Fe. For example,
        ' "2.1" gives R = 2 and Fe = 1. CInt raises an exception on anything else.
        Dim MyIndex() As String = CType(sender, System.Windows.Forms.CheckBox).AccessibleName.Split("."c)
        Dim R As Integer = CInt(MyIndex(0))
        Dim Fe As Integer = CInt(MyIndex(1))
        ' The checkbox state is read at the click and passed on as the state to process.
        Dim CheckBoxStatus As Boolean = (CType(sender, System.Windows.Forms.CheckBox)).Checked

        ResetAllExecuteCode2()
        ' The flag for this R and Fe is set just before processing, in place of a separate
        ' MouseDown handler.
        chbox_AfinalOnly_ExecuteCode2(R, Fe) = True
        ProcessUserInputAfinalOnly(R, Fe, CheckBoxStatus)

        chbox_AfinalOnly_ExecuteCode2(R, Fe) = True
    End Sub
#End Region
#End Region

#End Region
End Class
