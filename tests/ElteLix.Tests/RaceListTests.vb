Imports System.Windows.Forms
Imports System.Reflection

''' <summary>
''' The Races screen (frm_Race) builds the race list, generates a random one, stores
''' and reloads named lists, and prints the race list and the equipment layout to PDF.
''' </summary>
Public Class RaceListTests
    ''' <summary>
    ''' Calls one of Control's protected On* methods by reflection, so the control's own event
    ''' handlers run as they would for a real user event. The method name must match a non-public
    ''' instance method of Control exactly, or GetMethod returns Nothing and Invoke throws.
    ''' </summary>
    Private Shared Sub Raise(c As Control, method As String, e As EventArgs)
        GetType(Control).GetMethod(method, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(c, {e})
    End Sub

    ''' <summary>A mouse press on a control, as the screen's MouseDown/MouseClick handlers expect it.</summary>
    Private Shared Sub Press(c As Control)
        ' One left click at point (2, 2) with no wheel delta; the same args object goes to both
        ' the MouseDown and the MouseClick handlers.
        Dim e As New MouseEventArgs(MouseButtons.Left, 1, 2, 2, 0)
        Raise(c, "OnMouseDown", e)
        ' Checked is set between the down and the click, so a MouseClick handler that reads the
        ' radio button's state already sees it checked.
        If TypeOf c Is RadioButton Then CType(c, RadioButton).Checked = True
        Raise(c, "OnMouseClick", e)
    End Sub

    ''' <summary>A mouse press on a combo box, then a choice from its list.</summary>
    Private Shared Sub Choose(c As ComboBox, item As String)
        ' MouseDown comes first, as a user presses the box before picking. The choice then goes
        ' through SelectedIndex, which raises the selection handlers. An item missing from the
        ' list gives IndexOf -1 and clears the box.
        Raise(c, "OnMouseDown", New MouseEventArgs(MouseButtons.Left, 1, 2, 2, 0))
        c.SelectedIndex = c.Items.IndexOf(item)
    End Sub

    ''' <summary>The race boxes are built at run time into private arrays.</summary>
    Private Shared Function Boxes(Of T)(f As frm_Race, name As String) As T
        ' T must match the field's real type, for example ComboBox(,) for cbox_Race, or the CType
        ' throws. A wrong field name makes GetField return Nothing, and the GetValue call then
        ' throws.
        Return CType(GetType(frm_Race).GetField(name, BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(f), T)
    End Function

    ''' <summary>
    ''' Creates a competition with the test's name in Bergen, then opens the Races screen from the
    ''' main menu on the UI thread. The form is caught in r inside the step and returned once Run
    ''' has waited for it.
    ''' </summary>
    Private Shared Function OpenRaces(name As String) As frm_Race
        CompetitionTests.CreateCompetition(name, "Bergen")
        Dim r As frm_Race = Nothing
        Program.Run(Sub()
                        Program.MainForm.tsmi2.PerformClick()
                        r = CType(M11.Frm(1, 2), frm_Race)
                    End Sub)
        Return r
    End Function

    ''' <summary>Races → Create Race List (shown only in auto-test mode), generated and saved.</summary>
    Private Shared Sub GenerateRandomList(r As frm_Race)
        ' The answer is queued before the click opens the dialog, since AnswerDialogs closes any
        ' modal dialog with no answer queued. The cast fails if another dialog comes first.
        Program.Answer(Sub(d As Form)
                           Dim g = CType(d, frm_CreateRaceList)
                           g.btn_GenerateJRR.PerformClick()
                           g.btn_SaveClose.PerformClick()
                       End Sub)
        ' Find with searchAllChildren True also looks inside nested containers; indexing (0)
        ' throws if no control has that name.
        Program.Run(Sub() Raise(r.Controls.Find("btn_CreateRaceList", True)(0), "OnClick", EventArgs.Empty))
    End Sub

    Private Shared Function CompLines() As String()
        ' The competition file is read again from disk on each call, so the asserts see what the
        ' program has already written.
        Return File.ReadAllLines("/usr/share/SyveVel/Competitions/" & M12.sp_CompFileName)
    End Function

    <Fact>
    Public Sub RaceListBuiltOnTheScreenIsSavedToTheCompetition()
        Dim id As String = Nothing
        Try
            Dim r = OpenRaces("Build Cup")
            ' The ID is kept to check that reopening from the File menu brings back the same
            ' competition.
            id = M12.sp_CompID
            Program.Run(Sub()
                            ' Queued before the changes, so the first message box they open is
                            ' confirmed with OK; a box of another type makes the cast throw.
                            Program.Answer(Sub(d As Form) CType(d, frm_gpMsgBox).btn_OK.PerformClick())
                            Press(r.rbtn_RaceType_Pony)
                            Choose(r.cbox_NumRaceSes, "4")
                            ' The first index is the session and the second the race, as the
                            ' RaceName keys "1.1" and "2.4" below show.
                            Dim race = Boxes(Of ComboBox(,))(r, "cbox_Race")
                            ' Items are picked by position, so the test does not depend on
                            ' particular race names.
                            Choose(race(1, 1), race(1, 1).Items(3).ToString())
                            Choose(race(2, 4), race(2, 4).Items(5).ToString())
                            Press(r.rbtn_NumTBRaces1)
                            Dim tb = Boxes(Of ComboBox())(r, "cbox_TieBreakRace")
                            Choose(tb(1), tb(1).Items(2).ToString())
                            ' The file is read in the same step as the changes, which shows that
                            ' each change is written at once, with no save button pressed.
                            Dim lines = CompLines()
                            Assert.Contains("RaceType, Key=N/A, Value=Pony", lines)
                            Assert.Contains("NumRaces, Key=1, Value=4", lines)
                            Assert.Contains("NumRaces, Key=2, Value=4", lines)
                            Assert.Contains("RaceName, Key=1.1, Value=" & race(1, 1).Items(3).ToString(), lines)
                            Assert.Contains("RaceName, Key=2.4, Value=" & race(2, 4).Items(5).ToString(), lines)
                            Assert.Contains("NumTBRaces, Key=N/A, Value=1", lines)
                            Assert.Contains("TB_Race, Key=1, Value=" & tb(1).Items(2).ToString(), lines)
                        End Sub)
            ' Closing and reopening shows that the values come back from the file, not from the
            ' open form.
            CompetitionTests.CloseCompetition()
            Program.Run(Sub()
                            CompetitionTests.OpenFileMenu()
                            ' The menu item keyed "1" must be the competition just closed, as the
                            ' ID assert on the next line checks.
                            Program.MainForm.M0.DropDownItems("1").PerformClick()
                            Assert.Equal(id, M12.sp_CompID)
                            Program.MainForm.tsmi2.PerformClick()
                            Dim again = CType(M11.Frm(1, 2), frm_Race)
                            Assert.True(again.rbtn_RaceType_Pony.Checked)
                            Assert.Equal("4", again.cbox_NumRaceSes.Text)
                            Assert.True(again.rbtn_NumTBRaces1.Checked)
                            Assert.Equal(Comp.RaceName(1, 1), Boxes(Of ComboBox(,))(again, "cbox_Race")(1, 1).Text)
                            ' Rules out both sides being empty, which would let the comparison
                            ' above pass trivially.
                            Assert.NotEqual("", Comp.RaceName(1, 1))
                        End Sub)
        Finally
            ' Closes the competition even after a failed assert, so the next test does not start
            ' with it open.
            CompetitionTests.CloseCompetition()
        End Try
    End Sub

    <Fact>
    Public Sub RandomRaceListFillsEveryRaceOfEveryClassWithoutRepeats()
        Try
            Dim r = OpenRaces("Random Cup")
            GenerateRandomList(r)
            Program.Run(Sub()
                            Dim lines = CompLines()
                            ' For each session c, names lists races 1 to NumRaces(c). An empty
                            ' name means an unfilled race. An equal Distinct count means no name
                            ' repeats: four names with one repeat give 3, not 4.
                            For c = 1 To Comp.TotNumSessions()
                                Dim names = Enumerable.Range(1, Comp.NumRaces(c)).Select(Function(n) Comp.RaceName(c, n)).ToList()
                                Assert.DoesNotContain("", names)
                                Assert.Equal(names.Count, names.Distinct().Count())
                                For n = 1 To names.Count
                                    ' The key is session.race, so session 2, race 3 is written as
                                    ' "RaceName, Key=2.3, Value=…".
                                    Assert.Contains("RaceName, Key=" & c & "." & n & ", Value=" & names(n - 1), lines)
                                Next
                            Next
                        End Sub)
        Finally
            CompetitionTests.CloseCompetition()
        End Try
    End Sub

    <Fact>
    Public Sub StoredRaceListIsListedAndLoadsBack()
        ' Starts empty, so the Finally block deletes nothing if the test fails before the files
        ' are found.
        Dim stored As String() = {}
        Try
            Dim r = OpenRaces("Store Cup")
            GenerateRandomList(r)
            Dim first As String = Nothing, last As String = Nothing
            Program.Run(Sub()
                            ' The generated list's first and last races, kept so they can be
                            ' compared once the stored list is loaded back.
                            first = Comp.RaceName(1, 1)
                            last = Comp.RaceName(3, Comp.NumRaces(3))
                        End Sub)
            Program.Answer(Sub(d As Form)
                               ' The naming dialog must hold exactly one TextBox and one OK
                               ' button; Single throws otherwise.
                               d.Controls.OfType(Of TextBox).Single().Text = "My List"
                               d.Controls.OfType(Of Button).Single(Function(b) b.Text = "OK").PerformClick()
                           End Sub)
            Program.Run(Sub() r.btn_SaveRaceList.PerformClick())
            ' Stored lists are found by their "___" name suffix; the Single below fails on no
            ' match or on several.
            stored = Directory.GetFiles("/usr/share/SyveVel/RaceLists", "*___My List.dat")
            ' The whole file name is checked, not just the suffix.
            Assert.Equal("RLTD20188A___My List.dat", Path.GetFileName(stored.Single()))

            Program.Run(Sub()
                            Dim race = Boxes(Of ComboBox(,))(r, "cbox_Race")
                            ' Both ends are changed to any other non-empty name, so loading the
                            ' list must be what puts them back.
                            Choose(race(1, 1), race(1, 1).Items.Cast(Of String).First(Function(n) n <> "" AndAlso n <> first))
                            Choose(race(3, Comp.NumRaces(3)), race(3, 1).Items.Cast(Of String).First(Function(n) n <> "" AndAlso n <> last))
                            Assert.NotEqual(first, Comp.RaceName(1, 1))
                            ' Only one stored list may be offered, which holds because each test
                            ' deletes its own in Finally.
                            Assert.Equal({"My List"}, r.cbox_ChooseRaceList.Items.Cast(Of String).ToArray())
                            Choose(r.cbox_ChooseRaceList, "My List")
                            Assert.Equal(first, race(1, 1).Text)
                            Assert.Equal(first, Comp.RaceName(1, 1))
                            Assert.Equal(last, Comp.RaceName(3, Comp.NumRaces(3)))
                            Assert.Contains("RaceName, Key=1.1, Value=" & first, CompLines())
                        End Sub)
        Finally
            CompetitionTests.CloseCompetition()
            ' Removes the stored list file, so a later run offers only the lists it stores itself.
            For Each f In stored
                File.Delete(f)
            Next
        End Try
    End Sub

    <Fact>
    Public Sub StoredRaceListBringsItsTieBreakRaceIntoTheCompetition()
        Dim stored As String() = {}
        Try
            Dim r = OpenRaces("Tie Cup")
            GenerateRandomList(r)
            Dim tb As ComboBox() = Nothing, tie As String = Nothing
            Program.Run(Sub()
                            ' One tie-break race is chosen before the list is stored, so the
                            ' stored list carries it.
                            Press(r.rbtn_NumTBRaces1)
                            tb = Boxes(Of ComboBox())(r, "cbox_TieBreakRace")
                            tie = tb(1).Items(2).ToString()
                            Choose(tb(1), tie)
                        End Sub)
            Program.Answer(Sub(d As Form)
                               d.Controls.OfType(Of TextBox).Single().Text = "Tie List"
                               d.Controls.OfType(Of Button).Single(Function(b) b.Text = "OK").PerformClick()
                           End Sub)
            Program.Run(Sub() r.btn_SaveRaceList.PerformClick())
            stored = Directory.GetFiles("/usr/share/SyveVel/RaceLists", "*___Tie List.dat")
            Program.Run(Sub()
                            ' Switched back to zero tie-break races, so the asserts below show
                            ' that loading the list brings the setting back.
                            Press(r.rbtn_NumTBRaces0)
                            Assert.Contains("NumTBRaces, Key=N/A, Value=0", CompLines())
                            Choose(r.cbox_ChooseRaceList, "Tie List")
                            Assert.True(r.rbtn_NumTBRaces1.Checked)
                            ' The tie-break box must be shown again, not only have its value set.
                            Assert.True(tb(1).Visible)
                            Assert.Equal(tie, tb(1).Text)
                            Assert.Contains("NumTBRaces, Key=N/A, Value=1", CompLines())
                            Assert.Contains("TB_Race, Key=1, Value=" & tie, CompLines())
                        End Sub)
        Finally
            CompetitionTests.CloseCompetition()
            For Each f In stored
                File.Delete(f)
            Next
        End Try
    End Sub

    ' A race catalogue with no race yet (first use, or its file missing) gets a first race ID.
    <Fact>
    Public Sub EmptyRaceCatalogueGivesAFreeIDForItsFirstRace()
        Program.Run(Sub()
                        ' The catalogue is cleared before and after, so the count starts at zero
                        ' and no race is left for other tests. An ID from NextFreeRaceID on an
                        ' empty catalogue must be accepted as unique, which makes exactly one
                        ' race.
                        RaceAdm.ClearAllRaces()
                        Assert.True(RaceAdm.AddNewUniqueRaceID(RaceAdm.NextFreeRaceID()))
                        Assert.Equal(1, RaceAdm.NumRaces())
                        RaceAdm.ClearAllRaces()
                    End Sub)
    End Sub

    <Fact>
    Public Sub RaceListAndEquipmentLayoutArePrintedToPdf()
        Try
            Dim r = OpenRaces("Print Cup")
            Program.Run(Sub()
                            ' Both print buttons stay disabled until a race list exists.
                            Assert.False(r.btn_PrintRaces.Enabled)
                            Assert.False(r.btn_PrintEquipment.Enabled)
                        End Sub)
            GenerateRandomList(r)
            Program.Run(Sub()
                            Assert.True(r.btn_PrintRaces.Enabled)
                            r.btn_PrintRaces.PerformClick()
                            r.btn_PrintEquipment.PerformClick()
                        End Sub)
            Dim folder = M12.spFullPrintFolderName
            ' Only the prefix is checked. Backslashes become slashes, so either kind of separator
            ' compares equal.
            Assert.StartsWith("/var/tmp/SyveVel/PrintFolder/" & M12.sp_CompID & "_Print Cup_Bergen_20250614", folder.Replace("\", "/"))
            ' pdftotext runs as its own process outside Program.Run; only the asserts that read
            ' Comp go back onto the UI thread.
            Dim races = Program.PdfText(folder & "Race List.pdf")
            Dim layout = Program.PdfText(folder & "Equipment Layout.pdf")
            Program.Run(Sub()
                            Assert.Contains("Race List", races)
                            Assert.Contains("Print Cup", races)
                            For c = 1 To Comp.TotNumSessions()
                                For n = 1 To Comp.NumRaces(c)
                                    Assert.Contains(Comp.RaceName(c, n), races)
                                Next
                            Next
                            Assert.Contains("Equipment Layout", layout)
                            ' Ties the layout page to the first race of session 1.
                            Assert.Contains("Equipment as laid out for " & Comp.RaceName(1, 1), layout)
                        End Sub)
        Finally
            CompetitionTests.CloseCompetition()
        End Try
    End Sub
End Class
