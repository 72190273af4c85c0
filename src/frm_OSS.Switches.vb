Partial Public Class frm_OSS
    Inherits System.Windows.Forms.Form

    Private CloseRaceButtonBackColor As Color
    Private CloseRaceButtonForeColor As Color
    Private CloseRaceButtonFont As Font

    ''' <summary>
    ''' Indexed (tie break 1 or 2, count), matching the first two indices of cbox_TB_Pos.
    ''' </summary>
    Private btn_TieBreakOK2(,) As Button

    Private OSS As OnlineScoreSheet
    Private TranOss As New OnlineScoreSheet

#Region "Set Switches 2"

    ''' <summary>
    ''' Shows the switches dialog and applies only the switches whose value it changed. The six
    ''' current values go out in AccessibleName and come back the same way. The order must match the
    ''' list below on both sides, and the dialog must return all six entries. parm2 and parm3 are
    ''' passed to each _Set as chboxInitialize and firstTime.
    ''' </summary>
    Private Sub ConfigureOssSwitches(ByVal parm2 As Boolean, ByVal parm3 As Boolean)
        Dim myForm As New frm_OSSswitches
        Dim preList(), postList() As String

        'List is: TotalsOnly, PosMode, OSSCountBack, OSSAutoUploadMode, AssistLiveStream, OSSTestMode
        myForm.AccessibleName = CStr(TotalsOnly) & "," & CStr(PosMode) & "," & CStr(OSSCountBack) & "," &
                                CStr(OSSAutoUploadMode) & "," & CStr(AssistLiveStream) & "," & CStr(OSSTestMode)
        ' Passed to the dialog alongside the switches: whether session 1 has started and whether
        ' the last session is closed.
        myForm.AccessibleDescription = CStr(SessionStarted(1)) & "," & CStr(SessionClosed(NumSessions))

        ' Each value is CStr of a Boolean, so comparing strings at each position detects a change,
        ' and CBool turns the new string back into a Boolean. Switches left unchanged are not
        ' touched and do not cause a file write.
        preList = myForm.AccessibleName.Split(","c)
        myForm.ShowDialog()
        postList = myForm.AccessibleName.Split(","c)
        If preList(0) <> postList(0) Then
            ' Each _Set does nothing unless its flag is set, so the flag must be raised right
            ' before the call.
            chbox_TotalsOnly_ExecuteCode = True
            chbox_TotalsOnly_Set(CBool(postList(0)), parm2, parm3)
        End If
        If preList(1) <> postList(1) Then
            chbox_PosMode_ExecuteCode = True
            chbox_PosMode_Set(CBool(postList(1)), parm2, parm3)
        End If
        If preList(2) <> postList(2) Then
            chbox_CountBack_ExecuteCode = True
            chbox_CountBack_Set(CBool(postList(2)), parm2, parm3)
        End If
        If preList(3) <> postList(3) Then
            chbox_AutoUploadCurHeat_ExecuteCode = True
            chbox_AutoUploadCurHeat_Set(CBool(postList(3)), parm2, parm3)
        End If
        If preList(4) <> postList(4) Then
            chbox_AssistLiveStream_ExecuteCode = True
            chbox_AssistLiveStream_Set(CBool(postList(4)), parm2, parm3)
        End If
        If preList(5) <> postList(5) Then
            chbox_OSSTestMode_ExecuteCode = True
            chbox_OSSTestMode_Set(CBool(postList(5)), parm2, parm3)
        End If

        myForm.Dispose()
    End Sub

#Region "TotalsOnly"

    ''' <summary>
    ''' Set only by MouseDown or just before a _Set call. It is checked and cleared by both
    ''' CheckedChanged and chbox_TotalsOnly_Set. If code changes the box without raising it first,
    ''' both handlers ignore the change.
    ''' </summary>
    Private chbox_TotalsOnly_ExecuteCode As Boolean

    Private Sub chbox_TotalsOnly_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles chbox_TotalsOnly.MouseDown
        chbox_TotalsOnly_ExecuteCode = True
    End Sub

    ''' <summary>
    ''' Each click is undone here and sent through the switches dialog, so the checkbox never
    ''' changes on its own. The flag is cleared before Checked is flipped back. The CheckedChanged
    ''' raised by that flip therefore returns at once instead of opening the dialog a second time.
    ''' </summary>
    Private Sub chbox_TotalsOnly_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chbox_TotalsOnly.CheckedChanged
        If chbox_TotalsOnly_ExecuteCode Then
            chbox_TotalsOnly_ExecuteCode = False
            chbox_TotalsOnly.Checked = Not chbox_TotalsOnly.Checked
            ConfigureOssSwitches(False, False)

        End If
    End Sub

    Private Sub chbox_TotalsOnly_Set(ByVal chboxNewState As Boolean, ByVal chboxInitialize As Boolean, Optional ByVal firstTime As Boolean = False)

        'Į   'Note:  The Parameter 'firstTime' is only used when this sub is called from EvaluateCompFile or ConfigureSlideShow  Į
        'Į   ' invoke from within code only    Į
        'Į   ' click on Checkbox (false)    Į
        'Į   ' clickable program initiated code (true)    Į

        '############################################################   
        If chbox_TotalsOnly_ExecuteCode Then

            ' Cleared before Checked is assigned below. The CheckedChanged raised by that
            ' assignment then finds the flag false, so it neither undoes the change nor reopens
            ' the dialog.
            chbox_TotalsOnly_ExecuteCode = False

            Dim programInitiation As Boolean = False

            ' programInitiation is true only when Checked actually changed. Together with
            ' chboxInitialize and firstTime, it decides below whether to save and whether to
            ' reload. An initializing call without firstTime, or a call that leaves the box as it
            ' was, writes nothing.
            If chbox_TotalsOnly.Checked <> chboxNewState Then
                chbox_TotalsOnly.Checked = chboxNewState
                programInitiation = True
            End If

            If chboxInitialize = False AndAlso Comp.SessionsStarted() = True Then
                MsgBox("ERROR")
            End If

            If chboxNewState = True Then
                chbox_TotalsOnly.Font = New Font(chbox_TotalsOnly.Font.FontFamily, chbox_TotalsOnly.Font.Size, FontStyle.Bold Or FontStyle.Italic)
                chbox_TotalsOnly.ForeColor = Color.Red
            Else
                chbox_TotalsOnly.Font = New Font(chbox_TotalsOnly.Font.FontFamily, chbox_TotalsOnly.Font.Size, FontStyle.Regular)
                chbox_TotalsOnly.ForeColor = Color.Gray
            End If

            'IF the user made the change, or if this is the first time the switch is set, update spCompFile
            If (chboxInitialize = True And firstTime = True) Or (chboxInitialize = False And programInitiation = True) Then
                ' The OssTRRE dictionary is emptied before TotalsOnly takes the new value and the
                ' file is written.
                Comp.ClearDict("OssTRRE")
                TotalsOnly = chbox_TotalsOnly.Checked
                WriteCompFile(sp_CompFileName)
            End If

            ' THE FOLLOWING is necessary to assure that the previously hidden columns are now visible.
            'IF the user changed the switch or the program changed the switch AND the switch type is displayd in the
            '   active form, then LOAD the active form
            If Not chboxInitialize And _
                    programInitiation Then
                LoadHeat(CurrentlyDisplayedSession, CurrentlyDisplayedHeat)
            End If

        End If
        '############################################################   
    End Sub

#End Region


#Region "PosMode"

    Private chbox_PosMode_ExecuteCode As Boolean

    Private Sub chbox_PosMode_MouseDown(ByVal sender As Object, ByVal e As System.EventArgs) Handles chbox_PosMode.MouseDown
        chbox_PosMode_ExecuteCode = True
    End Sub

    Private Sub chbox_PosMode_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chbox_PosMode.CheckedChanged
        If chbox_PosMode_ExecuteCode Then
            chbox_PosMode_ExecuteCode = False
            chbox_PosMode.Checked = Not chbox_PosMode.Checked
            ConfigureOssSwitches(False, False)

        End If
    End Sub

    Private Sub chbox_PosMode_Set(ByVal chboxNewState As Boolean, ByVal chboxInitialize As Boolean, Optional ByVal firstTime As Boolean = False)

        '#Į   'Note:  The Parameter 'firstTime' is only used when this sub is called from EvaluateCompFile or ConfigureSlideShow  Į
        '#Į   ' invoke from within code only    Į
        '#Į   ' click on Checkbox (false)    Į
        '#Į   ' clickable program initiated code (true)    Į

        If chbox_PosMode_ExecuteCode Then
            chbox_PosMode_ExecuteCode = False

            Dim programInitiation As Boolean = False

            If chbox_PosMode.Checked <> chboxNewState Then
                chbox_PosMode.Checked = chboxNewState
                programInitiation = True
            End If

            'The following are critical for positioning the Total button
            If chboxNewState = True Then
                chbox_PosMode.Font = New Font(chbox_PosMode.Font.FontFamily, chbox_PosMode.Font.Size, FontStyle.Bold Or FontStyle.Italic)
                chbox_PosMode.ForeColor = Color.Red

                ' The style is kept in fields as well as applied below: bold red on black when
                ' position mode is on, regular black on light gray when off.
                CloseRaceButtonBackColor = Color.Black
                CloseRaceButtonForeColor = Color.Red
                CloseRaceButtonFont = New Font("Microsoft Sans Serif", 8.25F, FontStyle.Bold)
            Else
                chbox_PosMode.Font = New Font(chbox_PosMode.Font.FontFamily, chbox_PosMode.Font.Size, FontStyle.Regular)
                chbox_PosMode.ForeColor = Color.Gray

                CloseRaceButtonBackColor = Color.LightGray
                CloseRaceButtonForeColor = Color.Black
                CloseRaceButtonFont = New Font("Microsoft Sans Serif", 8.25F, FontStyle.Regular)
            End If

            ' The button array may not exist yet when the switch is set. Buttons 1 to
            ' PreparedOSSRaces are restyled, index 0 is not used, and the array must reach at
            ' least PreparedOSSRaces.
            If btn_CloseRace IsNot Nothing Then
                For Atb As Integer = 1 To PreparedOSSRaces
                    btn_CloseRace(Atb).BackColor = CloseRaceButtonBackColor
                    btn_CloseRace(Atb).ForeColor = CloseRaceButtonForeColor
                    btn_CloseRace(Atb).Font = CloseRaceButtonFont
                Next Atb
            End If


            'IF the user made the change, or if this is the first time the switch is set, update spCompFile
            If (chboxInitialize = True And firstTime = True) Or (chboxInitialize = False And programInitiation = True) Then
                PosMode = chbox_PosMode.Checked
                WriteCompFile(sp_CompFileName)
            End If

        End If
    End Sub

#End Region

#Region "CountBack"

    Private chbox_CountBack_ExecuteCode As Boolean

    Private Sub chbox_CountBack_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles chbox_CountBack.MouseDown
        chbox_CountBack_ExecuteCode = True
    End Sub

    Private Sub chbox_CountBack_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chbox_CountBack.CheckedChanged
        If chbox_CountBack_ExecuteCode Then
            chbox_CountBack_ExecuteCode = False
            chbox_CountBack.Checked = Not chbox_CountBack.Checked
            ConfigureOssSwitches(False, False)

        End If
    End Sub

    Private Sub chbox_CountBack_Set(ByVal chboxNewState As Boolean, ByVal chboxInitialize As Boolean, Optional ByVal firstTime As Boolean = False)

        'Į   'Note:  The Parameter 'firstTime' is only used when this sub is called from EvaluateCompFile or ConfigureSlideShow  Į
        'Į   ' invoke from within code only    Į
        'Į   ' click on Checkbox (false)    Į
        'Į   ' clickable program initiated code (true)    Į

        If chbox_CountBack_ExecuteCode Then
            chbox_CountBack_ExecuteCode = False

            Dim programInitiation As Boolean = False

            If chbox_CountBack.Checked <> chboxNewState Then
                chbox_CountBack.Checked = chboxNewState
                programInitiation = True
            End If

            If chboxNewState = True Then
                chbox_CountBack.Font = New Font(chbox_CountBack.Font.FontFamily, chbox_CountBack.Font.Size, FontStyle.Bold Or FontStyle.Italic)
                chbox_CountBack.ForeColor = Color.Red
            Else
                chbox_CountBack.Font = New Font(chbox_CountBack.Font.FontFamily, chbox_CountBack.Font.Size, FontStyle.Regular)
                chbox_CountBack.ForeColor = Color.Gray
            End If

            'IF the user made the change, or if this is the first time the switch is set, update spCompFile
            If (chboxInitialize = True And firstTime = True) Or (chboxInitialize = False And programInitiation = True) Then
                OSSCountBack = chbox_CountBack.Checked
                WriteCompFile(sp_CompFileName)
            End If

        End If
    End Sub

#End Region

#Region "AutoUploadCurHeat"

    Private chbox_AutoUploadCurHeat_ExecuteCode As Boolean

    Private Sub chbox_AutoUploadCurHeat_MouseDown(ByVal sender As Object, ByVal e As System.EventArgs) Handles chbox_AutoUploadCurHeat.MouseDown
        chbox_AutoUploadCurHeat_ExecuteCode = True
    End Sub

    Private Sub chbox_AutoUploadCurHeat_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chbox_AutoUploadCurHeat.CheckedChanged
        If chbox_AutoUploadCurHeat_ExecuteCode Then
            chbox_AutoUploadCurHeat_ExecuteCode = False
            chbox_AutoUploadCurHeat.Checked = Not chbox_AutoUploadCurHeat.Checked
            ConfigureOssSwitches(False, False)

        End If
    End Sub

    Private Sub chbox_AutoUploadCurHeat_Set(ByVal chboxNewState As Boolean, ByVal chboxInitialize As Boolean, Optional ByVal firstTime As Boolean = False)

        'Į   'Note:  The Parameter 'firstTime' is only used when this sub is called from EvaluateCompFile or ConfigureSlideShow  Į
        'Į   ' invoke from within code only    Į
        'Į   ' click on Checkbox (false)    Į
        'Į   ' clickable program initiated code (true)    Į

        If chbox_AutoUploadCurHeat_ExecuteCode Then
            chbox_AutoUploadCurHeat_ExecuteCode = False

            Dim programInitiation As Boolean = False

            If chbox_AutoUploadCurHeat.Checked <> chboxNewState Then
                chbox_AutoUploadCurHeat.Checked = chboxNewState
                programInitiation = True
            End If

            If chboxNewState = True Then
                chbox_AutoUploadCurHeat.Font = New Font(chbox_AutoUploadCurHeat.Font.FontFamily, chbox_AutoUploadCurHeat.Font.Size, FontStyle.Bold Or FontStyle.Italic)
                chbox_AutoUploadCurHeat.ForeColor = Color.Red
            Else
                chbox_AutoUploadCurHeat.Font = New Font(chbox_AutoUploadCurHeat.Font.FontFamily, chbox_AutoUploadCurHeat.Font.Size, FontStyle.Regular)
                chbox_AutoUploadCurHeat.ForeColor = Color.Gray
            End If

            'IF the user made the change, or if this is the first time the switch is set, update spCompFile
            If (chboxInitialize = True And firstTime = True) Or (chboxInitialize = False And programInitiation = True) Then
                OSSAutoUploadMode = chbox_AutoUploadCurHeat.Checked
                WriteCompFile(sp_CompFileName)
            End If

        End If
    End Sub

#End Region


#Region "AssistLiveStream"

    Private chbox_AssistLiveStream_ExecuteCode As Boolean

    Private Sub chbox_AssistLiveStream_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles chbox_AssistLiveStream.MouseDown
        chbox_AssistLiveStream_ExecuteCode = True
    End Sub

    Private Sub chbox_AssistLiveStream_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chbox_AssistLiveStream.CheckedChanged
        If chbox_AssistLiveStream_ExecuteCode Then
            chbox_AssistLiveStream_ExecuteCode = False
            chbox_AssistLiveStream.Checked = Not chbox_AssistLiveStream.Checked
            ConfigureOssSwitches(False, False)

        End If
    End Sub

    Private Sub chbox_AssistLiveStream_Set(ByVal chboxNewState As Boolean, ByVal chboxInitialize As Boolean, Optional ByVal firstTime As Boolean = False)

        '#Į   'Note:  The Parameter 'firstTime' is only used when this sub is called from EvaluateCompFile or ConfigureSlideShow  Į
        '#Į   ' invoke from within code only    Į
        '#Į   ' click on Checkbox (false)    Į
        '#Į   ' clickable program initiated code (true)    Į

        If chbox_AssistLiveStream_ExecuteCode Then
            chbox_AssistLiveStream_ExecuteCode = False

            Dim programInitiation As Boolean = False

            If chbox_AssistLiveStream.Checked <> chboxNewState Then
                chbox_AssistLiveStream.Checked = chboxNewState
                programInitiation = True
            End If

            If chboxNewState = True Then
                chbox_AssistLiveStream.Font = New Font(chbox_AssistLiveStream.Font.FontFamily, chbox_AssistLiveStream.Font.Size, FontStyle.Bold Or FontStyle.Italic)
                chbox_AssistLiveStream.ForeColor = Color.Red
            Else
                chbox_AssistLiveStream.Font = New Font(chbox_AssistLiveStream.Font.FontFamily, chbox_AssistLiveStream.Font.Size, FontStyle.Regular)
                chbox_AssistLiveStream.ForeColor = Color.Gray
            End If

            'IF the user made the change, or if this is the first time the switch is set, update spCompFile
            If (chboxInitialize = True And firstTime = True) Or (chboxInitialize = False And programInitiation = True) Then
                AssistLiveStream = chbox_AssistLiveStream.Checked
                ' The live-stream upload runs after AssistLiveStream holds the new value and
                ' before the file is written.
                UploadLiveStream1()
                WriteCompFile(sp_CompFileName)
            End If

        End If
    End Sub

#End Region

#Region "OSSTestMode"

    Private chbox_OSSTestMode_ExecuteCode As Boolean

    Private Sub chbox_OSSTestMode_MouseDown(ByVal sender As Object, ByVal e As System.EventArgs) Handles chbox_OSSTestMode.MouseDown
        chbox_OSSTestMode_ExecuteCode = True
    End Sub

    Private Sub chbox_OSSTestMode_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chbox_OSSTestMode.CheckedChanged
        If chbox_OSSTestMode_ExecuteCode Then
            chbox_OSSTestMode_ExecuteCode = False
            chbox_OSSTestMode.Checked = Not chbox_OSSTestMode.Checked
            ConfigureOssSwitches(False, False)

        End If
    End Sub

    Private Sub chbox_OSSTestMode_Set(ByVal chboxNewState As Boolean, ByVal chboxInitialize As Boolean, Optional ByVal firstTime As Boolean = False)

        '#Į   'Note:  The Parameter 'firstTime' is only used when this sub is called from EvaluateCompFile or ConfigureSlideShow  Į
        '#Į   ' invoke from within code only    Į
        '#Į   ' click on Checkbox (false)    Į
        '#Į   ' clickable program initiated code (true)    Į

        If chbox_OSSTestMode_ExecuteCode Then
            chbox_OSSTestMode_ExecuteCode = False

            Dim programInitiation As Boolean = False

            If chbox_OSSTestMode.Checked <> chboxNewState Then
                chbox_OSSTestMode.Checked = chboxNewState
                programInitiation = True
            End If

            If chboxNewState = True Then
                chbox_OSSTestMode.Font = New Font(chbox_OSSTestMode.Font.FontFamily, chbox_OSSTestMode.Font.Size, FontStyle.Bold Or FontStyle.Italic)
                chbox_OSSTestMode.ForeColor = Color.Red
            Else
                chbox_OSSTestMode.Font = New Font(chbox_OSSTestMode.Font.FontFamily, chbox_OSSTestMode.Font.Size, FontStyle.Regular)
                chbox_OSSTestMode.ForeColor = Color.Gray
            End If

            'IF the user made the change, or if this is the first time the switch is set, update spCompFile
            If (chboxInitialize = True And firstTime = True) Or (chboxInitialize = False And programInitiation = True) Then
                OSSTestMode = chbox_OSSTestMode.Checked
                WriteCompFile(sp_CompFileName)
            End If

            ' THE FOLLOWING is necessary AFTER the WriteCompFile in order to assure that the Tie Break Wrk Dict is cleared before the next statement.
            'IF the user changed the switch or the program changed the switch AND the switch type is displayd in the
            '   active form, then LOAD the active form
            If Not chboxInitialize And _
                    programInitiation Then
                ' A session number of 0 means a tie break is displayed. In that case
                ' CurrentlyDisplayedHeat holds the tie-break number passed to LoadTieBreak.
                If CurrentlyDisplayedSession > 0 Then
                    LoadHeat(CurrentlyDisplayedSession, CurrentlyDisplayedHeat)
                Else
                    LoadTieBreak(CurrentlyDisplayedHeat)
                End If
            End If

        End If
    End Sub


#End Region

#Region "UsePP"

    Private chbox_UsePP_ExecuteCode As Boolean

    Private Sub chbox_UsePP_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles chbox_UsePP.MouseDown
        chbox_UsePP_ExecuteCode = True
    End Sub

    ''' <summary>
    ''' Unlike the other switches, this one acts directly on the click without the switches dialog,
    ''' and it affects only the displayed heat.
    ''' </summary>
    Private Sub chbox_UsePP_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chbox_UsePP.CheckedChanged

        If chbox_UsePP_ExecuteCode Then
            chbox_UsePP_ExecuteCode = False


            ' m and n are the displayed session and heat; everything below applies only to that
            ' heat.
            Dim m As Integer = CurrentlyDisplayedSession
            Dim n As Integer = CurrentlyDisplayedHeat

            Dim line As Integer
            Dim ppInUse As Boolean = False

            If chbox_UsePP.Checked Then
                OssUsePP(m, n) = True
                If Not tp_OSSTestMode Then gpMsgBox("Penalty Points column for the active Heat will now be displayed", "Penalty Points activated", gpMsgBoxButtons.OK, gpMsgBoxIcon.Information, 1)
            Else
                ' ************* Before we get serious here, make sure that the user is not attempting to Eliminate 
                '                the Column > ZEROS from all PP Entry Cells
                For line = 1 To NumLines(m, n)
                    ' A zero counts as no penalty. "0" cells are blanked first, so a column
                    ' holding only zeros can still be removed. The blanking stays in OssPP even if
                    ' removal is refused below.
                    If OssPP(m, n, line, False) = "0" Then OssPP(m, n, line, False) = ""
                Next line
                'Now, if there are still Penalty Points involved, gripe
                For line = 1 To NumLines(m, n)
                    If OssPP(m, n, line, False) <> "" Then ppInUse = True
                Next line
                If ppInUse = True Then
                    gpMsgBox("You can't remove the Penalty Points column when Penalty Points have been entered", "Penalty Points error", gpMsgBoxButtons.OK, gpMsgBoxIcon.Information, 1)
                    ' The flag is already cleared, so restoring the tick does not re-enter this
                    ' handler. Exit Sub skips the reload and the file write.
                    chbox_UsePP.Checked = True
                    Exit Sub
                End If
                ' *************
                OssUsePP(m, n) = False
                ' The heat is uploaded only when the column is hidden; turning the column on
                ' uploads nothing.
                AutoUploadCurrentHeat(m, n)
                If Not tp_OSSTestMode Then gpMsgBox("Penalty Points column for the active Heat will now be hidden", "Penalty Points diabled", gpMsgBoxButtons.OK, gpMsgBoxIcon.Information, 1)
            End If

            ' The reload shows or hides the column. The file write and RegistrateUserInput follow
            ' in this order on both paths.
            LoadHeat(m, n)
            WriteCompFile(sp_CompFileName)
            RegistrateUserInput()

        End If
    End Sub

#End Region

#Region "AutoSave"

    ' AutoSave IS NOT IMPLEMENTED FOR OSS.  The following CODE is a placeholder
    Private Sub chbox_AutoSave_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles chbox_AutoSave.MouseDown

    End Sub

    Private Sub chbox_AutoSave_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chbox_AutoSave.CheckedChanged

    End Sub

#End Region

#Region "CFtoFinals"

    ' CFtoFinals IS NOT IMPLEMENTED FOR OSS.  The following CODE is a placeholder
    Private Sub chbox_CFtoFinals_MouseDown(ByVal sender As Object, ByVal e As System.EventArgs) Handles chbox_AlwaysCF.MouseDown

    End Sub

    Private Sub chbox_CFtoFinals_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chbox_AlwaysCF.CheckedChanged

    End Sub

#End Region

    ''' <summary>
    ''' Writes the competition file and marks the OSS form as saved in Comp.
    ''' </summary>
    Private Sub SaveDefaultMandentoryValues()
        WriteCompFile(sp_CompFileName)
        Comp.FormIsSaved(Comp.FrmNum("OSS")) = True
    End Sub

#Region "Object Dump"

    ''' <summary>
    ''' Picks the heat or tie-break layout from DisplayedUnit.
    ''' </summary>
    Private Sub DumpOssControlsCoordinates()

        Select Case DisplayedUnit
            Case "Heat"
                DumpOssControlsCoordinatesHeat()
            Case "TieBreak"
                DumpOssControlsCoordinatesTieBreak()
            Case Else
                MsgBox("Invalid DisplayedUnit = " & DisplayedUnit)
        End Select

    End Sub

    ''' <summary>
    ''' Runs only under tpAutoTest. Each call recreates the file, so it holds only the last dump.
    ''' Each row gives the screen position of a control's centre: the name cut or padded to 70
    ''' characters, X padded to 10, and Y from column 81.
    ''' </summary>
    Private Sub DumpOssControlsCoordinatesHeat()

        If Not tpAutoTest Then Exit Sub

        Using objWriter As New System.IO.StreamWriter("D:\AutoTestTemp\ControlCoordinatesFormOSS.txt")
            Dim line As Integer
            ' Sized NumLines + 1 so lines index from 1, and slot 0 stays 0. tbox_PP and cbox_TBeF
            ' must hold at least NumLines entries.
            Dim ControlCoordinatesX(NumLines(CurrentlyDisplayedSession, CurrentlyDisplayedHeat)) As Integer
            Dim ControlCoordinatesY(NumLines(CurrentlyDisplayedSession, CurrentlyDisplayedHeat)) As Integer

            objWriter.WriteLine("This file holds the current Coordinates for TextBoxes and ComboBoxes located in the OSS (the Online Score Sheet)")
            objWriter.WriteLine()
            objWriter.WriteLine("Name of the Control                                                   X         Y")
            objWriter.WriteLine()

            Dim tempString As String
            Dim tmpPoint As Point

            objWriter.WriteLine("********** Coordinates for Penalty Points")
            For line = 1 To NumLines(CurrentlyDisplayedSession, CurrentlyDisplayedHeat)
                ' Centre in client coordinates, which PointToScreen turns into screen pixels. CInt
                ' rounds halves to even, so a width of 25 gives 12 and a width of 27 gives 14.
                tmpPoint = New Point(CInt(tbox_PP(line).Width / 2), CInt(tbox_PP(line).Height / 2))
                ControlCoordinatesX(line) = tbox_PP(line).PointToScreen(tmpPoint).X
                ControlCoordinatesY(line) = tbox_PP(line).PointToScreen(tmpPoint).Y
                ' Only ")" is padded; Left then cuts the whole string to 70. For example,
                ' "tbox_PP(3)" is followed by 60 spaces.
                tempString = "tbox_PP(" & CStr(line) & ")".PadRight(70)
                tempString = Strings.Left(tempString, 70) & CStr(ControlCoordinatesX(line)).PadRight(10)
                tempString = Strings.Left(tempString, 80) & CStr(ControlCoordinatesY(line))
                objWriter.WriteLine(tempString)
            Next line
            objWriter.WriteLine()

            objWriter.WriteLine("********** Coordinates for TBeF")
            For line = 1 To NumLines(CurrentlyDisplayedSession, CurrentlyDisplayedHeat)
                tmpPoint = New Point(CInt(cbox_TBeF(line).Width / 2), CInt(cbox_TBeF(line).Height / 2))
                ControlCoordinatesX(line) = cbox_TBeF(line).PointToScreen(tmpPoint).X
                ControlCoordinatesY(line) = cbox_TBeF(line).PointToScreen(tmpPoint).Y
                tempString = "cbox_TBeF(" & CStr(line) & ")".PadRight(70)
                tempString = Strings.Left(tempString, 70) & CStr(ControlCoordinatesX(line)).PadRight(10)
                tempString = Strings.Left(tempString, 80) & CStr(ControlCoordinatesY(line))
                objWriter.WriteLine(tempString)
            Next line
            objWriter.WriteLine()
        End Using

    End Sub

    Private Sub DumpOssControlsCoordinatesTieBreak()

        If Not tpAutoTest Then Exit Sub

        ' Upper bounds of the count and position dimensions. The first dimension selects tie break
        ' 1 or 2.
        Dim countTB As Integer = cbox_TB_Pos.GetUpperBound(1)
        Dim numPos As Integer = cbox_TB_Pos.GetUpperBound(2)
        Using objWriter As New System.IO.StreamWriter("D:\AutoTestTemp\ControlCoordinatesFormOSS.txt")
            Dim posNumber, count As Integer
            Dim ControlCoordinatesX() As Integer = New Integer(numPos) {}
            Dim ControlCoordinatesY() As Integer = New Integer(numPos) {}
            Dim okControlCoordinatesX, okControlCoordinatesY As Integer

            ' Only tie breaks 1 and 2 are written; any other CurrentlyDisplayedTB leaves the file
            ' empty. The header appears only when the first slot exists, while missing slots are
            ' skipped one by one.
            If CurrentlyDisplayedTB = 1 Then
                If cbox_TB_Pos(1, 1, 1) IsNot Nothing Then
                    objWriter.WriteLine("********** Coordinates for TB 1")
                End If
                For count = 1 To countTB
                    For posNumber = 1 To numPos
                        If cbox_TB_Pos(1, count, posNumber) IsNot Nothing Then
                            Dim tmpPoint As New Point(CInt(cbox_TB_Pos(1, count, posNumber).Width / 2), CInt(cbox_TB_Pos(1, count, posNumber).Height / 2))
                            ControlCoordinatesX(posNumber) = cbox_TB_Pos(1, count, posNumber).PointToScreen(tmpPoint).X
                            ControlCoordinatesY(posNumber) = cbox_TB_Pos(1, count, posNumber).PointToScreen(tmpPoint).Y
                            Dim tempString As String = "cbox_TB_Pos(" & CStr(count) & "," & CStr(posNumber) & ")".PadRight(70)
                            tempString = Strings.Left(tempString, 70) & CStr(ControlCoordinatesX(posNumber)).PadRight(10)
                            tempString = Strings.Left(tempString, 80) & CStr(ControlCoordinatesY(posNumber))
                            objWriter.WriteLine(tempString)
                        End If
                    Next posNumber
                    If btn_TieBreakOK2(1, count) IsNot Nothing Then
                        Dim okTmpPoint As New Point(CInt(btn_TieBreakOK2(1, count).Width / 2), CInt(btn_TieBreakOK2(1, count).Height / 2))
                        okControlCoordinatesX = btn_TieBreakOK2(1, count).PointToScreen(okTmpPoint).X
                        okControlCoordinatesY = btn_TieBreakOK2(1, count).PointToScreen(okTmpPoint).Y
                        ' Rows carry no tie-break number, so TB 1 and TB 2 produce the same names.
                        ' Only one section is written per call.
                        Dim tempString As String = "btn_TieBreakOK(" & CStr(count) & ")".PadRight(70)
                        tempString = Strings.Left(tempString, 70) & CStr(okControlCoordinatesX).PadRight(10)
                        tempString = Strings.Left(tempString, 80) & CStr(okControlCoordinatesY)
                        objWriter.WriteLine(tempString)
                    End If
                Next count
                objWriter.WriteLine()
            End If
            If CurrentlyDisplayedTB = 2 Then
                If cbox_TB_Pos(2, 1, 1) IsNot Nothing Then
                    objWriter.WriteLine("********** Coordinates for TB 2")
                End If
                For count = 1 To countTB
                    For posNumber = 1 To numPos
                        If cbox_TB_Pos(2, count, posNumber) IsNot Nothing Then
                            Dim tmpPoint As New Point(CInt(cbox_TB_Pos(2, count, posNumber).Width / 2), CInt(cbox_TB_Pos(2, count, posNumber).Height / 2))
                            ControlCoordinatesX(posNumber) = cbox_TB_Pos(2, count, posNumber).PointToScreen(tmpPoint).X
                            ControlCoordinatesY(posNumber) = cbox_TB_Pos(2, count, posNumber).PointToScreen(tmpPoint).Y
                            Dim tempString As String = "cbox_TB_Pos(" & CStr(count) & "," & CStr(posNumber) & ")".PadRight(70)
                            tempString = Strings.Left(tempString, 70) & CStr(ControlCoordinatesX(posNumber)).PadRight(10)
                            tempString = Strings.Left(tempString, 80) & CStr(ControlCoordinatesY(posNumber))
                            objWriter.WriteLine(tempString)
                        End If
                    Next posNumber
                    If btn_TieBreakOK2(2, count) IsNot Nothing Then
                        Dim okTmpPoint As New Point(CInt(btn_TieBreakOK2(2, count).Width / 2), CInt(btn_TieBreakOK2(2, count).Height / 2))
                        okControlCoordinatesX = btn_TieBreakOK2(2, count).PointToScreen(okTmpPoint).X
                        okControlCoordinatesY = btn_TieBreakOK2(2, count).PointToScreen(okTmpPoint).Y
                        Dim tempString As String = "btn_TieBreakOK(" & CStr(count) & ")".PadRight(70)
                        tempString = Strings.Left(tempString, 70) & CStr(okControlCoordinatesX).PadRight(10)
                        tempString = Strings.Left(tempString, 80) & CStr(okControlCoordinatesY)
                        objWriter.WriteLine(tempString)
                    End If
                Next count
                objWriter.WriteLine()
            End If
        End Using

    End Sub

#End Region

#End Region

#Region "ScoreSheetCorrections"

    Private Sub btn_ScoreSheetCorrections_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_ScoreSheetCorrections.Click

        ' Initialize the static variables in frm_ChOss that are not automatically updated before invoking the form.
        ' THEN SHOW the frm_ChOss
        ChOssFormsPreProcess()

        ' The result is read before Dispose. A form shown with ShowDialog is not disposed when it
        ' closes, so it is disposed here.
        Dim myResult As DialogResult = frm_ChOss0.ShowDialog()
        frm_ChOss0.Dispose()

        ' If no changes were made, Cancel will have been selected.
        ' Changes were made when "OK" or "Yes" Or "Retry" was selected.
        ' Note that "Do Not Save is no longer an option since "Cancel will have undone the changes.
        ' BUT the value of the variable RecalcTB will have been reset to false, so that (once again)
        ' no actual recalculations will take place.

        If myResult <> DialogResult.Cancel AndAlso (myResult = DialogResult.OK Or myResult = DialogResult.Yes Or myResult = DialogResult.Retry) Then
            ' in the sub routine. Then the contents of the variable RecalcTB will be acted upon.
            ChOssFormsPostProcess()

            ' Reached only after an OK, Yes or Retry result. The dialog's changes are copied back
            ' first, then open forms are released with the flag values below.
            Dim closeRace As Boolean = True
            Dim closeTpi As Boolean = True
            Dim closeDraw As Boolean = True
            Dim closeFinals As Boolean = True
            Dim closeOss As Boolean = False
            Dim closeSigns As Boolean = False
            Dim closeWorkers As Boolean = False
            Dim closeTimeArena As Boolean = False
            ReleaseOpenForms1(Me.Name, 1, closeRace, closeTpi, closeDraw, closeFinals, closeOss, closeSigns, closeWorkers, closeTimeArena)
        End If

    End Sub

#Region "End of ChOssFormsPreProcess  and  ChOssFormsPostProcess"

    ''' <summary>
    ''' Must run before frm_ChOss0 is shown. It copies the competition's current settings and
    ''' per-unit data into ChOss. ReSeed is reset and the three update dictionaries are emptied on
    ''' every call, so nothing from an earlier corrections session carries over.
    ''' </summary>
    Private Sub ChOssFormsPreProcess()

        ChOss.DrawMode = Comp.DrawMode
        ChOss.CFtoFinals = Comp.CFtoFinals
        ChOss.ReSeed = False
        ChOss.NumLowerFinals = Comp.NumLowerFinals
        ChOss.SessionsStarted = Comp.SessionsStarted()
        ChOss.SemiFinalsStarted = Comp.SemiFinalsStarted()
        ChOss.FinalsStarted = Comp.FinalsStarted()
        ChOss.ClearDict("SavedUpdatesInUnit")
        ChOss.ClearDict("SavedUpdatesInFinal")
        ChOss.ClearDict("RecalcFinal")

        ChOss.InitiateUnitIDs(AllUnitIDs())
        ChOss.InitiateUnitNames(AllUnitNames())
        ChOss.InitiateUnitDrawNumbers(AllUnitDrawNumbers)
        ChOss.InitiateNumHeats(AllNumHeats)

        ChOss.InitiateNumRaces(AllOsxNumRaces)

        ChOss.InitiateNumLines(AllNumLines)
        ChOss.InitiateDraw(AllDraw)
        ChOss.InitiateRRE(AllOssRRE)
        ChOss.InitiateRRS(AllOssRRS)
        ChOss.InitiatePP(AllOssPP)
        ChOss.InitiateTotal(AllOssTotal)
        ChOss.InitiateCF(AllOssCF)
        ChOss.InitiateGT(AllOssGT)
        ChOss.InitiatePos(AllOssPos)
        ChOss.InitiateTBeF(AllTBeF)
        ChOss.InitiateTBeFPos(AllTBeFPos)
        ChOss.InitiateTBeFGroup(AllTBeFGroup)

        ChOss.InitiateAdvancedRacesMode(AllOsxAdvancedRacesMode)
        ChOss.InitiateRaces(AllOsxRaces)

        ChOss.InitiateHS(AllOssHS)
        ChOss.InitiateRS(AllOssRS)


    End Sub

#End Region

#End Region

End Class
