' Handles two buttons on the participant-entry form. One button reopens the input-panel layout
' dialog and writes the user's choices back into the competition settings on Comp. The other
' bulk-imports registration form files from a folder the user picks. Both click handlers run the
' same staged sequence, all gated by one UserOption value: a PreFormsClosed check, flagging of
' later saved forms to close or drop, an optional confirmation dialog, the work itself, release of
' flagged forms, then verification, menu update, writing the competition file and snapshot dumps.
' A Cancel at any stage skips every later stage except activity logging and focus restoration.
Imports PdfSharp
Imports System.Math
Imports System.Runtime.InteropServices
Imports System.Windows.Forms.Form
Imports System.Drawing.Drawing2D
Imports System.Drawing.Printing
Imports System.IO


Partial Public Class frm_TPI
    Inherits System.Windows.Forms.Form

#Region "UserInputAndBulkReadActions"

    ''' <summary>
    ''' Copies the panel flags from Comp into Boolean arrays and passes them to frm_03TPIExt, then
    ''' reads the arrays back after the dialog closes. The copy-out and write-back index maps must
    ''' stay in step, or a flag will land on the wrong setting.
    ''' </summary>
    Private Sub btn_ReconfigureInputPanels_Click( _
     ByVal sender As System.Object, _
     ByVal e As System.EventArgs) _
     Handles btn_ReconfigureInputPanels.Click

        ' Row number passed to PreFormsClosed and to both ReleaseOpenForms calls.
        Const FORM_ROW As Integer = 1

        ' All close and drop flags start False. In this handler only closeTimeArena is ever set;
        ' the others are passed through as they are.
        Dim closeRace As Boolean
        Dim closeTpi As Boolean
        Dim closeDraw As Boolean
        Dim closeFinals As Boolean
        Dim closeOss As Boolean
        Dim closeSigns As Boolean
        Dim closeWorkers As Boolean

        Dim dropRace As Boolean
        Dim dropTpi As Boolean
        Dim dropSigns As Boolean
        Dim dropFinals As Boolean
        Dim dropDraw As Boolean
        Dim dropOss As Boolean
        Dim dropWorkers As Boolean
        Dim closeTimeArena As Boolean
        Dim dropTimeArena As Boolean
        ' Holds sp_TotNumFormsInSlot + 1 entries, indexed by form number, so entry 4 holds the
        ' message for form 4.
        Dim SaveMsgsApproved(sp_TotNumFormsInSlot) As String

        Dim ActivityDescription As String = "Reconfigure Input Panel Layout"
        Dim UserOption As DialogResult = DialogResult.None


        ' Setting Cancel here makes every following If block skip its stage.
        If PreFormsClosed(FORM_ROW) Then
            PreFormsClosedMsg()
            UserOption = DialogResult.Cancel
        End If


        If UserOption <> DialogResult.Cancel Then
            ' A saved form 14 only sets a close flag, which reaches ReleaseOpenForms1; it never
            ' triggers the save confirmation.
            If Comp.FormIsSaved(14) Then
                closeTimeArena = True
            End If
        End If
        'Save confirmation....saving....excluded items....etc.
        If UserOption <> DialogResult.Cancel Then
            ' closeTimeArena is not part of this test; it only reaches ReleaseOpenForms1.
            If dropRace Or dropTpi Or dropDraw Or dropFinals Or dropOss Then

                ' The dialog's result replaces UserOption, so a Cancel from it stops the
                ' reconfiguration and the save.
                Dim FormSaveConfirm As New frm_SaveConfirm1a( _
                 Me.Name, _
                 dropRace, _
                 dropTpi, _
                 dropDraw, _
                 dropFinals, _
                 dropOss, _
                 SaveMsgsApproved)

                UserOption = FormSaveConfirm.ShowDialog()
                FormSaveConfirm.Dispose()
            End If


        End If
        'Call the main Instruction module and provide form data
        If UserOption <> DialogResult.Cancel Then

            ' A one-element array lets the dialog hand a changed layout back through MyArray(0).
            Dim MyArray(0) As LayoutForm3

            MyArray(0) = Comp.Layout3

            Dim MyArray_UnitAll() As Boolean

            ' The unit array's length and meaning depend on the competition type. For "Ind" it has
            ' 10 entries that mix unit and rider flags, so index 6 is unit phone. For "Pair" or
            ' "Team" it has 6 entries, and unit phone is index 4. For any other type the array
            ' stays Nothing.
            If Comp.Type = "Ind" Then
                ReDim MyArray_UnitAll(9)
                ' Indices 0 and 1 are fixed True entries; only index 2 onward carries a setting
                ' from Comp.
                MyArray_UnitAll(0) = True
                MyArray_UnitAll(1) = True
                MyArray_UnitAll(2) = Comp.UseUnitPanelColor
                MyArray_UnitAll(3) = Comp.UseUnitPanelClub
                MyArray_UnitAll(4) = Comp.UseRiderPanelLicence
                MyArray_UnitAll(5) = Comp.UseRiderPanelAge
                MyArray_UnitAll(6) = Comp.UseUnitPanelPhone
                MyArray_UnitAll(7) = Comp.UseUnitPanelEmail
                MyArray_UnitAll(8) = Comp.UseRiderPanelHeight
                MyArray_UnitAll(9) = Comp.UseRiderPanelWeight
            End If

            If Comp.Type = "Pair" Or Comp.Type = "Team" Then
                ReDim MyArray_UnitAll(5)
                MyArray_UnitAll(0) = True
                MyArray_UnitAll(1) = True
                MyArray_UnitAll(2) = Comp.UseUnitPanelColor
                MyArray_UnitAll(3) = Comp.UseUnitPanelClub
                MyArray_UnitAll(4) = Comp.UseUnitPanelPhone
                MyArray_UnitAll(5) = Comp.UseUnitPanelEmail

            End If

            ' The rider array is built for every type, but its values are written back only for
            ' Pair and Team.
            Dim MyArray_UseRiderPanelClub(8) As Boolean
            MyArray_UseRiderPanelClub(0) = True
            MyArray_UseRiderPanelClub(1) = True
            MyArray_UseRiderPanelClub(2) = Comp.UseRiderPanelClub
            MyArray_UseRiderPanelClub(3) = Comp.UseRiderPanelLicence
            MyArray_UseRiderPanelClub(4) = Comp.UseRiderPanelAge
            MyArray_UseRiderPanelClub(5) = Comp.UseRiderPanelPhone
            MyArray_UseRiderPanelClub(6) = Comp.UseRiderPanelEmail
            MyArray_UseRiderPanelClub(7) = Comp.UseRiderPanelHeight
            MyArray_UseRiderPanelClub(8) = Comp.UseRiderPanelWeight

            Dim MyArray_UseF3PonyPanel(6) As Boolean
            MyArray_UseF3PonyPanel(0) = True
            MyArray_UseF3PonyPanel(1) = True
            MyArray_UseF3PonyPanel(2) = Comp.UseF3PonyPanelLicence
            MyArray_UseF3PonyPanel(3) = Comp.UseF3PonyPanelAge
            MyArray_UseF3PonyPanel(4) = Comp.UseF3PonyPanelHeight
            MyArray_UseF3PonyPanel(5) = Comp.UseF3PonyPanelGender
            MyArray_UseF3PonyPanel(6) = Comp.UseF3PonyPanelOwner

            ' In this and the following arrays, index 0 is the panel's own on/off switch rather
            ' than a fixed True. Index 1 is fixed True, and index 2 onward holds the field flags.
            Dim MyArray_UseTrainerPanel(6) As Boolean
            MyArray_UseTrainerPanel(0) = Comp.UseF3TrainerPanel
            MyArray_UseTrainerPanel(1) = True
            MyArray_UseTrainerPanel(2) = Comp.UseTrainerPanelClub
            MyArray_UseTrainerPanel(3) = Comp.UseTrainerPanelLicence
            MyArray_UseTrainerPanel(4) = Comp.UseTrainerPanelAge
            MyArray_UseTrainerPanel(5) = Comp.UseTrainerPanelPhone
            MyArray_UseTrainerPanel(6) = Comp.UseTrainerPanelEmail

            Dim MyArray_UseF3ParentPanel(3) As Boolean
            MyArray_UseF3ParentPanel(0) = Comp.UseF3ParentPanel
            MyArray_UseF3ParentPanel(1) = True
            MyArray_UseF3ParentPanel(2) = Comp.UseF3ParentPanelPhone
            MyArray_UseF3ParentPanel(3) = Comp.UseF3ParentPanelEmail

            Dim MyArray_UseGroomPanel(3) As Boolean
            MyArray_UseGroomPanel(0) = Comp.UseGroom
            MyArray_UseGroomPanel(1) = True
            MyArray_UseGroomPanel(2) = Comp.UseGroomPanelPhone
            MyArray_UseGroomPanel(3) = Comp.UseGroomPanelEmail

            Dim MyArray_UseArenaPartyPanel(2) As Boolean
            MyArray_UseArenaPartyPanel(0) = Comp.UseArenaParty
            MyArray_UseArenaPartyPanel(1) = True
            MyArray_UseArenaPartyPanel(2) = Comp.UseArenaPartyPanelClub

            Dim MyArray_UseAssRefPanel(4) As Boolean
            MyArray_UseAssRefPanel(0) = Comp.UseAssRef
            MyArray_UseAssRefPanel(1) = True
            MyArray_UseAssRefPanel(2) = Comp.UseAssRefPanelClub
            MyArray_UseAssRefPanel(3) = Comp.UseAssRefPanelGrade
            MyArray_UseAssRefPanel(4) = Comp.UseAssRefPanelAge

            ' A single entry: only the on/off switch for the additional-info panel.
            Dim MyArray_UseAddInfoPanel(0) As Boolean
            MyArray_UseAddInfoPanel(0) = Comp.UseAddInfo

            Dim FormReconfigureInputPanels As New frm_03TPIExt(MyArray, MyArray_UnitAll, MyArray_UseRiderPanelClub, MyArray_UseF3PonyPanel,
             MyArray_UseTrainerPanel, MyArray_UseF3ParentPanel, MyArray_UseGroomPanel, MyArray_UseArenaPartyPanel,
             MyArray_UseAssRefPanel, MyArray_UseAddInfoPanel)


            ' The returned result decides what is kept. Yes resets the layout, OK copies the
            ' arrays back, and any result other than Cancel still redisplays the panels and saves.
            UserOption = FormReconfigureInputPanels.ShowDialog()

            If UserOption = DialogResult.Yes Then
                ' Only the chosen layout is passed; none of the flag arrays are read back on this
                ' path.
                Comp.ResetF3Layout(MyArray(0))
            End If


            If UserOption = DialogResult.OK Then


                ' Layout3 and every panel on/off switch (index 0 of each array) are copied back
                ' only when the dialog returned LayoutForm3.None. With any other layout, Comp
                ' keeps its previous layout and switches.
                If MyArray(0) = LayoutForm3.None Then 'No need to set the others if does not apply.
                    Comp.Layout3 = LayoutForm3.None
                    Comp.UseF3TrainerPanel = MyArray_UseTrainerPanel(0)
                    Comp.UseF3ParentPanel = MyArray_UseF3ParentPanel(0)
                    Comp.UseGroom = MyArray_UseGroomPanel(0)
                    Comp.UseArenaParty = MyArray_UseArenaPartyPanel(0)
                    Comp.UseAssRef = MyArray_UseAssRefPanel(0)
                    Comp.UseAddInfo = MyArray_UseAddInfoPanel(0)
                End If

                ' For "Ind", the rider licence, age, height and weight come from the unit array at
                ' indices 4, 5, 8 and 9. Rider club, phone and email are not written back for this
                ' type.
                If Comp.Type = "Ind" Then

                    Comp.UseUnitPanelColor = MyArray_UnitAll(2)
                    Comp.UseUnitPanelClub = MyArray_UnitAll(3)
                    Comp.UseRiderPanelLicence = MyArray_UnitAll(4)
                    Comp.UseRiderPanelAge = MyArray_UnitAll(5)
                    Comp.UseUnitPanelPhone = MyArray_UnitAll(6)
                    Comp.UseUnitPanelEmail = MyArray_UnitAll(7)
                    Comp.UseRiderPanelHeight = MyArray_UnitAll(8)
                    Comp.UseRiderPanelWeight = MyArray_UnitAll(9)

                ElseIf Comp.Type = "Pair" Or Comp.Type = "Team" Then

                    ' The indices here follow the 6-entry Pair/Team map built earlier: phone is 4
                    ' and email is 5.
                    Comp.UseUnitPanelColor = MyArray_UnitAll(2)
                    Comp.UseUnitPanelClub = MyArray_UnitAll(3)
                    'Note UseUnitPanelLicence is not controlled by the Comp File. Rather it is contorlled by the length of the Team Name
                    Comp.UseUnitPanelPhone = MyArray_UnitAll(4)
                    Comp.UseUnitPanelEmail = MyArray_UnitAll(5)

                    Comp.UseRiderPanelClub = MyArray_UseRiderPanelClub(2)
                    Comp.UseRiderPanelLicence = MyArray_UseRiderPanelClub(3)
                    Comp.UseRiderPanelAge = MyArray_UseRiderPanelClub(4)
                    Comp.UseRiderPanelPhone = MyArray_UseRiderPanelClub(5)
                    Comp.UseRiderPanelEmail = MyArray_UseRiderPanelClub(6)
                    Comp.UseRiderPanelHeight = MyArray_UseRiderPanelClub(7)
                    Comp.UseRiderPanelWeight = MyArray_UseRiderPanelClub(8)

                End If

                ' The pony, trainer, parent, groom, arena-party and assistant-referee field flags
                ' are written back for every competition type. Index 0 and index 1 of these arrays
                ' are not read here.
                Comp.UseF3PonyPanelLicence = MyArray_UseF3PonyPanel(2)
                Comp.UseF3PonyPanelAge = MyArray_UseF3PonyPanel(3)
                Comp.UseF3PonyPanelHeight = MyArray_UseF3PonyPanel(4)
                Comp.UseF3PonyPanelGender = MyArray_UseF3PonyPanel(5)
                Comp.UseF3PonyPanelOwner = MyArray_UseF3PonyPanel(6)

                Comp.UseTrainerPanelClub = MyArray_UseTrainerPanel(2)
                Comp.UseTrainerPanelLicence = MyArray_UseTrainerPanel(3)
                Comp.UseTrainerPanelAge = MyArray_UseTrainerPanel(4)
                Comp.UseTrainerPanelPhone = MyArray_UseTrainerPanel(5)
                Comp.UseTrainerPanelEmail = MyArray_UseTrainerPanel(6)

                Comp.UseF3ParentPanelPhone = MyArray_UseF3ParentPanel(2)
                Comp.UseF3ParentPanelEmail = MyArray_UseF3ParentPanel(3)

                Comp.UseGroomPanelPhone = MyArray_UseGroomPanel(2)
                Comp.UseGroomPanelEmail = MyArray_UseGroomPanel(3)

                Comp.UseArenaPartyPanelClub = MyArray_UseArenaPartyPanel(2)

                Comp.UseAssRefPanelClub = MyArray_UseAssRefPanel(2)
                Comp.UseAssRefPanelGrade = MyArray_UseAssRefPanel(3)
                Comp.UseAssRefPanelAge = MyArray_UseAssRefPanel(4)


            End If
            ' Disposed only after all array values have been read back.
            FormReconfigureInputPanels.Dispose()
            chbox_UseNationality.Checked = Comp.UseNationalFlags
            ' Rebuilds the panels from the updated Comp flags, then refills them for the unit
            ' shown at lcCurrentlyDisplayedTPI.
            ReDisplayPanels()
            PopulateIndPairTeam(Comp.UnitIdFromIndex(lcCurrentlyDisplayedTPI, 1))
        End If

        If UserOption <> DialogResult.Cancel Then
            ' Close flags are released before drop flags. Both calls receive the same form row and
            ' the form's name.
            ReleaseOpenForms1(Me.Name, _
             FORM_ROW, _
             closeRace, _
             closeTpi, _
             closeDraw, _
             closeFinals, _
             closeOss, _
             closeSigns, _
             closeWorkers, _
             closeTimeArena)

            ReleaseOpenForms2(Me.Name, _
             FORM_ROW, _
             dropRace, _
             dropTpi, _
             dropDraw, _
             dropFinals, _
             dropOss, _
             dropSigns, _
             dropWorkers, _
             dropTimeArena)
        End If


        'Post Processing
        If UserOption <> DialogResult.Cancel Then
            ' VerifyData runs before WriteCompFile, so the file written to sp_CompFileName
            ' reflects any corrections it makes.
            VerifyData()
            F0.UpdateMainMenuItems9()
            WriteCompFile(sp_CompFileName)
            DumpSnapShotFormInfo("ReconfLayout")
            DumpControlCoordinates()

        End If

        'User Logging of Actions
        UA.AddNewUserActivity(ActivityDescription, UserOption)

        ' Runs even after a Cancel, together with the activity log entry above.
        VerifyUnitNamesIntegrity()
        ' Focus returns to the button of the unit that was displayed when at least one unit
        ' exists; otherwise it goes to the heading label.
        If Comp.TotNumTPIs() > 0 Then
            btn_TpiNum(lcCurrentlyDisplayedTPI).Focus()
        Else
            lbl_Heading.Focus()
        End If

    End Sub

    ''' <summary>
    ''' Imports registration forms from a folder chosen by the user, dispatching to a reader that
    ''' matches Comp.Type. It reports how many units were added and lists any skipped files by
    ''' category. It then runs the same release, verify and save stages as the layout handler.
    ''' </summary>
    Private Sub btn_ReadRegForms_Click( _
     ByVal sender As System.Object, _
     ByVal e As System.EventArgs) _
     Handles btn_ReadRegForms.Click

        Dim ActivityDescription As String = "Read RegForms"
        Dim UserOption As DialogResult = DialogResult.None
        Const FORM_ROW As Integer = 1

        Dim closeRace As Boolean
        Dim closeTpi As Boolean
        Dim closeDraw As Boolean
        Dim closeFinals As Boolean
        Dim closeOss As Boolean
        Dim closeSigns As Boolean
        Dim closeWorkers As Boolean

        Dim dropRace As Boolean
        Dim dropTpi As Boolean
        Dim dropSigns As Boolean
        Dim dropFinals As Boolean
        Dim dropDraw As Boolean
        Dim dropOss As Boolean
        Dim dropWorkers As Boolean
        Dim closeTimeArena As Boolean
        Dim dropTimeArena As Boolean
        Dim SaveMsgsApproved(sp_TotNumFormsInSlot) As String


        ' Uses the literal 1, the same value as FORM_ROW.
        If PreFormsClosed(1) Then
            PreFormsClosedMsg()
            UserOption = DialogResult.Cancel
        End If


        ' Each later form that is already saved sets three things at once. It sets a drop flag
        ' and a close flag, and stores a message under the same form number in SaveMsgsApproved
        ' for the confirmation dialog.
        If UserOption <> DialogResult.Cancel Then
            If Comp.FormIsSaved(4) Then
                dropDraw = True
                closeDraw = True
                SaveMsgsApproved(4) = "Bringing forward bulk reading of participants to the Draw is currently not supported."

            End If
            If Comp.FormIsSaved(5) Then
                dropFinals = True
                closeFinals = True
                SaveMsgsApproved(5) = "Bringing forward updates to the (Semi-)Final Configuration is currently not supported."

            End If
            If Comp.FormIsSaved(6) Then
                dropOss = True
                closeOss = True
                SaveMsgsApproved(6) = "Bringing forward updates to the Online Score Sheets is currently not supported."

            End If
            ' Form 14 only gets a close flag, with no drop and no message, so on its own it does
            ' not open the confirmation dialog.
            If Comp.FormIsSaved(14) Then
                closeTimeArena = True
            End If
        End If

        'Save confirmation....saving....excluded items....etc.
        If UserOption <> DialogResult.Cancel Then
            ' Only the draw, finals and score-sheet drop flags can be set in this handler. The
            ' confirmation therefore appears only when form 4, 5 or 6 is saved.
            If dropRace Or dropTpi Or dropDraw Or dropFinals Or dropOss Then

                Dim FormSaveConfirm As New frm_SaveConfirm1a( _
                 Me.Name, _
                 dropRace, _
                 dropTpi, _
                 dropDraw, _
                 dropFinals, _
                 dropOss, _
                 SaveMsgsApproved)

                UserOption = FormSaveConfirm.ShowDialog()
                FormSaveConfirm.Dispose()
            End If

        End If

        If UserOption <> DialogResult.Cancel Then

            ' Indices 1 to 7 each collect one category of files that were not imported; index 0 is
            ' never checked.
            Dim StatusMsg(7) As String

            ' The count before reading is kept so that the imported number can be reported. For
            ' example, 12 units before and 17 after gives "5 Registration Forms ... were found and
            ' imported."
            NumTpisBeforeBulkRead = Comp.TotNumTPIs()

            FolderBrowserDialog1.RootFolder = Environment.SpecialFolder.Desktop
            FolderBrowserDialog1.SelectedPath = ""

            ' The folder dialog's result overwrites UserOption. Cancelling the folder choice
            ' therefore also skips the form release, the verification and the save below.
            UserOption = FolderBrowserDialog1.ShowDialog()

            If UserOption = Windows.Forms.DialogResult.OK Then
                Dim FolderPath As String
                FolderPath = FolderBrowserDialog1.SelectedPath

                Dim SpecificFiles() As String
                ' If GetFiles fails, Exit Sub leaves before the release, save and activity-logging
                ' steps.
                Try
                    SpecificFiles = IO.Directory.GetFiles(FolderPath)
                Catch ex As Exception
                    MsgBox("The path you specified is not valied.")
                    Exit Sub
                End Try
                ' GetFiles lists files only, so a folder that holds just subfolders also ends
                ' here.
                If SpecificFiles.Length = 0 Then
                    MsgBox("There are no files in the folder you specified.")
                    Exit Sub
                End If

                ' A Comp.Type other than the three listed reads nothing, and the summary then
                ' reports 0.
                Select Case Comp.Type
                    Case "Ind"

                        Read_Ind_RegForms(FolderPath, StatusMsg)

                    Case "Pair"

                        Read_Pair_RegForms(FolderPath, StatusMsg)

                    Case "Team"

                        Read_Team_RegForms(FolderPath, StatusMsg)

                End Select

                Dim Msg001 As String = "Registration Forms for " & Comp.DisplayTypePlural(False) _
                 & " were Imported"
                ' Reports the net change in unit count across the read, not the number of files
                ' processed.
                Dim Msg002 As String = CStr(Comp.TotNumTPIs() - NumTpisBeforeBulkRead) _
                 & " Registration Forms for " & Comp.DisplayTypePlural(False) & " were found and imported." & vbCr & vbCr
                Dim Msg003 As String = "It is recommended that you verify the information that has been imported and make any necessary corrections." & vbCr & vbCr
                Dim Msg004 As String = "You may scroll through the " & Comp.DisplayTypePlural(False) _
                 & " using the numbered buttons at the top of the Data Panel." & vbCr
                Dim Msg005 As String = "You may also use the Left & Right Arrows on your keyboard." & vbCr & vbCr
                Dim Msg006 As String = "The imported " & Comp.DisplayTypePlural(False) & " have been automatically saved."

                ' This summary is shown even when nothing was imported.
                gpMsgBox(Msg002 & Msg003 & Msg004 & Msg005 & Msg006, Msg001, gpMsgBoxButtons.OK, gpMsgBoxIcon.Information, 1)

                ' If any category holds entries, frm_TPI_RW is shown first. Then one message box
                ' appears per non-empty category, in the order 1 to 7.
                If StatusMsg(1) <> "" Or StatusMsg(2) <> "" Or StatusMsg(3) <> "" Or _
                 StatusMsg(4) <> "" Or StatusMsg(5) <> "" Or StatusMsg(6) <> "" Or _
                 StatusMsg(7) <> "" Then
                    Dim Form_TPI_RW As New frm_TPI_RW
                    Form_TPI_RW.ShowDialog()
                    Form_TPI_RW.Dispose()
                End If
                If StatusMsg(1) <> "" Then
                    MsgBox("The following Folders where found in the Registration Form Input folder: " & vbCrLf & StatusMsg(1))
                End If
                If StatusMsg(2) <> "" Then
                    MsgBox("The following Excel files (xls) where found in the Registration Form Input folder, but was not read because Excel is not installed or incorrectly installed: " _
                    & vbCrLf & StatusMsg(2))
                End If
                If StatusMsg(3) <> "" Then
                    MsgBox("The following Excel XML files (xlsx) where found in the Registration Form Input folder, but was not read because Excel is not installed, to old or incorrectly installed: " _
                     & vbCrLf & StatusMsg(3))
                End If
                If StatusMsg(4) <> "" Then
                    MsgBox("The following unknown files where found in the Registration Form Input folder: " _
                    & vbCrLf & StatusMsg(4))
                End If
                If StatusMsg(5) <> "" Then
                    MsgBox("The following Registration Forms where found in the Registration Form Input folder, but was not read because they are intended for a different competition type: " _
                     & vbCrLf & StatusMsg(5))
                End If
                If StatusMsg(6) <> "" Then
                    MsgBox("The following Excel/GPRF files where found NOT to be a valid Registration Form of any kind: " _
                    & vbCrLf & StatusMsg(6))
                End If
                If StatusMsg(7) <> "" Then
                    MsgBox("The following files in the Registration Form Input folder may be Registration Forms, but could not be read due to read errors: " _
                  & vbCrLf & StatusMsg(7))
                End If

                System.GC.Collect() 'MSDN recommends throwing a GC.Collect() after creating some Excel Form GPRF libraries
                ' The numbered unit buttons and the data button panel are rebuilt only when at
                ' least one unit exists.
                If Comp.TotNumTPIs() > 0 Then
                    CreateTpiButtonPanel()
                    RePos_FormDataButtonsPanel()
                End If

            End If
        End If

        ' Release uses the flags set from forms 4, 5, 6 and 14 above.
        If UserOption <> DialogResult.Cancel Then
            ReleaseOpenForms1(Me.Name, _
             FORM_ROW, _
             closeRace, _
             closeTpi, _
             closeDraw, _
             closeFinals, _
             closeOss, _
             closeSigns, _
             closeWorkers, _
             closeTimeArena)

            ReleaseOpenForms2(Me.Name, _
             FORM_ROW, _
             dropRace, _
             dropTpi, _
             dropDraw, _
             dropFinals, _
             dropOss, _
             dropSigns, _
             dropWorkers, _
             dropTimeArena)
        End If

        ' Runs after a successful import or after the folder dialog returned a result other than
        ' Cancel.
        If UserOption <> DialogResult.Cancel Then

            VerifyData()
            F0.UpdateMainMenuItems9()
            WriteCompFile(sp_CompFileName)
            DumpSnapShotFormInfo("AddRegForms")
            DumpControlCoordinates()

        End If

        'User Logging of Actions
        UA.AddNewUserActivity(ActivityDescription, UserOption)

        ' Runs whatever UserOption is, including after a Cancel.
        VerifyUnitNamesIntegrity()

        If Comp.TotNumTPIs() > 0 Then
            ' After an import, focus goes to the first unit's button rather than to the one that
            ' was displayed before.
            btn_TpiNum(1).Focus()
        Else
            lbl_Heading.Focus()
        End If

    End Sub

    ''' <summary>
    ''' This method has no Handles clause, so it runs only when called directly. It performs the
    ''' import without the PreFormsClosed check, the save confirmation, the form release or
    ''' WriteCompFile.
    ''' </summary>
    Private Sub btn_ReadRegForms_Click_OLD( _
      ByVal sender As System.Object, _
      ByVal e As System.EventArgs)

        Dim StatusMsg(7) As String

        NumTpisBeforeBulkRead = Comp.TotNumTPIs()

        FolderBrowserDialog1.RootFolder = Environment.SpecialFolder.Desktop
        FolderBrowserDialog1.SelectedPath = ""

        If FolderBrowserDialog1.ShowDialog() = Windows.Forms.DialogResult.OK Then
            Dim FolderPath As String
            FolderPath = FolderBrowserDialog1.SelectedPath

            Dim SpecificFiles() As String
            Try
                SpecificFiles = IO.Directory.GetFiles(FolderPath)
            Catch ex As Exception
                MsgBox("The path you specified is not valied.")
                Exit Sub
            End Try
            If SpecificFiles.Length = 0 Then
                MsgBox("There are no files in the folder you specified.")
                Exit Sub
            End If

            Select Case Comp.Type
                Case "Ind"

                    Read_Ind_RegForms(FolderPath, StatusMsg)

                Case "Pair"

                    Read_Pair_RegForms(FolderPath, StatusMsg)

                Case "Team"

                    Read_Team_RegForms(FolderPath, StatusMsg)

            End Select
            ' The count is joined to the text in txtF03T500 to form the summary line.
            gpMsgBox(CStr(Comp.TotNumTPIs() - NumTpisBeforeBulkRead) _
             & " " & txtF03T500, _
             "Registration Forms were Imported", _
             gpMsgBoxButtons.OK, gpMsgBoxIcon.Information, 1)
            If StatusMsg(1) <> "" Or StatusMsg(2) <> "" Or StatusMsg(3) <> "" Or _
             StatusMsg(4) <> "" Or StatusMsg(5) <> "" Or StatusMsg(6) <> "" Or _
             StatusMsg(7) <> "" Then
                Dim Form_TPI_RW As New frm_TPI_RW
                Form_TPI_RW.ShowDialog()
            End If
            If StatusMsg(1) <> "" Then
                MsgBox("The following Folders where found in the Registration Form Input folder: " & vbCrLf & StatusMsg(1))
            End If
            If StatusMsg(2) <> "" Then
                MsgBox("The following Excel files (xls) where found in the Registration Form Input folder, but was not read because Excel is not installed or incorrectly installed: " _
                & vbCrLf & StatusMsg(2))
            End If
            If StatusMsg(3) <> "" Then
                MsgBox("The following Excel XML files (xlsx) where found in the Registration Form Input folder, but was not read because Excel is not installed, to old or incorrectly installed: " _
                 & vbCrLf & StatusMsg(3))
            End If
            If StatusMsg(4) <> "" Then
                MsgBox("The following unknown files where found in the Registration Form Input folder: " _
                & vbCrLf & StatusMsg(4))
            End If
            If StatusMsg(5) <> "" Then
                MsgBox("The following Registration Forms where found in the Registration Form Input folder, but was not read because they are intended for a different competition type: " _
                 & vbCrLf & StatusMsg(5))
            End If
            If StatusMsg(6) <> "" Then
                MsgBox("The following Excel/GPRF files where found NOT to be a valid Registration Form of any kind: " _
                & vbCrLf & StatusMsg(6))
            End If
            If StatusMsg(7) <> "" Then
                MsgBox("The following files in the Registration Form Input folder may be Registration Forms, but could not be read due to read errors: " _
              & vbCrLf & StatusMsg(7))
            End If

            System.GC.Collect() 'MSDN recommends throwing a GC.Collect() after creating some Excel Form GPRF libraries
            If Comp.TotNumTPIs() > 0 Then
                CreateTpiButtonPanel()
                RePos_FormDataButtonsPanel()

            End If
        End If

        ' Snapshot and coordinate dumps happen only when the import added units. For example, 12
        ' units before and 12 after skips them.
        If Comp.TotNumTPIs() > NumTpisBeforeBulkRead Then
            DumpSnapShotFormInfo("AddRegForms")
            DumpControlCoordinates()
        End If
        ' VerifyData and the menu update run even when the folder choice was cancelled, but not
        ' after either Exit Sub above.
        VerifyData()

        F0.UpdateMainMenuItems9()
        VerifyUnitNamesIntegrity()
        If Comp.TotNumTPIs() > 0 Then
            btn_TpiNum(1).Focus()
        Else
            lbl_Heading.Focus()
        End If

    End Sub

    ''' <summary>
    ''' The body is empty, so a call has no effect.
    ''' </summary>
    Private Sub btn_ReadUKForm_Click_OLD( _
     ByVal sender As System.Object, _
     ByVal e As System.EventArgs)


    End Sub

    ''' <summary>
    ''' The body is empty, so a call has no effect.
    ''' </summary>
    Private Sub ProcessUserInputBulkInput()

    End Sub
    ''' <summary>
    ''' Exit Sub returns at once, so a call has no effect.
    ''' </summary>
    Private Sub ReadOLDRegForms()
        Exit Sub

    End Sub

    ''' <summary>
    ''' Exit Sub returns at once, so a call has no effect.
    ''' </summary>
    Private Sub ReadOLDFile()
        Exit Sub

    End Sub
#End Region

End Class
