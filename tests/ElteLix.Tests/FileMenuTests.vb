Imports System.Reflection
Imports System.Windows.Forms

''' <summary>
''' The File menu jobs (and Help: About, Licence) through the main window's own menu items and the
''' real dialogs they open; each test leaves the data files as it found them.
''' </summary>
Public Class FileMenuTests
    ''' <summary>
    ''' Folder of the system data files that the tests below read, change and write back: GP.dat,
    ''' PreDefColors.dat and PreDefHatColSeq.dat.
    ''' </summary>
    Private Shared ReadOnly Sys As String = Program.AppData & "System/"

    ''' <summary>
    ''' xUnit builds a new instance of the class for each test, so Program.Start runs once before
    ''' every test.
    ''' </summary>
    Public Sub New()
        ' Start-up's own boxes come before the answers a test queues.
        Program.Start()
    End Sub

    ''' <summary>Raises Click on a control that has no PerformClick (the colour and name boxes).</summary>
    Private Shared Sub ClickOn(c As Control)
        ' OnClick is Protected on Control, so it is reached by reflection with the NonPublic and
        ' Instance flags and invoked with empty event args, which raises the control's Click
        ' handlers as a user click would.
        GetType(Control).GetMethod("OnClick", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(c, {EventArgs.Empty})
    End Sub

    ''' <summary>
    ''' Reads a non-public instance field by name and casts it to T; GetField returns Nothing for a
    ''' name the runtime type lacks, so GetValue then throws.
    ''' </summary>
    Private Shared Function Field(Of T)(o As Object, name As String) As T
        Return CType(o.GetType().GetField(name, BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(o), T)
    End Function

    ''' <summary>Opens the File menu, which sets what its items allow, and clicks the item (on the UI thread).</summary>
    Private Shared Sub FileMenu(item As ToolStripItem)
        Program.Run(Sub()
                        ' The item's Enabled state is set by the menu opening, and PerformClick
                        ' does nothing on a disabled item, so showing the drop-down must come
                        ' before the click.
                        Program.MainForm.M0.ShowDropDown()
                        Program.MainForm.M0.HideDropDown()
                        item.PerformClick()
                    End Sub)
    End Sub

    ''' <summary>Runs a step that opens a further dialog after the current answer returns, so that dialog is answered too.</summary>
    Private Shared Sub Later(f As Form, work As Action)
        ' BeginInvoke only posts the work, so the current answer lambda returns first; the work
        ' then runs in the form's message loop, and any dialog it opens meets the next queued
        ' Program.Answer.
        f.BeginInvoke(work)
    End Sub

    Private Shared Sub Yes(f As Form)
        ' The cast throws if the queued answer meets a form other than a frm_gpMsgBox.
        CType(f, frm_gpMsgBox).btn_Yes.PerformClick()
    End Sub

    ''' <summary>Creates and saves a competition through File - Create New Competition, closes it and returns its file.</summary>
    Private Shared Function NewCompFile(name As String) As String
        ' The folder listing before creation is subtracted from the listing after it; Single then
        ' throws unless saving added exactly one file.
        Dim before = Directory.GetFiles(Program.AppData & "Competitions")
        Program.Run(Sub()
                        Program.MainForm.tsmi_FileCreateNewComp.PerformClick()
                        ' The form taken from M11.Frm(1, 1) after the click is cast to frm_Comp,
                        ' and the cast throws if it is another type.
                        Dim f = CType(M11.Frm(1, 1), frm_Comp)
                        f.tbox_CompName.Text = name
                        f.tbox_CompPlace.Text = "Here"
                        ' The end date is one day after whatever start date the form shows, e.g. a
                        ' start on the 10th gives an end on the 11th.
                        f.dtp_EndDate.Value = f.dtp_StartDate.Value.AddDays(1)
                        f.btn_Save.PerformClick()
                    End Sub)
        ' Closing through the menu leaves the main window with no open competition, so the
        ' returned file can be deleted or reopened by the caller.
        FileMenu(Program.MainForm.tsmi_FileCloseComp)
        Return Directory.GetFiles(Program.AppData & "Competitions").Except(before).Single()
    End Function

    <Fact>
    Public Sub AboutShowsTheVersionAndItsLicenceButtonTheLicenceText()
        ' These are filled inside the answer lambdas while the dialogs are up, and are asserted
        ' only after the Run calls have returned.
        Dim version = "", licence = "", helpLicence = ""
        ' Both answers are queued before the click at 73, in the order the dialogs appear: About
        ' first, then the Licence form its button opens.
        Program.Answer(Sub(f As Form)
                           version = CType(f, frm_About).lbl_Version.Text
                           ' The Licence click runs from Later, after this answer has returned, so
                           ' the second queued answer takes the Licence form; Close is pressed
                           ' only when that click has returned.
                           Later(f, Sub()
                                        CType(f, frm_About).btn_Licence.PerformClick()
                                        CType(f, frm_About).btn_Close.PerformClick()
                                    End Sub)
                       End Sub)
        Program.Answer(Sub(f As Form)
                           licence = CType(f, frm_Licence).rtbox_Licence.Text
                           CType(f, frm_Licence).btn_Close.PerformClick()
                       End Sub)
        Program.Run(Sub() Program.MainForm.AboutSyveVelToolStripMenuItem.PerformClick())
        ' Help - Licence opens the licence form directly; its text must match the text reached
        ' through About.
        Program.Answer(Sub(f As Form)
                           helpLicence = CType(f, frm_Licence).rtbox_Licence.Text
                           f.Close()
                       End Sub)
        Program.Run(Sub() Program.MainForm.tsmi_Licence.PerformClick())
        ' The label must read "Version " followed by sp_thisGP_VersionDotReleaseDotFix.
        Assert.Equal("Version " & sp_thisGP_VersionDotReleaseDotFix, version)
        Assert.NotEqual("", licence.Trim())
        Assert.Equal(licence, helpLicence)
    End Sub

    <Fact>
    Public Sub StartUpParametersSavedToGPdatAreReadBackAtTheNextStart()
        ' All of GP.dat is kept as text and written back in Finally, so the test's values are gone
        ' afterwards even when an assertion fails.
        Dim saved = File.ReadAllText(Sys & "GP.dat")
        Try
            Dim shown = ""
            Program.Answer(Sub(f As Form)
                               Dim gp = CType(f, frm_GlobalParameters)
                               gp.cbox_NumRacesSes.Text = "17"
                               gp.rbtn_PaperSizeLetter.Checked = True
                               ' SaveAll runs before Close, while the form still holds 17 and
                               ' Letter, so both reach GP.dat.
                               gp.btn_SaveAll.PerformClick()
                               gp.btn_Close.PerformClick()
                           End Sub)
            FileMenu(Program.MainForm.M0_GlobalParameters)
            Program.Run(Sub()
                            ' Factory defaults are loaded first, so the values asserted next can
                            ' only come from reading GP.dat back, not from what the form left in
                            ' memory.
                            GlobVar.UseFactoryDefault()
                            Assert.True(GlobVar.ReadAllGlobalValues())
                        End Sub)
            Assert.Equal(17, GlobVar.NumRacesSes)
            Assert.Equal("Letter", GlobVar.PaperType)
            ' The second opening checks that the screen loads the saved 17 and that Reset followed
            ' by Close leaves the file unchanged.
            Program.Answer(Sub(f As Form)
                               shown = CType(f, frm_GlobalParameters).cbox_NumRacesSes.Text
                               ' Reset fills the factory values into the screen only; Close keeps GP.dat.
                               CType(f, frm_GlobalParameters).btn_ResetAll.PerformClick()
                               CType(f, frm_GlobalParameters).btn_Close.PerformClick()
                           End Sub)
            FileMenu(Program.MainForm.M0_GlobalParameters)
            Assert.Equal("17", shown)
            ' GP.dat keeps one line per value in the form "name, Key=N/A, Value=v"; the exact line
            ' proves 17 is still stored after Reset.
            Assert.Contains("NumRacesSes, Key=N/A, Value=17", File.ReadAllLines(Sys & "GP.dat"))
        Finally
            File.WriteAllText(Sys & "GP.dat", saved)
            ' Re-reading after the restore puts the in-memory globals back in step with the file
            ' for the tests that follow.
            Program.Run(Sub() GlobVar.ReadAllGlobalValues())
        End Try
    End Sub

    <Fact>
    Public Sub ResetAllShowsTheFactoryFtpTimeOutInSecondsAndSaveAllKeepsIt()
        Dim saved = File.ReadAllText(Sys & "GP.dat")
        Try
            Dim shown = ""
            Program.Answer(Sub(f As Form)
                               Dim gp = CType(f, frm_GlobalParameters)
                               gp.btn_ResetAll.PerformClick()
                               ' The timeout text is read after Reset and before SaveAll, so it is
                               ' the factory value as the screen shows it.
                               shown = gp.cbox_FtpOptions_TimeOut.Text
                               gp.btn_SaveAll.PerformClick()
                               gp.btn_Close.PerformClick()
                           End Sub)
            FileMenu(Program.MainForm.M0_GlobalParameters)
            Assert.Equal("100", shown)
            ' The file holds the screen value times 1000: 100 on screen is saved as 100000.
            Assert.Contains("FtpTimeout, Key=N/A, Value=100000", File.ReadAllLines(Sys & "GP.dat"))
        Finally
            File.WriteAllText(Sys & "GP.dat", saved)
            Program.Run(Sub() GlobVar.ReadAllGlobalValues())
        End Try
    End Sub

    ''' <summary>Ticks the row holding id in File - Delete Competitions, answers the typed confirmation (shown to look first) and returns the rows left with id.</summary>
    Private Shared Function DeleteComp(id As String, typed As String, Optional look As Action(Of Form) = Nothing) As Integer
        ' Set by the Later step and read after FileMenu returns, by which time the dialog has
        ' closed.
        Dim remaining = 0
        Program.Answer(Sub(f As Form)
                           ' Rows are matched by position: the text box holding id gives a Top,
                           ' and the check box with the same Top is that row's tick; First throws
                           ' if id is not listed.
                           Dim row = f.Controls.OfType(Of TextBox).First(Function(t) t.Text.Contains(id))
                           f.Controls.OfType(Of CheckBox).First(Function(c) c.Top = row.Top).Checked = True
                           ' Queued from inside this answer, so it waits behind the Delete
                           ' Competitions dialog and takes the confirmation box that Delete
                           ' selected opens.
                           Program.Answer(Sub(box As Form)
                                              ' look sees the box before anything is typed, so it
                                              ' measures the prompt as first shown.
                                              If look IsNot Nothing Then look(box)
                                              box.Controls.OfType(Of TextBox).First().Text = typed
                                              ' The tests type "no" to refuse and "YES" to accept,
                                              ' so typed decides whether the file goes.
                                              box.AcceptButton.PerformClick()
                                          End Sub)
                           Later(f, Sub()
                                        f.Controls.OfType(Of Button).First(Function(b) b.Text = "Delete selected").PerformClick()
                                        ' Counted after the delete click returns, so it reflects
                                        ' the redrawn list: 1 if the row was kept, 0 if it was
                                        ' removed.
                                        remaining = f.Controls.OfType(Of TextBox).Count(Function(t) t.Text.Contains(id))
                                        f.Controls.OfType(Of Button).First(Function(b) b.Text = "Close").PerformClick()
                                    End Sub)
                       End Sub)
        FileMenu(Program.MainForm.tsmi_DeleteComps)
        Return remaining
    End Function

    <Fact>
    Public Sub DeleteCompetitionsDeletesOnlyTheTickedFileAfterYes()
        Dim keep = NewCompFile("Keep Me")
        Dim gone = NewCompFile("Delete Me")
        Try
            ' The first 21 characters of the new file's name are the id that the dialog rows are
            ' searched for.
            Dim id = Path.GetFileName(gone).Substring(0, 21)
            ' Typing "no" refuses the confirmation, so the row and the file must both remain.
            Assert.Equal(1, DeleteComp(id, "no"))
            Assert.True(File.Exists(gone))
            Assert.Equal(0, DeleteComp(id, "YES"))
            Assert.False(File.Exists(gone))
            Assert.True(File.Exists(keep))
        Finally
            ' File.Delete does not throw for a missing file, so this cleanup holds whether or not
            ' the test removed gone.
            File.Delete(keep)
            File.Delete(gone)
        End Try
    End Sub

    <Fact>
    Public Sub DeleteConfirmationShowsItsWholePromptAboveTheTextField()
        Dim file = NewCompFile("Prompt Cup")
        Try
            Dim prompt As Label = Nothing, field As TextBox = Nothing, needed = 0
            DeleteComp(Path.GetFileName(file).Substring(0, 21), "no", Sub(box As Form)
                                                                          prompt = box.Controls.OfType(Of Label).Single()
                                                                          field = box.Controls.OfType(Of TextBox).Single()
                                                                          ' Measuring with the label's MaximumSize width, a
                                                                          ' height of 0 and WordBreak gives the height the
                                                                          ' wrapped prompt needs; a prompt that wraps to three
                                                                          ' lines needs about three line heights.
                                                                          needed = TextRenderer.MeasureText(prompt.Text, prompt.Font, New Drawing.Size(prompt.MaximumSize.Width, 0), TextFormatFlags.WordBreak).Height
                                                                      End Sub)
            ' Line breaks become spaces so the phrase matches wherever the prompt happens to wrap.
            Assert.Contains("If so write 'YES'", prompt.Text.Replace(vbCrLf, " "))
            ' The failure message shows both heights, e.g. "26 < 39" when the label cuts off its
            ' last line.
            Assert.True(prompt.Height >= needed, prompt.Height & " < " & needed)
            Assert.True(field.Top >= prompt.Bottom)
        Finally
            IO.File.Delete(file)
        End Try
    End Sub

    <Fact>
    Public Sub DeleteRaceListsListsAndDeletesTheStoredRaceList()
        ' A stub file with the text "x" is enough, since only its name is listed and its contents
        ' are never checked.
        Dim rl = Program.AppData & "RaceLists/RLTI001000A00___My List.dat"
        File.WriteAllText(rl, "x")
        Try
            Dim shown = ""
            Program.Answer(Sub(f As Form)
                               Dim row = f.Controls.OfType(Of TextBox).First(Function(t) t.Text.Contains("My List"))
                               shown = row.Text
                               f.Controls.OfType(Of CheckBox).First(Function(c) c.Top = row.Top).Checked = True
                               Program.Answer(Sub(box As Form)
                                                  ' Lower-case "yes" is typed here, and the assertion
                                                  ' below expects the file gone, so this confirmation
                                                  ' accepts it.
                                                  box.Controls.OfType(Of TextBox).First().Text = "yes"
                                                  box.AcceptButton.PerformClick()
                                              End Sub)
                               Later(f, Sub()
                                            f.Controls.OfType(Of Button).First(Function(b) b.Text = "Delete selected").PerformClick()
                                            f.Close()
                                        End Sub)
                           End Sub)
            FileMenu(Program.MainForm.tsmi_DeleteRaceLists)
            ' The expected string pins the exact row text the dialog shows for this file name.
            Assert.Equal("T - I - 001 - 000A00 - ___My List.dat", shown)
            Assert.False(File.Exists(rl))
        Finally
            File.Delete(rl)
        End Try
    End Sub

    <Fact>
    Public Sub ARaceAddedToTheCatalogueIsSavedAndItsEquipmentLayoutToo()
        Dim cat = Program.AppData & "RaceAndEquipment/RaceAndEquipment_Int_Team.dat"
        ' The catalogue is kept as bytes and written back in Finally, so the file is restored
        ' exactly.
        Dim saved = File.ReadAllBytes(cat)
        Try
            Program.Answer(Sub(f As Form)
                               Dim c = CType(f, frm_ConfRace)
                               c.tbox_RaceName.Text = "Test Flag Race"
                               c.btn_Add.PerformClick()
                               c.btn_SaveClose.PerformClick()
                           End Sub)
            FileMenu(Program.MainForm.tsmi_ConfRaceIntTeam)
            Program.Answer(Sub(f As Form)
                               Dim c = CType(f, frm_Equipment)
                               ' The race just added is chosen by its name, so the layout typed
                               ' next is attached to it.
                               c.cbox_AllRaces.SelectedIndex = c.cbox_AllRaces.Items.IndexOf("Test Flag Race")
                               c.rtbox_Layout1.Text = "Flag at the far line"
                               c.btn_SaveClose.PerformClick()
                           End Sub)
            FileMenu(Program.MainForm.tsmi_EquLayoutIntTeam)
            Program.Run(Sub()
                            ' The catalogue is read back from file, so the checks see what was
                            ' saved, not what the screens held.
                            Assert.True(RaceAdm.ReadAllRaces("Int", "Team"))
                            ' Single throws if the name appears zero times or more than once, so a
                            ' duplicate add also fails.
                            Dim id = RaceAdm.AllRaceIDs.Single(Function(r) RaceAdm.Name(r) = "Test Flag Race")
                            ' The stored layout passes through RetrieveCRLFs2 before it is
                            ' compared with the typed text.
                            Assert.Equal("Flag at the far line", RetrieveCRLFs2(RaceAdm.EquipmentLayoutPart1(id)))
                        End Sub)
        Finally
            File.WriteAllBytes(cat, saved)
        End Try
    End Sub

    ''' <summary>The text box of a colour row: column x (name 20, colour 250 or 120, short code 380 or 250) of row n.</summary>
    Private Shared Function Cell(f As Form, n As Integer, x As Integer) As TextBox
        Return f.Controls.OfType(Of TextBox).First(Function(t) t.Name = CStr(n) AndAlso t.Left = x)
    End Function

    <Fact>
    Public Sub APredefinedColourAddedIsOfferedForTheHatColourSequence()
        Dim files = {"PreDefColors.dat", "PreDefHatColSeq.dat"}
        ' Saved contents pair with files by index, which the restore loop at 286 relies on.
        Dim saved = files.Select(Function(n) File.ReadAllBytes(Sys & n)).ToArray()
        Try
            Program.Answer(Sub(f As Form)
                               ' Rows 1 to spNumPreDefCols are searched for the first empty name
                               ' cell; First throws when every row is filled.
                               Dim row = Enumerable.Range(1, spNumPreDefCols).First(Function(i) Cell(f, i, 20).Text = "")
                               Cell(f, row, 380).Text = "TT"
                               ' Queued before the colour cell is clicked, so the named-colour
                               ' picker that click opens is answered by clicking its Teal box.
                               Program.Answer(Sub(nc As Form) ClickOn(CType(nc, frm_NamedColors).pnl_Colors.Controls.OfType(Of TextBox).First(Function(t) t.Text = "Teal")))
                               Later(f, Sub()
                                            ClickOn(Cell(f, row, 250))
                                            CType(f, frm_PreDefCols).btn_Save.PerformClick()
                                            CType(f, frm_PreDefCols).btn_Close.PerformClick()
                                        End Sub)
                           End Sub)
            FileMenu(Program.MainForm.PreDefCols)
            Dim picked = ""
            Program.Answer(Sub(f As Form)
                               ' The chooser opened by clicking row 1's name cell is answered by
                               ' picking the Teal entry added above.
                               Program.Answer(Sub(ch As Form) ClickOn(ch.Controls.OfType(Of TextBox).First(Function(t) t.Text = "Teal")))
                               Later(f, Sub()
                                            ClickOn(Cell(f, 1, 20))
                                            ' Name, short code and ARGB are joined with slashes,
                                            ' so one assertion checks that picking Teal also
                                            ' brought its short code TT and its colour.
                                            picked = Cell(f, 1, 20).Text & "/" & Cell(f, 1, 250).Text & "/" & Cell(f, 1, 120).BackColor.ToArgb()
                                            CType(f, frm_ConfHatCols).btn_Save.PerformClick()
                                            CType(f, frm_ConfHatCols).btn_Close.PerformClick()
                                        End Sub)
                           End Sub)
            FileMenu(Program.MainForm.ConfHatColSeq)
            Assert.Equal("Teal/TT/" & Drawing.Color.Teal.ToArgb(), picked)
            Assert.Contains("Teal", File.ReadAllText(Sys & "PreDefHatColSeq.dat"))
        Finally
            For i = 0 To 1
                File.WriteAllBytes(Sys & files(i), saved(i))
            Next
        End Try
    End Sub

    ''' <summary>
    ''' Ticks the entry of id once Shown has made the entries, then presses OK. Where the entry is on a
    ''' later page (many competitions), Select All marks it with the others.
    ''' </summary>
    Private Shared Sub MarkAndConfirm(f As frm_RST2, id As String, Optional tries As Integer = 100)
        ' The entries exist only once Shown has run; with none yet, each pass reposts itself
        ' through Later, so the default 100 allows at most 101 passes.
        Later(f, Sub()
                     Dim boxes = f.pnl_RestoreEntries.Controls.OfType(Of CheckBox).ToList()
                     If boxes.Count = 0 AndAlso tries > 0 Then
                         MarkAndConfirm(f, id, tries - 1)
                         Return
                     End If
                     Dim box = boxes.FirstOrDefault(Function(c) c.Text.StartsWith(id))
                     ' After the tries run out with no boxes at all, the same Select All path is
                     ' taken.
                     If box IsNot Nothing Then box.Checked = True Else f.btn_SelectAll.PerformClick()
                     f.btn_OK.PerformClick()
                 End Sub)
    End Sub

    <Fact>
    Public Sub ABackupBringsBackADeletedCompetitionOnRestore()
        Dim comp = NewCompFile("Backed Up")
        Dim id = Path.GetFileName(comp).Substring(0, 21)
        Dim folder = GlobVar.BackupFolder
        ' A fresh, unique folder under /tmp holds only this test's backup, so index 0 in the
        ' restore list is that backup; the old folder is put back in Finally.
        GlobVar.BackupFolder = "/tmp/rfile-backup-" & Guid.NewGuid().ToString("N") & "/"
        Try
            Program.Answer(Sub(f As Form) Later(f, Sub()
                                                       CType(f, frm_BCK).btn_Backup.PerformClick()
                                                       f.Close()
                                                   End Sub))
            FileMenu(Program.MainForm.mnu_File_Backup)
            ' The competition must be gone before restoring, so a file found later can only come
            ' from the backup.
            Assert.Equal(0, DeleteComp(id, "YES"))
            Program.Answer(Sub(f As Form)
                               CType(f, frm_RST).lbox_Backups.SelectedIndex = 0
                               Later(f, Sub()
                                            f.Controls.OfType(Of Button).First(Function(b) b.Name = "0").PerformClick()
                                            CType(f, frm_RST).btn_Restore.PerformClick()
                                            f.Close()
                                        End Sub)
                           End Sub)
            ' Answers are queued in the order the dialogs open: the restore list, then the entry
            ' selection, then the message box answered with Yes.
            Program.Answer(Sub(f As Form) MarkAndConfirm(CType(f, frm_RST2), id))
            Program.Answer(AddressOf Yes)
            FileMenu(Program.MainForm.mnu_File_Restore)
            Assert.True(File.Exists(comp))
            Program.Run(Sub()
                            ' Opening the drop-down again recomputes Enabled, so the check below
                            ' reflects the state after the restore.
                            Program.MainForm.M0.ShowDropDown()
                            Program.MainForm.M0.HideDropDown()
                        End Sub)
            Assert.True(Program.MainForm.tsmi_FileOpenComp.Enabled)
        Finally
            File.Delete(comp)
            ' The backup folder is removed recursively, with everything the backup wrote into it.
            If Directory.Exists(GlobVar.BackupFolder) Then Directory.Delete(GlobVar.BackupFolder, True)
            GlobVar.BackupFolder = folder
        End Try
    End Sub
    <Fact>
    Public Sub AnExportedCompetitionCanBeImportedBack()
        ' A unique folder per run keeps the exported file apart from any other run's files.
        Dim outDir = "/tmp/rfile-export-" & Guid.NewGuid().ToString("N")
        Directory.CreateDirectory(outDir)
        Dim comp = ""
        Try
            Program.Run(Sub()
                            Program.MainForm.tsmi_FileCreateNewComp.PerformClick()
                            Dim f = CType(M11.Frm(1, 1), frm_Comp)
                            f.tbox_CompName.Text = "Exported"
                            f.tbox_CompPlace.Text = "There"
                            f.dtp_EndDate.Value = f.dtp_StartDate.Value.AddDays(1)
                            f.btn_Save.PerformClick()
                            ' sp_CompFileName is read straight after saving, while it names the
                            ' competition just created.
                            comp = Program.AppData & "Competitions/" & sp_CompFileName
                        End Sub)
            Program.Answer(Sub(f As Form)
                               ' The folder is set on the main window's folder dialog and its host
                               ' is closed with OK, so the export goes to outDir.
                               Program.MainForm.fbd_ExportComp.SelectedPath = outDir
                               f.DialogResult = DialogResult.OK
                           End Sub)
            FileMenu(Program.MainForm.tsmi_ExportCompetition)
            Dim exported = Path.Combine(outDir, Path.GetFileName(comp))
            Assert.Equal(File.ReadAllBytes(comp), File.ReadAllBytes(exported))
            FileMenu(Program.MainForm.tsmi_FileCloseComp)
            ' Closing and deleting the competition means only the import can bring the file back.
            File.Delete(comp)
            Program.Answer(Sub(f As Form)
                               ' The file name box of the dialog, then Open.
                               f.Controls.OfType(Of ComboBox).First(Function(c) c.GetType() Is GetType(ComboBox) AndAlso c.Text = "").Text = exported
                               f.AcceptButton.PerformClick()
                           End Sub)
            FileMenu(Program.MainForm.tsmi_ImportCompetition)
            Assert.Equal(File.ReadAllBytes(exported), File.ReadAllBytes(comp))
        Finally
            ' Close runs again so a failure mid-test still leaves no open competition; comp stays
            ' "" if creation never finished, and the delete is skipped then.
            FileMenu(Program.MainForm.tsmi_FileCloseComp)
            If comp <> "" Then File.Delete(comp)
            Directory.Delete(outDir, True)
        End Try
    End Sub
    <Fact>
    Public Sub APrintLanguageCreatedIsSavedAndOfferedForPrints()
        ' The Configure Print Languages menu is hidden and disabled in the designer, so its handler is called.
        Dim file = Program.AppData & "PrintLanguages/Testish.dat"
        ' The count before the test lets Finally cut PL and spUseThisLanguage back to their old
        ' size.
        Dim before = spNumPrintLanguages
        Try
            Program.Run(Sub()
                            ' The private handler is invoked by reflection with a Nothing sender
                            ' and empty args, as a click on the menu item would pass.
                            GetType(frm_Start).GetMethod("tsmi_CreateNewPrintLanguage_Click", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(Program.MainForm, {Nothing, EventArgs.Empty})
                            ' Text boxes are chosen by their order in FC6.Controls: index 0 takes
                            ' the name and index 2 takes "Runde", which the asserts tie to
                            ' RL_Session.
                            Dim boxes = FC6.Controls.OfType(Of TextBox).ToList()
                            boxes(0).Text = "Testish"
                            boxes(2).Text = "Runde"
                            FC6.btn_Save.PerformClick()
                            FC6.btn_Close.PerformClick()
                        End Sub)
            Dim offered As New List(Of String)
            Dim ok = "", cancel = ""
            Program.Answer(Sub(f As Form)
                               offered.AddRange(f.Controls.OfType(Of CheckBox).Select(Function(c) c.Text))
                               ok = CType(f, frm_MLP).btn_OK.Text
                               cancel = CType(f, frm_MLP).btn_Cancel.Text
                               f.Close()
                           End Sub)
            Program.Run(Sub()
                            ' Using disposes the form once its ShowDialog returns.
                            Using m As New frm_MLP
                                m.ShowDialog()
                            End Using
                            ' RL_Session is cleared before the file is read, so "Runde" afterwards
                            ' can only come from Testish.dat.
                            PL(spNumPrintLanguages).RL_Session = ""
                            ReadPrintLanguageFile("Testish", spNumPrintLanguages)
                        End Sub)
            Assert.True(IO.File.Exists(file))
            Assert.Equal("Runde", PL(spNumPrintLanguages).RL_Session)
            Assert.Contains("Testish", offered)
            ' The Cancel button must carry txtComT011, and OK must read differently.
            Assert.Equal(txtComT011, cancel)
            Assert.NotEqual(ok, cancel)
            Assert.Contains("Testish", Program.MainForm.tsmi_ConfPrintLanguages.DropDownItems.Cast(Of ToolStripItem).Select(Function(i) i.Text))
        Finally
            IO.File.Delete(file)
            Program.Run(Sub()
                            Dim items = Program.MainForm.tsmi_ConfPrintLanguages.DropDownItems
                            ' Matches are copied with ToList before removal, so the collection is
                            ' not changed while it is enumerated.
                            For Each item In items.Cast(Of ToolStripItem).Where(Function(i) i.Text = "Testish").ToList()
                                items.Remove(item)
                            Next
                            spNumPrintLanguages = before
                            ' ReDim Preserve shrinks both arrays back to the upper bound they had
                            ' before, keeping their earlier entries.
                            ReDim Preserve PL(before)
                            ReDim Preserve spUseThisLanguage(before)
                        End Sub)
        End Try
    End Sub
End Class
