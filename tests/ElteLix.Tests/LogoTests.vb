Imports System.Reflection
Imports System.Windows.Forms

''' <summary>
''' File → Configure Logos → Default Logos | This Competition Only, through frm_LogoAdmin1,
''' the logo picker frm_LogoAdmin2 and the import window frm_LogoAdmin3.
''' </summary>
Public Class LogoTests
    ''' <summary>
    ''' Folder holding GP.dat and ImportedLogos.dat, both of which these tests read and restore.
    ''' </summary>
    Private Shared ReadOnly Sys As String = Program.AppData & "System/"

    ''' <summary>
    ''' Every test instance calls Program.Start before its test runs.
    ''' </summary>
    Public Sub New()
        Program.Start()
    End Sub

    ''' <summary>
    ''' OnClick is protected, so reflection calls it to raise Click on controls such as PictureBox,
    ''' which have no PerformClick.
    ''' </summary>
    Private Shared Sub ClickOn(c As Control)
        GetType(Control).GetMethod("OnClick", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(c, {EventArgs.Empty})
    End Sub

    ''' <summary>Opens the File menu, which sets what its items allow, and clicks the item.</summary>
    Private Shared Sub FileMenu(item As ToolStripItem)
        ' Showing and hiding the drop-down runs the menu's opening code, so the item is clicked in
        ' the enabled state a user would see.
        Program.Run(Sub()
                        Program.MainForm.M0.ShowDropDown()
                        Program.MainForm.M0.HideDropDown()
                        item.PerformClick()
                    End Sub)
    End Sub

    ''' <summary>The logo picker's answer: a click on the picture of the logo named name.</summary>
    Private Shared Sub Pick(name As String)
        ' The picker shows each logo as a GroupBox titled with its name. The first PictureBox
        ' inside that box is clicked. Tests register answers in the order their dialogs open.
        Program.Answer(Sub(f As Form) ClickOn(CType(f, frm_LogoAdmin2).pnl_Logos.Controls.OfType(Of GroupBox).
                                               First(Function(g) g.Text = name).Controls.OfType(Of PictureBox).First()))
    End Sub

    ''' <summary>Points the program at the shipped logos (start-up takes them from the exe folder, here the test host's).</summary>
    Private Shared Function UseShippedLogos() As String
        ' The previous folder is returned so each test can put it back in its Finally block.
        Dim installed = M12.spOfficialLogosFolder
        Program.Run(Sub() M12.spOfficialLogosFolder = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Logos") & "\")
        Return installed
    End Function

    <Fact>
    Public Sub DefaultLogosAreSavedToGPdatAndShownAgainAfterReading()
        ' GP.dat is saved because this test rewrites the default logos there. Finally writes it
        ' back and rereads it.
        Dim saved = File.ReadAllText(Sys & "GP.dat")
        Dim installed = UseShippedLogos()
        Try
            ' BeginInvoke lets the dialog finish showing before the clicks run. Each Add button
            ' opens the picker, answered by the next Pick: left gets OfficialLogo, right gets
            ' SecondaryLogo.
            Program.Answer(Sub(f As Form) f.BeginInvoke(Sub()
                                                            CType(f, frm_LogoAdmin1).btn_AddLeftLogo.PerformClick()
                                                            CType(f, frm_LogoAdmin1).btn_AddRightLogo.PerformClick()
                                                            CType(f, frm_LogoAdmin1).btn_SaveClose.PerformClick()
                                                        End Sub))
            Pick("OfficialLogo")
            Pick("SecondaryLogo")
            FileMenu(Program.MainForm.DefaultLogosToolStripMenuItem)
            Dim lines = File.ReadAllLines(Sys & "GP.dat")
            ' Official logos are stored relative to the official logos folder, as subfolder\file.
            Assert.Contains("DefaultLeftLogo, Key=N/A, Value=ImgaOfficialLogos\OfficialLogo.png", lines)
            Assert.Contains("DefaultRightLogo, Key=N/A, Value=SecondaryOfficialLogos\SecondaryLogo.png", lines)

            Dim shown = ""
            Program.Run(Sub()
                            ' Resetting to factory values and then rereading GP.dat makes the
                            ' reopened dialog show what was saved, not values still held in
                            ' memory.
                            GlobVar.UseFactoryDefault()
                            Assert.True(GlobVar.ReadAllGlobalValues())
                        End Sub)
            Program.Answer(Sub(f As Form)
                               Dim a = CType(f, frm_LogoAdmin1)
                               ' The three flags are joined with "|". "True|True|True" means both
                               ' pictures loaded and the centre label is visible.
                               shown = (a.pbox_LogoLeft.Image IsNot Nothing) & "|" & (a.pbox_LogoRight.Image IsNot Nothing) & "|" & a.lbl_DocTypeCenter.Visible
                               a.btn_CancelClose.PerformClick()
                           End Sub)
            FileMenu(Program.MainForm.DefaultLogosToolStripMenuItem)
            Assert.Equal("True|True|True", shown)
        Finally
            File.WriteAllText(Sys & "GP.dat", saved)
            Program.Run(Sub()
                            GlobVar.ReadAllGlobalValues()
                            M12.spOfficialLogosFolder = installed
                        End Sub)
        End Try
    End Sub

    <Fact>
    Public Sub ANewCompetitionStartsWithTheDefaultLogos()
        Program.Run(Sub()
                        ' Defaults are changed in memory only. ReadAllGlobalValues in Finally
                        ' restores them from GP.dat.
                        GlobVar.DefaultLeftLogo = "ImgaOfficialLogos\OfficialLogo.png"
                        GlobVar.DefaultRightLogo = "SecondaryOfficialLogos\SecondaryLogo.png"
                    End Sub)
        Try
            Dim id = CompetitionTests.CreateCompetition("Default Cup", "Lund")
            ' A competition's file name starts with its ID and "_". Single() requires exactly one
            ' such file.
            Dim lines = File.ReadAllLines(Directory.GetFiles(Program.AppData & "Competitions", id & "_*.dat").Single())
            Assert.Contains("UpperLeftLogo, Key=N/A, Value=ImgaOfficialLogos\OfficialLogo.png", lines)
            Assert.Contains("UpperRightLogo, Key=N/A, Value=SecondaryOfficialLogos\SecondaryLogo.png", lines)
        Finally
            CompetitionTests.CloseCompetition()
            Program.Run(Sub() GlobVar.ReadAllGlobalValues())
        End Try
    End Sub

    <Fact>
    Public Sub AnImportedLogoIsSavedForThisCompetitionOnlyAndPrintedInItsHeader()
        ' A unique temp folder keeps runs apart. The file Club-Crest.png is offered in the picker
        ' as "Club Crest", the name picked below.
        Dim dir = Path.Combine(Path.GetTempPath(), "rlogo-" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(dir)
        Dim logo = Path.Combine(dir, "Club-Crest.png")
        ' The blank 40 x 20 bitmap gives a size that the PDF check below can recognise.
        Using b As New Drawing.Bitmap(40, 20)
            b.Save(logo, Drawing.Imaging.ImageFormat.Png)
        End Using
        Dim installed = UseShippedLogos()
        Dim id = CompetitionTests.CreateCompetition("Logo Cup", "Lund")
        Try
            ' The dialogs open in this order: import window, file dialog, picker for the left
            ' logo, picker for the right logo. The answers are registered in that same order.
            Program.Answer(Sub(f As Form) f.BeginInvoke(Sub()
                                                            CType(f, frm_LogoAdmin1).btn_ImportNewLogo.PerformClick()
                                                            CType(f, frm_LogoAdmin1).btn_AddLeftLogo.PerformClick()
                                                            CType(f, frm_LogoAdmin1).btn_AddRightLogo.PerformClick()
                                                            CType(f, frm_LogoAdmin1).btn_SaveClose.PerformClick()
                                                        End Sub))
            Program.Answer(Sub(f As Form) f.BeginInvoke(Sub()
                                                            CType(f, frm_LogoAdmin3).btn_OpenFileDialog.PerformClick()
                                                            CType(f, frm_LogoAdmin3).btn_SaveClose.PerformClick()
                                                        End Sub))
            Program.Answer(Sub(f As Form)
                               ' The file dialog is answered by typing the path into its empty
                               ' plain ComboBox (exact type, so subclasses are skipped) and
                               ' pressing its accept button.
                               f.Controls.OfType(Of ComboBox).First(Function(c) c.GetType() Is GetType(ComboBox) AndAlso c.Text = "").Text = logo
                               f.AcceptButton.PerformClick()
                           End Sub)
            Pick("OfficialLogo")
            Pick("Club Crest")
            FileMenu(Program.MainForm.tsmi_LogosThisCompOnly)
            Assert.Equal(logo, File.ReadAllLines(Sys & "ImportedLogos.dat")(1))
            Dim lines = File.ReadAllLines(Directory.GetFiles(Program.AppData & "Competitions", id & "_*.dat").Single())
            Assert.Contains("UpperLeftLogo, Key=N/A, Value=ImgaOfficialLogos\OfficialLogo.png", lines)
            ' An imported logo is stored by its full path, unlike the relative official one.
            Assert.Contains("UpperRightLogo, Key=N/A, Value=" & logo, lines)
            ' Importing for this competition only leaves the default logos in GP.dat untouched.
            Assert.DoesNotContain("Club", File.ReadAllText(Sys & "GP.dat"))

            ' A printout of the competition carries both logos in its header.
            Program.Answer(Sub(f As Form)
                               ' Answer for the team-name prompt that adding a unit opens.
                               CType(f, frm_TPIa).tbox_TPI.Text = "Team A"
                               CType(f, frm_TPIa).btn_OK.PerformClick()
                           End Sub)
            Dim pdf = ""
            Program.Run(Sub()
                            Program.MainForm.tsmi3.PerformClick()
                            Dim tpi = CType(M11.Frm(1, 3), frm_TPI)
                            tpi.btn_AddNewUnit.PerformClick()
                            tpi.btn_PrintShort.PerformClick()
                            ' Short list.pdf is printed into the competition's print folder. The
                            ' path uses forward slashes for this host.
                            pdf = M12.spFullPrintFolderName.Replace("\", "/") & "Short list.pdf"
                        End Sub)
            ' pdfimages -list prints two header lines and then one row per image. Skip(2) drops
            ' the headers.
            Dim psi As New Diagnostics.ProcessStartInfo("pdfimages", "-list """ & pdf & """") With {.UseShellExecute = False, .RedirectStandardOutput = True}
            Using p = Diagnostics.Process.Start(psi)
                ' Each row keeps columns 0, 2, 3 and 4 (page, type, width, height). Rows whose
                ' type is not "image" are dropped. Sorting by length puts "1 image 100 100" (15
                ' characters) before "1 image 40 20" (13).
                Dim images = p.StandardOutput.ReadToEnd().Split({vbLf}, StringSplitOptions.RemoveEmptyEntries).Skip(2)
                p.WaitForExit()
                ' One row per image (page, number, type, width, height, ...): the 100x100 official logo and the 40x20 crest on page 1.
                Assert.Equal({"1 image 100 100", "1 image 40 20"}, images.Select(Function(l) String.Join(" ", l.Split({" "c}, StringSplitOptions.RemoveEmptyEntries).Where(Function(x, i) i = 0 OrElse i >= 2 AndAlso i <= 4))).
                             Where(Function(r) r.Contains(" image ")).OrderByDescending(Function(r) r.Length))
            End Using
        Finally
            ' Removes the imported logo from the saved list, restores the logos folder and deletes
            ' the temp folder, so later tests see the starting state.
            CompetitionTests.CloseCompetition()
            Program.Run(Sub()
                            ImportedLogos.DeleteLogo(logo)
                            ImportedLogos.SaveToFile()
                            M12.spOfficialLogosFolder = installed
                        End Sub)
            Directory.Delete(dir, True)
        End Try
    End Sub

    <Fact>
    Public Sub AFileThatIsNoPictureIsNotImportedAsALogo()
        ' Text content under a .png name makes a file that has the right extension but is not a
        ' picture.
        Dim fake = Path.Combine(Path.GetTempPath(), "rlogo-" & Guid.NewGuid().ToString("N") & ".png")
        File.WriteAllText(fake, "not a picture")
        Try
            ' In the import window the test opens the file dialog, tries to save (the file is
            ' rejected), then cancels. It then cancels the logo dialog.
            Program.Answer(Sub(f As Form) f.BeginInvoke(Sub()
                                                            CType(f, frm_LogoAdmin1).btn_ImportNewLogo.PerformClick()
                                                            CType(f, frm_LogoAdmin1).btn_CancelClose.PerformClick()
                                                        End Sub))
            Program.Answer(Sub(f As Form) f.BeginInvoke(Sub()
                                                            CType(f, frm_LogoAdmin3).btn_OpenFileDialog.PerformClick()
                                                            CType(f, frm_LogoAdmin3).btn_SaveClose.PerformClick()
                                                            CType(f, frm_LogoAdmin3).btn_CancelClose.PerformClick()
                                                        End Sub))
            Program.Answer(Sub(f As Form)
                               f.Controls.OfType(Of ComboBox).First(Function(c) c.GetType() Is GetType(ComboBox) AndAlso c.Text = "").Text = fake
                               f.AcceptButton.PerformClick()
                           End Sub)
            ' Clearing first means only messages from this menu action are checked.
            Program.Messages.Clear()
            FileMenu(Program.MainForm.DefaultLogosToolStripMenuItem)
            Assert.Contains(Program.Messages, Function(m) m.Contains("Invalid Picture File"))
            ' Both the picture check and the failed save must report.
            Assert.Contains(Program.Messages, Function(m) m.Contains("No Logo Selected"))
            ' Every entry, Logo(0) to Logo(NumImportedLogos - 1), is checked, and the fake file
            ' must not be among them.
            Program.Run(Sub() Assert.DoesNotContain(fake, Enumerable.Range(0, ImportedLogos.NumImportedLogos).Select(Function(i) ImportedLogos.Logo(i))))
        Finally
            Program.Run(Sub()
                            ImportedLogos.DeleteLogo(fake)
                            ImportedLogos.SaveToFile()
                        End Sub)
            File.Delete(fake)
        End Try
    End Sub

    <Fact>
    Public Sub AnImportedLogoWhoseFileIsGoneIsReportedAndCanBeDeletedFromTheList()
        ' The folder is never created, so this imported logo's file does not exist.
        Dim gone = Path.Combine(Path.GetTempPath(), "rlogo-gone", "Old-Crest.png")
        Dim installed = UseShippedLogos()
        Try
            ' The missing file is put at the head of the imported list.
            Program.Run(Sub() ImportedLogos.InsertAsFirstLogo(gone))
            Program.Answer(Sub(f As Form) f.BeginInvoke(Sub()
                                                            CType(f, frm_LogoAdmin1).btn_AddLeftLogo.PerformClick()
                                                            CType(f, frm_LogoAdmin1).btn_CancelClose.PerformClick()
                                                        End Sub))
            ' The picker is met while it loads, under its own "not found" box, so its work waits until it is shown.
            Program.Answer(Sub(f As Form) AddHandler f.Shown, Sub() f.BeginInvoke(Sub()
                                                                                     ' The single Button in the "Old Crest" box is its
                                                                                     ' delete button. Its confirmation box is answered
                                                                                     ' Yes below.
                                                                                     Dim box = CType(f, frm_LogoAdmin2).pnl_Logos.Controls.OfType(Of GroupBox).First(Function(g) g.Text = "Old Crest")
                                                                                     box.Controls.OfType(Of Button).Single().PerformClick()
                                                                                     CType(f, frm_LogoAdmin2).btn_Cancel.PerformClick()
                                                                                 End Sub))
            ' The "not found" box that opens while the picker loads is simply closed.
            Program.Answer(Sub(f As Form) f.Close())
            Program.Answer(Sub(f As Form) CType(f, frm_gpMsgBox).btn_Yes.PerformClick())
            Program.Messages.Clear()
            FileMenu(Program.MainForm.DefaultLogosToolStripMenuItem)
            Assert.Contains(Program.Messages, Function(m) m.Contains("Imported Logos not found"))
            Assert.Contains(Program.Messages, Function(m) m.Contains("Deleting an Imported Logo") AndAlso m.Contains("<Old Crest>"))
            ' After the deletion only the version line is left, so the imported list is empty.
            Assert.Equal(1, File.ReadAllLines(Sys & "ImportedLogos.dat").Length)
        Finally
            Program.Run(Sub()
                            ' Cleanup in case the deletion did not happen.
                            ImportedLogos.DeleteLogo(gone)
                            ImportedLogos.SaveToFile()
                            M12.spOfficialLogosFolder = installed
                        End Sub)
        End Try
    End Sub

    <Fact>
    Public Sub DefaultLogosOfferNoCopyToACompetitionNotYetSaved()
        ' Starting at True makes the assertion fail if the dialog is never answered.
        Dim offered As Boolean = True
        Try
            ' The new competition is created but not saved.
            Program.Run(Sub() Program.MainForm.tsmi_FileCreateNewComp.PerformClick())
            Program.Answer(Sub(f As Form)
                               ' The box for also applying the defaults to this competition must
                               ' be hidden.
                               offered = CType(f, frm_LogoAdmin1).chbox_AlsoUseThisComp.Visible
                               CType(f, frm_LogoAdmin1).btn_CancelClose.PerformClick()
                           End Sub)
            FileMenu(Program.MainForm.DefaultLogosToolStripMenuItem)
            Assert.False(offered)
        Finally
            CompetitionTests.CloseCompetition()
        End Try
    End Sub

    ''' <summary>Opens the logo picker over new official logo folders, after fill has put files into the first, and returns the names of the logos it shows.</summary>
    Private Shared Function PickerLogos(Optional fill As Action(Of String) = Nothing) As String
        ' Each call gets fresh, empty official logo folders under a unique temp path.
        Dim dir = Path.Combine(Path.GetTempPath(), "rlogo-" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(Path.Combine(dir, "ImgaOfficialLogos"))
        Directory.CreateDirectory(Path.Combine(dir, "SecondaryOfficialLogos"))
        If fill IsNot Nothing Then fill(Path.Combine(dir, "ImgaOfficialLogos"))
        Dim installed = M12.spOfficialLogosFolder
        ' "not shown" stays if the picker never opens, so any expected list of names fails.
        Dim names = "not shown"
        Program.Run(Sub() M12.spOfficialLogosFolder = dir & "/")
        Try
            ' Precondition: there are no imported logos, so the picker shows only files from the
            ' temp folders.
            Program.Run(Sub() Assert.Equal(0, ImportedLogos.NumImportedLogos))
            Program.Answer(Sub(f As Form) f.BeginInvoke(Sub()
                                                            CType(f, frm_LogoAdmin1).btn_AddLeftLogo.PerformClick()
                                                            CType(f, frm_LogoAdmin1).btn_CancelClose.PerformClick()
                                                        End Sub))
            Program.Answer(Sub(f As Form)
                               names = String.Join("|", CType(f, frm_LogoAdmin2).pnl_Logos.Controls.OfType(Of GroupBox).Select(Function(g) g.Text))
                               CType(f, frm_LogoAdmin2).btn_Cancel.PerformClick()
                           End Sub)
            FileMenu(Program.MainForm.DefaultLogosToolStripMenuItem)
        Finally
            Program.Run(Sub() M12.spOfficialLogosFolder = installed)
            Directory.Delete(dir, True)
        End Try
        Return names
    End Function

    <Fact>
    Public Sub ThePickerOpensWithNoLogosAnywhere()
        ' Empty folders give no group boxes, so the joined names are "".
        Assert.Equal("", PickerLogos())
    End Sub

    <Fact>
    Public Sub AFileThatIsNoPictureInALogoFolderIsNotOffered()
        Assert.Equal("OfficialLogo", PickerLogos(Sub(official)
                                                     ' Thumbs.db is not a picture and must be skipped,
                                                     ' leaving only OfficialLogo.
                                                     File.Copy(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Logos", "ImgaOfficialLogos", "OfficialLogo.png"), Path.Combine(official, "OfficialLogo.png"))
                                                     File.WriteAllText(Path.Combine(official, "Thumbs.db"), "thumbnail cache")
                                                 End Sub))
    End Sub

    <Fact>
    Public Sub AnImportedLogoThatIsNoPictureIsShownAsNotFound()
        ' A text file under a .png name, in its own temp folder. It is listed as "Old Crest".
        Dim fake = Path.Combine(Path.GetTempPath(), "rlogo-" & Guid.NewGuid().ToString("N"), "Old-Crest.png")
        Directory.CreateDirectory(Path.GetDirectoryName(fake))
        File.WriteAllText(fake, "not a picture")
        Dim installed = UseShippedLogos()
        Dim names = "not shown"
        Try
            Program.Run(Sub() ImportedLogos.InsertAsFirstLogo(fake))
            ' The picker and its "not found" box open in this order. The picker's work waits for
            ' Shown, as in the test above.
            Program.Answer(Sub(f As Form) f.BeginInvoke(Sub()
                                                            CType(f, frm_LogoAdmin1).btn_AddLeftLogo.PerformClick()
                                                            CType(f, frm_LogoAdmin1).btn_CancelClose.PerformClick()
                                                        End Sub))
            Program.Answer(Sub(f As Form) AddHandler f.Shown, Sub() f.BeginInvoke(Sub()
                                                                                     names = String.Join("|", CType(f, frm_LogoAdmin2).pnl_Logos.Controls.OfType(Of GroupBox).Select(Function(g) g.Text))
                                                                                     CType(f, frm_LogoAdmin2).btn_Cancel.PerformClick()
                                                                                 End Sub))
            Program.Answer(Sub(f As Form) f.Close())
            Program.Messages.Clear()
            FileMenu(Program.MainForm.DefaultLogosToolStripMenuItem)
            Assert.Contains(Program.Messages, Function(m) m.Contains("Imported Logos not found"))
            ' Both shipped logos are listed, followed by the unreadable imported one, which is
            ' still listed.
            Assert.Equal("OfficialLogo|SecondaryLogo|Old Crest", names)
        Finally
            Program.Run(Sub()
                            ImportedLogos.DeleteLogo(fake)
                            ImportedLogos.SaveToFile()
                            M12.spOfficialLogosFolder = installed
                        End Sub)
            Directory.Delete(Path.GetDirectoryName(fake), True)
        End Try
    End Sub

    <Fact>
    Public Sub AMissingImportedLogosFileIsReportedAndWrittenAgainEmpty()
        Dim list = Sys & "ImportedLogos.dat"
        ' With the list file deleted, ReadFromFile must still return True, report the failure, and
        ' write the file again.
        File.Delete(list)
        Program.Messages.Clear()
        Program.Run(Sub() Assert.True(ImportedLogos.ReadFromFile()))
        Assert.Contains(Program.Messages, Function(m) m.Contains("Could not read Imported Logos"))
        ' The rewritten file holds only the version line, so no imported logos remain.
        Assert.Equal({sp_thisGP_VersionReleaseFix}, File.ReadAllLines(list))
        Assert.Equal(0, ImportedLogos.NumImportedLogos)
    End Sub
End Class
