Imports System.Windows.Forms

''' <summary>The Draw screen and the (semi-)finals configuration, driven through the real forms.</summary>
Public Class DrawTests
    ''' <summary>
    ''' This reads an instance field, public or not, by name and casts it to T. The tests use it for
    ''' the control arrays and dictionaries the forms keep. An unknown name makes GetField return
    ''' Nothing, so GetValue throws.
    ''' </summary>
    Private Shared Function Ctl(Of T)(owner As Object, name As String) As T
        Const flags = Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Public Or Reflection.BindingFlags.Instance
        Return CType(owner.GetType().GetField(name, flags).GetValue(owner), T)
    End Function

    ''' <summary>A user's mouse press, which the draw screens require before they act on a selection.</summary>
    Private Shared Sub Press(c As Control)
        ' This calls the protected OnMouseDown with a single left click at (1, 1), raising
        ' MouseDown the way a real press would.
        GetType(Control).GetMethod("OnMouseDown", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(c, {New MouseEventArgs(MouseButtons.Left, 1, 1, 1, 0)})
    End Sub

    Private Shared Function DrawForm() As frm_Draw
        ' The Draw screen is Frm(1, 4), which tsmi4 opens.
        Return CType(M11.Frm(1, 4), frm_Draw)
    End Function

    ''' <summary>Unit ids of one session in heat, line order.</summary>
    Private Shared Function Session(s As Integer) As String()
        ' Slots are flattened heat by heat, then line by line. With 2 heats of 4 lines, indexes
        ' 0–3 are heat 1 and 4–7 are heat 2. The move tests rely on this order.
        Return (From h In Enumerable.Range(1, Comp.NumHeats(s)) From l In Enumerable.Range(1, Comp.NumLines(s, h)) Select Comp.Draw(s, h, l)).ToArray()
    End Function

    Private Shared Function CompFile() As String()
        Dim lines As String() = Nothing
        ' The file is read inside Program.Run and the lines are handed out through the captured
        ' variable.
        Program.Run(Sub() lines = File.ReadAllLines(spCompFolder & sp_CompFileName))
        Return lines
    End Function

    ''' <summary>A saved team competition with two (or more) sessions, one final and eight (or another number of) teams, and its Draw screen open.</summary>
    Friend Shared Sub OpenDrawOfEightTeams(Optional sessions As Integer = 2, Optional teams As Integer = 8)
        Program.Run(Sub() Program.MainForm.tsmi_FileCreateNewComp.PerformClick())
        Program.Run(Sub()
                        Dim f = CType(M11.Frm(1, 1), frm_Comp)
                        f.tbox_CompName.Text = "Draw Test"
                        f.tbox_CompPlace.Text = "Here"
                        f.rbtn_Team.Checked = True
                        ' The radio button is found by a name built from sessions, for example 3
                        ' gives "rbtn_3sessions". The search includes nested controls.
                        CType(f.Controls.Find("rbtn_" & sessions & "sessions", True)(0), RadioButton).Checked = True
                        f.rbtn_1finals.Checked = True
                        f.btn_Save.PerformClick()
                    End Sub)
        Program.Run(Sub() Program.MainForm.tsmi3.PerformClick())
        ' n is declared inside the loop, so each Answer lambda captures its own team name rather
        ' than the last one.
        For i = 1 To teams
            Dim n = "Team " & i
            Program.Answer(Sub(f As Form)
                               CType(f, frm_TPIa).tbox_TPI.Text = n
                               CType(f, frm_TPIa).btn_OK.PerformClick()
                           End Sub)
            ' The answer is registered before btn_AddNewUnit opens frm_TPIa, so the dialog gets
            ' "Team i" and OK.
            Program.Run(Sub() CType(M11.Frm(1, 3), frm_TPI).btn_AddNewUnit.PerformClick())
        Next
        Program.Run(Sub() Program.MainForm.tsmi4.PerformClick())
        ' Messages from setup are dropped, so each test's message checks see only what it caused
        ' itself.
        Program.Messages.Clear()
    End Sub

    ''' <summary>btn_DrawAllSessions with the first High Quality Draw that frm_SelectDraw offers from Draws.dat.</summary>
    Private Shared Sub DrawAllSessions()
        ' offered stays -1 if frm_SelectDraw never appears, becomes 0 if it shows no
        ' btn_SelectThisDraw array (the form is then closed), and otherwise holds the number of
        ' draws offered, the first of which is taken.
        Dim offered = -1
        Program.Answer(Sub(f As Form)
                           Dim b = Ctl(Of Button())(f, "btn_SelectThisDraw")
                           offered = If(b Is Nothing, 0, b.Length)
                           If b IsNot Nothing Then b(0).PerformClick() Else f.Close()
                       End Sub)
        Program.Run(Sub() DrawForm().btn_DrawAllSessions.PerformClick())
        Assert.True(offered > 0, "frm_SelectDraw offered no draw for 8 teams in 2 sessions of 2 heats")
        Program.Messages.Clear()
    End Sub

    Private Shared Sub CloseComp()
        Program.CloseCompetition()
        Program.Messages.Clear()
    End Sub

    <Fact>
    Public Sub HighQualityDrawFillsEverySessionIsSavedAndPrinted()
        OpenDrawOfEightTeams()
        Try
            DrawAllSessions()
            ' Sorting each session by the number after "u" and comparing it with u1…u8 proves that
            ' every unit appears exactly once per session.
            Dim all = Enumerable.Range(1, 8).Select(Function(i) "u" & i).ToArray()
            Dim pdf = ""
            Program.Run(Sub()
                            Assert.Equal(2, Comp.NumHeats(1))
                            For s = 1 To 2
                                Assert.Equal(all, Session(s).OrderBy(Function(u) CInt(u.Substring(1))).ToArray())
                            Next
                            ' The two sessions must not repeat the same arrangement.
                            Assert.NotEqual(Session(1), Session(2))
                            DrawForm().btn_PrintDraw.PerformClick()
                            pdf = spFullPrintFolderName & "Draw of Teams.pdf"
                        End Sub)
            Dim saved = CompFile()
            Program.Run(Sub()
                            For s = 1 To 2
                                For h = 1 To 2
                                    For l = 1 To 4
                                        ' Every slot must be saved as a line "Draw, Key=s.h.l,
                                        ' Value=unit".
                                        Assert.Contains("Draw, Key=" & s & "." & h & "." & l & ", Value=" & Comp.Draw(s, h, l), saved)
                                    Next
                                Next
                            Next
                        End Sub)
            Assert.Contains(Program.Messages, Function(m) m.Contains("Draw of Teams.pdf"))
            ' The path is set inside Run, and the PDF is read after the print has finished.
            Dim text = Program.PdfText(pdf)
            Assert.Contains("Session 2", text)
            For i = 1 To 8
                Assert.Contains("Team " & i, text)
            Next
        Finally
            CloseComp()
        End Try
    End Sub

    <Fact>
    Public Sub SeedingAfterANormalDrawPrintsSessionOneOnly()
        OpenDrawOfEightTeams()
        Try
            DrawAllSessions()
            ' With a filled draw, changing the mode asks a question, and this answers it with OK.
            Program.Answer(Sub(f As Form) f.DialogResult = DialogResult.OK)
            Program.Run(Sub()
                            Dim r = DrawForm().rbtn_DrawModeSeeding
                            r.PerformClick()
                            ' MouseClick is raised after PerformClick, as a real mouse click would
                            ' raise it. DrawMode is checked only after both.
                            GetType(Control).GetMethod("OnMouseClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(r, {New MouseEventArgs(MouseButtons.Left, 1, 1, 1, 0)})
                            Assert.Equal("Seeding", Comp.DrawMode)
                        End Sub)
            Dim pdf = ""
            Program.Run(Sub()
                            DrawForm().btn_DrawAllSessions.PerformClick()
                            DrawForm().btn_PrintDraw.PerformClick()
                            pdf = spFullPrintFolderName & "Draw of Teams.pdf"
                        End Sub)
            Dim text = Program.PdfText(pdf)
            Assert.Contains("Session 1", text)
            Assert.DoesNotContain("Session 2", text)
            ' Exactly 8 "Team n" names must appear, which is one per team in the single printed
            ' session.
            Assert.Equal(8, System.Text.RegularExpressions.Regex.Matches(text, "Team \d").Count)
        Finally
            CloseComp()
        End Try
    End Sub

    <Fact>
    Public Sub AnalysisListsExactlyThePairsThatMeetInBothSessions()
        OpenDrawOfEightTeams()
        Try
            DrawAllSessions()
            Dim expected As New List(Of String)
            Program.Run(Sub()
                            For Each a In Enumerable.Range(1, 8)
                                ' Range(a + 1, 8 - a) gives b = a+1…8, for example 4…8 when a = 3,
                                ' so each unordered pair is checked once.
                                For Each b In Enumerable.Range(a + 1, 8 - a)
                                    ' A pair counts only if, in both sessions, some heat holds
                                    ' both units.
                                    Dim both = Enumerable.Range(1, 2).All(Function(s) Enumerable.Range(1, 2).Any(Function(h)
                                                                                                                      Dim heat = Enumerable.Range(1, Comp.NumLines(s, h)).Select(Function(l) Comp.Draw(s, h, l))
                                                                                                                      Return heat.Contains("u" & a) AndAlso heat.Contains("u" & b)
                                                                                                                  End Function))
                                    If both Then expected.Add(a & "-" & b)
                                Next
                            Next
                        End Sub)
            ' BeginInvoke posts the clicks to the dialog's message loop, so they run after the
            ' dialog is showing rather than before.
            Program.Answer(Sub(f As Form) f.BeginInvoke(Sub()
                                                            CType(f, frm_AnalyseDraw).btn_PrintAnalyze.PerformClick()
                                                            CType(f, frm_AnalyseDraw).btn_Close.PerformClick()
                                                        End Sub))
            Dim pdf = ""
            Program.Run(Sub()
                            DrawForm().btn_AnalyseDraw.PerformClick()
                            pdf = spFullPrintFolderName & "Draw Analysis.pdf"
                        End Sub)
            Dim text = Program.PdfText(pdf)
            ' The count printed in the heading must equal the number of pairs found from the draw.
            Assert.Contains("ride against each other twice. (" & expected.Count & ")", text)
            ' Each listed pair is normalised to "min-max", so "Team 5 -- Team 2" matches "2-5".
            ' Both lists are sorted before comparing.
            Dim listed = System.Text.RegularExpressions.Regex.Matches(text, "Team (\d) -- Team (\d)").Cast(Of System.Text.RegularExpressions.Match)().
                Select(Function(m) Math.Min(CInt(m.Groups(1).Value), CInt(m.Groups(2).Value)) & "-" & Math.Max(CInt(m.Groups(1).Value), CInt(m.Groups(2).Value))).OrderBy(Function(x) x).ToList()
            Assert.Equal(expected.OrderBy(Function(x) x).ToList(), listed)
        Finally
            CloseComp()
        End Try
    End Sub

    <Theory>
    <InlineData(2)>
    <InlineData(3)>
    <InlineData(4)>
    Public Sub TheSelectDrawPanelCountsThePairsThatMeetTwiceThreeAndFourTimes(sessions As Integer)
        OpenDrawOfEightTeams(sessions)
        Try
            Dim info = ""
            Program.Answer(Sub(f As Form)
                               ' The label text is read before the first draw is chosen, so it
                               ' describes the draw that ends up in Comp.
                               info = Ctl(Of Label())(f, "lbl_DrawInfo1")(0).Text
                               Ctl(Of Button())(f, "btn_SelectThisDraw")(0).PerformClick()
                           End Sub)
            Program.Run(Sub() DrawForm().btn_DrawAllSessions.PerformClick())
            ' How many pairs share a heat in exactly 2, 3 and 4 sessions of the draw taken.
            Dim meets As New Dictionary(Of Integer, Integer) From {{2, 0}, {3, 0}, {4, 0}}
            Program.Run(Sub()
                            For a = 1 To 8
                                For b = a + 1 To 8
                                    ' n is the number of sessions in which a and b share a heat.
                                    ' Because n never exceeds sessions, which is at most 4, only
                                    ' the keys 2–4 are ever incremented.
                                    Dim n = Enumerable.Range(1, sessions).Count(Function(s) Enumerable.Range(1, Comp.NumHeats(s)).Any(Function(h)
                                                                                                                                    Dim heat = Enumerable.Range(1, Comp.NumLines(s, h)).Select(Function(l) Comp.Draw(s, h, l))
                                                                                                                                    Return heat.Contains("u" & a) AndAlso heat.Contains("u" & b)
                                                                                                                                End Function))
                                    If n > 1 Then meets(n) += 1
                                Next
                            Next
                        End Sub)
            If meets.Values.Sum() = 0 Then
                ' When no pair meets twice, the panel must show this one sentence instead of the
                ' per-count lines.
                Assert.Equal("No Teams ride against each other more than once.", info)
            Else
                For k = 2 To sessions
                    ' "Team\S*" accepts both "Team" and "Teams". k = 2 is worded "twice" and
                    ' higher k as "3 times" or "4 times". A count of zero must read "No".
                    Dim said = System.Text.RegularExpressions.Regex.Match(info, "(\d+|No) Team\S* ride against each other " & If(k = 2, "twice", k & " times"))
                    Assert.True(said.Success, info)
                    Assert.Equal(If(meets(k) = 0, "No", CStr(meets(k))), said.Groups(1).Value)
                Next
            End If
        Finally
            CloseComp()
        End Try
    End Sub

    <Fact>
    Public Sub TheSelectDrawPanelCountsTheTeamsThatRideInAnEasyHeatTwiceThreeAndFourTimes()
        ' Four sessions with seven teams, so heats of unequal length can appear.
        OpenDrawOfEightTeams(4, 7)
        Try
            Dim info = ""
            Program.Answer(Sub(f As Form)
                               info = Ctl(Of Label())(f, "lbl_DrawInfo2")(0).Text
                               Ctl(Of Button())(f, "btn_SelectThisDraw")(0).PerformClick()
                           End Sub)
            Program.Run(Sub() DrawForm().btn_DrawAllSessions.PerformClick())
            ' How many teams ride in the shorter (easy) heat in exactly 2, 3 and 4 sessions of the draw taken.
            Dim rides As New Dictionary(Of Integer, Integer) From {{0, 0}, {1, 0}, {2, 0}, {3, 0}, {4, 0}}
            Program.Run(Sub()
                            For a = 1 To 7
                                ' A heat is easy when it has fewer lines than the session's
                                ' MaxUsedNumLines.
                                rides(Enumerable.Range(1, 4).Count(Function(s) Enumerable.Range(1, Comp.NumHeats(s)).Any(Function(h) Comp.NumLines(s, h) < Comp.MaxUsedNumLines(s) AndAlso
                                                                                                                           Enumerable.Range(1, Comp.NumLines(s, h)).Any(Function(l) Comp.Draw(s, h, l) = "u" & a)))) += 1
                            Next
                        End Sub)
            For k = 2 To 4
                ' "an?" matches both "a easy" and "an easy".
                Dim said = System.Text.RegularExpressions.Regex.Match(info, "(\d+|No) Team\S* ride in an? easy heat " & If(k = 2, "twice", k & " times"))
                Assert.True(said.Success, info)
                Assert.Equal(If(rides(k) = 0, "No", CStr(rides(k))), said.Groups(1).Value)
            Next
        Finally
            CloseComp()
        End Try
    End Sub

    <Fact>
    Public Sub ImgaDrawGivesNumbersAndAllocatedNamesFollowThemInEverySession()
        OpenDrawOfEightTeams()
        Try
            ' The draw is still empty, so the change of mode asks nothing.
            Program.Run(Sub()
                            ' The mode is switched while the draw is still empty.
                            Dim r = DrawForm().rbtn_DrawModeIMGADraw
                            r.PerformClick()
                            GetType(Control).GetMethod("OnMouseClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(r, {New MouseEventArgs(MouseButtons.Left, 1, 1, 1, 0)})
                            Assert.Equal("IMGADraw", Comp.DrawMode)
                        End Sub)
            DrawAllSessions()
            Program.Run(Sub()
                            For s = 1 To 2
                                ' An IMGA draw must give each session the numbers 1–8 once each,
                                ' while every unit slot stays empty until names are allocated.
                                Dim nums = From h In Enumerable.Range(1, 2) From l In Enumerable.Range(1, 4) Select Comp.DrawNumber(s, h, l)
                                Assert.Equal(Enumerable.Range(1, 8), nums.OrderBy(Function(n) n))
                                Assert.All(Session(s), Sub(u) Assert.True(String.IsNullOrEmpty(u)))
                            Next
                        End Sub)
            ' Allocate Names: pick the first name left in each number's list, as a user would.
            Program.Answer(Sub(f As Form) f.BeginInvoke(Sub()
                                                            ' Null entries of the combo array are skipped. Each
                                                            ' box gets a mouse press first, because the screen
                                                            ' acts on a selection only after one.
                                                            For Each c In Ctl(Of ComboBox())(f, "cbox_TPIName").Where(Function(x) x IsNot Nothing)
                                                                Press(c)
                                                                c.SelectedIndex = 0
                                                            Next
                                                            CType(f, frm_NumDrawAlloc).btn_Save.PerformClick()
                                                        End Sub))
            Program.Run(Sub() DrawForm().btn_AllocateNames.PerformClick())
            Program.Run(Sub()
                            Dim byNumber As New Dictionary(Of Integer, String)
                            For s = 1 To 2
                                For h = 1 To 2
                                    For l = 1 To 4
                                        Dim u = Comp.Draw(s, h, l)
                                        Assert.False(String.IsNullOrEmpty(u))
                                        ' Session 1 builds the number→unit map, and Add throws on
                                        ' a repeated number. Session 2 must put the same unit
                                        ' under the same number.
                                        If s = 1 Then byNumber.Add(Comp.DrawNumber(s, h, l), u) Else Assert.Equal(byNumber(Comp.DrawNumber(s, h, l)), u)
                                    Next
                                Next
                            Next
                            ' Eight different units means that no name was allocated twice.
                            Assert.Equal(8, byNumber.Values.Distinct().Count())
                            ' The unit in slot 1.1.1 must report that slot's number as its own.
                            Assert.Equal(CStr(Comp.DrawNumber(1, 1, 1)), Comp.UnitDrawNumber(Comp.Draw(1, 1, 1)))
                        End Sub)
        Finally
            CloseComp()
        End Try
    End Sub

    <Fact>
    Public Sub EmptiedDrawNumberIsRefusedAndPutBack()
        OpenDrawOfEightTeams()
        Try
            Program.Run(Sub()
                            Dim r = DrawForm().rbtn_DrawModeIMGADraw
                            r.PerformClick()
                            GetType(Control).GetMethod("OnMouseClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(r, {New MouseEventArgs(MouseButtons.Left, 1, 1, 1, 0)})
                        End Sub)
            DrawAllSessions()
            Dim n = 0
            ' The user empties the number box of session 1, heat 1, line 1 with Backspace and leaves it.
            Program.Answer(Sub(f As Form) f.Close())
            Program.Run(Sub()
                            n = Comp.DrawNumber(1, 1, 1)
                            ' The number boxes are keyed "session.heat.line".
                            Dim box = Ctl(Of Dictionary(Of String, TextBox))(DrawForm(), "tbox2_DrawNumber")("1.1.1")
                            ' Backspace is pressed, then the text is emptied and Leave is raised:
                            ' the same events a user's edit and exit would raise.
                            GetType(Control).GetMethod("OnKeyPress", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(box, {New KeyPressEventArgs(ChrW(8))})
                            box.Text = ""
                            GetType(Control).GetMethod("OnLeave", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(box, {EventArgs.Empty})
                        End Sub)
            Program.Run(Sub()
                            ' The refused edit must leave both the stored number and the box's
                            ' text at the old value.
                            Assert.Equal(n, Comp.DrawNumber(1, 1, 1))
                            Assert.Equal(CStr(n), Ctl(Of Dictionary(Of String, TextBox))(DrawForm(), "tbox2_DrawNumber")("1.1.1").Text)
                        End Sub)
        Finally
            CloseComp()
        End Try
    End Sub

    <Fact>
    Public Sub MovingALineOrAHeatRearrangesOnlyThatSession()
        OpenDrawOfEightTeams()
        Try
            DrawAllSessions()
            Dim s1 As String() = Nothing, s2 As String() = Nothing
            Program.Run(Sub()
                            s1 = Session(1)
                            s2 = Session(2)
                        End Sub)
            ' Line 1 of heat 1 in session 1 goes to the new 5th line of heat 2.
            Program.Answer(Sub(f As Form)
                               Dim d = CType(f, frm_DrawNewLine)
                               d.cbox_TheNewHeat.SelectedItem = 2
                               d.cbox_TheNewLine.SelectedItem = 5
                               d.btn_OK.PerformClick()
                           End Sub)
            Program.Run(Sub() Ctl(Of Dictionary(Of String, Button))(DrawForm(), "btn2_MoveTPI")("1.1.1").PerformClick())
            Program.Run(Sub()
                            Assert.Equal(3, Comp.NumLines(1, 1))
                            Assert.Equal(5, Comp.NumLines(1, 2))
                            ' The moved unit ends up last in session 1's flattened order. For
                            ' example, [a,b,c,d,e,f,g,h] becomes [b,c,d,e,f,g,h,a], and session 2
                            ' stays untouched.
                            Assert.Equal(s1.Skip(1).Concat({s1(0)}).ToArray(), Session(1))
                            Assert.Equal(s2, Session(2))
                        End Sub)
            ' The new line count must already be saved to the file.
            Assert.Contains("NumLines, Key=1.2, Value=5", CompFile())
            ' Heat 2 of session 2 moves to the first position.
            Program.Answer(Sub(f As Form)
                               Dim d = CType(f, frm_DrawMoveHeat)
                               ' Heat 2 of session 2 moves to position 1, which swaps its two
                               ' 4-line heats: Skip(4) followed by Take(4).
                               d.cbox_TheNewHeatPos.SelectedItem = 1
                               d.btn_OK.PerformClick()
                           End Sub)
            Program.Run(Sub() Ctl(Of Dictionary(Of String, Button))(DrawForm(), "btn2_MoveHeat")("2.2").PerformClick())
            Program.Run(Sub()
                            Assert.Equal(s2.Skip(4).Concat(s2.Take(4)).ToArray(), Session(2))
                            ' Session 1 must still hold the order left by the line move.
                            Assert.Equal(s1.Skip(1).Concat({s1(0)}).ToArray(), Session(1))
                        End Sub)
        Finally
            CloseComp()
        End Try
    End Sub

    <Fact>
    Public Sub NewNumberOfHeatsOrDeleteAllEmptiesTheDraw()
        OpenDrawOfEightTeams()
        Try
            DrawAllSessions()
            ' OK answers the warning about the new number of heats and, later, the one about
            ' deleting everything.
            Program.Answer(Sub(f As Form) f.DialogResult = DialogResult.OK)
            Program.Run(Sub()
                            Dim c = DrawForm().cbox_NumHeats
                            Press(c)
                            ' The mouse press comes first, because the combo acts on a changed
                            ' selection only after a press.
                            c.SelectedItem = c.Items.Cast(Of Object).First(Function(x) CStr(x) = "4")
                        End Sub)
            Assert.Contains(Program.Messages, Function(m) m.Contains("Critical Action"))
            Program.Run(Sub()
                            For s = 1 To 2
                                Assert.Equal(4, Comp.NumHeats(s))
                                ' Eight teams over 4 heats leaves 2 lines in heat 4, and every
                                ' slot is emptied.
                                Assert.Equal(2, Comp.NumLines(s, 4))
                                Assert.All(Session(s), Sub(u) Assert.True(String.IsNullOrEmpty(u)))
                            Next
                        End Sub)
            ' The new heat count must be saved for session 2.
            Assert.Contains("NumHeats, Key=2, Value=4", CompFile())
            DrawAllSessions()
            ' A redraw on 4 heats must still place eight different units in session 2.
            Program.Run(Sub() Assert.Equal(8, Session(2).Distinct().Count()))
            Program.Answer(Sub(f As Form) f.DialogResult = DialogResult.OK)
            Program.Run(Sub()
                            DrawForm().btn_DeleteAll.PerformClick()
                            Assert.All(Session(1).Concat(Session(2)), Sub(u) Assert.True(String.IsNullOrEmpty(u)))
                        End Sub)
        Finally
            CloseComp()
        End Try
    End Sub

    <Fact>
    Public Sub FinalsStartWithTheDefaultLayoutAndKeepAValidCustomOne()
        OpenDrawOfEightTeams()
        Try
            DrawAllSessions()
            ' Opening the Finals screen saves the default layout: 2 heats of 4 lines.
            Program.Run(Sub() Program.MainForm.tsmi5.PerformClick())
            Program.Run(Sub()
                            Assert.True(Comp.FormIsSaved(5))
                            Assert.Equal(2, Comp.NumHeats(Comp.FirstFinal))
                            Assert.Equal({4, 4}, {Comp.NumLines(Comp.FirstFinal, 1), Comp.NumLines(Comp.FirstFinal, 2)})
                        End Sub)
            ' A third final, then B and C with 2 lines each: 4 + 2 + 2 covers the 8 teams again.
            Program.Run(Sub()
                            Dim f = M11.Frm(1, 5)
                            Ctl(Of Button)(f, "btn_AddFinal").PerformClick()
                            ' Adding a final does not change the heats until the new boxes get
                            ' line counts.
                            Assert.Equal(2, Comp.NumHeats(Comp.FirstFinal))
                            Dim boxes = Ctl(Of ComboBox())(f, "cbox_Final")
                            boxes(2).SelectedItem = 2
                            boxes(3).SelectedItem = 2
                            ' Setting boxes 2 and 3 to 2 lines gives heats of 4, 2 and 2.
                            Assert.Equal(3, Comp.NumHeats(Comp.FirstFinal))
                            Assert.Equal({4, 2, 2}, {Comp.NumLines(Comp.FirstFinal, 1), Comp.NumLines(Comp.FirstFinal, 2), Comp.NumLines(Comp.FirstFinal, 3)})
                        End Sub)
            Dim f3 = 0
            ' FirstFinal is read inside Run so that the file key can be built outside it.
            Program.Run(Sub() f3 = Comp.FirstFinal)
            Assert.Contains("NumLines, Key=" & f3 & ".3, Value=2", CompFile())
            Program.Run(Sub()
                            ' The default config must bring back 2 heats of 4 lines.
                            Ctl(Of Button)(M11.Frm(1, 5), "btn_UseDefaultConfig").PerformClick()
                            Assert.Equal(2, Comp.NumHeats(Comp.FirstFinal))
                            Assert.Equal({4, 4}, {Comp.NumLines(Comp.FirstFinal, 1), Comp.NumLines(Comp.FirstFinal, 2)})
                        End Sub)
        Finally
            CloseComp()
        End Try
    End Sub

End Class
