Imports System.Windows.Forms

''' <summary>
''' Paddock/stable signs (frm_Label), the Equipment Arena Party and Assistant Referees
''' lists (frm_Worker) and the start times and arenas (frm_TimeArena), each on a Team competition
''' with one session, made and drawn through the program's own screens.
''' </summary>
Public Class WorkerTests
    ''' <summary>
    ''' Builds a Team competition with one session through the program's own screens. The
    ''' competition form is filled and saved, each team is added on screen 3 by answering its name
    ''' dialog, and screen 4 draws all sessions. The finals flag picks one finals or none, and the
    ''' messages are cleared at the end so a test sees only what its own steps report.
    ''' </summary>
    Friend Shared Sub CreateDrawnTeamComp(teams As Integer, Optional finals As Boolean = False)
        Program.Run(Sub() Program.MainForm.tsmi_FileCreateNewComp.PerformClick())
        Program.Run(Sub()
                        Dim f = CType(M11.Frm(1, 1), frm_Comp)
                        f.tbox_CompName.Text = "Worker Test"
                        f.tbox_CompPlace.Text = "Here"
                        f.rbtn_Team.Checked = True
                        f.rbtn_1sessions.Checked = True
                        If finals Then f.rbtn_1finals.Checked = True Else f.rbtn_0finals.Checked = True
                        f.btn_Save.PerformClick()
                    End Sub)
        ' Screen 3 is opened in its own step, after the competition form has been saved.
        Program.Run(Sub() Program.MainForm.tsmi3.PerformClick())
        For i = 1 To teams
            Dim n = "Team " & i
            ' The answer for the name dialog is registered before the click that shows it. n is
            ' declared inside the loop, so each lambda keeps its own team name rather than the
            ' loop counter's last value.
            Program.Answer(Sub(f As Form)
                               CType(f, frm_TPIa).tbox_TPI.Text = n
                               CType(f, frm_TPIa).btn_OK.PerformClick()
                           End Sub)
            Program.Run(Sub() CType(M11.Frm(1, 3), frm_TPI).btn_AddNewUnit.PerformClick())
        Next
        ' Each step runs through Program.Run on its own, so the Draw screen's form exists in
        ' M11.Frm(1, 4) before its button is clicked.
        Program.Run(Sub() Program.MainForm.tsmi4.PerformClick())
        Program.Run(Sub() CType(M11.Frm(1, 4), frm_Draw).btn_DrawAllSessions.PerformClick())
        Program.Messages.Clear()
    End Sub

    Private Shared Sub CloseComp()
        Program.CloseCompetition()
    End Sub

    ''' <summary>
    ''' Builds the full path of a PDF in this competition's print folder, with every backslash
    ''' turned into a forward slash. The folder name is read inside Program.Run, the same way every
    ''' step of these tests reaches program state.
    ''' </summary>
    Private Shared Function PdfFile(name As String) As String
        Dim file As String = Nothing
        Program.Run(Sub() file = (spFullPrintFolderName & name & ".pdf").Replace("\", "/"))
        Return file
    End Function

    ''' <summary>The text of a PDF the program wrote to this competition's print folder.</summary>
    Private Shared Function PdfText(name As String) As String
        Dim file = PdfFile(name)
        ' The existence check comes first, so a missing file fails with its own path rather than
        ' with an error from the text extraction.
        Assert.True(IO.File.Exists(file), "missing " & file)
        Return Program.PdfText(file, "-layout ")
    End Function

    ''' <summary>
    ''' Counts the form-feed-separated parts that are not blank. For example, "A" &amp; ChrW(12)
    ''' &amp; "B" &amp; ChrW(12) splits into "A", "B" and "", which gives 2 pages, so a trailing
    ''' form feed adds no page.
    ''' </summary>
    Private Shared Function Pages(text As String) As Integer
        Return text.Split(ChrW(12)).Count(Function(p) p.Trim() <> "")
    End Function

    ''' <summary>Asserts that the parts appear in the text in this order.</summary>
    Private Shared Sub InOrder(text As String, ParamArray parts() As String)
        ' Each search starts just after the end of the previous match, so repeated parts need
        ' separate occurrences. For example, five "Team 3" parts pass only if the text holds "Team
        ' 3" at least five times.
        Dim at = 0
        For Each part In parts
            Dim found = text.IndexOf(part, at, StringComparison.Ordinal)
            Assert.True(found >= 0, "'" & part & "' not found in order in:" & vbLf & text)
            at = found + part.Length
        Next
    End Sub

    Private Shared Function Field(Of T)(owner As Object, name As String) As T
        ' GetField returns Nothing for an unknown or non-private-instance name, so a wrong name
        ' fails here with a NullReferenceException.
        Return CType(owner.GetType().GetField(name, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(owner), T)
    End Function

    Private Shared Sub Raise(c As Control, method As String, e As EventArgs)
        ' Invokes Control's protected On… method with the given arguments, so the control's event
        ' handlers run as if the user had acted.
        GetType(Control).GetMethod(method, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(c, {e})
    End Sub

    ''' <summary>A user's click on a check box: it toggles, then its MouseClick handler runs.</summary>
    Private Shared Sub Tick(box As CheckBox)
        ' The box is toggled first, so the MouseClick handler already sees the new Checked value.
        box.Checked = Not box.Checked
        Raise(box, "OnMouseClick", New MouseEventArgs(MouseButtons.Left, 1, 1, 1, 0))
    End Sub

    <Fact>
    Public Sub PaddockSignsPrintExampleAndAllForEachTeamLayout()
        ' Three teams: the example prints one sign on one page, and Print All prints one page per
        ' team, in draw order of the team names.
        CreateDrawnTeamComp(3)
        Try
            Program.Run(Sub() Program.MainForm.tsmi_M11.PerformClick())
            ' The screen must open with the first layout chosen, since the example and Print All
            ' buttons used next are those of that layout.
            Program.Run(Sub()
                            Dim f = CType(M11.Frm(1, 11), frm_Label)
                            Assert.True(f.rbtn_T1.Checked)
                            f.btn_T1_PrintExample.PerformClick()
                        End Sub)
            Dim text = PdfText("Paddock Stable Signs")
            Assert.Equal(1, Pages(text))
            Assert.Contains("Team 1", text)
            Program.Run(Sub() CType(M11.Frm(1, 11), frm_Label).btn_T1_PrintAll.PerformClick())
            text = PdfText("Paddock Stable Signs")
            Assert.Equal(3, Pages(text))
            InOrder(text, "Team 1", "Team 2", "Team 3")

            ' The per-rider layout: five signs per team, with team name, custom heading and text.
            Program.Run(Sub()
                            Dim f = CType(M11.Frm(1, 11), frm_Label)
                            f.rbtn_T2.Checked = True
                            Tick(f.chbox_T2_TeamName)
                            Tick(f.chbox_T2_Heading)
                            f.rbtn_T2_CustHeading.Checked = True
                            f.tbox_HeadingText.Text = "Stable Block B"
                            ' Leave is raised after each text change, so whatever the screen does
                            ' when focus leaves the box runs, as it would after typing.
                            Raise(f.tbox_HeadingText, "OnLeave", EventArgs.Empty)
                            Tick(f.chbox_T2_AddText1)
                            f.tbox_AddText1.Text = "Water at gate 3"
                            Raise(f.tbox_AddText1, "OnLeave", EventArgs.Empty)
                            f.btn_T2_PrintAll.PerformClick()
                        End Sub)
            text = PdfText("Paddock Stable Signs")
            ' Five signs per team times three teams gives 15 pages.
            Assert.Equal(15, Pages(text))
            InOrder(text, "Stable Block B", "Team 1", "Water at gate 3")
            InOrder(text, "Team 3", "Team 3", "Team 3", "Team 3", "Team 3")

            ' The choices are kept with the competition and come back when the screen reopens.
            Program.Run(Sub()
                            Assert.True(Comp.FormIsSaved(11))
                            Assert.Equal("Ind", Comp.F6PrintType)
                            ' The screen is closed and screen 3 opened before reopening it. The
                            ' values checked next therefore come from what the competition kept,
                            ' not from the old form.
                            M11.Frm(1, 11).Close()
                        End Sub)
            Program.Run(Sub() Program.MainForm.tsmi3.PerformClick())
            Program.Run(Sub() Program.MainForm.tsmi_M11.PerformClick())
            Program.Run(Sub()
                            Dim f = CType(M11.Frm(1, 11), frm_Label)
                            Assert.True(f.rbtn_T2.Checked)
                            Assert.True(f.chbox_T2_TeamName.Checked)
                            Assert.True(f.rbtn_T2_CustHeading.Checked)
                            Assert.Equal("Stable Block B", f.tbox_HeadingText.Text)
                        End Sub)
        Finally
            CloseComp()
        End Try
    End Sub

    <Fact>
    Public Sub SignTextTypedOnTwoLinesComesBackAndPrintsOnTwoLines()
        CreateDrawnTeamComp(2)
        Try
            Program.Run(Sub() Program.MainForm.tsmi_M11.PerformClick())
            Program.Run(Sub()
                            Dim f = CType(M11.Frm(1, 11), frm_Label)
                            f.rbtn_T2.Checked = True
                            Tick(f.chbox_T2_AddText1)
                            ' A TextBox here joins the lines it is given with LF alone.
                            f.tbox_AddText1.Text = "Water at gate 3" & vbLf & "Hay at gate 4"
                            ' Leave is raised before closing, as after typing, so the two-line
                            ' text is handled before the screen is reopened from the menu.
                            Raise(f.tbox_AddText1, "OnLeave", EventArgs.Empty)
                            f.Close()
                        End Sub)
            Program.Run(Sub() Program.MainForm.tsmi_M11.PerformClick())
            Program.Run(Sub()
                            Dim f = CType(M11.Frm(1, 11), frm_Label)
                            Assert.Equal({"Water at gate 3", "Hay at gate 4"}, f.tbox_AddText1.Lines)
                            f.btn_T2_PrintExample.PerformClick()
                        End Sub)
            ' The pattern allows runs of spaces on either side of the line break, because the
            ' extracted text pads its lines with spaces.
            Assert.Matches("Water at gate 3 *\n *Hay at gate 4", PdfText("Paddock Stable Signs"))
        Finally
            CloseComp()
        End Try
    End Sub

    <Fact>
    Public Sub ArenaPartyAndAssistantRefereeListsFilledFromTheDrawPrintedAndDeleted()
        ' Eight teams in one session give two heats of four lines each, as the "4." entries in the
        ' printed lists show. heat1 and heat2 are the first drawn teams of those heats.
        CreateDrawnTeamComp(8)
        Try
            Dim heat1 = "", heat2 = ""
            Program.Run(Sub()
                            heat1 = Comp.UnitName(Comp.Draw(1, 1, 1))
                            heat2 = Comp.UnitName(Comp.Draw(1, 2, 1))
                        End Sub)
            ' Arena Party: the 2nd distribution gives each heat the teams of the next heat.
            Program.Run(Sub() Program.MainForm.tsmi_M12.PerformClick())
            Program.Run(Sub()
                            Dim f = CType(M11.Frm(1, 12), frm_Worker)
                            f.cbox_1stPopulateSes.SelectedIndex = 1
                            f.btn_PrintSes.PerformClick()
                            f.btn_PrintFin.PerformClick()
                        End Sub)
            Dim text = PdfText("Arena Party - Sessions")
            InOrder(text, "Arena Party - Sessions", "Worker Test", "Session 1", "Heat 1", "1. " & heat2, "4.", "Heat 2", "1. " & heat1, "4.")
            ' This competition was made without finals, so the finals button writes no PDF.
            Assert.False(IO.File.Exists(PdfFile("Arena Party - Finals")))

            ' Assistant Referees: the 1st distribution keeps each heat's own teams.
            Program.Run(Sub() Program.MainForm.tsmi_M13.PerformClick())
            Program.Run(Sub()
                            Dim f = CType(M11.Frm(1, 13), frm_Worker)
                            f.cbox_1stPopulateSes.SelectedIndex = 0
                            f.btn_PrintSes.PerformClick()
                        End Sub)
            text = PdfText("Assistant Referees - Sessions")
            InOrder(text, "Assistant Referees - Sessions", "Heat 1", "1. " & heat1, "Heat 2", "1. " & heat2)
            Program.Run(Sub() Assert.Equal(heat1, Comp.AR(1, 1, 1)))

            ' The delete asks for confirmation in a frm_gpMsgBox, so its OK answer is registered
            ' before the click.
            Program.Answer(Sub(f As Form) CType(f, frm_gpMsgBox).btn_OK.PerformClick())
            Program.Run(Sub()
                            Dim f = CType(M11.Frm(1, 13), frm_Worker)
                            f.btn_DeleteSes.PerformClick()
                            Assert.Equal("", Comp.AR(1, 1, 1))
                            ' Deleting the list of screen 13 empties Comp.AR, while Comp.AP still
                            ' holds what screen 12 set, so each screen's list is deleted on its
                            ' own.
                            Assert.Equal(heat2, Comp.AP(1, 1, 1))
                            f.btn_PrintSes.PerformClick()
                        End Sub)
            ' After the delete the list prints with no team names at all.
            Assert.DoesNotContain("Team", PdfText("Assistant Referees - Sessions"))

            ' The Arena Party list comes back as it was saved when its screen is opened again.
            Program.Run(Sub() M11.Frm(1, 12).Close())
            Program.Run(Sub() Program.MainForm.tsmi3.PerformClick())
            Program.Run(Sub() Program.MainForm.tsmi_M12.PerformClick())
            Program.Run(Sub()
                            Dim f = CType(M11.Frm(1, 12), frm_Worker)
                            ' The second distribution chosen earlier comes back with the reopened
                            ' screen and prints the same swapped order.
                            Assert.Equal(1, f.cbox_1stPopulateSes.SelectedIndex)
                            f.btn_PrintSes.PerformClick()
                        End Sub)
            InOrder(PdfText("Arena Party - Sessions"), "Heat 1", "1. " & heat2, "Heat 2", "1. " & heat1)
        Finally
            CloseComp()
        End Try
    End Sub

    <Fact>
    Public Sub ClosedArenaPartyScreenOpensAgainFromItsMenuItem()
        CreateDrawnTeamComp(2)
        Try
            Program.Run(Sub() Program.MainForm.tsmi_M12.PerformClick())
            Program.Run(Sub() M11.Frm(1, 12).Close())
            Program.Run(Sub() Program.MainForm.tsmi_M12.PerformClick())
            ' The menu item builds a new frm_Worker after its screen has been closed, and it sits
            ' in the same M11.Frm slot.
            Program.Run(Sub() Assert.IsType(Of frm_Worker)(M11.Frm(1, 12)))
        Finally
            CloseComp()
        End Try
    End Sub

    <Fact>
    Public Sub ArenaPartyDoubleLinesAndFinalsPrinted()
        ' Made with one finals, so that the finals list can be printed once the Finals data below
        ' is in place.
        CreateDrawnTeamComp(8, True)
        Try
            ' The Finals screen is tested elsewhere: its saved heats are set here directly.
            Program.Run(Sub()
                            ' Two finals heats of four lines each. Screen 5 is marked as saved and
                            ' the main menu refreshed, and these values are read by the finals
                            ' print below.
                            Comp.NumHeats(2) = 2 : Comp.NumLines(2, 1) = 4 : Comp.NumLines(2, 2) = 4
                            Comp.FormIsSaved(5) = True
                            Program.MainForm.UpdateMainMenuItems9()
                        End Sub)
            Program.Run(Sub() Program.MainForm.tsmi_M12.PerformClick())
            Dim heat1 = "", heat2 = ""
            Program.Run(Sub()
                            heat1 = Comp.UnitName(Comp.Draw(1, 1, 1))
                            heat2 = Comp.UnitName(Comp.Draw(1, 2, 1))
                            Dim f = CType(M11.Frm(1, 12), frm_Worker)
                            f.rbtn_DoubleSes.Checked = True
                            f.cbox_1stPopulateSes.SelectedIndex = 0
                            f.cbox_2ndPopulateSes.SelectedIndex = 1
                            f.btn_PrintSes.PerformClick()
                            f.btn_PrintFin.PerformClick()
                        End Sub)
            InOrder(PdfText("Arena Party - Sessions"), "Heat 1", "1. " & heat1, "5. " & heat2, "8.", "Heat 2", "1. " & heat2, "5. " & heat1, "8.")
            InOrder(PdfText("Arena Party - Finals"), "Finals", "A-Final", "4.", "B-Final", "4.")
        Finally
            CloseComp()
        End Try
    End Sub

    <Fact>
    Public Sub HeatStartTimeStepsFromItsStoredAndPushedTimes()
        CreateDrawnTeamComp(8)
        Try
            Program.Run(Sub() Program.MainForm.tsmi_M14.PerformClick())
            ' A step up from the stored midnight is rounded up to the next five minutes.
            Program.Run(Sub() frm_TimeArena.Form14.dtp2_StartDateTime(1, 1).Value = Date.Today.AddMinutes(1))
            Program.Run(Sub() Assert.Equal(New TimeSpan(0, 5, 0), Comp.HeatStartTime(1, 1).TimeOfDay))
            ' A step down from a pushed default is rounded down.
            Program.Answer(Sub(f As Form) CType(f, frm_gpMsgBox).btn_No.PerformClick())
            Program.Run(Sub() Field(Of DateTimePicker)(M11.Frm(1, 14), "dtp_DefaultStartTime").Value = Date.Today.AddHours(9.5))
            ' 09:29 is one minute below the 09:30 default, and it is rounded down to 09:25.
            Program.Run(Sub() frm_TimeArena.Form14.dtp2_StartDateTime(1, 2).Value = Date.Today.AddHours(9.5).AddMinutes(-1))
            Program.Run(Sub() Assert.Equal(New TimeSpan(9, 25, 0), Comp.HeatStartTime(1, 2).TimeOfDay))
        Finally
            CloseComp()
        End Try
    End Sub

    <Fact>
    Public Sub StartTimesWeekdayTimeAndArenaPrintedAndWeekdaysReset()
        CreateDrawnTeamComp(8)
        Try
            Program.Run(Sub() Program.MainForm.tsmi_M14.PerformClick())
            Program.Run(Sub()
                            Dim f = CType(M11.Frm(1, 14), frm_TimeArena)
                            Dim weekday = Field(Of TextBox)(f, "tbox_DefaultWeekday")
                            weekday.Text = "Saturday"
                            Raise(weekday, "OnLeave", EventArgs.Empty)
                            ' Only the time of day is expected in the print, as "09:30 hours"
                            ' under each heat.
                            Field(Of DateTimePicker)(f, "dtp_DefaultStartTime").Value = New DateTime(2026, 1, 1, 9, 30, 0)
                            ' The arena box is ticked so that the default arena is printed with
                            ' every heat.
                            Field(Of CheckBox)(f, "chbox_UseArena").Checked = True
                            Dim arena = Field(Of TextBox)(f, "tbox_DefaultArena")
                            arena.Text = "Main Ring"
                            Raise(arena, "OnLeave", EventArgs.Empty)
                            Field(Of Button)(f, "btn_Print").PerformClick()
                        End Sub)
            ' Both heats show the defaults, so each default reaches every heat.
            InOrder(PdfText("Start Times"), "Start Times", "Session", "Heat 1", "Saturday", "09:30 hours", "Main Ring",
                    "Heat 2", "Saturday", "09:30 hours", "Main Ring")

            ' A weekday typed for one heat is kept when the default changes (answer No to overriding
            ' it); Reset Weekday then gives every heat the default again.
            Program.Run(Sub()
                            Dim box = frm_TimeArena.Form14.tbox2_StartWeekDay(1, 2)
                            box.Text = "Sunday"
                            Raise(box, "OnLeave", EventArgs.Empty)
                        End Sub)
            ' Changing the default weekday asks whether to override the weekday typed for a heat.
            ' No keeps heat 2's Sunday.
            Program.Answer(Sub(f As Form) CType(f, frm_gpMsgBox).btn_No.PerformClick())
            Program.Run(Sub()
                            Dim f = CType(M11.Frm(1, 14), frm_TimeArena)
                            ' No Leave is raised here, yet the checks right after show that
                            ' setting Text alone already updated Comp. Heat 1, which had no
                            ' weekday of its own, takes Friday.
                            Field(Of TextBox)(f, "tbox_DefaultWeekday").Text = "Friday"
                            Assert.Equal("Friday", Comp.HeatStartWeekday(1, 1))
                            Assert.Equal("Sunday", Comp.HeatStartWeekday(1, 2))
                        End Sub)
            ' Reset Weekday also asks for confirmation, so OK is registered first. The reset then
            ' overwrites heat 2's Sunday both in Comp and in the heat's box.
            Program.Answer(Sub(f As Form) CType(f, frm_gpMsgBox).btn_OK.PerformClick())
            Program.Run(Sub()
                            Field(Of Button)(M11.Frm(1, 14), "btn_ResetWeekday").PerformClick()
                            Assert.Equal("Friday", Comp.HeatStartWeekday(1, 2))
                            Assert.Equal("Friday", frm_TimeArena.Form14.tbox2_StartWeekDay(1, 2).Text)
                        End Sub)
        Finally
            CloseComp()
        End Try
    End Sub
End Class
