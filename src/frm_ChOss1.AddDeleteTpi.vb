Option Explicit On

Imports System.Math

Partial Public Class frm_ChOss1
    Inherits System.Windows.Forms.Form

#Region " Declarations"

#End Region

#Region " Button Event Code (Part 4: Add Existing TPI BTN, Delete TPI BTN)"

    Private Sub btn_AddExistingTPI_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_AddExistingTPI.Click
        Dim varRflPrevTPIDraw() As String
        Dim varRflAllTPIDraw() As String
        Dim varRflAddTPINames() As String
        Dim NumTotSessTPIs As Integer
        Dim NumSTPIsOE As Integer
        Dim h As Integer       'a simple counter used for heats
        Dim o As Integer       'a simple counter used for lines
        Dim r As Integer       'a simple counter used for races
        Dim s As Integer       'a simple counter
        Dim varMsgTitle As String
        Dim sessionNr As Integer
        Dim heatNr As Integer
        Dim TPItoBeAdded As String
        Dim tmpInt2(0) As Integer
        Dim nrAddedTPI As Integer
        Dim tmpAction As Integer

        sessionNr = ActiveSession
        heatNr = ActiveHeat

        If Not ControlEnabled(GroupID("AddPrevTPI"), ActiveSession, ActiveHeat) Then
            tmpAction = 1
            Dim dlg As frm_ChOssMsg = New frm_ChOssMsg(tmpAction, newSpecificText, 1)
            dlg.ShowDialog()
            dlg.Dispose()
            Exit Sub
        End If

        ' In this case nothing is added, and the message appears only in tpAutoTest mode.
        If Comp.isSecondDblFinal(sessionNr) AndAlso sessionNr = Comp.TotNumSessions() Then
            If tpAutoTest Then
                MsgBox("Internal ERROR! cS is 2nd. Dbl. final!")
            End If
        Else

            Dim DrawExists As Boolean = False  ' Default value

            'Draws/Pairs find the previously used draws/pairs for the active session
            'initiate variableS
            Dim z As Integer       'a saver used in double finals
            ' Arrays here are 1-based; element 0 stays Nothing and remains first after Array.Sort.
            If Comp.LowerFinals = False Or (Comp.LowerFinals And Comp.isSession(sessionNr)) Then
                NumSTPIsOE = ChOss.NumTPIs(sessionNr) 'calculate # of tpis/pairs in cS
                ReDim varRflPrevTPIDraw(NumSTPIsOE) 'resize PrevTPIDraw var. array
                z = 0
                For h = 1 To ChOss.NumHeats(sessionNr) 'for each heat in cS
                    For o = 1 To ChOss.NumLines(sessionNr, h)
                        ' For each nested Line within the heat
                        ' iterate the saver and
                        ' Copy all draws to aPrevDraws array
                        z = z + 1
                        varRflPrevTPIDraw(z) = ChOss.Draw(sessionNr, h, o)
                    Next o
                Next h
            ElseIf Comp.isSemiFinal(sessionNr) Then
                If Comp.LowerFinals = False Then
                    MsgBox("Internal ERROR! Lower Finals is not enabled")
                End If
                For h = 1 To ChOss.NumHeats(sessionNr) 'for each heat in cS
                    For o = 1 To ChOss.NumLines(sessionNr, h)
                        ' For each nested Line within the heat
                        ' iterate the saver and
                        ' Copy all draws to aPrevDraws array
                        NumSTPIsOE = NumSTPIsOE + 1
                        ReDim Preserve varRflPrevTPIDraw(NumSTPIsOE)
                        varRflPrevTPIDraw(NumSTPIsOE) = ChOss.Draw(sessionNr, h, o)
                    Next o
                Next h

                ' These are the lower-final heats of the next session, so competitors already
                ' placed there also count as used. Example: NumUpperFinals = 2 and NumLowerFinals
                ' = 3 gives heats 4 to 6.
                For h = Comp.NumUpperFinals + 2 To Comp.NumUpperFinals + 1 + ChOss.NumLowerFinals
                    'For each Nested heat in the nextsession
                    For o = 1 To ChOss.NumLines(sessionNr + 1, h)
                        ' For each nested Line within the heat
                        ' iterate the saver and
                        ' Copy all draws to aPrevDraws array
                        NumSTPIsOE = NumSTPIsOE + 1
                        ReDim Preserve varRflPrevTPIDraw(NumSTPIsOE)
                        varRflPrevTPIDraw(NumSTPIsOE) = ChOss.Draw(sessionNr + 1, h, o)
                    Next o
                Next h

                'Finals
            ElseIf Comp.isFinal(sessionNr) Then
                If Comp.LowerFinals = False Then
                    MsgBox("Internal ERROR! Lower Finals is not enabled")
                End If
                For h = 1 To ChOss.NumHeats(sessionNr) 'for each heat in cS
                    For o = 1 To ChOss.NumLines(sessionNr, h)
                        ' For each nested Line within the heat
                        ' iterate the saver and
                        ' Copy all draws to aPrevDraws array
                        NumSTPIsOE = NumSTPIsOE + 1
                        ReDim Preserve varRflPrevTPIDraw(NumSTPIsOE)
                        varRflPrevTPIDraw(NumSTPIsOE) = ChOss.Draw(sessionNr, h, o)
                    Next o
                Next h

                ' After the sort, Nothing stays in element 0 and an empty draw sorts ahead of any
                ' name, so element 1 is empty when the final has at least one empty line. The
                ' previous session's draws are then copied over the array from element 1.
                Array.Sort(varRflPrevTPIDraw)
                If varRflPrevTPIDraw(1) = "" Then
                    z = 0
                    For h = 1 To ChOss.NumHeats(sessionNr - 1) 'for each heat in the previous session
                        For o = 1 To ChOss.NumLines(sessionNr - 1, h)
                            ' For each nested Line within the heat
                            ' iterate the saver and
                            ' Copy all draws to aPrevDraws array
                            z = z + 1
                            varRflPrevTPIDraw(z) = ChOss.Draw(sessionNr - 1, h, o)
                        Next o
                    Next h
                End If
            End If

            'Sort the varRflPrevTPIDraw array
            Array.Sort(varRflPrevTPIDraw)

            'Draws/Pairs find all the draws in the active session
            Dim NumBSession As Integer
            ' In session 1 the candidates are the complete unit list.
            If sessionNr = 1 Then
                NumTotSessTPIs = ChOss.NumTPIs(1) 'calculate # of tpis /pairs in cS
                ReDim varRflAllTPIDraw(NumTotSessTPIs)
                For s = 1 To NumTotSessTPIs
                    varRflAllTPIDraw(s) = ChOss.UnitIdFromIndex(s, 1)
                Next s
            ElseIf Comp.LowerFinals And Comp.isFinal(sessionNr) Then
                If Comp.NumSemiFinals = 0 Then
                    MsgBox("Internal ERROR! Lower Finals enabled but no Semi-Finals!")
                End If
                ' A final with lower finals takes its full list from two sessions back, skipping
                ' the session directly before it.
                NumBSession = sessionNr - 2
                r = 0
                ReDim varRflAllTPIDraw(ChOss.NumTPIs(NumBSession)) 'resize AllTPIDraw var. array
                For h = 1 To ChOss.NumHeats(NumBSession) 'for each heat in the base session
                    For o = 1 To ChOss.NumLines(NumBSession, h)
                        ' For each nested Line within the heat
                        ' iterate the saver and
                        ' Copy all draws to aAllDraws array
                        r = r + 1
                        varRflAllTPIDraw(r) = ChOss.Draw(NumBSession, h, o)
                    Next o
                Next h
                NumTotSessTPIs = ChOss.NumTPIs(NumBSession)
            Else

                NumBSession = sessionNr - 1
                r = 0
                ReDim varRflAllTPIDraw(ChOss.NumTPIs(NumBSession)) 'resize AllTPIDraw var. array
                For h = 1 To ChOss.NumHeats(NumBSession) 'for each heat in the base session
                    For o = 1 To ChOss.NumLines(NumBSession, h)
                        ' For each nested Line within the heat
                        ' iterate the saver and
                        ' Copy all draws to aAllDraws array
                        r = r + 1
                        varRflAllTPIDraw(r) = ChOss.Draw(NumBSession, h, o)
                    Next o
                Next h
                NumTotSessTPIs = ChOss.NumTPIs(NumBSession)
            End If

            'Sort the varRflallTPI Draw array
            Array.Sort(varRflAllTPIDraw)

            'Find the unusued Draw Positions
            Dim numNames As Integer
            numNames = 0
            ' A draw from the base session that appears nowhere in the current one is a previously
            ' deleted competitor that can be re-added.
            For s = 1 To NumTotSessTPIs
                DrawExists = False
                For z = 1 To NumSTPIsOE
                    If varRflPrevTPIDraw(z) = varRflAllTPIDraw(s) Then
                        DrawExists = True
                        Exit For
                    End If
                Next z
                If DrawExists = False Then
                    numNames = numNames + 1
                    ReDim Preserve varRflAddTPINames(numNames)
                    varRflAddTPINames(numNames) = varRflAllTPIDraw(s)
                End If
            Next s

            If numNames > 0 Then
                Array.Sort(varRflAddTPINames)
            End If

            If numNames > 0 Then
                ReDim Preserve varRflAddTPINames(numNames)

                ' tmpInt2(0) carries the active heat into the dialog and brings back the heat the
                ' user chose.
                ReDim tmpInt2(0)
                tmpInt2(0) = heatNr

                'displays a dialog box with the unused
                Dim AddTpiDlg As frm_ChOss1Add = New frm_ChOss1Add(1, varRflAddTPINames, Comp.Type, tmpInt2, sessionNr, ChOss.NumHeats(sessionNr))
                UserResponce = AddTpiDlg.ShowDialog()
                ' The dialog returns the chosen draw in element 0. Element 0 is otherwise unused,
                ' because every list here is filled from index 1.
                TPItoBeAdded = varRflAddTPINames(0)
                'Tells you in which heat the added Tpi will be placed in. each time after a heat has been selected we want to update it
                nrAddedTPI = tmpInt2(0)
                AddTpiDlg.Dispose()
            Else
                varMsgTitle = "No partisipants can be added"  'sets the error msgboxes title
                MessageBox.Show("There are no previously deleted " & ButtonWord & "s that can be added for this session.", varMsgTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
                ' Setting Cancel here makes every later step skip.
                UserResponce = Windows.Forms.DialogResult.Cancel
            End If

            'If cS is finals it is possible that the answer is no
            Dim AFinalHasPoints As Boolean
            AFinalHasPoints = False
            If UserResponce = Windows.Forms.DialogResult.OK Then
                ' Only the heat chosen for the add is checked. A line has points when its RRE
                ' value parses to more than zero.
                If Comp.isFinal(sessionNr) Then
                    For r = 1 To ChOss.NumRaces(sessionNr, nrAddedTPI)
                        For o = 1 To ChOss.NumLines(sessionNr, nrAddedTPI)
                            If GPC_StrToDbl(ChOss.RRE(sessionNr, nrAddedTPI, r, o)) > 0 Then
                                AFinalHasPoints = True
                                Exit For 'exit the line for
                            End If
                        Next o
                        If AFinalHasPoints Then Exit For 'exit the race for
                    Next r
                    If AFinalHasPoints Then
                        ReDim MsgLine(6)
                        MsgLine(0) = "This Final has Points"
                        MsgLine(1) = "The final you intend to add the " & ButtonWord & " to has already received points" & vbCrLf & vbCrLf
                        MsgLine(2) = "Please note this action is not a common thing to do and is in no way recomended." & vbCrLf & vbCrLf
                        MsgLine(3) = "The " & ButtonWord & " to be added will have zero points after it has been added." & vbCrLf & vbCrLf
                        MsgLine(4) = "After the add all points in this final must be verified and manually corrected if neccessary." & vbCrLf & vbCrLf
                        MsgLine(5) = "Please Select the CheckBox below and press the OK button to acnowledge that it is your intention to add this " & ButtonWord & "." & vbCrLf & vbCrLf
                        MsgLine(6) = "Press the Cancel button to abort the action." & vbCrLf & vbCrLf

                        Dim dlg As frm_ChOssMsg2 = New frm_ChOssMsg2(MsgLine)
                        UserResponce = dlg.ShowDialog()
                        dlg.Dispose()
                        ' displays a dialog box
                        If UserResponce = Windows.Forms.DialogResult.Cancel Then
                            ' Only Cancel leaves here; any result other than OK also falls through
                            ' without adding anything, because of the OK test below.
                            Exit Sub
                        End If
                    End If
                End If
            End If

            'If UserResponce is OK then there is a tpi to be added
            If UserResponce = Windows.Forms.DialogResult.OK Then

                'sets the msgboxes title
                If spDisSaveMsg2 = False Then
                    ReDim MsgLine(5)
                    MsgLine(0) = "Confirmation - Adding an existing " & ButtonWord
                    MsgLine(1) = "You have chosen to re-add the " & ButtonWord & " named '" & ChOss.UnitName(TPItoBeAdded) & "' to the competition." & vbCrLf & vbCrLf
                    If Comp.isSession(sessionNr) Then
                        MsgLine(2) = "The new " & ButtonWord & " will be added as the last line in the first Heat in " & Comp.SessionDesc(sessionNr, True, True) & " and all the following sessions." & vbCrLf
                        MsgLine(3) = "If this is a competition using seeding then an extra empty line will instead be added to the following sessions." & vbCrLf & vbCrLf
                        MsgLine(4) = "The number of lines in the final (and semi-finals if used) will not be altered." & vbCrLf & vbCrLf
                        MsgLine(5) = "After the " & ButtonWord & " has been added you should review the sessions and consider moving the new " & ButtonWord & " to another heat and adjust the number of lines in the finals and semi-finals if used." & vbCrLf & vbCrLf
                    ElseIf Comp.isSemiFinal(sessionNr) Then
                        MsgLine(2) = "The new " & ButtonWord & " has been added as the last line in the first Semi-final." & vbCrLf & vbCrLf
                        MsgLine(3) = "The number of lines in the final has not been altered." & vbCrLf & vbCrLf
                        MsgLine(4) = "After the " & ButtonWord & " has been added you should consider moving it to another semi-final and adjusting the number of lines in the finals." & vbCrLf & vbCrLf
                    ElseIf Comp.isFinal(sessionNr) Then
                        MsgLine(2) = "The new " & ButtonWord & " has been added as the last line in the A-Final." & vbCrLf & vbCrLf
                        MsgLine(3) = "After the " & ButtonWord & " has been added you should consider moving it to a lower final." & vbCrLf & vbCrLf
                    End If
                    ' The flag is cleared before each dialog so an earlier tick cannot carry over;
                    ' the dialog sets it if the user ticks the box.
                    tmpDisFutureSaveMsgs(0) = False
                    Dim dlg As frm_ChOssConf2 = New frm_ChOssConf2(MsgLine, tmpDisFutureSaveMsgs)
                    UserResponce = dlg.ShowDialog()
                    dlg.Dispose()
                    If tmpDisFutureSaveMsgs(0) = True Then
                        spDisSaveMsg2 = True
                    End If
                Else
                    ' With confirmations switched off, the action is treated as confirmed.
                    UserResponce = Windows.Forms.DialogResult.Yes
                End If

                If UserResponce = Windows.Forms.DialogResult.Yes Then       'displays a dialog box

                    ' Increase the number of Lines
                    ' Increase the value (by one) of all the cS and following
                    ' the general 'number of Lines' variable
                    If Comp.isSession(sessionNr) Then
                        For s = sessionNr To Comp.NumSessions
                            ' The line count must grow before the draw is written, because the
                            ' draw goes into index NumLines, the new last line. The same heat
                            ' number is used in every following session.
                            ChOss.NumLines(s, nrAddedTPI) = ChOss.NumLines(s, nrAddedTPI) + 1
                        Next s
                    ElseIf Comp.isSemiFinal(sessionNr) Then
                        ChOss.NumLines(sessionNr, nrAddedTPI) = ChOss.NumLines(sessionNr, nrAddedTPI) + 1
                    ElseIf Comp.isFinal(sessionNr) Then
                        ChOss.NumLines(sessionNr, nrAddedTPI) = ChOss.NumLines(sessionNr, nrAddedTPI) + 1
                        If Comp.isFirstDblFinal(sessionNr) Then
                            ' The first double final is mirrored into the next session. This is
                            ' why a second double final that is the last session is refused at the
                            ' top of the method.
                            ChOss.NumLines(sessionNr + 1, nrAddedTPI) = ChOss.NumLines(sessionNr + 1, nrAddedTPI) + 1
                        End If
                    End If

                    ' Given the new number of Lines
                    ' put the added draw into the new last line
                    If Comp.isSession(sessionNr) Then
                        For s = sessionNr To Comp.NumSessions
                            ' Sessions not yet populated get an empty line, which keeps their line
                            ' counts in step with the populated ones.
                            If SessionPopulated(s) Then
                                ChOss.Draw(s, nrAddedTPI, ChOss.NumLines(s, nrAddedTPI)) = TPItoBeAdded
                            Else
                                ChOss.Draw(s, nrAddedTPI, ChOss.NumLines(s, nrAddedTPI)) = ""
                            End If
                        Next s
                    ElseIf Comp.isSemiFinal(sessionNr) Then    ' it is not Session fut is may be a semi-final or final
                        ChOss.Draw(sessionNr, nrAddedTPI, ChOss.NumLines(sessionNr, nrAddedTPI)) = TPItoBeAdded
                    ElseIf Comp.isFinal(sessionNr) Then
                        ChOss.Draw(sessionNr, nrAddedTPI, ChOss.NumLines(sessionNr, nrAddedTPI)) = TPItoBeAdded
                        If Comp.isFirstDblFinal(sessionNr) Then      'only double finals
                            ChOss.Draw(sessionNr + 1, nrAddedTPI, ChOss.NumLines(sessionNr + 1, nrAddedTPI)) = TPItoBeAdded
                        End If
                    End If

                    ' Set the race results and race scores of the new line
                    For r = 1 To ChOss.NumRaces(sessionNr, nrAddedTPI)
                        'if status of race null OR open then raceresult and race score = ""
                        If ChOss.RS(sessionNr, nrAddedTPI, r) = 0 Then
                            ChOss.RRE(sessionNr, nrAddedTPI, r, ChOss.NumLines(sessionNr, nrAddedTPI)) = ""
                            ChOss.RRS(sessionNr, nrAddedTPI, r, ChOss.NumLines(sessionNr, nrAddedTPI)) = ""
                        End If
                        If ChOss.RS(sessionNr, nrAddedTPI, r) = RaceStatus.Open Then
                            ChOss.RRE(sessionNr, nrAddedTPI, r, ChOss.NumLines(sessionNr, nrAddedTPI)) = ""
                            ChOss.RRS(sessionNr, nrAddedTPI, r, ChOss.NumLines(sessionNr, nrAddedTPI)) = ""
                        End If
                        'if status of race closed then raceresult and race score = zero
                        If ChOss.RS(sessionNr, nrAddedTPI, r) = RaceStatus.Closed Then
                            ChOss.RRE(sessionNr, nrAddedTPI, r, ChOss.NumLines(sessionNr, nrAddedTPI)) = "0"
                            ChOss.RRS(sessionNr, nrAddedTPI, r, ChOss.NumLines(sessionNr, nrAddedTPI)) = "0"
                        End If
                    Next r

                    'Clear the PP of the new line
                    ChOss.PP(sessionNr, nrAddedTPI, ChOss.NumLines(sessionNr, nrAddedTPI)) = ""

                    'FOR EF/SE - Clear TBeFPos and TBeFGroup
                    If Comp.isEF(sessionNr) Then
                        ' TBeFPos and TBeFGroup have no session index, so they are cleared only by
                        ' heat and line.
                        ChOss.TBeFPos(nrAddedTPI, ChOss.NumLines(sessionNr, nrAddedTPI)) = ""
                        ChOss.TBeFGroup(nrAddedTPI, ChOss.NumLines(sessionNr, nrAddedTPI)) = ""
                    End If

                    If Comp.isFirstDblFinal(sessionNr) Then
                        For r = 1 To ChOss.NumRaces(sessionNr + 1, nrAddedTPI)
                            'if status of race null OR open then raceresult and race score = ""
                            If ChOss.RS(sessionNr + 1, nrAddedTPI, r) = 0 Then
                                ChOss.RRE(sessionNr + 1, nrAddedTPI, r, ChOss.NumLines(sessionNr + 1, nrAddedTPI)) = ""
                                ChOss.RRS(sessionNr + 1, nrAddedTPI, r, ChOss.NumLines(sessionNr + 1, nrAddedTPI)) = ""
                            End If
                            If ChOss.RS(sessionNr + 1, nrAddedTPI, r) = RaceStatus.Open Then
                                ChOss.RRE(sessionNr + 1, nrAddedTPI, r, ChOss.NumLines(sessionNr + 1, nrAddedTPI)) = ""
                                ChOss.RRS(sessionNr + 1, nrAddedTPI, r, ChOss.NumLines(sessionNr + 1, nrAddedTPI)) = ""
                            End If
                            'if status of race closed then raceresult and race score = zero
                            If ChOss.RS(sessionNr + 1, nrAddedTPI, r) = RaceStatus.Closed Then
                                ChOss.RRE(sessionNr + 1, nrAddedTPI, r, ChOss.NumLines(sessionNr + 1, nrAddedTPI)) = "0"
                                ChOss.RRS(sessionNr + 1, nrAddedTPI, r, ChOss.NumLines(sessionNr + 1, nrAddedTPI)) = "0"
                            End If
                        Next r
                        'Clear the PP of the new line
                        ChOss.PP(sessionNr + 1, nrAddedTPI, ChOss.NumLines(sessionNr + 1, nrAddedTPI)) = ""

                        'FOR EF/SE - Clear TBeFPos and TBeFGroup
                        If Comp.isEF(sessionNr) Then
                            ChOss.TBeFPos(nrAddedTPI, ChOss.NumLines(sessionNr, nrAddedTPI)) = ""
                            ChOss.TBeFGroup(nrAddedTPI, ChOss.NumLines(sessionNr, nrAddedTPI)) = ""
                        End If
                    End If

                    ' Create more control rows if needed
                    If MaxUsedControlRows < ChOss.MaxUsedLines() Then

                        MaxUsedControlRows = ChOss.MaxUsedLines()
                        ReDimPreserveControls()
                        CCR(MaxUsedControlRows)
                    End If

                    'redisplay the heat panel
                    ReDisplayHeatPanel(ActiveSession, ActiveHeat)

                    RegisterUserInput(nrAddedTPI, True)
                    tmpReSeed = True 'this function add TPIs latest last in the list & can some time generate a more recent NrTpi than the oldest currently has, and then the lis may then not get sorted properly and thus the heat or line clicked on may behave weirdly.
                End If
            End If
        End If
    End Sub

    Private Sub Handler_btn_DelTPI_Click(ByVal Sender As Object, ByVal e As System.EventArgs)
        Dim lineCount As Integer       'a simple counter used for lines
        Dim HighestHeat As Integer    'the heat with the highest number of lines
        Dim sessionNr As Integer
        Dim heatNr As Integer
        Dim lineInHeat As Integer
        Dim aSplitString() As String
        Dim xToDelete As String
        Dim h As Integer       'a simple counter 
        Dim s As Integer       'a simple counter 
        Dim o As Integer       'a simple counter 
        Dim r As Integer       'a simple counter 
        Dim tmpAction As Integer

        aSplitString = CType(Sender, System.Windows.Forms.Button).Name.Split(CChar("."))

        sessionNr = CInt(aSplitString(0))
        heatNr = CInt(aSplitString(1))

        lineInHeat = CInt(aSplitString(2))

        ' Permission is checked against the active session and heat, not the ones parsed from the
        ' button name.
        If Not ControlEnabled(GroupID("DelTPI"), ActiveSession, ActiveHeat) Then
            tmpAction = 1
            Dim dlg As frm_ChOssMsg = New frm_ChOssMsg(tmpAction, newSpecificText, 1)
            dlg.ShowDialog()
            dlg.Dispose()
            Exit Sub
        End If

        'If the session is the 2nd double final and the last in the competition
        If Comp.isSecondDblFinal(sessionNr) AndAlso sessionNr = Comp.TotNumSessions() Then
            MsgBox("Internal ERROR! cS is 2nd. Dbl. final!")
            Exit Sub
        End If

        'Check if cS is a final with points, if so print several warnings
        Dim AFinalHasPoints As Boolean
        AFinalHasPoints = False
        ' Only the heat the button belongs to is checked for points.
        If (Comp.isFinal(sessionNr)) Then
            'display a warning msgbox - deleting tpi in a final with points generates
            'a request to make sure all points is correct afterwards
            'Check for if the heat has any points
            For r = 1 To ChOss.NumRaces(sessionNr, heatNr)
                For o = 1 To ChOss.NumLines(sessionNr, heatNr)
                    If GPC_StrToDbl(ChOss.RRE(sessionNr, heatNr, r, o)) > 0 Then
                        AFinalHasPoints = True
                        Exit For
                    End If
                Next o
                If AFinalHasPoints Then Exit For
            Next r
            If AFinalHasPoints = True Then
                ReDim MsgLine(6)
                MsgLine(0) = "This Final has Points"
                MsgLine(1) = "The final you intend to delete the " & ButtonWord & " from has already received points" & vbCrLf & vbCrLf
                MsgLine(2) = "Please note this action is not a common thing to do and is in no way recomended." & vbCrLf & vbCrLf
                MsgLine(3) = "All points the " & ButtonWord & " to be deleted has already received will be deleted/removed along with the " & ButtonWord & " itself." & vbCrLf & vbCrLf
                MsgLine(4) = "After the delete all points in this final must be verified and manually corrected if neccessary." & vbCrLf & vbCrLf
                MsgLine(5) = "Please Select the CheckBox below and pres the OK button to acnowledge that it is your intention to delete this " & ButtonWord & "." & vbCrLf & vbCrLf
                MsgLine(6) = "Press the Cancel button to abort the action." & vbCrLf & vbCrLf

                Dim dlg As frm_ChOssMsg2 = New frm_ChOssMsg2(MsgLine)
                UserResponce = dlg.ShowDialog()
                dlg.Dispose()
                ' displays a dialog box
                If UserResponce = Windows.Forms.DialogResult.Cancel Then
                    Exit Sub                   '-  EXIT SUB-routine immediately
                End If
            End If
        End If

        ' The draw id is read before any shifting, because later sessions are searched for this
        ' value rather than for the same heat and line position.
        xToDelete = ChOss.Draw(sessionNr, heatNr, lineInHeat)

        'Disable all Controls (dont waste time in autoupdate of deleted-to-be-soon Objects)
        VScrollPos = Me.AutoScrollPosition.Y 'find & save scroll position.  
        DisableAllControls(sessionNr, heatNr)
        'restore the vertical scroll position and set the horisontal (leftscroll) to zero
        Me.AutoScrollPosition = New Point(0, System.Math.Abs(VScrollPos))

        'shows a confirmation msgbox if the user has not disable these msgboxes
        If spDisSaveMsg2 = False Then
            ReDim MsgLine(5)
            MsgLine(0) = "Confirmation - Deleting a " & ButtonWord & ""
            MsgLine(1) = "You have chosen to delete the " & ButtonWord & " named '" & Comp.UnitName(xToDelete) & "' from the competition." & vbCrLf & vbCrLf
            If Comp.isSession(sessionNr) Then
                MsgLine(2) = "It will only be deleted in " & Comp.SessionDesc(sessionNr, True, True) & " and all following sessions." & vbCrLf & vbCrLf
                MsgLine(3) = "If this is a competition using seeding then the number of lines in the remaining sessions will be reduced with one line in the heat that had the highest number of lines." & vbCrLf & vbCrLf
                MsgLine(4) = "The number of lines in the final (and semi-finals if used) will not be altered." & vbCrLf & vbCrLf
                MsgLine(5) = "After the " & ButtonWord & " has been deleted you should review all the sessions and consider moving some " & ButtonWord & "s to another heats and adjust the number of lines in the finals and semi-finals if used." & vbCrLf & vbCrLf
            ElseIf (Comp.isSemiFinal(sessionNr)) Then
                MsgLine(2) = "It will only be deleted from the semi-finals." & vbCrLf & vbCrLf
                MsgLine(3) = "The number of lines in the final will not be altered." & vbCrLf & vbCrLf
                MsgLine(4) = "After the " & ButtonWord & " has been deleted you should consider to add another " & ButtonWord & " to the semi-final to obtain the same number of lines as before it was deleted." & vbCrLf & vbCrLf
                MsgLine(5) = "You should also review that the final have the correct number of lines." & vbCrLf & vbCrLf
            ElseIf Comp.isFinal(sessionNr) Then
                MsgLine(2) = "It will only be deleted from the final." & vbCrLf & vbCrLf
                MsgLine(3) = "After the " & ButtonWord & " has been deleted you should consider to add another " & ButtonWord & " to the final to obtain the same number of lines as before this " & ButtonWord & " was deleted." & vbCrLf & vbCrLf
            End If
            tmpDisFutureSaveMsgs(0) = False
            Dim dlg As frm_ChOssConf2 = New frm_ChOssConf2(MsgLine, tmpDisFutureSaveMsgs)
            UserResponce = dlg.ShowDialog()
            dlg.Dispose()
            If tmpDisFutureSaveMsgs(0) = True Then
                spDisSaveMsg2 = True
            End If
        Else
            UserResponce = Windows.Forms.DialogResult.Yes
        End If

        ' The confirmation dialog may have moved the scroll position, so it is restored before the
        ' panel changes.
        Me.AutoScrollPosition = New Point(0, System.Math.Abs(VScrollPos))
        If UserResponce = Windows.Forms.DialogResult.Yes Then       'displays a dialog box

            ' For all sessions [sessionNr] to [Number of Sessions]
            ' If the session is populated the draw is removed and the following lines are moved one step up,
            ' but if lower finals are enabled and a semi final is the session being changed, the final after it is not changed.
            For s = sessionNr To Comp.TotNumSessions()
                ' Populated sessions lose the draw by value in every heat. In a lower-finals
                ' competition, the final directly after a semi-final being changed is left
                ' untouched.
                If SessionPopulated(s) And Not (Comp.LowerFinals And Comp.isFinal(s) And sessionNr = s - 1) Then
                    'And For Heats in session S
                    For h = 1 To ChOss.NumHeats(s)
                        'For each line in Heat h
                        For o = 1 To ChOss.NumLines(s, h)
                            'If The Name of the unit is the one to deleted
                            'then remove it else nothing happens on that line
                            If ChOss.Draw(s, h, o) = xToDelete Then
                                For lineCount = o To ChOss.NumLines(s, h) - 1
                                    'move all the lines below the one being deleted
                                    'one step up
                                    ChOss.Draw(s, h, lineCount) = ChOss.Draw(s, h, lineCount + 1)
                                    ' The second double final mirrors the first, so its lines are
                                    ' shifted, cleared and counted in step.
                                    If Comp.isFirstDblFinal(s) Then
                                        ChOss.Draw(s + 1, h, lineCount) = ChOss.Draw(s + 1, h, lineCount + 1)
                                    End If
                                Next lineCount
                                'Delete the last line in the Heat
                                'because it has now been moved up one step
                                ChOss.Draw(s, h, lineCount) = ""
                                If Comp.isFirstDblFinal(s) Then
                                    ChOss.Draw(s + 1, h, lineCount) = ""
                                End If
                                'Dicrease the number of lines in the Heat by one
                                ChOss.NumLines(s, h) = ChOss.NumLines(s, h) - 1
                                If Comp.isFirstDblFinal(s) Then
                                    ChOss.NumLines(s + 1, h) = ChOss.NumLines(s + 1, h) - 1
                                End If
                            End If
                        Next o             ' End of for each line for loop
                    Next h                 ' End of for each Heat for loop
                ElseIf Comp.isSession(s) Then   ' This session is NOT Populated
                    'Find the heat with the highest number of lines
                    'Start by setting the highest number of lines (found so far)
                    'at zero (none)
                    Dim TmpLnrCnter As Integer
                    TmpLnrCnter = 0
                    For h = 1 To ChOss.NumHeats(s)   'for every nested heat in the session
                        If TmpLnrCnter < ChOss.NumLines(s, h) Then
                            'Tests to see if the current number of line is
                            'greater than the greater found so far and if it is
                            'the set the largest to the current number npf lines
                            'and store the heatnumber matching that greatest  number of lines
                            TmpLnrCnter = ChOss.NumLines(s, h)
                            HighestHeat = h
                        End If
                    Next h

                    'Decrease the largest number of lines found by one
                    ChOss.NumLines(s, HighestHeat) = ChOss.NumLines(s, HighestHeat) - 1
                End If
            Next s                         '      - next number of session


            ReDisplayHeatPanel(sessionNr, heatNr)
            ' The True flag is passed only when the user accepted deleting from a final with
            ' points.
            If AFinalHasPoints Then
                RegisterUserInput(ActiveHeat, True)
            Else
                RegisterUserInput(ActiveHeat, False)
            End If

            'if the last line in the heat was deleted
            If ChOss.NumLines(sessionNr, heatNr) = 0 Then
                For h = 1 To ChOss.NumHeats(sessionNr)   'for every nested heat in the session
                    If ChOss.NumLines(sessionNr, h) > 0 Then
                        'if it is anothe heat in sessions then mova the focus
                        'to that heats first line
                        pnl_TPIName(1).Focus()
                    End If
                Next h
            Else
                'if not the last line
                If lineInHeat > ChOss.NumLines(sessionNr, heatNr) Then
                    'then if hte line seleted for delete was the last line
                    'Then made the new last line selected (one step up)
                    pnl_TPIName(lineInHeat - 1).Focus()
                Else
                    'Automaticly selects the line taking the nrhetas place
                    'as selecetd line
                    pnl_TPIName(lineInHeat).Focus()
                End If
            End If
            tmpReSeed = True
        Else
            ' A redisplay is still needed on cancel, because all controls were disabled before the
            ' confirmation.
            ReDisplayHeatPanel(sessionNr, heatNr)
        End If
        'restore the vertical scroll position and set the horisontal (leftscroll) to zero
        Me.AutoScrollPosition = New Point(0, System.Math.Abs(VScrollPos))
    End Sub

    Private Sub btn_RenameTPI_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_RenameTPI.Click
        Dim tmpName As String
        Dim newName As String
        Dim h As Integer       'a simple counter 
        Dim CurValTpiArr() As String
        Dim tmpAction As Integer

        ' The permission check uses session 1 rather than the active session, since a rename
        ' applies to the whole competition.
        If Not ControlEnabled(GroupID("RenameTPI"), 1, ActiveHeat) Then
            tmpAction = 1
            Dim dlg As frm_ChOssMsg = New frm_ChOssMsg(tmpAction, newSpecificText, 1)
            dlg.ShowDialog()
            dlg.Dispose()
            Exit Sub
        End If

        ' Units are listed from session 1, and the dialog returns the selected id in element 0.
        ReDim CurValTpiArr(ChOss.TotNumTPIs())
        For h = 1 To ChOss.TotNumTPIs()
            CurValTpiArr(h) = ChOss.UnitIdFromIndex(h, 1)
        Next h

        ' Mode 3 is a plain selection, so no heat array or session is passed.
        Dim TPIRenameDlg As frm_ChOss1Add = New frm_ChOss1Add(3, CurValTpiArr, Comp.Type, Nothing, 0, 0)
        UserResponce = TPIRenameDlg.ShowDialog()
        TPIRenameDlg.Dispose()
        tmpName = CurValTpiArr(0)
        If UserResponce = Windows.Forms.DialogResult.OK Then          'displays a dialog box
            'Request that the user writes the new name and stors this name in the
            'variable newname
            newName = InputBox("Write (or update) the new name of the " & ButtonWord & " in the box and press OK", "Rename a " & ButtonWord, ChOss.UnitName(tmpName))

            'do avalue check:
            'Test that two differente draws does not have the same name
            For h = 1 To ChOss.TotNumTPIs()
                ' The unit being renamed is in this list too, so re-entering its current name is
                ' reported as a duplicate.
                If newName = ChOss.UnitName(CurValTpiArr(h)) Then
                    'IF they have the SAME name then generates a error message and exit
                    LineC = "Duplicate Names"
                    Line1 = "The name you have chosen <" & newName & "> is already in use." & vbCrLf & vbCrLf
                    Line2 = "Please retry the rename and use a different unique name."
                    MsgBox(Line1 & Line2, MsgBoxStyle.Information, LineC)
                    Exit Sub
                End If
            Next h

            'if the user pressed  cancel then exit the sub , if the user pressed
            ' if the user did not enter any choise then exit the sub
            If UserResponce <> DialogResult.OK Then Exit Sub
            ' InputBox returns an empty string when Cancel is pressed, so a cancelled or blank
            ' entry ends here.
            If newName = "" Then Exit Sub
            If UserResponce = Windows.Forms.DialogResult.OK Then          'displays a dialog box

                'shows a confirmation msgbox if the user has not disable these msgboxes
                If spDisSaveMsg2 = False Then
                    ReDim MsgLine(3)
                    MsgLine(0) = "Confirmation - Rename a " & ButtonWord
                    MsgLine(1) = "You have chosen to rename the " & ButtonWord & " named '" & ChOss.UnitName(tmpName) & "'." & vbCrLf & vbCrLf
                    MsgLine(2) = "The " & ButtonWord & " will be renamed to '" & newName & "'." & vbCrLf
                    tmpDisFutureSaveMsgs(0) = False
                    Dim dlg As frm_ChOssConf2 = New frm_ChOssConf2(MsgLine, tmpDisFutureSaveMsgs)
                    UserResponce = dlg.ShowDialog()
                    dlg.Dispose()
                    If tmpDisFutureSaveMsgs(0) = True Then
                        spDisSaveMsg2 = True
                    End If
                Else
                    UserResponce = Windows.Forms.DialogResult.Yes
                End If

                If UserResponce = Windows.Forms.DialogResult.Yes Then       'displays a dialog box
                    'Revrites the name of the unit (and the name of the pair in that same draw/pair)
                    ChOss.UnitName(tmpName) = newName
                    'redisplay the heat panel
                    ReDisplayHeatPanel(ActiveSession, ActiveHeat)
                    RegisterUserInput(ActiveHeat, False)
                End If
            End If
        End If
    End Sub

#End Region
End Class
