' Handles the start form's menu commands by opening modal dialogs, opening help documents, copying
' competition files in and out of the competition folder, and running a background FTP exchange.
' Most configuration, backup and restore commands first check an enabled flag and show a "not
' enabled" message instead of opening their dialog. Import and export depend on the shared
' Comp.ID: importing requires that no competition is open, while exporting requires one to be
' open, because the source file is built from spCompFolder and sp_CompFileName. The background
' worker first uploads a one-byte regional code, then downloads a text list and shows its lines to
' the user.
Imports System.IO
Imports PdfSharp.Pdf
Imports PdfSharp.Drawing
Imports PdfSharp.Fonts
Imports System.Data.OleDb
Imports System.ComponentModel
Imports Excel = Microsoft.Office.Interop.Excel
Imports GemBox.Spreadsheet
Imports GemBox.Spreadsheet.WorksheetExtensions
Imports System.Net
Imports System.Runtime.InteropServices
Imports ElteLix.M14

Partial Public Class frm_Start
    Inherits System.Windows.Forms.Form

#Region "Main Buttons"
    'File---------------------------------------------<####Editorial part
#Region "tsmi_MenuItems: Config"
    'Configure Race Category
    Private Sub tsmi_ConfRaceIntPair_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
    Handles tsmi_ConfRaceIntPair.Click
        ' Each race-category handler only passes a fixed "Category:Type" string to tsmi_ConfRace,
        ' so adding a category means a new handler with its own string.
        tsmi_ConfRace("Int:Pair")
    End Sub

    Private Sub tsmi_ConfRaceIntTeam_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
    Handles tsmi_ConfRaceIntTeam.Click
        tsmi_ConfRace("Int:Team")
    End Sub
    Private Sub tsmi_ConfRaceDomInd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
    Handles tsmi_ConfRaceDomInd.Click
        tsmi_ConfRace("Dom:Ind")
    End Sub
    Private Sub tsmi_ConfRaceDomPair_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
    Handles tsmi_ConfRaceDomPair.Click
        tsmi_ConfRace("Dom:Pair")
    End Sub
    Private Sub tsmi_ConfRaceDomTeam_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
   Handles tsmi_ConfRaceDomTeam.Click
        tsmi_ConfRace("Dom:Team")
    End Sub
    Private Sub tsmi_ConfRaceCustInd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
    Handles tsmi_ConfRaceCustInd.Click
        tsmi_ConfRace("Cust:Ind")
    End Sub
    Private Sub tsmi_ConfRaceCustPair_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
    Handles tsmi_ConfRaceCustPair.Click
        tsmi_ConfRace("Cust:Pair")
    End Sub
    Private Sub tsmi_ConfRaceCustTeam_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
    Handles tsmi_ConfRaceCustTeam.Click
        tsmi_ConfRace("Cust:Team")
    End Sub
    Private Sub tsmi_ConfRacePonyInd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
    Handles tsmi_ConfRacePonyInd.Click
        tsmi_ConfRace("Pony:Ind")
    End Sub
    Private Sub tsmi_ConfRacePonyPair_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
    Handles tsmi_ConfRacePonyPair.Click
        tsmi_ConfRace("Pony:Pair")
    End Sub
    Private Sub tsmi_ConfRacePonyTeam_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
   Handles tsmi_ConfRacePonyTeam.Click
        tsmi_ConfRace("Pony:Team")
    End Sub
    ''' <summary>
    ''' Opens the race-configuration dialog modally and hands it the category only through its Text
    ''' property, in the same "Category:Type" form the handlers pass.
    ''' </summary>
    Private Sub tsmi_ConfRace(ByVal Parameter As String)
        ' FC1 is a form-level field rather than a local, so this check stops a second dialog from
        ' being created while one is still referenced.
        If FC1 Is Nothing Then
            FC1 = New frm_ConfRace
            FC1.Text = Parameter
            ' ShowDialog blocks this handler until the user closes the dialog, so the cleanup
            ' below runs only after the dialog is gone.
            FC1.ShowDialog()
            ' A form shown with ShowDialog is not disposed when it closes, so it is disposed here;
            ' clearing FC1 afterwards lets the next click pass the Nothing check and build a new
            ' dialog.
            FC1.Dispose()
            FC1 = Nothing
        Else 'A ConfRace dialog form is already open - should not happen - test purposes only
            ' The unexpected branch is reported only in auto-test mode; otherwise the click does
            ' nothing.
            If tpAutoTest Then
                MsgBox("Config form was not Nothing when opened!")
            End If
        End If
    End Sub
    'Configure Equipment Layout
    Private Sub M0_ConfigureEquipmentLayout_Click(ByVal sender As System.Object, ByVal e As _
                                                   System.EventArgs) Handles M0_ConfigureEquipmentLayout.Click
        If tsmiEnabeledSubMenuEqu = False Then
            DisplaySubMenuNotEnabeledMessage("ConfEqu")
            Exit Sub
        End If
    End Sub
    Private Sub tsmi_EquLayoutIntInd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
Handles tsmi_EquLayoutIntInd.Click
        ConfEquLayout("Int", "Ind")
    End Sub
    Private Sub tsmi_EquLayoutIntPair_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
    Handles tsmi_EquLayoutIntPair.Click
        ConfEquLayout("Int", "Pair")
    End Sub
    Private Sub tsmi_EquLayoutIntTeam_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
   Handles tsmi_EquLayoutIntTeam.Click
        ConfEquLayout("Int", "Team")
    End Sub
    Private Sub tsmi_EquLayoutDomInd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
    Handles tsmi_EquLayoutDomInd.Click
        ConfEquLayout("Dom", "Ind")
    End Sub
    Private Sub tsmi_EquLayoutDomPair_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
    Handles tsmi_EquLayoutDomPair.Click
        ConfEquLayout("Dom", "Pair")
    End Sub
    Private Sub tsmi_EquLayoutDomTeam_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
   Handles tsmi_EquLayoutDomTeam.Click
        ConfEquLayout("Dom", "Team")
    End Sub
    Private Sub tsmi_EquLayoutCustInd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
    Handles tsmi_EquLayoutCustInd.Click
        ConfEquLayout("Cust", "Ind")
    End Sub
    Private Sub tsmi_EquLayoutCustPair_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
    Handles tsmi_EquLayoutCustPair.Click
        ConfEquLayout("Cust", "Pair")
    End Sub
    Private Sub tsmi_EquLayoutCustTeam_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
   Handles tsmi_EquLayoutCustTeam.Click
        ConfEquLayout("Cust", "Team")
    End Sub
    Private Sub tsmi_EquLayoutPonyInd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
    Handles tsmi_EquLayoutPonyInd.Click
        ConfEquLayout("Pony", "Ind")
    End Sub
    Private Sub tsmi_EquLayoutPonyPair_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
    Handles tsmi_EquLayoutPonyPair.Click
        ConfEquLayout("Pony", "Pair")
    End Sub
    Private Sub tsmi_EquLayoutPonyTeam_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
   Handles tsmi_EquLayoutPonyTeam.Click
        ConfEquLayout("Pony", "Team")
    End Sub
    ''' <summary>
    ''' Unlike the race dialog, the equipment dialog receives category and type as two separate
    ''' constructor arguments, and a new instance is created on every call with no shared field to
    ''' guard.
    ''' </summary>
    Private Sub ConfEquLayout(ByVal raceCategory As String, ByVal compType As String)
        Dim EL As New frm_Equipment(raceCategory, compType)
        EL.ShowDialog()
        EL.Dispose()
    End Sub

    'Macro 0 - Configure Global Parameters
    Private Sub M0_GlobalParameters_Click(ByVal sender As System.Object, ByVal e As _
                                                   System.EventArgs) Handles M0_GlobalParameters.Click
        ' When the Global Parameters submenu is disabled, the user sees the shared "not enabled"
        ' message keyed by "GP" and no dialog is created.
        If tsmiEnabeledSubMenuGP = False Then
            DisplaySubMenuNotEnabeledMessage("GP")
            Exit Sub
        End If
        ' The form is built, shown modally at full screen, and disposed in that order; Dispose
        ' must come after ShowDialog returns.
        Dim gp As New frm_GlobalParameters
        gp.Text = "Global Parameters"
        gp.WindowState = FormWindowState.Maximized   'Filling a full screen window
        gp.ShowDialog()
        gp.Dispose()
    End Sub
#End Region
    Private Sub mnu_File_Backup_Click(ByVal sender As System.Object, ByVal e As _
                                       System.EventArgs) Handles mnu_File_Backup.Click
        ' Same gating pattern as the other submenus: the flag is checked before the backup form is
        ' constructed.
        If tsmiEnabeledSubMenuBackup = False Then
            DisplaySubMenuNotEnabeledMessage("Backup")
            Exit Sub
        End If
        Dim BU As New frm_BCK
        BU.Text = "Backup"
        BU.WindowState = FormWindowState.Maximized   'Filling a full screen window
        BU.ShowDialog()
        BU.Dispose()
    End Sub
    Private Sub mnu_File_Restore_Click(ByVal sender As System.Object, ByVal e As _
                                       System.EventArgs) Handles mnu_File_Restore.Click
        ' The restore form follows the backup pattern, with its own enable flag and message key.
        If tsmiEnabeledSubMenuRestore = False Then
            DisplaySubMenuNotEnabeledMessage("Restore")
            Exit Sub
        End If
        Dim BU As New frm_RST
        BU.Text = "Restore"
        BU.WindowState = FormWindowState.Maximized   'Filling a full screen window
        BU.ShowDialog()
        BU.Dispose()
    End Sub
    Private Sub mnu_File_Exit_Click(ByVal sender As System.Object, ByVal e As _
                                             System.EventArgs) Handles mnu_File_Exit.Click
        ' Closing the start form from the File menu goes through the normal Close path, so any
        ' closing handlers on the form still run.
        Me.Close()
    End Sub

#End Region
#Region "HELP"
#Region "tsmi_Help: ABOUT"
    Private Sub ExitToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As _
                                           System.EventArgs) Handles tsmi_Exit.Click
        Me.Close()
    End Sub
    Private Sub AboutSyveVelToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As _
                                           System.EventArgs) _
                                           Handles AboutSyveVelToolStripMenuItem.Click
        ' The About dialog has no enable flag and is always shown modally, then disposed.
        Dim AB As New frm_About
        AB.ShowDialog()
        AB.Dispose()
    End Sub
#End Region
#Region "Help Files doc and pdf"
    Private Sub tsmi_UserDocWord_Click(ByVal sender As System.Object, ByVal e As _
                                           System.EventArgs) Handles tsmi_UserDocWord.Click
        Try
            ' spDocFolder is joined to the file name with no separator, so it must end in a
            ' backslash. ShellOpen opens the file with its associated program. A missing file
            ' or a missing association both land in the Catch and show the same message.
            ShellOpen(spDocFolder & "Documentation.doc")
        Catch ex As Exception
            MessageBox.Show("The document you intended to read was not found.", "Document not found", MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Try
    End Sub
    Private Sub InstallationToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As _
                                            System.EventArgs) Handles InstallationToolStripMenuItem.Click
        Try
            ShellOpen(spDocFolder & "Installation.doc")
        Catch ex As Exception
            MessageBox.Show("The document you intended to read was not found.", "Document not found", MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Try
    End Sub
    'LicenceToolStripMenuItem_Click
    Private Sub LicenceToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As _
                                            System.EventArgs)
        Try
            Process.Start(spDocFolder & "Licence.txt")
        Catch ex As Exception
            MessageBox.Show("The document you intended to read was not found.", "Document not found", MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Try
    End Sub
    Private Sub NETFrameworkToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As _
                                            System.EventArgs) Handles NETFrameworkToolStripMenuItem.Click
        Try
            ShellOpen(spDocFolder & "Installing dotNet Framework.doc")
        Catch ex As Exception
            MessageBox.Show("The document you intended to read was not found.", "Document not found", MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Try
    End Sub
    Private Sub tsmi_ReadMeWord_Click(ByVal sender As System.Object, ByVal e As _
                                           System.EventArgs)
        Try
            Process.Start(spDocFolder & "READ ME.txt")
        Catch ex As Exception
            MessageBox.Show("The document you intended to read was not found.", "Document not found", MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Try
    End Sub
    'PDF--------------------------<#end P1
    Private Sub tsmi_UserDocPDF_Click(ByVal sender As System.Object, ByVal e As _
                                            System.EventArgs) Handles tsmi_UserDocPDF.Click
        Try
            ' Each help entry joins spDocFolder with a fixed file name and differs only in that
            ' name and extension, so renaming a document on disk means changing its string here.
            ShellOpen(spDocFolder & "Documentation.pdf")
        Catch ex As Exception
            MessageBox.Show("The document you intended to read was not found.", "Document not found", MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Try
    End Sub
    Private Sub tsmi_InstalPDF_Click(ByVal sender As System.Object, ByVal e As _
                                           System.EventArgs) Handles tsmi_InstalPDF.Click
        Try
            ShellOpen(spDocFolder & "Installation.pdf")
        Catch ex As Exception
            MessageBox.Show("The document you intended to read was not found.", "Document not found", MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Try
    End Sub
    Private Sub tsmi_LicencePDF_Click(ByVal sender As System.Object, ByVal e As _
                                     System.EventArgs)
        Try
            Process.Start(spDocFolder & "Licence.txt")
        Catch ex As Exception
            MessageBox.Show("The document you intended to read was not found.", "Document not found", MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Try
    End Sub
    Private Sub tsmi_FrameworkPDF_Click(ByVal sender As System.Object, ByVal e As _
                                            System.EventArgs) Handles tsmi_FrameworkPDF.Click
        Try
            ShellOpen(spDocFolder & "Installing dotNet Framework.pdf")
        Catch ex As Exception
            MessageBox.Show("The document you intended to read was not found.", "Document not found", MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Try
    End Sub
    Private Sub tsmi_ReadMePDF_Click(ByVal sender As System.Object, ByVal e As _
                                          System.EventArgs)
        Try
            Process.Start(spDocFolder & "READ ME.txt")
        Catch ex As Exception
            MessageBox.Show("The document you intended to read was not found.", "Document not found", MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Try
    End Sub
    Private Sub ViewPresentationPDFToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As _
                                           System.EventArgs) Handles ViewPresentationPDFToolStripMenuItem.Click
        Try
            ShellOpen(spDocFolder & "Presentation.pdf")
        Catch ex As Exception
            MessageBox.Show("The document you intended to read was not found.", "Document not found", MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Try
    End Sub
    Private Sub tsmi_README_Click(ByVal sender As System.Object, ByVal e As _
                                         System.EventArgs) Handles tsmi_README.Click
        Try
            ' The README entry opens the RTF file; the same catch shows the generic "not found"
            ' message on any failure.
            ShellOpen(spDocFolder & "READ ME.rtf")
        Catch ex As Exception
            MessageBox.Show("The document you intended to read was not found.", "Document not found", MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Try
    End Sub
#End Region
#End Region

#Region "Main Buttons Import/Export Comp"
    Private Sub ChooseALanguageToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As _
                                    System.EventArgs) Handles tsmi_ChooseLanguage.Click
        ' Choosing a language only makes the competition and race language submenus visible;
        ' nothing hides them again here.
        tsmi_LguComp.Visible = True
        tsmi_LguRaces.Visible = True
    End Sub
    Private Sub tsmi_ImportCompetition_Click(ByVal sender As System.Object, ByVal e As _
                                                System.EventArgs) Handles tsmi_ImportCompetition.Click
        Dim t_MsgBoxTitle As String
        Dim t_MsgBoxMsgPart1 As String
        Dim t_MsgBoxMsgPart2 As String
        Dim t_MsgBoxMsgPart3 As String
        Dim t_Answer As DialogResult = DialogResult.OK
        ' A non-empty Comp.ID means a competition is open, and importing is refused so the file
        ' being copied over cannot be the one in use.
        If String.IsNullOrEmpty(Comp.ID) = False Then  'A competition is currently open. It must be closed before importing a Competition
            t_MsgBoxTitle = "A Competition is currently Open"
            t_MsgBoxMsgPart1 = "There should be no Competition currently open when Importing a Competition." & CR & CR
            t_MsgBoxMsgPart2 = "Please close the currently open Competition using the Main Menu Option: 'File - Close Competition'."
            gpMsgBox(t_MsgBoxMsgPart1 & t_MsgBoxMsgPart2, t_MsgBoxTitle, M14.gpMsgBoxButtons.OK, _
                     gpMsgBoxIcon.Information, 1)
            Exit Sub
        End If
        ' The destination is the competition folder joined directly to the imported file's name,
        ' so spCompFolder must already end in a backslash.
        Dim sp_ExportCompDest As String = spCompFolder
        ' The file dialog starts in the user's Documents folder, whatever folder was used last
        ' time.
        ofd_ImportComp.InitialDirectory = System.Environment.GetFolderPath(Environment.SpecialFolder.Personal)
        ofd_ImportComp.FileName = ""
        ofd_ImportComp.Title = "Select a SyveVel Competition"
        ' The filter shows only files whose names start with "Comp" and end in ".dat"; other
        ' competition files cannot be picked from this dialog.
        ofd_ImportComp.Filter = "Competition files|Comp*.dat"
        ofd_ImportComp.ReadOnlyChecked = True
        ofd_ImportComp.Multiselect = False
        If ofd_ImportComp.ShowDialog = DialogResult.OK Then
            Dim t_NewFile As String = ofd_ImportComp.FileName
            ' FindFileName is called with the full selected path and its result is appended to the
            ' folder, giving the target path in the competition folder.
            sp_ExportCompDest = sp_ExportCompDest & FindFileName(t_NewFile, False)
            ' The selected file is checked again after the dialog, and if it is missing the error
            ' message below is shown and nothing is copied.
            If File.Exists(t_NewFile) Then
                ' t_Answer starts as OK, so when no file of that name exists the copy goes ahead
                ' without asking; only a name clash asks the user.
                If File.Exists(sp_ExportCompDest) Then 'Checking if an existing file with same name exists
                    t_MsgBoxTitle = "Competition with Same Name already Exists"
                    t_MsgBoxMsgPart1 = "A Competition with that name already exists in the competition folder." & CR & CR
                    t_MsgBoxMsgPart2 = "Do you want to Overwrite Competition with the Same Name?" & CR & CR
                    t_MsgBoxMsgPart3 = "Press OK to overwrite."
                    t_Answer = gpMsgBox(t_MsgBoxMsgPart1 & t_MsgBoxMsgPart2 & t_MsgBoxMsgPart3, _
                                        t_MsgBoxTitle, M14.gpMsgBoxButtons.OKCancel, _
                                        gpMsgBoxIcon.Warning, 1)
                End If
                If t_Answer = DialogResult.OK Then
                    ' Overwrite is passed as True because any clash has already been confirmed;
                    ' Cancel in the prompt leaves t_Answer not OK and skips the copy and the
                    ' success message.
                    File.Copy(t_NewFile, sp_ExportCompDest, True)
                    t_MsgBoxTitle = "The Competition was Imported"
                    t_MsgBoxMsgPart1 = "The Competition was successfully Imported to the competition folder." & CR & CR
                    t_MsgBoxMsgPart2 = "You can open it using the Main Menu Option 'File - Open Competition'." & CR & CR
                    gpMsgBox(t_MsgBoxMsgPart1 & t_MsgBoxMsgPart2, t_MsgBoxTitle, M14.gpMsgBoxButtons.OK, _
                         gpMsgBoxIcon.Information, 1)
                End If
            Else
                t_MsgBoxTitle = "The Competition could not be Imported"
                t_MsgBoxMsgPart1 = "Something went wrong while atempting to import the competition." & CR & CR
                t_MsgBoxMsgPart2 = "Please copy the competition manually using the Windows File Explorer." & CR & CR
                t_MsgBoxMsgPart3 = "Competition File Name: " & t_NewFile
                gpMsgBox(t_MsgBoxMsgPart1 & t_MsgBoxMsgPart2 & t_MsgBoxMsgPart3, t_MsgBoxTitle, _
                     M14.gpMsgBoxButtons.OK, gpMsgBoxIcon.Error, 1)
            End If
        End If
        ' The saved-competition count is refreshed after every run of the dialog, including a
        ' cancelled one, so it always reflects the folder's current contents.
        sp_NumSavedComps = GetTotNumSavedComps()
    End Sub
    Private Sub tsmi_ExportCompetition_Click(ByVal sender As System.Object, ByVal e As _
                                                System.EventArgs) Handles tsmi_ExportCompetition.Click
        Dim t_MsgBoxTitle As String
        Dim t_MsgBoxMsgPart1 As String
        Dim t_MsgBoxMsgPart2 As String
        Dim t_MsgBoxMsgPart3 As String
        Dim t_Answer As DialogResult = DialogResult.OK

        ' Export works only on the open competition, since its file name comes from
        ' sp_CompFileName; with no Comp.ID the user is told to open one first.
        If String.IsNullOrEmpty(Comp.ID) Then
            t_MsgBoxTitle = "No Competition is Selected"
            t_MsgBoxMsgPart1 = "The Competition to export must be opened before it can be exported." & CR & CR
            t_MsgBoxMsgPart2 = "Please open the Competition you intend to export using the Main Menu Option:" & _
                               " 'File - Open Competition'."
            gpMsgBox(t_MsgBoxMsgPart1 & t_MsgBoxMsgPart2, t_MsgBoxTitle, M14.gpMsgBoxButtons.OK, _
                     gpMsgBoxIcon.Information, 1)
            Exit Sub
        End If

        ' The source is the open competition's file inside the competition folder, joined with no
        ' separator.
        Dim sp_ExportCompSrc As String = spCompFolder & sp_CompFileName
        fbd_ExportComp.Description = "Please select a folder to store the competition in." & CR & CR & _
             "You may also create a new folder."
        ' The folder browser always opens at the user's Documents folder, and the New Folder
        ' button lets the user create a destination on the spot.
        fbd_ExportComp.SelectedPath = System.Environment.GetFolderPath(Environment.SpecialFolder.Personal)
        fbd_ExportComp.ShowNewFolderButton = True
        If fbd_ExportComp.ShowDialog = DialogResult.OK Then
            Dim t_NewFolder As String = fbd_ExportComp.SelectedPath
            ' Reversing the path and taking its first character reads the last character of the
            ' path. For example, "C:\Temp" gets "\" plus the file name, while a drive root such as
            ' "D:\" already ends in a backslash and gets only the file name.
            If Mid(StrReverse(t_NewFolder), 1, 1) <> "\" Then
                t_NewFolder = t_NewFolder & "\" & sp_CompFileName
            Else
                t_NewFolder = t_NewFolder & sp_CompFileName
            End If

            ' If the open competition's file is missing from the competition folder, the error
            ' branch asks the user to copy it by hand instead of trying to copy.
            If File.Exists(sp_ExportCompSrc) Then
                ' As with import, t_Answer stays OK unless a file with the same name is already in
                ' the destination, and only then is the user asked to confirm.
                If File.Exists(t_NewFolder) Then 'Checking if an existing file with same name exists
                    t_MsgBoxTitle = "Competition with Same Name already Exists"
                    t_MsgBoxMsgPart1 = "A Competition with that name already exists in the destination folder." & CR & CR
                    t_MsgBoxMsgPart2 = "Do you want to Overwrite Competition with the Same Name?" & CR & CR
                    t_MsgBoxMsgPart3 = "Press OK to overwrite or Cancel to select another destination folder."
                    t_Answer = gpMsgBox(t_MsgBoxMsgPart1 & t_MsgBoxMsgPart2 & t_MsgBoxMsgPart3, _
                        t_MsgBoxTitle, M14.gpMsgBoxButtons.OKCancel, M14.gpMsgBoxIcon.Warning, 1)
                End If
                If t_Answer = DialogResult.OK Then
                    ' The copy overwrites the destination; a clash the user declined never reaches
                    ' this line because t_Answer is then not OK.
                    File.Copy(sp_ExportCompSrc, t_NewFolder, True)
                    t_MsgBoxTitle = "The Competition was Exported"
                    t_MsgBoxMsgPart1 = "The Competition was successfully exported." & CR & CR
                    ' The success message shows the folder the user picked, not the full target
                    ' path built above, followed by the file name on its own line.
                    t_MsgBoxMsgPart2 = "It can be found in the following Folder: " & fbd_ExportComp.SelectedPath & _
                        CR & CR
                    t_MsgBoxMsgPart3 = "Competition File Name: " & sp_CompFileName
                    gpMsgBox(t_MsgBoxMsgPart1 & t_MsgBoxMsgPart2 & t_MsgBoxMsgPart3, _
                        t_MsgBoxTitle, M14.gpMsgBoxButtons.OK, gpMsgBoxIcon.Information, 1)
                End If

            Else
                t_MsgBoxTitle = "The Competition could not be Exported"
                t_MsgBoxMsgPart1 = "Something went wrong while atempting to export the competition." & CR & CR
                t_MsgBoxMsgPart2 = "Please copy the competition manually using the Windows File Explorer." & CR & CR
                t_MsgBoxMsgPart3 = "Competition File Name: " & sp_CompFileName
                gpMsgBox(t_MsgBoxMsgPart1 & t_MsgBoxMsgPart2 & t_MsgBoxMsgPart3, t_MsgBoxTitle, _
                M14.gpMsgBoxButtons.OK, gpMsgBoxIcon.Error, 1)
            End If
        End If
    End Sub

    'M1 Runner Master
    'Menu_Data Manager/Export Runner Master--------------------<####End P1 Begin P2
    Private Sub tsmi_M1_Export_Click(ByVal sender As System.Object, ByVal e As _
                                         System.EventArgs) Handles tsmi_M1_Export.Click
    End Sub
    Private Sub tsmi_M1_Import_Click(ByVal sender As System.Object, ByVal e As _
                                             System.EventArgs) Handles tsmi_M1_Import.Click
    End Sub
#End Region

#Region "Version/Release/Fix Control - Download Newest Version"
    ''' <summary>
    ''' Builds a time stamp as "h:m:s d/M-yyyy" from the current local time. The parts are not
    ''' zero-padded, so 9 hours, 5 minutes and 7 seconds give "9:5:7" rather than "09:05:07". Bytes
    ''' are enough because every part but the year is at most 59.
    ''' </summary>
    Private Function CreateNewIniSaveTime() As String
        Dim t_DateData As DateTime = Now
        Dim t_Hour As Byte = t_DateData.Hour
        Dim t_Minute As Byte = t_DateData.Minute
        Dim t_Second As Byte = t_DateData.Second
        Dim t_Day As Byte = t_DateData.Day
        Dim t_Month As Byte = t_DateData.Month
        Dim t_Year As Integer = t_DateData.Year
        Dim t_IniSaveTime As String = t_Hour & ":" & t_Minute & ":" & t_Second & " " & t_Day & _
                    "/" & t_Month & "-" & t_Year
        Return t_IniSaveTime
    End Function
    ''' <summary>
    ''' Runs on the background worker and does two FTP steps in order: an optional one-byte upload,
    ''' then a download of a text list that is split into lines and shown in a Yes/No message box.
    ''' </summary>
    Private Sub bgw_DownloadNewestRelease_DoWork(ByVal sender As System.Object, ByVal e As _
                                                  System.ComponentModel.DoWorkEventArgs) _
   Handles bgw_DownloadNewestVersion.DoWork
        'Uploading Country ISO-byte to FTP-server for Usage Statistics
        Dim t_FileName As String
        Dim t_UpdateAvailable As Boolean = True
        Dim uploadResponse As String
        'Uploading Country ISO-byte to FTP server for Usage Statistics
        If tp_SuppresTestUpload = False Then
            ' The upload runs only when tp_SuppresTestUpload is False. The current region's
            ' two-letter code is turned into one byte by ISOByte and written to a new file whose
            ' random name comes from CreateFileName.
            Dim t_IsoByte As Byte = ISOByte(System.Globalization.RegionInfo.CurrentRegion.TwoLetterISORegionName)
            Dim t_Filename01 As String = CreateFileName()
            ' The FTP address is the upload path constant with the generated file name appended,
            ' so each run writes a separate file instead of replacing an earlier one.
            Dim request As System.Net.FtpWebRequest = _
            CType(WebRequest.Create(GlobConst.FtpPathUploadTest & t_Filename01), FtpWebRequest)
            request.Credentials = New Net.NetworkCredential(GlobVar.FtpSite, spFtpPwdEncrypted)
            request.Method = System.Net.WebRequestMethods.Ftp.UploadFile
            Dim streamLength As Integer
            Dim stream As System.IO.Stream
            ' UseBinary False sends the data in ASCII mode; passive mode lets the client open the
            ' data connection, and KeepAlive False closes the control connection once the request
            ' ends.
            request.UseBinary = False
            request.UsePassive = True
            request.KeepAlive = False
            ' The upload body is a single byte, so the file on the server is exactly one byte
            ' long.
            Dim fileContents(0) As Byte  'Declaring a byte array with one element
            fileContents(0) = t_IsoByte
            streamLength = fileContents.Length
            ' Write errors are swallowed so that a failed upload never stops the worker from
            ' reaching the download step below.
            Try
                stream = request.GetRequestStream()
                stream.Write(fileContents, 0, fileContents.Length)
            Catch ex As Exception
            End Try
            ' Close, Dispose and GetResponse each have their own Try, so a failure in one cleanup
            ' step, including a stream that was never opened, does not skip the next.
            Try
                stream.Close()
            Catch ex As Exception
            End Try
            Try
                stream.Dispose()
            Catch ex As Exception
            End Try
            ' For an FTP upload the transfer is finished by getting and closing the response,
            ' which happens after the request stream is closed.
            Try
                request.GetResponse().Close()
            Catch ex As Exception
            End Try
        End If

        'Downloading info about newest release of software using FTP Server
        If tp_UpdatesAvailableTest Then
            t_FileName = "NewestVersionTest.txt" 'To be used only for testing purposes
        Else
            t_FileName = "NewestVersionProd.txt" 'To be used in production
        End If
        t_FileName = "NewTeamRaces.txt"
        ' The download uses the same credentials as the upload, but in binary mode and with the
        ' download path constant.
        Dim request02 As FtpWebRequest = _
                 CType(WebRequest.Create(GlobConst.FtpPathDownload & t_FileName), FtpWebRequest)
        request02.Credentials = New NetworkCredential(GlobVar.FtpSite, spFtpPwdEncrypted)
        request02.KeepAlive = False
        request02.UseBinary = True
        request02.Method = Net.WebRequestMethods.Ftp.DownloadFile
        ' The nested Using blocks close the reader, stream and response even when reading throws;
        ' any failure lands in the Catch and marks the update as not available.
        Try
            Using Response As FtpWebResponse =
               CType(request02.GetResponse, System.Net.FtpWebResponse)
                Using responseStream As System.IO.Stream = Response.GetResponseStream()
                    Using Reader As New System.IO.StreamReader(responseStream)
                        ' The whole file is read into uploadResponse as one string, and the line
                        ' splitting later works on it.
                        uploadResponse = Reader.ReadToEnd()
                        Reader.Close()
                    End Using
                End Using
                Response.Close()
            End Using
        Catch ex As Exception
            ' A failed download clears t_UpdateAvailable, so the comparison block below is skipped
            ' and uploadResponse, still unset, is never split. The message appears only in the
            ' development phase.
            t_UpdateAvailable = False
            If spDevelopmentPhase Then
                MsgBox("Errors when downloading info about new updates")
            End If
        End Try
        If t_UpdateAvailable = True Then
            ' The current list is the installed race catalogue; where it is missing there is
            ' nothing to compare with.
            Dim Path As String = spRacesFolder & "Races_Team_Int.dat"

            ' Splitting on the characters of vbCrLf with RemoveEmptyEntries treats CR and LF each
            ' as separators and drops the empty entries between them. For example, "A" CR LF "B"
            ' CR LF gives {"A", "B"}.
            Dim NewStringLines As String() = uploadResponse.Split(vbCrLf.ToCharArray,
                            System.StringSplitOptions.RemoveEmptyEntries)
            ' When the installed list file is missing, an empty array is used, so the comparison
            ' loop finds no matches and does not throw.
            Dim CurrentLines03 As String() = If(System.IO.File.Exists(Path), System.IO.File.ReadAllLines(Path), New String() {})
            Dim Matching As ArrayList
            Matching = New ArrayList


            ' Every downloaded line is compared with every installed line, so a line that appears
            ' twice in the installed file is added to Matching twice.
            For Each Line03 As String In NewStringLines
                For Each Line04 As String In CurrentLines03
                    If Line03 = Line04 Then
                        Matching.Add(Line03)
                    End If
                Next
            Next


            Dim a As String = "Official Racelists has been updated"
            Dim b As String = "Do you want to Download and Install this new Update?"
            Dim b03 As String = ""
            ' The message text lists every downloaded line, each followed by CR LF, whether or not
            ' it already matched an installed line.
            For Each asti As String In NewStringLines
                b03 = b03 & asti & vbCrLf
            Next
            ' The second button, No, is the default, so pressing Enter declines.
            MessageBox.Show(b03, a, MessageBoxButtons.YesNo, _
            MessageBoxIcon.Question, MessageBoxDefaultButton.Button2)

        End If
        t_UpdateAvailable = False
        If t_UpdateAvailable = True Then  'Updates are available
            Dim t_Version As Integer = CInt(Mid(uploadResponse, 1, 1))
            Dim t_Release As Integer = CInt(Mid(uploadResponse, 2, 1))
            Dim t_Fix As Integer = CInt(Mid(uploadResponse, 3, 1))
            If t_Version > sp_thisGP_Version Then
                Dim m As New ElteLix.frm_Dlg01("Version", uploadResponse)
                Dim t_Result As DialogResult = m.ShowDialog
                Exit Sub
            End If
            If t_Version = sp_thisGP_Version And t_Release > sp_thisGP_Release Then
                Dim m As New ElteLix.frm_Dlg01("Release", uploadResponse)
                Dim t_Result As DialogResult = m.ShowDialog
                Exit Sub
            End If
            If t_Version = sp_thisGP_Version And t_Release = sp_thisGP_Release And t_Fix > sp_thisGP_Fix Then
                Dim m As New ElteLix.frm_Dlg01("Fix", uploadResponse)
                Dim t_Result As DialogResult = m.ShowDialog
            End If

        End If

    End Sub
    ''' <summary>
    ''' Builds an upload file name of the form "UT" plus six digits plus ".txt". Randomize seeds the
    ''' generator from the system timer, so repeated runs give different names.
    ''' </summary>
    Private Function CreateFileName() As String
        Dim t_MaxNumb As Integer = 999999
        Randomize()
        ' Rnd returns a value from 0 up to but not including 1, so the product plus 1 runs from 1
        ' to just under 1,000,000, and CInt rounding can reach 1,000,000.
        Dim t_NewNum As Integer = CInt((t_MaxNumb * Rnd()) + 1)
        ' Clamping caps the number at 999999, so it never takes more than six digits and the
        ' padding length below never goes negative.
        If t_NewNum > t_MaxNumb Then t_NewNum = t_MaxNumb
        Dim t_Length As Integer = Len(CStr(t_NewNum))
        ' Left-padding brings the number to six digits. For example, 42 has length 2, so four
        ' zeros are taken and the name becomes "UT000042.txt"; a six-digit number gets an empty
        ' pad.
        Dim t_ZeroString As String = Strings.Left("000000", 6 - t_Length)
        Dim t_FileName As String = "UT" & t_ZeroString & t_NewNum & ".txt"
        Return t_FileName
    End Function
#End Region
End Class
