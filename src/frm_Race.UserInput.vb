' Handles the user's changes on the race form: the race type, swap or reverse mode for even heats,
' loading a stored race list, and editing single race combo boxes. Most handlers follow one
' sequence: stop if PreFormsClosed(1) is True, mark the Online Score Sheets (slot 6) for dropping
' and the time arena (slot 14) for closing when saved, ask for confirmation, release waiting forms
' through ReleaseOpenForms1/2, then VerifyData, WriteCompFile and UpdateMainMenuItems9. MouseDown
' and key handlers set ExecuteCode2 flags that the change handlers check first, so processing runs
' only for user input. Confirming the "Int" type starts a background download that checks the
' official race list against the known races.
Imports System.Net
Imports System.IO

Partial Public Class frm_Race
    Inherits Form
#Region "<Windows Desiner generated code>"
#End Region
#Region "<Form Definitions>"
    '---------------------------------
    '---------------------------------
    ''' <summary>
    ''' When True, Swap and Reverse processing skip every dialog and the final save.
    ''' </summary>
    Dim chbox_UseSwapRacesInEvenHeats_ExecuteCode2 As Boolean
    '-------------
    Dim rbtn_Swap_ExecuteCode2 As Boolean
    ''' <summary>
    ''' Together with rbtn_Swap_ExecuteCode2, these flags gate ProcessUserInputSwap and
    ''' ProcessUserInputReverse. Each one exits at once unless its flag is True. The click and key
    ''' handlers raise the flag just before the call and change it again afterwards.
    ''' </summary>
    Dim rbtn_ReverseOrder_ExecuteCode2 As Boolean
    '-------------
    '-------------
    '-------------

    Public RaceListStoreAllFilenames() As String
    ''' <summary>
    ''' Filled from RaceListStoreAllFilenames using cbox_ChooseRaceList.SelectedIndex, so the array
    ''' must hold the file names in the same order as the combo box items.
    ''' </summary>
    Public RaceListStoreCurFilename As String
    ''' <summary>
    ''' The official IMGA race file in the IMGA folder of the Info-Centre download area, named like
    ''' RemoteBradanexRacesFile in M12. The Test file is used in auto-test runs.
    ''' </summary>
    Private RemoteImgaRacesFile As String = "New_Official_IMGA_Races_Since_2010_Prod.txt"
    ''' <summary>
    ''' The DoWork handler picks this name instead of the Prod name when tpAutoTest is set.
    ''' </summary>
    Private RemoteImgaRacesFileTest As String = "New_Official_IMGA_Races_Since_2010_Test.txt"
#End Region
#Region "<Form - ProcessUserInput>"
    ''' <summary>
    ''' NewValue must be "Int", "Dom", "Pony" or "Cust". If the user cancels at any step, the radio
    ''' button for the current Comp.RaceType is checked again and no data changes. If the user
    ''' confirms, all stored race names and tie-break races are cleared and the race list items are
    ''' reloaded for the new type.
    ''' </summary>
    Private Sub ProcessUserInputRaceType(ByVal NewValue As String)
        ' Any value outside the four race type codes is sent to InternalError.
        If NewValue <> "Int" And
           NewValue <> "Dom" And
           NewValue <> "Pony" And
           NewValue <> "Cust" Then InternalError(20200411010101)
        '----------------------
        Dim UserResponce As DialogResult = DialogResult.None
        '----------------------
        Dim closeRace As Boolean = False
        ' The close* flags go to ReleaseOpenForms1 and the drop* flags go to ReleaseOpenForms2. In
        ' this method only closeOss, closeTimeArena and dropOss can become True, and the others
        ' are passed on as False.
        Dim closeTpi As Boolean = False
        Dim closeDraw As Boolean = False
        Dim closeFinals As Boolean = False
        Dim closeOss As Boolean = False
        Dim closeSigns As Boolean = False
        Dim closeWorkers As Boolean = False
        Dim closeTimeArena As Boolean = False
        '----------------------
        Dim dropRace As Boolean = False
        ' The first five drop flags also decide whether frm_SaveConfirm1a is shown and which forms
        ' it lists.
        Dim dropTpi As Boolean = False
        Dim dropDraw As Boolean = False
        Dim dropFinals As Boolean = False
        Dim dropOss As Boolean = False
        Dim dropSigns As Boolean = False
        Dim dropWorkers As Boolean = False
        Dim dropTimeArena As Boolean = False
        '----------------------
        Dim ResetTree2 As Boolean = False
        '----------------------
        Dim UnSavedForms(sp_TotNumFormsInSlot) As String
        '----------------------
        Dim tmpUserActivityMsg As String = "Switch to another Race Type"
        '----------------------

        If PreFormsClosed(1) Then
            ' A Cancel set here skips the warning, the download and every change below, and only
            ' the radio button reset and the logging run.
            PreFormsClosedMsg()
            UserResponce = DialogResult.Cancel
        End If

        If UserResponce <> DialogResult.Cancel Then
            Const _msgHeading1 As String = "Critical Action"
            Const _msgText1a = "This action is critical and cannot be reverted! Proceed?" & vbCrLf & vbCrLf
            Const _msgText1b = "The current Race List (if any) will be deleted and must be recreated from scratch."
            ' The result of the warning box replaces UserResponce. Only Cancel stops the switch.
            UserResponce = gpMsgBox(_msgText1a & _msgText1b, _msgHeading1, gpMsgBoxButtons.OKCancel, gpMsgBoxIcon.Warning, 1)
        End If

        'Start download the official races
        If UserResponce <> DialogResult.Cancel AndAlso NewValue = "Int" Then
            ' Only a confirmed switch to "Int" starts the check. RunWorkerAsync raises
            ' InvalidOperationException while the worker IsBusy, so no new check is started
            ' while the previous download is still running.
            If Not bgw_DownloadUpdateOfficialRaces.IsBusy Then bgw_DownloadUpdateOfficialRaces.RunWorkerAsync()
        End If

        'Need to modify any changes to Online Score Sheets (if any)
        If UserResponce <> DialogResult.Cancel Then
            ' A saved Online Score Sheet (slot 6) cannot take the change, so it is marked for
            ' dropping and the reason is stored in slot 6 of UnSavedForms for the dialog to show.
            If Comp.FormIsSaved(6) Then
                dropOss = True : UnSavedForms(6) = "Bringing forward updates to the Online Score Sheets is currently not supported."
            End If
            ' ResetTree2 stays False in this method, so closeOss is set only when
            ' Comp.FormIsSaved(6) has set dropOss.
            If ResetTree2 OrElse dropOss Then closeOss = True
            '-------------
            If Comp.FormIsSaved(14) Then
                ' The time arena form is only closed, not dropped, so on its own it does not bring
                ' up the save-confirm dialog.
                closeTimeArena = True
            End If
            '-------------
            If dropRace OrElse dropTpi OrElse dropDraw OrElse dropFinals OrElse dropOss Then
                ' Shown only when something will be dropped. Its result replaces the earlier OK,
                ' so Cancel here still stops the switch.
                Dim NewfrmN1a As New frm_SaveConfirm1a(Me.Name, dropRace, dropTpi, dropDraw, dropFinals, dropOss, UnSavedForms)
                UserResponce = NewfrmN1a.ShowDialog() : NewfrmN1a.Dispose()
            End If
        End If

        ' Puts the radio selection back to the stored race type. A Comp.RaceType outside the four
        ' cases leaves the buttons as they are. The GoTo lands on the label right after this
        ' block, which is also where the code would fall through to.
        If UserResponce = DialogResult.Cancel Then
            Select Case Comp.RaceType
                Case "Int" : rbtn_RaceType_Int.Checked = True : rbtn_RaceType_Int.Refresh() : GoTo ExitThisSub
                Case "Dom" : rbtn_RaceType_Dom.Checked = True : rbtn_RaceType_Dom.Refresh() : GoTo ExitThisSub
                Case "Pony" : rbtn_RaceType_Pony.Checked = True : rbtn_RaceType_Pony.Refresh() : GoTo ExitThisSub
                Case "Cust" : rbtn_RaceType_Cust.Checked = True : rbtn_RaceType_Cust.Refresh() : GoTo ExitThisSub
            End Select
        End If
ExitThisSub:

        If UserResponce <> DialogResult.Cancel Then
            ' The new type is stored before the lists are reloaded, because ReLoadRaceBoxItems2 is
            ' given Comp.RaceType.
            Comp.RaceType = NewValue
            'Clear all Stored Races
            For iSession As Integer = 1 To Comp.TotNumSessions()
                ' Every race of every session is cleared in both the model and its combo box, so
                ' no race name from the old type is kept.
                For iHeat As Integer = 1 To Comp.NumRaces(iSession)
                    Comp.RaceName(iSession, iHeat) = ""
                    cbox_Race(iSession, iHeat).Text = ""
                Next
            Next
            ' All three tie-break slots are cleared whatever Comp.NumTBRaces holds.
            For iTieBreak As Integer = 1 To 3
                Comp.TB_Race(iTieBreak) = ""
                cbox_TieBreakRace(iTieBreak).Text = ""
            Next

            'Just show a soft message for some reason, seems like "FoldersCheck" need some time to execute before "Read_All_Stored_RaceList_NamesA" can be executed. Hence if this message is not here an error will occur 
            Dim NewfrmWaitMsg As New PleaseWait
            NewfrmWaitMsg.Show()
            '------------------
            'Refresh the list of previously stored Races
            Read_All_Stored_RaceList_Names()
            ' Fills the race combo boxes with the items for the newly stored race type.
            ReLoadRaceBoxItems2(Comp.RaceType)
            '------------------
            NewfrmWaitMsg.Close()
        End If

        If UserResponce <> DialogResult.Cancel Then
            '--------------
            'Ok, finally release any forms for editing which are waiting to be updated
            ReleaseOpenForms1(Me.Name, 1, closeRace, closeTpi, closeDraw, closeFinals, closeOss, closeSigns, closeWorkers, closeTimeArena)
            ' The forms are released only after the data has been cleared and reloaded, so they
            ' see the new state.
            ReleaseOpenForms2(Me.Name, 1, dropRace, dropTpi, dropDraw, dropFinals, dropOss, dropSigns, dropWorkers, dropTimeArena)
        End If

        If UserResponce <> DialogResult.Cancel Then
            ' The data is verified before it is written, so the saved file holds the verified
            ' values. The main menu is then refreshed to match.
            VerifyData()
            WriteCompFile(sp_CompFileName)
            F0.UpdateMainMenuItems9()
        End If

        '----------------------
        UA.AddNewUserActivity(tmpUserActivityMsg, UserResponce)
        '----------------------
        DumpSnapShotFormInfo("RaceType")
        ' The snapshot and control dump run whether the switch went through or was cancelled.
        DumpNewUserInputControlInfoRace("AFTER")
        Me.Refresh()
        '----------------------
    End Sub
#End Region
#Region "<Start Ranking Races Downloadning on Background>"
    'We need to start downloading any official new races for the chosen CompType (Int, Individual Race)

    Private Sub bgw_DownloadUpdateOfficialRaces_DoWork(ByVal sender As System.Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles bgw_DownloadUpdateOfficialRaces.DoWork
        ' Runs on the BackgroundWorker thread. It reads the whole official race file over FTP,
        ' checks its format, keeps the entries for the current Comp.Type, and shows a warning that
        ' lists the ones no known race has as its name. A failed download or a badly formatted
        ' file ends the work with no warning to the user.
        Dim net_Filename As String
        Dim Try1 As Boolean = False
        Dim downloaded_file As String = Nothing
        net_Filename = RemoteImgaRacesFile
        ' Auto-test runs read the Test file so they do not depend on the production list.
        If tpAutoTest Then net_Filename = RemoteImgaRacesFileTest
        '----------------------------------------------------
        'Create a File Transfer Protocol object to connect with IMGA Online
        Dim myFTP As FtpWebRequest = CType(WebRequest.Create(GlobConst.FtpPathDownload & "IMGA\" & net_Filename), FtpWebRequest)
        '----------------------------------------------------
        myFTP.Credentials = New NetworkCredential(GlobVar.FtpSite, spFtpPwdEncrypted)
        ' KeepAlive False closes the control connection after this single request. The transfer
        ' runs in binary mode, so the text arrives as stored and is decoded by the StreamReader.
        myFTP.KeepAlive = False
        myFTP.UseBinary = True
        myFTP.Method = WebRequestMethods.Ftp.DownloadFile
        '----------------------------------------------------
        Try
            ' The nested Using blocks dispose the reader, stream and response in reverse order,
            ' even when reading throws. The whole file is held in memory as one string.
            Using myFTPresponse As FtpWebResponse = CType(myFTP.GetResponse(), FtpWebResponse)
                Using myFTPstream As Stream = myFTPresponse.GetResponseStream()
                    Using myFTPstreamReader As New StreamReader(myFTPstream)
                        downloaded_file = myFTPstreamReader.ReadToEnd()
                    End Using
                End Using
            End Using
            ' Try1 is True only when the full file has been read without an exception.
            Try1 = True
        Catch ex As Exception
            ' On any exception nothing is parsed. A message appears only in the development phase.
            Try1 = False
            If spDevelopmentPhase Then MsgBox("Errors when downloading new Races")
        End Try
        '----------------------------------------------------
        If Try1 Then
            Dim NewRaceList As New List(Of String)
            ' The split is on CR and LF as separate characters with empty entries removed, so CRLF
            ' line ends leave no blank entries. Every entry therefore has at least one character,
            ' and Substring(0, 1) below cannot fail.
            Dim tmpStrSplited() As String = downloaded_file.Split(vbCrLf.ToCharArray(), StringSplitOptions.RemoveEmptyEntries)
            Dim StrPos As Integer
            Dim tmpName As String
            Dim tmpStr As String
            ' Counts only I, P and T lines. Lines starting with ';' or a space are skipped, and a
            ' file with no counted line is treated as invalid below.
            Dim nLines As Integer = 0 'This variable will keep track the line number
            For Each tmpStrLine As String In tmpStrSplited
                '-----------------------
                If tmpStrLine.Substring(0, 1) = ";" Or
                   tmpStrLine.Substring(0, 1) = " " Then
                    'Do Nothing
                ElseIf tmpStrLine.Substring(0, 1) = "I" Or tmpStrLine.Substring(0, 1) = "P" Or tmpStrLine.Substring(0, 1) = "T" Then
                    nLines = nLines + 1
                    tmpName = tmpStrLine.Substring(0, 1)
                    ' InStr is 1-based and Substring is 0-based, so Substring(StrPos) starts right
                    ' after the '='. For example, "I = Sack Race" gives StrPos 3, Substring(3)
                    ' gives " Sack Race", and trimming leaves "Sack Race".
                    StrPos = InStr(tmpStrLine, "=")
                    If StrPos > 0 Then
                        tmpStr = LTrim(RTrim(tmpStrLine.Substring(StrPos)))
                        If tmpStr <> "" Then
                            ' A line is kept only when its letter matches Comp.Type. Lines for the
                            ' other types are still checked for format but are not added.
                            If Comp.Type = "Ind" And tmpName = "I" Then NewRaceList.Add(tmpStr)
                            If Comp.Type = "Pair" And tmpName = "P" Then NewRaceList.Add(tmpStr)
                            If Comp.Type = "Team" And tmpName = "T" Then NewRaceList.Add(tmpStr)
                        Else
                            If tpAutoTest Then MsgBox("File with new races has an invalied format! Raceadm name is missing.")
                            ' One bad line sets Try1 to False while the loop goes on, so the whole
                            ' list is thrown away. The messages appear only in auto-test runs.
                            Try1 = False
                        End If
                    Else
                        If tpAutoTest Then MsgBox("File with new races has an invalied format! Equal sign is missing")
                        Try1 = False
                    End If
                Else 'Line format is not recognized
                    If tpAutoTest Then MsgBox("File with new races has an invalied format! Unreconnized line format.")
                    ' Any first character other than ';', space, I, P or T makes the whole file
                    ' invalid.
                    Try1 = False
                End If
                '-----------------------
            Next tmpStrLine
            '----------
            If nLines = 0 Then Try1 = False
            '----------------------------------------------------
            If Try1 Then
                ' Each new race name is compared with the name of every existing race ID, so the
                ' work grows with both list sizes. A duplicate name in the file is reported twice.
                Dim MissingRaces As New List(Of String)
                Dim FoundRace As Boolean = False
                For Each NewIMGARace As String In NewRaceList
                    FoundRace = False
                    For Each ExistRace As String In Race.AllRaceIDs()
                        ' This is a plain string equality, so the case and spacing must match
                        ' exactly.
                        If NewIMGARace = Race.Name(ExistRace) Then FoundRace = True : Exit For
                    Next ExistRace
                    If FoundRace = False Then MissingRaces.Add(NewIMGARace.ToString)
                Next NewIMGARace
                '----------------------------------------------------
                If MissingRaces.Count > 0 Then
                    Dim MsgBoxHeader As String = "New IMGA Official International Races are available"
                    Dim MsgBoxText1 As String = "SyveVel has 4 different race types you can use, International, Domestic, Custom and Pony Club." & vbCrLf & vbCrLf
                    Dim MsgBoxText2 As String = "The International Races are administered by IMGA (the International Mounted Games Association)." & vbCrLf & vbCrLf
                    Dim MsgBoxText3 As String = "The following newly approved races are currently missing in your International Races:" & vbCrLf & vbCrLf
                    Dim MsgBoxText4 As String
                    Dim MsgBoxText5 As String
                    For Each tmpRace As String In MissingRaces
                        ' Each name is followed by ", ", including the last one.
                        MsgBoxText3 = MsgBoxText3 & tmpRace & ", "
                    Next tmpRace
                    ' This test is always True here, because the enclosing block runs only when
                    ' MissingRaces is not empty.
                    If MissingRaces.Count > 0 Then MsgBoxText3 = MsgBoxText3 & vbCrLf & vbCrLf
                    MsgBoxText4 = "It is highly recommended to download and add these races to your version of SyveVel. As an alternative you can add them yourself manually." & vbCrLf & vbCr
                    MsgBoxText5 = "Please use the main menu 'File - Configure Races - International - <Individual/Pair/Team>' to update your International Races."
                    ' Only a warning is shown. Nothing is added to the races, and the user is sent
                    ' to the configuration menu to add them.
                    gpMsgBox(MsgBoxText1 & MsgBoxText2 & MsgBoxText3 & MsgBoxText4 & MsgBoxText5, MsgBoxHeader, gpMsgBoxButtons.OK, gpMsgBoxIcon.Warning, 1)
                End If
            End If
        End If
    End Sub
#End Region
#Region "<Introduce the different mouse and keyboard events depending on the type of control used>"
    ''' <summary>
    ''' The AccessibleName of each radio button holds 1 for Swap or 2 for Reverse, and CInt fails if
    ''' it is not numeric. Clicking the mode that is already stored in Comp.UseSwapRacesInEvenHeats
    ''' does nothing.
    ''' </summary>
    Private Sub rbtn_SwapReverse_MouseClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles rbtn_ReverseOrder.MouseClick, rbtn_Swap.MouseClick
        Dim tmpSelection As Integer = CInt(CType(sender, RadioButton).AccessibleName)
        If tmpSelection = Comp.UseSwapRacesInEvenHeats Then Exit Sub
        If tmpSelection = 1 Then
            rbtn_Swap_ExecuteCode2 = True
            rbtn_ReverseOrder_ExecuteCode2 = False
            ' ProcessUserInputSwap returns at once unless rbtn_Swap_ExecuteCode2 is True, so the
            ' flag must be set before the call.
            ProcessUserInputSwap()
            rbtn_Swap_ExecuteCode2 = False
        End If
        If tmpSelection = 2 Then
            rbtn_Swap_ExecuteCode2 = False
            rbtn_ReverseOrder_ExecuteCode2 = True
            ProcessUserInputReverse()
            rbtn_Swap_ExecuteCode2 = True
        End If
        ' Turns the arrow-key hint back on, so the next arrow key on these buttons shows it again.
        rbtnArrowPressedMsg = True
    End Sub

    ''' <summary>
    ''' Arrow keys only bring up the hint through RadioButtonArrowKeyMessage. Space or Enter on the
    ''' button for the mode that is not stored runs the same processing as a click.
    ''' </summary>
    Private Sub rbtn_SwapReverse_PreviewKeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.PreviewKeyDownEventArgs) Handles rbtn_ReverseOrder.PreviewKeyDown, rbtn_Swap.PreviewKeyDown
        'Purpose of PreviewKeyDown is to separate Arrow keys from other keys
        Dim tmpSelection As Integer = CInt(CType(sender, RadioButton).AccessibleName)
        If e.KeyCode = Keys.Up Or e.KeyCode = Keys.Down Or e.KeyCode = Keys.Left Or e.KeyCode = Keys.Right Then
            If rbtnArrowPressedMsg Then RadioButtonArrowKeyMessage(rbtnArrowPressedMsg)
        ElseIf (e.KeyCode = Keys.Space Or e.KeyCode = Keys.Enter) AndAlso tmpSelection <> Comp.UseSwapRacesInEvenHeats Then
            ' For Swap, the same flag sequence is used as in the click handler.
            If tmpSelection = 1 Then
                rbtn_Swap_ExecuteCode2 = True
                rbtn_ReverseOrder_ExecuteCode2 = False
                ProcessUserInputSwap()
                rbtn_Swap_ExecuteCode2 = False
            End If
            If tmpSelection = 2 Then
                rbtn_Swap_ExecuteCode2 = False
                rbtn_ReverseOrder_ExecuteCode2 = True
                ProcessUserInputReverse()
                rbtn_Swap_ExecuteCode2 = True
            End If
            rbtnArrowPressedMsg = True
        End If

    End Sub
#End Region
#Region "<Form - ProcessUserInput>"
    ''' <summary>
    ''' UserResponce starts as None and ends as OK or Cancel. OK applies swap mode (1) or reverse
    ''' mode (2), depending on which button is checked. Cancel flips the buttons back.
    ''' </summary>
    Private Sub ProcessUserInputSwap()
        If rbtn_Swap_ExecuteCode2 = False Then Exit Sub
        '----------------------
        Dim iSession As Integer
        '----------------------
        Dim UserResponce As DialogResult = DialogResult.None
        '----------------------
        Dim closeRace As Boolean = False
        Dim closeTpi As Boolean = False
        Dim closeDraw As Boolean = False
        Dim closeFinals As Boolean = False
        Dim closeOss As Boolean = False
        Dim closeSigns As Boolean = False
        Dim closeWorkers As Boolean = False
        Dim closeTimeArena As Boolean = False
        '----------------------
        Dim dropRace As Boolean = False
        Dim dropTpi As Boolean = False
        Dim dropDraw As Boolean = False
        Dim dropFinals As Boolean = False
        Dim dropOss As Boolean = False
        Dim dropSigns As Boolean = False
        Dim dropWorkers As Boolean = False
        Dim dropTimeArena As Boolean = False
        '----------------------
        Dim ResetTree2 As Boolean = False
        '----------------------
        Dim UnSavedForms(sp_TotNumFormsInSlot) As String
        '----------------------
        Dim tmpUserActivityMsg As String = "Swap Races in a Session"
        '----------------------

        If PreFormsClosed(1) Then
            ' A Cancel set here skips every dialog and change, and the branch below resets the
            ' buttons.
            PreFormsClosedMsg()
            UserResponce = DialogResult.Cancel
        End If

        If UserResponce <> DialogResult.Cancel Then
            'Need to modify any changes to Online Score Sheets (if any)
            If Comp.FormIsSaved(6) Then
                dropOss = True : UnSavedForms(6) = "Bringing forward updates to the Online Score Sheets is currently not supported."
            End If
            If ResetTree2 OrElse dropOss Then closeOss = True
            '-------------
            If Comp.FormIsSaved(14) Then
                closeTimeArena = True
            End If
        End If

        ' Only None leads into the confirmation choice, so a Cancel set earlier is kept.
        If UserResponce = DialogResult.None Then
            ' When chbox_UseSwapRacesInEvenHeats_ExecuteCode2 is True the change is made by code.
            ' No dialog is shown, OK is assumed and the OSS flags are cleared. The
            ' save at the end is skipped in this case too.
            If chbox_UseSwapRacesInEvenHeats_ExecuteCode2 = True Then
                ' A change made by code assumes OK and clears the OSS flags, so no forms are
                ' released and nothing is dropped.
                UserResponce = DialogResult.OK
                closeOss = False : dropOss = False : ResetTree2 = False
            ElseIf dropRace OrElse dropTpi OrElse dropDraw OrElse dropFinals OrElse dropOss Then
                'Call to open form-closure
                Dim NewfrmN1a As New frm_SaveConfirm1a(Me.Name, dropRace, dropTpi, dropDraw, dropFinals, dropOss, UnSavedForms)
                ' When something would be dropped, the drop dialog takes precedence over the plain
                ' confirmation.
                UserResponce = NewfrmN1a.ShowDialog() : NewfrmN1a.Dispose()
            ElseIf spDisSaveMsg1 Then
                ' The user turned off this confirmation earlier through the check box in
                ' frm_SaveConfirm2.
                UserResponce = DialogResult.OK
            Else
                'Call the form-closure (why not OKCancel)
                Dim ShowMeCheckBox(0) As Boolean
                ' ShowMeCheckBox is passed as a one-element array so the dialog can fill in
                ' element 0. If it is True afterwards, spDisSaveMsg1 skips this dialog on later
                ' changes.
                Dim NewfrmN3 As New frm_SaveConfirm2(Me.Name, "N/A", tmpUserActivityMsg, ShowMeCheckBox)
                UserResponce = NewfrmN3.ShowDialog() : NewfrmN3.Dispose()
                If ShowMeCheckBox(0) = True Then spDisSaveMsg1 = True
            End If
        End If

        If UserResponce = DialogResult.OK Then
            ' Forms are released only when one of the first five close flags is set. In this
            ' method only closeOss can be.
            If closeRace OrElse
               closeTpi OrElse
               closeDraw OrElse
               closeFinals OrElse
               closeOss Then
                '--------------
                'We arrive here when the "OK-name" is pressed by the used
                'aka: That there is at least one unSaved/Changed activity (which is associated to this form)
                '--------------
                ReleaseOpenForms1(Me.Name, 1, closeRace, closeTpi, closeDraw, closeFinals, closeOss, closeSigns, closeWorkers, closeTimeArena)
                ReleaseOpenForms2(Me.Name, 1, dropRace, dropTpi, dropDraw, dropFinals, dropOss, dropSigns, dropWorkers, dropTimeArena)
            End If
        End If

        If UserResponce = DialogResult.OK Then
            ' The button state decides the mode: 1 means swap and 2 means reverse.
            If rbtn_Swap.Checked = True Then
                Comp.UseSwapRacesInEvenHeats = 1
                'Need to display the Manual Swap chboxes
                For iSession = 1 To TotSessions
                    chbox_SwapRacesInEvenHeats(iSession).Visible = True
                Next
                If chbox_UseSwapRacesInEvenHeats_ExecuteCode2 Then
                    'Need to add any swapped races
                    For iSession = 1 To TotSessions
                        ' The per-session ExecuteCode2 flag is True only while Checked is assigned
                        ' and is cleared right afterwards.
                        chbox_SwapRacesInEvenHeats_ExecuteCode2(iSession) = True
                        ' While form slot 2 is loading, the stored per-session setting is
                        ' restored. A change made by code at any other time checks every session.
                        If sp_FormIsLoading(2) Then     'Some code to avoid changing values of a loaded Comp/Event
                            chbox_SwapRacesInEvenHeats(iSession).Checked = Comp.SwapRacesInThisSession(iSession)
                        Else
                            chbox_SwapRacesInEvenHeats(iSession).Checked = True
                        End If
                        chbox_SwapRacesInEvenHeats_ExecuteCode2(iSession) = False
                    Next
                End If
                For iSession = 1 To TotSessions
                    If tpAutoTest Then
                        ' Auto-test runs get fixed labels ("Swap1", "Swap2", and so on) instead of
                        ' the translated text.
                        chbox_SwapRacesInEvenHeats(iSession).Text = "Swap" & iSession
                    Else
                        chbox_SwapRacesInEvenHeats(iSession).Text = txtF02T162      'Text: Use Swap Races in this Heat
                    End If
                Next
            Else 'NewValue = 1, is most likely because VerifyData changed it
                Comp.UseSwapRacesInEvenHeats = 2
            End If
            ' Changes made by code are neither verified nor saved here. Only user changes write
            ' the competition file.
            If chbox_UseSwapRacesInEvenHeats_ExecuteCode2 = False Then
                If ResetTree2 Then BringForewardChangesToOSS()
                VerifyData()
                WriteCompFile(sp_CompFileName)
                F0.UpdateMainMenuItems9()
            End If
            rbtn_Swap_ExecuteCode2 = False
        ElseIf UserResponce = DialogResult.Cancel Then
            rbtn_Swap_ExecuteCode2 = False
            'Reset buttons
            rbtn_Swap.Checked = Not (rbtn_Swap.Checked)
            rbtn_ReverseOrder.Checked = Not (rbtn_Swap.Checked)
        Else
            ' Any other dialog result, such as Abort or No, changes nothing and is reported as an
            ' internal error.
            MsgBox("Internal Error! Invalid UserResponce in <" & tmpUserActivityMsg & ">" & vbCrLf & vbCrLf & "UserResponce = " & UserResponce)
        End If
        ' The snapshot is taken whatever the outcome was.
        DumpSnapShotFormInfo("Swap")
        DumpNewUserInputControlInfoRace("AFTER")
    End Sub

    ''' <summary>
    ''' This mirrors ProcessUserInputSwap for reverse mode, with some differences. There is no
    ''' frm_SaveConfirm2 step. When nothing is dropped and the change comes from the user,
    ''' UserResponce stays None and that counts as proceeding. The user activity is logged at the
    ''' end.
    ''' </summary>
    Private Sub ProcessUserInputReverse()
        If rbtn_ReverseOrder_ExecuteCode2 = False Then Exit Sub
        '----------------------
        Dim iSession As Integer
        '----------------------
        Dim UserResponce As DialogResult = DialogResult.None
        '----------------------
        Dim closeRace As Boolean = False
        Dim closeTpi As Boolean = False
        Dim closeDraw As Boolean = False
        Dim closeFinals As Boolean = False
        Dim closeOss As Boolean = False
        Dim closeSigns As Boolean = False
        Dim closeWorkers As Boolean = False
        Dim closeTimeArena As Boolean = False
        '----------------------
        Dim dropRace As Boolean = False
        Dim dropTpi As Boolean = False
        Dim dropDraw As Boolean = False
        Dim dropFinals As Boolean = False
        Dim dropOss As Boolean = False
        Dim dropSigns As Boolean = False
        Dim dropWorkers As Boolean = False
        Dim dropTimeArena As Boolean = False
        '----------------------
        Dim ResetTree2 As Boolean = False
        '----------------------
        Dim UnSavedForms(sp_TotNumFormsInSlot) As String
        '----------------------
        Dim tmpUserActivityMsg As String = "Reverse Races in a Session"
        '----------------------

        If PreFormsClosed(1) Then
            PreFormsClosedMsg()
            UserResponce = DialogResult.Cancel
        End If

        If UserResponce <> DialogResult.Cancel Then
            'Need to modify any changes to Online Score Sheets (if any)
            If Comp.FormIsSaved(6) Then
                dropOss = True : UnSavedForms(6) = "Bringing forward updates to the Online Score Sheets is currently not supported."
            End If
            If ResetTree2 OrElse dropOss Then closeOss = True
            '-------------
            If Comp.FormIsSaved(14) Then
                closeTimeArena = True
            End If
            '-------------------------------
            If chbox_UseSwapRacesInEvenHeats_ExecuteCode2 = True Then
                ' Changes made by code skip the dialogs and clear the OSS flags, just as in the
                ' swap path.
                UserResponce = DialogResult.OK
                closeOss = False : dropOss = False : ResetTree2 = False
            ElseIf dropRace OrElse dropTpi OrElse dropDraw OrElse dropFinals OrElse dropOss Then
                'There is at least one <UnSaved-Activity> that will be lost
                'Call to open form-closure
                Dim NewfrmN1a As New frm_SaveConfirm1a(Me.Name, dropRace, dropTpi, dropDraw, dropFinals, dropOss, UnSavedForms)
                ' Cancel in this dialog is handled by the reset below.
                UserResponce = NewfrmN1a.ShowDialog() : NewfrmN1a.Dispose()
            End If
        End If

        If UserResponce = DialogResult.Cancel Then
            rbtn_ReverseOrder_ExecuteCode2 = False
            'Reset buttons
            rbtn_ReverseOrder.Checked = Not (rbtn_ReverseOrder.Checked)
            ' Restores the pair of buttons after a Cancel, so exactly one of them stays checked.
            rbtn_Swap.Checked = Not (rbtn_ReverseOrder.Checked)
        End If

        ' Both None and OK count as proceeding here.
        If UserResponce <> DialogResult.Cancel Then
            If rbtn_ReverseOrder.Checked = True Then
                ' Value 2 selects reverse order.
                Comp.UseSwapRacesInEvenHeats = 2
                'Need to display the Manual Swap chboxes
                For iSession = 1 To TotSessions
                    chbox_SwapRacesInEvenHeats(iSession).Visible = True
                Next
                If chbox_UseSwapRacesInEvenHeats_ExecuteCode2 Then
                    'Need to add any swapped races
                    For iSession = 1 To TotSessions
                        ' While form slot 2 is loading, the stored per-session setting is kept.
                        ' Otherwise every session is checked.
                        If sp_FormIsLoading(2) Then     'Some code to avoid chaning values of a loaded Comp/Event
                            chbox_SwapRacesInEvenHeats(iSession).Checked = Comp.SwapRacesInThisSession(iSession)
                        Else
                            chbox_SwapRacesInEvenHeats(iSession).Checked = True
                        End If
                    Next iSession
                End If
                For iSession = 1 To TotSessions
                    If tpAutoTest Then
                        ' Auto-test runs get fixed labels such as "Reverse1".
                        chbox_SwapRacesInEvenHeats(iSession).Text = "Reverse" & iSession
                    Else
                        chbox_SwapRacesInEvenHeats(iSession).Text = txtF02T164      'Reverse Races in this Heat
                    End If
                Next
            Else 'NewValue = 1, is most likely because VerifyData changed it
                ' Value 1 is set when the Reverse button is not checked.
                Comp.UseSwapRacesInEvenHeats = 1
            End If
        End If

        If UserResponce <> DialogResult.Cancel Then
            ' Unlike ProcessUserInputSwap, the forms are released whenever the response is not
            ' Cancel, without checking the close flags first.
            ReleaseOpenForms1(Me.Name, 1, closeRace, closeTpi, closeDraw, closeFinals, closeOss, closeSigns, closeWorkers, closeTimeArena)
            ' The forms are released whenever the response is not Cancel, even when every flag is
            ' False.
            ReleaseOpenForms2(Me.Name, 1, dropRace, dropTpi, dropDraw, dropFinals, dropOss, dropSigns, dropWorkers, dropTimeArena)
        End If

        If UserResponce <> DialogResult.Cancel Then
            If chbox_UseSwapRacesInEvenHeats_ExecuteCode2 = False Then
                ' Only user changes are verified and saved.
                VerifyData()
                WriteCompFile(sp_CompFileName)
                F0.UpdateMainMenuItems9()
            End If
            rbtn_ReverseOrder_ExecuteCode2 = False
        End If

        '----------------------
        UA.AddNewUserActivity(tmpUserActivityMsg, UserResponce)
        '----------------------
        DumpSnapShotFormInfo("Reverse")
        ' The snapshot and dump run after both outcomes.
        DumpNewUserInputControlInfoRace("AFTER")
        '----------------------
    End Sub

    ''' <summary>
    ''' Arms the SelectedIndexChanged handler. A selection change made by code without a mouse press
    ''' first is ignored.
    ''' </summary>
    Private Sub cbox_ChooseRaceList_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles cbox_ChooseRaceList.MouseDown
        cbox_ChooseRaceList_ExecuteCode2 = True
    End Sub

    ''' <summary>
    ''' Loads a previously saved race list into the current competition after confirmation. The flag
    ''' is cleared at once, so a second firing during the same interaction does nothing.
    ''' </summary>
    Private Sub cbox_ChooseRaceList_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbox_ChooseRaceList.SelectedIndexChanged
        'If attempting to do this: cbox_ChooseRace.SelectedIndex = cbox_ChooseRace.FindString("tmpName") then we need to call to this code 2 times.
        'The reason is to more easily be able to segregate "mouse" events of a control from "keyboard" events.
        'However for changes of items in the combo-box "cbox_ChooseRace.Items.Add" this event will not be executed at all.
        '---------------------------------------------------
        If cbox_ChooseRaceList_ExecuteCode2 = False Then Exit Sub
        cbox_ChooseRaceList_ExecuteCode2 = False
        '---------------------------------------------------
        Dim iSession As Integer
        ' iHeat is used both for heat numbers and for tie-break indexes below.
        Dim iHeat As Integer 'Heat or Event
        '----------------------
        Dim UserResponce As DialogResult = DialogResult.None
        '----------------------
        Dim closeRace As Boolean = False
        Dim closeTpi As Boolean = False
        Dim closeDraw As Boolean = False
        Dim closeFinals As Boolean = False
        Dim closeOss As Boolean = False
        Dim closeSigns As Boolean = False
        Dim closeWorkers As Boolean = False
        Dim closeTimeArena As Boolean = False
        '----------------------
        Dim dropRace As Boolean = False
        Dim dropTpi As Boolean = False
        Dim dropDraw As Boolean = False
        Dim dropFinals As Boolean = False
        Dim dropOss As Boolean = False
        Dim dropSigns As Boolean = False
        Dim dropWorkers As Boolean = False
        Dim dropTimeArena As Boolean = False
        '----------------------
        Dim ResetTree2 As Boolean = False
        '----------------------
        Dim UnSavedForms(sp_TotNumFormsInSlot) As String
        '----------------------
        Dim tmpUserActivityMsg As String = "Choose a Previously Saved Race List"
        '----------------------

        If PreFormsClosed(1) Then
            PreFormsClosedMsg()
            UserResponce = DialogResult.Cancel
        End If

        If UserResponce <> DialogResult.Cancel Then
            If Comp.FormIsSaved(6) Then
                dropOss = True : UnSavedForms(6) = "Bringing forward updates to the Online Score Sheets is currently not supported."
            End If
            If ResetTree2 OrElse dropOss Then closeOss = True
            '-------------
            If Comp.FormIsSaved(14) Then closeTimeArena = True
        End If

        ' UserResponce can only be None or Cancel here, so this amounts to a check for not Cancel.
        If UserResponce = DialogResult.OK Or UserResponce = DialogResult.None Then
            If dropRace OrElse dropTpi OrElse dropDraw OrElse dropFinals OrElse dropOss Then
                'There is at least one <UnSaved-Activity> that will be lost
                'Call to open form-closure
                Dim NewfrmN1a As New frm_SaveConfirm1a(Me.Name, dropRace, dropTpi, dropDraw, dropFinals, dropOss, UnSavedForms)
                ' The drop dialog comes first, then the opt-out flag, then the plain confirmation.
                UserResponce = NewfrmN1a.ShowDialog() : NewfrmN1a.Dispose()
            ElseIf spDisSaveMsg1 Then
                UserResponce = DialogResult.OK
            Else
                'Call the form-closure (why not OKCancel)
                Dim ShowMeCheckBox(0) As Boolean
                Dim NewfrmN3 As New frm_SaveConfirm2(Me.Name, "N/A", tmpUserActivityMsg, ShowMeCheckBox)
                UserResponce = NewfrmN3.ShowDialog() : NewfrmN3.Dispose()
                ' Ticking the check box turns off the plain confirmation for later actions that
                ' check spDisSaveMsg1.
                If ShowMeCheckBox(0) = True Then spDisSaveMsg1 = True
            End If
        End If

        If UserResponce = DialogResult.OK Then
            If closeRace OrElse
               closeTpi OrElse
               closeDraw OrElse
               closeFinals OrElse
               closeOss Then
                ' As in the swap path, the forms are released only when a close flag is set, and
                ' in practice that flag is closeOss.
                ReleaseOpenForms1(Me.Name, 1, closeRace, closeTpi, closeDraw, closeFinals, closeOss, closeSigns, closeWorkers, closeTimeArena)
                ReleaseOpenForms2(Me.Name, 1, dropRace, dropTpi, dropDraw, dropFinals, dropOss, dropSigns, dropWorkers, dropTimeArena)
            End If
        End If

        ' SelectedIndex is used directly as the index into RaceListStoreAllFilenames, so the items
        ' and the array must line up.
        If UserResponce = DialogResult.OK Then
            'NOTE: Ange the RaceListName!
            RaceListStoreCurFilename = RaceListStoreAllFilenames(cbox_ChooseRaceList.SelectedIndex)
            '-----------------       
            'Load the Race list stored from file
            ReadRacesFromFile(RaceListStoreCurFilename)
            '-----------------       
            'The <Number of Tie-Break Races> is shown as the stored list holds it (0 or 1)
            If Comp.NumTBRaces = 1 Then rbtn_NumTBRaces1.Checked = True Else rbtn_NumTBRaces0.Checked = True
            'Write new values in current Comp
            For iSession = Comp.FirstSession() To Comp.LastFinal()
                For iHeat = 1 To Comp.NumRaces(iSession)
                    ' Race names are copied from the combo box texts for every session from
                    ' Comp.FirstSession through Comp.LastFinal, so the model takes on whatever the
                    ' boxes show after the file is read.
                    Comp.RaceName(iSession, iHeat) = cbox_Race(iSession, iHeat).Text
                Next iHeat
            Next iSession
            'Write the content of all the "Tie-Break Race ComboBoxes" 
            For iHeat = 1 To Comp.NumTBRaces
                ' Only the first Comp.NumTBRaces tie-break slots are written. When the value is 0
                ' this loop does nothing.
                Comp.TB_Race(iHeat) = cbox_TieBreakRace(iHeat).Text
            Next iHeat
            '-----------------   
            If ResetTree2 Then BringForewardChangesToOSS()
            VerifyData()
            WriteCompFile(sp_CompFileName)
            F0.UpdateMainMenuItems9()
        ElseIf UserResponce = DialogResult.Cancel Then
            ' Adding a blank item, selecting it through Text and removing it again leaves the
            ' combo box showing no selection.
            cbox_ChooseRaceList.Items.Add("") : cbox_ChooseRaceList.Text = "" : cbox_ChooseRaceList.Items.Remove("")
        Else
            ' Any result other than OK or Cancel leaves the competition unchanged.
            MsgBox("Internal Error! Invalid UserResponce in <" & tmpUserActivityMsg & ">" & vbCrLf & vbCrLf & "UserResponce = " & UserResponce)
        End If
        DumpSnapShotFormInfo("ChooseRaceList")
        ' This runs for every outcome. The menu is refreshed again and focus moves off the combo
        ' box.
        DumpNewUserInputControlInfoRace("AFTER")
        '----------------------
        F0.UpdateMainMenuItems9()
        'Send the focus to the Form Header (Important to prevent "cbox_Race1_SelectedIndexChanged" to be fired more than one)
        lbl_Heading.Focus()
        '----------------------
    End Sub

#End Region

#Region "<Handler Race1>"
    ''' <summary>
    ''' The name of each race combo box holds "session.heat". For example, "2.5" gives session 2,
    ''' heat 5. The MouseDown arms only that one box.
    ''' </summary>
    Public Sub Handler_cbox_Race_MouseDown(ByVal Sender As Object, ByVal e As System.EventArgs)
        Dim arrSessionHeat() As String = CType(Sender, ComboBox).Name.Split(CChar("."))
        Dim iSession As Integer = CInt(arrSessionHeat(0))
        Dim iHeat As Integer = CInt(arrSessionHeat(1))
        cbox_Race_ExecuteCode2(iSession, iHeat) = True
    End Sub

    ''' <summary>
    ''' Acts only on a change to a box that a MouseDown has armed. ResetAllExecuteCode2 is called
    ''' first. ProcessUserInputRaces then receives the old name from Comp.RaceName and the new one
    ''' from the box text.
    ''' </summary>
    Public Sub Handler_cbox_Race_RaceHasChanged2(ByVal Sender As Object, ByVal e As System.EventArgs)
        Dim arrSessionHeat() As String = CType(Sender, ComboBox).Name.Split(CChar("."))
        Dim iSession As Integer = CInt(arrSessionHeat(0))
        Dim iHeat As Integer = CInt(arrSessionHeat(1))
        If cbox_Race_ExecuteCode2(iSession, iHeat) = True Then
            ResetAllExecuteCode2()
            ' The stored name is read before ProcessUserInputRaces runs, so the old and new values
            ' can be compared inside it.
            ProcessUserInputRaces(iSession, iHeat, Comp.RaceName(iSession, iHeat), cbox_Race(iSession, iHeat).Text)
            'Send the focus to the Form Header (Important to prevent "cbox_Race...SelectedIndexChanged" to be fired more than one)
            lbl_Heading.Focus()
        End If
    End Sub
#End Region


End Class
