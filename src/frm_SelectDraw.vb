''' <summary>
''' Presents a picker of pre-built draws read from an encoded library file, keeping only those whose
''' session count, session-1 heat count and TPI count match the current competition. On Load the
''' form sets the singular and plural wording for the competition type and reads a Boolean flag from
''' AccessibleDescription. On Shown it lays out the fixed controls, then FindAllDraws decodes every
''' record, keeps the matches in FoundDraws and builds one bordered panel per draw, each with a
''' select button and summary lines. ValidateDrawRule1 always supplies a summary of repeated
''' heat-sharing between pairs, and ValidateDrawRule2 supplies an easy-heat summary only when the
''' flag is set. Choosing a draw writes its decoded string back into AccessibleDescription and
''' returns OK, while Cancel returns Cancel.
''' </summary>
Public Class frm_SelectDraw

    ''' <summary>
    ''' Library path built from the shared draws folder when the form is created; FindAllDraws opens
    ''' it.
    ''' </summary>
    Private DrawFileName As String = spDrawsFolder & "Draws.dat"
    ''' <summary>
    ''' Control arrays run parallel to FoundDraws, so index i holds the panel, labels and button for
    ''' the i-th matching draw. They stay Nothing when no draw matches, and the Shown handler relies
    ''' on that.
    ''' </summary>
    Private btn_SelectThisDraw() As Button
    Private pnl_Draw() As Panel
    Private lbl_DrawName() As Label
    Private lbl_DrawInfo1() As Label
    Private lbl_DrawInfo2() As Label
    Private lbl_TotNumDraws As Label

    ''' <summary>
    ''' Decoded draw strings that match the competition, in display order. While loading, each entry
    ''' carries a leading set letter, which is removed after sorting.
    ''' </summary>
    Private FoundDraws As New List(Of String)

    Private numSessions As Integer
    Private numHeats As Integer
    Private numTPIs As Integer

    ''' <summary>
    ''' Set from the caller in Load. When True, each draw also gets the second summary line from
    ''' ValidateDrawRule2.
    ''' </summary>
    Private EasyHeats As Boolean = False

    Private Sub frm_SelectDraw_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ConfigurePopupWindow(Me, 90, 90)
        Me.Text = "Select a High Quality Draw"

        ' These globals supply the wording used by GetInfoLine1 and GetInfoLine2, so they must be
        ' set before Shown triggers FindAllDraws. An unrecognised type leaves whatever values they
        ' already held.
        Select Case Comp.Type
            Case "Ind"
                spCompTypeText = "Rider(s)"
                spCompTypeTextS = "Rider"
                spCompTypeTextM = "Riders"
            Case "Pair"
                spCompTypeText = "Pair(s)"
                spCompTypeTextS = "Pair"
                spCompTypeTextM = "Pairs"
            Case "Team"
                spCompTypeText = "Team(s)"
                spCompTypeTextS = "Team"
                spCompTypeTextM = "Teams"
        End Select

        ' The caller passes the flag as text in AccessibleDescription, which converts to Boolean.
        ' The click handler later overwrites the same property with the chosen draw, so it serves
        ' as both input and result.
        EasyHeats = Me.AccessibleDescription

    End Sub

    Private Sub frm_SelectDraw_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Shown

        ' Layout must run first, because FindAllDraws sizes each draw panel from the client width
        ' of pnl_Draws.
        ConfigureControls()
        FindAllDraws()

        ' When no draw matched, btn_SelectThisDraw was never ReDim'd and indexing it throws, so
        ' focus falls back to Cancel.
        Try
            btn_SelectThisDraw(0).Focus()
        Catch ex As Exception
            btn_Cancel.Focus()
        End Try

    End Sub

    Private Sub ConfigureControls()

        lbl_Heading.Text = Me.Text
        lbl_Heading.Font = New Font(spScreenFontName, 30, FontStyle.Bold Or FontStyle.Italic)
        lbl_Heading.Location = New Point(20, 20)

        btn_Cancel.Width = 200
        ' Right-aligns Cancel 70 px in from the form's right edge, level with the heading.
        btn_Cancel.Location = New Point(Me.ClientSize.Width - btn_Cancel.Width - 70, 20)
        btn_Cancel.Font = New Font(spScreenFontName, 18, FontStyle.Bold Or FontStyle.Italic)
        btn_Cancel.TabIndex = 99 'Final Tab Stop
        ApplyButtonStyle(btn_Cancel)

        ' The scrolling draw area starts 20 px below the heading and fills the rest of the client
        ' area with 10 px margins. AutoScroll makes any number of draw panels reachable.
        pnl_Draws.Location = New Point(10, lbl_Heading.Location.Y + lbl_Heading.Height + 20)
        pnl_Draws.Width = Me.ClientRectangle.Width - 20
        pnl_Draws.Height = Me.ClientRectangle.Height - pnl_Draws.Location.Y - 10
        pnl_Draws.AutoScroll = True
        pnl_Draws.BorderStyle = BorderStyle.None
        pnl_Draws.BackColor = Me.BackColor

    End Sub

    Private Sub FindAllDraws()

        Dim currYliftPG As Integer
        Dim EncryptedDrawString As String = Nothing
        Dim EncryptedNumSessions As String = Nothing
        Dim DrawSet As String = Nothing
        Dim DrawString As String = Nothing
        Dim numSessions As Integer = 0
        Dim numHeats As Integer = 0
        Dim numTPIs As Integer = 0
        Dim numMasterRecords As Integer = 0
        Dim fntTitleLabel As Font
        Dim fntTitleBtn As Font
        Dim fntInfo As Font
        Dim currXliftPG As Integer
        Dim numDrawSets As Integer

        Try

            ' A failure opening the file or reading the version line lands in the outer Catch and
            ' leaves FoundDraws empty, so the "No Draws found" message is shown.
            Dim drMasterData As System.IO.StreamReader = System.IO.File.OpenText(DrawFileName)

            'Check that this is the expected version
            If CInt(drMasterData.ReadLine) <> 470 Then
                MsgBox("Invalid Version ID")
                drMasterData.Close()
                ' Exiting here skips both the panel building and the "No Draws found" message, so
                ' only the version message appears.
                Exit Sub
            End If

            ' Each remaining line is one draw record: a 7-character header followed by the encoded
            ' draw body.
            Do Until drMasterData.EndOfStream
                ' A record that fails to parse is skipped and the loop moves on. The error is
                ' shown only in automated-test mode.
                Try
                    EncryptedDrawString = drMasterData.ReadLine() 'Read the first record
                    ' Throws for lines shorter than 7 characters, and the inner Catch turns that
                    ' into a skipped record.
                    EncryptedNumSessions = EncryptedDrawString.Substring(0, 7) 'Extract the Encrypted Header

                    'Reverse encrypted header
                    Dim CharArray() As Char = EncryptedNumSessions.ToCharArray
                    ' The header is stored back to front, so it is reversed before its fields are
                    ' sliced out.
                    Array.Reverse(CharArray)
                    EncryptedNumSessions = New String(CharArray)

                    ' Counts each record that got this far, whether or not it matches; the footer
                    ' label reports this total.
                    numMasterRecords += 1
                    ' After reversal, char 0 is the set character, char 1 the session count, chars
                    ' 2-3 the heat count and chars 4-6 the TPI count. Each numeric field is turned
                    ' into digits by DecryptedDrawID and converted to Integer on assignment.
                    DrawSet = (DecryptedDrawSet(EncryptedNumSessions.Substring(0, 1).ToUpper))
                    numSessions = DecryptedDrawID(EncryptedNumSessions.Substring(1, 1))
                    numHeats = DecryptedDrawID(EncryptedNumSessions.Substring(2, 2))
                    numTPIs = DecryptedDrawID(EncryptedNumSessions.Substring(4, 3))

                    'Look only for Draws matching the current Session/Heat/Team combination
                    If numSessions = Comp.NumSessions And numHeats = Comp.NumHeats(1) And numTPIs = Comp.TotNumTPIs Then
                        ' Only the body after the header is decoded, and only for matching
                        ' records.
                        DrawString = EncryptedDrawString.Substring(7)
                        ' The set letter is prepended so that the later Sort groups draws by set A
                        ' to D before ordering by content.
                        FoundDraws.Add(DrawSet & DecryptedDrawString(DrawString)) 'Insert leading "A"-"D" to indicate which Draw Set is involved
                    End If

                Catch ex As Exception
                    If tpAutoTest Then MsgBox("Error 1")
                    If tpAutoTest Then MsgBox(ex.Message)
                End Try
            Loop

            drMasterData.Close()

        Catch ex As Exception
            If tpAutoTest Then MsgBox("Error 2")
            If tpAutoTest Then MsgBox(ex.Message)
        End Try

        'Trim Leading "A" -"D" Chars
        FoundDraws.Sort()
        ' After sorting, the set prefix is stripped. Each entry is left as the plain
        ' space-separated number list that the validators and the click handler expect.
        For i As Integer = 0 To FoundDraws.Count - 1
            FoundDraws(i) = FoundDraws(i).Substring(1)
        Next

        fntTitleLabel = New Font("Microsoft Sans Serif", 18, FontStyle.Bold Or FontStyle.Italic)
        fntTitleBtn = New Font("Microsoft Sans Serif", 20, FontStyle.Bold Or FontStyle.Italic)
        fntInfo = New Font("Microsoft Sans Serif", 10, FontStyle.Bold Or FontStyle.Italic)

        numDrawSets = FoundDraws.Count
        If numDrawSets > 0 Then

            ' PG positions draw panels inside pnl_Draws, DI is the inset of content within a
            ' panel, and DL tracks the current control's position inside the panel.
            currXliftPG = 10
            Dim currXliftDI As Integer = 20
            Dim currYliftDI As Integer = 10
            Dim currXliftDL As Integer
            Dim currYliftDL As Integer = 20

            ' Arrays are sized to the match count, so index i lines up with FoundDraws(i).
            ReDim btn_SelectThisDraw(numDrawSets - 1)
            ReDim pnl_Draw(numDrawSets - 1)
            ReDim lbl_DrawName(numDrawSets - 1)
            ReDim lbl_DrawInfo1(numDrawSets - 1)
            ReDim lbl_DrawInfo2(numDrawSets - 1)

            For i As Integer = 0 To numDrawSets - 1

                ' Panels stack vertically: the first sits 20 px from the top and each later one 20
                ' px below the previous panel's bottom. For example, panels 130 px high get tops
                ' of 20, 170 and 320.
                If i = 0 Then
                    currYliftPG = 20
                Else
                    currYliftPG += pnl_Draw(i - 1).Height + 20
                End If

                pnl_Draw(i) = New Panel
                pnl_Draw(i).Location = New Point(currXliftPG, currYliftPG)
                pnl_Draw(i).BackColor = Me.BackColor
                pnl_Draw(i).BorderStyle = BorderStyle.FixedSingle
                pnl_Draws.Controls.Add(pnl_Draw(i))

                currXliftDL = currXliftDI
                currYliftDL = currYliftDI
                lbl_DrawName(i) = New Label
                lbl_DrawName(i).Location = New Point(currXliftDL, currYliftDL)
                lbl_DrawName(i).AutoSize = True
                ' The displayed numbering is 1-based while the array index is 0-based.
                lbl_DrawName(i).Text = "High Quality Draw " & (i + 1)
                lbl_DrawName(i).Font = fntTitleLabel
                pnl_Draw(i).Controls.Add(lbl_DrawName(i))

                ' The select button starts 30 px right of the auto-sized name label and 5 px
                ' higher, so it sits level with the taller button text.
                currXliftDL = currXliftDL + lbl_DrawName(i).Width + 30
                btn_SelectThisDraw(i) = New Button
                btn_SelectThisDraw(i).Location = New Point(currXliftDL, currYliftDL - 5)
                btn_SelectThisDraw(i).AutoSize = False
                btn_SelectThisDraw(i).Height = 50
                ' The index is stored as text in AccessibleName and read back with CInt in the
                ' click handler to find the matching FoundDraws entry.
                btn_SelectThisDraw(i).AccessibleName = i       'Use this property to store the appropriate DrawSet and DrawID
                ' Tab order follows display order, and Cancel's 99 keeps it last.
                btn_SelectThisDraw(i).TabIndex = i + 1
                btn_SelectThisDraw(i).Text = "Select this High Quality Draw"
                ' In automated-test mode the button text carries the draw number, so each button's
                ' text is distinct.
                If tpAutoTest Then btn_SelectThisDraw(i).Text = btn_SelectThisDraw(i).Text & " (" & (i + 1) & ")"
                btn_SelectThisDraw(i).Font = fntTitleBtn
                ApplyButtonStyle(btn_SelectThisDraw(i))
                AddHandler btn_SelectThisDraw(i).Click, AddressOf Handler_btn_SelectThisDraw_Click
                pnl_Draw(i).Controls.Add(btn_SelectThisDraw(i))

                currXliftDL = currXliftDI
                ' The two info lines sit 50 and 75 px below the title row.
                currYliftDL += 50
                lbl_DrawInfo1(i) = New Label
                lbl_DrawInfo1(i).Location = New Point(currXliftDL, currYliftDL)
                lbl_DrawInfo1(i).AutoSize = True
                lbl_DrawInfo1(i).Text = ValidateDrawRule1(FoundDraws(i))
                lbl_DrawInfo1(i).Font = fntInfo
                pnl_Draw(i).Controls.Add(lbl_DrawInfo1(i))

                currXliftDL = currXliftDI
                currYliftDL += 25
                lbl_DrawInfo2(i) = New Label
                lbl_DrawInfo2(i).Location = New Point(currXliftDL, currYliftDL)
                lbl_DrawInfo2(i).AutoSize = True
                ' Without the flag this label stays empty but is still placed, and the panel
                ' height below is still measured from it.
                If EasyHeats Then lbl_DrawInfo2(i).Text = ValidateDrawRule2(FoundDraws(i))
                lbl_DrawInfo2(i).Font = fntInfo
                pnl_Draw(i).Controls.Add(lbl_DrawInfo2(i))

                ' The panel leaves 10 px on each side inside the scroll area, and its height ends
                ' 20 px below the last info label. The button is then stretched to stop 20 px
                ' before the panel's right edge.
                pnl_Draw(i).Width = pnl_Draws.ClientRectangle.Width - 10 - 10
                pnl_Draw(i).Height = lbl_DrawInfo2(i).Location.Y + lbl_DrawInfo2(i).Height + 20
                btn_SelectThisDraw(i).Width = pnl_Draw(i).Width - btn_SelectThisDraw(i).Location.X - 20

            Next

            ' After the loop, currYliftPG is the top of the last panel. Adding the first panel's
            ' height plus 20 places the footer below the stack.
            currYliftPG += pnl_Draw(0).Height + 20
            lbl_TotNumDraws = New Label
            lbl_TotNumDraws.AutoSize = True
            lbl_TotNumDraws.Font = New Font(spScreenFontName, 12, FontStyle.Bold Or FontStyle.Italic)
            lbl_TotNumDraws.Location = New Point(currXliftPG, currYliftPG)
            ' Reports every record counted while reading, not just the ones shown.
            lbl_TotNumDraws.Text = "There are currently " & numMasterRecords & " High Quality Draws in the Draw Library."
            pnl_Draws.Controls.Add(lbl_TotNumDraws)
            lbl_TotNumDraws.BringToFront()
            ' Leaving here skips the no-draws message that follows.
            Exit Sub

        End If

        ' Reached only when nothing matched or the file could not be read.
        Dim myTitle As String = "No Draws found"
        Dim myMessage As String = "There are currently no premade High Quality Draws for this combination" & vbNewLine & vbNewLine
        myMessage += "If you send us a request for the draw you need we may be able to help you." & vbNewLine & vbNewLine
        myMessage += "Please contact us on facebook group Arena Draw Helpers (www.draw-helpers.example/groups/support/)" & vbNewLine & vbNewLine
        myMessage += "or send us an email (helpdesk@draw-helpers.example)."
        gpMsgBox(myMessage, myTitle, gpMsgBoxButtons.OK, gpMsgBoxIcon.Information, 1)

    End Sub

    ''' <summary>
    ''' Takes each line of session 1 as a starting entrant and gathers everyone it shares a heat
    ''' with across all sessions. It sorts that list so repeats sit next to each other, then counts
    ''' runs showing 2, 3 or 4 meetings. Each pair is counted once from each side, so the totals are
    ''' halved before formatting.
    ''' </summary>
    Public Function ValidateDrawRule1(ByVal theDrawString As String) As String

        Dim C As Integer
        Dim numTwice As Integer = 0
        Dim numThreeTimes As Integer = 0
        Dim numFourTimes As Integer = 0
        Dim Is1stMeet As Boolean = False
        Dim Is2ndMeet As Boolean = False
        Dim Is3rdMeet As Boolean = False
        Dim currTeam As Integer = 0
        Dim Totals As New List(Of String)
        ' The draw string is the space-separated list from DecryptedDrawString, ordered by
        ' session, then heat, then line.
        Dim DrawSet() As String = theDrawString.Split(" ")
        ' Indices are 1-based, so index 0 on each axis is unused. The bounds come from the largest
        ' heat and line counts so that every session fits.
        Dim tmpDraw3(Comp.NumSessions, Comp.MaxUsedHeats(), Comp.MaxNumLines()) As Integer
        Dim infoLine As String

        'Transfer Draw into Array
        C = 0
        ' Consumes DrawSet strictly in session, heat, line order. The string needs at least as
        ' many entries as the competition has lines, or indexing throws.
        For S As Integer = 1 To Comp.NumSessions
            For H As Integer = 1 To Comp.NumHeats(S)
                For L As Integer = 1 To Comp.NumLines(S, H)
                    tmpDraw3(S, H, L) = DrawSet(C)
                    C += 1
                Next
            Next
        Next

        'Determine meets in First Session
        For H As Integer = 1 To Comp.NumHeats(1)
            For L As Integer = 1 To Comp.NumLines(1, H)
                currTeam = tmpDraw3(1, H, L)

                'Build the list to be validated
                Totals.Clear()
                ' Totals(0) is the "0" placeholder that BuildListRule1 adds, so the scan below
                ' starts at index 1.
                Totals = BuildListRule1(tmpDraw3, currTeam, H)

                'Validate the List
                Is1stMeet = False
                Is2ndMeet = False
                Is3rdMeet = False
                ' Runs of equal neighbours drive a small state machine. For the sorted list
                ' "0","3","5","5","7": C=1 compares 3 with 5 and resets, C=2 finds 5=5 so
                ' Is1stMeet is set and numTwice becomes 1, and C=3 compares 5 with 7 and resets.
                For C = 1 To Totals.Count - 2
                    If Totals(C) = Totals(C + 1) Then
                        If Is2ndMeet Then
                            Is3rdMeet = True
                            Is2ndMeet = False
                        ElseIf Is1stMeet Then
                            Is2ndMeet = True
                            Is1stMeet = False
                        Else
                            Is1stMeet = True
                        End If
                    Else
                        Is1stMeet = False
                        Is2ndMeet = False
                        Is3rdMeet = False
                    End If

                    ' Each step up a run moves the previous tier's count into the next tier. So an
                    ' opponent listed three times ends as one numThreeTimes and zero numTwice.
                    If Is3rdMeet Then
                        numFourTimes += 1
                        numThreeTimes -= 1
                    ElseIf Is2ndMeet Then
                        numThreeTimes += 1
                        numTwice -= 1
                    ElseIf Is1stMeet Then
                        numTwice += 1
                    End If

                Next
            Next
        Next

        'Counter Invalid Condition
        If numTwice Mod 2 <> 0 Then MsgBox("Result for Rule 1 (Twice) is ODD!!!!")
        ' Each pair is seen from both entrants, so these totals are expected to be even, and an
        ' odd count raises a warning.
        If numThreeTimes Mod 2 <> 0 Then MsgBox("Result for Rule 1 (ThreeTimes) is ODD!!!!")

        ' The halved counts are joined as "a / b / c", the format GetInfoLine1 parses. For
        ' example, 4, 2 and 0 become "2 / 1 / 0".
        infoLine = numTwice / 2 & " / " & numThreeTimes / 2 & " / " & numFourTimes / 2
        Return GetInfoLine1(infoLine)

    End Function

    ''' <summary>
    ''' Returns a sorted list of "0" followed by every entrant sharing a heat with CurrentTeam. It
    ''' covers the given heat in session 1 and, in each later session that exists up to 4, the heat
    ''' where the team is found. Session 2 is always scanned, so the draw needs at least two
    ''' sessions.
    ''' </summary>
    Public Function BuildListRule1(ByVal tmpDraw3(,,) As Integer, ByVal CurrentTeam As Integer, ByVal InitialHeat As Integer) As List(Of String)
        'This function is designed to accomodate additional Sessions beyond the 4 currently set up below

        Dim ninjaHeat As Integer
        Dim ninjaFlag As Boolean
        Dim s As New List(Of String)

        'Add Current Team to List
        s.Clear()
        ' The placeholder occupies index 0, which the callers' scans skip by starting at 1.
        s.Add("0")

        'In 1st Session, look at the Draw from Initial Heat Backwards
        ninjaHeat = InitialHeat
        For L As Integer = 1 To Comp.NumLines(1, ninjaHeat)
            ' The team itself is left out, so only opponents are listed; the Integer values become
            ' text on Add.
            If CurrentTeam <> tmpDraw3(1, ninjaHeat, L) Then s.Add(tmpDraw3(1, ninjaHeat, L))
        Next

        'In 2nd Session, look for the CurrentTeam (Find the 1st Co-Ordinate)
        ninjaFlag = False
        ' Finds the first heat in session 2 that holds the team. Exit For only leaves the line
        ' loop, so ninjaFlag is needed to leave the heat loop as well.
        For H = 1 To Comp.NumHeats(2)
            For L = 1 To Comp.NumLines(2, H)
                If CurrentTeam = tmpDraw3(2, H, L) Then
                    ninjaHeat = H
                    ninjaFlag = True
                    Exit For
                End If
            Next
            If ninjaFlag Then Exit For
        Next

        'In 2nd Session, look at the Draw from Ninja Heat Backwards (the 1st Co-Ordinate contains the correct Heat number)
        For L As Integer = 1 To Comp.NumLines(2, ninjaHeat)
            If CurrentTeam <> tmpDraw3(2, ninjaHeat, L) Then s.Add(tmpDraw3(2, ninjaHeat, L))
        Next

        'In 3rd Session, look for the CurrentTeam (Find the 1st Co-Ordinate)
        If Comp.NumSessions > 2 Then
            ninjaFlag = False
            For H = 1 To Comp.NumHeats(3)
                For L = 1 To Comp.NumLines(3, H)
                    If CurrentTeam = tmpDraw3(3, H, L) Then
                        ninjaHeat = H
                        ninjaFlag = True
                        Exit For
                    End If
                Next
                If ninjaFlag Then Exit For
            Next

            'In 3rd Session, look at the Draw from Ninja Heat Backwards (the 1st Co-Ordinate contains the correct Heat number)
            For L As Integer = 1 To Comp.NumLines(3, ninjaHeat)
                If CurrentTeam <> tmpDraw3(3, ninjaHeat, L) Then s.Add(tmpDraw3(3, ninjaHeat, L))
            Next
        End If

        'In 4th Session, look for the CurrentTeam (Find the 1st Co-Ordinate)
        If Comp.NumSessions > 3 Then
            ninjaFlag = False
            For H = 1 To Comp.NumHeats(4)
                For L = 1 To Comp.NumLines(4, H)
                    If CurrentTeam = tmpDraw3(4, H, L) Then
                        ninjaHeat = H
                        ninjaFlag = True
                        Exit For
                    End If
                Next
                If ninjaFlag Then Exit For
            Next

            'In 4th Session, look at the Draw from Ninja Heat Backwards (the 1st Co-Ordinate contains the correct Heat number)
            For L As Integer = 1 To Comp.NumLines(4, ninjaHeat)
                If CurrentTeam <> tmpDraw3(4, ninjaHeat, L) Then s.Add(tmpDraw3(4, ninjaHeat, L))
            Next
        End If

        ' Sorting as text keeps equal values adjacent, which is all the run counting needs;
        ' numeric order is not kept, so "10" sorts before "2".
        s.Sort()
        Return s

    End Function

    ''' <summary>
    ''' Parses "a / b / c" into a sentence. The three-times and four-times parts are read only when
    ''' the competition has at least 3 or exactly 4 sessions.
    ''' </summary>
    Private Function GetInfoLine1(ByVal workline As String) As String

        'Extract the relevant elements from the input string (the string built from the raw Draw Record)
        Try
            Dim numTwice As String = Nothing
            Dim numThreeTimes As String = Nothing
            Dim numFourTimes As String = Nothing
            Dim tmpInfoLine1 As String = Nothing
            Dim idxSlash As Integer

            ' Substring(0, idxSlash - 1) drops the space before the slash. In "12 / 3 / 0" the
            ' slash is at 3, giving "12", and Substring(idxSlash + 2) then skips "/ " to leave "3
            ' / 0".
            idxSlash = workline.IndexOf("/")
            numTwice = workline.Substring(0, idxSlash - 1)
            If CInt(numTwice) = 0 Then tmpInfoLine1 = "No " & spCompTypeTextM & " ride against each other twice"
            If CInt(numTwice) > 0 Then tmpInfoLine1 = numTwice & " " & spCompTypeTextM & " ride against each other twice"

            If Comp.NumSessions >= 3 Then
                workline = workline.Substring(idxSlash + 2)
                idxSlash = workline.IndexOf("/")
                numThreeTimes = workline.Substring(0, idxSlash - 1)
                If CInt(numTwice) > 0 Then tmpInfoLine1 = tmpInfoLine1 & ". "
                If CInt(numThreeTimes) = 0 Then tmpInfoLine1 = tmpInfoLine1 & "No " & spCompTypeTextM & " ride against each other 3 times"
                If CInt(numThreeTimes) > 0 Then tmpInfoLine1 = tmpInfoLine1 & numThreeTimes & " " & spCompTypeText & " ride against each other 3 times"

                If Comp.NumSessions = 4 Then
                    workline = workline.Substring(idxSlash + 2)
                    numFourTimes = workline
                    If CInt(numTwice) > 0 Or CInt(numThreeTimes) > 0 Then tmpInfoLine1 = tmpInfoLine1 & ". "
                    If CInt(numFourTimes) = 0 Then tmpInfoLine1 = tmpInfoLine1 & "No " & spCompTypeTextM & " ride against each other 4 times"
                    If CInt(numFourTimes) > 0 Then tmpInfoLine1 = tmpInfoLine1 & numFourTimes & " " & spCompTypeText & " ride against each other 4 times"
                End If
            End If

            ' With fewer sessions, the unread counts are still Nothing, which CInt turns into 0,
            ' so this all-zero case still applies.
            If CInt(numTwice) = 0 AndAlso CInt(numThreeTimes) = 0 AndAlso CInt(numFourTimes) = 0 Then tmpInfoLine1 = "No " & spCompTypeTextM & " ride against each other more than once"
            Return tmpInfoLine1 & "."

        Catch ex As Exception
            ' Any parse failure, such as a missing slash, yields this fallback instead of an
            ' exception.
            Return "No data that describes the quality of this Draw was found."
        End Try

    End Function

    ''' <summary>
    ''' Collects every placement in heats that have fewer lines than the session's largest heat,
    ''' across all sessions. It then counts entrants who appear in such heats 2, 3 or 4 times. Each
    ''' entrant appears once per placement, so the counts are not halved.
    ''' </summary>
    Public Function ValidateDrawRule2(ByVal theDrawString As String) As String

        Dim Totals As New List(Of String)
        Dim C As Integer = 0
        Dim DrawSet() As String = theDrawString.Split(" ")
        ' Stored as text, unlike rule 1, because the list below compares strings.
        Dim tmpDraw3(Comp.NumSessions, Comp.MaxUsedHeats(), Comp.MaxNumLines()) As String
        Dim numTwice As Integer
        Dim numThreeTimes As Integer
        Dim numFourTimes As Integer
        Dim Is1stMeet As Boolean
        Dim Is2ndMeet As Boolean
        Dim Is3rdMeet As Boolean
        Dim infoLine As String

        'Transfer Draw into Array
        For S As Integer = 1 To Comp.NumSessions
            For H As Integer = 1 To Comp.NumHeats(S)
                For L As Integer = 1 To Comp.NumLines(S, H)
                    tmpDraw3(S, H, L) = DrawSet(C)
                    C += 1
                Next
            Next
        Next

        'Build the list to be validated
        Totals.Clear()
        Totals.Add("0")
        For S As Integer = 1 To Comp.NumSessions
            For H As Integer = 1 To Comp.NumHeats(S)
                ' Only heats shorter than MaxUsedNumLines(S) contribute, so a session whose heats
                ' are all full size adds nothing.
                If Comp.NumLines(S, H) < Comp.MaxUsedNumLines(S) Then
                    For L As Integer = 1 To Comp.NumLines(S, H)
                        Totals.Add(tmpDraw3(S, H, L))
                    Next
                End If
            Next
        Next
        ' Sorting groups each entrant's repeated placements. Totals(0) holds the "0" placeholder,
        ' which the loop skips by starting at 1.
        Totals.Sort()

        'Validate the List
        numTwice = 0
        numThreeTimes = 0
        numFourTimes = 0
        Is1stMeet = False
        Is2ndMeet = False
        Is3rdMeet = False
        ' Same run counter as rule 1. For "0","4","4","4": C=1 sets Is1stMeet and numTwice becomes
        ' 1. C=2 sets Is2ndMeet, numTwice drops to 0 and numThreeTimes becomes 1.
        For C = 1 To Totals.Count - 2
            If Totals(C) = Totals(C + 1) Then
                If Is2ndMeet Then
                    Is3rdMeet = True
                    Is2ndMeet = False
                ElseIf Is1stMeet Then
                    Is2ndMeet = True
                    Is1stMeet = False
                Else
                    Is1stMeet = True
                End If
            Else
                Is1stMeet = False
                Is2ndMeet = False
                Is3rdMeet = False
            End If

            If Is3rdMeet Then
                numFourTimes += 1
                numThreeTimes -= 1
            ElseIf Is2ndMeet Then
                numThreeTimes += 1
                numTwice -= 1
            ElseIf Is1stMeet Then
                numTwice += 1
            End If

        Next

        ' Unhalved counts in the "a / b / c" format that GetInfoLine2 parses.
        infoLine = numTwice & " / " & numThreeTimes & " / " & numFourTimes
        Return GetInfoLine2(infoLine)

    End Function

    ''' <summary>
    ''' Same parsing and fallback as GetInfoLine1, with easy-heat wording.
    ''' </summary>
    Private Function GetInfoLine2(ByVal workline As String) As String

        'Extract the relevant elements from the input string (the string built from the raw Draw Record)
        Try
            Dim numTwice As String = Nothing
            Dim numThreeTimes As String = Nothing
            Dim numFourTimes As String = Nothing
            Dim tmpInfoLine1 As String = Nothing
            Dim idxSlash As Integer

            idxSlash = workline.IndexOf("/")
            numTwice = workline.Substring(0, idxSlash - 1)
            If CInt(numTwice) = 0 Then tmpInfoLine1 = "No " & spCompTypeTextM & " ride in a easy heat twice"
            If CInt(numTwice) > 0 Then tmpInfoLine1 = numTwice & " " & spCompTypeText & " ride in a easy heat twice"

            If Comp.NumSessions >= 3 Then
                workline = workline.Substring(idxSlash + 2)
                idxSlash = workline.IndexOf("/")
                numThreeTimes = workline.Substring(0, idxSlash - 1)
                If CInt(numTwice) > 0 Then tmpInfoLine1 = tmpInfoLine1 & ". "
                If CInt(numThreeTimes) = 0 Then tmpInfoLine1 = tmpInfoLine1 & "No " & spCompTypeTextM & " ride in an easy heat 3 times"
                If CInt(numThreeTimes) > 0 Then tmpInfoLine1 = tmpInfoLine1 & numThreeTimes & " " & spCompTypeText & " ride in an easy heat 3 times"

                If Comp.NumSessions = 4 Then
                    workline = workline.Substring(idxSlash + 2)
                    numFourTimes = workline
                    If CInt(numTwice) > 0 Or CInt(numThreeTimes) > 0 Then tmpInfoLine1 = tmpInfoLine1 & ". "
                    If CInt(numFourTimes) = 0 Then tmpInfoLine1 = tmpInfoLine1 & "No " & spCompTypeTextM & " ride in an easy heat 4 times"
                    If CInt(numFourTimes) > 0 Then tmpInfoLine1 = tmpInfoLine1 & numFourTimes & " " & spCompTypeText & " ride in an easy heat 4 times"
                End If
            End If

            If CInt(numTwice) = 0 AndAlso CInt(numThreeTimes) = 0 AndAlso CInt(numFourTimes) = 0 Then tmpInfoLine1 = "No " & spCompTypeTextM & " ride in an easy heat more than once"
            Return tmpInfoLine1 & "."

        Catch ex As Exception
            Return "No data that describes the quality of this Draw was found."
        End Try

    End Function

    ''' <summary>
    ''' Maps the header's set character to a letter A to D, used only for sort order; any other
    ''' character returns Nothing.
    ''' </summary>
    Private Function DecryptedDrawSet(ByVal EncryptedDrawSetLetter As String) As String

        'Convert First Encrypted Bracket Contents to DrawSet
        Select Case EncryptedDrawSetLetter
            Case "K"
                Return "A"
            Case "S"
                Return "B"
            Case "D"
                Return "C"
            Case "Y"
                Return "D"
            Case Else
                If tpAutoTest Then MsgBox("Error in Function DecryptedDrawSet")

        End Select

        Return Nothing

    End Function

    ''' <summary>
    ''' Maps each character through the fixed letter-to-digit table, ignoring case, and concatenates
    ''' the digits. Unlisted characters are dropped, and empty input returns Nothing.
    ''' </summary>
    Private Function DecryptedDrawID(ByVal EncryptedDrawID As String) As String

        Dim tmpDrawID As String = Nothing

        'Convert First Encrypted Bracket Contents into 3 Un_Encrypted Numbers
        For Each c As Char In EncryptedDrawID
            Select Case c
                Case "Y", "y"
                    tmpDrawID = tmpDrawID & "0"
                Case "X", "x"
                    tmpDrawID = tmpDrawID & "1"
                Case "D", "d"
                    tmpDrawID = tmpDrawID & "2"
                Case "K", "k"
                    tmpDrawID = tmpDrawID & "3"
                Case "A", "a"
                    tmpDrawID = tmpDrawID & "4"
                Case "O", "o"
                    tmpDrawID = tmpDrawID & "5"
                Case "S", "s"
                    tmpDrawID = tmpDrawID & "6"
                Case "L", "l"
                    tmpDrawID = tmpDrawID & "7"
                Case "W", "w"
                    tmpDrawID = tmpDrawID & "8"
                Case "G", "g"
                    tmpDrawID = tmpDrawID & "9"
                Case Else
                    If tpAutoTest Then MsgBox("Error in Random function 2")
            End Select
        Next

        Return tmpDrawID

    End Function

    ''' <summary>
    ''' Works in two stages. First, letters become digits using the same table as DecryptedDrawID.
    ''' Then the digit stream is read as length-prefixed groups, and each group is turned into one
    ''' number.
    ''' </summary>
    Private Function DecryptedDrawString(ByVal EncryptedDrawString1 As String) As String

        Dim tmpDrawBuilder As New System.Text.StringBuilder

        'Un_Encrypt Draw String
        For Each c As Char In EncryptedDrawString1
            Select Case c
                Case "Y", "y"
                    tmpDrawBuilder.Append("0")
                Case "X", "x"
                    tmpDrawBuilder.Append("1")
                Case "D", "d"
                    tmpDrawBuilder.Append("2")
                Case "K", "k"
                    tmpDrawBuilder.Append("3")
                Case "A", "a"
                    tmpDrawBuilder.Append("4")
                Case "O", "o"
                    tmpDrawBuilder.Append("5")
                Case "S", "s"
                    tmpDrawBuilder.Append("6")
                Case "L", "l"
                    tmpDrawBuilder.Append("7")
                Case "W", "w"
                    tmpDrawBuilder.Append("8")
                Case "G", "g"
                    tmpDrawBuilder.Append("9")
                Case Else
                    If tpAutoTest Then MsgBox("Error in Random function 2")
            End Select
        Next

        ' Each group is a count digit n followed by n digits, and groups are joined with "-". For
        ' the digits 3129248, count 3 takes "129" and count 2 takes "48", giving "129-48".
        Dim tmpLength As Integer = tmpDrawBuilder.Length
        Dim Index_1stComma As Integer = 0
        Dim Group As Integer = 0
        Dim theLead As String = Nothing
        Dim loopflag As Boolean = True
        Dim splitter As String = ""

        Dim b As New System.Text.StringBuilder
        For i = 0 To tmpLength - 1
            ' loopflag suppresses the append on the very first count digit, when no group has been
            ' collected yet.
            If Group = Index_1stComma Then
                If Not loopflag Then
                    b.Append(splitter & theLead)
                    If splitter = "" Then splitter = "-"
                End If

                ' Subtracting 48, the character code of "0", turns the digit character into its
                ' value.
                Index_1stComma = Asc(tmpDrawBuilder(i)) - 48
                loopflag = False
                Group = 0
                theLead = Nothing
            Else
                Group += 1
                theLead = theLead & tmpDrawBuilder(i)

            End If

        Next
        ' Appends the final group, which has no following count digit to trigger the append.
        b.Append(splitter & theLead)

        Dim words As String() = b.ToString.Split("-")
        Dim aDPI As String = Nothing
        Dim ldPos As String = Nothing
        Dim posValue As Integer = 0
        Dim fValue As String = Nothing
        Dim splitme As String = ""
        ' In each group, the last digit picks a divisor (1 gives 9, down to 9 gives 1) and the
        ' digits before it are divided by that divisor. So "129" gives 12/1 = 12 and "48" gives
        ' 4/2 = 2, and "129-48" becomes "12 2".
        For Each word In words
            aDPI = word.Substring(0, 1)
            ldPos = word.Substring(word.Length - 1)
            ' A single-digit group leaves an empty value, so CInt throws and the record is skipped
            ' by the Catch in FindAllDraws.
            posValue = CInt(word.Substring(0, word.Length - 1))

            Select Case ldPos
                Case "1"
                    fValue = fValue & splitme & (posValue / 9)
                Case "2"
                    fValue = fValue & splitme & (posValue / 8)
                Case "3"
                    fValue = fValue & splitme & (posValue / 7)
                Case "4"
                    fValue = fValue & splitme & (posValue / 6)
                Case "5"
                    fValue = fValue & splitme & (posValue / 5)
                Case "6"
                    fValue = fValue & splitme & (posValue / 4)
                Case "7"
                    fValue = fValue & splitme & (posValue / 3)
                Case "8"
                    fValue = fValue & splitme & (posValue / 2)
                Case "9"
                    fValue = fValue & splitme & (posValue / 1)
                Case Else
                    ' aDPI is used only in this message.
                    If tpAutoTest Then MsgBox("Invalid input: LeadChar = " & aDPI)
            End Select

            ' The first number gets no leading space and later ones are space-separated, matching
            ' the Split(" ") in the validators.
            splitme = " "

        Next

        Return fValue

    End Function

    Private Sub Handler_btn_SelectThisDraw_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

        ' Recovers the draw index that was stored in AccessibleName when the button was built.
        Dim currentDraw As Integer = CInt(CType(sender, Button).AccessibleName)
        ' The caller reads the chosen draw string from AccessibleDescription after the dialog
        ' returns.
        Me.AccessibleDescription = FoundDraws(currentDraw)
        ' Setting DialogResult on a form shown with ShowDialog closes it and returns OK.
        Me.DialogResult = DialogResult.OK

    End Sub

    Private Sub btn_Cancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Cancel.Click

        ' Closes with Cancel, leaving AccessibleDescription holding the flag text the caller
        ' passed in.
        Me.DialogResult = Windows.Forms.DialogResult.Cancel

    End Sub

End Class
