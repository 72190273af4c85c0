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

    ''' <summary>Creates the competition, its races, teams and draw, and opens the score sheets.</summary>
    Friend Shared Function OpenScoreSheets(Optional switches As Action(Of Form) = Nothing) As frm_OSS
        Program.Run(Sub() Program.MainForm.tsmi_FileCreateNewComp.PerformClick())
        Program.Run(Sub()
                        Dim f = CType(M11.Frm(1, 1), frm_Comp)
                        f.tbox_CompName.Text = "Oss Test"
                        f.tbox_CompPlace.Text = "Here"
                        f.rbtn_Team.Checked = True
                        f.rbtn_2sessions.Checked = True
                        f.rbtn_0finals.Checked = True
                        f.btn_Save.PerformClick()
                        Program.MainForm.tsmi2.PerformClick()
                        For s = 1 To Comp.NumSessions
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
                            Comp.NumHeats(s) = 2
                            For h = 1 To 2
                                Comp.NumLines(s, h) = 4
                                For l = 1 To 4
                                    Comp.Draw(s, h, l) = ids(((h - 1) * 4 + l - 1 + (s - 1) * 4) Mod 8)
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

    ' Job 36 and 38: a whole session entered on the score sheets, its heats closed, and its summary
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
            Dim at = Function(s As String) text.IndexOf(s, StringComparison.Ordinal)
            Assert.True(at("29") > 0 AndAlso at("29") < at("23") AndAlso at("23") < at("17") AndAlso at("17") < at("11"), text)
            Assert.Contains("Team 1", text)
        Finally
            CloseComp()
        End Try
    End Sub

    ' Job 36 rules: a race cannot close with a point missing, and a heat cannot close while a race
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

    ' Job 41: after the last session, all results go to Race Results.xlsx with the entered points.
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
