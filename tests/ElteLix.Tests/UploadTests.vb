Imports System.ComponentModel
Imports System.Windows.Forms

''' <summary>
''' Info-Centre uploads of the draw (job 34), the summary results (job 43) and the live updates of
''' the score sheets (job 44) against the FTP stand-in stubs/infocentre_ftp.py, reached through
''' GlobVar.FtpPublicPath on a free port.
''' </summary>
Public Class UploadTests
    Private Const Root As String = "/tmp/UploadTestsFtp"
    Private Const Country As String = "Norway"

    Private Shared Function Ctl(Of T)(owner As Object, name As String) As T
        Const flags = Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Public Or Reflection.BindingFlags.Instance
        Dim p = owner.GetType().GetProperty(name, flags)
        If p IsNot Nothing Then Return CType(p.GetValue(owner), T)
        Return CType(owner.GetType().GetField(name, flags).GetValue(owner), T)
    End Function

    Private Shared Function Invoke(Of T)(owner As Object, name As String, ParamArray args As Object()) As T
        Return CType(owner.GetType().GetMethod(name, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(owner, args), T)
    End Function

    ''' <summary>Starts the stand-in for the program's user and the password it sends, and points the program at it.</summary>
    Private Shared Function StartServer() As Process
        If Directory.Exists(Root) Then Directory.Delete(Root, True)
        Directory.CreateDirectory(Path.Combine(Root, "public_html/doc"))
        Dim l As New Net.Sockets.TcpListener(Net.IPAddress.Loopback, 0)
        l.Start()
        Dim port = CType(l.LocalEndpoint, Net.IPEndPoint).Port
        l.Stop()
        Dim user = "", password = ""
        Program.Run(Sub()
                        GlobVar.FtpPublicPath = "ftp://127.0.0.1:" & port & "/public_html/doc/"
                        GlobVar.Country = Country
                        user = GlobVar.FtpSite
                        password = EncryptFtpPassword(GlobVar.FtpPwdVisible)
                    End Sub)
        Dim args = """" & Path.Combine(InfoCentreTests.RepoDir(), "stubs", "infocentre_ftp.py") & """ --root " & Root &
                   " --user " & user & " --password " & password & " --port " & port
        Dim server = Process.Start(New ProcessStartInfo("/usr/bin/python3", args) With {.UseShellExecute = False})
        For i = 1 To 300
            Try
                Using c As New Net.Sockets.TcpClient("127.0.0.1", port)
                End Using
                Exit For
            Catch ex As Net.Sockets.SocketException
                Threading.Thread.Sleep(100)
            End Try
        Next
        Return server
    End Function

    Private Shared Sub StopServer(server As Process)
        If Not server.HasExited Then server.Kill()
        server.WaitForExit()
        Program.CloseCompetition()
        Program.Messages.Clear()
    End Sub

    ''' <summary>The file as the server holds it in Country/CompID, or Nothing.</summary>
    Private Shared Function Uploaded(name As String) As String
        Dim id = ""
        Program.Run(Sub() id = Comp.ID)
        Return Path.Combine(Root, "public_html/doc", Country, id, name)
    End Function

    ''' <summary>Waits until the score-sheet upload workers are done.</summary>
    Private Shared Sub WaitForUploads(oss As frm_OSS)
        For i = 1 To 300
            Dim busy = False
            Program.Run(Sub() busy = {"bgw_UploadLiveStream1", "bgw_UploadLastRace", "bgw_UpdateDetailedResults"}.Any(Function(n) Ctl(Of BackgroundWorker)(oss, n).IsBusy))
            If Not busy Then Return
            Threading.Thread.Sleep(100)
        Next
        Throw New TimeoutException("uploads still running")
    End Sub

    Private Shared Function PdfText(file As String) As String
        Dim psi As New ProcessStartInfo("pdftotext", """" & file.Replace("\", "/") & """ -") With {.UseShellExecute = False, .RedirectStandardOutput = True}
        Using p = Process.Start(psi)
            Dim text = p.StandardOutput.ReadToEnd()
            p.WaitForExit()
            Return text
        End Using
    End Function

    ''' <summary>A saved two-session team competition of eight teams with its Draw screen open and both sessions drawn.</summary>
    Private Shared Function DrawnCompetition() As frm_Draw
        Program.Run(Sub() Program.MainForm.tsmi_FileCreateNewComp.PerformClick())
        Program.Run(Sub()
                        Dim f = CType(M11.Frm(1, 1), frm_Comp)
                        f.tbox_CompName.Text = "Upload Test"
                        f.tbox_CompPlace.Text = "Here"
                        f.rbtn_Team.Checked = True
                        f.rbtn_2sessions.Checked = True
                        f.rbtn_1finals.Checked = True
                        f.btn_Save.PerformClick()
                        Program.MainForm.tsmi3.PerformClick()
                    End Sub)
        For i = 1 To 8
            Dim n = "Team " & i
            Program.Answer(Sub(f As Form)
                               CType(f, frm_TPIa).tbox_TPI.Text = n
                               CType(f, frm_TPIa).btn_OK.PerformClick()
                           End Sub)
            Program.Run(Sub() CType(M11.Frm(1, 3), frm_TPI).btn_AddNewUnit.PerformClick())
        Next
        Dim draw As frm_Draw = Nothing
        Program.Run(Sub()
                        Program.MainForm.tsmi4.PerformClick()
                        draw = CType(M11.Frm(1, 4), frm_Draw)
                    End Sub)
        Program.Answer(Sub(f As Form) Ctl(Of Button())(f, "btn_SelectThisDraw")(0).PerformClick())
        Program.Run(Sub() draw.btn_DrawAllSessions.PerformClick())
        Program.Messages.Clear()
        Return draw
    End Function

    ' Job 34: the draw is printed and its PDF, the draw text and the competition info go to Country/CompID.
    <Fact>
    Public Sub DrawUploadPutsCompInfoDrawTextAndPdfIntoTheCompetitionFolder()
        Dim server = StartServer()
        Try
            Dim draw = DrawnCompetition()
            Dim compInfo = "", pdf = "", first = ""
            Program.Run(Sub()
                            draw.btn_UploadDraw.PerformClick()
                            compInfo = CreateWebCompInfo(1)
                            pdf = spFullPrintFolderName & "Draw of Teams.pdf"
                            first = Comp.DrawName(1, 1, 1)
                        End Sub)
            Assert.DoesNotContain(Program.Messages, Function(m) m.Contains("FTP"))
            Assert.Equal(compInfo, File.ReadAllText(Uploaded("CompInfo.txt")))
            Assert.Equal(File.ReadAllBytes(pdf), File.ReadAllBytes(Uploaded("TheDraw.pdf")))
            Assert.Contains("Team 8", PdfText(pdf))
            Dim text = File.ReadAllLines(Uploaded("TheDraw.txt"))
            ' version, dummy line, blank, 2 sessions to read, 2 sessions, 2+2 heats, 4x4 lines, 2 labels, 2x8 units, 16 names
            Assert.Equal({"2", "2", "2", "2", "4", "4", "4", "4", "Session 1", "Session 2", "8", "8", first}, text.Skip(3).Take(13).ToArray())
            Assert.Equal(15 + 16, text.Length)
            Assert.Equal(8, text.Skip(15).Take(8).Distinct().Count())
        Finally
            StopServer(server)
        End Try
    End Sub

    ' Job 34 rule: a draw whose heats differ by more than one line is refused before anything is sent.
    <Fact>
    Public Sub UnevenDrawIsNotUploaded()
        Dim server = StartServer()
        Try
            Dim draw = DrawnCompetition()
            Program.Run(Sub()
                            Comp.NumLines(1, 1) = 2
                            Comp.NumLines(1, 2) = 6
                            draw.btn_UploadDraw.PerformClick()
                        End Sub)
            Assert.Contains(Program.Messages, Function(m) m.Contains("This Draw can not be Uploaded."))
            Assert.False(Directory.Exists(Path.Combine(Root, "public_html/doc", Country)))
        Finally
            StopServer(server)
        End Try
    End Sub

    Private Shared Function Find(parent As Control, text As String) As Button
        For Each c As Control In parent.Controls
            If TypeOf c Is Button AndAlso c.Text = text AndAlso c.Visible Then Return CType(c, Button)
            Dim inner = Find(c, text)
            If inner IsNot Nothing Then Return inner
        Next
        Return Nothing
    End Function

    ''' <summary>
    ''' A two-session team competition of eight teams with races and draw set through Comp, and its
    ''' score sheets open; the switches offered on first opening get auto upload and live stream as given.
    ''' </summary>
    Private Shared Function OpenScoreSheets(autoUpload As Boolean) As frm_OSS
        Dim oss = ScoreSheetTests.OpenScoreSheets(Sub(f As Form)
                                                      Dim sw = CType(f, frm_OSSswitches)
                                                      sw.chbox_AutoUploadCurHeat.Checked = autoUpload
                                                      sw.chbox_AssistLiveStream.Checked = autoUpload
                                                      sw.btn_OK.PerformClick()
                                                  End Sub)
        WaitForUploads(oss)
        Program.Messages.Clear()
        Return oss
    End Function

    ''' <summary>Enters points race by race (line l scores 5 - l, in race 1 l), closing each race, then closes the heat.</summary>
    Private Shared Sub RunHeat(oss As frm_OSS, s As Integer, h As Integer)
        If s > 1 Or h > 1 Then
            Program.Run(Sub()
                            Ctl(Of Button(,))(oss, "btn_Heat")(s, h).PerformClick()
                            Ctl(Of Button)(oss, "btn_OpenHeat").PerformClick()
                        End Sub)
        End If
        Dim races = 0
        Program.Run(Sub() races = Comp.OsxNumRaces(s, h))
        For r = 1 To races
            Dim race = r
            Program.Run(Sub()
                            Dim rre = Ctl(Of TextBox(,))(oss, "tbox_RRE")
                            For l = 1 To 4
                                rre(race, l).Focus()
                                rre(race, l).Text = CStr(If(race = 1, l, 5 - l))
                            Next
                        End Sub)
            Program.Answer(Sub(f As Form) Find(f, "OK").PerformClick())   ' referee approval
            Program.Run(Sub() Ctl(Of Button())(oss, "btn_CloseRace")(race).PerformClick())
            WaitForUploads(oss)
        Next
        Program.Answer(Sub(f As Form)
                           Ctl(Of TextBox)(f, "tbox_UserResponce").Text = "close"
                           Find(f, "OK").PerformClick()
                       End Sub)
        Program.Run(Sub() Ctl(Of Button)(oss, "btn_CloseHeat").PerformClick())
        WaitForUploads(oss)
    End Sub

    ' Job 43: with session 1 closed, the summary results are printed and go to Country/CompID with
    ' the competition info; the live updates stay off while the auto-upload switch is off.
    <Fact>
    Public Sub SummaryResultsUploadPutsSumResTextAndPdfIntoTheCompetitionFolder()
        Dim server = StartServer()
        Try
            Dim oss = OpenScoreSheets(False)
            RunHeat(oss, 1, 1)
            RunHeat(oss, 1, 2)
            Assert.False(Directory.Exists(Path.Combine(Root, "public_html/doc", Country)))
            ' Another competition's folder is there already, so only this competition's folder is made.
            Directory.CreateDirectory(Path.Combine(Root, "public_html/doc", Country, "Comp1"))
            Dim compInfo = "", sumRes = "", pdf = ""
            Program.Answer(Sub(f As Form) CType(f, frm_PrtSesSum).btn_OK.PerformClick())
            Program.Run(Sub()
                            Ctl(Of Button)(oss, "btn_Upload").PerformClick()
                            compInfo = CreateWebCompInfo(1)
                            sumRes = Invoke(Of String)(oss, "CreateWebSummaryResultsV2")
                            pdf = spFullPrintFolderName & "Summary Results.pdf"
                        End Sub)
            Assert.DoesNotContain(Program.Messages, Function(m) m.Contains("FTP"))
            Assert.Equal(compInfo, File.ReadAllText(Uploaded("CompInfo.txt")))
            Assert.Equal(sumRes, File.ReadAllText(Uploaded("SumRes.txt")))
            Assert.Contains("Team 1" & vbCrLf & "29" & vbCrLf, sumRes)
            Assert.Equal(File.ReadAllBytes(pdf), File.ReadAllBytes(Uploaded("SumRes.pdf")))
            Assert.Contains("Team 1", PdfText(pdf))
            Assert.Equal({"CompInfo.txt", "SumRes.pdf", "SumRes.txt"}, Directory.GetFiles(Path.GetDirectoryName(Uploaded("x"))).Select(Function(f) Path.GetFileName(f)).OrderBy(Function(f) f).ToArray())
        Finally
            StopServer(server)
        End Try
    End Sub

    ' Job 44: with auto upload and live stream switched on, opening the score sheets sends the
    ' layout, each closed race the last heat, closing the heat the detailed results, and
    ' btn_TestUpload the detailed results of the heat shown.
    <Fact>
    Public Sub LiveUpdatesFollowTheScoreSheetsWhenAutoUploadIsOn()
        Dim server = StartServer()
        Try
            Dim oss = OpenScoreSheets(True)
            Dim expected = ""
            Program.Run(Sub()
                            Assert.True(Comp.OSSAutoUploadMode)
                            expected = Invoke(Of String)(oss, "CreateWebLiveStream1")
                        End Sub)
            Assert.Equal(expected, File.ReadAllText(Uploaded("LiveStream1.txt")))
            Assert.True(File.Exists(Uploaded("CompInfo.txt")))
            RunHeat(oss, 1, 1)
            Dim lastHeat = "", liveStream2 = "", detailed = ""
            Program.Run(Sub()
                            lastHeat = Invoke(Of String)(oss, "CreateWebLastHeat", 1, 1)
                            liveStream2 = Invoke(Of String)(oss, "CreateWebLiveStream2", 1, 1)
                            detailed = Invoke(Of String)(oss, "CreateDetailedResults", 1, 1)
                        End Sub)
            Assert.Equal(lastHeat, File.ReadAllText(Uploaded("LastHeat.txt")))
            Assert.Contains("Team 1" & vbNewLine & "Team 2" & vbNewLine, lastHeat)
            Assert.Equal(liveStream2, File.ReadAllText(Uploaded("LiveStream2.txt")))
            Assert.Equal(detailed, File.ReadAllText(Uploaded("DetailedResults.txt")))
            Assert.Contains("Pos." & vbCrLf & "Team 1" & vbCrLf, detailed)
            Assert.DoesNotContain(Program.Messages, Function(m) m.Contains("FTP") OrElse m.Contains("not set"))
            ' The test button sends the detailed results of the heat on screen, heat 2.
            Program.Run(Sub()
                            Ctl(Of Button(,))(oss, "btn_Heat")(1, 2).PerformClick()
                            Ctl(Of Button)(oss, "btn_TestUpload").PerformClick()
                        End Sub)
            WaitForUploads(oss)
            Program.Run(Sub() detailed = Invoke(Of String)(oss, "CreateDetailedResults", 1, 2))
            Assert.Equal(detailed, File.ReadAllText(Uploaded("DetailedResults.txt")))
            Assert.StartsWith(sp_thisGP_VersionReleaseFix & vbCrLf & "Part 1 **********" & vbCrLf & "12" & vbCrLf, detailed)
            ' Without a country the test button only says so.
            File.Delete(Uploaded("DetailedResults.txt"))
            Program.Run(Sub()
                            GlobVar.Country = ""
                            Ctl(Of Button)(oss, "btn_TestUpload").PerformClick()
                        End Sub)
            WaitForUploads(oss)
            Assert.Contains(Program.Messages, Function(m) m.Contains("Area/Country is not set"))
            Assert.False(File.Exists(Uploaded("DetailedResults.txt")))
        Finally
            StopServer(server)
        End Try
    End Sub
End Class
