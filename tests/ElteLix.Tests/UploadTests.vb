Imports System.ComponentModel
Imports System.Windows.Forms

''' <summary>
''' Info-Centre uploads of the draw, the summary results and the live updates of
''' the score sheets against the FTP stand-in stubs/infocentre_ftp.py, reached through
''' GlobVar.FtpPublicPath on a free port.
''' </summary>
Public Class UploadTests
    Private Shared Function Ctl(Of T)(owner As Object, name As String) As T
        Return ScoreSheetTests.Ctl(Of T)(owner, name)
    End Function

    Private Shared Function Invoke(Of T)(owner As Object, name As String, ParamArray args As Object()) As T
        Return CType(owner.GetType().GetMethod(name, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(owner, args), T)
    End Function

    ''' <summary>Waits until the score-sheet upload workers are done and the wide screen's status box is closed.</summary>
    Private Shared Sub WaitForUploads(oss As frm_OSS)
        For i = 1 To 300
            Dim busy = False
            Program.Run(Sub() busy = {"bgw_UploadLiveStream1", "bgw_UploadLastRace", "bgw_UpdateDetailedResults", "bgw_UpdateWideScreen"}.Any(Function(n) Ctl(Of BackgroundWorker)(oss, n).IsBusy) OrElse
                                     Application.OpenForms.Cast(Of Form).Any(Function(f) f.Modal))
            If Not busy Then Return
            Threading.Thread.Sleep(100)
        Next
        Throw New TimeoutException("uploads still running")
    End Sub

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

    ' The draw is printed and its PDF, the draw text and the competition info go to Country/CompID.
    <Fact>
    Public Sub DrawUploadPutsCompInfoDrawTextAndPdfIntoTheCompetitionFolder()
        Dim server = InfoCentreTests.StartServer()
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
            Assert.Equal(compInfo, File.ReadAllText(InfoCentreTests.Uploaded("CompInfo.txt")))
            Assert.Equal(File.ReadAllBytes(pdf), File.ReadAllBytes(InfoCentreTests.Uploaded("TheDraw.pdf")))
            Assert.Contains("Team 8", Program.PdfText(pdf))
            Dim text = File.ReadAllLines(InfoCentreTests.Uploaded("TheDraw.txt"))
            ' version, dummy line, blank, 2 sessions to read, 2 sessions, 2+2 heats, 4x4 lines, 2 labels, 2x8 units, 16 names
            Assert.Equal({"2", "2", "2", "2", "4", "4", "4", "4", "Session 1", "Session 2", "8", "8", first}, text.Skip(3).Take(13).ToArray())
            Assert.Equal(15 + 16, text.Length)
            Assert.Equal(8, text.Skip(15).Take(8).Distinct().Count())
        Finally
            InfoCentreTests.StopServer(server)
        End Try
    End Sub

    ' A draw whose heats differ by more than one line is refused before anything is sent.
    <Fact>
    Public Sub UnevenDrawIsNotUploaded()
        Dim server = InfoCentreTests.StartServer()
        Try
            Dim draw = DrawnCompetition()
            Program.Run(Sub()
                            Comp.NumLines(1, 1) = 2
                            Comp.NumLines(1, 2) = 6
                            draw.btn_UploadDraw.PerformClick()
                        End Sub)
            Assert.Contains(Program.Messages, Function(m) m.Contains("This Draw can not be Uploaded."))
            Assert.False(Directory.Exists(Path.Combine(InfoCentreTests.Root, "public_html/doc", InfoCentreTests.Country)))
        Finally
            InfoCentreTests.StopServer(server)
        End Try
    End Sub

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

    ' With session 1 closed, the summary results are printed and go to Country/CompID with
    ' the competition info; the live updates stay off while the auto-upload switch is off.
    <Fact>
    Public Sub SummaryResultsUploadPutsSumResTextAndPdfIntoTheCompetitionFolder()
        Dim server = InfoCentreTests.StartServer()
        Try
            Dim oss = OpenScoreSheets(False)
            ScoreSheetTests.RunHeat(oss, 1, 1, Sub() WaitForUploads(oss))
            ScoreSheetTests.RunHeat(oss, 1, 2, Sub() WaitForUploads(oss))
            Assert.False(Directory.Exists(Path.Combine(InfoCentreTests.Root, "public_html/doc", InfoCentreTests.Country)))
            ' Another competition's folder is there already, so only this competition's folder is made.
            Directory.CreateDirectory(Path.Combine(InfoCentreTests.Root, "public_html/doc", InfoCentreTests.Country, "Comp1"))
            Dim compInfo = "", sumRes = "", pdf = ""
            Program.Answer(Sub(f As Form) CType(f, frm_PrtSesSum).btn_OK.PerformClick())
            Program.Run(Sub()
                            Ctl(Of Button)(oss, "btn_Upload").PerformClick()
                            compInfo = CreateWebCompInfo(1)
                            sumRes = Invoke(Of String)(oss, "CreateWebSummaryResultsV2")
                            pdf = spFullPrintFolderName & "Summary Results.pdf"
                        End Sub)
            Assert.DoesNotContain(Program.Messages, Function(m) m.Contains("FTP"))
            Assert.Equal(compInfo, File.ReadAllText(InfoCentreTests.Uploaded("CompInfo.txt")))
            Assert.Equal(sumRes, File.ReadAllText(InfoCentreTests.Uploaded("SumRes.txt")))
            Assert.Contains("Team 1" & vbCrLf & "29" & vbCrLf, sumRes)
            Assert.Equal(File.ReadAllBytes(pdf), File.ReadAllBytes(InfoCentreTests.Uploaded("SumRes.pdf")))
            Assert.Contains("Team 1", Program.PdfText(pdf))
            Assert.Equal({"CompInfo.txt", "SumRes.pdf", "SumRes.txt"}, Directory.GetFiles(Path.GetDirectoryName(InfoCentreTests.Uploaded("x"))).Select(Function(f) Path.GetFileName(f)).OrderBy(Function(f) f).ToArray())
        Finally
            InfoCentreTests.StopServer(server)
        End Try
    End Sub

    ' A first detailed-results upload that cannot reach the server leaves the competition to be
    ' sent in full, so the next upload makes its folder with the competition info.
    <Fact>
    Public Sub FailedFirstDetailedResultsUploadIsSentInFullNextTime()
        Dim server As Process = Nothing
        Try
            Dim oss = OpenScoreSheets(False)
            Program.Run(Sub()
                            GlobVar.FtpPublicPath = "ftp://127.0.0.1:1/public_html/doc/"
                            GlobVar.Country = InfoCentreTests.Country
                            Ctl(Of Button)(oss, "btn_TestUpload").PerformClick()
                        End Sub)
            WaitForUploads(oss)
            server = InfoCentreTests.StartServer()
            Program.Run(Sub() Ctl(Of Button)(oss, "btn_TestUpload").PerformClick())
            WaitForUploads(oss)
            Assert.True(File.Exists(InfoCentreTests.Uploaded("CompInfo.txt")))
            Assert.True(File.Exists(InfoCentreTests.Uploaded("DetailedResults.txt")))
        Finally
            If server IsNot Nothing Then InfoCentreTests.StopServer(server) Else Program.CloseCompetition()
        End Try
    End Sub

    ' A live stream that could not be sent at the start goes in full, folder and all, with the next race.
    <Fact>
    Public Sub FailedFirstLiveStreamUploadIsSentInFullWithTheNextRace()
        Dim server As Process = Nothing
        Try
            Program.Run(Sub()
                            GlobVar.FtpPublicPath = "ftp://127.0.0.1:1/public_html/doc/"
                            GlobVar.Country = InfoCentreTests.Country
                        End Sub)
            Dim oss = OpenScoreSheets(True)
            server = InfoCentreTests.StartServer()
            ScoreSheetTests.RunHeat(oss, 1, 1, Sub() WaitForUploads(oss))
            Assert.True(File.Exists(InfoCentreTests.Uploaded("LastHeat.txt")))
        Finally
            If server IsNot Nothing Then InfoCentreTests.StopServer(server) Else Program.CloseCompetition()
        End Try
    End Sub

    ' With live stream on, the wide screen hears that a heat is in progress when
    ' its first race closes, and that none is when the heat closes.
    <Fact>
    Public Sub WideScreenStatusFollowsTheHeatWhenLiveStreamIsOn()
        Dim server = InfoCentreTests.StartServer()
        Try
            Dim oss = OpenScoreSheets(True)
            Dim seen As New List(Of String)
            ScoreSheetTests.RunHeat(oss, 1, 1, Sub()
                                                   WaitForUploads(oss)
                                                   seen.Add(File.ReadAllText(InfoCentreTests.Uploaded("WideScreen.txt")))
                                               End Sub)
            Assert.Equal("1", seen.First())
            Assert.Equal("0", seen.Last())
        Finally
            InfoCentreTests.StopServer(server)
        End Try
    End Sub

    ' With auto upload and live stream switched on, opening the score sheets sends the
    ' layout, each closed race the last heat, closing the heat the detailed results, and
    ' btn_TestUpload the detailed results of the heat shown.
    <Fact>
    Public Sub LiveUpdatesFollowTheScoreSheetsWhenAutoUploadIsOn()
        Dim server = InfoCentreTests.StartServer()
        Try
            Dim oss = OpenScoreSheets(True)
            Dim expected = ""
            Program.Run(Sub()
                            Assert.True(Comp.OSSAutoUploadMode)
                            expected = Invoke(Of String)(oss, "CreateWebLiveStream1")
                        End Sub)
            Assert.Equal(expected, File.ReadAllText(InfoCentreTests.Uploaded("LiveStream1.txt")))
            Assert.True(File.Exists(InfoCentreTests.Uploaded("CompInfo.txt")))
            ScoreSheetTests.RunHeat(oss, 1, 1, Sub() WaitForUploads(oss))
            Dim lastHeat = "", liveStream2 = "", detailed = ""
            Program.Run(Sub()
                            lastHeat = Invoke(Of String)(oss, "CreateWebLastHeat", 1, 1)
                            liveStream2 = Invoke(Of String)(oss, "CreateWebLiveStream2", 1, 1)
                            detailed = Invoke(Of String)(oss, "CreateDetailedResults", 1, 1)
                        End Sub)
            Assert.Equal(lastHeat, File.ReadAllText(InfoCentreTests.Uploaded("LastHeat.txt")))
            Assert.Contains("Team 1" & vbNewLine & "Team 2" & vbNewLine, lastHeat)
            Assert.Equal(liveStream2, File.ReadAllText(InfoCentreTests.Uploaded("LiveStream2.txt")))
            Assert.Equal(detailed, File.ReadAllText(InfoCentreTests.Uploaded("DetailedResults.txt")))
            Assert.Contains("Pos." & vbCrLf & "Team 1" & vbCrLf, detailed)
            Assert.DoesNotContain(Program.Messages, Function(m) m.Contains("FTP") OrElse m.Contains("not set"))
            ' The test button sends the detailed results of the heat on screen, heat 2.
            Program.Run(Sub()
                            Ctl(Of Button(,))(oss, "btn_Heat")(1, 2).PerformClick()
                            Ctl(Of Button)(oss, "btn_TestUpload").PerformClick()
                        End Sub)
            WaitForUploads(oss)
            Program.Run(Sub() detailed = Invoke(Of String)(oss, "CreateDetailedResults", 1, 2))
            Assert.Equal(detailed, File.ReadAllText(InfoCentreTests.Uploaded("DetailedResults.txt")))
            Assert.StartsWith(sp_thisGP_VersionReleaseFix & vbCrLf & "Part 1 **********" & vbCrLf & "12" & vbCrLf, detailed)
            ' Without a country the test button only says so.
            File.Delete(InfoCentreTests.Uploaded("DetailedResults.txt"))
            Program.Run(Sub()
                            GlobVar.Country = ""
                            Ctl(Of Button)(oss, "btn_TestUpload").PerformClick()
                        End Sub)
            WaitForUploads(oss)
            Assert.Contains(Program.Messages, Function(m) m.Contains("Area/Country is not set"))
            Assert.False(File.Exists(InfoCentreTests.Uploaded("DetailedResults.txt")))
        Finally
            InfoCentreTests.StopServer(server)
        End Try
    End Sub
End Class
