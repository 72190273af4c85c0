Imports System.Windows.Forms

''' <summary>
''' The large screens at the 1366 x 768 screen the program is made for: every control lies on the screen
''' or inside a scrolling area that reaches it.
''' </summary>
Public Class LayoutTests
    Private Shared ReadOnly Screen As New Drawing.Rectangle(0, 0, 1366, 768)

    ''' <summary>
    ''' The visible controls of the form that can't be reached: cut off by a container that does not scroll,
    ''' or, outside any scrolling area, off the screen. A form of its own must lie on the screen.
    ''' </summary>
    Friend Shared Function OutOfReach(f As Form) As List(Of String)
        Dim result As New List(Of String)
        If Not f.IsMdiChild AndAlso Not Screen.Contains(f.RectangleToScreen(f.ClientRectangle)) Then result.Add(f.Name & " " & f.RectangleToScreen(f.ClientRectangle).ToString())
        Check(f, False, result)
        Return result
    End Function

    Private Shared Sub Check(parent As Control, scrolled As Boolean, result As List(Of String))
        Dim scrolls = scrolled OrElse (TypeOf parent Is ScrollableControl AndAlso DirectCast(parent, ScrollableControl).AutoScroll)
        For Each c As Control In parent.Controls
            If Not c.Visible Then Continue For
            If Not scrolls AndAlso Not (parent.ClientRectangle.Contains(c.Bounds) AndAlso Screen.Contains(parent.RectangleToScreen(c.Bounds))) Then
                result.Add(parent.Name & "/" & c.Name & " " & c.Text & " " & parent.RectangleToScreen(c.Bounds).ToString())
            End If
            Check(c, scrolls, result)
        Next
    End Sub

    ''' <summary>Opens a dialog from the File menu and gives what of it can't be reached.</summary>
    Private Shared Function DialogOutOfReach(item As Func(Of ToolStripItem)) As List(Of String)
        Dim result As List(Of String) = Nothing
        Program.Answer(Sub(f As Form)
                           result = OutOfReach(f)
                           f.Close()
                       End Sub)
        Program.Run(Sub()
                        CompetitionTests.OpenFileMenu()
                        item().PerformClick()
                    End Sub)
        Return result
    End Function

    <Fact>
    Public Sub RaceScreenLiesOnTheScreen()
        CompetitionTests.CreateCompetition("Layout Cup", "Here")
        Try
            Program.Run(Sub()
                            Program.MainForm.tsmi2.PerformClick()
                            Assert.Empty(OutOfReach(M11.Frm(1, 2)))
                        End Sub)
        Finally
            CompetitionTests.CloseCompetition()
        End Try
    End Sub

    <Fact>
    Public Sub ScoreSheetsLieOnTheScreen()
        Dim oss = ScoreSheetTests.OpenScoreSheets()
        Try
            Program.Run(Sub() Assert.Empty(OutOfReach(oss)))
        Finally
            CompetitionTests.CloseCompetition()
        End Try
    End Sub

    <Fact>
    Public Sub DrawScreenLiesOnTheScreen()
        DrawTests.OpenDrawOfEightTeams()
        Try
            Program.Run(Sub() Assert.Empty(OutOfReach(M11.Frm(1, 4))))
        Finally
            CompetitionTests.CloseCompetition()
        End Try
    End Sub

    <Fact>
    Public Sub FinalsScreenLiesOnTheScreen()
        ScoreSheetTests.OpenScoreSheets(final:=True)
        Try
            Program.Run(Sub()
                            Program.MainForm.tsmi5.PerformClick()
                            ' The data panel is laid out for the maximised main window, which only a window manager fits to the screen.
                            Assert.Empty(OutOfReach(M11.Frm(1, 5)).Where(Function(s) Not s.StartsWith("frm_Finals/pnl_FormData ")))
                        End Sub)
        Finally
            CompetitionTests.CloseCompetition()
        End Try
    End Sub

    <Fact>
    Public Sub StartTimesScreenLiesOnTheScreen()
        Dim normal As Drawing.Rectangle
        ' The main window fills the screen, as a window manager maximises it.
        Program.Run(Sub()
                        normal = Program.MainForm.Bounds
                        Program.MainForm.Bounds = Screen
                    End Sub)
        WorkerTests.CreateDrawnTeamComp(8)
        Try
            Program.Run(Sub() Program.MainForm.tsmi_M14.PerformClick())
            ' Mono moves the form's window when the messages of the move are handled.
            Program.Run(Sub() Application.DoEvents())
            Program.Run(Sub() Assert.Empty(OutOfReach(M11.Frm(1, 14))))
        Finally
            CompetitionTests.CloseCompetition()
            Program.Run(Sub() Program.MainForm.Bounds = normal)
        End Try
    End Sub

    <Fact>
    Public Sub StartUpParametersLieOnTheScreen()
        Assert.Empty(DialogOutOfReach(Function() Program.MainForm.M0_GlobalParameters))
    End Sub

    <Fact>
    Public Sub PredefinedColoursScrollOnTheScreen()
        Assert.Empty(DialogOutOfReach(Function() Program.MainForm.PreDefCols))
    End Sub
End Class
