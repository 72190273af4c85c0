Imports System.Windows.Forms

''' <summary>
''' Info-Centre uploads and downloads against the FTP stand-in stubs/infocentre_ftp.py, the crash
''' report, and what the program opens outside itself. The GlobConst addresses (files.example, port
''' 21) need the /etc/hosts line "127.0.0.1 files.example scoring-info.example".
''' </summary>
Public Class InfoCentreTests
    ''' <summary>
    ''' Folder the FTP server script serves from. StartServer deletes it before each start, and
    ''' Uploaded builds the expected upload paths under it.
    ''' </summary>
    Friend Const Root As String = "/tmp/InfoCentreFtp"
    ''' <summary>
    ''' Scratch folder for the recording xdg-open script and its log. OpenedTargets deletes and
    ''' recreates it on every call.
    ''' </summary>
    Private Const Opened As String = "/tmp/InfoCentreOpened"
    ''' <summary>
    ''' StartServer puts this country into GlobVar.Country. Uploads land in a folder of that name
    ''' below public_html/doc.
    ''' </summary>
    Friend Const Country As String = "Norway"
    ''' <summary>
    ''' FreePort picks this port once for the whole test class. It is used in GlobVar.FtpPublicPath
    ''' and is also one of the server's two listening ports, the other being 21.
    ''' </summary>
    Private Shared ReadOnly Port As Integer = FreePort()

    ''' <summary>
    ''' Walks up from the test host's base directory, one parent at a time. The loop ends only when
    ''' a folder containing stubs/infocentre_ftp.py is found.
    ''' </summary>
    Friend Shared Function RepoDir() As String
        Dim d = New DirectoryInfo(AppDomain.CurrentDomain.BaseDirectory)
        While Not File.Exists(Path.Combine(d.FullName, "stubs", "infocentre_ftp.py"))
            d = d.Parent
        End While
        Return d.FullName
    End Function

    ''' <summary>
    ''' Binding a listener to port 0 makes the system choose an unused loopback port. The listener
    ''' is stopped at once, so the Python server can bind that port afterwards.
    ''' </summary>
    Private Shared Function FreePort() As Integer
        Dim l As New Net.Sockets.TcpListener(Net.IPAddress.Loopback, 0)
        l.Start()
        FreePort = CType(l.LocalEndpoint, Net.IPEndPoint).Port
        l.Stop()
    End Function

    ''' <summary>Starts the stand-in on the free port and on port 21, for the program's user and the password it sends.</summary>
    Friend Shared Function StartServer(Optional password As String = Nothing) As Process
        ' Deleting Root gives every test an empty server tree, so files left by an earlier test
        ' cannot satisfy this test's assertions.
        If Directory.Exists(Root) Then Directory.Delete(Root, True)
        Dim user = ""
        ' The globals are set and read on the program's own thread. The user name, and by default
        ' the password, are taken from the program, so the server expects the credentials the
        ' program will actually send.
        Program.Run(Sub()
                        GlobVar.FtpPublicPath = "ftp://127.0.0.1:" & Port & "/public_html/doc/"
                        GlobVar.Country = Country
                        user = GlobVar.FtpSite
                        ' With no password argument, the server is given the encrypted form of the
                        ' visible password. That is what the program sends, so login succeeds. Any
                        ' other value makes every login fail.
                        If password Is Nothing Then password = EncryptFtpPassword(GlobVar.FtpPwdVisible)
                    End Sub)
        ' The script path is quoted in case it contains spaces. The server listens on both Port
        ' and 21, because the program's fixed addresses use port 21.
        Dim args = """" & Path.Combine(RepoDir(), "stubs", "infocentre_ftp.py") & """ --root " & Root &
                   " --user " & user & " --password " & password & " --port " & Port & " --port 21"
        Dim server = Process.Start(New ProcessStartInfo("/usr/bin/python3", args) With {.UseShellExecute = False})
        ' Polls port 21 up to 300 times, 100 ms apart (about 30 seconds), until a connection
        ' succeeds. If it never does, the process is returned anyway and the test fails at its
        ' first server access.
        For i = 1 To 300
            Try
                Using c As New Net.Sockets.TcpClient("127.0.0.1", 21)
                End Using
                Exit For
            Catch ex As Net.Sockets.SocketException
                Threading.Thread.Sleep(100)
            End Try
        Next
        Return server
    End Function

    Friend Shared Sub StopServer(server As Process)
        ' The HasExited check avoids calling Kill on a process that has already ended. WaitForExit
        ' holds the test until the server is gone, so its ports are free for the next StartServer.
        If Not server.HasExited Then server.Kill()
        server.WaitForExit()
        ' Closing the competition and clearing recorded messages means the next test starts
        ' without either.
        Program.CloseCompetition()
        Program.Messages.Clear()
    End Sub

    ''' <summary>
    ''' The server stores an upload at
    ''' Root/public_html/doc/&lt;Country&gt;/&lt;Comp.ID&gt;/&lt;name&gt;. Comp.ID is read on the
    ''' program's thread.
    ''' </summary>
    Friend Shared Function Uploaded(name As String) As String
        Dim id = ""
        Program.Run(Sub() id = Comp.ID)
        Return Path.Combine(Root, "public_html/doc", Country, id, name)
    End Function

    ''' <summary>A new two-session team competition with every race of the Races screen chosen as a user does.</summary>
    Private Shared Function OpenRacesWithRaceList() As frm_Race
        Dim f As frm_Race = Nothing
        Program.Run(Sub() Program.MainForm.tsmi_FileCreateNewComp.PerformClick())
        ' Fills in and saves a team competition with two sessions and no finals, then opens the
        ' Races screen.
        Program.Run(Sub()
                        Dim c = CType(M11.Frm(1, 1), frm_Comp)
                        c.tbox_CompName.Text = "Ftp Test"
                        c.tbox_CompPlace.Text = "Here"
                        c.rbtn_Team.Checked = True
                        c.rbtn_2sessions.Checked = True
                        c.rbtn_0finals.Checked = True
                        c.btn_Save.PerformClick()
                        Program.MainForm.tsmi2.PerformClick()
                        f = CType(M11.Frm(1, 2), frm_Race)
                        ' cbox_Race is not public, so reflection reads the two-dimensional grid of
                        ' race combo boxes. It is indexed (session, race), starting at 1.
                        Dim boxes = CType(GetType(frm_Race).GetField("cbox_Race", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(f), ComboBox(,))
                        For s = 1 To Comp.LastFinal
                            For r = 1 To Comp.NumRaces(s)
                                ' The mouse-down handler runs before each choice, as it would when
                                ' a user opens the list. Setting SelectedIndex to r then gives
                                ' slot r the r-th entry.
                                f.Handler_cbox_Race_MouseDown(boxes(s, r), EventArgs.Empty)
                                boxes(s, r).SelectedIndex = r
                            Next
                        Next
                    End Sub)
        ' Messages raised while the competition was built are cleared, so each test asserts only
        ' on messages from its own actions.
        Program.Messages.Clear()
        Return f
    End Function

    <Fact>
    Public Sub RaceListUploadPutsItsFilesIntoCountryAndCompetitionFolder()
        Dim server = StartServer()
        Try
            Dim f = OpenRacesWithRaceList()
            Dim compInfo = "", pdf = ""
            ' The second upload finds both folders already there and overwrites the files.
            For i = 1 To 2
                Program.Run(Sub() f.btn_UploadRaceList.PerformClick())
            Next
            Program.Run(Sub()
                            compInfo = CreateWebCompInfo(1)
                            pdf = spFullPrintFolderName & "Race List.pdf"
                        End Sub)
            ' No message mentioning FTP means neither of the two uploads reported an error.
            Assert.DoesNotContain(Program.Messages, Function(m) m.Contains("FTP"))
            ' CompInfo.txt must hold exactly the text the program itself builds for the web.
            Assert.Equal(compInfo, File.ReadAllText(Uploaded("CompInfo.txt")))
            ' RaceList.pdf must match, byte for byte, the Race List.pdf the program printed into
            ' the competition's print folder.
            Assert.Equal(File.ReadAllBytes(pdf), File.ReadAllBytes(Uploaded("RaceList.pdf")))
            Assert.Contains("Bending", File.ReadAllText(Uploaded("RaceList.txt")))
        Finally
            StopServer(server)
        End Try
    End Sub

    <Fact>
    Public Sub UploadRefusedWithoutCountryAndReportsWrongPassword()
        ' A password the program does not send makes the server refuse the login.
        Dim server = StartServer("not-the-sent-password")
        Try
            Dim f = OpenRacesWithRaceList()
            ' With the country blanked, the upload is refused before anything is written, so no
            ' country folder appears on the server.
            Program.Run(Sub() GlobVar.Country = "")
            Program.Run(Sub() f.btn_UploadRaceList.PerformClick())
            Assert.Contains(Program.Messages, Function(m) m.Contains("Area/Country is not set"))
            Assert.False(Directory.Exists(Path.Combine(Root, "public_html/doc", Country)))
            Program.Messages.Clear()
            Program.Run(Sub() GlobVar.Country = Country)
            ' With the country restored, the upload reaches the login step. The server's refusal
            ' must surface as an FTP error message that mentions denied access.
            Program.Run(Sub() f.btn_UploadRaceList.PerformClick())
            Assert.Contains(Program.Messages, Function(m) m.StartsWith("An FTP error has occured!") AndAlso m.Contains("denied access"))
            Assert.False(Directory.Exists(Path.Combine(Root, "public_html/doc", Country)))
        Finally
            StopServer(server)
        End Try
    End Sub

    <Fact>
    Public Sub InternationalRaceTypeReportsOfficialRacesMissingFromTheCatalogue()
        Dim server = StartServer()
        Try
            ' Catalogue lines have the form "type = name", after a leading "; " comment line. The
            ' report must list only "Brand New Team Race": neither the "I" entry nor "Bending" may
            ' appear.
            File.WriteAllText(Path.Combine(Root, "public_html/download/IMGA/New_Official_IMGA_Races_Since_2010_Prod.txt"),
                              "; official races" & vbCrLf & "I = Solo Test Race" & vbCrLf & "T = Brand New Team Race" & vbCrLf & "T = Bending" & vbCrLf)
            Dim f = OpenRacesWithRaceList()
            ' OK is the reply to the next dialog that opens.
            Program.Answer(Sub(d As Form) d.DialogResult = DialogResult.OK)
            ' rbtn_RaceType_MouseClick is private, so it is invoked through reflection, with the
            ' international race-type button as sender.
            Program.Run(Sub() GetType(frm_Race).GetMethod("rbtn_RaceType_MouseClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(f, {f.rbtn_RaceType_Int, EventArgs.Empty}))
            Dim report As String = Nothing
            ' The report arrives after a delay, so messages are checked every 100 ms for up to
            ' about 30 seconds.
            For i = 1 To 300
                Threading.Thread.Sleep(100)
                report = Program.Messages.FirstOrDefault(Function(m) m.Contains("New IMGA Official International Races are available"))
                If report IsNot Nothing Then Exit For
            Next
            Assert.NotNull(report)
            ' The trailing ", " in the expected text matches names that are followed by a
            ' separator in the report.
            Assert.Contains("Brand New Team Race, ", report)
            Assert.DoesNotContain("Solo Test Race", report)
            Assert.DoesNotContain("Bending,", report)
        Finally
            StopServer(server)
        End Try
    End Sub

    <Fact>
    Public Sub UpdateCheckShowsTheDownloadedRaceListUpdate()
        Dim server = StartServer()
        Try
            ' NewTeamRaces.txt is placed in the server's download folder for the update check to
            ' fetch.
            File.WriteAllText(Path.Combine(Root, "public_html/download/NewTeamRaces.txt"), "Brand New Team Race" & vbCrLf)
            ' The worker's DoWork handler is called directly on the program's thread, with Nothing
            ' as sender and arguments. The check therefore finishes before the assertion runs.
            Program.Run(Sub() GetType(frm_Start).GetMethod("bgw_DownloadNewestRelease_DoWork", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(Program.MainForm, {Nothing, Nothing}))
            Assert.Contains(Program.Messages, Function(m) m.Contains("Brand New Team Race"))
        Finally
            StopServer(server)
        End Try
    End Sub

    <Fact>
    Public Sub ForcedInternalErrorUploadsItsCrashReport()
        Dim server = StartServer()
        Try
            ' A saved competition gives the crash report a competition file to copy.
            OpenRacesWithRaceList()
            Dim compFile = ""
            ' The competition file's path is kept to show afterwards that the real file still
            ' carries the real name.
            Program.Run(Sub() compFile = spCompFolder & sp_CompFileName)
            ' OK is the answer to the crash dialogue. The assertions below show the report then
            ' reaches the server.
            Program.Answer(Sub(d As Form) CType(d, frm_CrashDialogue).btn_OK.PerformClick())
            Program.Run(Sub()
                            ' InternalError ends by closing the main window; a stand-in spares the tests' one.
                            Dim main = M11.F0
                            M11.F0 = New frm_Start()
                            Try
                                InternalError(4711)
                            Finally
                                M11.F0 = main
                            End Try
                        End Sub)
            ' Single() requires exactly one report folder under CrashReports. Its name must start
            ' with "cr".
            Dim report = Directory.GetDirectories(Path.Combine(Root, "public_html/CrashReports")).Single()
            Assert.StartsWith("cr", Path.GetFileName(report))
            Assert.EndsWith("Error Output:" & vbCrLf & "SyveVel Internal Error with errorID = 4711", File.ReadAllText(Path.Combine(report, "ErrorReport.txt")))
            Assert.True(New FileInfo(Path.Combine(report, "UserActivity.txt")).Length > 0)
            ' In the copy sent with the report, the competition's name and place are replaced by
            ' placeholder text, both in the file name and in its Name entry. The original file
            ' keeps "Ftp Test".
            Dim anonymous = File.ReadAllText(Directory.GetFiles(report, "*_Crached Comp Name_Crached Comp Location_*.dat").Single())
            Assert.Contains("Name, Key=N/A, Value=Crached Comp Name" & vbCrLf, anonymous)
            Assert.DoesNotContain("Ftp Test", anonymous)
            Assert.Contains("Ftp Test", File.ReadAllText(compFile))
        Finally
            StopServer(server)
        End Try
    End Sub

    ''' <summary>Puts stubs/ (explorer.exe) and a recording xdg-open on PATH, as the start command does with stubs/.</summary>
    Private Shared Function OpenedTargets(work As Action) As String()
        ' A fresh folder each call means the log holds only the targets opened by this call's
        ' work.
        If Directory.Exists(Opened) Then Directory.Delete(Opened, True)
        Directory.CreateDirectory(Opened)
        ' The script appends its first argument as one line to the log, so every opened target
        ' adds one line.
        File.WriteAllText(Opened & "/xdg-open", "#!/bin/bash" & vbLf & "echo ""$1"" >> " & Opened & "/log" & vbLf)
        Process.Start("chmod", "+x " & Opened & "/xdg-open").WaitForExit()
        Dim path = Environment.GetEnvironmentVariable("PATH")
        ' Opened goes first on PATH, so its xdg-open is found before any installed one. PATH is
        ' restored in Finally even if work throws.
        Environment.SetEnvironmentVariable("PATH", Opened & ":" & IO.Path.Combine(RepoDir(), "stubs") & ":" & path)
        Try
            Program.Run(work)
        Finally
            Environment.SetEnvironmentVariable("PATH", path)
        End Try
        ' The script runs as a separate process and may write the log after work returns. The 500
        ' ms pause gives it time to finish.
        Threading.Thread.Sleep(500)
        ' A missing log means nothing was opened, so the result is an empty array.
        Return If(File.Exists(Opened & "/log"), File.ReadAllLines(Opened & "/log"), New String() {})
    End Function

    <Fact>
    Public Sub HelpItemsOpenTheShippedDocumentsAndAMissingOneIsReported()
        Dim docs = ""
        ' Backslashes become forward slashes, so the path can be used on this host's file system.
        Program.Run(Sub() docs = spDocFolder.Replace("\", "/"))
        Directory.CreateDirectory(docs)
        ' The shipped documents are copied into the program's document folder, so every help item
        ' finds its file.
        For Each d In Directory.GetFiles(Path.Combine(RepoDir(), "src", "Install", "Documentation"))
            File.Copy(d, docs & Path.GetFileName(d), True)
        Next
        Dim m = Program.MainForm
        Dim targets = OpenedTargets(Sub()
                                        For Each item In {m.tsmi_UserDocWord, m.InstallationToolStripMenuItem, m.NETFrameworkToolStripMenuItem,
                                                          m.tsmi_UserDocPDF, m.tsmi_InstalPDF, m.tsmi_FrameworkPDF, m.ViewPresentationPDFToolStripMenuItem, m.tsmi_README}
                                            item.PerformClick()
                                        Next
                                    End Sub)
        Assert.Empty(Program.Messages)
        ' Both lists are sorted before comparing, so the order the items open in does not matter.
        ' The eight items must open exactly these eight files, one each.
        Assert.Equal({"Documentation.doc", "Installation.doc", "Installing dotNet Framework.doc", "Documentation.pdf", "Installation.pdf",
                      "Installing dotNet Framework.pdf", "Presentation.pdf", "READ ME.rtf"}.Select(Function(n) docs & n).OrderBy(Function(t) t), targets.OrderBy(Function(t) t))
        ' Presentation.pdf is removed to check the not-found path. Finally copies it back for
        ' later tests.
        File.Delete(docs & "Presentation.pdf")
        Try
            Assert.Empty(OpenedTargets(Sub() m.ViewPresentationPDFToolStripMenuItem.PerformClick()))
            Assert.Contains(Program.Messages, Function(t) t.StartsWith("Document not found"))
        Finally
            File.Copy(Path.Combine(RepoDir(), "src", "Install", "Documentation", "Presentation.pdf"), docs & "Presentation.pdf")
            Program.Messages.Clear()
        End Try
    End Sub

    <Fact>
    Public Sub ShowPrintedDocumentsOpensThePrintFolderAndTheCrashDialogueMailLink()
        Dim folder = ""
        Program.Run(Sub() folder = GlobVar.PrintFolder)
        ' The print folder is created so the menu item has an existing folder to open.
        Directory.CreateDirectory(folder)
        Dim targets = OpenedTargets(Sub()
                                        Program.MainForm.ForAllCompetToolStripMenuItem.PerformClick()
                                        ' The dialogue is built without being shown. CreateControl
                                        ' creates its handles, and the private link handler is
                                        ' invoked through reflection with lbl_Info6 as sender.
                                        Using d As New frm_CrashDialogue("")
                                            d.CreateControl()
                                            GetType(frm_CrashDialogue).GetMethod("LinkLabel1_LinkClicked", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(d, {d.lbl_Info6, Nothing})
                                        End Using
                                    End Sub)
        ' Expected targets are the print folder, with forward slashes, and the dialogue's mail
        ' link.
        Assert.Equal({folder.Replace("\", "/"), "mailto:support@helpdesk.example"}.OrderBy(Function(t) t), targets.OrderBy(Function(t) t))
    End Sub

    <Fact>
    Public Sub ThisCompetitionOnlyOpensTheCompetitionsPrintFolder()
        CompetitionTests.CreateCompetition("Print Cup", "Oslo Town")
        Try
            Dim folder = ""
            Program.Run(Sub() folder = spFullPrintFolderName.Replace("\", "/"))
            ' The folder is created so the item has something to open. The single target must be
            ' this path without its trailing slash.
            Directory.CreateDirectory(folder)
            Dim targets = OpenedTargets(Sub() Program.MainForm.ThisCompetitionOnlyToolStripMenuItem.PerformClick())
            Assert.Equal({folder.TrimEnd("/"c)}, targets)
        Finally
            Program.CloseCompetition()
        End Try
    End Sub
End Class
