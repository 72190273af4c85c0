' Closes score-sheet columns and whole heats on this form, then moves the competition on to the
' next heat, session or tie break. Button handlers check points and statuses and ask for
' confirmation, then call CloseRaceOrPP for a column or CloseHeat for the heat. Both read and
' change the shared status arrays OssRS (per race) and OssHS (per heat) for the currently
' displayed session and heat. CloseHeat sets the heat Closed before it decides what comes next,
' and UpdateCF carries previous-session results into a newly activated heat. Most paths end by
' reloading the heat view and writing the competition file.
Partial Public Class frm_OSS
    Inherits System.Windows.Forms.Form

#Disable Warning CA2213 ' Disposable fields should be disposed
#Enable Warning CA2213 ' Disposable fields should be disposed
#Disable Warning CA2213 ' Disposable fields should be disposed
#Enable Warning CA2213 ' Disposable fields should be disposed
#Disable Warning CA2213 ' Disposable fields should be disposed
#Enable Warning CA2213 ' Disposable fields should be disposed
#Disable Warning CA2213 ' Disposable fields should be disposed
#Enable Warning CA2213 ' Disposable fields should be disposed
#Disable Warning CA2213 ' Disposable fields should be disposed
#Enable Warning CA2213 ' Disposable fields should be disposed

    ''' <summary>
    ''' Refuses to close the Totals column while any tbox_TRRE box for a line of the displayed heat
    ''' is blank, and puts focus on the first blank one; otherwise it confirms outside test mode and
    ''' hands over to CloseRaceOrPP("Totals").
    ''' </summary>
    Private Sub Handler_btn_CloseTotals_Click(Sender As Object, e As EventArgs)
        Dim tmpSession As Integer = CurrentlyDisplayedSession
        Dim tmpHeat As Integer = CurrentlyDisplayedHeat

        ' The flag stays True only when every box from 1 to NumLines has text; a single blank box
        ' turns it False, which triggers the message below.
        Dim PointsAreMissing As Boolean = True
        For i As Integer = 1 To NumLines(tmpSession, tmpHeat)
            If tbox_TRRE(i).Text = "" Then PointsAreMissing = False
        Next
        If Not (PointsAreMissing) Then
            MessageBox.Show("Please fill in all points for this Totals column before closing.", "Points are missing.", MessageBoxButtons.OK,
                                 MessageBoxIcon.Error)
            ' A second pass finds the first blank box so the user lands on it; Exit For keeps
            ' focus on the lowest-numbered blank line.
            For i As Integer = 1 To NumLines(tmpSession, tmpHeat)
                If tbox_TRRE(i).Text = "" Then
                    tbox_TRRE(i).Focus()
                    Exit For
                End If
            Next
            Exit Sub
        End If

        ' Test mode skips the referee confirmation, so automated runs close without a dialog.
        If Not (OSSTestMode) Then
            Dim s1 As String
            Dim s2 As String
            Dim s3 As String
            Dim s4 As String
            Dim ScriptFinal As String
            s1 = "Closing All Races"
            s2 = "Are all points for 'All Races' approved by the referee?" & vbNewLine & vbNewLine
            s3 = "You should not close 'All Races' unless the referee have approved it." & vbNewLine & vbNewLine
            s4 = "If you need to make changes to this heat after it has been closed, you need to do so using the button ’Score Sheet Corrections’." & vbNewLine & vbNewLine
            ScriptFinal = "Press OK to close 'All Races' now or CANCEL to close them later."
            ' Button2 is the default, so pressing Enter picks Cancel and leaves the column open;
            ' only an explicit OK continues to the close.
            If MessageBox.Show(s2 & s3 & s4 & ScriptFinal, s1, MessageBoxButtons.OKCancel, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = System.Windows.Forms.DialogResult.Cancel Then Exit Sub
        End If

        CloseRaceOrPP("Totals")
    End Sub

    ''' <summary>
    ''' ColumnType selects the work: "Race" closes race cR and opens the next one, and "Totals"
    ''' locks the totals boxes and closes every race. "PP" only recalculates and uploads. cR
    ''' defaults to 0 and is read only for "Race".
    ''' </summary>
    Private Sub CloseRaceOrPP(ColumnType As String, Optional cR As Integer = Nothing)
        Dim cS As Integer = CurrentlyDisplayedSession
        Dim cH As Integer = CurrentlyDisplayedHeat

        If ColumnType <> "Race" And ColumnType <> "PP" And ColumnType <> "Totals" Then
            MsgBox("Internal Error!")
        End If

        Dim KeepString As String
        Dim PrintString As String
        ' AutoScrollPosition reports a scrolled position as a negative X but must be set with a
        ' positive one, so the value is saved here and restored with Math.Abs at the end. The
        ' reloads below would otherwise jump the panel back to the left.
        Dim PScroll As Integer = pnl_FormDataInfo.AutoScrollPosition.X

        ' Every line of the heat is added up before positions are filled in and the heat is
        ' uploaded, so those steps work on current sums.
        For i As Integer = 1 To NumLines(cS, cH)
            AddUpOneLine(cS, cH, i, "Both")
        Next

        FillInPositions(cS, cH)
        ' The wide screen is updated only when race 1 is the open race and auto-upload is on.
        ' OpenRaceNum2 may itself show an internal-error message if it returns -1.
        If OpenRaceNum2(cS, cH) = 1 Then If OSSAutoUploadMode Then AutoUpdateWideScreen(True)
        AutoUploadCurrentHeat(cS, cH)

        ' SetRaceColumnClose runs before the race status checks below, so a closed last race makes
        ' the heat count as closed at the next test.
        If ColumnType = "Race" Then SetRaceColumnClose(cS, cH, cR, True)
        ' Closing Totals makes each totals box read-only, takes it out of the tab order and
        ' colours it as closed.
        If ColumnType = "Totals" Then
            For i As Integer = 1 To NumLines(cS, cH)
                tbox_TRRE(i).ReadOnly = True
                tbox_TRRE(i).TabStop = False
                tbox_TRRE(i).BackColor = ColorInputBoxClosed
            Next
        End If

        ' Closing Totals marks races 1 to OsxNumRaces Closed at once, whatever state they had.
        If ColumnType = "Totals" Then
            For i As Integer = 1 To OsxNumRaces(cS, cH)
                OssRS(cS, cH, i) = RaceStatus.Closed
            Next
        End If
        ' After closing race cR, race cR + 1 is opened unless cR was the last race; for example,
        ' closing race 3 of 5 opens race 4, while closing race 5 opens nothing.
        If ColumnType = "Race" Then If cR < OsxNumRaces(cS, cH) Then SetRaceColumnOpen(cS, cH, cR + 1)
        If ColumnType = "Totals" Then btn_CloseTotals.Visible = False

        ' The heat counts as fully closed when its last race is Closed or the Totals column was
        ' closed; only then are the tie and test-button steps below run.
        If OssRS(cS, cH, OsxNumRaces(cS, cH)) = RaceStatus.Closed Or ColumnType = "Totals" Then
            'The entire heat is closed

            If isLastOverallSession(cS) Then
                'The entire event is closed
                Dim tmpCS(NumLines(cS, cH)) As Integer
                'Code for TieBreaks For Finals
                'Find and save in memory, all places that were Won, Lost or Sold prior
                'to application of Tie Break according to Count-back rules.

                If OpenRaceNum2(cS, cH) = 0 Or ColumnType = "Totals" Then
                    ' TBeF checks run only in the last overall session, when no race is open
                    ' (OpenRaceNum2 = 0) or Totals was closed. KeepString, PrintString and tmpCS
                    ' are read back after this call.
                    CheckForTBeF(cS, cH, KeepString, PrintString, tmpCS)
                    ' A PrintString of all zeros, one per line, means no tie: with 4 lines, "0000"
                    ' sets TBeF False and anything else sets it True.
                    If StrDup(NumLines(cS, cH), "0") <> PrintString Then
                        TBeF(cH) = True
                    Else
                        TBeF(cH) = False
                    End If

                    ' Positions and groups are rebuilt only when KeepString and PrintString
                    ' differ. Each line's TBeFPos is cleared, and its group is copied from tmpCS.
                    If KeepString <> PrintString Then
                        For i As Integer = 1 To NumLines(cS, cH)
                            TBeFPos(cH, i) = ""
                            TBeFGroup(cH, i) = tmpCS(i)
                        Next
                        ' With tpTB0 and OSSCountBack both on, the tie is resolved by count-back;
                        ' otherwise a tie is only reported to the user.
                        If tpTB0 And TBeF(cH) And OSSCountBack Then
                            ExecuteCountBackTBeF(cH)
                        Else
                            If TBeF(cH) Then gpMsgBox("A Tie-Break has occurred in this final.", "Tie-Break in Final", gpMsgBoxButtons.OK, gpMsgBoxIcon.Information, 1)
                        End If
                        ' The heat is reloaded so the rebuilt tie data shows before
                        ' CheckTBeFColumns looks at it.
                        LoadHeat(cS, cH)
                    End If
                    If TBeF(cH) Then CheckTBeFColumns(cS, cH)
                Else
                    TBeF(cH) = False
                End If
            End If

            'Test Close
            If Not (TBeF(cH)) Then
                ' Test-close buttons are enabled only when this heat has no TBeF flag. TBeF(cH)
                ' keeps whatever value it already had when the tie checks above did not run.
                xbtn_TestCloseHeat(1).Enabled = True
                xbtn_TestCloseHeat(2).Enabled = True
            End If
            ' After the heat is fully closed, the test-fill buttons are disabled so no more test
            ' points can be filled in.
            xbtn_TestFill1Race(1).Enabled = False
            xbtn_TestFill1Race(2).Enabled = False
            xbtn_TestFillAllRaces(1).Enabled = False
            xbtn_TestFillAllRaces(2).Enabled = False
        End If
        ' Results viewing is enabled after any column close, whether or not the heat is finished.
        xbtn_ViewResults(1).Enabled = True
        xbtn_ViewResults(2).Enabled = True
        AutoSaveOSS()
        pnl_FormDataInfo.AutoScrollPosition = New Point(Math.Abs(PScroll), 0)
        Me.Refresh()
        ' The scroll position is restored before PosFirstFree and the file write, after the
        ' refresh has repainted the panel.
        PosFirstFree()
        Call WriteCompFile(sp_CompFileName)
    End Sub

    Private Sub PrepareCheckForTBeF()
    End Sub

    ''' <summary>
    ''' Returns the number of the first race marked Open in tmpRaceStatus. With no open race it
    ''' returns 0 when no race is NotOpenedYet, else -1 with a message. For example, Closed, Open,
    ''' NotOpenedYet gives 2, and Closed, Closed gives 0.
    ''' </summary>
    Private Function OpenRaceNum(cS As Integer, cH As Integer, tmpRaceStatus As RaceStatus(,,)) As Integer
        OpenRaceNum = -1
        For cR As Integer = 1 To OsxNumRaces(cS, cH)
            If tmpRaceStatus(cS, cH, cR) = RaceStatus.Open Then
                OpenRaceNum = cR
                Exit Function
            End If
        Next
        ' Reached only when no race is Open; 0 is the result unless a NotOpenedYet race turns it
        ' back into -1.
        If OpenRaceNum = -1 Then
            OpenRaceNum = 0
            For cR As Integer = 1 To OsxNumRaces(cS, cH)
                If tmpRaceStatus(cS, cH, cR) = RaceStatus.NotOpenedYet Then
                    OpenRaceNum = -1
                    Exit Function
                End If
            Next
        End If
        If OpenRaceNum = -1 Then
            MsgBox("Internal Error, OpenRaceNum = -1!")
        End If
    End Function

    ''' <summary>
    ''' Same rule as OpenRaceNum, applied to the form's OssRS array: for example, Closed, Closed,
    ''' NotOpenedYet with nothing Open gives -1 and the error message.
    ''' </summary>
    Private Function OpenRaceNum2(cS As Integer, cH As Integer) As Integer
        OpenRaceNum2 = -1
        For cR As Integer = 1 To OsxNumRaces(cS, cH)
            If OssRS(cS, cH, cR) = RaceStatus.Open Then
                OpenRaceNum2 = cR
                Exit Function
            End If
        Next
        If OpenRaceNum2 = -1 Then
            OpenRaceNum2 = 0
            For cR As Integer = 1 To OsxNumRaces(cS, cH)
                If OssRS(cS, cH, cR) = RaceStatus.NotOpenedYet Then
                    OpenRaceNum2 = -1
                    Exit Function
                End If
            Next
        End If
        If OpenRaceNum2 = -1 Then
            MsgBox("Internal Error, OpenRaceNum = -1!")
        End If
    End Function

    '**********************************************************************************************************************
    Private Sub btn_CloseHeat_Click(sender As Object, e As EventArgs) Handles btn_CloseHeat.Click
        ' Checks are made in order and each failure exits: Active heat with partial points, Active
        ' heat with no points (reset instead), Active heat with unclosed races, already closed,
        ' not yet opened, and an unresolved TBeF tie. Only then is the user asked to type CLOSE.
        Dim tmpSession As Integer = CurrentlyDisplayedSession '_CP 02 / 035
        Dim tmpHeat As Integer = CurrentlyDisplayedHeat

        Dim Title As String
        Dim Line1 As String
        Dim Line2 As String
        Dim sScript As String
        Dim ScriptFinal As String

        Dim STxt As String
        ' STxt names the heat kind in the messages; the If below shows an internal-error message
        ' when the session is none of the three kinds.
        If isSession(tmpSession) Then
            STxt = "Heat"
        ElseIf isSemiFinal(tmpSession) Then
            STxt = "Semi-Final"
        ElseIf isFinal(tmpSession) Then
            STxt = "Final"
        End If
        If isSession(tmpSession) Or isSemiFinal(tmpSession) Or isFinal(tmpSession) Then
            If OssHS(tmpSession, tmpHeat) = HeatStatus.Active Then
                ' Partial points are tested before the no-points case, so a heat with some but not
                ' all points is refused rather than reset.
                If HeatHasSomePoints(tmpSession, tmpHeat) Then
                    Title = "Close not Possible (" & tmpSession & "," & tmpHeat & ")"
                    Line1 = "Points have already been added to this " & STxt & "." & vbNewLine & vbNewLine
                    Line2 = "Before this " & STxt & " can be closed all points for all races must be added or deleted."
                    gpMsgBox(Line1 & Line2 & sScript & ScriptFinal,
                                   Title, gpMsgBoxButtons.OK, gpMsgBoxIcon.Information, 1)
                    Exit Sub
                End If
                ' Closing an Active heat with no points does not close it: the heat goes back to
                ' NotOpenedYet and is saved, and no heat is opened in its place.
                If HeatHasNoPoints(tmpSession, tmpHeat) Then
                    'Normally you should not close a heat because that is what you what to open.
                    Title = STxt & " will be Closed (" & tmpSession & "," & tmpHeat & ")"
                    Line1 = "This " & STxt & " will be reset to 'Not Opened Yet'." & vbNewLine & vbNewLine
                    Line2 = "You may have to manually open the " & STxt & " you intend to run next."
                    gpMsgBox(Line1 & Line2 & sScript & ScriptFinal,
                                          Title, gpMsgBoxButtons.OK, gpMsgBoxIcon.Information, 1)
                    OssHS(tmpSession, tmpHeat) = HeatStatus.NotOpenedYet
                    LoadHeat(tmpSession, tmpHeat)
                    Call RegistrateUserInput()
                    WriteCompFile(sp_CompFileName)
                    Exit Sub
                End If
                If Not (AllRacesClosed(tmpSession, tmpHeat)) Then
                    Title = "Close not Possible (" & tmpSession & "," & tmpHeat & ")"
                    Line1 = "Not all races are closed in this " & STxt & "." & vbNewLine & vbNewLine
                    Line2 = "Before this " & STxt & " can be closed all races must be closed."
                    gpMsgBox(Line1 & Line2 & sScript & ScriptFinal,
                                     Title, gpMsgBoxButtons.OK, gpMsgBoxIcon.Information, 1)
                    Exit Sub
                End If
            End If
        Else
            MsgBox("Internal Error. Not a leagal session type.")
        End If

        ' Both Closed and ClosedSorted count as already closed.
        If OssHS(tmpSession, tmpHeat) = HeatStatus.Closed Or OssHS(tmpSession, tmpHeat) = HeatStatus.ClosedSorted Then
            MsgBox("This Heat is already closed")
            Exit Sub
        End If

        If OssHS(tmpSession, tmpHeat) = HeatStatus.NotOpenedYet Then
            MsgBox("This Heat can not be opened yet")
            Exit Sub
        End If

        ' In the last overall session, an Active heat with all points and a TBeF flag is blocked
        ' while any line has a group above 0 and no TBeFPos yet. A line with group "2" and an
        ' empty position stops the close.
        If isLastOverallSession(tmpSession) AndAlso OssHS(tmpSession, tmpHeat) = HeatStatus.Active AndAlso HeatHasAllPoints(tmpSession, tmpHeat) Then
            If TBeF(tmpHeat) Then
                For i As Integer = 1 To NumLines(tmpSession, tmpHeat)
                    If GPC_StrToInt(TBeFGroup(tmpHeat, i)) > 0 AndAlso TBeFPos(tmpHeat, i) = "" Then
                        Title = "Close not Possible (TBeF) (" & tmpSession & "," & tmpHeat & ")"
                        Line1 = "This Final has an unresolved Tie-Break." & vbNewLine & vbNewLine
                        Line2 = "Before this Final can be closed all the open Tie-Break positions must be resolved." & vbNewLine & vbNewLine
                        gpMsgBox(Line1 & Line2 & sScript & ScriptFinal,
                                        Title, gpMsgBoxButtons.OK, gpMsgBoxIcon.Information, 1)
                        Exit Sub
                    End If
                Next
            End If
        End If

        'The default setting is not to close the heat unless user approves.
        Dim CloseApproved As Boolean = False '_CP 02 / 035

        Title = "Closing this Heat"
        sScript = "                                               **** WARNING! ****" & vbCr & vbCr
        Line1 = "Be certain that ALL info entered for this heat are approved by the referee before closing." & vbCr & vbCr
        Line2 = "Once this Heat is closed you will not be able to do any changes to the Race Results or Penalty Points using the Online Score Sheet panel." & vbCr & vbCr
        Dim s As String = "After the Heat is closed corrections can be done using the button named 'Score Sheet Corrections'." & vbCr & vbCr
        ScriptFinal = "Write 'CLOSE' in the TextBox below and press OK to CLOSE this Heat."

        ' Test mode approves at once; otherwise the typed text is lower-cased, so "CLOSE", "Close"
        ' and "close" all approve, and any other answer leaves CloseApproved False.
        If OSSTestMode Then
            CloseApproved = True
        Else
            If gpInputBox(sScript & Line1 & Line2 & s & ScriptFinal,
                           Title, "close").ToLower = "close" Then CloseApproved = True
        End If
        If CloseApproved Then

            ' Both uploads run before CloseHeat, so they happen while the heat status is still
            ' Active.
            If OSSAutoUploadMode Then AutoUpdateWideScreen(False)
            If OSSAutoUploadMode Then AutoUploadDetailedResults(CurrentlyDisplayedSession, CurrentlyDisplayedHeat)

            'Do the actual closing of the heat
            CloseHeat()

            Call WriteCompFile(sp_CompFileName)
        End If
    End Sub

    Private Sub btn_CloseHeat_Click_OLD(sender As Object, e As EventArgs)
        'Disabled 141128
    End Sub

    ''' <summary>
    ''' Test-mode close: the same uploads and CloseHeat call as the confirmed close, with none of
    ''' the checks or the dialog.
    ''' </summary>
    Private Sub Handler_btn_TestCloseHeat_Click(Sender As Object, e As EventArgs)
        If OSSAutoUploadMode Then AutoUpdateWideScreen(False)
        If OSSAutoUploadMode Then AutoUploadDetailedResults(CurrentlyDisplayedSession, CurrentlyDisplayedHeat)
        CloseHeat()
    End Sub

    ''' <summary>
    ''' Sets the displayed heat Closed, then sorts the outcome into three flags: DL when another
    ''' heat or this kind of stage is not finished, DLS when a session still has Active heats, and
    ''' EndOfDL when the session is complete. It then opens the next heat, computes results and tie
    ''' breaks, or opens the next session.
    ''' </summary>
    Private Sub CloseHeat()
        'Write Heat status
        RegistrateUserInput()
        ' The status is written and saved first, so the heat loops below already count this heat
        ' as closed.
        OssHS(CurrentlyDisplayedSession, CurrentlyDisplayedHeat) = HeatStatus.Closed
        WriteCompFile(sp_CompFileName)

        ResetOpenCloseButtonStatus(CurrentlyDisplayedSession, CurrentlyDisplayedHeat)

        'AUTO TEST ------------------------------------------------------------------------
        'Prepare for print of OSS values
        If tpAutoTest Then DumpOssInfo("Close", CurrentlyDisplayedSession, CurrentlyDisplayedHeat)
        '----------------------------------------------------------------------------------

        Dim DL As Boolean = False
        ' DLS is set only in the session branch, when no heat is NotOpenedYet but some heat is
        ' still Active.
        Dim DLS As Boolean = False
        ' DH is the loop variable shared by all the heat scans below.
        Dim DH As Integer
        Dim NextDS As Integer
        Dim NextDH As Integer
        Dim EndOfDL As Boolean = False

        '###########
        '### OSS ###
        '###########

        If isSession(CurrentlyDisplayedSession) Then
            Dim FinalStage As Boolean = True
            Dim HasOpenHeat As Boolean = False
            ' FinalStage stays True only when every heat of the session is Closed or ClosedSorted.
            For DH = 1 To NumHeats(CurrentlyDisplayedSession)
                If Not (OssHS(CurrentlyDisplayedSession, DH) = HeatStatus.Closed) And Not (OssHS(CurrentlyDisplayedSession, DH) = HeatStatus.ClosedSorted) Then FinalStage = False
            Next
            If Not (FinalStage) Then 'FinalStage = False-------------------------------------------------
                'For each heat check for NotOpened (not Active)
                For DH = 1 To NumHeats(CurrentlyDisplayedSession)
                    ' The first NotOpenedYet heat becomes the next heat: with heats Closed, Active
                    ' and NotOpenedYet, NextDH is 3 and DL is set.
                    If OssHS(CurrentlyDisplayedSession, DH) = HeatStatus.NotOpenedYet Then
                        HasOpenHeat = True
                        EndOfDL = False
                        DL = True
                        NextDS = CurrentlyDisplayedSession
                        NextDH = DH
                        Exit For
                    End If
                Next
                ' With heats Closed and Active only, no heat can be opened, so DLS marks that the
                ' session must wait for the Active heat.
                If Not (HasOpenHeat) Then DLS = True
            Else 'FinalStage = True--------------------------------------------------------------------
                ' With every heat closed, the session is finished and the next session is the
                ' target, starting at heat 1.
                EndOfDL = True
                NextDS = CurrentlyDisplayedSession + 1
                NextDH = 1
            End If
        ElseIf isSemiFinal(CurrentlyDisplayedSession) Then
            'SemiFinal Available for Race
            'If not last amongst SemiFinals:
            'Then Do the same as above, if possible else
            'If last amongst SemiFinals then:
            'Calculate TieBreak
            'Transfer TieBreaks to Final page if not exist any Tie Break in final that are NOT possible to resolve. (where no team exists in the draw and no tie break exists).
            'Move last in SF to the Final page
            'No CF or gt updates for SF needed. That comes later/earlier depending on the session status.
            Dim FinalStage As Boolean = True
            For DH = 1 To NumHeats(CurrentlyDisplayedSession)
                ' A semi-final session is finished only when no heat is NotOpenedYet or Active.
                If OssHS(CurrentlyDisplayedSession, DH) = HeatStatus.NotOpenedYet Or OssHS(CurrentlyDisplayedSession, DH) = HeatStatus.Active Then FinalStage = False
            Next
            If FinalStage Then
                EndOfDL = True
            Else
                DL = True
            End If
        ElseIf isFinal(CurrentlyDisplayedSession) Then
            Dim FinalStage As Boolean = True
            For DH = 1 To NumHeats(CurrentlyDisplayedSession)
                ' In a final session only NotOpenedYet heats keep it unfinished; an Active heat
                ' does not.
                If OssHS(CurrentlyDisplayedSession, DH) = HeatStatus.NotOpenedYet Then FinalStage = False
            Next
            If FinalStage Then
                EndOfDL = True
            Else
                DL = True
            End If
        Else
            MsgBox("ERROR")
        End If

        If DL Then
            ' This path continues within the same session or stage instead of moving to the next
            ' one.
            ResetCustomTPIIDs(CurrentlyDisplayedSession, CurrentlyDisplayedHeat) 'Hold on and watch out for double roles in TPI:s

            ' NextDH is above 0 only when the session branch found a NotOpenedYet heat; UpdateCF
            ' then runs before that heat is loaded.
            If (isSession(CurrentlyDisplayedSession) Or isSemiFinal(CurrentlyDisplayedSession)) And hasCF(CurrentlyDisplayedSession) And NextDH > 0 Then Call UpdateCF(CurrentlyDisplayedSession, NextDH)

            'Set the next heat Active and the next race open for fill-in.
            If isSession(CurrentlyDisplayedSession) Then
                ' The chosen heat is made Active with race 1 open. Test mode then shows that heat,
                ' while normal mode stays on the heat just closed.
                OssHS(CurrentlyDisplayedSession, NextDH) = HeatStatus.Active
                OssRS(CurrentlyDisplayedSession, NextDH, 1) = RaceStatus.Open  '_CP 02 / 035
                If OSSTestMode Then
                    LoadHeat(CurrentlyDisplayedSession, NextDH)
                Else
                    LoadHeat(CurrentlyDisplayedSession, CurrentlyDisplayedHeat)
                End If
                WriteCompFile(sp_CompFileName)
            ElseIf isSemiFinal(CurrentlyDisplayedSession) Then
                LoadHeat(CurrentlyDisplayedSession, CurrentlyDisplayedHeat)
            ElseIf isFinal(CurrentlyDisplayedSession) Then
                LoadHeat(CurrentlyDisplayedSession, CurrentlyDisplayedHeat)
            End If
        Else
            ' Closing the last heat of the last overall session computes results, sets the print
            ' buttons and reloads, with no tie-break or next-session steps.
            If isLastOverallSession(CurrentlyDisplayedSession) And EndOfDL Then
                FindSessionResults(CurrentlyDisplayedSession)
                EnablePrintButtons(CurrentlyDisplayedSession, CurrentlyDisplayedHeat, False)
                LoadHeat(CurrentlyDisplayedSession, CurrentlyDisplayedHeat)
            Else
                If EndOfDL Then
                    FindSessionResults(CurrentlyDisplayedSession)
                    ' In "Seeding" draw mode, the finished session's results fill the next
                    ' session, but only when a next session exists.
                    If Comp.DrawMode = "Seeding" And CurrentlyDisplayedSession < NumSessions Then PopulateSeedingNextSession(CurrentlyDisplayedSession + 1)
                    EnablePrintButtons(CurrentlyDisplayedSession, CurrentlyDisplayedHeat, False)
                End If
                'Find B-Final teams if necessary
                If isLastSession(CurrentlyDisplayedSession) And EndOfDL Then

                    ' With no semi-finals, tie break 2 is calculated straight from the sessions;
                    ' with semi-finals, tie break 1 is calculated and the semi-final names are
                    ' filled as well.
                    If NumSemiFinals = 0 Then
                        If NumFinals = 0 Then
                            MsgBox("Internal Error. You should not be here")
                        Else
                            CalculateTieBreaks(2, CurrentlyDisplayedSession)
                            PopulateTPIFinalNames5("SessionsEnded")
                            ' When a tie break exists its panel is built, the data saved, and the
                            ' Sub returns, so the next-session opening and reload below do not run
                            ' on this close.
                            If TB_Exists(2) Then
                                'Tie Break 1 is obsolete
                                'Tie Break 2 => TieBreak 1
                                TB_Status(2) = TBStatus.Active
                                BuildTieBreakPanel(2)
                                RePositionSessionButtonPanel()

                                LoadHeat(CurrentlyDisplayedSession, CurrentlyDisplayedHeat)
                                If OSSCountBack Then ExecuteCountBackTB1TB2(2)
                                WriteTB1TB2ToClass()
                                WriteCompFile(sp_CompFileName)
                                Exit Sub
                            Else
                                If CFtoFinals Then
                                    'There is no Tie Break, but we still need to transfer CF to the Finals pages.
                                Else
                                    'There is no Tie Break.
                                    'We do not need to transfer CF to the Finals pages.
                                End If
                            End If

                        End If
                    Else
                        'OSS reacts and saves results in Tie Break 1. Later in the code the TieBreainfo is transfered to the Tie Break 1 info section in CP_Comp.
                        CalculateTieBreaks(1, CurrentlyDisplayedSession)
                        PopulateTPISemiFinalNames5()                        '_CP 02 / 035
                        PopulateTPIFinalNames5("SessionsEnded")             '_CP 02 / 035
                        If TB_Exists(1) Then

                            'OSS reacts and saves results in Tie Break 1. Later in the code the TieBreainfo is transfered to the Tie Break 1 info section in CP_Comp.
                            TB_Status(1) = TBStatus.Active '0000000999
                            BuildTieBreakPanel(1)
                            RePositionSessionButtonPanel()
                            LoadHeat(CurrentlyDisplayedSession, CurrentlyDisplayedHeat)
                            If OSSCountBack Then ExecuteCountBackTB1TB2(1)  '0000000999-A
                            WriteTB1TB2ToClass() '0000000999-A
                            WriteCompFile(sp_CompFileName)
                            Exit Sub
                        Else
                            If CFtoFinals Then
                                'There is no Tie Break 1, but we still need to transfer CF to the Finals pages.
                            Else
                                'There is no Tie Break 1.
                                'We do not need to transfer CF to the Finals pages.
                            End If

                        End If
                    End If
                End If
                'Find B-Finals teams if necessary
                'If the SemiFinals are run and if the final are to be run in two stages:
                'Then B-Final Team codes are now possible to resolve and shall be inserted.
                If isSemiFinal(CurrentlyDisplayedSession) And EndOfDL Then
                    If NumFinals = 0 Then
                        MsgBox("Internal Error. You should not be here")
                    Else
                        'SF results decide WHERE A FINAL and WHERE B FINAL
                        CalculateTieBreaks(2, CurrentlyDisplayedSession)
                        PopulateTPIFinalNames5("SemiFinalEnded")     '_CP 02 / 035
                        If TB_Exists(2) Then
                            'Tie Break Two => Tie Break One('Do NOT Touch'
                            TB_Status(2) = TBStatus.Active
                            BuildTieBreakPanel(2)
                            RePositionSessionButtonPanel()
                            LoadHeat(CurrentlyDisplayedSession, CurrentlyDisplayedHeat)
                            If OSSCountBack Then ExecuteCountBackTB1TB2(2)   '0000000999-A
                            WriteTB1TB2ToClass() '0000000999-A
                            WriteCompFile(sp_CompFileName)
                            Exit Sub
                        Else
                            'Decide winner in finals
                            If LowerFinals Then
                                CalculateBfinal()
                            Else
                                'End of code for drive on to final for all low status GPs.

                            End If


                        End If
                    End If
                End If

                ' DL is always False in this Else branch, so the test turns on DLS: when the
                ' session still has an Active heat, no next session is opened.
                If DL = False AndAlso DLS = False Then
                    ResetCustomTPIIDs(CurrentlyDisplayedSession, CurrentlyDisplayedHeat)
                    If isSession(CurrentlyDisplayedSession) Or isSemiFinal(CurrentlyDisplayedSession) Then
                        'The next session is a session.
                        NextDS = CurrentlyDisplayedSession + 1
                        If isSession(NextDS) Then
                            NextDH = 1
                            ' The heat is set Active before UpdateCF and before race 1 is opened,
                            ' and the file is written after all three.
                            OssHS(NextDS, NextDH) = HeatStatus.Active
                            If hasCF(NextDS) Then Call UpdateCF(NextDS, NextDH)
                            OssRS(NextDS, NextDH, 1) = RaceStatus.Open  '_CP 02 / 035
                            WriteCompFile(sp_CompFileName)
                        ElseIf isSemiFinal(NextDS) Then
                        ElseIf isFinal(NextDS) Then
                        Else
                            MsgBox("Internal Error")
                        End If
                    ElseIf isFinal(CurrentlyDisplayedSession) Then
                    Else
                        MsgBox("ERROR")
                    End If
                Else
                    If Not DLS Then
                        MsgBox("Internal Error: You should not be here")
                    End If
                End If
                LoadHeat(CurrentlyDisplayedSession, CurrentlyDisplayedHeat)
            End If
        End If
    End Sub

    Private Sub CloseHeat_OLD()

    End Sub

    ''' <summary>
    ''' For each line of heat H in session S, finds the line with the same Draw string in session S
    ''' - 1. It stores that line's GT, or its total when that session has no GT, as the line's CF
    ''' text. It relies on session S - 1 holding results.
    ''' </summary>
    Private Sub UpdateCF(S As Integer, H As Integer)
        'This code updates CF for the new session based on placement (from Draw) and the result from the preceeding session.
        Dim sDraw As String             'Draw String for ONE team in ONE race
        Dim bPos As Double             'PlaceValue for ONE team in ONE race
        Dim bNewDraw As Boolean         'Draw Found -> True, else False
        ' The flag is reset for each line so a match from an earlier line cannot carry over to a
        ' line with no match.
        bNewDraw = False
        For i As Integer = 1 To NumLines(S, H)
            sDraw = Draw(S, H, i)
            bNewDraw = False
            For j As Integer = 1 To NumHeats(S - 1)
                For m As Integer = 1 To NumLines(S - 1, j)
                    If sDraw = Draw(S - 1, j, m) Then
                        If hasGT(S - 1) Then
                            bPos = Text2Double(OssGT(S - 1, j, m, False))
                        Else
                            bPos = OssTotal(S - 1, j, m, False)
                        End If
                        bNewDraw = True

                    End If
                    ' This exit and the one below leave both inner loops as soon as a match is
                    ' found, so later duplicates of the same draw are ignored.
                    If bNewDraw Then Exit For
                Next
                If bNewDraw Then Exit For
            Next
            If bNewDraw = True Then
                OssCF(S, H, i, False) = CStr(bPos)
            Else
                ' A draw missing from the previous session is reported and the line gets CF "0",
                ' so the loop goes on with the other lines.
                MsgBox("Error when calculating CF! <" & sDraw & "> is missing from Session " & (S - 1))
                OssCF(S, H, i, False) = "0"
            End If
        Next
        ' The file is written once after all lines are updated.
        WriteCompFile(sp_CompFileName)
    End Sub


    '###############################################################################################################################
    '### FindSessionResults
    '###############################################################################################################################
    Private Sub FindSessionResultsOLD2(S As Integer)
        MsgBox("Do Not Use 002")

    End Sub

End Class
