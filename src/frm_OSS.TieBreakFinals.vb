' Finds lines in a heat of the last overall session whose totals are equal and numbers them into
' TBeF groups, then turns the TBeF positions chosen by the user or found by count back into heat
' positions. CheckForTBeF builds the group numbers and two signature strings for a caller to
' compare. The combobox handler and ExecuteCountBackTBeF both write Comp.TBeFPos and then call
' CheckTBeFColumns, which runs FillInPositions before rewriting Comp.OssPos group by group.
' SortHeat reorders the draws by position and, for ending finals, by TBeF position inside each
' group. The focus handlers arm and disarm the flags that gate the change handlers, and most paths
' end by saving the competition file with WriteCompFile.
Imports System.IO

Partial Public Class frm_OSS
    Inherits Form

    ''' <summary>
    ''' Saved before the TBeF columns are rebuilt and restored afterwards. AutoScrollPosition reads
    ''' back negative offsets but must be set with positive ones, so the restore takes Math.Abs of
    ''' both values.
    ''' </summary>
    Dim xHScrollPos As Integer
    Dim xVScrollPos As Integer

    ''' <summary>
    ''' Set True by GotFocus and False by LostFocus. The SelectedIndexChanged handler acts only
    ''' while it is True and clears it first, so after one handled change the next change is ignored
    ''' until the combobox gets focus again.
    ''' </summary>
    Dim cbox_TBeF_ExecuteCode As Boolean
    ''' <summary>
    ''' X7 and X8 start at 50 and 5; CheckForTBeF adds them into MaxPointsPossible, giving 55.
    ''' </summary>
    Dim X7 As Integer = 50, X8 As Integer = 5

#Region "Global Sub Routines in GP470"
    ''' <summary>
    ''' Groups lines with equal totals. OldSig is the stored Comp.TBeFGroup value of every line,
    ''' concatenated with no separator, and NewSig is the freshly computed grouping in the same
    ''' form, so a caller can compare the two to see whether the groups have changed. Totals come
    ''' from OssGT when the session has a GT, otherwise from OssTotal. tmpTBeFGroup must already
    ''' hold indexes 1 to NumLines; each ungrouped line scans all lines, and the second equal total
    ''' found opens the next group number. Example: totals 10, 12, 10, 12, 9 give groups 1, 2, 1, 2,
    ''' 0 and NewSig "12120".
    ''' </summary>
    Private Sub CheckForTBeF(ByVal S As Integer, ByVal H As Integer, ByRef OldSig As String, ByRef NewSig As String, ByRef tmpTBeFGroup() As Integer)
        ' Entry log under the test flag, paired with the exit log at the end of the method; the
        ' method name is read by reflection.
        If tp_FormsTestOSS Then
            LogActiveSubOSS(True, System.Reflection.MethodInfo.GetCurrentMethod.DeclaringType.Name, System.Reflection.MethodInfo.GetCurrentMethod.Name, S, H)
        End If

        Dim cL, cH, Q, r, CorrectionFactor, CurrentApproranceOfValue, NumRacesRun, NumLinesActuallyRaced, HistCalcMode As Integer
        Dim NumDefinedTBeF, Pos1, Pos2 As Integer

        Dim pEqual() As Boolean
        Dim tEqualInt(), ttmpTotal() As Integer
        Dim tEqualDbl() As Double
        ' Every per-line array is sized NumLines so that lines can be indexed from 1 to NumLines;
        ' index 0 is left unused.
        ReDim pEqual(Comp.NumLines(S, H))
        ReDim tEqualInt(Comp.NumLines(S, H))
        ReDim tEqualDbl(Comp.NumLines(S, H))
        ReDim ttmpTotal(Comp.NumLines(S, H))

        Dim MaxPointsPossible As Integer = X7 + X8
        Dim nRanking(), sortRanking() As Integer
        ReDim nRanking(Comp.NumLines(S, H))
        ReDim sortRanking(Comp.NumLines(S, H))
        Dim tmpTotal() As Double
        ReDim tmpTotal(Comp.NumLines(S, H))
        Dim tSort, tRank As Integer
        Dim k, AntalDefinerede As Integer
        ' Only warns; the grouping below still runs for a session that is not the last overall
        ' session.
        If Not Comp.isLastOverallSession(S) Then MsgBox("Invalid call to 'CheckForTBeF'! This is NOT an ending Final!")

        'Check to See if a TBeF is present
        OldSig = ""
        For cL = 1 To Comp.NumLines(S, H)
            OldSig = OldSig & CStr(GPC_StrToInt(Comp.TBeFGroup(H, cL)))
        Next
        For cL = 1 To Comp.NumLines(S, H)
            If Not Comp.hasGT(S) Then
                ' Parsed to Double, so the grouping at the next loop compares exact Double values.
                tmpTotal(cL) = GPC_StrToDbl(Comp.OssTotal(S, H, cL, False))
            Else
                tmpTotal(cL) = GPC_StrToDbl(Comp.OssGT(S, H, cL, False))
            End If
        Next
        '=========================================================================================================
        'Find TBeF groups and assign a TBeF Group value = TBeFCount to each line in a TBeF group.
        AntalDefinerede = 0
        For cL = 1 To Comp.NumLines(S, H)
            ' Cleared first because a nonzero value marks a line as already grouped, and that mark
            ' is tested in the next loop.
            tmpTBeFGroup(cL) = 0
        Next
        For cL = 1 To Comp.NumLines(S, H)
            k = 0
            ' A line that is still 0 cannot have an equal total on an earlier line, because that
            ' earlier line would already have grouped it. The first match in the scan is therefore
            ' the line itself, and k = 2 is the first real partner.
            If tmpTBeFGroup(cL) = 0 Then
                For r = 1 To Comp.NumLines(S, H)
                    If tmpTotal(cL) = tmpTotal(r) Then
                        k = k + 1
                        Select Case k
                            Case 2
                                ' A new group number is allocated only when a second equal line is
                                ' found, so lines whose totals are unique stay at 0.
                                AntalDefinerede = AntalDefinerede + 1
                                tmpTBeFGroup(cL) = AntalDefinerede
                                tmpTBeFGroup(r) = AntalDefinerede
                            ' Third and later equal lines join the group number that was just
                            ' allocated for this cL.
                            Case Is > 2
                                tmpTBeFGroup(r) = AntalDefinerede
                        End Select
                    End If
                Next
            End If
        Next
        'Check to See if a TBeF is present
        NewSig = ""
        For cL = 1 To Comp.NumLines(S, H)
            ' Built the same way as OldSig, one number per line in line order.
            NewSig = NewSig & CStr(tmpTBeFGroup(cL))
        Next

        If tp_FormsTestOSS Then
            LogActiveSubOSS(False, System.Reflection.MethodInfo.GetCurrentMethod.DeclaringType.Name, System.Reflection.MethodInfo.GetCurrentMethod.Name, S, H)
        End If
    End Sub
    ''' <summary>
    ''' Applies a user's TBeF position choice. The choice is checked against the other lines, stored
    ''' in Comp.TBeFPos, and then positions are recomputed and saved while the panel's scroll
    ''' position is kept.
    ''' </summary>
    Private Sub Handler_cbox_TBeF_SelectedIndexChanged(ByVal Sender As System.Object, ByVal e As System.EventArgs)
        'This Handler exists to alter the TBeF Group value when the User selects it using the Combobox.

        If cbox_TBeF_ExecuteCode = True Then
            cbox_TBeF_ExecuteCode = False

            ' The sender's control name is parsed as the line index, so the name of each TBeF
            ' combobox must be its line number.
            Dim Index, i As Integer
            Dim S, H, R As Integer
            Dim OldPos, NewPos As Integer

            'Identify the Session, the Heat and the Race in question.
            Index = CInt(CType(Sender, ComboBox).Name)
            ' The displayed session and heat are used, so the change always applies to the heat on
            ' screen.
            S = CurrentlyDisplayedSession
            H = CurrentlyDisplayedHeat

            'Check For Valid Move. Null value is always allowed.
            If cbox_TBeF(Index).Text <> "" Then
                'Check to see if selection is valid...
                OldPos = GPC_StrToInt(lbl_TBeF(Index).Text)
                ' A blank choice skips this check, which lets a position be cleared at any time.
                NewPos = GPC_StrToInt(cbox_TBeF(Index).Text)

                For R = 1 To Comp.NumLines(S, H)
                    ' A conflict needs another line whose label shows the same number as this line
                    ' and whose combobox already holds the new value. The same number chosen on a
                    ' line with a different label is accepted.
                    If Index <> R And _
                    OldPos = GPC_StrToInt(lbl_TBeF(R).Text) And _
                    NewPos = GPC_StrToInt(cbox_TBeF(R).Text) Then
                        ' Puts back the stored value and leaves the method. Nothing is saved, and
                        ' the gate flag stays cleared.
                        cbox_TBeF(Index).Text = Comp.TBeFPos(H, Index)
                        MsgBox("The position " & NewPos & " is already in use!")
                        Exit Sub
                    End If
                Next
            End If

            ' Layout is suspended while the columns are rebuilt, so the controls are redrawn once
            ' when layout resumes.
            pnl_FormData.SuspendLayout()
            xHScrollPos = pnl_FormDataInfo.AutoScrollPosition.X
            xVScrollPos = pnl_FormDataInfo.AutoScrollPosition.Y

            ' The store is written before RegistrateTBeFUserInput and CheckTBeFColumns run, so
            ' both of them see the new value.
            Comp.TBeFPos(H, Index) = cbox_TBeF(Index).Text
            RegistrateTBeFUserInput()
            CheckTBeFColumns(S, H)

            pnl_FormDataInfo.AutoScrollPosition = New Point(Math.Abs(xHScrollPos), Math.Abs(xVScrollPos))
            pnl_FormData.ResumeLayout()
            WriteCompFile(sp_CompFileName)
        End If
    End Sub
    ''' <summary>
    ''' Reports how far the TBeF positions of a heat have been filled in, looking only at lines
    ''' whose group is above 0. All three flags start True. Any filled position clears
    ''' NonTBeFPopulated, and any blank position clears AllTBeFPopulated. SomeTBeFPopulated stays
    ''' True only when both of the other flags have been cleared. Example: group positions "1", "",
    ''' "" give False, True, False. A heat with no grouped lines gives Non and All True and Some
    ''' False.
    ''' </summary>
    Private Sub GetTBeFInfo(ByVal cS As Integer, ByVal cH As Integer, ByRef NonTBeFPopulated As Boolean, ByRef SomeTBeFPopulated As Boolean, ByRef AllTBeFPopulated As Boolean)
        'This function will check a Heat for Non TBeF, Partial Filled TBeF and Fully Filled TBeF 
        '=================================================================================================================================================
        'For Session Final Heats or Heats on a Single Column Final
        If tpAutoTest Then
            ' These self-checks run only in automated test mode and only show messages; the method
            ' carries on either way.
            If Not Comp.isLastOverallSession(cS) Then
                MsgBox("GetTBeFInfo is called. but this is not an Ending Final!", MsgBoxStyle.Critical, "Internal Error in GetTBeFInfo")
                If Comp.TBeF(cH) = False Then
                    MsgBox("GetTBeFInfo is called. but this Ending Final's heat has no TBeF!", MsgBoxStyle.Critical, "Internal Error in GetTBeFInfo")
                End If
            End If
        End If

        Dim cL As Integer

        NonTBeFPopulated = True
        AllTBeFPopulated = True
        SomeTBeFPopulated = True

        For cL = 1 To Comp.NumLines(cS, cH)
            If GPC_StrToInt(Comp.TBeFGroup(cH, cL)) > 0 Then
                If Comp.TBeFPos(cH, cL) <> "" Then NonTBeFPopulated = False
                If Comp.TBeFPos(cH, cL) = "" Then AllTBeFPopulated = False
            End If
        Next
        If NonTBeFPopulated Or AllTBeFPopulated Then SomeTBeFPopulated = False
    End Sub
    ''' <summary>
    ''' Rebuilds Comp.OssPos for each TBeF group of a heat and then saves the competition file.
    ''' FillInPositions runs first, so the stored positions are current before any group is
    ''' rewritten.
    ''' </summary>
    Private Sub CheckTBeFColumns(ByVal cS As Integer, ByVal cH As Integer)
        If tpAutoTest Then
            If Not Comp.isLastOverallSession(cS) Then
                MsgBox("CheckTBeFColumns is called. but this is not an Ending Final!", MsgBoxStyle.Critical, "Internal Error in CheckTBeFColumns")
                If Comp.TBeF(cH) = False Then
                    MsgBox("CheckTBeFColumns is called. but this Ending Final's heat has no TBeF!", MsgBoxStyle.Critical, "Internal Error in CheckTBeFColumns")
                End If
            End If
        End If

        Dim cL, cc, k, r, Q, i, NumTBeFGroups As Integer
        Dim TBeFGroupIsDefined() As Boolean
        Dim TBeFGroupHasUserInput() As Boolean
        Dim TBeFGroupIsComplete() As Boolean
        Dim tmpTBeFGroup(), tmpTBeFPos(), tmpOssPos() As String

        Dim tpTBeF1, tpTBeF2, tpTBeF3 As Boolean
        ' GetTBeFInfo is called only for the heat currently on screen.
        If cS = CurrentlyDisplayedSession And cH = CurrentlyDisplayedHeat Then
            GetTBeFInfo(cS, cH, tpTBeF1, tpTBeF2, tpTBeF3)
        End If
        FillInPositions(cS, cH)

        NumTBeFGroups = 0
        For cL = 1 To Comp.NumLines(cS, cH)
            ' Takes the highest group number as the group count, so group numbers are expected to
            ' run from 1 up without gaps.
            If GPC_StrToInt(Comp.TBeFGroup(cH, cL)) > 0 Then _
            If NumTBeFGroups < GPC_StrToInt(Comp.TBeFGroup(cH, cL)) Then _
                NumTBeFGroups = GPC_StrToInt(Comp.TBeFGroup(cH, cL))
        Next

        ReDim TBeFGroupIsDefined(NumTBeFGroups)
        ReDim TBeFGroupHasUserInput(NumTBeFGroups)
        ReDim TBeFGroupIsComplete(NumTBeFGroups)

        ' Each flag starts True and is cleared by the group's lines. IsDefined means every line of
        ' the group has a TBeF position. IsComplete means every line of the group is blank.
        ' HasUserInput means neither of these, that is, a partly filled group.
        For cc = 1 To NumTBeFGroups
            TBeFGroupIsDefined(cc) = True
            TBeFGroupHasUserInput(cc) = True
            TBeFGroupIsComplete(cc) = True

            For cL = 1 To Comp.NumLines(cS, cH)
                If GPC_StrToInt(Comp.TBeFGroup(cH, cL)) = cc Then
                    For k = 1 To Comp.NumLines(cS, cH)
                        If GPC_StrToInt(Comp.TBeFGroup(cH, k)) = cc And Comp.TBeFPos(cH, k) = "" Then
                            TBeFGroupIsDefined(cc) = False
                        End If
                        If GPC_StrToInt(Comp.TBeFGroup(cH, k)) = cc And Comp.TBeFPos(cH, k) <> "" Then
                            TBeFGroupIsComplete(cc) = False
                        End If
                    Next
                    ' A group that is fully filled or fully blank is not counted as having partial
                    ' input.
                    If TBeFGroupIsDefined(cc) Or TBeFGroupIsComplete(cc) Then TBeFGroupHasUserInput(cc) = False
                End If
            Next
        Next
        '========================================================================
        ReDim tmpTBeFGroup(Comp.NumLines(cS, cH))
        ' Snapshots are taken because Comp.OssPos is overwritten inside the loop below. tmpOssPos
        ' keeps the positions from before the rewrite, so the start value of a group is not
        ' changed by writes made earlier in the same pass.
        ReDim tmpTBeFPos(Comp.NumLines(cS, cH))
        ReDim tmpOssPos(Comp.NumLines(cS, cH))
        For k = 1 To Comp.NumLines(cS, cH)
            tmpTBeFPos(k) = Comp.TBeFPos(cH, k)
            tmpTBeFGroup(k) = Comp.TBeFGroup(cH, k)
            tmpOssPos(k) = Comp.OssPos(cS, cH, k, False)
        Next
        '========================================================================
        For cc = 1 To NumTBeFGroups
            ' A group with no positions entered keeps the positions that FillInPositions gave it.
            If TBeFGroupIsComplete(cc) Then
                'NOP
            Else
                'CASE 1, only some Positions defined for the concerning TBeF Group:
                If TBeFGroupHasUserInput(cc) Then
                    ' A partly filled group has its positions blanked, so no order is shown until
                    ' every member has a TBeF position.
                    For cL = 1 To Comp.NumLines(cS, cH)
                        ' The value is checked with IsNumeric before it is converted, so a blank
                        ' or text group value is skipped.
                        If IsNumeric(Comp.TBeFGroup(cH, cL)) Then
                            If GPC_StrToInt(Comp.TBeFGroup(cH, cL)) = cc Then
                                Comp.OssPos(cS, cH, cL, False) = ""
                            End If
                        End If
                    Next
                    'CASE 2, all Positions defined for the concerning TBeF Group:
                ElseIf TBeFGroupIsDefined(cc) Then
                    For cL = 1 To Comp.NumLines(cS, cH)
                        If CStr(cc) = tmpTBeFGroup(cL) Then
                            r = 1
                            ' CInt needs the stored position of a fully defined group to be
                            ' numeric text.
                            Q = CInt(tmpOssPos(cL))
                            For i = 1 To Comp.NumLines(cS, cH)
                                For k = 1 To Comp.NumLines(cS, cH)
                                    If tmpTBeFGroup(k) = CStr(cc) And tmpTBeFPos(k) = CStr(r) Then
                                        Comp.OssPos(cS, cH, k, False) = CStr(Q)
                                        r = r + 1
                                        Q = Q + 1
                                        Exit For
                                    End If
                                Next
                            Next
                        End If
                    Next
                Else
                    'NOP
                End If
            End If
        Next
        WriteCompFile(sp_CompFileName)

    End Sub
    Private Sub Handler_cbox_TBF_GotFocus(ByVal Sender As System.Object, ByVal e As System.EventArgs)
        ' Arms the SelectedIndexChanged handler while the combobox has focus.
        cbox_TBeF_ExecuteCode = True
    End Sub
    Private Sub Handler_cbox_TBF_LostFocus(ByVal Sender As System.Object, ByVal e As System.EventArgs)
        ' Disarms it, so changes made while the combobox has no focus are not handled.
        cbox_TBeF_ExecuteCode = False
    End Sub
    ''' <summary>
    ''' Resolves the TBeF groups of a heat in the last overall session by count back. For each group
    ''' member it counts how often the member took each place in the races of earlier final
    ''' sessions. It passes these counts to ResolveTBWithCB0 and writes the resolved order into
    ''' Comp.TBeFPos. It then marks the heat Active if any tie is left and runs CheckTBeFColumns so
    ''' that positions follow. Nothing happens unless tpTB0 is set.
    ''' </summary>
    Private Sub ExecuteCountBackTBeF(ByVal cH As Integer)
        Dim ExecutedCB As Boolean = False
        'Code to execute count back when a heat has a tie.
        If tpTB0 = True Then
            Dim cS, NumTBeFGroups, gI, TBeFPosInGroup As Integer
            Dim r, TBeFGroup As Integer
            Dim FirstEFSession, LastEFSession, EF_STOP As Integer
            Dim GroupArraySize2, TBeFLine As Integer
            Dim session, Heat, Line, TBeFRace As Integer
            Dim TBeFGroupSize() As Integer
            Dim TBeFLineUp(,), CB_LineUp(,) As String
            Dim CB_CountHistorgramFL(,,) As Integer
            Dim FoundLine As Boolean
            Dim TmpSingle As Single
            Dim tmpSortArray As ArrayList
            Dim t_Heat, t_TBeFLine As Integer
            'Sub routine to Process all TB0 Groups in the Session Final...
            'Cross Checking infrastructure...
            If Comp.TotalsOnly Then
                ' Count back needs race-by-race results, so it stops here when only totals are
                ' stored.
                MsgBox("Count Back can't run with Totals Only.", MsgBoxStyle.Critical, "CB an TO error")
                Exit Sub
            End If
            'Identify the Last Overall Session..
            cS = Comp.NumSessions + Comp.NumSemiFinals + Comp.NumFinals
            'Scan for the number of TBeF Groups through All Heat Lineups of the Session Final
            NumTBeFGroups = 0
            ' The group count is the highest group number on the heat. The CInt calls below need
            ' every line's TBeFGroup to be numeric text.
            For gI = 1 To Comp.NumLines(cS, cH)
                If NumTBeFGroups < GPC_StrToInt(Comp.TBeFGroup(cH, gI)) Then _
                    NumTBeFGroups = CInt(Comp.TBeFGroup(cH, gI))
            Next
            ReDim TBeFGroupSize(NumTBeFGroups)
            'Scan for the number of Lines defined in each TBeFGroup(TBeFLine)
            For gI = 1 To Comp.NumLines(cS, cH)
                For TBeFGroup = 1 To NumTBeFGroups
                    If CInt(Comp.TBeFGroup(cH, gI)) = TBeFGroup Then _
                        TBeFGroupSize(TBeFGroup) = TBeFGroupSize(TBeFGroup) + 1
                Next
            Next
            'Scan for the highest number of TBeF Lines used (Nasty matrix dimension problems..)
            GroupArraySize2 = 0
            For TBeFGroup = 1 To NumTBeFGroups
                If GroupArraySize2 < TBeFGroupSize(TBeFGroup) Then _
                GroupArraySize2 = TBeFGroupSize(TBeFGroup)
            Next
            ' Sized by the largest group so that every group fits in one matrix; the member index
            ' starts at 1.
            ReDim TBeFLineUp(NumTBeFGroups, GroupArraySize2)
            'Register the Lineup for each TBeFGroup
            For TBeFGroup = 1 To NumTBeFGroups
                ' Members are numbered in line order, and that member index is used in the
                ' histogram and in the results from ResolveTBWithCB0.
                TBeFLine = 0
                For gI = 1 To Comp.NumLines(cS, cH)
                    If CInt(Comp.TBeFGroup(cH, gI)) = TBeFGroup Then
                        TBeFLine = TBeFLine + 1
                        TBeFLineUp(TBeFGroup, TBeFLine) = Comp.Draw(cS, cH, gI)
                    End If
                Next
            Next
            ReDim CB_LineUp(NumTBeFGroups, GroupArraySize2)
            'Establish the upper and lower Limit which the CountBack will have to process.
            FirstEFSession = 0
            ' Sets the range of sessions searched for history. Example: 4 sessions, 1 semifinal
            ' and 2 finals give sessions 6 to 7, and CFtoFinals widens this to 1 to 7.
            EF_STOP = 9999
            If Comp.NumFinals = 1 Then
                FirstEFSession = Comp.NumSessions + Comp.NumSemiFinals + 1
                LastEFSession = Comp.NumSessions + Comp.NumSemiFinals + 1
            End If
            If Comp.NumFinals = 2 Then
                FirstEFSession = Comp.NumSessions + Comp.NumSemiFinals + 1
                LastEFSession = Comp.NumSessions + Comp.NumSemiFinals + 2
            End If
            If Comp.NumFinals = 0 Then
                FirstEFSession = 1
                LastEFSession = Comp.NumSessions
            End If
            If Comp.CFtoFinals Then
                FirstEFSession = 1
                LastEFSession = Comp.NumSessions + Comp.NumSemiFinals + Comp.NumFinals
            End If
            ' FirstEFSession is still 0 only when no branch above matched the NumFinals value.
            If FirstEFSession = 0 Then MsgBox("Internal Error")
            ' The count of places used in the matrix passed to ResolveTBWithCB0 is the line count
            ' of this heat.
            EF_STOP = Comp.NumLines(cS, cH)
            tmpSortArray = New ArrayList
            Dim AllTBeFDefined As Boolean = True
            '===============================================================================================================
            'Generate a data base of historical scores from previous Final heats where the count back line has been raced.
            'Count for each lineup its places in the sorted Historical Score table.
            ReDim CB_CountHistorgramFL(NumTBeFGroups, CB_LineUp.GetUpperBound(1), MaxUsedLines)
            ' The histogram is indexed by group, member and place, with places up to MaxUsedLines.
            ' Every heat searched must therefore have no more lines than MaxUsedLines.
            For TBeFGroup = 1 To NumTBeFGroups
                For TBeFLine = 1 To TBeFGroupSize(TBeFGroup)
                    ' In each session only the first heat and line where the member's draw appears
                    ' are used. A session where the draw is not found is skipped.
                    For session = FirstEFSession To LastEFSession
                        FoundLine = False
                        For Heat = 1 To Comp.NumHeats(session)
                            For Line = 1 To Comp.NumLines(session, Heat)
                                If TBeFLineUp(TBeFGroup, TBeFLine) = Comp.Draw(session, Heat, Line) Then
                                    t_Heat = Heat
                                    t_TBeFLine = Line
                                    FoundLine = True
                                End If
                                If FoundLine Then Exit For
                            Next
                            If FoundLine Then Exit For
                        Next
                        If Not FoundLine Then Continue For
                        ' Every race of the found heat is ranked. 999 is added at index 0, and the
                        ' list is sorted and reversed, so that index 1 holds the best real score.
                        ' Example: scores 9.5, 8.0 and 7.0 give [999, 9.5, 8.0, 7.0], and a member
                        ' who scored 8.0 is counted as 2nd.
                        For TBeFRace = 1 To Comp.OsxNumRaces(session, t_Heat)
                            TmpSingle = CSng(Comp.OssRRE(session, t_Heat, TBeFRace, t_TBeFLine, False))
                            tmpSortArray.Clear()
                            tmpSortArray.Add(999.0F)
                            For Line = 1 To Comp.NumLines(session, t_Heat)
                                tmpSortArray.Add(CSng(Comp.OssRRE(session, t_Heat, TBeFRace, Line, False)))
                            Next
                            tmpSortArray.Sort()
                            tmpSortArray.Reverse()
                            ' The first matching index is taken, so equal scores in a race are all
                            ' counted at the better place.
                            For TBeFPosInGroup = 1 To Comp.NumLines(session, t_Heat)
                                If TmpSingle = CSng(tmpSortArray(TBeFPosInGroup)) Then
                                    CB_CountHistorgramFL(TBeFGroup, TBeFLine, TBeFPosInGroup) = _
                                    CB_CountHistorgramFL(TBeFGroup, TBeFLine, TBeFPosInGroup) + 1
                                    Exit For
                                End If
                            Next
                        Next
                    Next
                Next
            Next

            '=========================================================================================================
            If tpAutoTest Then
                If tp_PrintCountBackInfo Then
                    'As the CountBack processing has completed the Variables FirstEFSession and LastEFSession will contains 
                    'the session numbers of the count back limits. The integer array: 
                    '     integer CB_CountHistorgramFL ((TBeFGroup, TBeFGroupLine, TBeFPosInGroup) 
                    'holds the number of times each line took each position.

                    Dim lu As Integer
                    Dim s As String
                    Dim sw As IO.StreamWriter
                    Dim UpdateFile As IO.FileInfo
                    Dim NotLoaded As Boolean

                    Try
                        'Attemp to import the OSSupdate.txt file
                        Using sr As New StreamReader("D:\AutoTestTemp\OSSupdate.txt")
                            'Burn the First Line in the OSSupdate.txt file..
                            s = sr.ReadLine
                        End Using
                    Catch e As Exception
                    End Try

                    'Make the folder(in case it's not already there...)
                    Try
                        Directory.CreateDirectory(spFullPrintFolderName)
                    Catch ex As Exception
                        MsgBox(ex.Message)
                    End Try
                    ' Raises the version number until the file name is free, so earlier reports
                    ' are never overwritten. Example: if _v1 and _v2 exist, the report is written
                    ' as _v3.
                    NotLoaded = False
                    r = 0
                    While NotLoaded = False
                        r = r + 1
                        UpdateFile = New FileInfo(spFullPrintFolderName & "CountBackInfoTBeF_v" & r & ".txt")
                        If UpdateFile.Exists = False Then NotLoaded = True
                    End While
                    sw = File.CreateText(spFullPrintFolderName & "CountBackInfoTBeF_v" & r & ".txt")

                    ' Every place up to the histogram's upper bound is printed, including places
                    ' no member took.
                    lu = CB_CountHistorgramFL.GetUpperBound(2)
                    For TBeFGroup = 1 To NumTBeFGroups
                        sw.WriteLine("")
                        sw.WriteLine("Session = " & CurrentlyDisplayedSession & ", Heat = " & CurrentlyDisplayedHeat)
                        sw.WriteLine("")
                        sw.WriteLine("**********************************************************")
                        sw.WriteLine("TBeF group " & TBeFGroup & ":")
                        For TBeFLine = 1 To TBeFGroupSize(TBeFGroup)
                            sw.WriteLine("")
                            sw.WriteLine("  " & TBeFLineUp(TBeFGroup, TBeFLine) & ":")
                            For TBeFPosInGroup = 1 To lu
                                sw.WriteLine("    Number of " & TBeFPosInGroup & ". positions = " & CB_CountHistorgramFL(TBeFGroup, TBeFLine, TBeFPosInGroup))
                            Next
                        Next
                    Next
                    sw.WriteLine(vbCrLf & "Number of Lines that will be used = " & EF_STOP)
                    sw.Close()
                End If
            End If
            '=========================================================================================================

            ' We now have the data to perform count back to resolve the Ties as necessary.
            ' 1. Identify TBeFGroup within CB_CountHistogramFL  x,y!
            ' 1. Isolate individual Calculated Ranking from pointer (TBeFGroup, TBeFGroupLine)
            ' 2. Execute Count back for any part of the ranking which are still tied.

            Dim t_Values() As String
            Dim t_NumLines, tD_Line As Integer
            Dim t_cc() As Boolean
            Dim t_TBeFLineUp(,) As Integer

            ' Reshapes the histogram for one group into a place-by-member matrix: row p holds how
            ' many times each member took place p. Rows run from 1 to the heat's line count.
            t_NumLines = EF_STOP
            For TBeFGroup = 1 To NumTBeFGroups
                ReDim t_Values(TBeFGroupSize(TBeFGroup))
                For TBeFLine = 1 To TBeFGroupSize(TBeFGroup)
                    t_Values(TBeFLine) = TBeFLineUp(TBeFGroup, TBeFLine)
                Next
                ReDim t_cc(TBeFGroupSize(TBeFGroup))
                ReDim t_TBeFLineUp(t_NumLines, TBeFGroupSize(TBeFGroup))
                Dim t_Lines, t_TBeFGroupSizeInGroup As Integer
                For t_Lines = 1 To t_NumLines
                    For t_TBeFGroupSizeInGroup = 1 To TBeFGroupSize(TBeFGroup)
                        t_TBeFLineUp(t_Lines, t_TBeFGroupSizeInGroup) = CB_CountHistorgramFL(TBeFGroup, t_TBeFGroupSizeInGroup, t_Lines)
                    Next
                Next

                ' The result is read by index: for each position i in t_Values after the call,
                ' t_cc(i) says whether that member's place was settled.
                ResolveTBWithCB0(1, TBeFGroupSize(TBeFGroup), t_Values, t_cc, t_TBeFLineUp)
                For tD_Line = 1 To Comp.NumLines(cS, cH)
                    For TBeFLine = 1 To TBeFGroupSize(TBeFGroup)
                        ' Lines are matched to members by draw text. A settled member gets its
                        ' index as the TBeF position, and an unsettled member is blanked.
                        If Comp.Draw(cS, cH, tD_Line) = t_Values(TBeFLine) Then
                            If t_cc(TBeFLine) Then
                                Comp.TBeFPos(cH, tD_Line) = CStr(TBeFLine)
                            Else
                                Comp.TBeFPos(cH, tD_Line) = ""
                            End If
                        End If
                    Next
                Next
                For TBeFLine = 1 To TBeFGroupSize(TBeFGroup)
                    If t_cc(TBeFLine) = False Then AllTBeFDefined = False
                Next
            Next
            ' Any member left unsettled sets the heat back to Active, so the remaining ties must
            ' be resolved by hand.
            If AllTBeFDefined = False Then Comp.OssHS(cS, cH) = HeatStatus.Active
            ' CheckTBeFColumns turns the new TBeF positions into heat positions and saves them.
            CheckTBeFColumns(cS, cH)
            If Not ExecutedCB Then
                If NumTBeFGroups > 0 Then
                    ' The information messages appear only in automated test mode and only when
                    ' the heat has groups.
                    If tpAutoTest Then
                        Dim tt, s1, t1, u1 As String

                        '#############################################################################
                        '#############################################################################

                        tt = "Automatic Count Back Resolving for TBeF (S" & cS & " H" & cH & ")"
                        s1 = "This final has one or more Tie-Breaks." & vbCrLf & vbCrLf
                        t1 = "These Tie-Breaks have been resolved using Count Back."
                        MsgBox(s1 & t1, MsgBoxStyle.OkOnly, tt)

                        'Possibility of a failed count back activity;
                        If AllTBeFDefined = False Then
                            tt = "Automatic Count Back Failed for TBeF (S" & cS & " H" & cH & ")"
                            s1 = "This final has one or more Tie-Breaks." & vbCrLf & vbCrLf
                            t1 = "Count Back was not able to resolve all Tie-Breaks." & vbCrLf & vbCrLf
                            u1 = "The remaining Tie-Breaks must be resolved manually."
                            MsgBox(s1 & t1 & u1, MsgBoxStyle.OkOnly, tt)
                        End If

                        '#############################################################################
                        '#############################################################################

                    End If
                End If
            End If
            WriteCompFile(sp_CompFileName)
        End If
    End Sub

    ''' <summary>
    ''' The user must type "sort" in the box to confirm; the answer is compared in lower case, so
    ''' capitals are accepted. After sorting, LoadHeat redisplays the heat.
    ''' </summary>
    Private Sub xbtn_SortHeat_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_SortHeat.Click
        Dim s, h As Integer
        s = CurrentlyDisplayedSession
        h = CurrentlyDisplayedHeat

        Dim tt, s1, s2, s3, s4 As String
        Dim tpSort As Boolean = False
        tt = "Sorting this Heat"
        s1 = "                                               **** WARNING! ****" & vbCr & vbCr
        s2 = "Before sorting this heat please note the following:" & vbCr & vbCr
        s3 = "The sorting of a heat can not be undone. Once a heat has been sorted it will have to stay sorted." & vbCr & vbCr
        s4 = "Write 'SORT' in the input box below and press OK to Sort this Heat. Otherwise press Cancel."
        If gpInputBox(s1 & s2 & s3 & s4, tt, "sort").ToLower = "sort" Then tpSort = True
        If tpSort Then
            SortHeat(s, h)
            LoadHeat(s, h)
        End If
    End Sub

    ''' <summary>
    ''' Reorders the draws of a heat by position and marks the heat ClosedSorted. For an ending
    ''' final with TBeF and tpTB0 set, it then orders each group by TBeF position. It renumbers
    ''' positions 1 to n, disables the sort button, and publishes and saves the result.
    ''' </summary>
    Private Sub SortHeat(ByVal S As Integer, ByVal H As Integer)
        Dim cL As Integer
        Dim s1, s2 As String
        Dim h1, h2 As String
        Dim SortOK As Boolean
        Dim tmpDraw() As String
        Dim tmpPos() As Integer
        ReDim tmpDraw(Comp.NumLines(S, H))
        ReDim tmpPos(Comp.NumLines(S, H))
        For cL = 1 To Comp.NumLines(S, H)
            tmpDraw(cL) = Comp.Draw(S, H, cL)
            tmpPos(cL) = GPC_StrToInt(Comp.OssPos(S, H, cL, False))
        Next
        SortOK = False
        ' A bubble sort on the numeric position. It swaps only when a position is strictly
        ' greater, so lines with equal positions keep their order. Example: positions 3, 1, 2 with
        ' draws A, B, C become B, C, A after one pass, and a second pass makes no swaps.
        While Not SortOK
            SortOK = True
            For cL = 1 To Comp.NumLines(S, H) - 1
                If tmpPos(cL) > tmpPos(cL + 1) Then
                    SortOK = False
                    s1 = tmpDraw(cL)
                    s2 = tmpDraw(cL + 1)
                    tmpDraw(cL) = s2
                    tmpDraw(cL + 1) = s1
                    h1 = CStr(tmpPos(cL))
                    h2 = CStr(tmpPos(cL + 1))
                    tmpPos(cL) = CInt(h2)
                    tmpPos(cL + 1) = CInt(h1)
                End If
            Next
        End While
        Comp.OssHS(S, H) = HeatStatus.ClosedSorted
        For cL = 1 To Comp.NumLines(S, H)
            ' Only Draw is written back here; the positions are renumbered further down and only
            ' when tpTB0 is set.
            Comp.Draw(S, H, cL) = tmpDraw(cL)
        Next

        ' Sessions that are not ending finals hand the sorted heat to the seeding count back.
        If Not Comp.isEF(S) Then ExecuteCountBackSessionSeedingHeat("Heat", S, H, True, False)

        If Comp.isEF(S) Then
            'If not a normal session heat and the Heat Has a TBeF and a Sort was prompted then the heat may...
            'Have a 'partial stacked' TBef. The sorting algorithm for partials stacks is different from others...
            'as the TBeFPos need to be factored into the new final ranking of the partial heat.
            If Comp.TBeF(H) = True AndAlso tpTB0 Then
                Dim t_ccL, t_tBeFGroup, TBeFGroup_StopH, TBeFGroup_StartH, t_cc2 As Integer
                ' Finds each run of adjacent lines that share one group number. A group only sorts
                ' correctly if its members are next to each other after the position sort.
                For t_ccL = 1 To Comp.NumLines(S, H)
                    If GPC_StrToInt(Comp.TBeFGroup(H, t_ccL)) > 0 Then
                        t_tBeFGroup = GPC_StrToInt(Comp.TBeFGroup(H, t_ccL))
                        TBeFGroup_StartH = t_ccL
                        ' AndAlso stops before TBeFGroup is read past the last line.
                        Do While t_ccL <= Comp.NumLines(S, H) AndAlso t_tBeFGroup = GPC_StrToInt(Comp.TBeFGroup(H, t_ccL))
                            'Just incremente ccL to the next non-TBeFGroup line in a TBeFGroup
                            t_ccL = t_ccL + 1
                        Loop
                        t_ccL = t_ccL - 1
                        TBeFGroup_StopH = t_ccL
                        '===================================================================================================
                        SortOK = False
                        While SortOK = False
                            SortOK = True
                            For t_cc2 = TBeFGroup_StartH To TBeFGroup_StopH - 1
                                ' Draw and TBeFPos are swapped together, so each line keeps its
                                ' own TBeF position as the run is reordered.
                                If GPC_StrToInt(Comp.TBeFPos(H, t_cc2)) > GPC_StrToInt(Comp.TBeFPos(H, t_cc2 + 1)) Then
                                    SortOK = False
                                    s1 = Comp.Draw(S, H, t_cc2)
                                    s2 = Comp.Draw(S, H, t_cc2 + 1)
                                    Comp.Draw(S, H, t_cc2) = s2
                                    Comp.Draw(S, H, t_cc2 + 1) = s1
                                    s1 = Comp.TBeFPos(H, t_cc2)
                                    s2 = Comp.TBeFPos(H, t_cc2 + 1)
                                    Comp.TBeFPos(H, t_cc2) = s2
                                    Comp.TBeFPos(H, t_cc2 + 1) = s1
                                End If
                            Next
                        End While
                    End If
                Next
                ' This message is shown once, after all runs have been sorted.
                MsgBox("Using TBeF values to Resolve a Sorted Heat (S" & S & " H" & H & ")", MsgBoxStyle.OkOnly + MsgBoxStyle.Information, "Using TBeF values to Resolve a Sorted Heat (S" & S & " H" & H & ")")
            End If
        End If

        If tpTB0 Then
            For cL = 1 To Comp.NumLines(S, H)
                ' After sorting, lines are numbered 1 to n in their new order, so lines that were
                ' tied get distinct positions.
                Comp.OssPos(S, H, cL, False) = CStr(cL)
            Next
        End If
        btn_SortHeat.Enabled = False
        UploadLiveStream1()
        DumpOssInfo("Sort", S, H)
        RegistratePanelAutoInput(S, H)
        WriteCompFile(sp_CompFileName)
    End Sub

    ''' <summary>
    ''' Only shows a message box; the heat is left unchanged.
    ''' </summary>
    Private Sub SortHeat3(ByVal S As Integer, ByVal H As Integer)
        MsgBox("Not used")
    End Sub
    ''' <summary>
    ''' Only shows a message box; the heat is left unchanged.
    ''' </summary>
    Private Sub SortHeat2(ByVal S As Integer, ByVal H As Integer)
        MsgBox("Not used")
    End Sub

    Public Sub Handler_tbox_RRE_GotFocus(ByVal Sender As System.Object, ByVal e As System.EventArgs)
        ' The text box name must be two integers separated by a dot, which select the flag in
        ' tbox_RRE_ExecuteCode that this control arms.
        Dim tmpName() As String = CType(Sender, TextBox).Name.Split(CChar("."))
        Dim i1, i2 As Integer

        i1 = CInt(tmpName(0))
        i2 = CInt(tmpName(1))

        tbox_RRE_ExecuteCode(i1, i2) = True
    End Sub
    Public Sub Handler_tbox_RRE_LostFocus(ByVal Sender As System.Object, ByVal e As System.EventArgs)
        ' Same name parsing as on GotFocus, clearing the flag when focus leaves the text box.
        Dim tmpName() As String = CType(Sender, TextBox).Name.Split(CChar("."))
        Dim i1, i2 As Integer

        i1 = CInt(tmpName(0))
        i2 = CInt(tmpName(1))

        tbox_RRE_ExecuteCode(i1, i2) = False
    End Sub

#End Region

#Region "Non Global Subs in this Form"
#End Region

End Class
