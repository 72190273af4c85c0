' Handles the heat-panel editing actions of the form: moving one line from one heat to another,
' adding or removing a line at the end of the active heat, and appending an empty heat to the
' active session. Each action follows the same path. First comes a permission or sanity check,
' then an optional confirmation dialog that spDisSaveMsg2 can silence. Then the shared per-session
' arrays such as NumLines, NumHeats, Draw, RRE, RRS and PP are edited, and finally the panel is
' redrawn and RegisterUserInput is called. When cS is the first session of a double final, each
' count or cell change is repeated on session cS + 1 so the two sessions keep the same layout.
Imports ElteLix.ChOss

Partial Public Class frm_ChOss1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Moves line cL of heat cH to the end of heat NewHeat in session cS when the user picks a heat
    ''' number in that line's combo box. The later lines of the source heat shift up by one. The
    ''' target heat gains one line whose RRE and RRS cells follow each race's status. Pending-update
    ''' and recalculation flags are raised when the target final already holds points.
    ''' </summary>
    Private Sub Handler_cbox_NewHeatNum_SelectedIndexChanged(ByVal Sender As Object, ByVal e As System.EventArgs)
        Dim cS, cH, cL, i, j, y, NewHeat As Integer
        Dim curDrw As String
        Dim ReCalcButton, PendingAndRecalcButton As Boolean

        ' Runs only while ComboBoxExecute is True and clears it at once, so any further
        ' SelectedIndexChanged event is ignored until the flag is set True again; this keeps the
        ' handler from reacting to selection changes raised while it is working.
        If ComboBoxExecute Then
            ComboBoxExecute = False
            ' The sender's Name must hold three dot-separated integers for session, heat and line.
            ' A name such as "3.2.5" yields cS = 3, cH = 2 and cL = 5; any other form makes CInt
            ' throw.
            Dim SplitVar() As String = CType(Sender, ComboBox).Name.Split(CType(".", Char))

            cS = CInt(SplitVar(0))
            cH = CInt(SplitVar(1))
            cL = CInt(SplitVar(2))
            ReCalcButton = False
            PendingAndRecalcButton = False

            ' The move is refused when cS is the second session of a double final and is also the
            ' last session. The message box appears only under tpAutoTest; otherwise the handler
            ' just returns.
            If isSecondDblFinal(cS) Then
                If cS = TotNumSessions() Then
                    If tpAutoTest Then
                        MsgBox("Internal ERROR! cS is 2nd. Dbl. final!")
                    End If
                    Exit Sub
                End If
            End If

            ' The target heat is read from the combo box indexed by the line number cL. The line's
            ' Draw value is saved here because the shift below overwrites that slot before the
            ' value is placed in the new heat.
            NewHeat = CInt(cbox_NewHeatNum(cL).Text)
            curDrw = Draw(cS, cH, cL)

            'Perform Sanity Check for data loss before performing the heat move
            If isFinal(cS) Then
                ' Exit For leaves only the inner loop, so the outer check is needed to stop
                ' scanning once any cell of the source heat holds a value above zero.
                For i = 1 To NumRaces(cS, cH)
                    For j = 1 To NumLines(cS, cH)
                        If GPC_StrToDbl(RRE(cS, cH, i, j)) > 0# Then
                            ReCalcButton = True
                            Exit For
                        End If
                    Next
                    If ReCalcButton Then
                        Exit For
                    End If
                Next
                ' Same scan for the target heat; a hit later marks the target final for pending
                ' updates and recalculation.
                For i = 1 To NumRaces(cS, NewHeat)
                    For j = 1 To NumLines(cS, NewHeat)
                        If GPC_StrToDbl(RRE(cS, NewHeat, i, j)) > 0# Then
                            PendingAndRecalcButton = True
                            Exit For
                        End If
                    Next
                    If PendingAndRecalcButton Then
                        Exit For
                    End If
                Next

                ' The warning appears when either final holds points. Cancel triggers the line's
                ' cancel-move button and returns before any array is changed.
                If ReCalcButton Or PendingAndRecalcButton Then
                    ReDim MsgLine(6) 'set num of strings in array
                    MsgLine(0) = "Some Finals have Points"
                    MsgLine(1) = "Either the FROM final or the TO final of this move have received points" & vbCrLf & vbCrLf
                    MsgLine(2) = "Please note this action is not a common thing to do and is in no way recomended." & vbCrLf & vbCrLf
                    MsgLine(3) = "If the " & ButtonWord & " to be moved has points then those points will be deleted/removed and it will have zero points after it has been moved." & vbCrLf & vbCrLf
                    MsgLine(4) = "After the move any Points in both the FROM and/or the TO final must be manually verified and corrected if neccessary." & vbCrLf & vbCrLf
                    MsgLine(5) = "Please Select the CheckBox below and pres the OK button to acnowledge that it is your intention to move this " & ButtonWord & " to another final." & vbCrLf & vbCrLf
                    MsgLine(6) = "Press the Cancel button to abort the move."

                    Dim AsMsg2 As New frm_ChOssMsg2(MsgLine)
                    UserResponce = AsMsg2.ShowDialog()
                    AsMsg2.Dispose()

                    If UserResponce = System.Windows.Forms.DialogResult.Cancel Then
                        btn_CancelMoveTPItoHeat(cL).PerformClick()
                        Exit Sub
                    End If
                End If
            End If

            'Double check by aking the coach to confirm that he really really wants the  line to be deleted
            If Not spDisSaveMsg2 Then
                ' The confirmation is skipped once the user has chosen to silence it, and the
                ' answer is then treated as Yes. The wording depends on whether cS is a normal
                ' session, a semi-final or a final.
                ReDim MsgLine(4)
                MsgLine(0) = "Confirmation - Move a " & ButtonWord & " to another Heat"

                If isSession(cS) Then
                    MsgLine(1) = "You have chosen to move the " & ButtonWord & " named '" & curDrw & "' to another Heat." & vbCrLf & vbCrLf
                    MsgLine(2) = "The new heat will be " & HeatDesc(cS, NewHeat, NumHeats(cS), True, False, False, True) & "." & vbCrLf & vbCrLf
                    MsgLine(3) = "This move will only be done for " & SessionDesc(cS, True, True) & "." & vbCrLf & vbCrLf
                ElseIf isSemiFinal(cS) Then
                    MsgLine(1) = "You have chosen to move the " & ButtonWord & " named '" & curDrw & "' to another Semi-final." & vbCrLf & vbCrLf
                    MsgLine(2) = "The new semi-final will be " & HeatDesc(cS, NewHeat, NumHeats(cS), True, False, False, True) & "." & vbCrLf & vbCrLf
                    MsgLine(3) = "This move will only be done for the semi-finals." & vbCrLf & vbCrLf
                ElseIf isFinal(cS) Then
                    MsgLine(1) = "You have chosen to move the " & ButtonWord & " named '" & curDrw & "' to another Final." & vbCrLf & vbCrLf
                    MsgLine(2) = "The new final will be " & HeatDesc(cS, NewHeat, NumHeats(cS), True, False, False, True) & "." & vbCrLf & vbCrLf
                    MsgLine(3) = "This move will only be done for the finals." & vbCrLf & vbCrLf
                Else
                    MsgBox("Internal Error: Invalid output from WhatSessionIsIt")
                End If
                ' Element 0 is reset before the dialog receives the array. Because arrays are
                ' reference types, the dialog can set it, and a True value afterwards silences
                ' this and the other confirmations in this file for later actions.
                tmpDisFutureSaveMsgs(0) = False
                Dim AsConfMsg As New frm_ChOssConf2(MsgLine, tmpDisFutureSaveMsgs)
                UserResponce = AsConfMsg.ShowDialog()
                AsConfMsg.Dispose()
                If tmpDisFutureSaveMsgs(0) Then
                    spDisSaveMsg2 = True
                End If
            Else
                UserResponce = System.Windows.Forms.DialogResult.Yes
            End If

            If UserResponce = System.Windows.Forms.DialogResult.Yes Then
                'Create a copy of the line to be moved then remove the line from the old heat and adjust all line numbers for Heat cH ....

                'Fix ADP.Broken line
                For j = cL To NumLines(cS, cH) - 1 'Including first socring line (will be blank or contain line above)
                    Draw(cS, cH, j) = Draw(cS, cH, j + 1)
                    If isFirstDblFinal(cS) Then
                        Draw(cS + 1, cH, j) = Draw(cS + 1, cH, j + 1)
                    End If
                    ' RRE and PP cells are shifted along with Draw only when the points scan found
                    ' values in the source heat; otherwise only Draw moves.
                    If ReCalcButton Then
                        For y = 1 To NumRaces(cS, cH)
                            RRE(cS, cH, y, j) = RRE(cS, cH, y, j + 1)
                            If isFirstDblFinal(cS) Then
                                RRE(cS + 1, cH, y, j) = RRE(cS + 1, cH, y, j + 1)
                            End If
                        Next
                        PP(cS, cH, j) = PP(cS, cH, j + 1)
                        If isFirstDblFinal(cS) Then
                            PP(cS + 1, cH, j) = PP(cS + 1, cH, j + 1)
                        End If

                    End If
                    Draw(cS, cH, j + 1) = ""
                    If isFirstDblFinal(cS) Then
                        Draw(cS + 1, cH, j + 1) = ""
                    End If
                    If ReCalcButton Then
                        For y = 1 To NumRaces(cS, cH)
                            RRE(cS, cH, y, j + 1) = ""
                            If isFirstDblFinal(cS) Then
                                RRE(cS + 1, cH, y, j + 1) = ""
                            End If
                        Next
                        PP(cS, cH, j + 1) = ""
                        If isFirstDblFinal(cS) Then
                            PP(cS + 1, cH, j + 1) = ""
                        End If
                    End If
                Next
                ' When cL is already the last line the loop above does not run, so that slot is
                ' blanked here instead.
                If cL = NumLines(cS, cH) Then
                    Draw(cS, cH, cL) = ""
                    If isFirstDblFinal(cS) Then
                        Draw(cS + 1, cH, cL) = ""
                    End If
                    If ReCalcButton Then
                        For y = 1 To NumRaces(cS, cH)
                            RRE(cS, cH, y, cL) = ""
                            If isFirstDblFinal(cS) Then
                                RRE(cS + 1, cH, y, cL) = ""
                            End If
                        Next
                        PP(cS, cH, cL) = ""
                        If isFirstDblFinal(cS) Then
                            PP(cS + 1, cH, cL) = ""
                        End If
                    End If
                End If

                'Reduce the NumLines() counter by one
                NumLines(cS, cH) = NumLines(cS, cH) - 1
                ' The twin session of a double final loses a line too, keeping both sessions' line
                ' counts equal.
                If isFirstDblFinal(cS) Then
                    NumLines(cS + 1, cH) = NumLines(cS + 1, cH) - 1
                End If

                ' The target heat grows by one and the moved name goes into its new last slot, so
                ' a moved line always lands at the end of NewHeat.
                NumLines(cS, NewHeat) = NumLines(cS, NewHeat) + 1
                If isFirstDblFinal(cS) Then
                    NumLines(cS + 1, NewHeat) = NumLines(cS + 1, NewHeat) + 1
                End If
                'Fix ADt.ADD to End
                Draw(cS, NewHeat, NumLines(cS, NewHeat)) = curDrw
                If isFirstDblFinal(cS) Then
                    Draw(cS + 1, NewHeat, NumLines(cS + 1, NewHeat)) = curDrw
                End If

                'Fix RRE(RRE*) - Close completed races filled with "0"
                For j = 1 To NumRaces(cS, NewHeat)
                    ' In races not yet opened or still open, the new line's cells stay blank. In
                    ' races already closed they get "0", so a completed race has a value for every
                    ' line.
                    If RS(cS, NewHeat, j) = RaceStatus.NotOpenedYet Then
                        RRE(cS, NewHeat, j, NumLines(cS, NewHeat)) = ""
                        RRS(cS, NewHeat, j, NumLines(cS, NewHeat)) = ""
                    End If
                    If RS(cS, NewHeat, j) = RaceStatus.Open Then
                        RRE(cS, NewHeat, j, NumLines(cS, NewHeat)) = ""
                        RRS(cS, NewHeat, j, NumLines(cS, NewHeat)) = ""
                    End If
                    If RS(cS, NewHeat, j) = RaceStatus.Closed Then
                        RRE(cS, NewHeat, j, NumLines(cS, NewHeat)) = "0"
                        RRS(cS, NewHeat, j, NumLines(cS, NewHeat)) = "0"
                    End If
                Next

                'Fix Page Points
                PP(cS, NewHeat, NumLines(cS, NewHeat)) = ""

                ' The same race-status rules are applied to the twin session of a double final.
                If isFirstDblFinal(cS) Then
                    'Fix RRE(RRE*)
                    For j = 1 To NumRaces(cS + 1, NewHeat)
                        If RS(cS + 1, NewHeat, j) = RaceStatus.NotOpenedYet Then
                            RRE(cS + 1, NewHeat, j, NumLines(cS + 1, NewHeat)) = ""
                            RRS(cS + 1, NewHeat, j, NumLines(cS + 1, NewHeat)) = ""
                        End If
                        If RS(cS + 1, NewHeat, j) = RaceStatus.Open Then
                            RRE(cS + 1, NewHeat, j, NumLines(cS + 1, NewHeat)) = ""
                            RRS(cS + 1, NewHeat, j, NumLines(cS + 1, NewHeat)) = ""
                        End If
                        If RS(cS + 1, NewHeat, j) = RaceStatus.Closed Then
                            RRE(cS + 1, NewHeat, j, NumLines(cS + 1, NewHeat)) = "0"
                            RRS(cS + 1, NewHeat, j, NumLines(cS + 1, NewHeat)) = "0"
                        End If
                    Next
                    'Fix Page Points
                    PP(cS + 1, NewHeat, NumLines(cS + 1, NewHeat)) = ""
                End If
                ' Both flags are indexed by heat number and are raised only when the target final
                ' already had points.
                If PendingAndRecalcButton Then
                    PendingUpdatesInFinal(NewHeat) = True
                    If PendingAndRecalcButton Then
                        RecalcFinal(NewHeat) = True
                    End If
                End If

                ' Control rows are added only when the largest line count in use passes the number
                ' of rows already built; rows are never removed here.
                If MaxUsedControlRows < MaxUsedLines() Then 'Be careful that the number of controls of required type always exceeds actual use
                    MaxUsedControlRows = MaxUsedLines()
                    ReDimPreserveControls()
                    CCR(MaxUsedControlRows)
                End If
                ' Only the source heat cH is redrawn. RegisterUserInput gets True only when the
                ' source final held points.
                ReDisplayHeatPanel(cS, cH)
                If ReCalcButton Then
                    RegisterUserInput(ActiveHeat, True)
                Else
                    RegisterUserInput(ActiveHeat, False)
                End If
                ' tmpReSeed is raised only when session cS already has points.
                If SessionHavePoints(cS) Then 'Need to re-seed if points have been entered
                    tmpReSeed = True
                End If
            Else
                ReDisplayHeatPanel(cS, cH)
            End If
            pnl_TPIName(cL).Focus()
            ' WinForms reports AutoScrollPosition as negative offsets but expects positive ones
            ' when it is set, hence Math.Abs on VScrollPos.
            Me.AutoScrollPosition = New System.Drawing.Point(0, Math.Abs(VScrollPos))
        End If
    End Sub

    ''' <summary>
    ''' Appends one line to the end of the active heat after the permission check and the optional
    ''' confirmation. Only the line count changes; no Draw, RRE, RRS or PP cell is written here.
    ''' </summary>
    Private Sub btn_AddLine_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_AddLine.Click
        Dim cS, cH As Integer

        cS = ActiveSession
        cH = ActiveHeat

        ' ControlEnabled decides using the group for "AddLine" and the active session and heat.
        ' When it returns False, a message form is shown and nothing changes.
        If Not ControlEnabled(GroupID("AddLine"), ActiveSession, ActiveHeat) Then
            Dim AsMsg As New frm_ChOssMsg(1, newSpecificText, 1)
            AsMsg.ShowDialog()
            AsMsg.Dispose()
            Exit Sub
        End If

        If isSecondDblFinal(cS) Then
            If cS = TotNumSessions() Then
                MsgBox("Internal ERROR! cS is 2nd. Dbl. final!")
                Exit Sub
            End If
        End If

        If Not spDisSaveMsg2 Then
            ReDim MsgLine(3)
            MsgLine(0) = "Confirmation - Adding a line"
            MsgLine(1) = "You have chosen to add an empty line." & vbCrLf & vbCrLf
            MsgLine(2) = "It will be added to " & HeatDesc(cS, cH, NumHeats(cS), True, True, False, True) & "." & vbCrLf & vbCrLf
            tmpDisFutureSaveMsgs(0) = False
            Dim AsConfMsg As New frm_ChOssConf2(MsgLine, tmpDisFutureSaveMsgs)
            UserResponce = AsConfMsg.ShowDialog()
            AsConfMsg.Dispose()
            If tmpDisFutureSaveMsgs(0) Then
                spDisSaveMsg2 = True
            End If
        Else
            UserResponce = System.Windows.Forms.DialogResult.Yes
        End If

        If UserResponce = System.Windows.Forms.DialogResult.Yes Then
            ' Mirrored on cS + 1 for a first double final so the twin sessions keep equal line
            ' counts.
            NumLines(cS, cH) = NumLines(cS, cH) + 1
            If isFirstDblFinal(cS) Then
                NumLines(cS + 1, cH) = NumLines(cS + 1, cH) + 1
            End If

            If MaxUsedControlRows < MaxUsedLines() Then 'Be careful that the number of controls of required type always exceeds actual use
                MaxUsedControlRows = MaxUsedLines()
                ReDimPreserveControls()
                CCR(MaxUsedControlRows)
            End If
            ReDisplayHeatPanel(cS, cH)
            RegisterUserInput(ActiveHeat, False)
        End If
    End Sub

    ''' <summary>
    ''' Removes the last line of the active heat by lowering its line count; the cells of that slot
    ''' are not cleared.
    ''' </summary>
    Private Sub btn_DelLine_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_DelLine.Click
        Dim cS, cH As Integer

        cS = ActiveSession
        cH = ActiveHeat

        ' Returns early on an empty heat so the line count can never drop below zero.
        If NumLines(cS, cH) = 0 Then
            Exit Sub
        End If

        If Not ControlEnabled(GroupID("DelLine"), ActiveSession, ActiveHeat) Then
            Dim AsMsg As New frm_ChOssMsg(1, newSpecificText, 1)
            AsMsg.ShowDialog()
            AsMsg.Dispose()
            Exit Sub
        End If

        If isSecondDblFinal(cS) Then
            If cS = TotNumSessions() Then
                MsgBox("Internal ERROR! cS is 2nd. Dbl. final!")
                Exit Sub
            End If
        End If

        If Not spDisSaveMsg2 Then
            ReDim MsgLine(3)
            MsgLine(0) = "Confirmation - Deleting a line"
            MsgLine(1) = "You have chosen to delete an empty line." & vbCrLf & vbCrLf
            MsgLine(2) = "The line will be deleted from " & HeatDesc(cS, cH, NumHeats(cS), True, True, False, True) & "." & vbCrLf & vbCrLf
            tmpDisFutureSaveMsgs(0) = False
            Dim AsConfMsg As New frm_ChOssConf2(MsgLine, tmpDisFutureSaveMsgs)
            UserResponce = AsConfMsg.ShowDialog()
            AsConfMsg.Dispose()
            If tmpDisFutureSaveMsgs(0) Then
                spDisSaveMsg2 = True
            End If
        Else
            UserResponce = System.Windows.Forms.DialogResult.Yes
        End If

        If UserResponce = System.Windows.Forms.DialogResult.Yes Then
            NumLines(cS, cH) = NumLines(cS, cH) - 1
            ' Unlike the other actions, deletion mirrors in both directions: a first double final
            ' also shrinks cS + 1, and a second double final shrinks cS - 1. The second branch is
            ' reached only when the second double final is not the last session, because that case
            ' exits above.
            If isFinal(cS) And hasDoubleFinal() Then
                If isFirstDblFinal(cS) Then
                    NumLines(cS + 1, cH) = NumLines(cS + 1, cH) - 1
                End If
                If isSecondDblFinal(cS) Then
                    NumLines(cS - 1, cH) = NumLines(cS - 1, cH) - 1
                End If
            End If
            ReDisplayHeatPanel(cS, cH)
            RegisterUserInput(ActiveHeat, False)
        End If
    End Sub

    ''' <summary>
    ''' Appends one empty heat to the active session and copies the race list of the current last
    ''' heat. When that last heat held the Active status, the status is handed to the new heat.
    ''' </summary>
    Private Sub btn_AddHeat_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_AddHeat.Click
        Dim c1, cS, i, j, y As Integer
        Dim tmpActiveHeat As Boolean

        cS = ActiveSession

        If Not ControlEnabled(GroupID("AddHeat"), ActiveSession, ActiveHeat) Then
            Dim AsMsg As New frm_ChOssMsg(1, newSpecificText, 1)
            AsMsg.ShowDialog()
            AsMsg.Dispose()
            Exit Sub
        End If

        If isSecondDblFinal(cS) Then
            If cS = TotNumSessions() Then
                MsgBox("Internal ERROR! cS is 2nd. Dbl. final!")
                Exit Sub
            End If
        End If

        If Not spDisSaveMsg2 Then
            ReDim MsgLine(3)
            MsgLine(0) = "Confirmation - Adding a new Heat"
            MsgLine(1) = "You have chosen to add an empty heat." & vbCrLf & vbCrLf
            MsgLine(2) = "This extra heat will only be added to " & SessionDesc(cS, True, True) & "." & vbCrLf & vbCrLf
            tmpDisFutureSaveMsgs(0) = False
            Dim AsConfMsg As New frm_ChOssConf2(MsgLine, tmpDisFutureSaveMsgs)
            UserResponce = AsConfMsg.ShowDialog()
            AsConfMsg.Dispose()
            If tmpDisFutureSaveMsgs(0) Then
                spDisSaveMsg2 = True
            End If
        Else
            UserResponce = System.Windows.Forms.DialogResult.Yes
        End If

        If UserResponce = System.Windows.Forms.DialogResult.Yes Then
            tmpActiveHeat = False
            If isFinal(cS) Then
                ' Checks whether the last heat of this final is the active heat, so that the active
                ' status can be handed to the new last heat.
                For c1 = 1 To NumHeats(cS)
                    If HS(cS, c1) = HeatStatus.Active And c1 = NumHeats(cS) Then
                        tmpActiveHeat = True
                    End If
                Next
            End If

            ' The heat count of the twin session grows with it so both double-final sessions keep
            ' the same number of heats.
            NumHeats(cS) = NumHeats(cS) + 1
            If isFirstDblFinal(cS) Then
                NumHeats(cS + 1) = NumHeats(cS + 1) + 1
            End If
            ' Both per-heat flag arrays are resized to the heat count of the last session; ReDim
            ' Preserve keeps the flags already set.
            ReDim Preserve PendingUpdatesInFinal(NumHeats(TotNumSessions()))
            ReDim Preserve RecalcFinal(NumHeats(TotNumSessions())) 'This for the 2nd dbl final which otherwise will have no heats
            ' Example: with three heats and heat 3 Active, NumHeats becomes 4, heat 3 returns to
            ' NotOpenedYet, heat 4 becomes Active and race 1 of heat 4 is opened.
            If tmpActiveHeat Then
                HS(cS, NumHeats(cS) - 1) = HeatStatus.NotOpenedYet
                HS(cS, NumHeats(cS)) = HeatStatus.Active
                RS(cS, NumHeats(cS) - 1, 1) = RaceStatus.NotOpenedYet
                RS(cS, NumHeats(cS), 1) = RaceStatus.Open
            End If
            NumLines(cS, NumHeats(cS)) = 0
            If isFirstDblFinal(cS) Then
                NumLines(cS + 1, NumHeats(cS + 1)) = 0
            End If
            ' The new heat starts with no lines and copies its race count and each Races entry
            ' from the heat before it.
            NumRaces(cS, NumHeats(cS)) = NumRaces(cS, NumHeats(cS) - 1)
            If isFirstDblFinal(cS) Then
                NumRaces(cS + 1, NumHeats(cS + 1)) = NumRaces(cS + 1, NumHeats(cS + 1) - 1)
            End If
            For j = 1 To NumRaces(cS, NumHeats(cS))
                Races(cS, NumHeats(cS), j) = Races(cS, NumHeats(cS) - 1, j)
            Next
            If isFirstDblFinal(cS) Then
                For j = 1 To NumRaces(cS + 1, NumHeats(cS + 1))
                    Races(cS + 1, NumHeats(cS + 1), j) = Races(cS + 1, NumHeats(cS + 1) - 1, j)
                Next
            End If

            'Fix RRE(RRE*) and PP(PP*)
            For i = 1 To MaxUsedLines()
                ' Clears RRE, RRS and PP for every row up to MaxUsedLines in the new heat, so it
                ' starts blank in every row that any heat uses.
                For y = 1 To NumRaces(cS, NumHeats(cS))
                    RRE(cS, NumHeats(cS), y, i) = ""
                    RRS(cS, NumHeats(cS), y, i) = ""
                    If isFirstDblFinal(cS) Then
                        RRE(cS + 1, NumHeats(cS + 1), y, i) = ""
                    End If
                    If isFirstDblFinal(cS) Then
                        RRS(cS + 1, NumHeats(cS + 1), y, i) = ""
                    End If
                Next
                PP(cS, NumHeats(cS), i) = ""
                If isFirstDblFinal(cS) Then
                    PP(cS + 1, NumHeats(cS + 1), i) = ""
                End If
            Next
            ' A new heat button is created only when the largest heat count in use exceeds the
            ' buttons already made.
            If MaxUsedHeatControls < MaxUsedHeats() Then 'Be careful that the number of controls of required type always exceeds actual use
                MaxUsedHeatControls = MaxUsedHeats()
                CreateOneMoreHeatButton(NumHeats(cS))
            End If
            RePosSHBP()
            RegisterUserInput(ActiveHeat, False)
            ' tmpReSeed is set on every added heat, unlike the line move, which sets it only when
            ' the session has points.
            tmpReSeed = True
        End If
    End Sub
End Class
