' Runs the points entry grid of a heat on the form. It paints tilted column headings above the
' grid, takes edits to race, total and PP boxes into the Comp arrays, opens and closes race
' columns, sums each line and ranks the lines. The edit handlers and test fills work on
' CurrentlyDisplayedSession and CurrentlyDisplayedHeat, while the summing, ranking and column
' routines take a session and heat as arguments. The race and total edit handlers blank the heat's
' stored and shown positions and disable the result and sort buttons, so positions stay empty
' until FillInPositions runs again over the totals that AddUpOneLine keeps in OssTotal and OssGT.
' Most routines that change Comp data end by writing the comp file named in sp_CompFileName.
Imports System.Runtime.CompilerServices
Imports System.Xml.Xsl
Imports System.Data.Sql
Imports System.Data.SqlClient
Imports System.Drawing
Imports System.Drawing.Color
Imports Microsoft.Office.Interop
Imports GemBox.Spreadsheet
Imports ElteLix.M3
Imports ElteLix.M4
Imports ElteLix.M5
Imports ElteLix.M12
Imports ElteLix.M14
Imports ElteLix.M15
Imports ElteLix.Comp

Partial Public Class frm_OSS
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Entry box backgrounds: open race columns get White, while closed and not-yet-opened columns
    ''' both get Gainsboro, so the two shut states look alike and differ only in the stored race
    ''' status.
    ''' </summary>
    Private ColorInputBoxOpen As Color = Color.White
    Private ColorInputBoxClosed As Color = Color.Gainsboro
    Private ColorInputBoxStart As Color = Color.WhiteSmoke
    Private ColorSumBoxStart As Color = Color.LightGray
    Private ColorSumBoxOpen As Color = Color.LightYellow
    Private ColorSumBoxClosed As Color = Color.Silver
    ''' <summary>
    ''' Set to True by the entry handlers and test fills below whenever points reach the Comp
    ''' arrays.
    ''' </summary>
    Private RacePointsEntered As Boolean
    ''' <summary>
    ''' Session, heat and column pitch that the heading painter reads; the pitch is the horizontal
    ''' step between headings before any halving.
    ''' </summary>
    Private pnl_PaintS As Int32
    Private pnl_PaintH As Int32
    Private pnl_PaintInc As Int32
    ''' <summary>
    ''' Pixel gap between the right edge of the first team ID box and the first heading.
    ''' </summary>
    Private X4 As Int32 = 10
    ''' <summary>
    ''' Start point of the headings, recomputed by FindAngledRaceNameStartPoint on each paint and
    ''' set to 0,0 when that box can't be read.
    ''' </summary>
    Private RaceNamesX As Integer
    ''' <summary>
    ''' Extra offsets: the headings start 5 pixels further right than, and 20 pixels above the top
    ''' of, the first team ID box.
    ''' </summary>
    Private RaceNamesIndentX As Int32 = 5
    Private RaceNamesY As Integer
    Private RaceNamesIndentY As Int32 = 20


    ''' <summary>
    ''' Draws one tilted label per race and then the summary column labels, moving X to the right
    ''' after each one. Every label is drawn through WriteRacesWithAngle and followed by
    ''' ResetTransform, because that helper leaves its rotation and translation on the Graphics
    ''' object and the next label would otherwise be placed and turned relative to the previous one.
    ''' </summary>
    Private Sub pnl_OSS_Paint(ByVal sender As System.Object, ByVal e As PaintEventArgs) Handles pnl_FormDataInfo.Paint
        If DisplayOssRaceNames = False Then Exit Sub

        Dim Session As Int32
        Dim Num_Sessions As Int32
        Dim Heat As Int32
        Dim Num_Heats As Int32
        Dim Inc As Int32
        Dim Defauleft As Single
        Dim Defauletft As Single

        FindAngledRaceNameStartPoint()
        ' Drawing is skipped when either indent field is zero.
        If RaceNamesIndentX = 0 Or RaceNamesIndentY = 0 Then
            'do nothing
        Else
            ' The start point is narrowed to Short; X then advances by Inc per race name and by
            ' the full pitch per summary label.
            Dim X As Short = RaceNamesX
            Dim Y As Short = RaceNamesY
            Session = pnl_PaintS
            Num_Sessions = pnl_PaintS
            Heat = pnl_PaintH
            Num_Heats = pnl_PaintH
            ' With TotalsOnly the race names are packed at half pitch and tilted further, -25
            ' instead of -20 degrees. VB rounds the halved pitch to even, so a pitch of 25 gives
            ' 12 and a pitch of 40 gives 20.
            If TotalsOnly = False Then
                Inc = pnl_PaintInc
                Defauleft = -20.0F
                Defauletft = -20.0F
            Else
                Inc = pnl_PaintInc / 2
                Defauleft = -25.0F
                Defauletft = -20.0F
            End If
            Dim x3Inc As Int32 = pnl_PaintInc
            ' Every branch draws the race names, then Total Race Points when TotalsOnly is set,
            ' then txtF05T250 when OssUsePP holds for the heat; the branches differ only in the
            ' blue and red labels after that. Regular sessions come first, split into the first
            ' session and later ones.
            If Comp.isSession(Session) Then
                If Comp.isFirstSession(Session) Then
                    For Race = 1 To (OsxNumRaces(Session, Heat))
                        WriteRacesWithAngle(e, X, Y, Defauleft, Brushes.Black, OsxRaces(Session, Heat, Race))
                        e.Graphics.ResetTransform()
                        X = X + Inc
                    Next
                    ' After the loop X sits one race step past the last name. Backing up by Inc
                    ' and adding the full pitch puts the first summary label one full pitch after
                    ' the last name: with three races, Inc 20, pitch 40 and start 100, the names
                    ' go at 100, 120 and 140 and the next label at 180.
                    X = X - Inc
                    X = X + x3Inc
                    If TotalsOnly = True Then 'write Totals
                        WriteRacesWithAngle(e, X, Y, Defauletft, Brushes.Black, "Total Race Points")
                        e.Graphics.ResetTransform()
                        X = X + x3Inc
                    End If
                    If OssUsePP(Session, Heat) = True Then
                        WriteRacesWithAngle(e, X, Y, Defauletft, Brushes.Black, txtF05T250)
                        e.Graphics.ResetTransform()
                        X = X + x3Inc
                    End If
                    ' First session: txtF05T301, then TieBreak only when the session passes isEF
                    ' and TBeF is set for the heat, then txtF05T304.
                    WriteRacesWithAngle(e, X, Y, Defauletft, Brushes.Blue, txtF05T301)
                    e.Graphics.ResetTransform()
                    X = X + x3Inc
                    If isEF(Session) Then
                        If TBeF(Heat) = True Then
                            WriteRacesWithAngle(e, X, Y, Defauletft, Brushes.Red, "TieBreak")
                            e.Graphics.ResetTransform()
                            X = X + x3Inc
                        End If
                    End If
                    WriteRacesWithAngle(e, X, Y, Defauletft, Brushes.Blue, txtF05T304)
                    e.Graphics.ResetTransform()
                    X = X + x3Inc
                Else
                    For Race = 1 To (OsxNumRaces(Session, Heat))
                        WriteRacesWithAngle(e, X, Y, Defauleft, Brushes.Black, OsxRaces(Session, Heat, Race))
                        e.Graphics.ResetTransform()
                        X = X + Inc
                    Next
                    X = X - Inc
                    X = X + x3Inc
                    If TotalsOnly = True Then 'write Totals
                        WriteRacesWithAngle(e, X, Y, Defauletft, Brushes.Black, "Total Race Points")
                        e.Graphics.ResetTransform()
                        X = X + x3Inc
                    End If
                    If OssUsePP(Session, Heat) = True Then
                        WriteRacesWithAngle(e, X, Y, Defauletft, Brushes.Black, txtF05T250)
                        e.Graphics.ResetTransform()
                        X = X + x3Inc
                    End If
                    WriteRacesWithAngle(e, X, Y, Defauletft, Brushes.Blue, txtF05T301)
                    e.Graphics.ResetTransform()
                    X = X + x3Inc
                    WriteRacesWithAngle(e, X, Y, Defauletft, Brushes.Blue, txtF05T302)
                    e.Graphics.ResetTransform()
                    X = X + x3Inc
                    WriteRacesWithAngle(e, X, Y, Defauletft, Brushes.Blue, txtF05T303)
                    e.Graphics.ResetTransform()
                    X = X + x3Inc
                    If isEF(Session) Then
                        If TBeF(Heat) = True Then
                            WriteRacesWithAngle(e, X, Y, Defauletft, Brushes.Red, "TieBreak")
                            e.Graphics.ResetTransform()
                            X = X + x3Inc
                        End If
                    End If
                    WriteRacesWithAngle(e, X, Y, Defauletft, Brushes.Blue, txtF05T304)
                    e.Graphics.ResetTransform()
                    X = X + x3Inc
                End If
            ElseIf Comp.isSemiFinal(Session) Then
                ' Semi finals: with CFtoFinals the blue labels run 302, 301, 303, and without it
                ' only 301 appears; 304 comes last, and there is no TieBreak column.
                For Race = 1 To (OsxNumRaces(Session, Heat))
                    WriteRacesWithAngle(e, X, Y, Defauleft, Brushes.Black, OsxRaces(Session, Heat, Race))
                    e.Graphics.ResetTransform()
                    X = X + Inc
                Next
                X = X - Inc
                X = X + x3Inc
                If TotalsOnly = True Then 'write Totals
                    WriteRacesWithAngle(e, X, Y, Defauletft, Brushes.Black, "Total Race Points")
                    e.Graphics.ResetTransform()
                    X = X + x3Inc
                End If
                If OssUsePP(Session, Heat) = True Then
                    WriteRacesWithAngle(e, X, Y, Defauletft, Brushes.Black, txtF05T250)
                    e.Graphics.ResetTransform()
                    X = X + x3Inc
                End If
                If CFtoFinals = True Then
                    WriteRacesWithAngle(e, X, Y, Defauletft, Brushes.Blue, txtF05T302)
                    e.Graphics.ResetTransform()
                    X = X + x3Inc
                End If
                WriteRacesWithAngle(e, X, Y, Defauletft, Brushes.Blue, txtF05T301)
                e.Graphics.ResetTransform()
                X = X + x3Inc
                If CFtoFinals = True Then
                    WriteRacesWithAngle(e, X, Y, Defauletft, Brushes.Blue, txtF05T303)
                    e.Graphics.ResetTransform()
                    X = X + x3Inc
                End If
                WriteRacesWithAngle(e, X, Y, Defauletft, Brushes.Blue, txtF05T304)
                e.Graphics.ResetTransform()
                X = X + x3Inc
            ElseIf hasDoubleFinal() = False Then
                ' Single finals, where there is no double final: 301, then 302 and 303 only with
                ' CFtoFinals, then TieBreak whenever TBeF is set for the heat, without the isEF
                ' test, then 304.
                For Race = 1 To (OsxNumRaces(Session, Heat))
                    WriteRacesWithAngle(e, X, Y, Defauleft, Brushes.Black, OsxRaces(Session, Heat, Race))
                    e.Graphics.ResetTransform()
                    X = X + Inc
                Next
                X = X - Inc
                X = X + x3Inc
                If TotalsOnly = True Then 'write Totals
                    WriteRacesWithAngle(e, X, Y, Defauletft, Brushes.Black, "Total Race Points")
                    e.Graphics.ResetTransform()
                    X = X + x3Inc
                End If
                If OssUsePP(Session, Heat) = True Then
                    WriteRacesWithAngle(e, X, Y, Defauletft, Brushes.Black, txtF05T250)
                    e.Graphics.ResetTransform()
                    X = X + x3Inc
                End If
                WriteRacesWithAngle(e, X, Y, Defauletft, Brushes.Blue, txtF05T301)
                e.Graphics.ResetTransform()
                X = X + x3Inc
                If CFtoFinals = True Then
                    WriteRacesWithAngle(e, X, Y, Defauletft, Brushes.Blue, txtF05T302)
                    e.Graphics.ResetTransform()
                    X = X + x3Inc
                End If
                If CFtoFinals = True Then
                    WriteRacesWithAngle(e, X, Y, Defauletft, Brushes.Blue, txtF05T303)
                    e.Graphics.ResetTransform()
                    X = X + x3Inc
                End If

                If TBeF(Heat) = True Then
                    WriteRacesWithAngle(e, X, Y, Defauletft, Brushes.Red, "TieBreak")
                    e.Graphics.ResetTransform()
                    X = X + x3Inc
                End If
                WriteRacesWithAngle(e, X, Y, Defauletft, Brushes.Blue, txtF05T304)
                e.Graphics.ResetTransform()
                X = X + x3Inc
            ElseIf isFirstDblFinal(Session) Then
                ' First of a double final: 301, then 302 and 303 only with CFtoFinals, then 304,
                ' and never a TieBreak label.
                For Race = 1 To (OsxNumRaces(Session, Heat))
                    WriteRacesWithAngle(e, X, Y, Defauleft, Brushes.Black, OsxRaces(Session, Heat, Race))
                    e.Graphics.ResetTransform()
                    X = X + Inc
                Next
                X = X - Inc
                X = X + x3Inc
                If TotalsOnly = True Then 'write Totals
                    WriteRacesWithAngle(e, X, Y, Defauletft, Brushes.Black, "Total Race Points")
                    e.Graphics.ResetTransform()
                    X = X + x3Inc
                End If
                If OssUsePP(Session, Heat) = True Then
                    WriteRacesWithAngle(e, X, Y, Defauletft, Brushes.Black, txtF05T250)
                    e.Graphics.ResetTransform()
                    X = X + x3Inc
                End If
                WriteRacesWithAngle(e, X, Y, Defauletft, Brushes.Blue, txtF05T301)
                e.Graphics.ResetTransform()
                X = X + x3Inc

                If CFtoFinals = True Then
                    WriteRacesWithAngle(e, X, Y, Defauletft, Brushes.Blue, txtF05T302)
                    e.Graphics.ResetTransform()
                    X = X + x3Inc
                End If
                If CFtoFinals = True Then
                    WriteRacesWithAngle(e, X, Y, Defauletft, Brushes.Blue, txtF05T303)
                    e.Graphics.ResetTransform()
                    X = X + x3Inc
                End If
                WriteRacesWithAngle(e, X, Y, Defauletft, Brushes.Blue, txtF05T304)
                e.Graphics.ResetTransform()
                X = X + x3Inc
            Else
                ' Remaining sessions, the second of a double final: 301, 302 and 303 always,
                ' TieBreak when TBeF is set for the heat, then 304.
                For Race = 1 To (OsxNumRaces(Session, Heat))
                    WriteRacesWithAngle(e, X, Y, Defauleft, Brushes.Black, OsxRaces(Session, Heat, Race))
                    e.Graphics.ResetTransform()
                    X = X + Inc
                Next
                X = X - Inc
                X = X + x3Inc
                If TotalsOnly = True Then 'write Totals
                    WriteRacesWithAngle(e, X, Y, Defauletft, Brushes.Black, "Total Race Points")
                    e.Graphics.ResetTransform()
                    X = X + x3Inc
                End If
                If OssUsePP(Session, Heat) = True Then
                    WriteRacesWithAngle(e, X, Y, Defauletft, Brushes.Black, txtF05T250)
                    e.Graphics.ResetTransform()
                    X = X + x3Inc
                End If
                WriteRacesWithAngle(e, X, Y, Defauletft, Brushes.Blue, txtF05T301)
                e.Graphics.ResetTransform()
                X = X + x3Inc
                WriteRacesWithAngle(e, X, Y, Defauletft, Brushes.Blue, txtF05T302)
                e.Graphics.ResetTransform()
                X = X + x3Inc
                WriteRacesWithAngle(e, X, Y, Defauletft, Brushes.Blue, txtF05T303)
                e.Graphics.ResetTransform()
                X = X + x3Inc

                If TBeF(Heat) = True Then
                    WriteRacesWithAngle(e, X, Y, Defauletft, Brushes.Red, "TieBreak")
                    e.Graphics.ResetTransform()
                    X = X + x3Inc
                End If
                WriteRacesWithAngle(e, X, Y, Defauletft, Brushes.Blue, txtF05T304)
                e.Graphics.ResetTransform()
                X = X + x3Inc
            End If
        End If
    End Sub

    ''' <summary>
    ''' Draws RaceName, passed through ValPrtTxt, with its top-left corner at X,Y, tilted by xyAngle
    ''' degrees; a negative angle turns it counterclockwise on screen, so the text climbs to the
    ''' right. Both transforms stay on e.Graphics after return, which is why every caller resets the
    ''' transform.
    ''' </summary>
    Private Sub WriteRacesWithAngle(ByVal e As PaintEventArgs, ByVal X As Int32, ByVal Y As Int32, ByVal xyAngle As Single, ByVal Colour As System.Drawing.Brush, ByVal RaceName As String)
        ' Adding Regular with Or changes nothing because Regular is zero, so the font is 14-pixel
        ' bold Arial; Using disposes it after each label.
        Using Afont As New Font("Arial", 14, FontStyle.Bold Or FontStyle.Regular, GraphicsUnit.Pixel)
            e.Graphics.RotateTransform(xyAngle)
            ' MatrixOrder.Append applies the move after the rotation, so the text turns about its
            ' own corner. With the default prepend order the offset itself would be rotated and
            ' the label would land away from X,Y.
            e.Graphics.TranslateTransform(X, Y, System.Drawing.Drawing2D.MatrixOrder.Append)
            e.Graphics.DrawString(ValPrtTxt(RaceName), Afont, Colour, 0, 0)
        End Using
    End Sub

    Private Sub WriteDoNotUseWithAngle(ByVal e As PaintEventArgs, ByVal X As Int32, ByVal Y As Int32, ByVal xyAngle As Single, ByVal Colour As System.Drawing.Brush, ByVal RaceName As String)
        Exit Sub
    End Sub

    ''' <summary>
    ''' Places the heading start just right of and above the first team ID box: a box at X 50 with
    ''' width 120 and top 80 gives 50 + 120 + 10 + 5 = 185 and 80 - 20 = 60.
    ''' </summary>
    Private Sub FindAngledRaceNameStartPoint()
        Try
            RaceNamesX = tbox_TeamID1(1).Location.X + tbox_TeamID1(1).Width + X4 + RaceNamesIndentX
            RaceNamesY = tbox_TeamID1(1).Location.Y - RaceNamesIndentY
        Catch ex As Exception
            RaceNamesX = 0
            RaceNamesY = 0
        End Try
    End Sub

    Private Sub Handler_pnl_TB_Paint(Sender As Object, e As PaintEventArgs)

    End Sub



    ''' <summary>
    ''' Stores one edited race entry. The sender's name holds two dot-separated numbers that become
    ''' the two indexes of tbox_RRE and Comp.OssRRE, in name order; a name without two numeric parts
    ''' makes the conversion throw.
    ''' </summary>
    Private Sub Handler_RaceInputChanged(ByVal Sender As Object, ByVal e As System.EventArgs)
        Dim Code() As String = CType(Sender, TextBox).Name.Split(".")
        Dim Session As Int32
        Dim Heat As Int32
        Dim L As Int32 = Code(0)
        Dim R As Int32 = Code(1)
        ' tbox_RRE_ExecuteCode decides whether this change is processed; when it returns False
        ' nothing is stored, cleared or saved.
        If tbox_RRE_ExecuteCode(L, R) = False Then Exit Sub
        Session = CurrentlyDisplayedSession
        Heat = CurrentlyDisplayedHeat
        ' The box text is replaced by what VeryfyUserInputOSS returns before that text is copied
        ' into the Comp data.
        tbox_RRE(L, R).Text = VeryfyUserInputOSS(tbox_RRE(L, R).Text)
        Comp.OssRRE(Session, Heat, L, R) = tbox_RRE(L, R).Text
        ' Changed points make the ranked positions stale, so the stored and shown positions of
        ' every line in the heat are blanked, and the result and sort buttons are disabled until
        ' positions are filled in again.
        For Line = 1 To (NumLines(Session, Heat))
            Comp.OssPos(Session, Heat, Line) = ""
            tbox_Pos(Line).Text = ""
        Next
        xbtn_ViewResults(1).Enabled = False
        xbtn_ViewResults(2).Enabled = False
        btn_SortHeat.Enabled = False
        ' Runs after Comp.OssRRE holds the new value and the positions are cleared.
        RegistrateOSSPanelUserInput(L, R)
        RacePointsEntered = True
        WriteCompFile(sp_CompFileName)
    End Sub

    ''' <summary>
    ''' Same flow as the race entry handler, but for a single total box: the first part of the
    ''' sender's name is its index R, and the value goes to Comp.OssTRRE before RegistrateUserInput
    ''' runs.
    ''' </summary>
    Private Sub Handler_TotalRaceInputChanged(ByVal Sender As Object, ByVal e As System.EventArgs)
        Dim Code() As String = CType(Sender, TextBox).Name.Split(".")
        Dim Session As Int32
        Dim Heat As Int32
        Dim R As Int32 = Code(0)
        If tbox_TRRE_ExecuteCode(R) = False Then Exit Sub
        Session = CurrentlyDisplayedSession
        Heat = CurrentlyDisplayedHeat
        tbox_TRRE(R).Text = VeryfyUserInputOSS(tbox_TRRE(R).Text)
        Comp.OssTRRE(Session, Heat, R) = tbox_TRRE(R).Text
        For Line = 1 To (NumLines(Session, Heat))
            Comp.OssPos(Session, Heat, Line) = ""
            tbox_Pos(Line).Text = ""
        Next
        xbtn_ViewResults(1).Enabled = False
        xbtn_ViewResults(2).Enabled = False
        btn_SortHeat.Enabled = False
        RegistrateUserInput()
        RacePointsEntered = True
        WriteCompFile(sp_CompFileName)
    End Sub

    ''' <summary>
    ''' Stores an edited PP entry for line R of the displayed heat. Unlike the race and total
    ''' handlers, it leaves positions and buttons alone and does not itself write the comp file;
    ''' instead it calls CloseRaceOrPP with "PP" before registering the input.
    ''' </summary>
    Private Sub Handler_PP_Changed(ByVal Sender As Object, ByVal e As System.EventArgs)
        Dim Code() As String = CType(Sender, TextBox).Name.Split(".")
        Dim Session As Int32
        Dim Heat As Int32
        Dim R As Int32 = Code(0)

        If tbox_PP_ExecuteCode(R) = False Then Exit Sub
        Session = CurrentlyDisplayedSession
        Heat = CurrentlyDisplayedHeat
        tbox_PP(R).Text = VeryfyUserInputOSS(tbox_PP(R).Text)
        Comp.OssPP(Session, Heat, R) = tbox_PP(R).Text
        CloseRaceOrPP("PP", 0)
        RegistrateUserInputPP(Session, Heat, R)
        RacePointsEntered = True
        ' Focus returns to the edited box with the caret at character 9. A TextBox clamps a start
        ' past the text to its end, so shorter entries get the caret after the last character.
        tbox_PP(R).Focus()
        tbox_PP(R).SelectionStart = 9
    End Sub

    Private Sub Handler_TotalsInputChanged(ByVal Sender As Object, ByVal e As System.EventArgs)
        MsgBox("Do not use any more. This is Old Code")
    End Sub

    Private Sub Handler_RaceInputChanged_OLD(ByVal Sender As Object, ByVal e As System.EventArgs)
        Exit Sub
    End Sub

    Private Sub Handler_PP_Changed_OLD(ByVal Sender As Object, ByVal e As System.EventArgs)
        Exit Sub
    End Sub


    ''' <summary>
    ''' Test fill of the race returned by OpenRaceNum2 for the displayed heat, followed by a
    ''' programmatic click on that race's close button. Odd heats get 1, 2, 3 and so on down the
    ''' lines; with tp_SplitPointTesting each step adds another 0.1, giving 1.1, 2.2, 3.3. Even
    ''' heats start at Temp and wrap back to 1 after NumLines.
    ''' </summary>
    Private Sub Handler_btn_TestFill1Race_Click(ByVal Sender As Object, ByVal e As System.EventArgs)
        Dim Heat As Int32
        Dim Temp As Int32
        Dim Value As Double
        Dim Session As Int32
        Temp = 0
        Session = CurrentlyDisplayedSession
        Heat = CurrentlyDisplayedHeat
        Dim R As Int32 = OpenRaceNum2(Session, Heat)
        ' Temp is 0 here, so after the next line it is 1 in every case, whether or not the heat
        ' has any lines.
        If Temp = NumLines(Session, Heat) Then Temp = 0
        Temp = Temp + 1
        If isEvenNumber(Heat) = False Then ' do by race
            For Line = 1 To (NumLines(Session, Heat))
                Value = Value + 1
                If tp_SplitPointTesting = True Then
                    Value = Value + 0.1
                End If
                tbox_RRE(R, Line).Text = Value
                Comp.OssRRE(Session, Heat, R, Line) = Value
            Next
            ' PerformClick runs the close button's Click handler as if it were pressed; it does
            ' nothing while the button is hidden or disabled.
            btn_CloseRace(R).PerformClick()
        Else 'do by team
            Value = Temp
            For Line = 1 To (NumLines(Session, Heat))
                tbox_RRE(R, Line).Text = Value
                Comp.OssRRE(Session, Heat, R, Line) = Value
                If Value = NumLines(Session, Heat) Then Value = 0
                Value = Value + 1
                If tp_SplitPointTesting = True Then
                    Value = Value + 0.1
                End If
            Next
            btn_CloseRace(R).PerformClick()
        End If
        RegistratePanelAutoInput(Session, Heat)
        RacePointsEntered = True
    End Sub

    ''' <summary>
    ''' Fills every race of the displayed heat and closes each one in turn. Odd heats give each race
    ''' 1 to NumLines down the lines. Even heats shift the start by race: with 4 lines race 1 gets
    ''' 1, 2, 3, 4, race 2 gets 2, 3, 4, 1, and race 5 starts over at 1 because Temp wraps after
    ''' NumLines.
    ''' </summary>
    Private Sub Handler_btn_TestFillAllRaces_Click(ByVal Sender As Object, ByVal e As System.EventArgs)
        Dim Heat As Int32
        Dim Temp As Int32
        Dim Value As Double
        Dim Session As Int32
        Temp = 0
        Session = CurrentlyDisplayedSession
        Heat = CurrentlyDisplayedHeat
        If isEvenNumber(Heat) = False Then ' do by race
            For Race = 1 To (OsxNumRaces(Session, Heat))
                ' Value restarts for each race, so every race gets the same run of values.
                Value = 0
                For Line = 1 To (NumLines(Session, Heat))
                    Value = Value + 1
                    If tp_SplitPointTesting = True Then
                        Value = Value + 0.1
                    End If
                    tbox_RRE(Race, Line).Text = Value
                    Comp.OssRRE(Session, Heat, Race, Line) = Value
                Next
                btn_CloseRace(Race).PerformClick()
            Next
        Else 'do by team
            For Race = 1 To (OsxNumRaces(Session, Heat))
                If Temp = NumLines(Session, Heat) Then Temp = 0
                Temp = Temp + 1
                Value = Temp
                If tp_SplitPointTesting = True Then
                    Value = Value + 0.1
                End If
                For Line = 1 To (NumLines(Session, Heat))
                    tbox_RRE(Race, Line).Text = Value
                    Comp.OssRRE(Session, Heat, Race, Line) = Value
                    If Value = NumLines(Session, Heat) Then Value = 0
                    Value = Value + 1
                    If tp_SplitPointTesting = True Then
                        Value = Value + 0.1
                    End If
                Next
                btn_CloseRace(Race).PerformClick()
            Next
        End If
        ' RegistratePanelAutoInput runs once, after all races are filled and closed.
        RegistratePanelAutoInput(Session, Heat)
        RacePointsEntered = True
    End Sub

    Private Sub Handler_btn_TestFill1Race_Click_NOTUSED(ByVal Sender As Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub SetRaceColumnOpen(ByVal S As Int32, ByVal H As Int32, ByVal R As Int32)
        For Line = 1 To (NumLines(S, H))
            tbox_RRE(R, Line).ReadOnly = False
            tbox_RRE(R, Line).TabStop = True
            tbox_RRE(R, Line).BackColor = ColorInputBoxOpen
        Next
        btn_CloseRace(R).Visible = True
        btn_CloseRace(R).Enabled = True
        Comp.OssRS(S, H, R) = RaceStatus.Open
        btn_CloseRace(R).Visible = True
        WriteCompFile(sp_CompFileName)
        tbox_RRE(R, 1).Focus()
    End Sub

    ''' <summary>
    ''' Locks race column R by making its boxes read-only, dropping them from the tab order, greying
    ''' them and hiding its close button. With SetStatus False the stored status in Comp.OssRS is
    ''' left as it is, so the column can be restyled without changing it; the comp file is written
    ''' either way.
    ''' </summary>
    Private Sub SetRaceColumnClose(ByVal S As Int32, ByVal H As Int32, ByVal R As Int32, Optional SetStatus As Boolean = True)
        For Line = 1 To (NumLines(S, H))
            tbox_RRE(R, Line).ReadOnly = True
            tbox_RRE(R, Line).TabStop = False
            tbox_RRE(R, Line).BackColor = ColorInputBoxClosed
        Next
        btn_CloseRace(R).Visible = False
        If SetStatus = True Then
            Comp.OssRS(S, H, R) = RaceStatus.Closed
        End If

        WriteCompFile(sp_CompFileName)
    End Sub

    ''' <summary>
    ''' Looks the same as a closed column; only the status stored when SetStatus is True differs,
    ''' NotOpenedYet rather than Closed.
    ''' </summary>
    Private Sub SetRaceColumnNotOpenedYet(ByVal S As Int32, ByVal H As Int32, ByVal R As Int32, Optional SetStatus As Boolean = True)
        For Line = 1 To (NumLines(S, H))
            tbox_RRE(R, Line).ReadOnly = True
            tbox_RRE(R, Line).TabStop = False
            tbox_RRE(R, Line).BackColor = ColorInputBoxClosed
        Next
        btn_CloseRace(R).Visible = False
        If SetStatus = True Then
            Comp.OssRS(S, H, R) = RaceStatus.NotOpenedYet
        End If

        WriteCompFile(sp_CompFileName)
    End Sub

    Private Sub CheckRaceColumns_OLD(ByVal S As Int32, ByVal H As Int32)
        MsgBox("Entering Sub CheckRaceColumns.")
        Exit Sub
    End Sub

    Private Sub SetRaceColumnOpen_OLD(ByVal S As Int32, ByVal H As Int32, ByVal R As Int32)
        Exit Sub
    End Sub

    Private Sub SetRaceColumnClose_OLD(ByVal S As Int32, ByVal H As Int32, ByVal R As Int32)
        Exit Sub
    End Sub


    ''' <summary>
    ''' Recomputes the sums for line L of heat S,H and stores them in the Comp arrays, writing them
    ''' to the boxes only when S,H is the displayed heat.
    ''' </summary>
    Private Sub AddUpOneLine(ByVal S As Int32, ByVal H As Int32, ByVal L As Int32, ByVal AddType As String) 'AddType = Both or BackGroundOnly - if background then no textboxes are updated
        Dim Race As Int32
        Dim TempR As Single = 0.0F
        If AddType <> "Both" And AddType <> "BackGroundOnly" Then MsgBox("Error in AddUpOneLine, invalied AddType: " & AddType)
        ' The passed AddType is checked only for the message above; it is then replaced by Both or
        ' BackGroundOnly, depending on whether S and H are on screen.
        If S = CurrentlyDisplayedSession And H = CurrentlyDisplayedHeat Then
            AddType = "Both"
        Else
            AddType = "BackGroundOnly"
        End If

        ' Race sums are running totals: Comp.OssRRS for a race holds the sum through that race. An
        ' empty entry leaves that race's sum blank, but the running total carries on, so entries
        ' 3, blank, 5 give sums 3, blank, 8.
        If TotalsOnly = False Then
            TempR = 0.0F
            For Race = 1 To (OsxNumRaces(S, H))
                If Comp.OssRRE(S, H, Race, L) <> "" Then
                    TempR = TempR + Text2Single(Comp.OssRRE(S, H, Race, L))
                    If AddType <> "BackGroundOnly" Then
                        tbox_RRS(Race, L).Text = TempR
                    End If
                    Comp.OssRRS(S, H, Race, L) = TempR
                Else
                    If AddType <> "BackGroundOnly" Then
                        tbox_RRS(Race, L).Text = ""
                    End If
                    Comp.OssRRS(S, H, Race, L) = ""
                End If
            Next
        ElseIf TotalsOnly = True Then
            ' With TotalsOnly, the single entered total takes the place of the race sums.
            TempR = Text2Single(Comp.OssTRRE(S, H, L))
        End If
        ' PP is subtracted, and the result is what OssTotal keeps; CF is added afterwards and only
        ' reaches OssGT. Race sums of 6 with PP 1 give a total of 5, and CF 3 then gives a GT of
        ' 8.
        If OssUsePP(S, H) = True Then
            TempR = TempR - Text2Single(Comp.OssPP(S, H, L))
        End If
        If AddType <> "BackGroundOnly" Then
            tbox_Totals(L).Text = TempR
        End If
        Comp.OssTotal(S, H, L) = TempR
        If hasCF(S) Then
            TempR = TempR + CSng(Comp.OssCF(S, H, L))
        End If
        ' OssGT and the GT box are set only when hasGT holds for the session.
        If hasGT(S) Then
            If AddType <> "BackGroundOnly" Then
                tbox_GT(L).Text = TempR
            End If
            Comp.OssGT(S, H, L) = TempR
        End If

        WriteCompFile(sp_CompFileName)
    End Sub

    ''' <summary>
    ''' Ranks the lines of heat S,H by total into Comp.OssPos, highest first; tied lines share a
    ''' position and the positions after them are skipped. The array has NumLines + 1 slots, and
    ''' lines use indexes 1 and up.
    ''' </summary>
    Private Sub FillInPositions(ByVal S As Int32, ByVal H As Int32)
        Dim L As Int32
        Dim L1 As Int32
        Dim L2 As Int32
        Dim P As Double
        Dim TempPos As Short
        Dim Total(NumLines(S, H)) As Double
        Dim Index As Int32
        ' OssGT is ranked when CFtoFinals is set, in every session after the first; without
        ' CFtoFinals it is ranked only in the second session of a double final. Every other case
        ' ranks OssTotal.
        If CFtoFinals = True Then
            If isFirstSession(S) Then
                For L = 1 To NumLines(S, H)
                    Total(L) = Text2Double(OssTotal(S, H, L))
                Next
            Else
                For L = 1 To NumLines(S, H)
                    Total(L) = Text2Double(OssGT(S, H, L))
                Next
            End If
        ElseIf isSession(S) Or isSemiFinal(S) Then
            For L = 1 To NumLines(S, H)
                Total(L) = Text2Double(OssTotal(S, H, L))
            Next
        ElseIf hasDoubleFinal() = False Then
            For L = 1 To NumLines(S, H)
                Total(L) = Text2Double(OssTotal(S, H, L))
            Next
        ElseIf isFirstDblFinal(S) Then
            For L = 1 To NumLines(S, H)
                Total(L) = Text2Double(OssTotal(S, H, L))
            Next
        Else
            For L = 1 To NumLines(S, H)
                Total(L) = Text2Double(OssGT(S, H, L))
            Next
        End If
        For L1 = 1 To (NumLines(S, H))
            TempPos = -1
            P = -99.0R
            For L2 = 1 To (NumLines(S, H))
                If Total(L2) > P Then P = Total(L2)
            Next
            For L2 = 1 To (NumLines(S, H))
                If Total(L2) = P Then
                    TempPos = TempPos + 1
                    Comp.OssPos(S, H, L2) = L1
                    Total(L2) = -99.0R
                End If
            Next
            ' In VB, a change to the loop variable inside a For loop carries into the next pass,
            ' which is how the positions taken by ties are skipped.
            L1 = L1 + TempPos
        Next
        WriteCompFile(sp_CompFileName)
    End Sub

    'autosave settings

    Private Sub AutoSaveOSS()

    End Sub

    ''' <summary>
    ''' Shows a message and then runs End, which stops the whole application at once, skipping the
    ''' usual form closing.
    ''' </summary>
    Private Sub btn_ConfirmSemiAndFinals_Click(sender As Object, e As EventArgs) Handles btn_ConfirmSemiAndFinals.Click
        MsgBox("Do Not Use 4!!")
        End
    End Sub

    Private Sub ProcessUserInputConfirmSemiAndFinals(ByRef returnStatus As DialogResult)
        Exit Sub
    End Sub


    ''' <summary>
    ''' The button and the panel both open the same switches setup, with the same two False
    ''' arguments.
    ''' </summary>
    Private Sub btn_OssSwitches_Click(sender As Object, e As EventArgs) Handles btn_OssSwitches.Click
        ConfigureOssSwitches(False, False)
    End Sub

    Private Sub pnl_OssSwitches_Click(sender As Object, e As EventArgs) Handles pnl_OssSwitches.Click
        ConfigureOssSwitches(False, False)
    End Sub

    Private Sub ProcessUserInputOssSwitches()

    End Sub

End Class
