''' <summary>
''' A form that analyses a competition draw for repeat pairings and shows and prints the results. On
''' load it numbers every team from session 1 by name, hands those numbers to a BackgroundDrawClass
''' helper, and collects pairs that meet twice, three times or four times (rule 1). When heats have
''' unequal line counts it also collects teams that land in a shorter heat repeatedly (rule 2). The
''' counts and sorted message lists fill labels and rich text boxes stacked down the form. The print
''' button then reads those controls back to lay out a paginated PdfSharp document, so printing
''' depends on the screen layout having been built first.
''' </summary>
Public Class frm_AnalyseDraw

    ''' <summary>
    ''' Rule 1 counters: how many team pairs meet twice, three times or four times; each equals the
    ''' last used index of the matching list below.
    ''' </summary>
    Private DrawMsgNumR1Twice As Integer
    Private DrawMsgNumR1ThreeTimes As Integer
    Private DrawMsgNumR1FourTimes As Integer
    ''' <summary>
    ''' Rule 1 message lists, one "name -- name" entry per pair, filled from index 1 upward; index 0
    ''' is left empty by the ReDim to (0).
    ''' </summary>
    Private DrawMsgListR1Twice() As String
    Private DrawMsgListR1ThreeTimes() As String
    Private DrawMsgListR1FourTimes() As String

    ''' <summary>
    ''' Rule 2 counters: how many teams land in a heat with one line less twice, three or four
    ''' times.
    ''' </summary>
    Private DrawMsgNumR2Twice As Integer
    Private DrawMsgNumR2ThreeTimes As Integer
    Private DrawMsgNumR2FourTimes As Integer
    ''' <summary>
    ''' Rule 2 message lists holding one team name per entry, filled from index 1 like the rule 1
    ''' lists.
    ''' </summary>
    Private DrawMsgListR2Twice() As String
    Private DrawMsgListR2ThreeTimes() As String
    Private DrawMsgListR2FourTimes() As String

    ''' <summary>
    ''' Copied to DrawClass in InitializeDrawClassVariabels, which then overwrites it there with
    ''' "1"c.
    ''' </summary>
    Private DrawValidationType As Char
    ''' <summary>
    ''' Team number per session, heat and line, filled by FindTeamNumbers; 0 where no number was
    ''' given.
    ''' </summary>
    Private CurDraw(,,) As Integer
    ''' <summary>
    ''' Last index of List, taken from DrawClass.ListI after each build call.
    ''' </summary>
    Private ListI As Integer
    ''' <summary>
    ''' Local copy of DrawClass.List, including its index 0 entry, so the passes below can mark and
    ''' remove items without touching the helper's list.
    ''' </summary>
    Private List As New ArrayList
    Private Twice, ThreeTimes As Boolean
    Private FourTimes As Boolean = False

    ''' <summary>
    ''' Vertical pixel position where the result sections begin; ConfigureControlsPart1 moves it
    ''' below the heading.
    ''' </summary>
    Private AddInfoHStart As Integer
    ''' <summary>
    ''' Passed to DrawClass as DrawNumTot; not read anywhere else in this form.
    ''' </summary>
    Private DrawNumTot As Integer = 100
    Private Weight2times As Integer = 1
    Private Weight3times As Integer = 10
    Private Weight4times As Integer = 100

    ''' <summary>
    ''' Helper that holds its own copy of the draw and builds the candidate lists for both rules.
    ''' </summary>
    Private WithEvents DrawClass As BackgroundDrawClass


    ''' <summary>
    ''' The order matters: the helper must exist and receive its sizes before the rule methods copy
    ''' the draw into it, and both rules must run before the results are written to screen and
    ''' before ConfigureControlsPart2 sizes the form from the visible controls.
    ''' </summary>
    Private Sub AnalyseDraw_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ConfigureControlsPart1()

        DrawClass = New BackgroundDrawClass
        ClearAnalyzeInfo()
        ' At this point CurDraw holds only zeros, so InitializeDrawClassVariabels passes a zero
        ' draw. Both rule methods renumber the teams and copy the draw into the helper again
        ' before they build any list.
        ReDim CurDraw(Comp.NumSessions, Comp.NumHeats(1), Comp.MaxNumLines)
        InitializeDrawClassVariabels()
        Rule1_FindDrawInfo()
        ' Rule 2 only makes sense when line counts differ between heats; otherwise the rule 2
        ' lists stay as they were and their sections are not shown.
        If EasyHeats() Then Rule2_FindDrawInfo()
        Write_AdditionalInfo_to_Screen()

        ConfigureControlsPart2()

        ' Leaves focus on the heading, so no button is shown as selected.
        lbl_Heading.Focus()    'avoid that the first button is selected
    End Sub

    ''' <summary>
    ''' Runs once the form is shown. Width reaches the right edge of the close button plus 45 px,
    ''' height is capped to 100 px less than the main window's client area, and the form is centred
    ''' on that area. Example: a 1000x800 client area and a 700x500 form client give the location
    ''' (150, 150).
    ''' </summary>
    Private Sub frm_AnalyseDraw_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        Me.Width = btn_Close.Location.X + btn_Close.Width + 45
        Dim MaxScreenH As Integer = F0.ClientRectangle.Height - 100
        If Me.Height > MaxScreenH Then _
            Me.Height = MaxScreenH
        Location = New Point(CInt(F0.ClientRectangle.Width / 2) - CInt(Me.ClientRectangle.Width / 2), _
                    CInt(F0.ClientRectangle.Height / 2) - CInt(Me.ClientRectangle.Height / 2))

    End Sub

    ''' <summary>
    ''' First layout pass. It places the heading and parks the buttons at x = 0 until
    ''' ConfigureControlsPart2 moves them. The heading height is known only after its font is set,
    ''' so AddInfoHStart is advanced last: 25 + heading height + 25.
    ''' </summary>
    Private Sub ConfigureControlsPart1()
        Me.AutoScroll = True
        Me.AutoScrollMargin = New System.Drawing.Size(20, 20)
        Me.Text = "The Draw Analyse"
        Me.Size = New Size(800, 600)
        ConfigurePopupWindow(Me, 0, 0)

        AddInfoHStart = 25
        lbl_Heading.Location = New Point(25, AddInfoHStart)
        lbl_Heading.Font = New Font("Arial", 20, FontStyle.Bold Or FontStyle.Italic)
        lbl_Heading.Text = "The Draw Analyse"

        btn_Close.Location = New Point(0, AddInfoHStart)
        btn_PrintAnalyze.Location = New Point(0, btn_Close.Location.Y + btn_Close.Height + 15)
        AddInfoHStart = AddInfoHStart + lbl_Heading.Height + 25
    End Sub

    ''' <summary>
    ''' Second layout pass, run after the sections are placed. Buttons go to the right of the
    ''' heading on one row. The form height is taken from the first visible control in the order
    ''' shown, plus a 70 px margin.
    ''' </summary>
    Private Sub ConfigureControlsPart2()
        btn_PrintAnalyze.Font = New Font("Arial", 14, FontStyle.Bold Or FontStyle.Italic)
        btn_Close.Font = New Font("Arial", 14, FontStyle.Bold Or FontStyle.Italic)

        btn_PrintAnalyze.Size = New Size(150, 60)
        btn_Close.Size = New Size(150, 60)

        ApplyButtonStyle(btn_PrintAnalyze)
        ApplyButtonStyle(btn_Close)

        btn_PrintAnalyze.Location = New Point(lbl_Heading.Location.X + lbl_Heading.Width + 300, 20)
        btn_Close.Location = New Point(btn_PrintAnalyze.Location.X + btn_PrintAnalyze.Width + 20, 20)

        ' The rule 2 sections sit below the rule 1 sections, so when they are shown they set the
        ' bottom of the form.
        If EasyHeats() Then
            If rtbox_AddInfoR2Twice.Visible Then
                Me.Height = rtbox_AddInfoR2Twice.Location.Y + rtbox_AddInfoR2Twice.Height + 70
            ElseIf rtbox_AddInfoR2ThreeTimes.Visible Then
                Me.Height = rtbox_AddInfoR2ThreeTimes.Location.Y + rtbox_AddInfoR2ThreeTimes.Height + 70
            ElseIf rtbox_AddInfoR2FourTimes.Visible Then
                Me.Height = rtbox_AddInfoR2FourTimes.Location.Y + rtbox_AddInfoR2FourTimes.Height + 70
            ElseIf lbl_AddInfoR2Twice.Visible Then
                Me.Height = lbl_AddInfoR2Twice.Location.Y + lbl_AddInfoR2Twice.Height + 70
            End If
        Else
            If rtbox_AddInfoR1Twice.Visible Then
                Me.Height = rtbox_AddInfoR1Twice.Location.Y + rtbox_AddInfoR1Twice.Height + 70
            ElseIf rtbox_AddInfoR1ThreeTimes.Visible Then
                Me.Height = rtbox_AddInfoR1ThreeTimes.Location.Y + rtbox_AddInfoR1ThreeTimes.Height + 70
            ElseIf rtbox_AddInfoR1FourTimes.Visible Then
                Me.Height = rtbox_AddInfoR1FourTimes.Location.Y + rtbox_AddInfoR1FourTimes.Height + 70
            ElseIf lbl_AddInfoR1Twice.Visible Then
                Me.Height = lbl_AddInfoR1Twice.Location.Y + lbl_AddInfoR1Twice.Height + 70
            End If
        End If

    End Sub

    ''' <summary>
    ''' Every team number from session 1 is paired with each entry DrawClass.Rule1_BuildList returns
    ''' for that team. Mirrored duplicates are removed. Repeat pairs are then counted in order:
    ''' four, then three, then two. A pair is recognised only when its copies sit next to each other
    ''' in First/Second, so the result depends on the order in which the helper lists opponents.
    ''' </summary>
    Private Sub Rule1_FindDrawInfo()
        '// compare each line of a session with itself for each of the next sessions.
        '// compare line by line. If line is the Same compare them in further sessions.
        '// The moment the numbers for this line differ, or one session does not have this line,
        '// Stop the compare and move to the next line that do have numbers.

        Dim R, I, L, II, III As Integer
        Dim H As Integer
        Dim HI, HIII As Integer
        ' Marker for entries that are consumed or discarded. It must exceed any real team number,
        ' since the passes test First1 < ListRemove.
        Const ListRemove As Integer = 99999
        ' Parallel lists: First(k) and Second(k) together form one pair of team numbers.
        Dim First As New ArrayList
        Dim Second As New ArrayList

        DrawMsgNumR1Twice = 0
        DrawMsgNumR1ThreeTimes = 0
        DrawMsgNumR1FourTimes = 0
        ' Resetting to a single empty slot makes the lists 1-based, matching the counters, which
        ' start at 0.
        ReDim DrawMsgListR1Twice(0)
        ReDim DrawMsgListR1ThreeTimes(0)
        ReDim DrawMsgListR1FourTimes(0)

        ReDim CurDraw(Comp.NumSessions, Comp.NumHeats(1), Comp.MaxNumLines)
        Dim DrawWidth As Integer = Comp.TotNumTPIs
        Dim DrawTm(DrawWidth) As String
        ' Renumbers the teams and fills DrawTm so that DrawTm(n) is the name of team n, used later
        ' to build the messages.
        FindTeamNumbers(CurDraw, DrawTm)

        ' The helper keeps its own draw array, which must hold the same numbers before
        ' Rule1_BuildList is called.
        For R = 1 To Comp.NumSessions
            For H = 1 To Comp.NumHeats(1)
                For L = 1 To Comp.NumLines(R, H)
                    DrawClass.CurDraw(R, H, L) = CurDraw(R, H, L)
                Next L
            Next H
        Next R

        ' Placeholder at index 0 so that real pairs start at index 1, like the other 1-based
        ' arrays here.
        First.Add(0)
        Second.Add(0)

        ' Walks session 1 only, from spFirstHeat and spFirstLine. Each team met there is the
        ' anchor for one helper call, with its heat passed in.
        For HI = spFirstHeat To Comp.NumHeats(1)
            For HIII = spFirstLine To Comp.NumLines(1, HI)
                I = CurDraw(1, HI, HIII)
                DrawClass.Rule1_BuildList(I, HI)
                ListI = DrawClass.ListI
                List.Clear()
                For III = 0 To ListI
                    List.Add(DrawClass.List(III))
                Next
                ' Entry 0 of the helper list is copied into List but never paired. Only entries 1
                ' to ListI become pairs with the anchor team I.
                For III = 1 To ListI
                    First.Add(I)
                    Second.Add(List(III))
                Next
            Next HIII
        Next HI

        Dim ST As String
        Dim First1 As Integer
        Dim Second1 As Integer
        R = First.Count - 1

        ' Removes mirror images. For each live pair (a, b), the first live (b, a) found is marked.
        ' Example: pairs (3,7), (7,3), (3,7) — the first (3,7) marks (7,3), and the second (3,7)
        ' finds no live mirror, so (3,7) remains twice.
        For III = 1 To R
            First1 = First(III)
            Second1 = Second(III)
            If First1 < ListRemove Then
                For II = 1 To R
                    If Second1 = First(II) And First1 = Second(II) Then
                        First(II) = ListRemove
                        Second(II) = ListRemove
                        Exit For
                    End If
                Next II
            End If
        Next

        ' Marked entries are removed from the back so that the indices still to be visited are not
        ' shifted.
        For III = R To 1 Step -1
            If First(III) = ListRemove Then
                First.RemoveAt(III)
                Second.RemoveAt(III)
            End If
        Next III

        R = First.Count - 1

        If R > 3 Then
            ' Four equal pairs in a row make one four-times entry. All four are marked so the
            ' shorter counts below cannot count them again. Setting III = III + 3, plus the loop's
            ' own step, continues just after the group.
            For III = 1 To R - 3
                If First(III) = First(III + 1) And First(III) = First(III + 2) _
                    And First(III) = First(III + 3) Then
                    If Second(III) = Second(III + 1) And Second(III) = Second(III + 2) _
                        And Second(III) = Second(III + 3) Then
                        DrawMsgNumR1FourTimes = DrawMsgNumR1FourTimes + 1
                        ReDim Preserve DrawMsgListR1FourTimes(DrawMsgNumR1FourTimes)
                        ST = DrawTm(First(III)) & " -- " & DrawTm(Second(III))
                        DrawMsgListR1FourTimes(DrawMsgNumR1FourTimes) = ST
                        First(III) = ListRemove
                        First(III + 1) = ListRemove
                        First(III + 2) = ListRemove
                        First(III + 3) = ListRemove
                        Second(III) = ListRemove
                        Second(III + 1) = ListRemove
                        Second(III + 2) = ListRemove
                        Second(III + 3) = ListRemove
                        III = III + 3
                    End If
                End If
            Next III
        End If
        ' Index 0 is Nothing. The sort puts a null before any string, so it stays in slot 0 and
        ' entries 1 onward end up in alphabetical order.
        System.Array.Sort(Of String)(DrawMsgListR1FourTimes)

        ' R still holds the count from before this pass, which is valid because marking does not
        ' change the list length.
        For III = R To 1 Step -1
            If First(III) = ListRemove Then
                First.RemoveAt(III)
                Second.RemoveAt(III)
            End If
        Next III

        R = First.Count - 1

        ' Same as the four-times pass but for runs of three. Runs of four were already removed, so
        ' a run of six equal pairs would be split 4 + 2 by the passes and never counted here.
        If R > 2 Then
            For III = 1 To R - 2
                If First(III) = First(III + 1) And First(III) = First(III + 2) Then
                    If Second(III) = Second(III + 1) And Second(III) = Second(III + 2) Then
                        DrawMsgNumR1ThreeTimes = DrawMsgNumR1ThreeTimes + 1
                        ReDim Preserve DrawMsgListR1ThreeTimes(DrawMsgNumR1ThreeTimes)
                        ST = DrawTm(First(III)) & " -- " & DrawTm(Second(III))
                        DrawMsgListR1ThreeTimes(DrawMsgNumR1ThreeTimes) = ST
                        First(III) = ListRemove
                        First(III + 1) = ListRemove
                        First(III + 2) = ListRemove
                        Second(III) = ListRemove
                        Second(III + 1) = ListRemove
                        Second(III + 2) = ListRemove
                        III = III + 2
                    End If
                End If
            Next III
        End If
        System.Array.Sort(Of String)(DrawMsgListR1ThreeTimes)

        For III = R To 1 Step -1
            If First(III) = ListRemove Then
                First.RemoveAt(III)
                Second.RemoveAt(III)
            End If
        Next III

        R = First.Count - 1

        ' Runs of two. These entries are not marked, because no later pass reads First or Second.
        ' The jump by one keeps a run of two from also pairing its second entry with the next one.
        If R > 1 Then
            For III = 1 To R - 1
                If CType(First(III), Integer) = CType(First(III + 1), Integer) Then
                    If CType(Second(III), Integer) = CType(Second(III + 1), Integer) Then
                        DrawMsgNumR1Twice = DrawMsgNumR1Twice + 1
                        ReDim Preserve DrawMsgListR1Twice(DrawMsgNumR1Twice)
                        ST = DrawTm(First(III)) & " -- " & DrawTm(Second(III))
                        DrawMsgListR1Twice(DrawMsgNumR1Twice) = ST
                        III = III + 1
                    End If
                End If
            Next III
        End If
        System.Array.Sort(Of String)(DrawMsgListR1Twice)

    End Sub

    ''' <summary>
    ''' Works on one list from DrawClass.Rule2_BuildList, which is assumed to hold team numbers.
    ''' Equal numbers next to each other count as repeats. Runs of four, then three, then two become
    ''' messages naming a single team, and longer runs are consumed first.
    ''' </summary>
    Private Sub Rule2_FindDrawInfo()
        '// compare each line of a session with the following heat in the next sessions
        '// but one line less.
        '// compare line by line. If line is the Same compare them in further sessions.
        '// The moment the numbers for this line differ, or one session does not have this line,
        '// Stop the compare and move to the next line that do have numbers.
        Dim R, I, L, III As Integer
        Const ListRemove As Integer = 99999
        Dim ST As String

        ' These flags are reset here but not set to True anywhere in this form.
        Twice = False
        ThreeTimes = False
        FourTimes = False

        DrawMsgNumR2Twice = 0
        DrawMsgNumR2ThreeTimes = 0
        DrawMsgNumR2FourTimes = 0
        ReDim DrawMsgListR2Twice(0)
        ReDim DrawMsgListR2ThreeTimes(0)
        ReDim DrawMsgListR2FourTimes(0)

        ' Renumbers and re-copies the draw into the helper, as Rule1 does, so this method does not
        ' depend on Rule1 having run first.
        ReDim CurDraw(Comp.NumSessions, Comp.NumHeats(1), Comp.MaxNumLines)
        Dim DrawWidth As Integer = Comp.TotNumTPIs
        Dim DrawTm(DrawWidth) As String
        FindTeamNumbers(CurDraw, DrawTm)

        For R = 1 To Comp.NumSessions
            For I = 1 To Comp.NumHeats(1)
                For L = 1 To Comp.NumLines(R, I)
                    DrawClass.CurDraw(R, I, L) = CurDraw(R, I, L)
                Next L
            Next I
        Next R

        DrawClass.Rule2_BuildList()
        ListI = DrawClass.ListI
        List.Clear()
        For III = 0 To ListI
            List.Add(DrawClass.List(III))
        Next

        ' Example: a list 0, 5, 5, 5, 5, 8, 8 gives one four-times entry for team 5. Its four
        ' slots become ListRemove, and the loop resumes at index 5, where only one pair of 8s is
        ' left.
        If ListI > 3 Then
            For L = 1 To ListI - 3
                If List(L) = List(L + 1) And List(L) = List(L + 2) And List(L) = List(L + 3) Then
                    DrawMsgNumR2FourTimes = DrawMsgNumR2FourTimes + 1
                    ReDim Preserve DrawMsgListR2FourTimes(DrawMsgNumR2FourTimes)
                    ST = DrawTm(List(L))
                    DrawMsgListR2FourTimes(DrawMsgNumR2FourTimes) = ST
                    List(L) = ListRemove
                    List(L + 1) = ListRemove
                    List(L + 2) = ListRemove
                    List(L + 3) = ListRemove
                    L = L + 3
                End If
            Next
        End If
        System.Array.Sort(Of String)(DrawMsgListR2FourTimes)

        ' Removes the marked slots from the back before the three-times pass, then recounts ListI
        ' so that it matches the shortened list.
        For L = ListI To 1 Step -1
            If List(L) = ListRemove Then List.RemoveAt(L)
        Next L

        ListI = List.Count - 1

        If ListI > 2 Then
            For L = 1 To ListI - 2
                If List(L) = List(L + 1) And List(L) = List(L + 2) Then
                    DrawMsgNumR2ThreeTimes = DrawMsgNumR2ThreeTimes + 1
                    ReDim Preserve DrawMsgListR2ThreeTimes(DrawMsgNumR2ThreeTimes)
                    ST = DrawTm(List(L))
                    DrawMsgListR2ThreeTimes(DrawMsgNumR2ThreeTimes) = ST
                    List(L) = ListRemove
                    List(L + 1) = ListRemove
                    List(L + 2) = ListRemove
                    L = L + 2
                End If
            Next
        End If
        System.Array.Sort(Of String)(DrawMsgListR2ThreeTimes)

        For L = ListI To 1 Step -1
            If List(L) = ListRemove Then List.RemoveAt(L)
        Next L

        ListI = List.Count - 1

        ' The matched slots are marked, but no removal follows, because nothing reads List again
        ' before the next call clears it.
        If ListI > 1 Then
            For L = 1 To ListI - 1
                If CType(List(L), Integer) = CType(List(L + 1), Integer) Then
                    DrawMsgNumR2Twice = DrawMsgNumR2Twice + 1
                    ReDim Preserve DrawMsgListR2Twice(DrawMsgNumR2Twice)
                    ST = DrawTm(List(L))
                    DrawMsgListR2Twice(DrawMsgNumR2Twice) = ST
                    List(L) = ListRemove
                    List(L + 1) = ListRemove
                    L = L + 1
                End If
            Next
        End If
        System.Array.Sort(Of String)(DrawMsgListR2Twice)

    End Sub

    Private Sub FindTeamNumbers(ByRef tmpDraw(,,) As Integer, ByRef tmpNames() As String)
        Dim R, H, L, HH, LL As Integer
        Dim Count As Integer = 0

        For H = 1 To Comp.NumHeats(1)
            For L = 1 To Comp.NumLines(1, H)
                Count += 1
                tmpNames(Count) = Comp.DrawName(1, H, L)
                tmpDraw(1, H, L) = Count
                For R = 2 To Comp.NumSessions
                    For HH = 1 To Comp.NumHeats(1)
                        For LL = 1 To Comp.NumLines(R, HH)
                            ' Every matching line in the session is numbered, so a name that
                            ' occurs twice in one session is numbered at both places.
                            If Comp.DrawName(R, HH, LL) = tmpNames(Count) Then _
                                tmpDraw(R, HH, LL) = Count
                        Next LL
                    Next HH
                Next R
            Next L
        Next H
    End Sub

    ''' <summary>
    ''' Same numbering as FindTeamNumbers but into an Int16 array. After a match it exits only the
    ''' line loop, so later heats of the same session are still searched.
    ''' </summary>
    Private Sub FindTeamNumbers2(ByRef tmpDraw(,,) As Int16, ByRef tmpNames() As String)
        Dim R, H, L, HH, LL As Integer
        Dim Count As Integer = 0

        For H = 1 To Comp.NumHeats(1)
            For L = 1 To Comp.NumLines(1, H)
                Count += 1
                tmpNames(Count) = Comp.DrawName(1, H, L)
                tmpDraw(1, H, L) = Count
                For R = 2 To Comp.NumSessions
                    For HH = 1 To Comp.NumHeats(1)
                        For LL = 1 To Comp.NumLines(R, HH)
                            If Comp.DrawName(R, HH, LL) = tmpNames(Count) Then
                                tmpDraw(R, HH, LL) = Count
                                Exit For
                            End If
                        Next LL
                    Next HH
                Next R
            Next L
        Next H
    End Sub

    ''' <summary>
    ''' Lays the result sections down the form. Each section has a label and, when it has entries, a
    ''' read-only text box below it. Hpos moves down after each part. A section appears only when
    ''' there are enough sessions for that repeat count: four times needs exactly 4 sessions, three
    ''' times needs 3 or more, twice needs 2 or more.
    ''' </summary>
    Private Sub Write_AdditionalInfo_to_Screen()

        ' Height factors for the text boxes: 1 per line normally, and 1.3 when the box has a
        ' single line.
        Dim Always2Lines As Single = 1
        Dim MaxF As Single = 1.3

        Dim I As Integer
        ' HeightLine is measured in the text box font and sets the gap after each label.
        ' RtboxLineHeight is measured in the label font and sets each box's line height.
        Dim HeightLine As Size = TextRenderer.MeasureText("Ajj87nyrguyloiæ98987978HGFUØI", rtbox_AddInfoR1Twice.Font)
        Dim RtboxLineHeight As Size = TextRenderer.MeasureText("Ajj87nyrguyloiæ98987978HGFUØI", lbl_AddInfoR1Twice.Font)
        Dim Hpos As Integer = AddInfoHStart
        ' Hides every section first, so that only those the session count allows are made visible
        ' again below.
        ClearAnalyzeInfo()

        If Comp.NumSessions = 4 Then
            lbl_AddInfoR1FourTimes.Visible = True
            Hpos = Hpos + 0
            lbl_AddInfoR1FourTimes.Location = New Point(20, Hpos)
            If DrawMsgNumR1FourTimes > 0 Then
                rtbox_AddInfoR1FourTimes.Clear()
                lbl_AddInfoR1FourTimes.Text = "The following " & DisplayCompType(Comp.Type, False, True) & " ride against each other Four Times. (" & DrawMsgNumR1FourTimes & ")"
                Hpos = Hpos + HeightLine.Height + 10
                rtbox_AddInfoR1FourTimes.Location = New Point(20, Hpos)
                rtbox_AddInfoR1FourTimes.Visible = True
                rtbox_AddInfoR1FourTimes.ReadOnly = True
                rtbox_AddInfoR1FourTimes.BackColor = Color.White
                ' Entries 1..N are joined with line breaks but none after the last, so
                ' Lines.Length equals N and the height formula counts exactly N lines.
                For I = 1 To DrawMsgNumR1FourTimes
                    rtbox_AddInfoR1FourTimes.AppendText(DrawMsgListR1FourTimes(I))
                    If I < DrawMsgNumR1FourTimes Then rtbox_AddInfoR1FourTimes.AppendText(Environment.NewLine)
                Next
                rtbox_AddInfoR1FourTimes.Width = 700
                ' Example: with a 15 px line and a single entry, 1.3 × 15 = 19.5, which becomes 20
                ' when assigned to the Integer Height. Three entries give 1 × 45 = 45.
                If rtbox_AddInfoR1FourTimes.Lines.Length = 1 Then
                    rtbox_AddInfoR1FourTimes.Height = MaxF * (RtboxLineHeight.Height * rtbox_AddInfoR1FourTimes.Lines.Length)
                Else
                    rtbox_AddInfoR1FourTimes.Height = Always2Lines * (RtboxLineHeight.Height * rtbox_AddInfoR1FourTimes.Lines.Length)
                End If
                Hpos = Hpos + rtbox_AddInfoR1FourTimes.Height + 10
            Else
                lbl_AddInfoR1FourTimes.Text = "No " & DisplayCompType(Comp.Type, False, True) & " ride against each other Four Times for this draw."
                Hpos = Hpos + HeightLine.Height + 10
                rtbox_AddInfoR1FourTimes.Visible = False
            End If
        End If

        If Comp.NumSessions >= 3 Then
            lbl_AddInfoR1ThreeTimes.Visible = True
            Hpos = Hpos + 0
            lbl_AddInfoR1ThreeTimes.Location = New Point(20, Hpos)
            If DrawMsgNumR1ThreeTimes > 0 Then
                rtbox_AddInfoR1ThreeTimes.Clear()
                lbl_AddInfoR1ThreeTimes.Text = "The following " & DisplayCompType(Comp.Type, False, True) & " ride against each other Three Times. (" & DrawMsgNumR1ThreeTimes & ")"
                Hpos = Hpos + HeightLine.Height + 10
                rtbox_AddInfoR1ThreeTimes.Location = New Point(20, Hpos)
                rtbox_AddInfoR1ThreeTimes.Visible = True
                rtbox_AddInfoR1ThreeTimes.ReadOnly = True
                rtbox_AddInfoR1ThreeTimes.BackColor = Color.White
                For I = 1 To DrawMsgNumR1ThreeTimes
                    rtbox_AddInfoR1ThreeTimes.AppendText(DrawMsgListR1ThreeTimes(I))
                    If I < DrawMsgNumR1ThreeTimes Then rtbox_AddInfoR1ThreeTimes.AppendText(Environment.NewLine)
                Next
                rtbox_AddInfoR1ThreeTimes.Width = 700
                If rtbox_AddInfoR1ThreeTimes.Lines.Length = 1 Then
                    rtbox_AddInfoR1ThreeTimes.Height = MaxF * (RtboxLineHeight.Height * rtbox_AddInfoR1ThreeTimes.Lines.Length)
                Else
                    rtbox_AddInfoR1ThreeTimes.Height = Always2Lines * (RtboxLineHeight.Height * rtbox_AddInfoR1ThreeTimes.Lines.Length)
                End If
                Hpos = Hpos + rtbox_AddInfoR1ThreeTimes.Height + 10
            Else
                lbl_AddInfoR1ThreeTimes.Text = "No " & DisplayCompType(Comp.Type, False, True) & " ride against each other Three Times for this draw."
                Hpos = Hpos + HeightLine.Height + 10
                rtbox_AddInfoR1ThreeTimes.Visible = False
            End If
        End If

        If Comp.NumSessions >= 2 Then
            lbl_AddInfoR1Twice.Visible = True
            Hpos = Hpos + 0
            lbl_AddInfoR1Twice.Location = New Point(20, Hpos)
            If DrawMsgNumR1Twice > 0 Then
                rtbox_AddInfoR1Twice.Clear()
                lbl_AddInfoR1Twice.Text = "The following " & DisplayCompType(Comp.Type, False, True) & " ride against each other twice. (" & DrawMsgNumR1Twice & ")"
                Hpos = Hpos + HeightLine.Height + 10
                rtbox_AddInfoR1Twice.Location = New Point(20, Hpos)
                rtbox_AddInfoR1Twice.Visible = True
                rtbox_AddInfoR1Twice.ReadOnly = True
                rtbox_AddInfoR1Twice.BackColor = Color.White
                For I = 1 To DrawMsgNumR1Twice
                    rtbox_AddInfoR1Twice.AppendText(DrawMsgListR1Twice(I))
                    If I < DrawMsgNumR1Twice Then rtbox_AddInfoR1Twice.AppendText(Environment.NewLine)
                Next
                rtbox_AddInfoR1Twice.Width = 700
                If rtbox_AddInfoR1Twice.Lines.Length = 1 Then
                    rtbox_AddInfoR1Twice.Height = MaxF * (RtboxLineHeight.Height * rtbox_AddInfoR1Twice.Lines.Length)
                Else
                    rtbox_AddInfoR1Twice.Height = Always2Lines * (RtboxLineHeight.Height * rtbox_AddInfoR1Twice.Lines.Length)
                End If
                Hpos = Hpos + rtbox_AddInfoR1Twice.Height + 10
            Else
                lbl_AddInfoR1Twice.Text = "No " & DisplayCompType(Comp.Type, False, True) & " ride against each other twice for this draw."
                Hpos = Hpos + HeightLine.Height + 10
                rtbox_AddInfoR1Twice.Visible = False
            End If
        End If

        ' Rule 2 sections follow the rule 1 ones and use the same layout steps. They are shown
        ' only for unequal heats, matching when Rule2_FindDrawInfo was run during load.
        If EasyHeats() Then
            If Comp.NumSessions = 4 Then
                lbl_AddInfoR2FourTimes.Visible = True
                Hpos = Hpos + 0
                lbl_AddInfoR2FourTimes.Location = New Point(20, Hpos)
                If DrawMsgNumR2FourTimes > 0 Then
                    rtbox_AddInfoR2FourTimes.Clear()
                    lbl_AddInfoR2FourTimes.Text = "The following " & DisplayCompType(Comp.Type, False, True) & " ride in a heat with one line less Four Times. (" & DrawMsgNumR2FourTimes & ")"
                    Hpos = Hpos + HeightLine.Height + 10
                    rtbox_AddInfoR2FourTimes.Location = New Point(20, Hpos)
                    rtbox_AddInfoR2FourTimes.Visible = True
                    rtbox_AddInfoR2FourTimes.ReadOnly = True
                    rtbox_AddInfoR2FourTimes.BackColor = Color.White
                    For I = 1 To DrawMsgNumR2FourTimes
                        rtbox_AddInfoR2FourTimes.AppendText(DrawMsgListR2FourTimes(I))
                        If I < DrawMsgNumR2FourTimes Then rtbox_AddInfoR2FourTimes.AppendText(Environment.NewLine)
                    Next
                    rtbox_AddInfoR2FourTimes.Width = 700
                    If rtbox_AddInfoR2FourTimes.Lines.Length = 1 Then
                        rtbox_AddInfoR2FourTimes.Height = MaxF * (RtboxLineHeight.Height * rtbox_AddInfoR2FourTimes.Lines.Length)
                    Else
                        rtbox_AddInfoR2FourTimes.Height = Always2Lines * (RtboxLineHeight.Height * rtbox_AddInfoR2FourTimes.Lines.Length)
                    End If
                    Hpos = Hpos + rtbox_AddInfoR2FourTimes.Height + 10
                Else
                    lbl_AddInfoR2FourTimes.Text = "No " & DisplayCompType(Comp.Type, False, True) & " ride in a heat with one line less Four Times."
                    Hpos = Hpos + HeightLine.Height + 10
                    rtbox_AddInfoR2FourTimes.Visible = False
                End If
            End If

            If Comp.NumSessions >= 3 Then
                lbl_AddInfoR2ThreeTimes.Visible = True
                Hpos = Hpos + 0
                lbl_AddInfoR2ThreeTimes.Location = New Point(20, Hpos)
                If DrawMsgNumR2ThreeTimes > 0 Then
                    rtbox_AddInfoR2ThreeTimes.Clear()
                    lbl_AddInfoR2ThreeTimes.Text = "The following " & DisplayCompType(Comp.Type, False, True) & " ride in a heat with one line less Three Times. (" & DrawMsgNumR2ThreeTimes & ")"
                    Hpos = Hpos + HeightLine.Height + 10
                    rtbox_AddInfoR2ThreeTimes.Location = New Point(20, Hpos)
                    rtbox_AddInfoR2ThreeTimes.Visible = True
                    rtbox_AddInfoR2ThreeTimes.ReadOnly = True
                    rtbox_AddInfoR2ThreeTimes.BackColor = Color.White
                    For I = 1 To DrawMsgNumR2ThreeTimes
                        rtbox_AddInfoR2ThreeTimes.AppendText(DrawMsgListR2ThreeTimes(I))
                        If I < DrawMsgNumR2ThreeTimes Then rtbox_AddInfoR2ThreeTimes.AppendText(Environment.NewLine)
                    Next
                    rtbox_AddInfoR2ThreeTimes.Width = 700
                    If rtbox_AddInfoR2ThreeTimes.Lines.Length = 1 Then
                        rtbox_AddInfoR2ThreeTimes.Height = MaxF * (RtboxLineHeight.Height * rtbox_AddInfoR2ThreeTimes.Lines.Length)
                    Else
                        rtbox_AddInfoR2ThreeTimes.Height = Always2Lines * (RtboxLineHeight.Height * rtbox_AddInfoR2ThreeTimes.Lines.Length)
                    End If
                    Hpos = Hpos + rtbox_AddInfoR2ThreeTimes.Height + 10
                Else
                    lbl_AddInfoR2ThreeTimes.Text = "No " & DisplayCompType(Comp.Type, False, True) & " ride in a heat with one line less Three Times."
                    Hpos = Hpos + HeightLine.Height + 10
                    rtbox_AddInfoR2ThreeTimes.Visible = False
                End If
            End If

            If Comp.NumSessions >= 2 Then
                lbl_AddInfoR2Twice.Visible = True
                Hpos = Hpos + 0
                lbl_AddInfoR2Twice.Location = New Point(20, Hpos)
                If DrawMsgNumR2Twice > 0 Then
                    rtbox_AddInfoR2Twice.Clear()
                    lbl_AddInfoR2Twice.Text = "The following " & DisplayCompType(Comp.Type, False, True) & " ride in a heat with one line less twice. (" & DrawMsgNumR2Twice & ")"
                    Hpos = Hpos + HeightLine.Height + 10
                    rtbox_AddInfoR2Twice.Location = New Point(20, Hpos)
                    rtbox_AddInfoR2Twice.Visible = True
                    rtbox_AddInfoR2Twice.ReadOnly = True
                    rtbox_AddInfoR2Twice.BackColor = Color.White
                    For I = 1 To DrawMsgNumR2Twice
                        rtbox_AddInfoR2Twice.AppendText(DrawMsgListR2Twice(I))
                        If I < DrawMsgNumR2Twice Then rtbox_AddInfoR2Twice.AppendText(Environment.NewLine)
                    Next
                    rtbox_AddInfoR2Twice.Width = 700
                    If rtbox_AddInfoR2Twice.Lines.Length = 1 Then
                        rtbox_AddInfoR2Twice.Height = MaxF * (RtboxLineHeight.Height * rtbox_AddInfoR2Twice.Lines.Length)
                    Else
                        rtbox_AddInfoR2Twice.Height = Always2Lines * (RtboxLineHeight.Height * rtbox_AddInfoR2Twice.Lines.Length)
                    End If
                    Hpos = Hpos + rtbox_AddInfoR2Twice.Height + 10
                Else
                    lbl_AddInfoR2Twice.Text = "No " & DisplayCompType(Comp.Type, False, True) & " ride in a heat with one line less twice."
                    Hpos = Hpos + HeightLine.Height + 10
                    rtbox_AddInfoR2Twice.Visible = False
                End If
            End If
        End If


    End Sub

    ''' <summary>
    ''' Empties and hides all twelve result controls. Hidden sections therefore print as an empty
    ''' label with no lines.
    ''' </summary>
    Private Sub ClearAnalyzeInfo()
        lbl_AddInfoR1Twice.Text = ""
        lbl_AddInfoR1ThreeTimes.Text = ""
        lbl_AddInfoR1FourTimes.Text = ""

        lbl_AddInfoR1Twice.Visible = False
        lbl_AddInfoR1ThreeTimes.Visible = False
        lbl_AddInfoR1FourTimes.Visible = False

        rtbox_AddInfoR1Twice.Text = ""
        rtbox_AddInfoR1ThreeTimes.Text = ""
        rtbox_AddInfoR1FourTimes.Text = ""

        rtbox_AddInfoR1Twice.Visible = False
        rtbox_AddInfoR1ThreeTimes.Visible = False
        rtbox_AddInfoR1FourTimes.Visible = False

        lbl_AddInfoR2Twice.Text = ""
        lbl_AddInfoR2ThreeTimes.Text = ""
        lbl_AddInfoR2FourTimes.Text = ""

        lbl_AddInfoR2Twice.Visible = False
        lbl_AddInfoR2ThreeTimes.Visible = False
        lbl_AddInfoR2FourTimes.Visible = False

        rtbox_AddInfoR2Twice.Text = ""
        rtbox_AddInfoR2ThreeTimes.Text = ""
        rtbox_AddInfoR2FourTimes.Text = ""

        rtbox_AddInfoR2Twice.Visible = False
        rtbox_AddInfoR2ThreeTimes.Visible = False
        rtbox_AddInfoR2FourTimes.Visible = False
    End Sub

    ''' <summary>
    ''' True when not every heat in every session has the same number of lines. Example: line counts
    ''' 4, 4, 3 give HMax 4 and HMin 3, so the result is True. With no sessions or heats, the loops
    ''' do not run and 0 &lt;&gt; 9999 also returns True.
    ''' </summary>
    Private Function EasyHeats() As Boolean
        Dim HMax As Integer = 0, HMin As Integer = 9999
        For R As Integer = 1 To Comp.NumSessions
            For H As Integer = 1 To Comp.NumHeats(1)
                If HMax < Comp.NumLines(R, H) Then HMax = Comp.NumLines(R, H)
                If HMin > Comp.NumLines(R, H) Then HMin = Comp.NumLines(R, H)
            Next H
        Next R
        If HMax <> HMin Then Return True Else Return False
    End Function

    ''' <summary>
    ''' Passes the competition sizes, settings and log paths to the helper. It must run before
    ''' either rule method, because those write into DrawClass.CurDraw and depend on the ReDim here.
    ''' NumLinesSessions is taken from session 1 only.
    ''' </summary>
    Private Sub InitializeDrawClassVariabels()

        DrawClass.DrawType = "Normal"
        DrawClass.NumSessions = Comp.NumSessions
        DrawClass.NumHeatsSessions = Comp.NumHeats(1)
        DrawClass.MaxNumLines = Comp.MaxNumLines
        ReDim DrawClass.NumLinesSessions(Comp.NumHeats(1))
        For H As Integer = 1 To Comp.NumHeats(1)
            DrawClass.NumLinesSessions(H) = Comp.NumLines(1, H)
        Next H
        ReDim DrawClass.CurDraw(Comp.NumSessions, Comp.NumHeats(1), Comp.MaxNumLines)
        For R As Integer = 1 To Comp.NumSessions
            For H As Integer = 1 To Comp.NumHeats(1)
                For L As Integer = 1 To Comp.NumLines(R, H)
                    DrawClass.CurDraw(R, H, L) = CurDraw(R, H, L)
                Next L
            Next H
        Next R
        DrawClass.DrawNumTot = DrawNumTot
        DrawClass.EasyHeats = EasyHeats()
        DrawClass.DrawValidationType = DrawValidationType
        ' Overrides the value just copied, so the helper always gets validation type "1".
        DrawClass.DrawValidationType = "1"c
        DrawClass.spLogDir = spLogDir
        DrawClass.spLogFileDrawing = spLogFileDrawing
        DrawClass.spLogFileDrawTest = spLogFileDrawTest

        DrawClass.Weight3times = Weight3times
        DrawClass.Weight4times = Weight4times
        DrawClass.NumTPI = Comp.TotNumTPIs()
    End Sub

    ''' <summary>
    ''' Writes the six sections to a PDF in screen order, reading the text back from the labels and
    ''' text boxes. Each section is a bold label and then one line per entry. Page breaks are
    ''' handled by NewPageDrawInfo. Headers and footers are added only after the last page is known,
    ''' so each footer can show the total page count.
    ''' </summary>
    Private Sub btn_PrintDrawAnalyze_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
            Handles btn_PrintAnalyze.Click

        Dim i As Integer
        Dim OrgMsg As String

        'Procedure to setup the PDF files ..........................................................Begin
        Dim TheDoc As New PdfSharp.Pdf.PdfDocument
        Dim SingPage As PdfSharp.Pdf.PdfPage
        ' Graphics objects per page, 1-based and grown with ReDim Preserve each time a page is
        ' added.
        Dim XGraphPage() As PdfSharp.Drawing.XGraphics
        Dim PosHCounter As Integer
        Dim PageNum As Integer = 0
        Dim LastPageNum As Integer
        Dim XOrientation, XSize As Integer
        Dim MaxHDosH As Integer
        Dim MaxVDosV As Integer
        Dim LblTtlFontNSize As Integer = 14
        Dim LblFontNSize As Integer = 11
        Dim CpyRgntFntSize As Integer = 9
        Dim FontLabel As New PdfSharp.Drawing.XFont(spPaperFontName, LblTtlFontNSize, PdfSharp.Drawing.XFontStyle.BoldItalic)
        Dim FontLabelNum As New PdfSharp.Drawing.XFont(spPaperFontName, LblFontNSize, PdfSharp.Drawing.XFontStyle.BoldItalic)
        Dim FontCopyright As New PdfSharp.Drawing.XFont(spPaperFontName, CpyRgntFntSize, PdfSharp.Drawing.XFontStyle.BoldItalic)
        Dim LineSpacing As Single = 1.2
        ' Space kept free at the page bottom. A new page starts when PosHCounter + 40 passes the
        ' usable height from DefinePaper2.
        Dim MaxPageLine As Integer = 40
        Dim ST As String
        Dim Lines As Integer


        OrgMsg = "Draw Analysis"
        PageNum = 1
        LastPageNum = PageNum

        SingPage = TheDoc.AddPage
        ReDim Preserve XGraphPage(PageNum)
        XGraphPage(PageNum) = PdfSharp.Drawing.XGraphics.FromPdfPage(SingPage)
        DefinePaper2(SingPage, "Portrait", XOrientation, XSize, MaxVDosV, MaxHDosH)
        ' Vertical start of the content on every page, leaving room for the header written later.
        PosHCounter = 150
        ST = lbl_AddInfoR1FourTimes.Text
        ' An empty box has no lines, so Lines is -1 and the loop is skipped, but the label,
        ' possibly an empty string, still takes 20 points.
        Lines = rtbox_AddInfoR1FourTimes.Lines.Length - 1
        If PosHCounter + MaxPageLine > MaxHDosH Then _
            Call NewPageDrawInfo(TheDoc, SingPage, XGraphPage, FontLabel, FontCopyright, ST, PosHCounter, PageNum, False)
        XGraphPage(PageNum).DrawString(ValPrtTxt(ST), FontLabel, PdfSharp.Drawing.XBrushes.Black, _
                spPaperMargin, PosHCounter, PdfSharp.Drawing.XStringFormats.TopLeft)
        PosHCounter = PosHCounter + 20

        For i = 0 To Lines
            XGraphPage(PageNum).DrawString(ValPrtTxt(rtbox_AddInfoR1FourTimes.Lines(i)), FontLabelNum, PdfSharp.Drawing.XBrushes.Black, _
                    spPaperMargin, PosHCounter, PdfSharp.Drawing.XStringFormats.TopLeft)
            ' Each entry moves down CInt(1.2 × 11) = 13 points.
            PosHCounter = PosHCounter + CInt(LineSpacing * LblFontNSize)

            ' A page break happens only when more lines remain, and the label is repeated on the
            ' new page so the continued list keeps its heading.
            If PosHCounter + MaxPageLine > MaxHDosH And i < Lines Then
                Call NewPageDrawInfo(TheDoc, SingPage, XGraphPage, FontLabel, FontCopyright, ST, PosHCounter, PageNum, True)
            End If
        Next

        ' Adds a 20 point gap below a section only when it printed any lines.
        If rtbox_AddInfoR1FourTimes.Lines.Length > 0 Then PosHCounter = PosHCounter + 20


        ST = lbl_AddInfoR1ThreeTimes.Text
        Lines = rtbox_AddInfoR1ThreeTimes.Lines.Length - 1
        If PosHCounter + MaxPageLine > MaxHDosH Then _
            Call NewPageDrawInfo(TheDoc, SingPage, XGraphPage, FontLabel, FontCopyright, ST, PosHCounter, PageNum, False)
        XGraphPage(PageNum).DrawString(ValPrtTxt(ST), FontLabel, PdfSharp.Drawing.XBrushes.Black, _
                spPaperMargin, PosHCounter, PdfSharp.Drawing.XStringFormats.TopLeft)
        PosHCounter = PosHCounter + 20

        For i = 0 To Lines
            XGraphPage(PageNum).DrawString(ValPrtTxt(rtbox_AddInfoR1ThreeTimes.Lines(i)), FontLabelNum, PdfSharp.Drawing.XBrushes.Black, _
                    spPaperMargin, PosHCounter, PdfSharp.Drawing.XStringFormats.TopLeft)
            PosHCounter = PosHCounter + CInt(LineSpacing * LblFontNSize)

            If PosHCounter + MaxPageLine > MaxHDosH And i < Lines Then
                Call NewPageDrawInfo(TheDoc, SingPage, XGraphPage, FontLabel, FontCopyright, ST, PosHCounter, PageNum, True)
            End If

        Next

        If rtbox_AddInfoR1ThreeTimes.Lines.Length > 0 Then PosHCounter = PosHCounter + 20


        ST = lbl_AddInfoR1Twice.Text
        Lines = rtbox_AddInfoR1Twice.Lines.Length - 1
        If PosHCounter + MaxPageLine > MaxHDosH Then _
            Call NewPageDrawInfo(TheDoc, SingPage, XGraphPage, FontLabel, FontCopyright, ST, PosHCounter, PageNum, False)
        XGraphPage(PageNum).DrawString(ValPrtTxt(ST), FontLabel, PdfSharp.Drawing.XBrushes.Black, _
                spPaperMargin, PosHCounter, PdfSharp.Drawing.XStringFormats.TopLeft)
        PosHCounter = PosHCounter + 20

        For i = 0 To Lines
            XGraphPage(PageNum).DrawString(ValPrtTxt(rtbox_AddInfoR1Twice.Lines(i)), FontLabelNum, PdfSharp.Drawing.XBrushes.Black, _
                    spPaperMargin, PosHCounter, PdfSharp.Drawing.XStringFormats.TopLeft)
            PosHCounter = PosHCounter + CInt(LineSpacing * LblFontNSize)

            If PosHCounter + MaxPageLine > MaxHDosH And i < Lines Then
                Call NewPageDrawInfo(TheDoc, SingPage, XGraphPage, FontLabel, FontCopyright, ST, PosHCounter, PageNum, True)
            End If
        Next

        If rtbox_AddInfoR1Twice.Lines.Length > 0 Then PosHCounter = PosHCounter + 20


        ST = lbl_AddInfoR2FourTimes.Text
        Lines = rtbox_AddInfoR2FourTimes.Lines.Length - 1
        If PosHCounter + MaxPageLine > MaxHDosH Then _
            Call NewPageDrawInfo(TheDoc, SingPage, XGraphPage, FontLabel, FontCopyright, ST, PosHCounter, PageNum, False)
        XGraphPage(PageNum).DrawString(ValPrtTxt(ST), FontLabel, PdfSharp.Drawing.XBrushes.Black, _
                spPaperMargin, PosHCounter, PdfSharp.Drawing.XStringFormats.TopLeft)
        PosHCounter = PosHCounter + 20

        For i = 0 To Lines
            XGraphPage(PageNum).DrawString(ValPrtTxt(rtbox_AddInfoR2FourTimes.Lines(i)), FontLabelNum, PdfSharp.Drawing.XBrushes.Black, _
                    spPaperMargin, PosHCounter, PdfSharp.Drawing.XStringFormats.TopLeft)
            PosHCounter = PosHCounter + CInt(LineSpacing * LblFontNSize)

            If PosHCounter + MaxPageLine > MaxHDosH And i < Lines Then
                Call NewPageDrawInfo(TheDoc, SingPage, XGraphPage, FontLabel, FontCopyright, ST, PosHCounter, PageNum, True)
            End If
        Next

        If rtbox_AddInfoR2FourTimes.Lines.Length > 0 Then PosHCounter = PosHCounter + 20

        ST = lbl_AddInfoR2ThreeTimes.Text
        Lines = rtbox_AddInfoR2ThreeTimes.Lines.Length - 1
        If PosHCounter + MaxPageLine > MaxHDosH Then _
            Call NewPageDrawInfo(TheDoc, SingPage, XGraphPage, FontLabel, FontCopyright, ST, PosHCounter, PageNum, False)
        XGraphPage(PageNum).DrawString(ValPrtTxt(ST), FontLabel, PdfSharp.Drawing.XBrushes.Black, _
                spPaperMargin, PosHCounter, PdfSharp.Drawing.XStringFormats.TopLeft)
        PosHCounter = PosHCounter + 20

        For i = 0 To Lines
            XGraphPage(PageNum).DrawString(ValPrtTxt(rtbox_AddInfoR2ThreeTimes.Lines(i)), FontLabelNum, PdfSharp.Drawing.XBrushes.Black, _
                    spPaperMargin, PosHCounter, PdfSharp.Drawing.XStringFormats.TopLeft)
            PosHCounter = PosHCounter + CInt(LineSpacing * LblFontNSize)

            If PosHCounter + MaxPageLine > MaxHDosH And i < Lines Then
                Call NewPageDrawInfo(TheDoc, SingPage, XGraphPage, FontLabel, FontCopyright, ST, PosHCounter, PageNum, True)
            End If
        Next

        If rtbox_AddInfoR2ThreeTimes.Lines.Length > 0 Then PosHCounter = PosHCounter + 20

        ST = lbl_AddInfoR2Twice.Text
        Lines = rtbox_AddInfoR2Twice.Lines.Length - 1
        If PosHCounter + MaxPageLine > MaxHDosH Then _
            Call NewPageDrawInfo(TheDoc, SingPage, XGraphPage, FontLabel, FontCopyright, ST, PosHCounter, PageNum, False)
        XGraphPage(PageNum).DrawString(ValPrtTxt(ST), FontLabel, PdfSharp.Drawing.XBrushes.Black, _
                spPaperMargin, PosHCounter, PdfSharp.Drawing.XStringFormats.TopLeft)
        PosHCounter = PosHCounter + 20

        For i = 0 To Lines
            XGraphPage(PageNum).DrawString(ValPrtTxt(rtbox_AddInfoR2Twice.Lines(i)), FontLabelNum, PdfSharp.Drawing.XBrushes.Black, _
                    spPaperMargin, PosHCounter, PdfSharp.Drawing.XStringFormats.TopLeft)
            PosHCounter = PosHCounter + CInt(LineSpacing * LblFontNSize)

            If PosHCounter + MaxPageLine > MaxHDosH And i < Lines Then
                Call NewPageDrawInfo(TheDoc, SingPage, XGraphPage, FontLabel, FontCopyright, ST, PosHCounter, PageNum, True)
            End If
        Next
        ' Kept because PageNum is reused as the loop variable for writing headers and footers.
        LastPageNum = PageNum

        'Set the top headings and end headings
        For PageNum = 1 To LastPageNum
            WritePaperHeader5(XGraphPage(PageNum), OrgMsg, True, True)
            WritePaperFooter2(XGraphPage(PageNum), PageNum, LastPageNum, XOrientation, XSize)
        Next

        'SAVE the Pdf Document
        SavePdfDocument(TheDoc, OrgMsg, False)

    End Sub

    ''' <summary>
    ''' Finishes the current page with a "continued" note, adds a page sized from GlobVar.PaperType,
    ''' and extends gfx to the new page number. PosHCounter is reset to 150, and the label is
    ''' optionally repeated. PageNumber and PosHCounter are ByRef, so the caller carries on at the
    ''' new position.
    ''' </summary>
    Private Sub NewPageDrawInfo(ByRef PDFDoc As PdfSharp.Pdf.PdfDocument, ByRef Page As PdfSharp.Pdf.PdfPage, _
                ByRef gfx() As PdfSharp.Drawing.XGraphics, ByVal FontLabel As PdfSharp.Drawing.XFont, _
                ByVal FontContinued As PdfSharp.Drawing.XFont, ByVal LabelText As String, _
                ByRef PosHCounter As Integer, ByRef PageNumber As Integer, _
                ByVal PrintLabel As Boolean)

        gfx(PageNumber).DrawString("continued on next page....", FontContinued, PdfSharp.Drawing.XBrushes.Black, _
                                       spPaperMargin, PosHCounter, PdfSharp.Drawing.XStringFormats.TopLeft)
        PageNumber += 1
        Page = PDFDoc.AddPage

        Select Case GlobVar.PaperType
            Case "A4"
                Page.Size = PdfSharp.PageSize.A4
            Case "Letter"
                Page.Size = PdfSharp.PageSize.Letter
            ' For any other paper type, a message is shown and the page keeps PdfSharp's default
            ' size.
            Case Else
                MsgBox("Invalid Paper Type Value in Definepaper: " & GlobVar.PaperType)
        End Select

        ReDim Preserve gfx(PageNumber)
        gfx(PageNumber) = PdfSharp.Drawing.XGraphics.FromPdfPage(Page)
        PosHCounter = 150
        If PrintLabel = True Then
            gfx(PageNumber).DrawString(ValPrtTxt(LabelText), FontLabel, PdfSharp.Drawing.XBrushes.Black, _
                                   spPaperMargin, PosHCounter, PdfSharp.Drawing.XStringFormats.TopLeft)
            PosHCounter += 20
        End If
    End Sub

    Private Sub btn_Close_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
            Handles btn_Close.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Also wired to btn_PrintAnalyze.Click. Its body is empty, so a click does only what
    ''' btn_PrintDrawAnalyze_Click does.
    ''' </summary>
    Private Sub btn_Print_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
            Handles btn_PrintAnalyze.Click

    End Sub
End Class
