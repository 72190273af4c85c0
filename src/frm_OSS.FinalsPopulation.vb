' Ranks each completed session or semi-final, then uses those rankings to fill the draw of the
' next round, the semi-finals, the finals and a B-final. FindSessionResults fills SesPreResUnitID
' and SesPreResPoints, which are shared across calls, and SesSeedingUnitID/SesSeedingPoints, and
' it must run for a session before any routine that reads them. The populate routines may put
' "uTB" in a draw slot whose unit is in an unprocessed tie-break group. PopulateTPIFinalNames6
' later writes the group's units into those slots. Every routine that changes the competition ends
' by saving the competition file, and most also push the live stream.
Partial Public Class frm_OSS
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Ranked seeding list for the session last passed to FindSessionResults, indexed from 1; it is
    ''' rebuilt empty on each call and read by PopulateSeedingNextSession.
    ''' </summary>
    Private SesSeedingUnitID() As String
    Private SesSeedingPoints() As Double

    'TB INFO

#Region " Sessions "


    ''' <summary>
    ''' Builds the ranking of session S in SesPreResUnitID/SesPreResPoints(S, slot), ordered by
    ''' descending points. For a final, or an EF session when CFtoFinals is set, the ranking is
    ''' instead reordered heat by heat to match the finals layout.
    ''' </summary>
    Private Sub FindSessionResults(ByVal S As Integer)
        ' While loading, the TBeF information box further down is suppressed.
        Dim IsLoading As Boolean = sp_FormIsLoading(6)
        Dim j As Integer, i As Integer, t As Integer

        ' Preserve keeps the rankings of earlier sessions. VB lets only the last dimension change
        ' under Preserve, so TotNumSessions must not change once these arrays exist.
        ReDim Preserve SesPreResUnitID(Comp.TotNumSessions, Comp.MaxUsedTPIs)
        ReDim Preserve SesPreResPoints(Comp.TotNumSessions, Comp.MaxUsedTPIs)
        ' Without Preserve the seeding arrays start empty for each session; slot 0 is unused and
        ' slots 1..NumTPI(S) are filled.
        ReDim SesSeedingUnitID(Comp.NumTPI(S))
        ReDim SesSeedingPoints(Comp.NumTPI(S))

        ' Records the highest session index that has had a ranking built; the value is only ever
        ' raised.
        If Comp.SesPreResCreated < S Then Comp.SesPreResCreated = S
        If Comp.isSession(S) = True Or Comp.isSemiFinal(S) = True Then
            ' EF sessions with CFtoFinals fall through to the finals branch below, which orders
            ' them like the finals.
            If Comp.isEF(S) And Comp.CFtoFinals = True Then
                'Done in following code
            Else
                t = 0
                For j = spFirstHeat To Comp.NumHeats(S)
                    For i = spFirstLine To Comp.NumLines(S, j)
                        t = t + 1
                        SesPreResUnitID(S, t) = Comp.Draw(S, j, i)
                        SesSeedingUnitID(t) = Comp.Draw(S, j, i)
                        ' The first session and semi-finals rank on their own total, while later
                        ' sessions rank on the grand total carried over from earlier sessions.
                        If Comp.isFirstSession(S) = True Or Comp.isSemiFinal(S) = True Then
                            SesPreResPoints(S, t) = Text2Double(Comp.OssTotal(S, j, i, False))
                            SesSeedingPoints(t) = Text2Double(Comp.OssTotal(S, j, i, False))
                        Else
                            SesPreResPoints(S, t) = Text2Double(Comp.OssGT(S, j, i, False))
                            SesSeedingPoints(t) = Text2Double(Comp.OssGT(S, j, i, False))
                        End If
                    Next
                Next
                ' Bubble sort, descending by points, over slots 1..NumTPI(S); units move with
                ' their points. The strict < leaves equal points in draw order, e.g. 30, 45, 45
                ' becomes 45 (slot 2), 45 (slot 3), 30.
                Dim xx As Boolean = False
                While xx = False
                    xx = True
                    For t = 1 To Comp.NumTPI(S) - 1
                        If SesPreResPoints(S, t) < SesPreResPoints(S, t + 1) Then
                            xx = False
                            Dim d1 As Double = SesPreResPoints(S, t)
                            Dim d2 As Double = SesPreResPoints(S, t + 1)
                            SesPreResPoints(S, t) = d2
                            SesPreResPoints(S, t + 1) = d1
                            Dim tx1 As String = SesPreResUnitID(S, t)
                            Dim tx2 As String = SesPreResUnitID(S, t + 1)
                            SesPreResUnitID(S, t) = tx2
                            SesPreResUnitID(S, t + 1) = tx1
                        End If
                    Next
                End While

                ' The same sort applied to the seeding copy, so both lists start in identical
                ' order before count-back runs.
                xx = False
                While xx = False
                    xx = True
                    For t = 1 To Comp.NumTPI(S) - 1
                        If SesSeedingPoints(t) < SesSeedingPoints(t + 1) Then
                            xx = False
                            Dim d1 As Double = SesSeedingPoints(t)
                            Dim d2 As Double = SesSeedingPoints(t + 1)
                            SesSeedingPoints(t) = d2
                            SesSeedingPoints(t + 1) = d1
                            Dim tx1 As String = SesSeedingUnitID(t)
                            Dim tx2 As String = SesSeedingUnitID(t + 1)
                            SesSeedingUnitID(t) = tx2
                            SesSeedingUnitID(t + 1) = tx1
                        End If
                    Next
                End While

                ' Count-back resolves ties in the results ranking. The seeding list is only
                ' re-resolved when a following session exists, or CFtoFinals is set, and that
                ' session has not started yet.
                ExecuteCountBackSessionSeedingHeat("Session", S, 0, False, IsLoading)
                'Now PUT THE SORTED VALUES IN THEIR PLACES
                If (Comp.isSession(S + 1) Or Comp.CFtoFinals = True) AndAlso Comp.SessionStarted(S + 1) = False Then _
                    ExecuteCountBackSessionSeedingHeat("Seeding", S, 0, False, IsLoading)
            End If
        End If


        Dim LastFinalHeat As Integer
        ' Finals branch: slots follow the heats of the final, and each heat's slots are sorted on
        ' their own instead of across the whole field.
        If Comp.isFinal(S) Or (Comp.isEF(S) And Comp.CFtoFinals = True) Then
            'ORDERS SESS TO THE SAME ORDER AS THE FINALS
            If Comp.isFinal(S) Then
                ' LastFinalHeat holds a session index; its heat and line counts give the layout
                ' used to read session S.
                LastFinalHeat = Comp.FirstFinal()
            ElseIf Comp.isEF(S) And Comp.CFtoFinals = True Then
                LastFinalHeat = Comp.NumSessions
            ElseIf tpAutoTest Then
                MsgBox("Internal error in FindSessionResults2.")
            End If
            ' Tie-break position (TBe) and tie-break group (FGe) per slot, sized to the ranking's
            ' slot dimension so they index in step with SesPreResUnitID.
            Dim TBe(SesPreResUnitID.GetUpperBound(1)) As Integer
            Dim FGe(SesPreResUnitID.GetUpperBound(1)) As Integer
            t = 0
            For j = spFirstHeat To Comp.NumHeats(LastFinalHeat)
                For i = spFirstLine To Comp.NumLines(LastFinalHeat, j)
                    t = t + 1
                    SesPreResUnitID(S, t) = Comp.Draw(S, j, i)
                    ' TBeFPos and TBeFGroup are read by heat and line, then moved with the unit
                    ' during every swap below.
                    TBe(t) = GPC_StrToInt(Comp.TBeFPos(j, i))
                    FGe(t) = GPC_StrToInt(Comp.TBeFGroup(j, i))
                    If Comp.hasGT(S) = True Then
                        ' A session with a grand total is ranked on it; otherwise its own total is
                        ' used.
                        SesPreResPoints(S, t) = Text2Double(Comp.OssGT(S, j, i, False))
                    Else
                        SesPreResPoints(S, t) = Text2Double(Comp.OssTotal(S, j, i, False))
                    End If
                Next
            Next
            'OK NOW HAVE TBe

            'Put tpi's into the same order as the final

            Dim tx1 As String, tx2 As String, t1 As Integer, t2 As Integer
            Dim fx As Integer = 1

            ' t counts the slots of earlier heats, so each heat sorts only its own block of slots.
            t = 0
            For j = spFirstHeat To Comp.NumHeats(S)
                Dim xx As Boolean = False
                While xx = False
                    xx = True
                    ' The loop runs to NumLines-2 because each pass compares i with i+1, which
                    ' covers all NumLines slots of the heat. For example, with spFirstLine 1, t 8
                    ' and 8 lines, slots 9..16 are sorted.
                    For i = spFirstLine + t To spFirstLine + t + (Comp.NumLines(S, j) - 2)
                        ' Descending by points within the heat; unit, TBe and FGe all swap
                        ' together so they stay aligned.
                        If SesPreResPoints(S, i) < SesPreResPoints(S, i + 1) Then
                            xx = False
                            t1 = TBe(i)
                            t2 = TBe(i + 1)
                            TBe(i) = t2
                            TBe(i + 1) = t1

                            t1 = FGe(i)
                            t2 = FGe(i + 1)
                            FGe(i) = t2
                            FGe(i + 1) = t1

                            tx1 = SesPreResUnitID(S, i)
                            tx2 = SesPreResUnitID(S, i + 1)
                            SesPreResUnitID(S, i) = tx2
                            SesPreResUnitID(S, i + 1) = tx1

                            Dim d1 As Double = SesPreResPoints(S, i)
                            Dim d2 As Double = SesPreResPoints(S, i + 1)
                            SesPreResPoints(S, i) = d2
                            SesPreResPoints(S, i + 1) = d1

                        End If
                    Next
                End While

                'Sort Order the tpi's so that they have the correct position
                t = t + Comp.NumLines(S, j)

                ' The first final of a double final keeps the plain points order and skips the TBe
                ' regrouping.
                If Comp.hasDoubleFinal = True AndAlso Comp.isFirstDblFinal(S) = True Then
                Else

                    If Comp.isEF(S) = False Then MsgBox("Internal Error in FindSessionResults2.")

                    ' Only heats flagged in TBeF are reordered by tie-break position.
                    If Comp.isEF(S) And Comp.TBeF(j) Then
                        If IsLoading = False Then MsgBox("Using TBeF values to Resolve the Final Summaries" _
                                    & " (S" & S & " H" & j & ")", MsgBoxStyle.Information, _
                                    "Using TBeF values to Resolve the Final Summaries" & " (S" & S & " H" & j & ")")
                        'JUST TBE ORDER

                        Dim fp As Integer = fx
                        Dim FG As Integer
                        Dim TBeSstart As Integer = 0
                        Dim TBeSFinish As Integer = 0
                        ' Scans the heat's slots fx..fx+NumLines-1 for runs of equal positive FGe.
                        ' For example, FGe 0,3,3,3,0 at slots 1..5 gives a group from slot 2 to 4,
                        ' which is then sorted by TBe.
                        While fp <= fx + Comp.NumLines(S, j) - 1
                            If FGe(fp) > 0 Then
                                FG = FGe(fp)
                                TBeSstart = fp
                                While fp <= fx + Comp.NumLines(S, j) - 1 AndAlso FG = FGe(fp)
                                    fp = fp + 1
                                End While
                                ' The inner loop stops one slot past the group, so step back to
                                ' its last member before sorting.
                                fp = fp - 1
                                TBeSFinish = fp
                                xx = False
                                While xx = False
                                    xx = True
                                    For i = TBeSstart To TBeSFinish - 1
                                        ' Ascending TBe, so tie-break position 1 takes the first
                                        ' slot of the group.
                                        If TBe(i) > TBe(i + 1) Then
                                            xx = False
                                            t1 = TBe(i)
                                            t2 = TBe(i + 1)
                                            TBe(i) = t2
                                            TBe(i + 1) = t1

                                            t1 = FGe(i)
                                            t2 = FGe(i + 1)
                                            FGe(i) = t2
                                            FGe(i + 1) = t1

                                            tx1 = SesPreResUnitID(S, i)
                                            tx2 = SesPreResUnitID(S, i + 1)
                                            SesPreResUnitID(S, i) = tx2
                                            SesPreResUnitID(S, i + 1) = tx1
                                        End If
                                    Next
                                End While
                            End If
                            ' Moves past either a slot with no group or the last member of the
                            ' group just sorted.
                            fp = fp + 1
                        End While

                    End If
                End If

                ' fx advances to the first slot of the next heat, the same way t does.
                fx = fx + Comp.NumLines(S, j)
            Next j

        End If  'isFinal(S)) then


        ' Saves the competition whatever branch was taken, including when S is none of the handled
        ' kinds.
        WriteCompFile(sp_CompFileName)

    End Sub
#End Region

#Region " Semi Finals "
    'NOT NOW USED
    Private Sub PopulateTPISemiFinalNames_OLD()
        'introduced with tpi based tbs


    End Sub
    'Most recent version but with no more than 2 semi-finals

    'tpi based tbs only
    Private Sub PopulateTPISemiFinalNames5()
        ' Refuses to re-draw once the semi-finals are running, so a draw in progress is not
        ' overwritten.
        If Comp.SemiFinalsStarted = True Then
            If tpAutoTest Then MsgBox("Error in PopulateTPISemiFinalNames. Semi-Finals has started. Can not be populated.")
            Exit Sub
        End If
        Dim j As Integer, xP As Integer, i As Integer
        Dim MaxSFHeat As Integer = 0
        ' Finds the largest heat of the first semi-final, so the position loop below reaches every
        ' line.
        For j = 1 To Comp.NumHeats(Comp.FirstSemiFinal)
            If MaxSFHeat < Comp.NumLines(Comp.FirstSemiFinal, j) Then MaxSFHeat = Comp.NumLines(Comp.FirstSemiFinal, j)
        Next
        Dim xx As Integer = 0
        ' Deals the ranking of the last session across heats position by position. With 2 heats,
        ' rank 1 goes to H1 L1, rank 2 to H2 L1 and rank 3 to H1 L2. A heat with fewer lines is
        ' skipped once its lines run out.
        For xP = 1 To MaxSFHeat
            For j = 1 To Comp.NumHeats(Comp.FirstSemiFinal)
                If xP <= Comp.NumLines(Comp.FirstSemiFinal, j) Then
                    xx = xx + 1
                    Comp.Draw(Comp.FirstSemiFinal, j, xP) = SesPreResUnitID(Comp.LastSession, xx)
                End If
            Next
        Next

        ' Units in group 1 of tie-break panel 1 become "uTB" while that group is unprocessed,
        ' holding their places until the tie is resolved.
        If TB_Exists(1) = True Then
            For j = 1 To Comp.NumHeats(Comp.FirstSemiFinal)
                For xP = 1 To Comp.NumLines(Comp.FirstSemiFinal, j)
                    For i = 1 To TB_NumTPIinGroups(1, 1)
                        If Comp.Draw(Comp.FirstSemiFinal, j, xP) = TB_UnitID(1, 1, i) Then
                            If TB_Processed(1, 1) = False Then
                                Comp.Draw(Comp.FirstSemiFinal, j, xP) = "uTB"
                            End If
                        End If
                    Next
                Next
            Next
        End If

        UploadLiveStream1()
        WriteCompFile(sp_CompFileName)

        If tpAutoTest = False Then
            Dim Msg(4) As String
            Msg(0) = "Semi-Finals must be opened manually."
            Msg(1) = "From this version of SyveVel, Semi-Finals can be run simultaneously." & vbCr & vbCr
            Msg(2) = "That is more than one Semi-Final can be open at any time." & vbCr & vbCr
            Msg(3) = "As a consequence of this the Semi-Finals must be opened manually in the sequence and number you intend to run them." & vbCr & vbCr
            Msg(4) = "Use the button labelled 'Open this Semi-Final' to open a Semi-Final."
            gpMsgBox(Msg(1) & Msg(2) & Msg(3) & Msg(4), Msg(0), gpMsgBoxButtons.OK, gpMsgBoxIcon.Information, 1)
        End If
    End Sub
#End Region

#Region " Finals "

#Region "Populate Finals Routine - NOT NOW USED"
    'NOT USED
    Private Sub PopulateTPIFinalNames()
        If tpAutoTest Then MsgBox("Do Not Use PopulateTPIFinalNames")
        End
    End Sub

    'NOT USED
    Private Sub PopulateTPIFinalNames2(ByVal cH As Integer)
        If tpAutoTest Then MsgBox("Do Not Use PopulateTPIFinalNames2")
        End
    End Sub

    'NOT USED
    Private Sub PopulateTPIFinalNames3(ByVal xPanel As Integer)
        If tpAutoTest Then MsgBox("Do Not Use PopulateTPIFinalNames3")
        End
    End Sub

    'NOT USED
    Private Sub PopulateTPIFinalNames4(ByVal xPanel As Integer, ByVal TBG As Integer)
        If tpAutoTest Then MsgBox("Do Not Use PopulateTPIFinalNames4")
        End
    End Sub
#End Region

    'Called at end of Sessions or a Semi-Final to populate the finals from the seeding
    Private Sub PopulateTPIFinalNames5(ByVal CallType As String)
        Dim NameIdx As Integer, SourceSession As Integer, TBPanel As Integer, FirstHeat As Integer, LastHeat As Integer
        Dim j As Integer, i As Integer, h As Integer, o As Integer, r As Integer
        ' Names is sized from session 1's unit count and indexed from 1; a final with more slots
        ' than that would overrun it.
        Dim Names(Comp.NumTPI(1)) As String

        ' An unknown CallType does nothing; it only raises a message under automatic testing.
        If Not (CallType = "SessionsEnded" Or CallType = "SemiFinalEnded") Then
            If tpAutoTest Then
                MsgBox("Invalied call to Sub PopulateTPIFinalNames5!")
                Exit Sub
            End If
        Else
            If CallType = "SessionsEnded" Then
                ' With no semi-finals, the last session fills every heat of the final using panel
                ' 2 tie-breaks.
                If Comp.NumSemiFinals = 0 Then
                    SourceSession = Comp.LastSession
                    TBPanel = 2
                    FirstHeat = 1
                    LastHeat = Comp.NumHeats(Comp.FirstFinal)
                    NameIdx = 1
                ElseIf Comp.NumSemiFinals = 1 Then
                    ' With one semi-final and no lower finals, the finals wait for the semi-final,
                    ' so nothing is drawn here.
                    If Comp.LowerFinals = False Then
                        Exit Sub
                    End If
                    If Comp.LowerFinals Then
                        SourceSession = Comp.LastSession
                        TBPanel = 1
                        FirstHeat = 3
                        LastHeat = Comp.NumHeats(Comp.FirstFinal)
                        NameIdx = Comp.NumLines(Comp.FirstFinal, 1) + Comp.NumLines(Comp.FirstFinal, 2) + 1
                    End If
                End If
            ElseIf CallType = "SemiFinalEnded" Then
                ' After the semi-final, all finals heats come from the semi-final ranking unless
                ' lower finals exist, in which case only heat 1 is filled.
                If Comp.LowerFinals = False Then
                    SourceSession = Comp.FirstSemiFinal
                    TBPanel = 2
                    FirstHeat = 1
                    LastHeat = Comp.NumHeats(Comp.FirstFinal)
                    NameIdx = 1
                ElseIf Comp.LowerFinals Then
                    SourceSession = Comp.FirstSemiFinal
                    TBPanel = 2
                    FirstHeat = 1
                    LastHeat = 1
                    NameIdx = 1
                End If
            End If

            ' Copies the ranking for as many slots as the final has, in rank order, before any
            ' tie-break masking.
            h = 0
            For j = 1 To Comp.NumHeats(Comp.FirstFinal)
                For i = 1 To Comp.NumLines(Comp.FirstFinal, j)
                    h = h + 1
                    Names(h) = SesPreResUnitID(SourceSession, h)
                Next
            Next

            ' Any name in an unprocessed group of the chosen panel is masked as "uTB"; every group
            ' of the panel is checked.
            If TB_Exists(TBPanel) Then
                For h = 1 To Names.Length - 1
                    For r = 1 To TB_NumGroups(TBPanel)
                        For o = 1 To TB_NumTPIinGroups(TBPanel, r)
                            If Names(h) = TB_UnitID(TBPanel, r, o) AndAlso TB_Processed(TBPanel, r) = False Then
                                Names(h) = "uTB"
                            End If
                        Next
                    Next
                Next
            End If

            For j = FirstHeat To LastHeat
                For i = 1 To Comp.NumLines(Comp.FirstFinal, j)
                    Comp.Draw(Comp.FirstFinal, j, i) = Names(NameIdx)
                    ' With two finals, both get the same draw.
                    If Comp.NumFinals = 2 Then
                        Comp.Draw(Comp.LastFinal, j, i) = Names(NameIdx)
                    End If
                    NameIdx = NameIdx + 1
                Next
            Next

            UploadLiveStream1()
            WriteCompFile(sp_CompFileName)

            If tpAutoTest = False Then
                Dim Msg(4) As String
                Msg(0) = "Finals must be opened manually."
                Msg(1) = "From this version of SyveVel, finals can be run in any sequence." & vbCr & vbCr
                Msg(2) = "As a consequence of this the finals must be opened manually in the sequence you intend to run them." & vbCr & vbCr
                Msg(3) = "Use the button labelled 'Open this Final' to open a final." & vbCr & vbCr
                Msg(4) = "Only one final can be opened at any time."
                gpMsgBox(Msg(1) & Msg(2) & Msg(3) & Msg(4), Msg(0), gpMsgBoxButtons.OK, gpMsgBoxIcon.Information, 1)
            End If
        End If
    End Sub

#Region "Populate Finals - By Panel"  'PopulateTPIFinalNames6

    'panels must be populated in order
    Private Sub PopulateTPIFinalNames6(ByVal xPanel As Integer, ByVal TBG As Integer)
        Dim j As Integer, i As Integer, h As Integer, Cnt As Integer, SourceSession As Integer
        Dim BothFinals As Boolean

        ' Runs only when the panel concerned exists; panel 1 counts only with lower finals.
        If (TB_Exists(1) And Comp.LowerFinals) Or TB_Exists(2) Then
            If Comp.NumFinals = 2 Then
                BothFinals = True
            End If
            If xPanel = 1 And Comp.LowerFinals Then
                SourceSession = Comp.NumSessions
            ElseIf xPanel = 2 Then
                SourceSession = Comp.NumSessions + Comp.NumSemiFinals
            End If
            Dim PointsSession As Integer = 0
            If xPanel = 1 Then
                PointsSession = Comp.NumSessions
            ElseIf xPanel = 2 Then
                PointsSession = Comp.NumSessions + Comp.NumSemiFinals
            End If
            ' The group's tied score comes from the points of its first member, TB_UnitID(xPanel,
            ' TBG, 1).
            Dim TBPoints As String = Comp.OssGTorTotal(TB_UnitID(xPanel, TBG, 1), PointsSession)
            Dim NumInGroup As Integer = TB_NumTPIinGroups(xPanel, TBG)
            Dim Found As Boolean = False
            Dim Filling As Boolean = False
            h = 0
            ' h is the slot index in the final and also the rank index in the source ranking, so
            ' rank h fills slot h.
            For j = 1 To Comp.NumHeats(Comp.FirstFinal)
                For i = 1 To Comp.NumLines(Comp.FirstFinal, j)
                    h = h + 1
                    If Found = False Then
                        ' The first rank whose score equals the group's score starts the fill. For
                        ' example, a group of 3 tied at 42 with the first at rank 5 rewrites slots
                        ' 5, 6 and 7.
                        If CDbl(Comp.OssGTorTotal(SesPreResUnitID(SourceSession, h), SourceSession)) = CDbl(TBPoints) Then
                            ' For panel 1 with lower finals, heats 1 and 2 belong to semi-final
                            ' qualifiers. Their slots are still counted but not written.
                            If Not (Comp.LowerFinals And xPanel = 1 And j <= 2) Then
                                Comp.Draw(Comp.FirstFinal, j, i) = SesPreResUnitID(SourceSession, h)
                                If BothFinals Then
                                    Comp.Draw(Comp.LastFinal, j, i) = SesPreResUnitID(SourceSession, h)
                                End If
                            End If
                            Cnt = 1
                            Found = True
                            Filling = True
                        End If
                    ElseIf Filling Then
                        Cnt = Cnt + 1
                        If Not (Comp.LowerFinals And xPanel = 1 And j <= 2) Then
                            Comp.Draw(Comp.FirstFinal, j, i) = SesPreResUnitID(SourceSession, h)
                            If BothFinals Then
                                Comp.Draw(Comp.LastFinal, j, i) = SesPreResUnitID(SourceSession, h)
                            End If
                        End If
                        ' Filling stops once NumInGroup slots have been counted, starting from the
                        ' first match.
                        If Cnt = NumInGroup Then
                            Filling = False
                        End If
                    End If
                Next
            Next

            UploadLiveStream1()
            WriteCompFile(sp_CompFileName)

            If tpAutoTest = False Then
                Dim Msg(4) As String
                Msg(0) = "Finals must be opened manually."
                Msg(1) = "From this version of SyveVel, finals can be run in any sequence." & vbCr & vbCr
                Msg(2) = "As a consequence of this the finals must be opened manually in the sequence you intend to run them." & vbCr & vbCr
                Msg(3) = "Use the button labelled 'Open this Final' to open a final." & vbCr & vbCr
                Msg(4) = "Only one final can be opened at any time."
                gpMsgBox(Msg(1) & Msg(2) & Msg(3) & Msg(4), Msg(0), gpMsgBoxButtons.OK, gpMsgBoxIcon.Information, 1)
            End If
        End If
    End Sub

#End Region

    ''' <summary>
    ''' Draws session SessionToPopulate from the seeding list left by FindSessionResults for the
    ''' previous session, so that call must come first.
    ''' </summary>
    Private Sub PopulateSeedingNextSession(ByVal SessionToPopulate As Integer)
        Dim t As Integer, j As Integer, k As Integer, Cnt As Integer, Heat As Integer, Line As Integer
        Dim Current(Comp.NumTPI(SessionToPopulate)) As String
        Dim Seeded(Comp.NumTPI(SessionToPopulate)) As String
        Dim PrevSession As Integer

        ' When the session holds fewer units than the previous one, the seeding is filtered to the
        ' units already in its draw. Their seeding order is kept, so drawn units A, C taken from
        ' seeding C, B, A come out as C, A.
        If Comp.NumTPI(SessionToPopulate) < Comp.NumTPI(SessionToPopulate - 1) Then
            Cnt = 0
            For Heat = 1 To Comp.NumHeats(SessionToPopulate)
                For Line = 1 To Comp.NumLines(SessionToPopulate, Heat)
                    Cnt = Cnt + 1
                    Current(Cnt) = Comp.Draw(SessionToPopulate, Heat, Line)
                Next
            Next
            Cnt = 0
            For j = 1 To Comp.NumTPI(SessionToPopulate - 1)
                For k = 1 To Comp.NumTPI(SessionToPopulate)
                    If SesSeedingUnitID(j) = Current(k) Then
                        Cnt = Cnt + 1
                        Seeded(Cnt) = SesSeedingUnitID(j)
                    End If
                Next
            Next
        Else
            ' Same size or larger, so the seeding list is copied as is.
            For j = 1 To Comp.NumTPI(SessionToPopulate)
                Seeded(j) = SesSeedingUnitID(j)
            Next
        End If

        PrevSession = SessionToPopulate - 1
        Heat = 0
        Line = 1
        For t = 1 To Comp.NumTPI(SessionToPopulate)
            If Heat = Comp.NumHeats(SessionToPopulate) Then
                Heat = 1
                Line = Line + 1
            Else
                Heat = Heat + 1
            End If
            ' tpTB0 selects the tie-resolved, filtered seeding; otherwise the previous session's
            ' raw ranking is used without filtering.
            If tpTB0 Then
                Comp.Draw(SessionToPopulate, Heat, Line) = Seeded(t)
            Else
                Comp.Draw(SessionToPopulate, Heat, Line) = SesPreResUnitID(PrevSession, t)
            End If
        Next

        UploadLiveStream1()
        WriteCompFile(sp_CompFileName)
    End Sub

    'NOT USED
    Private Sub CalculateBfinal_OLD()
        If tpAutoTest Then MsgBox("Do Not Use CalculateBfinal_OLD")
        End
    End Sub

    Private Sub CalculateBfinal()
        Dim NumSFTPI As Integer = Comp.NumTPI(Comp.NumSessions + 1)
        Dim c As Integer, e As Integer, h As Integer, l As Integer
        ' The A-final size is the line count of heat 1 of the last final.
        Dim NumAFinal As Integer = Comp.NumLines(Comp.LastFinal, 1)
        Dim NumBFinal As Integer = NumSFTPI - NumAFinal
        Dim BUnitID(NumBFinal) As String
        Dim BTotal(NumBFinal) As String
        Dim Races(Comp.OsxNumRaces(Comp.FirstSemiFinal, 1)) As String
        Dim RRE(Comp.OsxNumRaces(Comp.FirstSemiFinal, 1), NumBFinal) As String
        Dim RRS(Comp.OsxNumRaces(Comp.FirstSemiFinal, 1), NumBFinal) As String
        Dim TRRE(NumBFinal) As String
        Dim PP(NumBFinal) As String
        Dim Found As Boolean, Duplicate As Boolean
        Dim ID As String
        Dim SFHeat As Integer, SFLine As Integer

        ' e - NumAFinal renumbers the ranks from 1 for the B-final arrays.
        For e = NumAFinal + 1 To NumAFinal + NumBFinal
            BUnitID(e - NumAFinal) = SesPreResUnitID(Comp.NumSessions + 1, e)
            BTotal(e - NumAFinal) = Comp.OssTotal(SesPreResUnitID(Comp.NumSessions + 1, e), Comp.NumSessions + 1)
        Next

        ' The race list of semi-final heat 1 is used for every B-final unit.
        For c = 1 To Comp.OsxNumRaces(Comp.FirstSemiFinal, 1)
            Races(c) = Comp.OsxRaces(Comp.FirstSemiFinal, 1, c)
        Next

        For e = 1 To NumBFinal
            ID = BUnitID(e)
            Found = False
            Duplicate = False
            ' Searches the whole semi-final draw to locate each unit's heat and line, noting if it
            ' is missing or appears twice.
            For h = 1 To Comp.NumHeats(Comp.FirstSemiFinal)
                For l = 1 To Comp.NumLines(Comp.FirstSemiFinal, h)
                    If ID = Comp.Draw(Comp.FirstSemiFinal, h, l) Then
                        If Found Then
                            Duplicate = True
                        End If
                        Found = True
                        SFHeat = h
                        SFLine = l
                    End If
                Next
            Next
            If Found = False Then MsgBox("Internal ERROR =0!")
            If Duplicate Then MsgBox("Internal ERROR >1!")
            For c = 1 To Comp.OsxNumRaces(Comp.FirstSemiFinal, 1)
                ' Per-race RRE and RRS values are read from the unit's own semi-final heat and
                ' line.
                RRE(c, e) = Comp.OssRRE(Comp.FirstSemiFinal, SFHeat, c, SFLine, False)
                RRS(c, e) = Comp.OssRRS(Comp.FirstSemiFinal, SFHeat, c, SFLine, False)
            Next
            TRRE(e) = Comp.OssTRRE(Comp.FirstSemiFinal, SFHeat, SFLine)
            PP(e) = Comp.OssPP(Comp.FirstSemiFinal, SFHeat, SFLine, False)
        Next

        ' NumSessions + 1 + 1 is the session index used for the B-final heat's race and line
        ' counts.
        Comp.OsxNumRaces(Comp.NumSessions + 1 + 1, Comp.B_FinalNum) = Comp.OsxNumRaces(Comp.NumSessions + 1, 1)
        Comp.NumLines(Comp.NumSessions + 1 + 1, Comp.B_FinalNum) = NumBFinal

        ' Entries are written in B-final rank order, so line e holds semi-final rank NumAFinal +
        ' e.
        For e = 1 To NumBFinal
            Comp.Draw(Comp.LastFinal, Comp.B_FinalNum, e) = BUnitID(e)
        Next

        For c = 1 To Comp.OsxNumRaces(Comp.NumSessions + 1 + 1, Comp.B_FinalNum)
            Comp.OsxRaces(Comp.LastFinal, Comp.B_FinalNum, c) = Races(c)
            For e = 1 To NumBFinal
                Comp.OssRRE(Comp.LastFinal, Comp.B_FinalNum, c, e, False) = RRE(c, e)
                Comp.OssRRS(Comp.LastFinal, Comp.B_FinalNum, c, e, False) = RRS(c, e)
            Next
        Next

        For e = 1 To NumBFinal
            Comp.OssPP(Comp.LastFinal, Comp.B_FinalNum, e, False) = PP(e)
            Comp.OssTotal(Comp.LastFinal, Comp.B_FinalNum, e, False) = BTotal(e)
        Next

        ' Positions are computed from the copied results before the heat is marked closed and
        ' sorted.
        FillInPositions(Comp.LastFinal, Comp.B_FinalNum)
        Comp.OssHS(Comp.LastFinal, Comp.B_FinalNum) = HeatStatus.ClosedSorted

        ' Every race of the B-final heat is closed, since its results come from the semi-final
        ' rather than being sailed.
        For c = 1 To Comp.OsxNumRaces(Comp.NumSessions + Comp.NumSemiFinals + 1, Comp.B_FinalNum)
            Comp.OssRS(Comp.NumSessions + Comp.NumSemiFinals + 1, Comp.B_FinalNum, c) = RaceStatus.Closed
        Next

        WriteCompFile(sp_CompFileName)
    End Sub

#End Region

End Class
