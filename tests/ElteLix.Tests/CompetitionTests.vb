Imports System.Windows.Forms

''' <summary>
''' Creates a competition on frm_Comp, close it, open it again through File → Open
''' Competition and through its recent-competition item; old-format files; the language file.
''' </summary>
Public Class CompetitionTests
    ''' <summary>
    ''' The competition .dat files are searched for in this folder. CompFile and the old-format test
    ''' both build paths from it.
    ''' </summary>
    Private Const CompFolder As String = "/usr/share/SyveVel/Competitions/"

    ''' <summary>File → Create New Competition, key data typed in and saved. Returns the CompID.</summary>
    Friend Shared Function CreateCompetition(name As String, place As String) As String
        ' id stays Nothing until the lambda passed to Program.Run sets it. It is then returned
        ' once Run has come back.
        Dim id As String = Nothing
        Program.Run(Sub()
                        Program.MainForm.tsmi_FileCreateNewComp.PerformClick()
                        Dim f = CType(M11.Frm(1, 1), frm_Comp)
                        f.tbox_CompName.Text = name
                        f.tbox_CompPlace.Text = place
                        f.btn_23Day.PerformClick()
                        f.dtp_StartDate.Value = New Date(2025, 6, 14)
                        f.dtp_EndDate.Value = New Date(2025, 6, 15)
                        f.rbtn_Team.Checked = True
                        f.rbtn_2sessions.Checked = True
                        f.rbtn_1finals.Checked = True
                        f.btn_Save.PerformClick()
                        ' The id is read after btn_Save, so it is the one under which the file was
                        ' written.
                        id = M12.sp_CompID
                    End Sub)
        Return id
    End Function

    ''' <summary>Opens the File menu as a person would, so its DropDownOpening sets the items.</summary>
    Friend Shared Sub OpenFileMenu()
        ' Showing and hiding the drop-down raises DropDownOpening, which sets up the File items.
        ' Every test that clicks a File item or the recent entry "1" calls this first.
        Program.MainForm.M0.ShowDropDown()
        Program.MainForm.M0.HideDropDown()
    End Sub

    Friend Shared Sub CloseCompetition()
        Program.CloseCompetition()
    End Sub

    Private Shared Function CompFile(id As String) As String
        ' Single throws when no file matches id & "_*.dat" or when more than one does. A rename
        ' that left the old file behind would therefore fail here too.
        Return Directory.GetFiles(CompFolder, id & "_*.dat").Single()
    End Function

    Private Shared Function Shown() As String
        Dim f = CType(M11.Frm(1, 1), frm_Comp)
        ' The result looks like name|place|start|end|TeamPairIndividual|S…|F…. The session index
        ' gets +1, because rbtn_1sessions sits at index 0 and 2 sessions gives "S2". The finals
        ' index is used as it is, because rbtn_0finals sits at index 0 and 1 final gives "F1". In
        ' VB + binds tighter than &, so the sum is made before it is joined.
        Return f.tbox_CompName.Text & "|" & f.tbox_CompPlace.Text & "|" & f.dtp_StartDate.Value.ToString("yyyy-MM-dd") & "|" &
               f.dtp_EndDate.Value.ToString("yyyy-MM-dd") & "|" & f.rbtn_Team.Checked & f.rbtn_Pair.Checked & f.rbtn_Individual.Checked &
               "|S" & {f.rbtn_1sessions, f.rbtn_2sessions, f.rbtn_3sessions, f.rbtn_4sessions}.ToList().FindIndex(Function(r) r.Checked) + 1 &
               "|F" & {f.rbtn_0finals, f.rbtn_1finals, f.rbtn_2finals}.ToList().FindIndex(Function(r) r.Checked)
    End Function

    <Fact>
    Public Sub NewCompetitionIsSavedToItsFileAndUnlocksRacesAndTeams()
        Try
            Dim id = CreateCompetition("Spring Cup", "Oslo")
            ' Each saved setting is a whole line of the form "Key, Key=N/A, Value=…".
            ' Assert.Contains on the array matches whole lines only.
            Dim lines = File.ReadAllLines(CompFile(id))
            Assert.Contains("Name, Key=N/A, Value=Spring Cup", lines)
            Assert.Contains("Location, Key=N/A, Value=Oslo", lines)
            Assert.Contains("OneDayComp, Key=N/A, Value=False", lines)
            Assert.Contains("Type, Key=N/A, Value=Team", lines)
            Assert.Contains("NumSessions, Key=N/A, Value=2", lines)
            Assert.Contains("NumFinals, Key=N/A, Value=1", lines)
            Assert.Contains("StartDate, Key=N/A, Value=2025-06-14", lines)
            Assert.Contains("EndDate, Key=N/A, Value=2025-06-15", lines)
            ' The file name is made of the id, name, place and the start date without dashes,
            ' joined by underscores.
            Assert.EndsWith(id & "_Spring Cup_Oslo_20250614.dat", CompFile(id))
            Program.Run(Sub()
                            ' Once the competition is saved, tsmi2 must open frm_Race as Frm(1, 2)
                            ' and tsmi3 must fill Frm(1, 3).
                            Program.MainForm.tsmi2.PerformClick()
                            Assert.IsType(Of frm_Race)(M11.Frm(1, 2))
                            Program.MainForm.tsmi3.PerformClick()
                            Assert.NotNull(M11.Frm(1, 3))
                        End Sub)
        Finally
            CloseCompetition()
        End Try
    End Sub

    <Fact>
    Public Sub NewCompetitionScreenShowsTheStartUpDefaults()
        ' The shared start-up defaults are kept here and restored in Finally, so the changed
        ' values do not leak into other tests.
        Dim type = M3b.GlobVar.CompType, ses = M3b.GlobVar.NumSes, fin = M3b.GlobVar.NumFinales
        Try
            M3b.GlobVar.CompType = "Pair" : M3b.GlobVar.NumSes = 4 : M3b.GlobVar.NumFinales = 2
            Program.Run(Sub()
                            Program.MainForm.tsmi_FileCreateNewComp.PerformClick()
                            Assert.Equal("New Competition", CType(M11.Frm(1, 1), frm_Comp).tbox_CompName.Text)
                            ' "Pair" gives FalseTrueFalse, NumSes = 4 gives S4 and NumFinales = 2
                            ' gives F2.
                            Assert.EndsWith("|FalseTrueFalse|S4|F2", Shown())
                        End Sub)
        Finally
            M3b.GlobVar.CompType = type : M3b.GlobVar.NumSes = ses : M3b.GlobVar.NumFinales = fin
            CloseCompetition()
        End Try
    End Sub

    <Fact>
    Public Sub ClosedCompetitionOpensAgainThroughTheDialogAndItsRecentItem()
        Dim id = CreateCompetition("Summer Cup", "Bergen")
        ' This follows CreateCompetition's input: Team gives TrueFalseFalse, 2 sessions gives S2
        ' and 1 final gives F1.
        Dim expected = "Summer Cup|Bergen|2025-06-14|2025-06-15|TrueFalseFalse|S2|F1"
        Try
            CloseCompetition()
            Program.Run(Sub() Assert.Null(M11.Frm(1, 1)))
            ' After the close, the test expects the id at index 2 of LUCs.dat.
            Assert.Equal(id, File.ReadAllLines("/usr/share/SyveVel/System/LUCs.dat")(2))

            ' The dialog's handling is handed to Program.Answer before the click that shows it. It
            ' selects only the item whose Tag equals id and deselects all others, so Open acts on
            ' exactly one competition.
            Program.Answer(Sub(d As Form)
                               Dim o = CType(d, frm_OpnComp)
                               For Each item As ListViewItem In o.lview_Comps.Items
                                   item.Selected = (CStr(item.Tag) = id)
                               Next
                               o.btn_Open.PerformClick()
                           End Sub)
            Program.Run(Sub()
                            OpenFileMenu()
                            Program.MainForm.tsmi_FileOpenComp.PerformClick()
                            Assert.Equal(id, M12.sp_CompID)
                            Assert.Equal(expected, Shown())
                        End Sub)
            CloseCompetition()

            Program.Run(Sub()
                            OpenFileMenu()
                            ' DropDownItems("1") looks the item up by its Name. Its Text is then
                            ' expected to be the number and the competition name.
                            Dim recent = Program.MainForm.M0.DropDownItems("1")
                            Assert.Equal("1. Summer Cup", recent.Text)
                            recent.PerformClick()
                            Assert.Equal(id, M12.sp_CompID)
                            Assert.Equal(expected, Shown())
                        End Sub)
        Finally
            CloseCompetition()
        End Try
    End Sub

    <Fact>
    Public Sub CancelledOpenDialogKeepsTheCompetitionOpen()
        Dim id = CreateCompetition("Autumn Cup", "Moss")
        Try
            ' Cancel must leave the open competition's id and its screen unchanged.
            Program.Answer(Sub(d As Form) CType(d, frm_OpnComp).btn_Cancel.PerformClick())
            Program.Run(Sub()
                            OpenFileMenu()
                            Program.MainForm.tsmi_FileOpenComp.PerformClick()
                            Assert.Equal(id, M12.sp_CompID)
                            Assert.Equal("Autumn Cup", CType(M11.Frm(1, 1), frm_Comp).tbox_CompName.Text)
                        End Sub)
        Finally
            CloseCompetition()
        End Try
    End Sub

    <Fact>
    Public Sub CloseButtonOfTheScreenClosesTheWholeCompetition()
        CreateCompetition("Closing Cup", "Vik")
        Try
            Program.Run(Sub()
                            ' The race screen is opened first, so the close button has more than
                            ' one screen to shut.
                            Program.MainForm.tsmi2.PerformClick()
                            CType(M11.Frm(1, 1), frm_Comp).btn_Close.PerformClick()
                            ' After btn_Close there must be no competition screens, no CompID and
                            ' no MDI children left.
                            Assert.Null(M11.Frm(1, 1))
                            Assert.Null(M11.Frm(1, 2))
                            Assert.True(String.IsNullOrEmpty(M12.sp_CompID))
                            Assert.Equal(0, Program.MainForm.MdiChildren.Length)
                        End Sub)
        Finally
            CloseCompetition()
        End Try
    End Sub

    <Fact>
    Public Sub CompetitionMenuBringsTheOpenScreenBackMaximisedInFront()
        CreateCompetition("Return Cup", "Sola")
        Try
            ' Each click gets its own Program.Run. The race screen is brought in front first, and
            ' tsmi1 must then bring frm_Comp back.
            Program.Run(Sub() Program.MainForm.tsmi2.PerformClick())
            Program.Run(Sub() Program.MainForm.tsmi1.PerformClick())
            Program.Run(Sub()
                            Dim f = M11.Frm(1, 1)
                            Assert.Same(f, Program.MainForm.ActiveMdiChild)
                            Assert.Equal(FormWindowState.Maximized, f.WindowState)
                            ' A width over 1000 checks that the screen is really maximised. The
                            ' bounds are printed when it is not.
                            Assert.True(f.Width > 1000, f.Bounds.ToString())
                            ' The competition item must carry the colour that marks the active
                            ' menu item.
                            Assert.Equal(M12.spActiveTSMIBackColor, Program.MainForm.tsmi1.BackColor)
                        End Sub)
        Finally
            CloseCompetition()
        End Try
    End Sub

    <Fact>
    Public Sub CompetitionWithoutPlaceIsNotSavedAndRenamedOneRenamesItsFile()
        Dim id = CreateCompetition("Winter Cup", "Hamar")
        Try
            Program.Run(Sub()
                            Dim f = CType(M11.Frm(1, 1), frm_Comp)
                            ' Earlier messages are cleared, so the Contains check below sees only
                            ' this save's message.
                            Program.Messages.Clear()
                            ' A place of a single space must be refused, with "Competition not
                            ' saved".
                            f.tbox_CompPlace.Text = " "
                            f.btn_Save.PerformClick()
                            Assert.Contains(Program.Messages, Function(m) m.Contains("Competition not saved"))
                            f.tbox_CompName.Text = "Winter Trophy"
                            f.tbox_CompPlace.Text = "Lillehammer"
                            f.btn_Save.PerformClick()
                        End Sub)
            ' After the rename, Single in CompFile proves that exactly one file, with the new name
            ' and place, exists for the id.
            Assert.EndsWith(id & "_Winter Trophy_Lillehammer_20250614.dat", CompFile(id))
            Assert.Contains("Name, Key=N/A, Value=Winter Trophy", File.ReadAllLines(CompFile(id)))
        Finally
            CloseCompetition()
        End Try
    End Sub

    <Fact>
    Public Sub OldFormatCompetitionFileOpensWithItsData()
        ' The id follows the same pattern as new ones, and the file name is built the way new
        ' files are named, so the open dialog can list it.
        Const id = "Comp20120101120000000"
        Dim target = CompFolder & id & "_Test Cup_Testville_20120101.dat"
        ' The data file is found relative to the test's base directory and overwrites any earlier
        ' copy.
        File.Copy(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "../../../Data/OldFormat40.dat"), target, True)
        Try
            Program.Answer(Sub(d As Form)
                               Dim o = CType(d, frm_OpnComp)
                               For Each item As ListViewItem In o.lview_Comps.Items
                                   item.Selected = (CStr(item.Tag) = id)
                               Next
                               o.btn_Open.PerformClick()
                           End Sub)
            Program.Run(Sub()
                            OpenFileMenu()
                            Program.MainForm.tsmi_FileOpenComp.PerformClick()
                            Assert.Equal(id, M12.sp_CompID)
                            ' The old-format file must open as Individual, with 2 sessions, 1
                            ' final and equal start and end dates.
                            Assert.Equal("Test Cup|Testville|2012-01-01|2012-01-01|FalseFalseTrue|S2|F1", Shown())
                        End Sub)
        Finally
            CloseCompetition()
            File.Delete(target)
        End Try
    End Sub

    <Fact>
    Public Sub TieBreakCheckOfTheFinalsComesBackWhenTheCompetitionIsOpenedAgain()
        Dim id = CreateCompetition("Tie Cup", "Voss")
        Try
            ' The Finals screen is tested elsewhere: the flags it leaves are set here directly.
            Program.Run(Sub()
                            ' The flags are written to the competition file and must come back
                            ' unchanged when it is opened through recent item "1".
                            Comp.FormIsSaved(5) = True
                            Comp.SfAndOrFinalConfigHaveBeenUpdated = False
                            Comp.FinalCheckForTieBreaks = True
                            M3.WriteCompFile(M12.sp_CompFileName)
                        End Sub)
            CloseCompetition()
            Program.Run(Sub()
                            OpenFileMenu()
                            Program.MainForm.M0.DropDownItems("1").PerformClick()
                            Assert.Equal(id, M12.sp_CompID)
                            Assert.True(Comp.FinalCheckForTieBreaks)
                            Assert.False(Comp.SfAndOrFinalConfigHaveBeenUpdated)
                        End Sub)
        Finally
            CloseCompetition()
        End Try
    End Sub

    <Fact>
    Public Sub LanguageFileChangedInOneLineIsReadBackIntoCurrentLanguage()
        Dim fields = GetType(Language).GetFields()
        ' The values of all public fields of Language are kept in field order, so each one can be
        ' compared after the read.
        Dim before = fields.Select(Function(f) CStr(f.GetValue(CurrentLanguage))).ToList()
        Dim file = "/usr/share/SyveVel/Languages/Test.lng"
        Try
            M3.WriteLanguageFile("Test.lng")
            Dim lines = IO.File.ReadAllLines(file)
            ' The first line equal to the place-label text is the one replaced with "Sted".
            Dim i = Array.IndexOf(lines, CurrentLanguage.F1_lbl_CompPlace_Text)
            lines(i) = "Sted"
            IO.File.WriteAllLines(file, lines)
            M3.ReadLanguageFile("Test.lng", False)
            For n = 0 To fields.Length - 1
                Dim expected = If(fields(n).Name = "F1_lbl_CompPlace_Text", "Sted", before(n))
                ' The field name is prefixed on both sides, so a failing comparison names the
                ' field that differs.
                Assert.Equal(fields(n).Name & "=" & expected, fields(n).Name & "=" & CStr(fields(n).GetValue(CurrentLanguage)))
            Next
        Finally
            ' The language is read again in Finally whether or not the asserts passed, and only
            ' then is the test file deleted.
            M3.ReadLanguageFile("", True)
            IO.File.Delete(file)
        End Try
    End Sub
End Class
