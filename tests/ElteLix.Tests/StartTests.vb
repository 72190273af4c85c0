Imports System.Diagnostics

''' <summary>
''' Checks the program from the outside and through its main form. The first test launches the built
''' executable under mono and polls the X window tree until one more window with the main title
''' appears. It then clicks File and its last item with xdotool, and checks the exit code and the
''' first line of LUCs.dat. The other tests drive the in-process main form: a gray menu item's
''' explanation, and start-up file checking leaving an unreadable competition file in place.
''' </summary>
Public Class StartTests
    Private Shared Function Windows() As String
        Return Run("xwininfo", "-root -tree")
    End Function

    Private Shared Function Run(command As String, arguments As String) As String
        Dim psi As New ProcessStartInfo(command, arguments) With {.UseShellExecute = False, .RedirectStandardOutput = True}
        Using p = Process.Start(psi)
            Dim text = p.StandardOutput.ReadToEnd()
            p.WaitForExit()
            Return text
        End Using
    End Function

    Private Shared Function Count(text As String, part As String) As Integer
        ' Each non-overlapping occurrence removed shortens the text by part.Length, so "ab ab"
        ' with "ab" gives (5 - 1) \ 2 = 2.
        Return (text.Length - text.Replace(part, "").Length) \ part.Length
    End Function

    <Fact>
    Public Sub ProgramStartsWithItsMainWindowAndNoErrorBoxAndExitsFromTheFileMenu()
        Program.Install()
        Const title = "Professional Software for Mounted Games"
        Dim before = Windows()
        ' Window IDs present before launch are kept so Except can single out the one this run
        ' opens.
        Dim mainWindowsBefore = Run("xdotool", "search --name """ & title & """").Split({vbLf}, StringSplitOptions.RemoveEmptyEntries)
        Dim lucs = Program.AppData & "System/LUCs.dat"
        ' Deleting the file first means the line read at the end must come from this run.
        File.Delete(lucs)
        Dim exe = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "ElteLix.exe")
        Using p = Process.Start(New ProcessStartInfo("mono", """" & exe & """") With {.UseShellExecute = False})
            Try
                Dim shown = ""
                ' Polls for up to about 30 seconds (60 × 500 ms) and stops as soon as the title
                ' count rises.
                For i = 1 To 60
                    Threading.Thread.Sleep(500)
                    shown = Windows()
                    If Count(shown, title) > Count(before, title) Then Exit For
                Next
                ' Waiting longer and then re-reading catches a crash or an extra "ElteLix" window
                ' shortly after the main window appears.
                Threading.Thread.Sleep(2000)
                shown = Windows()
                Assert.False(p.HasExited)
                Assert.Equal(Count(before, title) + 1, Count(shown, title))
                Assert.Equal(Count(before, """ElteLix"""), Count(shown, """ElteLix"""))

                ' File (top left of the window), then the last item of its menu, Exit.
                Dim window = Run("xdotool", "search --name """ & title & """").Split({vbLf}, StringSplitOptions.RemoveEmptyEntries).Except(mainWindowsBefore).Single()
                Run("xdotool", "mousemove --window " & window & " 30 10 click 1")
                Threading.Thread.Sleep(1000)
                Run("xdotool", "key Up Return")
                Assert.True(p.WaitForExit(20000))
                Assert.Equal(0, p.ExitCode)
                Assert.Equal("47", File.ReadAllLines(lucs)(0))
            Finally
                ' Kills the process only if it is still running, so a failed assertion does not
                ' leave it behind.
                If Not p.HasExited Then p.Kill()
            End Try
        End Using
    End Sub

    <Fact>
    Public Sub AGrayMenuItemExplainsItselfOnSeparateLines()
        Dim lines As String() = Nothing
        Program.Answer(Sub(f As Windows.Forms.Form)
                           lines = CType(f, frm_gpMsgBox).rtbox_Message.Lines
                           f.Close()
                       End Sub)
        Program.Run(Sub() Program.MainForm.tsmi1.PerformClick())
        Assert.Equal("For this Menu to be Enabled you must do one of the following:", lines(0))
        Assert.StartsWith("Open an existing competition", lines(2))
    End Sub
    <Fact>
    Public Sub StartUpLeavesACompetitionFileItCannotCheck()
        Dim file = Program.AppData & "Competitions/1234_Short_Here_20240101.dat"
        Program.Start()
        Directory.CreateDirectory(Path.GetDirectoryName(file))
        Try
            IO.File.WriteAllLines(file, {"470", "1234", "x"})
            ' VerifyCompFileNames is non-public, so it is invoked through reflection on the main
            ' form, inside Program.Run.
            Program.Run(Sub() GetType(frm_Start).GetMethod("VerifyCompFileNames", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(Program.MainForm, Nothing))
            Assert.True(IO.File.Exists(file))
        Finally
            IO.File.Delete(file)
        End Try
    End Sub
End Class
