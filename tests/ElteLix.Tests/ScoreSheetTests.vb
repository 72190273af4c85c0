Imports System.Windows.Forms

''' <summary>
''' Score sheets (frm_OSS) on a Team competition with eight teams and two sessions of two heats
''' of four lines. The draw is set through Comp because the Draw screen is another helper's work.
''' </summary>
Public Class ScoreSheetTests
    Friend Shared Function Ctl(Of T)(owner As Object, name As String) As T
        Const flags = Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Public Or Reflection.BindingFlags.Instance
        Dim p = owner.GetType().GetProperty(name, flags)
        If p IsNot Nothing Then Return CType(p.GetValue(owner), T)
        Return CType(owner.GetType().GetField(name, flags).GetValue(owner), T)
    End Function

    Friend Shared Function Find(parent As Control, text As String) As Button
        For Each c As Control In parent.Controls
            If TypeOf c Is Button AndAlso c.Text = text AndAlso c.Visible Then Return CType(c, Button)
            Dim inner = Find(c, text)
            If inner IsNot Nothing Then Return inner
        Next
        Return Nothing
    End Function

    ''' <summary>The next dialog is answered by its button with this text.</summary>
    Private Shared Sub Press(text As String)
        Program.Answer(Sub(f As Form) Find(f, text).PerformClick())
    End Sub

    ''' <summary>Line l scores 5 - l in every race but race 1, where it scores l: totals 29, 23, 17, 11.</summary>
    Friend Shared Function Points(race As Integer, line As Integer) As Integer
        Return If(race = 1, line, 5 - line)
    End Function

    ''' <summary>Creates the competition, its races, teams, draw and (with final) its A and B finals, and opens the score sheets.</summary>
    Friend Shared Function OpenScoreSheets(Optional switches As Action(Of Form) = Nothing, Optional final As Boolean = False, Optional semi As Boolean = False, Optional heats2 As Integer = 2) As frm_OSS
        Program.Run(Sub() Program.MainForm.tsmi_FileCreateNewComp.PerformClick())
        Program.Run(Sub()
                        Dim f = CType(M11.Frm(1, 1), frm_Comp)
                        f.tbox_CompName.Text = "Oss Test"
                        f.tbox_CompPlace.Text = "Here"
                        f.rbtn_Team.Checked = True
                        f.rbtn_2sessions.Checked = True
                        If final Then f.rbtn_1finals.Checked = True Else f.rbtn_0finals.Checked = True
                        f.btn_Save.PerformClick()
                        If semi Then Comp.NumSemiFinals = 1
                        Program.MainForm.tsmi2.PerformClick()
                        For s = 1 To Comp.LastFinal
                            For r = 1 To Comp.NumRaces(s)
                                Comp.RaceName(s, r) = "Race " & r
                            Next
                        Next
                        Comp.FormIsSaved(2) = True
                        Comp.FormHasMandentoryData(1, 2) = True
                        Program.MainForm.tsmi3.PerformClick()
                    End Sub)
        For i = 1 To 8
            Dim name = "Team " & i
            Program.Answer(Sub(f As Form)
                               CType(f, frm_TPIa).tbox_TPI.Text = name
                               CType(f, frm_TPIa).btn_OK.PerformClick()
                           End Sub)
            Program.Run(Sub() CType(M11.Frm(1, 3), frm_TPI).btn_AddNewUnit.PerformClick())
        Next
        Dim oss As frm_OSS = Nothing
        Program.Run(Sub()
                        Dim ids = Comp.AllUnitIDs.ToList()
                        For s = 1 To 2
                            Dim nh = If(s = 2, heats2, 2), nl = 8 \ nh
                            Comp.NumHeats(s) = nh
                            For h = 1 To nh
                                Comp.NumLines(s, h) = nl
                                For l = 1 To nl
                                    Comp.Draw(s, h, l) = ids(((h - 1) * nl + l - 1 + (s - 1) * 4) Mod 8)
                                Next
                            Next
                        Next
                        For i = 1 To 3   ' as the Draw screen sets them on its first opening
                            Comp.AssistantRefereesType(i) = "-1"
                            Comp.ArenaPartyType(i) = "-1"
                        Next
                        Comp.FormIsSaved(4) = True
                        Comp.FormHasMandentoryData(1, 4) = True
                        Program.MainForm.UpdateMainMenuItems9()
                        If final Then Program.MainForm.tsmi5.PerformClick()
                    End Sub)
        Program.Answer(If(switches, Sub(f As Form) f.Close()))   ' the score-sheet switches offered on first opening
        Program.Run(Sub()
                        Program.MainForm.tsmi6.PerformClick()
                        oss = CType(M11.Frm(1, 6), frm_OSS)
                    End Sub)
        Program.Messages.Clear()
        Return oss
    End Function

    Friend Shared Sub EnterRace(oss As frm_OSS, race As Integer, Optional skipLine As Integer = 0)
        Program.Run(Sub()
                        Dim rre = Ctl(Of TextBox(,))(oss, "tbox_RRE")
                        For l = 1 To 4
                            If l = skipLine Then Continue For
                            rre(race, l).Focus()
                            rre(race, l).Text = CStr(Points(race, l))
                        Next
                    End Sub)
    End Sub

    ''' <summary>
    ''' Opens the heat (unless it is the first), enters and closes all its races, then closes it;
    ''' afterClose, if given, runs after each race and the heat are closed.
    ''' </summary>
    Friend Shared Sub RunHeat(oss As frm_OSS, s As Integer, h As Integer, Optional afterClose As Action = Nothing)
        If s > 1 Or h > 1 Then
            Program.Run(Sub()
                            Ctl(Of Button(,))(oss, "btn_Heat")(s, h).PerformClick()
                            Ctl(Of Button)(oss, "btn_OpenHeat").PerformClick()
                        End Sub)
        End If
        For r = 1 To Comp.OsxNumRaces(s, h)
            EnterRace(oss, r)
            Dim race = r
            Press("OK")   ' referee approval
            Program.Run(Sub() Ctl(Of Button())(oss, "btn_CloseRace")(race).PerformClick())
            afterClose?.Invoke()
        Next
        Program.Answer(Sub(f As Form)
                           Ctl(Of TextBox)(f, "tbox_UserResponce").Text = "close"
                           Find(f, "OK").PerformClick()
                       End Sub)
        Program.Run(Sub() Ctl(Of Button)(oss, "btn_CloseHeat").PerformClick())
        afterClose?.Invoke()
    End Sub

    Private Shared Function PrintFolder() As String
        Return ("/var/tmp/SyveVel/PrintFolder/" & FindFileName(sp_CompFileName, True) & "/")
    End Function

    Private Shared Sub CloseComp()
        Program.CloseCompetition()
    End Sub

    ' A whole session entered on the score sheets, its heats closed, and its summary
    ' PDF holding the entered points in ranking order.
    <Fact>
    Public Sub WholeSessionIsEnteredClosedAndPrintedToItsSummaryPdf()
        Dim oss = OpenScoreSheets()
        Try
            RunHeat(oss, 1, 1)
            RunHeat(oss, 1, 2)
            Program.Run(Sub()
                            For h = 1 To 2
                                Assert.Equal(M14.HeatStatus.Closed, Comp.OssHS(1, h))
                                Assert.Equal({"29", "23", "17", "11"}, Enumerable.Range(1, 4).Select(Function(l) Comp.OssTotal(1, h, l)).ToArray())
                            Next
                        End Sub)
            Program.Answer(Sub(f As Form) CType(f, frm_PrtSesSum).btn_OK.PerformClick())
            Program.Run(Sub() Ctl(Of Button)(oss, "btn_PrintSession1").PerformClick())
            Dim pdf = PrintFolder() & "Results Session 1.pdf"
            Assert.True(File.Exists(pdf), pdf)
            Dim text = Program.PdfText(pdf)
            Dim at = Function(s As String) text.IndexOf(s, text.IndexOf("Total", StringComparison.Ordinal), StringComparison.Ordinal)
            Assert.True(at("29") > 0 AndAlso at("29") < at("23") AndAlso at("23") < at("17") AndAlso at("17") < at("11"), text)
            Assert.Contains("Team 1", text)
        Finally
            CloseComp()
        End Try
    End Sub

    ''' <summary>Units in lines 1 to 4 of heat h of session s, sorted.</summary>
    Private Shared Function Units(s As Integer, h As Integer) As String()
        Return Enumerable.Range(1, 4).Select(Function(l) Comp.Draw(s, h, l)).OrderBy(Function(u) u).ToArray()
    End Function

    ' A heat closed empty opens again; closing the last session heat ranks
    ' the teams into the A and B finals, which are opened from the screen, scored, closed and printed.
    <Fact>
    Public Sub SessionsRankTheTeamsIntoFinalsThatAreOpenedScoredAndPrinted()
        Dim oss = OpenScoreSheets(final:=True)
        Try
            Program.Run(Sub() Ctl(Of Button)(oss, "btn_CloseHeat").PerformClick())
            Program.Run(Sub()
                            Assert.Equal(M14.HeatStatus.NotOpenedYet, Comp.OssHS(1, 1))
                            Ctl(Of Button)(oss, "btn_OpenHeat").PerformClick()
                            Assert.Equal(M14.HeatStatus.Active, Comp.OssHS(1, 1))
                        End Sub)
            For s = 1 To 2
                For h = 1 To 2
                    RunHeat(oss, s, h)
                Next
            Next
            Dim f = 0
            Program.Run(Sub()
                            f = Comp.FirstFinal
                            ' Teams 1 and 5 have 58 points, 2 and 6 46, 3 and 7 34, 4 and 8 22.
                            Assert.Equal({"u1", "u2", "u5", "u6"}, Units(f, 1))
                            Assert.Equal({"u3", "u4", "u7", "u8"}, Units(f, 2))
                        End Sub)
            Assert.Contains(Program.Messages, Function(m) m.Contains("'Open this Final'"))
            RunHeat(oss, f, 1)
            RunHeat(oss, f, 2)
            Dim rows As New List(Of String)
            Program.Run(Sub()
                            For h = 1 To 2
                                Assert.Equal(M14.HeatStatus.Closed, Comp.OssHS(f, h))
                                rows.Add("1\)\s+" & Comp.UnitName(Comp.Draw(f, h, 1)) & "\s+" & Comp.OssTotal(f, h, 1) & "\s")
                            Next
                        End Sub)
            Program.Answer(Sub(x As Form) CType(x, frm_PrtSesSum).btn_OK.PerformClick())
            Program.Run(Sub() Ctl(Of Button)(oss, "btn_PrintFinals1").PerformClick())
            Dim text = Program.PdfText(PrintFolder() & "Results Finals.pdf", "-layout ")
            Assert.All(rows, Sub(r) Assert.Matches(r, text))
            Assert.DoesNotContain(Program.Messages, Function(m) m.Contains("Internal Error"))
        Finally
            CloseComp()
        End Try
    End Sub

    ' With one semi-final (the competition file's NumSemiFinals, which the
    ' competition screen does not offer): the sessions fill the semi-final, and its results the final.
    <Fact>
    Public Sub SemiFinalRanksTheTeamsIntoTheFinal()
        Dim oss = OpenScoreSheets(final:=True, semi:=True)
        Try
            For s = 1 To 2
                For h = 1 To 2
                    RunHeat(oss, s, h)
                Next
            Next
            Dim sf = 0, f = 0
            Program.Run(Sub()
                            sf = Comp.FirstSemiFinal
                            f = Comp.FirstFinal
                            Assert.Equal(Enumerable.Range(1, 8).Select(Function(i) "u" & i), Units(sf, 1).Concat(Units(sf, 2)).OrderBy(Function(u) u))
                        End Sub)
            Program.Messages.Clear()
            RunHeat(oss, sf, 1)
            RunHeat(oss, sf, 2)
            Program.Run(Sub() Assert.Equal({Comp.Draw(sf, 1, 1), Comp.Draw(sf, 1, 2), Comp.Draw(sf, 2, 1), Comp.Draw(sf, 2, 2)}.OrderBy(Function(u) u), Units(f, 1)))
            Assert.Contains(Program.Messages, Function(m) m.Contains("'Open this Final'"))
            RunHeat(oss, f, 1)
            Program.Run(Sub() Assert.Equal(M14.HeatStatus.Closed, Comp.OssHS(f, 1)))
        Finally
            CloseComp()
        End Try
    End Sub

    ' A tie across the A and B finals leaves its places open on the tie-break
    ' panel, and the places set there fill the finals. The group closed empty is
    ' refused, and the places picked after the refusal close it.
    <Fact>
    Public Sub TieAcrossTheFinalsIsSettledOnTheTieBreakPanel()
        Dim oss = OpenScoreSheets(final:=True)
        Try
            ' Teams 2 and 4 change lines in heat 2.2: Teams 2, 3, 4 and 7 all end on 34 points.
            Program.Run(Sub()
                            Dim t = Comp.Draw(2, 2, 2)
                            Comp.Draw(2, 2, 2) = Comp.Draw(2, 2, 4)
                            Comp.Draw(2, 2, 4) = t
                        End Sub)
            For s = 1 To 2
                For h = 1 To 2
                    RunHeat(oss, s, h)
                Next
            Next
            Dim f = 0
            Program.Run(Sub()
                            f = Comp.FirstFinal
                            Assert.Equal({"u1", "u5", "u6", "uTB"}, Units(f, 1))
                            Assert.Equal({"u8", "uTB", "uTB", "uTB"}, Units(f, 2))
                            Ctl(Of Button)(oss, "btn_TBsBeforeFinals").PerformClick()
                            Ctl(Of Button(,))(oss, "btn_TieBreakOK2")(2, 1).PerformClick()
                        End Sub)
            Assert.Contains(Program.Messages, Function(m) m.Contains("You must fill in all the Tie-break positions"))
            Program.Run(Sub()
                            Dim order = {"Team 7", "Team 4", "Team 3", "Team 2"}
                            For l = 1 To 4
                                Dim box = Ctl(Of ComboBox(,,))(oss, "cbox_TB_Pos")(2, 1, l)
                                box.Select()   ' as a click selects it
                                box.SelectedIndex = Array.IndexOf(order, Ctl(Of Label(,,))(oss, "lbl_TB_Name")(2, 1, l).Text) + 1
                            Next
                        End Sub)
            Program.Answer(Sub(x As Form)
                               Ctl(Of TextBox)(x, "tbox_UserResponce").Text = "close"
                               Find(x, "OK").PerformClick()
                           End Sub)
            Program.Run(Sub() Ctl(Of Button(,))(oss, "btn_TieBreakOK2")(2, 1).PerformClick())
            Program.Run(Sub()
                            Assert.Equal({"u1", "u5", "u6", "u7"}, Units(f, 1))
                            Assert.Equal({"u2", "u3", "u4", "u8"}, Units(f, 2))
                        End Sub)
        Finally
            CloseComp()
        End Try
    End Sub

    ' A heat of session 2 stays closed while a heat of session 1 is still open, also when session 2
    ' has fewer heats (one heat of eight lines) than session 1.
    <Fact>
    Public Sub SessionTwoHeatWaitsForEveryHeatOfSessionOne()
        Dim oss = OpenScoreSheets(heats2:=1)
        Try
            RunHeat(oss, 1, 1)
            Program.Run(Sub()
                            Ctl(Of Button(,))(oss, "btn_Heat")(2, 1).PerformClick()
                            Ctl(Of Button)(oss, "btn_OpenHeat").PerformClick()
                        End Sub)
            Assert.Contains(Program.Messages, Function(m) m.Contains("Opening of a Heat Failed (2,1)"))
            Program.Run(Sub() Assert.Equal(M14.HeatStatus.NotOpenedYet, Comp.OssHS(2, 1)))
        Finally
            CloseComp()
        End Try
    End Sub

    ' A race cannot close with a point missing, and a heat cannot close while a race
    ' is still open; the data stays as it was.
    <Fact>
    Public Sub RaceWithMissingPointsAndHeatWithOpenRacesStayOpen()
        Dim oss = OpenScoreSheets()
        Try
            EnterRace(oss, 1, skipLine:=3)
            Program.Run(Sub() Ctl(Of Button())(oss, "btn_CloseRace")(1).PerformClick())
            Assert.Contains(Program.Messages, Function(m) m.Contains("Points are missing."))
            Program.Run(Sub() Assert.Equal(M14.RaceStatus.Open, Comp.OssRS(1, 1, 1)))
            Program.Messages.Clear()
            Program.Run(Sub() Ctl(Of Button)(oss, "btn_CloseHeat").PerformClick())
            Assert.Contains(Program.Messages, Function(m) m.Contains("Close not Possible (1,1)"))
            Program.Run(Sub() Assert.Equal(M14.HeatStatus.Active, Comp.OssHS(1, 1)))
        Finally
            CloseComp()
        End Try
    End Sub

    ' Reopened, the score sheets show the switches the competition file holds,
    ' and Count Back can then be turned off in the switches dialog.
    <Fact>
    Public Sub ReopenedScoreSheetsShowTheSavedSwitchesAndCountBackTurnsOff()
        OpenScoreSheets(Sub(f As Form)
                            CType(f, frm_OSSswitches).chbox_CountBack.Checked = True
                            CType(f, frm_OSSswitches).btn_OK.PerformClick()
                        End Sub)
        Try
            CloseComp()
            Dim oss As frm_OSS = Nothing
            Program.Run(Sub()
                            CompetitionTests.OpenFileMenu()
                            Program.MainForm.M0.DropDownItems("1").PerformClick()
                            Program.MainForm.tsmi6.PerformClick()
                            oss = CType(M11.Frm(1, 6), frm_OSS)
                            Assert.True(oss.chbox_CountBack.Checked)
                        End Sub)
            Program.Answer(Sub(f As Form)
                               CType(f, frm_OSSswitches).chbox_CountBack.Checked = False
                               CType(f, frm_OSSswitches).btn_OK.PerformClick()
                           End Sub)
            Program.Run(Sub() GetType(Control).GetMethod("OnClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(oss.pnl_OssSwitches, {EventArgs.Empty}))
            Program.Run(Sub() Assert.False(Comp.OSSCountBack))
        Finally
            CloseComp()
        End Try
    End Sub

    ' After the last session, all results go to Race Results.xlsx with the entered points.
    <Fact>
    Public Sub AllResultsAreExportedToRaceResultsXlsx()
        Dim oss = OpenScoreSheets()
        Try
            For s = 1 To 2
                For h = 1 To 2
                    RunHeat(oss, s, h)
                Next
            Next
            Program.Run(Sub() Ctl(Of Button)(oss, "btn_PrintAllResultsExcel").PerformClick())
            Dim xlsx = PrintFolder() & "Race Results.xlsx"
            Assert.True(File.Exists(xlsx), xlsx)
            Dim psi As New Diagnostics.ProcessStartInfo("unzip", "-p """ & xlsx & """") With {.UseShellExecute = False, .RedirectStandardOutput = True}
            Dim xml As String
            Using p = Diagnostics.Process.Start(psi)
                xml = p.StandardOutput.ReadToEnd()
                p.WaitForExit()
            End Using
            For Each v In {"29", "23", "17", "11"}
                Assert.Contains("<v>" & v & "</v>", xml)
            Next
            Assert.Contains("Team 8", xml)
        Finally
            CloseComp()
        End Try
    End Sub
End Class
