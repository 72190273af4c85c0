' Deletes an empty heat from the active session, and builds per-session, per-heat tables of which
' editing functions are available, which then set the colour of the buttons.
' InitDisabledFunctionsGroups fills EnabledFunctionGroup1 to 10. It first sets defaults and then
' clears entries depending on whether sessions are populated, have points, or have a later stage
' already started. GreyOutControls reads those tables for one session and heat. The delete-heat
' handler checks availability through ControlEnabled with a label from GroupID, confirms with the
' user, shifts later heats up, and refreshes the session view. Each table is sized from
' TotNumSessions and MaxUsedHeats when it is built, so it reflects the counts at that moment.
Imports ElteLix.M12
Imports ElteLix.M14
Imports ElteLix.ChOss

Partial Public Class frm_ChOss1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Deletes the active heat of the active session, and only when that heat has no lines. The
    ''' guards run in order: non-empty heat, disabled group G10, an internal check on the second
    ''' double final, and a refusal to delete the only heat. Any of them ends the handler with
    ''' nothing changed. For a first double final, every move is mirrored into session cS+1.
    ''' </summary>
    Private Sub btn_DelHeat_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_DelHeat.Click
        Dim Msg As String
        Dim cH As Integer
        Dim H As Integer
        Dim L As Integer
        Dim cS As Integer
        Dim H2 As Integer
        Dim keepActive As Boolean

        ' Captured once, so the checks and the shift all act on the heat that was selected when
        ' the button was pressed.
        cS = ActiveSession
        H2 = ActiveHeat

        ' A heat with lines is left alone without any message; InitDisabledFunctionsGroup10 greys
        ' the button for the same case.
        If NumLines(cS, H2) > 0 Then
            Exit Sub
        End If

        ' "DelHeat" maps to "G10". When ControlEnabled reports that group as off for this session
        ' and heat, a fixed message dialog is shown and nothing is deleted.
        If Not ControlEnabled(GroupID("DelHeat"), ActiveSession, ActiveHeat) Then
            Dim showTmpMsg As New frm_ChOssMsg(1, newSpecificText, 1)
            showTmpMsg.ShowDialog()
            showTmpMsg.Dispose()
            Exit Sub
        End If

        If isSecondDblFinal(cS) Then
            If cS = TotNumSessions() Then
                MsgBox("Internal ERROR! cS is 2nd. Dbl. final!")
                Exit Sub
            End If
        End If

        ' With at least two heats guaranteed past this point, the shift loop below runs at least
        ' once and the heat count never drops to zero.
        If NumHeats(cS) = 1 Then
            MsgBox("You cant remove all heats from a Session!")
            Exit Sub
        End If

        ' Picks the noun used in the dialog texts, so semifinal and final sessions get their own
        ' wording.
        If isSession(cS) Then
            Msg = "heat"
        ElseIf isSemiFinal(cS) Then
            Msg = "semi-final"
        ElseIf isFinal(cS) Then
            Msg = "individual final"
        End If

        ' Deleting a heat in the middle renumbers the heats after it, so an extra warning with an
        ' acknowledgement checkbox is shown. Cancel aborts; any other result goes on to the
        ' confirmation below.
        If H2 < NumHeats(cS) Then
            ReDim MsgLine(5)
            MsgLine(0) = "This heat is not the last one"
            MsgLine(1) = "The " & Msg & " you intend to delete is not the last one in its session." & vbCrLf & vbCrLf
            MsgLine(2) = "Please note this action is not a common thing to do and is in no way recomended." & vbCrLf & vbCrLf
            MsgLine(3) = "All " & Msg & "s belove the " & Msg & " that is deleted will be renamed to maintain the correct sequence of " & Msg & "s." & vbCrLf & vbCrLf
            MsgLine(4) = "Please Select the CheckBox below and pres the OK button to acnowledge that it is your intention to delete this " & Msg & "." & vbCrLf & vbCrLf
            MsgLine(5) = "Press the Cancel button to abort the action." & vbCrLf & vbCrLf
            Dim DelHeatConf As New frm_ChOssMsg2(MsgLine)
            UserResponce = DelHeatConf.ShowDialog()
            DelHeatConf.Dispose()
            If UserResponce = Windows.Forms.DialogResult.Cancel Then Exit Sub
        End If

        If isFinal(cS) And FinalsStarted Then
        End If

        ' spDisSaveMsg2 remembers a choice to skip this confirmation; once it is set, the answer
        ' is taken as Yes.
        If Not spDisSaveMsg2 Then
            ReDim MsgLine(3)
            MsgLine(0) = "Confirmation - Delete an empty Heat"
            MsgLine(1) = "You have chosen to delete an empty Heat." & vbCrLf & vbCrLf
            MsgLine(2) = "The empty heat that will be deleted is " & HeatDesc(cS, H2, NumHeats(cS), True, True, False, True) & "." & vbCrLf & vbCrLf
            ' Cleared before the dialog, so the flag turns on only if the user ticks the box in
            ' this dialog; the check just after copies it into spDisSaveMsg2.
            tmpDisFutureSaveMsgs(0) = False
            Dim ConfimationDelHeat As New frm_ChOssConf2(MsgLine, tmpDisFutureSaveMsgs)

            UserResponce = ConfimationDelHeat.ShowDialog()
            ConfimationDelHeat.Dispose()
            If tmpDisFutureSaveMsgs(0) Then
                spDisSaveMsg2 = True
            End If
        Else
            UserResponce = Windows.Forms.DialogResult.Yes
        End If

        ' Any result other than Yes leaves all heat data untouched.
        If UserResponce = Windows.Forms.DialogResult.Yes Then
            ' This is worked out before the shift, which overwrites heat statuses. If the deleted
            ' heat of a final was Active, the new last heat is made Active and its first race Open
            ' afterwards.
            keepActive = False
            ' Only finals keep the Active state; for other session types keepActive stays False.
            If isFinal(cS) Then
                For cH = 1 To NumHeats(cS)
                    If cH = H2 And HS(cS, cH) = HeatStatus.Active Then
                        keepActive = True
                    End If
                Next
            End If
            ' One pass closes the gap. The first heat from H2 on with no lines takes the next heat's data,
            ' and that next heat is then emptied, so the empty slot moves down one step per
            ' iteration until it reaches the old last heat. Example: with heats 1 to 4 and heat 2
            ' empty, heat 3 moves to 2, heat 4 moves to 3, and heat 4 is left empty and then
            ' dropped. The slot that moves is H2; earlier heats with zero lines are left in
            ' place.
            For cH = 1 To NumHeats(cS) - 1
                If cH >= H2 And NumLines(cS, cH) = 0 Then
                    ' Draw is copied for as many lines as the next heat of cS has, and the same
                    ' count is used for the mirrored session.
                    For L = 1 To NumLines(cS, cH + 1)
                        Draw(cS, cH, L) = Draw(cS, cH + 1, L)
                        Draw(cS, cH + 1, L) = ""
                        If isFirstDblFinal(cS) Then
                            Draw(cS + 1, cH, L) = Draw(cS + 1, cH + 1, L)
                        End If
                        If isFirstDblFinal(cS) Then
                            Draw(cS + 1, cH + 1, L) = ""
                        End If
                    Next
                    ' Race statuses move by race index up to the next heat's race count. The
                    ' vacated heat's races are reset to NotOpenedYet, so the emptied slot carries
                    ' no state.
                    For H = 1 To NumRaces(cS, cH + 1)
                        RS(cS, cH, H) = RS(cS, cH + 1, H)
                        RS(cS, cH + 1, H) = RaceStatus.NotOpenedYet
                        If isFirstDblFinal(cS) Then
                            RS(cS + 1, cH, H) = RS(cS + 1, cH + 1, H)
                        End If
                        If isFirstDblFinal(cS) Then
                            RS(cS + 1, cH + 1, H) = RaceStatus.NotOpenedYet
                        End If
                    Next

                    ' The heat status moves with the heat and the freed slot becomes NotOpenedYet,
                    ' which is why keepActive had to be read before the loop.
                    HS(cS, cH) = HS(cS, cH + 1)
                    HS(cS, cH + 1) = HeatStatus.NotOpenedYet
                    If isFirstDblFinal(cS) Then
                        HS(cS + 1, cH) = HS(cS + 1, cH + 1)
                    End If
                    If isFirstDblFinal(cS) Then
                        HS(cS + 1, cH + 1) = HeatStatus.NotOpenedYet
                    End If

                    ' Zeroing the next heat's line count makes the test at the top of the loop
                    ' match that heat on the next pass, which carries the gap down.
                    NumLines(cS, cH) = NumLines(cS, cH + 1)
                    NumLines(cS, cH + 1) = 0
                    If isFirstDblFinal(cS) Then
                        NumLines(cS + 1, cH) = NumLines(cS + 1, cH + 1)
                    End If
                    If isFirstDblFinal(cS) Then
                        NumLines(cS + 1, cH + 1) = 0
                    End If

                    ' TBeF is indexed by heat number only, not by session.
                    TBeF(cH) = TBeF(cH + 1)
                    If isFirstDblFinal(cS) Then
                        TBeF(cH) = TBeF(cH + 1)
                    End If
                End If
            Next cH
            ' The last heat, now empty, is dropped by lowering the count, and for a first double
            ' final the paired session loses one heat too. Example: deleting heat 4 of 4 skips
            ' every copy and just sets the count to 3.
            NumHeats(cS) = NumHeats(cS) - 1
            If isFirstDblFinal(cS) Then
                NumHeats(cS + 1) = NumHeats(cS + 1) - 1
            End If
            ' Example: heat 3 of 3 in a final was Active; after the deletion heat 2 becomes Active
            ' and its race 1 becomes Open.
            If keepActive Then
                HS(cS, NumHeats(cS)) = HeatStatus.Active
                RS(cS, NumHeats(cS), 1) = RaceStatus.Open
            End If
            ' Both arrays are resized to the heat count of the last session, keeping their
            ' existing entries.
            ReDim Preserve PendingUpdatesInFinal(NumHeats(TotNumSessions()))
            ReDim Preserve RecalcFinal(NumHeats(TotNumSessions()))
            ' Every heat from the deleted position to the new last heat has shifted, so each is
            ' flagged. For example, deleting heat 2 of 5 flags heats 2, 3 and 4.
            If isFinal(cS) Then
                For H = H2 To NumHeats(cS)
                    PendingUpdatesInFinal(H) = True
                Next
            End If
            RePosSHBP()
            ' Clicking the session button reloads the view of session cS.
            btn_Session(cS).PerformClick()
            RegisterUserInput(ActiveHeat, False)
            tmpReSeed = True
        End If
    End Sub

    ''' <summary>
    ''' Maps a function name to its group label, from "AddNewTPI" to "G1" through "DelHeat" to
    ''' "G10". An unknown name shows an internal error message and returns Nothing.
    ''' </summary>
    Private Function GroupID(ByVal ControlName As String) As String
        Select Case ControlName
            Case "AddNewTPI" : Return "G1"
            Case "AddPrevTPI" : Return "G2"
            Case "DelTPI" : Return "G3"
            Case "RenameTPI" : Return "G4"
            Case "MoveTPILine" : Return "G5"
            Case "MoveTPIHeat" : Return "G6"
            Case "AddLine" : Return "G7"
            Case "DelLine" : Return "G8"
            Case "AddHeat" : Return "G9"
            Case "DelHeat" : Return "G10"
            Case Else
                MsgBox("Internal ERROR, - ControlName (" & ControlName & ") is unknown.")
        End Select

        Return Nothing
    End Function

    ''' <summary>
    ''' Rebuilds all ten availability tables in turn. Each builder reallocates its table with ReDim,
    ''' so earlier values are discarded and the table takes the current session and heat counts.
    ''' </summary>
    Private Sub InitDisabledFunctionsGroups()
        InitDisabledFunctionsGroup1()
        InitDisabledFunctionsGroup2()
        InitDisabledFunctionsGroup3()
        InitDisabledFunctionsGroup4()
        InitDisabledFunctionsGroup5()
        InitDisabledFunctionsGroup6()
        InitDisabledFunctionsGroup7()
        InitDisabledFunctionsGroup8()
        InitDisabledFunctionsGroup9()
        InitDisabledFunctionsGroup10()
    End Sub

    ''' <summary>
    ''' A per-session table with no heat dimension. Only session 1 can remain enabled, and only
    ''' while SessionsStarted is False. For example, with three sessions not yet started it holds
    ''' True, False, False for indices 1 to 3.
    ''' </summary>
    Private Sub InitDisabledFunctionsGroup1()

        ReDim EnabledFunctionGroup1(TotNumSessions())
        InitDisabledFunctionsDefault1(EnabledFunctionGroup1)
        If SessionsStarted Then
            EnabledFunctionGroup1(1) = False
        End If
        For cS = 2 To TotNumSessions()
            EnabledFunctionGroup1(cS) = False
        Next
    End Sub

    ''' <summary>
    ''' Starts from all True, then Default2b clears rows for stages whose next stage has begun.
    ''' Sessions and semifinals, up to index NumSessions+NumSemiFinals, are cleared for every heat
    ''' when not populated or when they have points, since those tests do not depend on the heat.
    ''' For finals, a heat is cleared when FinalPopulated, indexed by heat number, is False and the
    ''' heat already has lines.
    ''' </summary>
    Private Sub InitDisabledFunctionsGroup2()

        ReDim EnabledFunctionGroup2(TotNumSessions(), MaxUsedHeats())
        InitDisabledFunctionsDefault1b(EnabledFunctionGroup2)
        InitDisabledFunctionsDefault2b(EnabledFunctionGroup2)
        Dim cS As Integer
        For cS = 1 To NumSessions + NumSemiFinals
            Dim cHMax As Integer = MaxUsedHeats()
            For cH = 1 To cHMax
                If Not SessionPopulated(cS) Then
                    EnabledFunctionGroup2(cS, cH) = False
                End If
            Next
        Next


        For cS = 1 To NumSessions + NumSemiFinals
            Dim cHMax As Integer = MaxUsedHeats()
            For cH = 1 To cHMax
                If SessionHavePoints(cS) Then
                    EnabledFunctionGroup2(cS, cH) = False
                End If
            Next
        Next

        For cS = NumSessions + NumSemiFinals + 1 To TotNumSessions()
            Dim cHMax As Integer = NumHeats(cS)
            For cH = 1 To cHMax
                If Not FinalPopulated(cH) And NumLines(cS, cH) <> 0 Then
                    EnabledFunctionGroup2(cS, cH) = False
                End If
            Next
        Next

    End Sub

    ''' <summary>
    ''' Same as group 2, except that in finals a heat is cleared whenever FinalPopulated is False
    ''' for its heat number, whether or not it has lines.
    ''' </summary>
    Private Sub InitDisabledFunctionsGroup3()

        ReDim EnabledFunctionGroup3(TotNumSessions(), MaxUsedHeats())
        InitDisabledFunctionsDefault1b(EnabledFunctionGroup3)
        InitDisabledFunctionsDefault2b(EnabledFunctionGroup3)
        Dim cS As Integer
        For cS = 1 To NumSessions + NumSemiFinals
            Dim cHMax As Integer = MaxUsedHeats()
            For cH = 1 To cHMax
                If Not SessionPopulated(cS) Then
                    EnabledFunctionGroup3(cS, cH) = False
                End If
            Next
        Next


        For cS = 1 To NumSessions + NumSemiFinals
            Dim cHMax As Integer = MaxUsedHeats()
            For cH = 1 To cHMax
                If SessionHavePoints(cS) Then
                    EnabledFunctionGroup3(cS, cH) = False
                End If
            Next
        Next

        For cS = NumSessions + NumSemiFinals + 1 To TotNumSessions()
            Dim cHMax As Integer = NumHeats(cS)
            For cH = 1 To cHMax
                If Not FinalPopulated(cH) Then
                    EnabledFunctionGroup3(cS, cH) = False
                End If
            Next
        Next

    End Sub

    ''' <summary>
    ''' Every session is left enabled; no stage or population test applies to this group.
    ''' </summary>
    Private Sub InitDisabledFunctionsGroup4()

        ReDim EnabledFunctionGroup4(TotNumSessions())
        InitDisabledFunctionsDefault1(EnabledFunctionGroup4)

    End Sub

    ''' <summary>
    ''' Like group 3 but without the points test, so sessions and semifinals with points keep their
    ''' entries.
    ''' </summary>
    Private Sub InitDisabledFunctionsGroup5()

        ReDim EnabledFunctionGroup5(TotNumSessions(), MaxUsedHeats())
        InitDisabledFunctionsDefault1b(EnabledFunctionGroup5)
        InitDisabledFunctionsDefault2b(EnabledFunctionGroup5)
        Dim cS As Integer
        For cS = 1 To NumSessions + NumSemiFinals
            Dim cHMax As Integer = MaxUsedHeats()
            For cH = 1 To cHMax
                If Not SessionPopulated(cS) Then
                    EnabledFunctionGroup5(cS, cH) = False
                End If
            Next
        Next


        For cS = NumSessions + NumSemiFinals + 1 To TotNumSessions()
            Dim cHMax As Integer = NumHeats(cS)
            For cH = 1 To cHMax
                If Not FinalPopulated(cH) Then
                    EnabledFunctionGroup5(cS, cH) = False
                End If
            Next
        Next

    End Sub

    ''' <summary>
    ''' Built by the same rules as group 3.
    ''' </summary>
    Private Sub InitDisabledFunctionsGroup6()

        ReDim EnabledFunctionGroup6(TotNumSessions(), MaxUsedHeats())
        InitDisabledFunctionsDefault1b(EnabledFunctionGroup6)
        InitDisabledFunctionsDefault2b(EnabledFunctionGroup6)
        Dim cS As Integer
        For cS = 1 To NumSessions + NumSemiFinals
            Dim cHMax As Integer = MaxUsedHeats()
            For cH = 1 To cHMax
                If Not SessionPopulated(cS) Then
                    EnabledFunctionGroup6(cS, cH) = False
                End If
            Next
        Next


        For cS = 1 To NumSessions + NumSemiFinals
            Dim cHMax As Integer = MaxUsedHeats()
            For cH = 1 To cHMax
                If SessionHavePoints(cS) Then
                    EnabledFunctionGroup6(cS, cH) = False
                End If
            Next
        Next

        For cS = NumSessions + NumSemiFinals + 1 To TotNumSessions()
            Dim cHMax As Integer = NumHeats(cS)
            For cH = 1 To cHMax
                If Not FinalPopulated(cH) Then
                    EnabledFunctionGroup6(cS, cH) = False
                End If
            Next
        Next

    End Sub

    ''' <summary>
    ''' The reverse of group 2's population test. A populated session or semifinal is cleared for
    ''' every heat, and in finals a heat is cleared when FinalPopulated is True for its heat number.
    ''' </summary>
    Private Sub InitDisabledFunctionsGroup7()

        ReDim EnabledFunctionGroup7(TotNumSessions(), MaxUsedHeats())
        InitDisabledFunctionsDefault1b(EnabledFunctionGroup7)
        InitDisabledFunctionsDefault2b(EnabledFunctionGroup7)
        Dim cS As Integer
        For cS = 1 To NumSessions + NumSemiFinals
            If SessionPopulated(cS) Then
                Dim cHMax As Integer = MaxUsedHeats()
                For cH = 1 To cHMax
                    EnabledFunctionGroup7(cS, cH) = False
                Next
            End If
        Next

        For cS = NumSessions + NumSemiFinals + 1 To TotNumSessions()
            Dim cHMax As Integer = NumHeats(cS)
            For cH = 1 To cHMax
                If FinalPopulated(cH) Then
                    EnabledFunctionGroup7(cS, cH) = False
                End If
            Next
        Next

    End Sub

    ''' <summary>
    ''' Built by the same rules as group 7.
    ''' </summary>
    Private Sub InitDisabledFunctionsGroup8()

        ReDim EnabledFunctionGroup8(TotNumSessions(), MaxUsedHeats())
        InitDisabledFunctionsDefault1b(EnabledFunctionGroup8)
        InitDisabledFunctionsDefault2b(EnabledFunctionGroup8)
        Dim cS As Integer
        For cS = 1 To NumSessions + NumSemiFinals
            If SessionPopulated(cS) Then
                Dim cHMax As Integer = MaxUsedHeats()
                For cH = 1 To cHMax
                    EnabledFunctionGroup8(cS, cH) = False
                Next
            End If
        Next

        For cS = NumSessions + NumSemiFinals + 1 To TotNumSessions()
            Dim cHMax As Integer = NumHeats(cS)
            For cH = 1 To cHMax
                If FinalPopulated(cH) Then
                    EnabledFunctionGroup8(cS, cH) = False
                End If
            Next
        Next

    End Sub

    ''' <summary>
    ''' Only the points test applies after the defaults, so finals keep whatever Default2b left.
    ''' </summary>
    Private Sub InitDisabledFunctionsGroup9()

        ReDim EnabledFunctionGroup9(TotNumSessions(), MaxUsedHeats())
        InitDisabledFunctionsDefault1b(EnabledFunctionGroup9)
        InitDisabledFunctionsDefault2b(EnabledFunctionGroup9)
        Dim cS As Integer
        For cS = 1 To NumSessions + NumSemiFinals
            Dim cHMax As Integer = MaxUsedHeats()
            For cH = 1 To cHMax
                If SessionHavePoints(cS) Then
                    EnabledFunctionGroup9(cS, cH) = False
                End If
            Next
        Next

    End Sub

    ''' <summary>
    ''' Besides the points test, any heat in any session that has lines is cleared. This matches the
    ''' click handler, which ignores heats with lines.
    ''' </summary>
    Private Sub InitDisabledFunctionsGroup10()

        ReDim EnabledFunctionGroup10(TotNumSessions(), MaxUsedHeats())
        InitDisabledFunctionsDefault1b(EnabledFunctionGroup10)
        InitDisabledFunctionsDefault2b(EnabledFunctionGroup10)
        Dim cS As Integer
        For cS = 1 To NumSessions + NumSemiFinals
            Dim cHMax As Integer = MaxUsedHeats()
            For cH = 1 To cHMax
                If SessionHavePoints(cS) Then
                    EnabledFunctionGroup10(cS, cH) = False
                End If
            Next
        Next
        For cS = 1 To TotNumSessions()
            Dim cHMax As Integer = MaxUsedHeats()
            For cH = 1 To cHMax
                If NumLines(cS, cH) > 0 Then
                    EnabledFunctionGroup10(cS, cH) = False
                End If
            Next
        Next
    End Sub

    ''' <summary>
    ''' Sets indices 1 to TotNumSessions; index 0 of the array is not touched.
    ''' </summary>
    Private Sub InitDisabledFunctionsDefault1(ByRef EnabledFunctionGroup() As Boolean)
        For cS = 1 To TotNumSessions()
            EnabledFunctionGroup(cS) = True
        Next

    End Sub

    ''' <summary>
    ''' The two-dimensional form of Default1, covering heats 1 to MaxUsedHeats for each session.
    ''' </summary>
    Private Sub InitDisabledFunctionsDefault1b(ByRef EnabledFunctionGroup(,) As Boolean)
        For cS = 1 To TotNumSessions()
            Dim cHMax As Integer = MaxUsedHeats()
            For cH = 1 To cHMax
                EnabledFunctionGroup(cS, cH) = True
            Next
        Next

    End Sub
    ''' <summary>
    ''' Does nothing when CFtoFinals is True. Otherwise, with no semifinals, starting the finals
    ''' disables all sessions. With one semifinal, starting it disables all sessions, and the
    ''' semifinal at index NumSessions+1 is disabled once finals start, or, when LowerFinals is set,
    ''' once final 1 has started. Any other semifinal count shows an internal error message and
    ''' changes nothing.
    ''' </summary>
    Private Sub InitDisabledFunctionsDefault2(ByRef EnabledFunctionGroup() As Boolean)
        If Not CFtoFinals Then
            If NumSemiFinals = 0 Then
                If FinalsStarted Then
                    For cS = 1 To NumSessions
                        EnabledFunctionGroup(cS) = False
                    Next

                End If
            ElseIf NumSemiFinals = 1 Then
                If SemiFinalsStarted Then
                    For cS = 1 To NumSessions
                        EnabledFunctionGroup(cS) = False
                    Next
                End If

                If Not LowerFinals Then
                    If FinalsStarted Then
                        EnabledFunctionGroup(NumSessions + 1) = False
                    End If
                ElseIf LowerFinals Then
                    If FinalStarted(1) Then
                        EnabledFunctionGroup(NumSessions + 1) = False
                    End If
                End If
            Else
                MsgBox("Internal ERROR!")
            End If
        End If
    End Sub
    ''' <summary>
    ''' The two-dimensional form of Default2, with the same rules. Sessions are cleared for heats 1
    ''' to MaxUsedHeats, and the semifinal row only for heats 1 to its NumHeats.
    ''' </summary>
    Private Sub InitDisabledFunctionsDefault2b(ByRef EnabledFunctionGroup(,) As Boolean)
        If Not CFtoFinals Then
            If NumSemiFinals = 0 Then
                If FinalsStarted Then
                    For cS = 1 To NumSessions
                        For cH = 1 To MaxUsedHeats()
                            EnabledFunctionGroup(cS, cH) = False
                        Next
                    Next

                End If
            ElseIf NumSemiFinals = 1 Then
                If SemiFinalsStarted Then
                    For cS = 1 To NumSessions
                        For cH = 1 To MaxUsedHeats()
                            EnabledFunctionGroup(cS, cH) = False
                        Next
                    Next
                End If

                If Not LowerFinals Then
                    If FinalsStarted Then
                        For cH = 1 To NumHeats(NumSessions + 1)
                            EnabledFunctionGroup(NumSessions + 1, cH) = False
                        Next
                    End If
                ElseIf LowerFinals Then
                    If FinalStarted(1) Then
                        For cH = 1 To NumHeats(NumSessions + 1)
                            EnabledFunctionGroup(NumSessions + 1, cH) = False
                        Next
                    End If
                End If
            Else
                MsgBox("Internal ERROR!")
            End If
        End If
    End Sub

    ''' <summary>
    ''' Only ForeColor changes, so greying alone does not stop a click; the delete-heat handler
    ''' makes its own ControlEnabled check. The tables must already be built, with cS and cH inside
    ''' their bounds. The per-line buttons 1 to NumLines(cS, cH) all follow the single heat-level
    ''' flag of their group.
    ''' </summary>
    Private Sub GreyOutControls(ByVal cS As Integer, ByVal cH As Integer)

        If EnabledFunctionGroup1(cS) Then
            btn_AddNewTPI.ForeColor = EnabledButtonForeColor
        Else
            btn_AddNewTPI.ForeColor = DisabledButtonForeColor
        End If
        If EnabledFunctionGroup2(cS, cH) Then
            btn_AddExistingTPI.ForeColor = EnabledButtonForeColor
        Else
            btn_AddExistingTPI.ForeColor = DisabledButtonForeColor
        End If
        For cC As Integer = 1 To NumLines(cS, cH)
            If EnabledFunctionGroup3(cS, cH) Then
                btn_DelTPI(cC).ForeColor = EnabledButtonForeColor
            Else
                btn_DelTPI(cC).ForeColor = DisabledButtonForeColor
            End If
        Next
        If EnabledFunctionGroup4(cS) Then
            btn_RenameTPI.ForeColor = EnabledButtonForeColor
        Else
            btn_RenameTPI.ForeColor = DisabledButtonForeColor
        End If
        For cC As Integer = 1 To NumLines(cS, cH)
            If EnabledFunctionGroup5(cS, cH) Then
                btn_MoveTPItoLine(cC).ForeColor = EnabledButtonForeColor
            Else
                btn_MoveTPItoLine(cC).ForeColor = DisabledButtonForeColor
            End If
        Next
        For cC As Integer = 1 To NumLines(cS, cH)
            If EnabledFunctionGroup6(cS, cH) Then
                btn_MoveTPItoHeat(cC).ForeColor = EnabledButtonForeColor
            Else
                btn_MoveTPItoHeat(cC).ForeColor = DisabledButtonForeColor
            End If
        Next
        If EnabledFunctionGroup7(cS, cH) Then
            btn_AddLine.ForeColor = EnabledButtonForeColor
        Else
            btn_AddLine.ForeColor = DisabledButtonForeColor
        End If
        If EnabledFunctionGroup8(cS, cH) Then
            btn_DelLine.ForeColor = EnabledButtonForeColor
        Else
            btn_DelLine.ForeColor = DisabledButtonForeColor
        End If
        If EnabledFunctionGroup9(cS, cH) Then
            btn_AddHeat.ForeColor = EnabledButtonForeColor
        Else
            btn_AddHeat.ForeColor = DisabledButtonForeColor
        End If
        If EnabledFunctionGroup10(cS, cH) Then
            btn_DelHeat.ForeColor = EnabledButtonForeColor
        Else
            btn_DelHeat.ForeColor = DisabledButtonForeColor
        End If
    End Sub

End Class
