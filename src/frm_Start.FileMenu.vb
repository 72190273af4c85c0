' Handles the start form's menus: configuration dialogs, opening print folders in Windows
' Explorer, file maintenance, and the cycle of opening, creating and closing a competition. Every
' way of opening a competition runs the same steps in order: CloseComp closes the open forms and
' resets shared state, PrepareCompPreActions recreates CC(1), a Prepare step fills the competition
' data, PrepareCompPostActions sets the menu text from the type, and OpenCompForm shows the
' competition form. VerifyCompFileNames checks every file in the competition folder and repairs
' empty name parts in the file name or in its header lines. Most state lives in shared sp_
' variables and the Frm form table, which these methods read and reset.
Option Strict Off
Imports ElteLix.M3
Imports ElteLix.M3b.GlobVar
Imports ElteLix.M4
Imports ElteLix.M11
Imports ElteLix.M12
Imports ElteLix.M13

Partial Public Class frm_Start
    Inherits System.Windows.Forms.Form
    '
    '
#Region "    Developper Test Code Screen"

    '----------------------------------------------------------------------------------------------------------------
    Private Sub bgw_DownloadUpdateOfficialRaces_DoWork(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs)
    End Sub

#End Region


#Region "    Config Menu"
    ''' <summary>
    ''' Each array is created with a single element and passed to the dialog in "Config" mode.
    ''' Nothing is read back from the arrays after the dialog closes.
    ''' </summary>
    Private Sub PredefinedColoursToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PreDefCols.Click
        '
        '       Use dialog form to configure predefined column combinations by selecting a hatch style and colour that is not used
        '
        Dim hatchStyleNamesOrig(0), hatchStyleNamesTmp1(0) As String, hatchStyleColor(0) As Color
        Dim F13 As New frm_PreDefCols("Config", hatchStyleNamesOrig, hatchStyleNamesTmp1, hatchStyleColor)
        F13.ShowDialog()
        ' A form shown with ShowDialog is only hidden when it closes, so it is disposed here
        ' explicitly. The other dialog handlers in this file follow the same pattern.
        F13.Dispose()
    End Sub

    Private Sub ConfHatColSeq_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ConfHatColSeq.Click
        Dim hatchStyleNames(0) As String, hatchStyleColor(0) As Color, w As Integer

        ' w has never been assigned, so the dialog receives the Integer default 0.
        Dim F14 As New frm_ConfHatCols("Default", w)
        F14.ShowDialog()
        F14.Dispose()
    End Sub

    Private Sub tsmi_ConfigureLogos_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmi_ConfigureLogos.Click
    End Sub

    Private Sub DefaultLogosToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DefaultLogosToolStripMenuItem.Click
        Dim F15 As New frm_LogoAdmin1
        ' The two logo handlers differ only in the AccessibleName string set before the same
        ' dialog class is shown.
        F15.AccessibleName = "Default"
        F15.ShowDialog()
        F15.Dispose()
    End Sub

    Private Sub tsmi_LogosThisCompOnly_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmi_LogosThisCompOnly.Click
        Dim F15 As New frm_LogoAdmin1
        F15.AccessibleName = "ThisCompOnly"
        F15.ShowDialog()
        F15.Dispose()
    End Sub

#End Region

#Region "        Prints Menu"

    ''' <summary>
    ''' Opens the root print folder in Explorer, or tells the user that it does not exist.
    ''' </summary>
    Private Sub ForAllCompetToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ForAllCompetToolStripMenuItem.Click
        Dim DirPath As String = PrintFolder
        If System.IO.Directory.Exists(DirPath) Then
            ' The path is quoted so that spaces stay inside one argument. A trailing backslash is
            ' trimmed first so that it does not sit right before the closing quote, where a
            ' backslash followed by a quote can be read as an escaped quote.
            System.Diagnostics.Process.Start("explorer.exe", """" & DirPath.TrimEnd("\"c) & """")
            Exit Sub
        Else
            MsgBox("No prints found.")
            Exit Sub
        End If
    End Sub

    Private Sub ThisCompetitionOnlyToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ThisCompetitionOnlyToolStripMenuItem.Click
        ' spFullPrintFolderName is Nothing when no competition is open, because
        ' ResetSystemParameters clears it. Directory.Exists returns False for Nothing, so that
        ' case also falls back to the root print folder.
        If System.IO.Directory.Exists(spFullPrintFolderName) Then
            System.Diagnostics.Process.Start("explorer.exe", """" & spFullPrintFolderName.TrimEnd("\"c) & """")
            Exit Sub
        Else
            MsgBox("No prints made for this competition. Will display the root print folder instead.")
            '
            '       Open the root print folder instead
            '
            If System.IO.Directory.Exists(PrintFolder) Then
                System.Diagnostics.Process.Start("explorer.exe", """" & PrintFolder.TrimEnd("\"c) & """")
                Exit Sub
            Else
                MsgBox("No prints found.")
                Exit Sub
            End If

        End If
    End Sub

    Private Sub lbl_Info0_MouseDoubleClick(sender As Object, e As System.EventArgs) Handles lbl_Info0.MouseDoubleClick
        '       Bring start form to a normal view to display as many sub forms as possible
        '
        Me.WindowState = FormWindowState.Normal
        ' WindowState is set to Normal first, because the location and size of a maximized form
        ' only show once it is restored. The form is then placed at the top-left corner at 1280 by
        ' 720.
        Me.Location = New System.Drawing.Point(0, 0)
        Me.Height = 720
        Me.Width = 1280
    End Sub
#End Region

#Region "      Oss Menu"

    Private Sub ChangePointsToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' Shows the Visual Basic default instance of frm_ChOss3 instead of a new one, so that
        ' instance is not disposed here.
        frm_ChOss3.ShowDialog()
    End Sub

#End Region

#Region "      File Menu"

    Private Sub FileMaintToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FileMaintToolStripMenuItem.Click
    End Sub


    ''' <summary>
    ''' For each competition file, compares the parts split from the file name with the four header
    ''' fields inside the file. A part that is empty on one side is filled from the other side or
    ''' with placeholder text. The file is then renamed, rewritten, or both. newFileNameOK marks a
    ''' rename and updateLinesOK marks a rewrite. testAutoCreatedCompFileName records whether any
    ''' file was repaired, so the user sees one summary at the end.
    ''' </summary>
    Private Sub VerifyCompFileNames()
        Dim newNamePart, newLoc, newDateStr, newHead As String
        Dim oldNamePart, oldLoc, oldDateStr, oldHead As String
        Dim fNam2, dirPlace As String
        Dim inputLines() As String
        '
        '       Loop through all competitions and repair missing name, location or date
        '
        Dim c As Integer
        Dim testAutoCreatedCompFileName As Boolean = False
        Dim newHeadStr As String
        Dim compFiles() As String
        Try
            ' If the folder cannot be listed, the check is skipped, and a message is shown only in
            ' auto test mode.
            compFiles = System.IO.Directory.GetFiles(spCompFolder)
        Catch ex As Exception
            If tpAutoTest Then
                MsgBox("Unable to read any Competitions!")
            End If
            Exit Sub
        End Try
        Dim fNam3 As String, lenFil As Integer
        lenFil = compFiles.Length
        ' With no files there is nothing to check, and reading compFiles(0) below would fail.
        If lenFil = 0 Then
            Exit Sub
        End If
        ' All the files come from the same folder, so the directory of the first one is used for
        ' every rename target.
        dirPlace = System.IO.Path.GetDirectoryName(compFiles(0))
        For c = 0 To lenFil - 1
            Try
                Dim newFileNameOK, updateLinesOK As Boolean
                newFileNameOK = False
                updateLinesOK = False
                fNam2 = System.IO.Path.GetFileName(compFiles(c))
                ' The whole file is held in memory, and the same array, with the repaired fields,
                ' is what gets written back.
                inputLines = System.IO.File.ReadAllLines(compFiles(c))
                ' Empty files are skipped, because the first line holds the format code that
                ' selects where the fields are.
                If inputLines.Length = 0 Then
                    Continue For
                End If
                '
                SplitCompFileName2(compFiles(c), oldNamePart, oldLoc, oldDateStr, oldHead)
                ' Only the last 21 characters are kept; for example, a 25-character part loses its
                ' first 4. The result becomes the first part of any new file name.
                oldNamePart = Microsoft.VisualBasic.Right(oldNamePart, 21)
                newHeadStr = inputLines(0)
                Dim newCompFilePath, oldCompFilePath2 As String
                '
                '           fnam2 is name of file before modification
                '           fnam3 is name after modification if actually renamed
                '
                Select Case newHeadStr
                    ' Format codes 40 to 42 keep the four fields at indexes 3 to 6, and the later
                    ' codes keep them one line lower, at 4 to 7. A file too short for its layout
                    ' throws an index exception, which the outer Catch handles, so that file is
                    ' left as it is.
                    Case "40", "41", "42"
                        newNamePart = inputLines(3)
                        newLoc = inputLines(4)
                        newDateStr = inputLines(5)
                        newHead = inputLines(6)
                    Case "43", "44", "45", "451", "452", "460", "461", "470"
                        newNamePart = inputLines(4)
                        newLoc = inputLines(5)
                        newDateStr = inputLines(6)
                        newHead = inputLines(7)
                    Case Else
                        ' An unknown format code is reported even outside auto test mode, and the
                        ' file is skipped without changes.
                        MsgBox("Error! Unknown file format (Sub VerifyCompFileNames)")
                        Continue For
                End Select

                ' Empty parts in the file name mark the file for renaming, and empty header fields
                ' mark it for rewriting. Either case turns on the summary message.
                If oldLoc = "" Or oldDateStr = "" Or oldHead = "" Then
                    newFileNameOK = True
                    testAutoCreatedCompFileName = True
                End If
                '
                If newLoc = "" Or newDateStr = "" Or newHead = "" Then
                    updateLinesOK = True
                    testAutoCreatedCompFileName = True
                End If
                ' Each side first borrows a missing value from the other, so a value found in only
                ' one place is copied instead of being replaced by a placeholder. For example, an
                ' empty oldLoc with newLoc "X" leaves both as "X".
                If oldLoc = "" And newLoc <> "" Then
                    oldLoc = newLoc
                End If
                If oldDateStr = "" And newDateStr <> "" Then
                    oldDateStr = newDateStr
                End If
                If newLoc = "" And oldLoc <> "" Then
                    newLoc = oldLoc
                End If
                If newDateStr = "" And oldDateStr <> "" Then
                    newDateStr = oldDateStr
                End If
                ' Placeholder text is used only when both sides are still empty after the
                ' cross-fill above.
                If oldLoc = "" And newLoc = "" Then
                    oldLoc = "Unknown Name"
                    newLoc = "Unknown Name"
                End If
                If oldDateStr = "" And newDateStr = "" Then
                    oldDateStr = "Unknown Location"
                    newDateStr = "Unknown Location"
                End If
                ' The last part is not cross-filled; the file-name side and the header side each
                ' get their own default when empty.
                If oldHead = "" Then
                    oldHead = "20000101"
                End If
                If newHead = "" Then
                    newHead = "Unknown Date"
                End If
                ' The reconciled values go back into the in-memory lines at the same indexes that
                ' the first Select read them from.
                If newFileNameOK = True Or updateLinesOK = True Then

                    Select Case newHeadStr
                        Case "40", "41", "42"
                            inputLines(3) = newNamePart
                            inputLines(4) = newLoc
                            inputLines(5) = newDateStr
                            inputLines(6) = newHead
                        Case "43", "44", "45", "451", "452", "460", "461", "470"
                            inputLines(4) = newNamePart
                            inputLines(5) = newLoc
                            inputLines(6) = newDateStr
                            inputLines(7) = newHead
                        Case Else
                            If tpAutoTest Then
                                MsgBox("Error! Unknown format")
                            End If
                    End Select
                End If
                If newFileNameOK = True Then
                    ' The four parts are joined with sp_FileNameSeparator and given a .dat
                    ' extension; for example, parts A, B, C and D give A, sep, B, sep, C, sep, D
                    ' followed by .dat.
                    fNam3 = oldNamePart & sp_FileNameSeparator & oldLoc & sp_FileNameSeparator & oldDateStr & sp_FileNameSeparator & oldHead & ".dat"
                End If
                Dim renameCompFileOK As Boolean
                renameCompFileOK = False
                newCompFilePath = dirPlace & "\" & fNam3
                oldCompFilePath2 = compFiles(c)

                If newFileNameOK = True Then
                    '
                    '   Rename Competition File with invalid Name, Location or Date (now with "Unknown...." instead)
                    '
                    renameCompFileOK = False
                    Dim oldCompFile As New System.IO.FileInfo(oldCompFilePath2)
                    '
                    '               Check if the new name of the Competition file already exist or oldfilename does not exist.
                    '
                    Dim newCompFile As New System.IO.FileInfo(newCompFilePath)
                    ' The file is renamed only when the target name is free and the source still
                    ' exists, so no other competition file is overwritten. Any failure leaves the
                    ' file under its old name.
                    If newCompFile.Exists = False Then
                        If oldCompFile.Exists Then
                            '
                            '                   Rename the existing Competition file
                            Try
                                oldCompFile.MoveTo(newCompFilePath)
                                renameCompFileOK = True
                            Catch ex As Exception
                                If tpAutoTest Then
                                    MsgBox("Rename of file with invalied competition name failed!" & vbCrLf & vbCrLf & ex.Message)
                                End If
                            End Try
                        Else
                            If tpAutoTest Then
                                MsgBox("Old competition file name does not exist!")
                            End If
                        End If
                    Else
                        If tpAutoTest Then
                            MsgBox("New competition file name already exist!")
                        End If
                    End If
                    '
                    '   Rename Print Folder
                    '
                    Dim oldPrintFolder As New System.IO.DirectoryInfo(PrintFolder & System.IO.Path.GetFileNameWithoutExtension(fNam2))
                    ' The print folder carries the competition file name without its extension. It
                    ' is renamed only after the file rename succeeded, so that file and folder
                    ' names stay matched.
                    Dim newPrintFolder As New System.IO.DirectoryInfo(PrintFolder & System.IO.Path.GetFileNameWithoutExtension(fNam3))
                    If renameCompFileOK = True Then
                        If newPrintFolder.Exists = False Then
                            If oldPrintFolder.Exists Then
                                '
                                '                   Rename the existing print folder
                                Try
                                    oldPrintFolder.MoveTo(PrintFolder & System.IO.Path.GetFileNameWithoutExtension(fNam3))
                                Catch ex As Exception
                                    If tpAutoTest Then
                                        MsgBox("Rename of Print Folder with invalied name failed!" & vbCrLf & vbCrLf & ex.Message)
                                    End If
                                End Try
                            Else
                                If tpAutoTest Then
                                    MsgBox("Old Print folder does not exist!")
                                End If
                            End If
                        Else
                            If tpAutoTest Then
                                MsgBox("New Print folder already exist!")
                            End If
                        End If
                    End If
                End If
                If updateLinesOK = True Then
                    '
                    '               Update Competition File with invalid Date, Name or Location (now with "Unknown....." instead)
                    '
                    Try
                        ' The new path is written only if the rename actually happened. If a
                        ' rename was wanted but failed, the original file is updated in place
                        ' instead.
                        If newFileNameOK = True And renameCompFileOK <> False Then
                            '
                            '           Overwrite renamed file with updated content
                            '
                            System.IO.File.WriteAllLines(newCompFilePath, inputLines)
                        Else
                            '
                            '           Overwrite existing file with updated content
                            '
                            System.IO.File.WriteAllLines(oldCompFilePath2, inputLines)
                        End If
                    Catch ex As Exception
                        If tpAutoTest Then
                            MsgBox("Update of file with invalied competition info failed!" & vbCrLf & vbCrLf & ex.Message)
                        End If
                    End Try
                End If
                '
            Catch ex As Exception
                ' In auto test mode the exception text is shown and InternalError is called with
                ' this method's fixed code.
                If tpAutoTest Then
                    MsgBox(ex.Message)
                    InternalError(20200502010101)
                Else
                    ' A file that cannot be read or checked (too short for its format, or
                    ' locked for a moment) is left as it is, so no competition data is lost.
                End If
            End Try
        Next
        ' One summary message covers all repaired files and is shown after the loop, not once per
        ' file.
        If testAutoCreatedCompFileName = True Then
            Dim attentionHead, attentionMess1, attentionMess2, attentionMess3, attentionMess4 As String
            attentionHead = "Competitions with invalid name"
            attentionMess1 = "Some competitions were found to have invalid name, location or date." & vbCrLf & vbCrLf
            attentionMess2 = "The invalid or missing information has been replaced with 'Unknown Name', 'Unknown Location' or 'Unknown Date'." & vbCrLf & vbCrLf
            attentionMess3 = "When any of these competitions is opened, you will from the competition screen have the option to rename the competition by correct the name, location or date and then save the changes." & vbCrLf & vbCrLf
            attentionMess4 = "The print folder for some of these competitions may no longer be available."
            MsgBox(attentionMess1 & attentionMess2 & attentionMess3 & attentionMess4, MsgBoxStyle.Information, attentionHead)
        End If
        '
    End Sub

    Private Sub tsmi_File_DeleteComp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmi_DeleteFiles.Click
        ' Only shows a notice when the delete submenu is disabled; when it is enabled, the submenu
        ' items do the work.
        If tsmiEnabeledSubMenuDelFiles = False Then
            DisplaySubMenuNotEnabeledMessage("DelFiles")
        End If

    End Sub

    ''' <summary>
    ''' Opens the file maintenance dialog in mode 1. Afterwards sp_NumSavedComps is counted again so
    ''' it matches the competition files that remain.
    ''' </summary>
    Private Sub DeleteCompetitionsToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmi_DeleteComps.Click
        '
        Dim Fmaint As New frm_FileMaint(1)
        '
        Fmaint.ShowDialog()
        '
        Fmaint.Dispose()
        '
        sp_NumSavedComps = GetTotNumSavedComps()

    End Sub

    ''' <summary>
    ''' Same dialog in mode 2. No saved-competition count is refreshed after it closes.
    ''' </summary>
    Private Sub DeleteRaceListsToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmi_DeleteRaceLists.Click
        '
        Dim Fmaint As New frm_FileMaint(2)
        '
        Fmaint.ShowDialog()
        '
        Fmaint.Dispose()
    End Sub

#End Region

#Region "        Help Menu"

    Private Sub TestToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TestToolStripMenuItem.Click
        ' Sets the global flag tpComfirmWhenFormsOpen; nothing in this file clears it again.
        tpComfirmWhenFormsOpen = True

    End Sub


    Private Sub tsmi_Licence_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmi_Licence.Click
        Dim Flic As New frm_Licence
        '
        Flic.ShowDialog()
        '
        Flic.Dispose()
    End Sub
#End Region

#Region "File Handling"

    ''' <summary>
    ''' Closing the start form runs CloseComp, so the competition forms are closed and
    ''' WriteLastUsedCompFile runs before the form goes away.
    ''' </summary>
    Private Sub frm_Start_FormClosing(sender As Object, e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        '       Startform in MDI container is closing or shutting down

        CloseComp()
    End Sub

    Private Sub tsmi_FileCloseComp_Click(sender As Object, e As System.EventArgs) Handles tsmi_FileCloseComp.Click
        CloseComp()
    End Sub
    ''' <summary>
    ''' The order matters. CloseComp replaces CC, PrepareCompPreActions sizes the arrays of CC(1),
    ''' and PrepareNewComp sets Comp.Type before PrepareCompPostActions reads it.
    ''' OpenCompForm(False) enables the menu entry, because the user did not click it.
    ''' </summary>
    Private Sub tsmi_FileCreateNewComp_Click(sender As Object, e As System.EventArgs) Handles tsmi_FileCreateNewComp.Click
        '
        CloseComp()
        '
        PrepareCompPreActions()
        '
        PrepareNewComp()
        '
        PrepareCompPostActions()
        '
        OpenCompForm(False)
    End Sub

    '
    Private Sub tsmi_File_OpenComp_Click(sender As Object, e As System.EventArgs) Handles tsmi_FileOpenComp.Click
        '
        '       Dialog box for opening an existing competition
        '
        F7 = New frm_OpnComp
        ' F7 is a field, not a local, and it is set to Nothing after Dispose so that no disposed
        ' dialog stays referenced.
        F7.Text = "Open Competition"
        '
        F7.WindowState = FormWindowState.Normal
        Dim readCompFileSuccess As Boolean
        ' The current competition is closed only after the user confirms, so cancelling leaves it
        ' open. The chosen competition ID is taken from the dialog's AccessibleName.
        If F7.ShowDialog = DialogResult.OK Then
            '
            CloseComp()
            '
            PrepareCompPreActions()
            '
            PrepareExistingComp(F7.AccessibleName, readCompFileSuccess)
            ' If the file cannot be read, the previous competition is already closed and nothing
            ' new is opened. No message is shown here, and the menus are not rebuilt.
            If readCompFileSuccess = True Then
                '
                PrepareCompPostActions()
                '


                OpenCompForm(False)
                Create_LUC_MenuItems2("InsertNewEntryAtTop")
                UpdateMainMenuItems9()
                ReSetUserInfo(False, "")


            End If
            '

        End If
        '
        F7.Dispose()
        F7 = Nothing
    End Sub

    Private Sub Handler_LUCMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        '       Last Used Competitions (top menu)
        '
        Dim ID As Integer
        ' The menu item's Name holds the index into LUCs. With Option Strict Off the string is
        ' converted to Integer implicitly, so a non-numeric Name throws.
        ID = CType(sender, ToolStripItem).Name
        '
        CloseComp()
        '
        PrepareCompPreActions()
        '
        Dim readCompFileSuccess As Boolean
        ' The same steps as in the Open dialog path, but the competition ID comes from the stored
        ' last-used entry.
        PrepareExistingComp(LUCs(ID).CompID, readCompFileSuccess)
        If readCompFileSuccess = True Then
            '
            PrepareCompPostActions()
            '
            OpenCompForm(False)
            '
            Create_LUC_MenuItems2("InsertNewEntryAtTop")
            '
            UpdateMainMenuItems9()
            ReSetUserInfo(False, "")
        End If
        '
    End Sub

    ''' <summary>
    ''' sp_CompIsClosing stays True until OpenCompForm next opens a competition form. The forms are
    ''' closed before ResetSystemParameters, so any code they run while closing still sees the old
    ''' sp_ values. The last-used file is written last.
    ''' </summary>
    Private Sub CloseComp()
        '
        sp_CompIsClosing = True
        CloseAllForms()
        '
        '       Reset table key information if any
        '
        Comp.ClearComp460x()
        '
        ResetSystemParameters()
        '
        UpdateMainMenuItems9()
        '
        WriteLastUsedCompFile()
        '
    End Sub

    ''' <summary>
    ''' Closes slots 14 down to 11, then 6 down to 1, each inside its own Try. An empty slot throws
    ''' NullReferenceException on Close, and a failing form does not stop the remaining closes.
    ''' </summary>
    Private Sub CloseAllForms()
        '
        '       Close forms in appropriate order
        '           Only forms in comp screen slot can be open at the same time
        '           As on 06.01.2014, the forms in the comp screen slot are:
        '               Frm(1,14) to Frm(1,1)
        '
        Try
            Frm(1, 14).Close()
        Catch ex As Exception
        End Try
        Try
            Frm(1, 13).Close()
        Catch ex As Exception
        End Try
        Try
            Frm(1, 12).Close()
        Catch ex As Exception
        End Try
        Try
            Frm(1, 11).Close()
        Catch ex As Exception
        End Try
        Try
            Frm(1, 6).Close()
        Catch ex As Exception
        End Try
        Try
            Frm(1, 5).Close()
        Catch ex As Exception
        End Try
        Try
            Frm(1, 4).Close()
        Catch ex As Exception
        End Try
        Try
            Frm(1, 3).Close()
        Catch ex As Exception
        End Try
        Try
            Frm(1, 2).Close()
        Catch ex As Exception
        End Try
        Try
            Frm(1, 1).Close()
        Catch ex As Exception
        End Try

    End Sub

    ''' <summary>
    ''' Clears the identity of the open competition. Other code uses the Nothing values left here as
    ''' "no competition open", for example the print folder handler.
    ''' </summary>
    Private Sub ResetSystemParameters()
        '
        '       Reset system parameters
        '
        sp_ActiveFormNum = 0
        sp_CompNotYetSaved1stTime = False
        sp_CompFileChangesName = False
        sp_CompIdentityChanges = False
        '
        sp_CompID = Nothing
        sp_CompFileName = Nothing
        sp_CompDisplayName = Nothing
        spFullPrintFolderName = Nothing
        spPaperFontSizeCompNameReduced = 0
        '
        ReDim sp_FormIsSaved(sp_TotNumFormsInSlot)
        ReDim sp_FormHasMandentoryData(1, sp_TotNumFormsInSlot)
        ReDim sp_FormIsLoading(sp_TotNumFormsInSlot)
        ' Recreates the array with indexes 0 and 1, dropping the previous competition's data.
        ReDim CC(1)
    End Sub

    Private Sub PrepareCompPreActions()
        ' After ReDim, the array fields of the new element start as Nothing, so each one used here
        ' is sized again. Races and AfinalOnly get indexes 0 to 6 by 0 to 14, which is 7 by 15
        ' elements.
        ReDim CC(1)
        '           Reset key competition Info array
        '
        ReDim CC(1).NumRaces(6)
        ReDim CC(1).Races(6, 14)
        ReDim CC(1).TB_Race(3)
        '

        ReDim CC(1).AfinalOnly(6, 14)

        ReDim CC(1).SwapRacesInThisSession(6)
    End Sub

    Private Sub PrepareNewComp()
        sp_CompNotYetSaved1stTime = True
        Comp.Type = CompType
        Comp.NumSessions = NumSes
        Comp.NumSemiFinals = M3b.GlobConst.NumSemiFinales
        ' NumFinals is set only when NumSemiFinales is 0 or 1; any other value leaves it
        ' unchanged.
        If M3b.GlobConst.NumSemiFinales = 0 Then
            Comp.NumFinals = NumFinales
        ElseIf M3b.GlobConst.NumSemiFinales = 1 Then
            Comp.NumFinals = 1
        End If
        '
        Dim tmpCompNam, tmpCompLoc, tmpCompDate As String
        tmpCompNam = "New Competition"
        tmpCompLoc = "Place Not Set"
        tmpCompDate = "Date Not Set"
        '
        sp_CompID = CreateCompID()
        ' Uses the same separator-joined layout that VerifyCompFileNames splits, filled with
        ' placeholder text until the competition is renamed. No .dat extension is added here.
        sp_CompFileName = sp_CompID & sp_FileNameSeparator & tmpCompNam & sp_FileNameSeparator & tmpCompLoc & sp_FileNameSeparator & tmpCompDate
        sp_CompDisplayName = tmpCompNam
        '
        Comp.Name = tmpCompNam
        Comp.UseMultiLguPrints = False
        Comp.UpperLeftLogo = GlobVar.DefaultLeftLogo
        Comp.UpperRightLogo = GlobVar.DefaultRightLogo
        spPaperFontSizeCompNameReduced = 0
        '
    End Sub

    Private Sub PrepareExistingComp(ByVal compID As String, ByRef readCompFileSuccess As Boolean)
        '
        '       Prepare a competition that was saved before
        '       If the competition file can not be read, readCompFileSuccess is returned as False
        '
        sp_CompNotYetSaved1stTime = False
        sp_CompFileChangesName = False
        sp_CompIdentityChanges = False
        sp_CompID = compID
        ' The file name is looked up from the ID. readCompFileSuccess is set by xReadCompFile and
        ' returned to the caller through ByRef.
        sp_CompFileName = xFindCompFileName(sp_CompID)
        '
        xReadCompFile(sp_CompFileName, CC(1), readCompFileSuccess)
        Dim fontText As String
        '
        If readCompFileSuccess = True Then
            Comp.UseMultiLguPrints = False
            ' The font size for the competition name on paper is computed and then raised to at
            ' least 20; for example, a result of 14 becomes 20.
            spPaperFontSizeCompNameReduced = FontSizeToUse(Comp.Name, spPaperFontName, spPaperFontSizeCompName, True, True, fontText)
            If spPaperFontSizeCompNameReduced < 20 Then
                spPaperFontSizeCompNameReduced = 20
            End If
            sp_CompDisplayName = Comp.Name & ", " & Comp.Location & ", " & Comp.Duration
            '
            '           Find full print folder name
            '
            spFullPrintFolderName = PrintFolder & FindFileName(sp_CompFileName, True) & "\"
        End If
        '
    End Sub

    Private Sub PrepareCompPostActions()
        '
        '       Change the command text according to type
        '
        Select Case Comp.Type
            Case "Ind"
                F0.tsmi3.Text = txtComT031
            Case "Pair"
                F0.tsmi3.Text = txtComT032
            Case "Team"
                F0.tsmi3.Text = txtComT033
        End Select
    End Sub


#End Region

    Private Sub tsmi1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmi1.Click
        ' Passing True keeps the tsmiEnabeledMenu check, unlike the open and create paths, which
        ' pass False.
        OpenCompForm(True)
    End Sub

    Private Sub tsmi2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmi2.Click
        OpenRaceForm()
    End Sub

    Private Sub tsmi3_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsmi3.Click
        OpenTPIForm()
    End Sub

    Private Sub tsmi4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmi4.Click
        OpenDrawForm()
    End Sub

    Private Sub tsmi5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmi5.Click
        OpenFinalsForm()
    End Sub

    Private Sub tsmi6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmi6.Click
        OpenOSSForm()
    End Sub

    Private Sub tsmi_M10_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmi_M10.Click
        OpenAddDocForm()
    End Sub

    Private Sub tsmi_M11_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmi_M11.Click
        OpenLabelForm()
    End Sub

    Private Sub tsmi_M12_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmi_M12.Click
        OpenAPForm()
    End Sub

    Private Sub tsmi_M13_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmi_M13.Click
        OpenARForm()
    End Sub

    Private Sub tsmi_M14_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmi_M14.Click
        OpenTimeArenaForm()
    End Sub

    ''' <summary>
    ''' Shows the competition form in slot (1, 1) as an MDI child of F0. It creates the form when
    ''' the slot is empty, or activates and maximizes an existing one. When form 1 is already active
    ''' and present, nothing happens.
    ''' </summary>
    Private Sub OpenCompForm(ByVal userClick As Boolean)
        Dim frmID As Integer
        frmID = 1
        '
        If userClick = False Then
            ' A call from code enables the menu entry first, so the enabled check that follows
            ' always passes for it.
            tsmiEnabeledMenu(frmID) = True
        End If
        If tsmiEnabeledMenu(frmID) = True Then
            If frmID <> sp_ActiveFormNum Or Frm(1, frmID) Is Nothing Then
                sp_CompIsClosing = False
                sp_ActiveFormNum = frmID
                If Frm(1, frmID) Is Nothing Then
                    ' Set before Show for a new form. The existing-form branch sets
                    ' spSuppressRebuildOfPanels instead, so activation does not rebuild the
                    ' panels.
                    sp_FormIsLoading(frmID) = True
                    Frm(1, frmID) = New frm_Comp
                    Frm(1, frmID).MdiParent = F0
                    ' Under Option Strict Off the integer frmID is stored as the string "1" in
                    ' both AccessibleDescription and AccessibleName.
                    Frm(1, frmID).AccessibleDescription = frmID
                    Frm(1, frmID).AccessibleName = frmID
                    Frm(1, frmID).Show()
                Else
                    '       Does not need to be Loaded again just because it is brought to top
                    If tpAutoTest Then
                        spDumpWhenBroughtToFront = True
                    End If
                    spSuppressRebuildOfPanels = True
                    Frm(1, frmID).Activate()
                    Frm(1, frmID).WindowState = FormWindowState.Maximized
                End If
            End If
        Else
            DisplayMenuNotEnabeledMessage(frmID)
        End If
        '
    End Sub

End Class
