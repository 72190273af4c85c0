Imports System.Windows.Forms

''' <summary>
''' Score sheets (frm_OSS) after results are in: corrections (frm_ChOss*), the switches and announcer
''' dialogs, and the paper score sheet, heat info and individual end result PDFs. Team competition
''' with eight teams and two sessions of two heats of four lines, set up as in ScoreSheetTests.
''' </summary>
Public Class ScoreSheetCorrectionTests
    Private Shared Function Ctl(Of T)(owner As Object, name As String) As T
        Return ScoreSheetTests.Ctl(Of T)(owner, name)
    End Function

    ''' <summary>The next dialog is answered by its button with this text (closed if it has none, so a wrong box fails the test instead of hanging it).</summary>
    Private Shared Sub Press(text As String)
        Program.Answer(Sub(f As Form)
                           Dim b = ScoreSheetTests.Find(f, text)
                           If b IsNot Nothing Then b.PerformClick() Else f.Close()
                       End Sub)
    End Sub

    ''' <summary>The next dialog, if it is a T, is answered by the action; any other dialog is closed.</summary>
    Private Shared Sub Expect(Of T As Form)(action As Action(Of T))
        Program.Answer(Sub(f As Form)
                           If TypeOf f Is T Then action(CType(f, T)) Else f.Close()
                       End Sub)
    End Sub

    Private Shared Function PrintFolder() As String
        Return ("/var/tmp/SyveVel/PrintFolder/" & FindFileName(sp_CompFileName, True) & "/")
    End Function

    Private Shared Sub Click(c As Control)
        GetType(Control).GetMethod("OnClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(c, {EventArgs.Empty})
    End Sub

    Private Shared Sub CloseComp()
        Program.CloseCompetition()
    End Sub

    ''' <summary>Score Sheet Corrections -> Points: race box (r, l) of session 1, heat 1 gets the new point.</summary>
    Private Shared Sub CorrectPoint(oss As frm_OSS, r As Integer, l As Integer, point As String)
        Expect(Of frm_ChOss0)(Sub(f) f.BeginInvoke(Sub() f.btn_ChangePoints.PerformClick()))
        Expect(Of frm_ChOss3)(Sub(f) f.BeginInvoke(Sub()
                                                      Click(Ctl(Of TextBox(,))(f, "tbox_RRE")(r, l))
                                                      f.btn_Close.PerformClick()
                                                  End Sub))
        Expect(Of frm_ChOss3Upd)(Sub(f)
                                     Ctl(Of TextBox)(f, "stbox_NewPoint").Text = point
                                     f.btn_OK.PerformClick()
                                 End Sub)
        Press("Yes - OK")   ' the confirmation of the point update
        Press("Yes")        ' save the changes before closing
        Program.Run(Sub() Ctl(Of Button)(oss, "btn_ScoreSheetCorrections").PerformClick())
    End Sub

    ' After the heat is closed, a race point is changed through Score Sheet Corrections ->
    ' Points; once saved, the score sheets hold the new point and the heat's totals and positions
    ' are worked out again.
    <Fact>
    Public Sub ClosedRacePointIsCorrectedAndTotalsAndPositionsRecalculated()
        Dim oss = ScoreSheetTests.OpenScoreSheets()
        Try
            ScoreSheetTests.RunHeat(oss, 1, 1)
            CorrectPoint(oss, 1, 4, "30")
            Program.Run(Sub()
                            Assert.Equal("30", Comp.OssRRE(1, 1, 1, 4))
                            Assert.Equal({"29", "23", "17", "37"}, Enumerable.Range(1, 4).Select(Function(l) Comp.OssTotal(1, 1, l)).ToArray())
                            Assert.Equal({"2", "3", "4", "1"}, Enumerable.Range(1, 4).Select(Function(l) Comp.OssPos(1, 1, l)).ToArray())
                        End Sub)
        Finally
            CloseComp()
        End Try
    End Sub

    ' Score Sheet Corrections -> Participants: the last line of a heat, moved to another heat,
    ' leaves no copy behind, so a line added afterwards to the first heat is empty.
    <Fact>
    Public Sub LastLineMovedToAnotherHeatLeavesNoCopy()
        Dim oss = ScoreSheetTests.OpenScoreSheets()
        Try
            Dim moved = "", newLine = "x", movedTo = ""
            Expect(Of frm_ChOss0)(Sub(f) f.BeginInvoke(Sub() f.btn_ChangeTPI.PerformClick()))
            Expect(Of frm_ChOss1)(Sub(f) f.BeginInvoke(Sub()
                                                          Ctl(Of Button())(f, "btn_Session")(2).PerformClick()
                                                          moved = ChOss.Draw(2, 1, 4)
                                                          Ctl(Of Button())(f, "btn_MoveTPItoHeat")(4).PerformClick()
                                                          Ctl(Of ComboBox())(f, "cbox_NewHeatNum")(4).SelectedItem = 2
                                                          f.btn_AddLine.PerformClick()
                                                          movedTo = ChOss.Draw(2, 2, 5)
                                                          newLine = ChOss.Draw(2, 1, 4)
                                                          f.btn_Close.PerformClick()
                                                      End Sub))
            Press("Yes - OK")   ' the confirmation of the move
            Press("Yes - OK")   ' the confirmation of the new line
            Press("No")         ' session 2 now has more lines than session 1: close without saving
            Program.Run(Sub() Ctl(Of Button)(oss, "btn_ScoreSheetCorrections").PerformClick())
            Assert.NotEqual("", moved)
            Assert.Equal(moved, movedTo)
            Assert.Equal("", newLine)
        Finally
            CloseComp()
        End Try
    End Sub

    ' A race that is still open cannot be corrected: the box tells why, and closing
    ' the corrections without changes leaves the score sheets as they were.
    <Fact>
    Public Sub OpenRaceCannotBeCorrected()
        Dim oss = ScoreSheetTests.OpenScoreSheets()
        Try
            ScoreSheetTests.EnterRace(oss, 1)
            Expect(Of frm_ChOss0)(Sub(f) f.BeginInvoke(Sub() f.btn_ChangePoints.PerformClick()))
            Expect(Of frm_ChOss3)(Sub(f) f.BeginInvoke(Sub()
                                                          Click(Ctl(Of TextBox(,))(f, "tbox_RRE")(1, 4))
                                                          f.btn_Close.PerformClick()
                                                      End Sub))
            Expect(Of frm_ChOssMsg)(Sub(f) f.Close())   ' the reason the race cannot be changed
            Press("Yes")   ' close without changes
            Program.Run(Sub() Ctl(Of Button)(oss, "btn_ScoreSheetCorrections").PerformClick())
            Assert.Contains(Program.Messages, Function(m) m.StartsWith("This Function is Disabled:") AndAlso m.Contains("unless that race has been closed"))
            Assert.DoesNotContain(Program.Messages, Function(m) m.StartsWith("Enter new Points"))
            Program.Run(Sub()
                            Assert.Equal("4", Comp.OssRRE(1, 1, 1, 4))
                            Assert.Equal(M14.RaceStatus.Open, Comp.OssRS(1, 1, 1))
                        End Sub)
        Finally
            CloseComp()
        End Try
    End Sub

    ' The switches offered on first opening are changed in frm_OSSswitches, take
    ' effect on the score sheets and are kept in the competition file.
    <Fact>
    Public Sub SwitchesAreChangedAndKeptInTheCompetitionFile()
        Dim oss = ScoreSheetTests.OpenScoreSheets(Sub(f As Form)
                                      Dim d = CType(f, frm_OSSswitches)
                                      d.chbox_PosMode.Checked = True
                                      d.chbox_CountBack.Checked = True
                                      d.btn_OK.PerformClick()
                                  End Sub)
        Try
            Program.Run(Sub()
                            Assert.True(Comp.PosMode)
                            Assert.True(Comp.OSSCountBack)
                            Assert.False(Comp.TotalsOnly)
                            Assert.False(Comp.OSSTestMode)
                            Assert.True(Ctl(Of CheckBox)(oss, "chbox_PosMode").Checked)
                        End Sub)
            CloseComp()
            Program.Run(Sub()
                            Assert.False(Comp.PosMode)
                            CompetitionTests.OpenFileMenu()
                            Program.MainForm.M0.DropDownItems("1").PerformClick()
                            Assert.True(Comp.PosMode)
                            Assert.True(Comp.OSSCountBack)
                            Assert.False(Comp.AssistLiveStream)
                        End Sub)
        Finally
            CloseComp()
        End Try
    End Sub

    ' In Totals Only mode a heat whose totals are entered and closed with Close All
    ' Races closes with its totals and positions, and Totals Only can then no longer be switched off.
    <Fact>
    Public Sub TotalsOnlyHeatClosesWithItsTotals()
        Dim oss = ScoreSheetTests.OpenScoreSheets(Sub(f As Form)
                                                      CType(f, frm_OSSswitches).chbox_TotalsOnly.Checked = True
                                                      CType(f, frm_OSSswitches).btn_OK.PerformClick()
                                                  End Sub)
        Try
            Program.Run(Sub()
                            Dim trre = Ctl(Of TextBox())(oss, "tbox_TRRE")
                            For l = 1 To 4
                                trre(l).Focus()
                                trre(l).Text = CStr(10 * l)
                            Next
                        End Sub)
            Press("OK")   ' referee approval of all races
            Program.Run(Sub() Ctl(Of Button)(oss, "btn_CloseTotals").PerformClick())
            Program.Answer(Sub(f As Form)
                               Ctl(Of TextBox)(f, "tbox_UserResponce").Text = "close"
                               ScoreSheetTests.Find(f, "OK").PerformClick()
                           End Sub)
            Program.Run(Sub() Ctl(Of Button)(oss, "btn_CloseHeat").PerformClick())
            Dim canSwitch = True
            Expect(Of frm_OSSswitches)(Sub(f)
                                           canSwitch = f.chbox_TotalsOnly.Enabled
                                           f.Close()
                                       End Sub)
            Program.Run(Sub() Click(oss.pnl_OssSwitches))
            Program.Run(Sub()
                            Assert.Equal(M14.HeatStatus.Closed, Comp.OssHS(1, 1))
                            Assert.Equal({"10", "20", "30", "40"}, Enumerable.Range(1, 4).Select(Function(l) Comp.OssTotal(1, 1, l)).ToArray())
                            Assert.Equal({"4", "3", "2", "1"}, Enumerable.Range(1, 4).Select(Function(l) Comp.OssPos(1, 1, l)).ToArray())
                        End Sub)
            Assert.False(canSwitch)
        Finally
            CloseComp()
        End Try
    End Sub

    ' Hat colours saved in frm_ConfHatCols are in the competition file at once.
    <Fact>
    Public Sub HatColoursAreWrittenToTheCompetitionFileWhenSaved()
        Dim oss = ScoreSheetTests.OpenScoreSheets()
        Try
            Expect(Of frm_ConfHatCols)(Sub(f)
                                          Ctl(Of TextBox())(f, "tbox_Name")(1).Text = "Pink"
                                          f.btn_Save.PerformClick()
                                          f.btn_Close.PerformClick()
                                      End Sub)
            Dim compFile = ""
            Program.Run(Sub()
                            Ctl(Of Button)(oss, "btn_ConfHatColor").PerformClick()
                            compFile = spCompFolder & sp_CompFileName
                        End Sub)
            Assert.Contains("OssTPIHatColName, Key=1, Value=Pink", File.ReadAllText(compFile))
        Finally
            CloseComp()
        End Try
    End Sub

    ' After race 1 is closed, the announcer view (frm_Pres) shows that race's
    ' scores and the totals of every line.
    <Fact>
    Public Sub AnnouncerViewShowsTheClosedRace()
        Dim oss = ScoreSheetTests.OpenScoreSheets()
        Try
            ScoreSheetTests.EnterRace(oss, 1)
            Press("OK")   ' referee approval
            Program.Run(Sub() Ctl(Of Button())(oss, "btn_CloseRace")(1).PerformClick())
            Dim heading As String = Nothing
            Dim rows As New List(Of String)
            Program.Answer(Sub(f As Form)
                               Dim p = CType(f, frm_Pres)
                               heading = p.lbl_Heading.Text
                               For Each item As ListViewItem In p.lview_Results.Items
                                   rows.Add(String.Join("|", item.SubItems.Cast(Of ListViewItem.ListViewSubItem).Select(Function(x) x.Text)))
                               Next
                               p.btn_Close.PerformClick()
                           End Sub)
            Program.Run(Sub() Ctl(Of Button())(oss, "xbtn_ViewResults")(1).PerformClick())
            Assert.Equal("Session 1, Heat 1, Race 1", heading)
            Assert.Equal({"1|Team 1|1|1", "2|Team 2|2|2", "3|Team 3|3|3", "4|Team 4|4|4"}, rows.ToArray())
        Finally
            CloseComp()
        End Try
    End Sub

    ' After the last session, the paper score sheets of all sessions are still empty forms,
    ' while "All results to PDF" fills the same sheets with the entered points.
    <Fact>
    Public Sub PaperScoreSheetsAreEmptyAndRaceResultsHoldThePoints()
        Dim oss = ScoreSheetTests.OpenScoreSheets()
        Try
            For s = 1 To 2
                For h = 1 To 2
                    ScoreSheetTests.RunHeat(oss, s, h)
                Next
            Next
            For Each b In {"btn_PrintPSSAll", "btn_PrintAllResultsPDF"}
                Dim name = b
                Program.Answer(Sub(f As Form) CType(f, frm_PrtSS).btn_OK.PerformClick())
                Program.Run(Sub() Ctl(Of Button)(oss, name).PerformClick())
            Next
            Dim sheet = Program.PdfText(PrintFolder() & "Score Sheet.pdf")
            Dim results = Program.PdfText(PrintFolder() & "Race Results.pdf")
            For Each t In {sheet, results}
                Assert.Contains("Session 1, Heat 1", t)
                Assert.Contains("Session 2, Heat 2", t)
                Assert.Contains("Team 8", t)
            Next
            Assert.DoesNotContain("29", sheet)
            Assert.Contains("29", results)
            Assert.Contains("23", results)
        Finally
            CloseComp()
        End Try
    End Sub

    ' The additional heat info lists every heat of the sessions with its teams.
    <Fact>
    Public Sub HeatInfoListsEveryHeatWithItsTeams()
        Dim oss = ScoreSheetTests.OpenScoreSheets()
        Try
            Program.Run(Sub() Ctl(Of Button)(oss, "btn_PrintAddInfoSessions").PerformClick())
            Dim text = Program.PdfText(PrintFolder() & "Heat Info Sessions.pdf")
            Dim at = Function(s As String) text.IndexOf(s, StringComparison.Ordinal)
            Assert.True(at("Session 1, Heat 1") < at("Team 4") AndAlso at("Team 4") < at("Session 1, Heat 2"), text)
            Assert.True(at("Session 2, Heat 2") < text.LastIndexOf("Team 1", StringComparison.Ordinal), text)
        Finally
            CloseComp()
        End Try
    End Sub

    ' After the last session, the individual end results rank the teams by their points, every
    ' rider of a team under the team's rank.
    <Fact>
    Public Sub IndividualEndResultsRankByPoints()
        Dim oss = ScoreSheetTests.OpenScoreSheets()
        Try
            For s = 1 To 2
                For h = 1 To 2
                    ScoreSheetTests.RunHeat(oss, s, h)
                Next
            Next
            Program.Run(Sub() Ctl(Of Button)(oss, "btn_PrintIndividualEndResults").PerformClick())
            Dim text = Program.PdfText(PrintFolder() & "Individual End Results.pdf")
            Dim at = Function(s As String) text.IndexOf(s, StringComparison.Ordinal)
            Assert.True(at("58 points") > 0 AndAlso at("58 points") < at("46 points") AndAlso at("46 points") < at("34 points") AndAlso at("34 points") < at("22 points"), text)
            Dim ranks = Program.PdfText(PrintFolder() & "Individual End Results.pdf", "-layout ").Split(ChrW(10)).Where(Function(l) l.Contains(" points")).Select(Function(l) l.Trim().Split(")"c)(0)).Distinct().ToArray()
            Assert.Equal({"1", "2", "3", "4", "5", "6", "7", "8"}, ranks)
        Finally
            CloseComp()
        End Try
    End Sub

    ' A race is deleted from session 2, which has no points yet, through Score Sheet
    ' Corrections -> Races; session 1, which has points, keeps its races.
    <Fact>
    Public Sub RaceIsDeletedFromASessionWithoutPoints()
        Dim oss = ScoreSheetTests.OpenScoreSheets()
        Try
            ScoreSheetTests.RunHeat(oss, 1, 1)
            Expect(Of frm_ChOss0)(Sub(f) f.BeginInvoke(Sub() f.btn_ChangeRaces.PerformClick()))
            Expect(Of frm_ChOss2)(Sub(f) f.BeginInvoke(Sub()
                                                          Ctl(Of Button())(f, "btn_Session")(2).PerformClick()
                                                          Ctl(Of Button())(f, "btn_DelRaceS")(8).PerformClick()
                                                          f.btn_Close.PerformClick()
                                                      End Sub))
            Press("Yes - OK")   ' the confirmation of the deletion
            Press("Yes")        ' save the changes before closing
            Program.Run(Sub() Ctl(Of Button)(oss, "btn_ScoreSheetCorrections").PerformClick())
            Program.Run(Sub()
                            Assert.Equal(7, Comp.OsxNumRaces(2, 1))
                            Assert.Equal(7, Comp.OsxNumRaces(2, 2))
                            Assert.Equal(8, Comp.OsxNumRaces(1, 2))
                            Assert.Equal("29", Comp.OssTotal(1, 1, 1))
                        End Sub)
        Finally
            CloseComp()
        End Try
    End Sub

    ' A race of a session with points is moved through Score Sheet
    ' Corrections -> Races and, answering Yes to "Also move Points", takes its points to the new
    ' position in every heat of the session.
    <Fact>
    Public Sub RaceMovedInASessionWithPointsTakesItsPoints()
        Dim oss = ScoreSheetTests.OpenScoreSheets(final:=True)
        Try
            ScoreSheetTests.RunHeat(oss, 1, 1)
            ScoreSheetTests.RunHeat(oss, 1, 2)
            Expect(Of frm_ChOss0)(Sub(f) f.BeginInvoke(Sub() f.btn_ChangeRaces.PerformClick()))
            Expect(Of frm_ChOss2)(Sub(f) f.BeginInvoke(Sub()
                                                          Ctl(Of Button())(f, "btn_MoveRaceToPosS")(1).PerformClick()
                                                          Ctl(Of ComboBox())(f, "cbox_NewPosNumS")(1).SelectedIndex = 0
                                                          f.btn_Close.PerformClick()
                                                      End Sub))
            Press("Yes - OK")   ' the confirmation of the move
            Press("Yes")        ' also move the points
            Press("Yes")        ' save the changes before closing
            Program.Run(Sub() Ctl(Of Button)(oss, "btn_ScoreSheetCorrections").PerformClick())
            Assert.Contains(Program.Messages, Function(m) m.StartsWith("Also move Points"))
            Program.Run(Sub()
                            Assert.Equal({"Race 2", "Race 1"}, {Comp.OsxRaces(1, 2, 1), Comp.OsxRaces(1, 2, 2)})
                            Assert.Equal({"1", "4"}, {Comp.OssRRE(1, 2, 1, 4), Comp.OssRRE(1, 2, 2, 4)})
                            Assert.Equal("11", Comp.OssTotal(1, 2, 4))
                        End Sub)
        Finally
            CloseComp()
        End Try
    End Sub

    ' In a run in which the Races screen was not opened (its race list is empty as
    ' at start-up), Score Sheet Corrections -> Races -> Add Race offers the competition's catalogue.
    <Fact>
    Public Sub AddRaceOffersTheCatalogueWithoutTheRacesScreen()
        Dim oss = ScoreSheetTests.OpenScoreSheets()
        Try
            Program.Run(Sub() GetType(Race).GetMethod("ClearAllRaces", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Static).Invoke(Nothing, Nothing))
            Dim offered = 0
            Expect(Of frm_ChOss0)(Sub(f) f.BeginInvoke(Sub() f.btn_ChangeRaces.PerformClick()))
            Expect(Of frm_ChOss2)(Sub(f) f.BeginInvoke(Sub()
                                                          f.btn_AddRaceS.PerformClick()
                                                          f.btn_Close.PerformClick()
                                                      End Sub))
            Expect(Of frm_ChOss1Add)(Sub(f)
                                         offered = Ctl(Of ComboBox)(f, "cbox_Values1").Items.Count
                                         f.Close()
                                     End Sub)
            Press("Yes")   ' close without changes
            Program.Run(Sub() Ctl(Of Button)(oss, "btn_ScoreSheetCorrections").PerformClick())
            Assert.DoesNotContain(Program.Messages, Function(m) m.Contains("There are no Races to add."))
            Assert.True(offered > 0)
        Finally
            CloseComp()
        End Try
    End Sub
End Class
