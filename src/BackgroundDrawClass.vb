''' <summary>
''' Searches for a good session draw by random local search. CurDraw holds the participant on each
''' line of each heat in each session. Draw234Sessions repeatedly swaps one pair of participants per
''' session and keeps the change, then scores the draw. It copies the draw into BestDrawSoFar
''' whenever the draw beats the best scores so far. Rule 1 counts repeated meetings between the same
''' two participants, and rule 2 counts repeated placements in short heats. Both scorers share List,
''' ListI and the run flags, so each build must come right before its scan.
''' </summary>
Public Class BackgroundDrawClass

    Public DrawType As String '1 - Do not repeat any pair; 2 - do not repeat if possible; 3 - no validation, just draw
    Public DrawNumTot As Integer
    Public EasyHeats As Boolean
    ''' <summary>
    ''' Compared with "1" or "2" after each draw to pick which score leads; any other value means no
    ''' draw is ever copied into BestDrawSoFar.
    ''' </summary>
    Public DrawValidationType As Char
    Public spLogDir As String
    Public spLogFileDrawing As String
    Public spLogFileDrawTest As String

    Public NumSessions As Short
    Public NumHeatsSessions As Short
    ''' <summary>
    ''' Number of lines in each heat, indexed from 1 and shared by every session. Swaps never change
    ''' these counts.
    ''' </summary>
    Public NumLinesSessions() As Short
    ''' <summary>
    ''' Heats with fewer lines than this count as short for rule 2. It also sizes the line dimension
    ''' of BestDrawSoFar.
    ''' </summary>
    Public MaxNumLines As Short
    ''' <summary>
    ''' Indexed as (session, heat, line) from 1, holding participant numbers. The main loop keeps
    ''' mutating it in place, so the best draw must be copied out.
    ''' </summary>
    Public CurDraw(,,) As Integer
    ''' <summary>
    ''' Multipliers applied to counts of participants meeting three or four times (rule 1) or
    ''' landing in short heats three or four times (rule 2). A single repeat always weighs 1.
    ''' </summary>
    Public Weight3times As Integer
    Public Weight4times As Integer
    Public NumTPI As Integer
    Private ThreedDrawStartTime As DateTime
    Private ThreedDrawStopTime As DateTime
    Private ThreedDrawElapsedTime As TimeSpan

    Public LogFileProd As System.IO.StreamWriter
    Public LogFileTest As System.IO.StreamWriter
    ''' <summary>
    ''' Start at 32767 so the first scored draw below that value is always recorded.
    ''' </summary>
    Public BestR1NumSoFar As Integer
    Public BestR2NumSoFar As Integer
    Private NewR1Num As Integer
    Private NewR2Num As Integer

    Private tmp2times As Integer
    Private tmp3times As Integer
    Private tmp4times As Integer

    ''' <summary>
    ''' Last used index of List. Items 1 to ListI are the sorted values, and index 0 holds a 0
    ''' placed before sorting.
    ''' </summary>
    Public ListI As Integer
    Public List As New ArrayList
    Public BestDrawSoFar(,,) As Integer

    Private CurrentTeamsHeat As Integer
    Private spFirstLine As Short = 1
    Private spFirstHeat As Short = 1
    Private FirstSession As Short = 1
    Private TeamFound As Boolean
    ''' <summary>
    ''' Run flags for the scan of sorted List; at most one is True after each step, naming the
    ''' length of the current run of equal values.
    ''' </summary>
    Private Twice As Boolean
    Private ThreeTimes As Boolean
    Private FourTimes = False
    Private CurDrawR1Num_Twice As Short
    Private CurDrawR1Num_ThreeTimes As Short
    Private CurDrawR1Num_FourTimes As Short
    Private CurDrawR2Num_Twice As Short
    Private CurDrawR2Num_ThreeTimes As Short
    Private CurDrawR2Num_FourTimes As Short
    Private DrawNumP As Integer
    Private Partisipant As Short
    Private PercentCounter As Short
    Private R1BD As Short
    Private R2BD As Short
    Private BestDraw As Boolean
    Private BD() As BestDrawNumbers

    ''' <summary>
    ''' One known good draw: the line count of each heat and its two scores.
    ''' </summary>
    Private Structure BestDrawNumbers
        Public Lines() As Short
        Public R1Num As Short
        Public R2Num As Short
    End Structure

    ''' <summary>
    ''' Runs DrawNumTot iterations of swap, score and compare, logging start and end details. It
    ''' then closes both logs and raises DrawComplete with the best draw found. Before the call,
    ''' CurDraw must hold a full starting draw and the counts, weights and log paths must be set.
    ''' </summary>
    Public Sub Draw234Sessions()

        BestDraw = False

        If BestDraw Then LoadBestDrawNumbers(R1BD, R2BD)

        LogFileProd = System.IO.File.CreateText(spLogDir & spLogFileDrawing)
        LogFileTest = System.IO.File.CreateText(spLogDir & spLogFileDrawTest)

        ' Sized from the counts, so indices start at 1 like CurDraw; entries beyond a heat's line
        ' count stay 0.
        ReDim BestDrawSoFar(NumSessions, NumHeatsSessions, MaxNumLines)
        PercentCounter = 0

        BestR1NumSoFar = 32767
        BestR2NumSoFar = 32767

        Dim u, i, Weigth, Counter As Integer

        If Not BestDraw Then
            ' "/" returns a Double that is rounded up to the Integer, so status is raised about every
            ' 1% of the draws and never more than 100 times. Example: 250000 draws give 2500. With
            ' no draws this is 0, and since Counter only reaches 0 by reset, no status events are raised.
            Weigth = CInt(Math.Ceiling(DrawNumTot / 100))
            Counter = 0
        Else
            Weigth = 10000
            Counter = 0
        End If

        ThreedDrawStartTime = Now

        Dim LinesString As String = ""
        For i = 1 To NumHeatsSessions
            LinesString = LinesString & CStr(NumLinesSessions(i)) & " "
        Next

        LogDrawProd("Num Scheduled Draws: " & PrepareNumForPrint(DrawNumTot, False, True, 14))
        LogDrawProd("")
        LogDrawProd("Num Teams/Pairs/Individuals: " & NumTPI)
        LogDrawProd("Sessions: " & NumSessions & ", Heats: " & NumHeatsSessions & ", Number of Lines: " & LinesString)
        LogDrawProd("")
        LogDrawProd("")
        LogDrawProd("Starting: " & TimeOfDay)
        LogDrawProd("")

        ' Seeds Rnd from the system timer; it is reseeded at each status step too.
        Randomize()

        For u = 1 To DrawNumTot

            DrawNumP = u
            'Now we draw
            Swop_All_Sessions_Once()

            Rule1_ValidateList()

            If EasyHeats Then
                Rule2_ValidateList()
            Else
                ' Without EasyHeats the rule 2 score is forced to 0, so rule 1 alone decides and
                ' the rule 2 breakdown logs as zeros.
                NewR2Num = 0
                CurDrawR2Num_Twice = 0
                CurDrawR2Num_ThreeTimes = 0
                CurDrawR2Num_FourTimes = 0
            End If

            If Not BestDraw Then
                'Now let's see if this is the best one so far
                Select Case DrawValidationType
                    Case "1"
                        Find_Best_Draw_Rule1()
                    Case "2"
                        Find_Best_Draw_Rule2()
                End Select

                Counter = Counter + 1
                If Counter = Weigth Then
                    Counter = 0
                    PercentCounter = PercentCounter + 1
                    RaiseEvent DisplayStatus(PercentCounter, u)
                    Randomize()
                End If

            Else
                ' Here we finish if we got the best draw we already know.
                If NewR1Num <= R1BD And NewR2Num <= R2BD Then
                    MsgBox("We have found the Best Draw: " & NewR1Num & " / " & NewR2Num)
                End If
                Counter = Counter + 1
                If Counter = Weigth Then
                    Counter = 0
                    RaiseEvent DisplayStatusBD(u)
                    Randomize()
                End If

            End If

        Next

        ThreedDrawStopTime = Now
        ThreedDrawElapsedTime = CType(ThreedDrawStopTime.Subtract(ThreedDrawStartTime), TimeSpan)

        LogDrawProd("")
        LogDrawProd("Total randome Draws processed: " & PrepareNumForPrint(DrawNumTot, False, True, 14))
        LogDrawProd("Total time used:                               " & ThreedDrawElapsedTime.Days & " days," & ThreedDrawElapsedTime.Hours & " hours," & ThreedDrawElapsedTime.Minutes & " minutes," & ThreedDrawElapsedTime.Seconds & " seconds," & ThreedDrawElapsedTime.Milliseconds & " milliseconds.")

        LogFileProd.Close()
        LogFileTest.Close()

        RaiseEvent DrawComplete(BestDrawSoFar)

    End Sub

    ''' <summary>
    ''' Fills List with every participant who shares CurrentTeam's heat in each session, then sorts
    ''' it. Session 1 uses InitialHeat directly, and later sessions search for the heat holding the
    ''' team. Someone met in two sessions therefore appears twice. Sessions 3 and 4 are read only
    ''' when NumSessions exceeds 2 or 3, and session 2 is always read.
    ''' </summary>
    Public Sub Rule1_BuildList(ByVal CurrentTeam As Integer, ByVal InitialHeat As Integer)

        Dim Heat, Line As Byte

        List.Clear()
        ' Index 0 gets a 0 so values start at index 1 for the scan in Rule1_ValidateList.
        List.Add(0)

        CurrentTeamsHeat = InitialHeat
        For Line = spFirstLine To NumLinesSessions(CurrentTeamsHeat)
            If CurrentTeam <> CurDraw(1, CurrentTeamsHeat, Line) Then
                List.Add(CurDraw(1, CurrentTeamsHeat, Line))
            End If
        Next

        ' If the team is not found in this session, CurrentTeamsHeat keeps the previous session's
        ' heat, and that heat's members are added instead.
        TeamFound = False
        For Heat = spFirstHeat To NumHeatsSessions
            For Line = spFirstLine To NumLinesSessions(Heat)
                If CurrentTeam = CurDraw(2, Heat, Line) Then
                    CurrentTeamsHeat = Heat 'Remember the heat of this team in this session
                    TeamFound = True
                    Exit For
                End If
            Next
            If TeamFound Then Exit For
        Next

        For Line = spFirstLine To NumLinesSessions(CurrentTeamsHeat)
            If CurrentTeam <> CurDraw(2, CurrentTeamsHeat, Line) Then
                List.Add(CurDraw(2, CurrentTeamsHeat, Line))
            End If
        Next

        If NumSessions > 2 Then

            TeamFound = False
            For Heat = spFirstHeat To NumHeatsSessions
                For Line = spFirstLine To NumLinesSessions(Heat)
                    If CurrentTeam = CurDraw(3, Heat, Line) Then
                        CurrentTeamsHeat = Heat 'Remember the heat of this team in this session
                        TeamFound = True
                        Exit For
                    End If
                Next
                If TeamFound Then Exit For
            Next

            For Line = spFirstLine To NumLinesSessions(CurrentTeamsHeat)
                If CurrentTeam <> CurDraw(3, CurrentTeamsHeat, Line) Then
                    List.Add(CurDraw(3, CurrentTeamsHeat, Line))
                End If
            Next

        End If

        If NumSessions > 3 Then

            TeamFound = False
            For Heat = spFirstHeat To NumHeatsSessions
                For Line = spFirstLine To NumLinesSessions(Heat)
                    If CurrentTeam = CurDraw(4, Heat, Line) Then
                        CurrentTeamsHeat = Heat 'Remember the heat of this team in this session
                        TeamFound = True
                        Exit For
                    End If
                Next
                If TeamFound Then Exit For
            Next

            For Line = spFirstLine To NumLinesSessions(CurrentTeamsHeat)
                If CurrentTeam <> CurDraw(4, CurrentTeamsHeat, Line) Then
                    List.Add(CurDraw(4, CurrentTeamsHeat, Line))
                End If
            Next

        End If

        Try
            List.Sort()
        Catch tops As Exception
            MsgBox(tops.Message)
        End Try

        ListI = List.Count - 1

    End Sub

    ''' <summary>
    ''' Scores rule 1 by building the meeting list for every participant of session 1 and counting
    ''' runs of equal neighbours. Every meeting is seen from both participants, so each count is
    ''' doubled and halved at the end.
    ''' </summary>
    Public Sub Rule1_ValidateList()

        Dim Heat, Line, i As Integer

        CurDrawR1Num_Twice = 0
        CurDrawR1Num_ThreeTimes = 0
        CurDrawR1Num_FourTimes = 0

        For Heat = spFirstHeat To NumHeatsSessions
            For Line = spFirstLine To NumLinesSessions(Heat)
                Partisipant = CurDraw(1, Heat, Line)
                Rule1_BuildList(Partisipant, Heat)

                Twice = False ' Resetting
                ThreeTimes = False
                FourTimes = False

                ' A run grows one step per equal neighbour. For a run of three (7,7,7), Twice
                ' gives +1, then ThreeTimes gives +1 and Twice gives -1, leaving one three-times
                ' and no twice. A run of four similarly turns its three-times into one four-times.
                For i = 1 To ListI - 1
                    If List.Item(i) = List.Item(i + 1) Then
                        If ThreeTimes Then
                            FourTimes = True
                            ThreeTimes = False
                        ElseIf Twice Then
                            ThreeTimes = True
                            Twice = False
                        Else
                            Twice = True
                        End If
                    Else
                        Twice = False
                        ThreeTimes = False
                        FourTimes = False
                    End If

                    If FourTimes Then
                        CurDrawR1Num_FourTimes = CurDrawR1Num_FourTimes + 1
                        CurDrawR1Num_ThreeTimes = CurDrawR1Num_ThreeTimes - 1
                    ElseIf ThreeTimes Then
                        CurDrawR1Num_ThreeTimes = CurDrawR1Num_ThreeTimes + 1
                        CurDrawR1Num_Twice = CurDrawR1Num_Twice - 1
                    ElseIf Twice Then
                        CurDrawR1Num_Twice = CurDrawR1Num_Twice + 1
                    End If
                Next

            Next
        Next

        ' Because each pair is counted from both sides, an odd total shows the two views of the
        ' draw disagree.
        If CurDrawR1Num_Twice Mod 2 <> 0 Then MsgBox("Result for Rule 1 (Twice) is ODD!!!!")
        If CurDrawR1Num_ThreeTimes Mod 2 <> 0 Then MsgBox("Result for Rule 1 (ThreeTimes) is ODD!!!!")

        ' Example: teams 3 and 7 share heats in sessions 1 and 2. That gives Twice = 2 (once from
        ' each side) and contributes 1. The "/" yields a Double that is rounded into the Integer.
        NewR1Num = CurDrawR1Num_Twice / 2 + Weight3times * (CurDrawR1Num_ThreeTimes / 2) + Weight4times * (CurDrawR1Num_FourTimes / 2)

    End Sub

    ''' <summary>
    ''' Collects every placement on a short heat across all sessions and sorts it. A participant put
    ''' in short heats in two sessions appears twice.
    ''' </summary>
    Public Sub Rule2_BuildList()

        Dim Session, Heat As Integer, Line As Short

        List.Clear()
        List.Add(0)

        For Session = FirstSession To NumSessions
            For Heat = spFirstHeat To NumHeatsSessions
                If NumLinesSessions(Heat) < MaxNumLines Then
                    For Line = spFirstLine To NumLinesSessions(Heat)
                        List.Add(CurDraw(Session, Heat, Line))
                    Next
                End If
            Next
        Next

        Try
            List.Sort()
        Catch tops As Exception
            MsgBox(tops.Message)
        End Try

        ListI = List.Count - 1

    End Sub

    ''' <summary>
    ''' Scores rule 2 with the same run scan as rule 1 but without halving, because each placement
    ''' is listed once. Example: team 5 in a short heat in sessions 1 and 3 adds 1 to Twice.
    ''' </summary>
    Public Sub Rule2_ValidateList()

        Dim i As Integer

        CurDrawR2Num_Twice = 0
        CurDrawR2Num_ThreeTimes = 0
        CurDrawR2Num_FourTimes = 0

        Rule2_BuildList()

        Twice = False ' Resetting
        ThreeTimes = False
        FourTimes = False

        For i = 1 To ListI - 1
            If List.Item(i) = List.Item(i + 1) Then
                If ThreeTimes Then
                    FourTimes = True
                    ThreeTimes = False
                ElseIf Twice Then
                    ThreeTimes = True
                    Twice = False
                Else
                    Twice = True
                End If
            Else
                Twice = False
                ThreeTimes = False
                FourTimes = False
            End If

            If FourTimes Then
                CurDrawR2Num_FourTimes = CurDrawR2Num_FourTimes + 1
                CurDrawR2Num_ThreeTimes = CurDrawR2Num_ThreeTimes - 1
            ElseIf ThreeTimes Then
                CurDrawR2Num_ThreeTimes = CurDrawR2Num_ThreeTimes + 1
                CurDrawR2Num_Twice = CurDrawR2Num_Twice - 1
            ElseIf Twice Then
                CurDrawR2Num_Twice = CurDrawR2Num_Twice + 1
            End If
        Next

        NewR2Num = CurDrawR2Num_Twice + Weight3times * CurDrawR2Num_ThreeTimes + Weight4times * CurDrawR2Num_FourTimes

    End Sub


    ''' <summary>
    ''' Compares draws by rule 1 score first and uses rule 2 only to break ties. Strict "&lt;" keeps
    ''' the earlier draw on a full tie.
    ''' </summary>
    Public Sub Find_Best_Draw_Rule1()

        If NewR1Num < BestR1NumSoFar Then
            BetterDrawFound("1")
        ElseIf NewR1Num = BestR1NumSoFar Then
            If NewR2Num < BestR2NumSoFar Then BetterDrawFound("1")
        End If

    End Sub

    ''' <summary>
    ''' Same comparison as Find_Best_Draw_Rule1 with the two scores swapped in priority.
    ''' </summary>
    Public Sub Find_Best_Draw_Rule2()

        If NewR2Num < BestR2NumSoFar Then
            BetterDrawFound("2")
        ElseIf NewR2Num = BestR2NumSoFar Then
            If NewR1Num < BestR1NumSoFar Then BetterDrawFound("2")
        End If

    End Sub

    Private Sub XFind_Best_Draw_BalancedX()

    End Sub


    ''' <summary>
    ''' Copies CurDraw element by element because CurDraw keeps changing on later iterations. It
    ''' then stores the new best scores and logs the draw.
    ''' </summary>
    Private Sub BetterDrawFound(ByVal DrawType As Char)

        Dim s, h, l As Short

        For s = 1 To NumSessions
            For h = 1 To NumHeatsSessions
                For l = 1 To NumLinesSessions(h)
                    BestDrawSoFar(s, h, l) = CurDraw(s, h, l)
                Next
            Next
        Next

        BestR1NumSoFar = NewR1Num
        BestR2NumSoFar = NewR2Num

        LogTheDraw(DrawNumP, BestR1NumSoFar, BestR2NumSoFar, BestDrawSoFar)

    End Sub


    ''' <summary>
    ''' Swaps one random line between two heats in every session, so each heat keeps its line count
    ''' and each session keeps the same participants. With more than two heats the pair moves to the
    ''' next adjacent heats for each session. Example with 3 heats and HeatA = 3: session 1 swaps
    ''' heats 3/1, session 2 swaps 1/2, and session 3 swaps 2/3.
    ''' </summary>
    Public Sub Swop_All_Sessions_Once()

        Dim Session As Byte
        Dim Line1, Line2, Tmp As Short
        Dim HeatA, HeatB As Short

        If NumHeatsSessions = 2 Then
            HeatA = 1
            HeatB = 2
        Else

            HeatA = Draw(NumHeatsSessions)

            If HeatA + 1 <= NumHeatsSessions Then
                HeatB = HeatA + 1
            Else
                ' Wraps to heat 1; with a single heat, HeatA and HeatB are both 1 and the swap
                ' stays within that heat.
                HeatB = 1
            End If

        End If


        For Session = 1 To NumSessions

            Line1 = Draw(NumLinesSessions(HeatA))
            Line2 = Draw(NumLinesSessions(HeatB))

            Tmp = CurDraw(Session, HeatA, Line1)
            CurDraw(Session, HeatA, Line1) = CurDraw(Session, HeatB, Line2)
            CurDraw(Session, HeatB, Line2) = Tmp

            If NumHeatsSessions > 2 Then
                HeatA = HeatB
                If HeatB + 1 <= NumHeatsSessions Then
                    HeatB = HeatB + 1
                Else
                    HeatB = 1
                End If
            End If

        Next

    End Sub

    ''' <summary>
    ''' Returns a whole number from 1 to X: Rnd is in [0,1), so X*Rnd()+1 lies in [1, X+1) and Int
    ''' drops the fraction. If rounding ever yields X+1, it is pulled back to X.
    ''' </summary>
    Public Function Draw(ByVal X As Integer) As Integer

        Draw = Int(X * Rnd() + 1)
        If Draw > X Then Draw = Draw - 1

    End Function

    Private Sub LogDrawProd(ByVal LogLine As String)

        LogFileProd.WriteLine(LogLine)

    End Sub

    ''' <summary>
    ''' Writes to both logs.
    ''' </summary>
    Private Sub LogDrawTest(ByVal LogLine As String)

        LogFileProd.WriteLine(LogLine)
        LogFileTest.WriteLine(LogLine)

    End Sub

    ''' <summary>
    ''' Logs the draw number, best scores and the counts behind them. Rule 1 counts are halved as in
    ''' the score, and rule 2 counts are raw. It adds elapsed time, then one row per session with
    ''' heats separated by " - ".
    ''' </summary>
    Private Sub LogTheDraw(ByVal DrawNum As Integer, ByVal BestR1 As Integer, ByVal BestR2 As Integer, ByVal TheDraw(,,) As Integer)

        Dim Session, Heat, Line As Byte
        Dim DrawLine As String

        Dim LocalCurDrawR1Num_Twice As Short = CurDrawR1Num_Twice / 2
        Dim LocalCurDrawR1Num_ThreeTimes As Short = CurDrawR1Num_ThreeTimes / 2
        Dim LocalCurDrawR1Num_FourTimes As Short = CurDrawR1Num_FourTimes / 2

        Dim tmp1 As Short = CurDrawR2Num_Twice
        Dim tmp2 As Short = CurDrawR2Num_ThreeTimes
        Dim tmp3 As Short = CurDrawR2Num_FourTimes

        Dim ElapsedSeconds As Integer = Now.Subtract(ThreedDrawStartTime).Seconds
        Dim ElapsedMinutes As Integer = Now.Subtract(ThreedDrawStartTime).Minutes
        Dim ElapsedHours As Integer = Now.Subtract(ThreedDrawStartTime).Hours
        Dim ElapsedDays As Integer = Now.Subtract(ThreedDrawStartTime).Days


        LogDrawProd(PrepareNumForPrint(DrawNum, True, True, 12) & " -- " & PrepareNumForPrint(BestR1, True, False, 5) & "/" & PrepareNumForPrint(BestR2, True, False, 5) & " --- (" & LocalCurDrawR1Num_Twice & " / " & LocalCurDrawR1Num_ThreeTimes & " / " & LocalCurDrawR1Num_FourTimes & ") ---- (" & tmp1 & " / " & tmp2 & " / " & tmp3 & ") ---- (" & ElapsedDays & " days, " & ElapsedHours & " hours, " & ElapsedMinutes & " min, " & ElapsedSeconds & " sec) ------------- Better Draw Found")

        For Session = 1 To NumSessions
            DrawLine = "                              " 'The spaces are here on purpose to allign better in printing
            For Heat = 1 To NumHeatsSessions
                For Line = 1 To NumLinesSessions(Heat)
                    DrawLine = DrawLine & PrepareNumForPrint(TheDraw(Session, Heat, Line), True, False, 3) & " "
                Next
                DrawLine = DrawLine & " - "
            Next
            LogDrawProd(DrawLine)
        Next

        LogDrawProd("")

    End Sub

    ''' <summary>
    ''' Returns target scores through R1 and R2. The main loop compares each draw's scores against
    ''' these targets when BestDraw is set.
    ''' </summary>
    Private Sub LoadBestDrawNumbers(ByRef R1 As Short, ByRef R2 As Short)

        ReDim BD(10)
        ReDim BD(1).Lines(3)

        BD(1).Lines(1) = 5
        BD(1).Lines(2) = 4
        BD(1).Lines(3) = 4
        BD(1).R1Num = 14
        BD(1).R2Num = 10

        R1 = 10
        R2 = 10

    End Sub

    ''' <summary>
    ''' Raised once at the end with BestDrawSoFar, whose unused line slots hold 0.
    ''' </summary>
    Public Event DrawComplete(ByVal BestDrawSoFar(,,) As Integer)
    ''' <summary>
    ''' PercentCounter rises by one each time Weigth draws pass, so it tracks the approximate
    ''' percentage done.
    ''' </summary>
    Public Event DisplayStatus(ByVal PercentCounter As Short, ByVal DrawNum As Integer)
    Public Event DisplayStatusBD(ByVal DrawNum As Integer)

End Class
