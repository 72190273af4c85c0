Imports GemBox.Spreadsheet

Imports PdfSharp
Imports PdfSharp.Drawing
Imports PdfSharp.Pdf

Partial Public Class frm_OSS
    Inherits System.Windows.Forms.Form

    Private HideSums As Boolean                  '"DESCRIPTION: If TRUE then hide the Score and Points ftom the OSx form. Set in the ScoreSheet\Print submenu.


    Private FinalLetterR() As String '"DESCRIPTION: Character string holding a letter (A, B, C ...). Used to report \FSx (A,B,C...) in the progtam.

    '"=================== Variables & Arrays related to TieBreakers ==========================

    '"======================== TB Sub Panels (part of TB1 and TB2 Panels =========================

    Private Sub ViewResults()
        Dim tmpS As Integer = CurrentlyDisplayedSession
        Dim tmpH As Integer = CurrentlyDisplayedHeat
        Dim RN As Integer
        Dim LN As Integer
        Dim NL As Integer
        Dim NR As Integer = Comp.OsxNumRaces(tmpS, tmpH)
        NL = Comp.NumLines(tmpS, tmpH)
        ' The line arrays are used from index 1 to NL; element 0 is never filled.
        Dim DefLineNames(NL) As String
        Dim R() As Double
        Dim T() As Double
        Dim SelectedRace As Integer
        Dim CellEmpty As Boolean = False
        Dim RaceScoreString As String


        ReDim DefLineNames(NL)
        ReDim R(NL)
        ReDim T(NL)


        For LN = 1 To NL
            DefLineNames(LN) = Comp.OssUnitName(tmpS, tmpH, LN)
        Next

        For RN = 1 To NR
            SelectedRace = RN
            For LN = 1 To NL
                If tbox_RRE(RN, LN).Text = "" Then
                    CellEmpty = True
                    SelectedRace = RN - 1
                End If
                If CellEmpty Then
                    Exit For
                End If
            Next
            If CellEmpty Then
                Exit For
            End If
        Next

        ' SelectedRace is 0 both when NR is 0 and when race 1 already has an empty box. So this
        ' also stops the viewer on a heat where nothing has been entered yet.
        If SelectedRace = 0 Then 'Used only for testing when first form is opened.
            MsgBox("No races to view.")
            Exit Sub
        End If

        ' Every box read here is non-empty, because the scan above passed over the whole of
        ' SelectedRace.
        For LN = 1 To NL
            R(LN) = Text2Double(tbox_RRE(SelectedRace, LN).Text)
        Next

        For LN = 1 To NL
            ' A second final (F2) takes its totals from the score-stamp boxes tbox_GT. Every other
            ' session type uses tbox_Totals.
            If Comp.isSessionType(tmpS) <> M14.SessionType.F2 Then
                T(LN) = Text2Double(tbox_Totals(LN).Text)
            Else
                T(LN) = Text2Double(tbox_GT(LN).Text)
            End If
        Next


        Select Case Comp.isSessionType(tmpS)
            Case M14.SessionType.S1, M14.SessionType.S234
                RaceScoreString = "Session " & tmpS & ", Heat " & tmpH & ", Race " & SelectedRace
            Case M14.SessionType.SF
                RaceScoreString = "SemiFinal " & tmpS & ", Heat " & tmpH & ", Race " & SelectedRace
            Case M14.SessionType.FS
                ' FinalLetter must already be built by ReCreateFinalLetters for this session's
                ' heat count before a final is viewed, or this lookup fails.
                RaceScoreString = FinalLetter(tmpH) & " Final, Race " & SelectedRace
            Case M14.SessionType.F1
                RaceScoreString = "First " & FinalLetter(tmpH) & " Final, Race " & SelectedRace
            Case M14.SessionType.F2
                RaceScoreString = "Second " & FinalLetter(tmpH) & " Final, Race " & SelectedRace
        End Select
        Dim TP(NL) As String
        Dim TotalScore(NL) As Double
        ' frm_Pres receives the heading, the line names, the selected race's scores and the
        ' totals, each indexed 1 to NL.
        Dim Frm = New frm_Pres(RaceScoreString, DefLineNames, R, T, NL)
        ' ShowDialog blocks until frm_Pres is closed, so focus moves only after the user has
        ' dismissed the results.
        Frm.ShowDialog()

        'Registrate that the user has clicked on this.
        PosFirstFree()

    End Sub


    Private Sub Button5_Click(sender As Object, e As EventArgs)
        MsgBox(FindButtonWidth(btn_PrintFinals1))
    End Sub

    Private Sub frm_SS_Scroll(sender As Object, e As ScrollEventArgs)
    End Sub


    Private Sub frm_SS_MouseWheel(sender As Object, e As MouseEventArgs)
    End Sub


    Private Sub btn_WriteSStoWord_Click(sender As Object, e As EventArgs)
    End Sub



    Private Sub RegistrateUserInput()
    End Sub


    '"----------------------------------------------------------------------------------------------------
    '" SUBNAME: RegistratePanelAutoInput()
    '" DESCRIPTION: Used to regitrate auto user input (Comp data filled by the program)
    '"----------------------------------------------------------------------------------------------------
    Private Sub RegistratePanelAutoInput(S As Integer, H As Integer)
    End Sub

    Private Sub RegistrateOSSPanelUserInput(R As Integer, L As Integer)
    End Sub

    Private Sub RegistrateUserInputPP(S As Integer, H As Integer, L As Integer)
        lbl_HeatHeading1.Focus()
    End Sub


    Private Sub RegistrateTBUserInput(xPanel As Integer)
        pnl_TB(xPanel).Focus()
    End Sub


    Private Sub RegistrateTBeFUserInput()
        lbl_HeatHeading1.Focus()
    End Sub

    Private Sub ReCreateFinalLetters(tmpNumHeats As Integer)
        Dim H As Integer
        Dim FL As Integer
        '"Recalculate the FinalLetters
        ReDim FinalLetter(Comp.NumHeats(tmpNumHeats))
        ReDim FinalLetterR(Comp.NumHeats(tmpNumHeats))
        FL = 65
        ' FinalLetter runs forward: with 3 heats, heat 1 = "A", 2 = "B", 3 = "C".
        For H = 1 To Comp.NumHeats(tmpNumHeats)
            FinalLetter(H) = Chr(FL)
            FL = FL + 1
        Next

        FL = 65
        ' FinalLetterR runs backward: with 3 heats, heat 3 = "A", 2 = "B", 1 = "C". Past 26 heats,
        ' Chr goes on beyond "Z" into punctuation.
        For H = Comp.NumHeats(tmpNumHeats) To 1 Step -1
            FinalLetterR(H) = Chr(FL)
            FL = FL + 1
        Next

    End Sub


    Private Function DataOK() As Boolean
        Dim tmpRetVal As Boolean
        '"Check if all data needed are present

        tmpRetVal = True

        Comp.FormHasMandentoryData(1, 6) = tmpRetVal

        Return tmpRetVal

    End Function


    ''' <summary>
    ''' Copies both tie-breakers into Comp. TB_Exists(n) is always written. The other TBn fields in
    ''' Comp are overwritten only when that tie-breaker exists, so values from an earlier write
    ''' remain otherwise.
    ''' </summary>
    Public Sub WriteTB1TB2ToClass() '"Writes the data from this form into the COMP class.
        Dim L As Integer
        Dim TB As Integer

        Comp.TB1_Exists = TB_Exists(1)
        If TB_Exists(1) Then
            Comp.TB1_Status = TB_Status(1)
            Comp.TB1_NumGroups = TB_NumGroups(1)

            '"Clear the TB data in the Tiebreaker dictionaries
            Comp.ClearDict("TB1_NumTPIinGroups")
            Comp.ClearDict("TB1_GroupDescription")
            Comp.ClearDict("TB1_StartLowestFinal")
            Comp.ClearDict("TB1_Processed")
            Comp.ClearDict("TB1_Pos")
            Comp.ClearDict("TB1_UnitID")

            ' TB counts groups here, not tie-breakers. The form arrays are indexed (tie-breaker,
            ' group, line) from 1 and must be sized for the group and TPI counts they report.
            For TB = 1 To TB_NumGroups(1)
                Comp.TB1_NumTPIinGroups(TB) = TB_NumTPIinGroups(1, TB)
                Comp.TB1_GroupDescription(TB) = TB_GroupDescription(1, TB)
                Comp.TB1_StartLowestFinal(TB) = TB_StartLowestFinal(1, TB)
                Comp.TB1_Processed(TB) = TB_Processed(1, TB)

                For L = 1 To TB_NumTPIinGroups(1, TB)
                    Comp.TB1_Pos(TB, L) = TB_Pos(1, TB, L)
                    Comp.TB1_UnitID(TB, L) = TB_UnitID(1, TB, L)
                Next
            Next

        End If


        Comp.TB2_Exists = TB_Exists(2)
        If TB_Exists(2) Then
            Comp.TB2_Status = TB_Status(2)
            Comp.TB2_NumGroups = TB_NumGroups(2)

            '"Clear the TB data in the Tiebreaker dictionaries
            Comp.ClearDict("TB2_NumTPIinGroups")
            Comp.ClearDict("TB2_GroupDescription")
            Comp.ClearDict("TB2_StartLowestFinal")
            Comp.ClearDict("TB2_Processed")
            Comp.ClearDict("TB2_Pos")
            Comp.ClearDict("TB2_UnitID")

            For TB = 1 To TB_NumGroups(2)
                Comp.TB2_NumTPIinGroups(TB) = TB_NumTPIinGroups(2, TB)
                Comp.TB2_GroupDescription(TB) = TB_GroupDescription(2, TB)
                Comp.TB2_StartLowestFinal(TB) = TB_StartLowestFinal(2, TB)
                Comp.TB2_Processed(TB) = TB_Processed(2, TB)
                For L = 1 To TB_NumTPIinGroups(2, TB)
                    Comp.TB2_Pos(TB, L) = TB_Pos(2, TB, L)
                    Comp.TB2_UnitID(TB, L) = TB_UnitID(2, TB, L)
                Next
            Next
        End If

    End Sub


    Private Sub frm_FormClosed(sender As Object, e As FormClosedEventArgs)
        SetThisFormToNothing(6)
    End Sub

    '"=================================================================================================
    '" SUBNAME: FindSessionResults()
    '" DESCRIPTION: Checks the status of the specified session, as well as the heats in this session.
    '"     Error "Err#1702": Sorted data can't be found.
    '" PARAMETERS: S  THE SESSION TO CHECK
    '" CALLS SUB:
    '" CALLED FROM SUB: PopulateTPI\FinalNames() Report_ResultLists_Finals()
    '"=================================================================================================
    Private Sub FindSessionResultsOLD(ByVal S As Integer)
        MsgBox("Do Not Use 003")
    End Sub


    '"=================================================================================================
    '" SUBNAME: PopulateTPI\FinalNames()
    '" DESCRIPTION: Runs through the session again and again until it knows the position of all
    '"               the TPIs in this session, or it gets stuck because of UnresolvableTBs
    '" PARAMETERS: FirstTime: if true, run also the Unresolvable TB process
    '" CALLS SUB: FindSessionResults()
    '" CALLED FROM SUB: Report_ResultLists_Finals()
    '"=================================================================================================
    Private Sub PopulateTPIFinalNamesOLD(FirstTime As Boolean)
        MsgBox("do not use 004")
    End Sub

    '"=================================================================================================
    '" SUBNAME: AddUnsortedTBInfo()
    '" DESCRIPTION: Add the TB information about participants who are not yet sorted.
    '" PARAMETERS:
    '" CALLS SUB:
    '" CALLED FROM SUB: PopCurrentHeat()
    '"=================================================================================================
    Private Sub AddUnsortedTBInfo()
        MsgBox("Trenger vi denne?")
    End Sub


    Private Sub CloseTieBreakPanel()
        MsgBox("Not to be used?")
    End Sub


    ''' <summary>
    ''' CheckedChanged also fires on the button being cleared. The Checked test stops that event
    ''' from changing SFPopMethod, but the competition file is written on both events.
    ''' </summary>
    Private Sub rbtn_SFDraw_CheckedChanged(sender As Object, e As EventArgs) Handles rbtn_SFDraw.CheckedChanged
        If rbtn_SFDraw.Checked Then
            Comp.SFPopMethod = M14.SFPopulationMethod.Draw
        End If
        WriteCompFile(sp_CompFileName)
    End Sub
    Private Sub rbtn_SFSeeding_CheckedChanged(sender As Object, e As EventArgs) Handles rbtn_SFSeeding.CheckedChanged
        If rbtn_SFSeeding.Checked Then
            Comp.SFPopMethod = M14.SFPopulationMethod.Seeding
        End If
        WriteCompFile(sp_CompFileName)
    End Sub

    Private Sub Handler_btn_TestFill1Race_Click_Prod(Sender As Object, e As EventArgs)
    End Sub

    ''' <summary>
    ''' Moves focus to where the next score is expected on the displayed heat.
    ''' </summary>
    Private Sub PosFirstFree()
        Dim tmpS As Integer = CurrentlyDisplayedSession
        Dim tmpH As Integer = CurrentlyDisplayedHeat
        Dim LN2 As Integer
        Dim PosSet As Boolean = False
        Dim OpenRace As Integer

        ' OpenRaceNum2 gives the race to enter next. A value of 0 or less means no race is open,
        ' and focus goes to the score-stamp label.
        OpenRace = OpenRaceNum2(tmpS, tmpH)
        ' In TotalsOnly mode only the totals column takes input, so the heat status is not tested.
        ' When every total is filled, focus stays where it was.
        If Not Comp.TotalsOnly Then
            If Comp.OssHS(tmpS, tmpH) = M14.HeatStatus.Active Then
                If OpenRace > 0 Then
                    ' Focus goes to the first line of the open race that still lacks a score. A
                    ' fully entered race sends it to lbl_HS instead.
                    For LN2 = 1 To Comp.NumLines(tmpS, tmpH)
                        If tbox_RRE(OpenRace, LN2).Text = "" Then
                            tbox_RRE(OpenRace, LN2).Focus()
                            PosSet = True
                            Exit For
                        End If
                    Next
                    If Not PosSet Then
                        lbl_HS.Focus()
                    End If

                Else
                    lbl_HS.Focus()
                End If
            End If
        Else
            For LN2 = 1 To Comp.NumLines(tmpS, tmpH)
                If tbox_TRRE(LN2).Text = "" Then
                    tbox_TRRE(LN2).Focus()
                    PosSet = True
                    Exit For
                End If
            Next
        End If
    End Sub

    '"=================================================================================================
    '" SUBNAME: btn_ToggleSums_Click()
    '" DESCRIPTION: Toggles the ShowSumns variable and eidths respond to this choise.
    '"=================================================================================================
    Private Sub btn_ToggleSums_Click(sender As Object, e As EventArgs) Handles btn_ToggleSums.Click
        ' Toggles the flag. Only a change to hidden acts on the form here.
        If HideSums Then
            HideSums = False
        Else
            HideSums = True
        End If
        If HideSums Then
            DoHideSums()
        End If
    End Sub

    Private Sub DoHideSums()
        Dim tmpS As Integer
        Dim tmpH As Integer
        Dim R As Integer
        Dim L As Integer

        tmpS = CurrentlyDisplayedSession
        tmpH = CurrentlyDisplayedHeat

        ' Hides every race-score square of the displayed heat. tbox_RRS must be dimensioned to at
        ' least (races, lines) of that heat.
        For R = 1 To Comp.OsxNumRaces(tmpS, tmpH)
            For L = 1 To Comp.NumLines(tmpS, tmpH)
                tbox_RRS(R, L).Visible = False
            Next
        Next
    End Sub

    Private Sub btn_OpenHeat_Click(sender As Object, e As EventArgs) Handles btn_OpenHeat.Click
        Dim Title As String
        Dim Text1 As String
        Dim Text2 As String
        Dim Text3 As String
        Dim Text4 As String
        Dim Text5 As String
        Dim Text6 As String
        Dim Text7 As String
        Dim AllFinished As Boolean

        Dim tmpS As Integer = CurrentlyDisplayedSession   'Session
        Dim tmpH As Integer = CurrentlyDisplayedHeat     'Heat
        Dim SessionToCheck As Integer
        Dim HeatToBeOpened As Integer
        Dim H As Integer
        Dim L As Integer

        '"Fixes which phrase one shall use for heat\semifinal\final
        Dim SessionPhrase As String

        ' If the session is none of heat, semi-final or final, SessionPhrase stays Nothing. The
        ' sub then falls through every branch to the internal error message at the end.
        If Comp.isSession(tmpS) Then
            SessionPhrase = "Heat"
        ElseIf Comp.isSemiFinal(tmpS) Then
            SessionPhrase = "Semi-Final"
        ElseIf Comp.isFinal(tmpS) Then
            SessionPhrase = "Final"
        End If

        ' Closed heats are turned away before any other check, so the user is pointed to the
        ' corrections button rather than a list of reasons.
        If Comp.OssHS(tmpS, tmpH) = M14.HeatStatus.Closed Or Comp.OssHS(tmpS, tmpH) = M14.HeatStatus.ClosedSorted Then
            Title = "Opening of a " & SessionPhrase & " Failed (" & tmpS & "," & tmpH & ")"
            Text1 = "This " & SessionPhrase & " is already closed with all points." & vbCrLf & vbCrLf
            Text2 = "If you need to make changes to this Heat/Semi-Final/Final please use the 'Score Sheet Corrections' button." & vbCrLf & vbCrLf
            gpMsgBox(Text1 & Text2 & Text3 & Text4, Title, M14.gpMsgBoxButtons.OK, M14.gpMsgBoxIcon.Information, 1)
            Exit Sub
        End If

        If Comp.OssHS(tmpS, tmpH) = M14.HeatStatus.Active Then
            Title = "Opening of a " & SessionPhrase & " Failed (" & tmpS & "," & tmpH & ")"
            Text1 = "This " & SessionPhrase & " is already open." & vbCrLf & vbCrLf
            gpMsgBox(Text1, Title, M14.gpMsgBoxButtons.OK, M14.gpMsgBoxIcon.Information, 1)
            Exit Sub
        End If

        ' Blocks the opening if any heat the loop checks in sessions 1 to tmpS - 1 is still Active
        ' or NotOpenedYet. Other open heats in this same session are not checked here.
        If Comp.isSession(tmpS) Then
            '"Check if it is legal to open this heat. All previous sessions must be closed (sessions = another method not necessary.
            AllFinished = True
            For SessionToCheck = 1 To tmpS - 1
                For HeatToBeOpened = 1 To Comp.NumHeats(SessionToCheck)
                    If Comp.OssHS(SessionToCheck, HeatToBeOpened) = M14.HeatStatus.Active Or Comp.OssHS(SessionToCheck, HeatToBeOpened) = M14.HeatStatus.NotOpenedYet Then
                        AllFinished = False
                    End If
                Next
            Next
            If Not AllFinished Then
                Title = "Opening of a Heat Failed (" & tmpS & "," & tmpH & ")"
                Text1 = "One or more heats in the previsous session(s) are not closed."
                gpMsgBox(Text1, Title, M14.gpMsgBoxButtons.OK, M14.gpMsgBoxIcon.Information, 1)
                Exit Sub
            End If

            '"Heat can be opened.
            Title = "A Heat is Opened (" & tmpS & "," & tmpH & ")"
            Text1 = "This Heat will now be set to Open"

            gpMsgBox(Text1, Title, M14.gpMsgBoxButtons.OK, M14.gpMsgBoxIcon.Information, 1)
            ' State changes in this order: heat Active, race 1 Open, CF update, reload, save.
            ' Saving last makes the file hold the CF update as well as the new statuses.
            Comp.OssHS(tmpS, tmpH) = M14.HeatStatus.Active '"Set the heat to Open
            Comp.OssRS(tmpS, tmpH, 1) = M14.RaceStatus.Open   '"Set the first race in this heat to open.

            '"Update the CF's
            If Comp.hasCF(tmpS) Then
                UpdateCF(tmpS, tmpH)
            End If

            '"Reload the Form
            LoadHeat(tmpS, tmpH)

            RegistrateUserInput()
            WriteCompFile(sp_CompFileName)
            Exit Sub
        End If

        ' A semi-final opens only when its status is NotOpenedYet and every line holds a drawn
        ' unit.
        If Comp.isSemiFinal(tmpS) Then
            '"Check if it is legally to open this Semifinal. All previoous sessions must be closed 
            '    Issue warning if not
            '"Check if this heat is not already opened.
            '    Issue warning if it is
            '"Check if all lines are populated.
            '    Issue warning if they are not.
            '"Check if current status of session is 'Not Yet OPened'
            '    Issue warning if it is not

            Dim SessionsClosed As Boolean = False
            Dim SemiFinalClosed As Boolean = False
            Dim CurrentSemiFinalAlreadyOpen As Boolean = False
            Dim OtherSemiFinalAlreadyOpen As Boolean = False
            Dim SFAllTPIisPopulated As Boolean = False '"Logic reversed, and "not" removed.
            Dim CurrentSFStatusOK As Boolean = False '"Logic reversed, and "not" removed.

            '"Initialize booleans
            SessionsClosed = False
            SemiFinalClosed = False
            CurrentSemiFinalAlreadyOpen = False
            OtherSemiFinalAlreadyOpen = False
            SFAllTPIisPopulated = False
            CurrentSFStatusOK = False

            '"Check session(s) 
            If Not Comp.AllSessionsClosed Then
                SessionsClosed = True
            End If

            '"Check if the current heat is closed $or not applicable
            If Comp.OssHS(tmpS, tmpH) = M14.HeatStatus.Active Then
                CurrentSemiFinalAlreadyOpen = True
            End If

            '"Check if all TPIs in current SF is populated
            For L = 1 To Comp.NumLines(tmpS, tmpH)
                ' A line counts as unpopulated when its Draw is empty or "uTB", the marker TB_Pos
                ' and TB_UnitID use for an unsolvable tie-breaker. Any such line blocks the
                ' opening.
                If Comp.Draw(tmpS, tmpH, L) = "" Or Comp.Draw(tmpS, tmpH, L) = "uTB" Then
                    SFAllTPIisPopulated = True
                End If
            Next

            '"Check if current status of SF is "Not Yet Opened"
            If Comp.OssHS(tmpS, tmpH) <> M14.HeatStatus.NotOpenedYet Then
                CurrentSFStatusOK = True
            End If

            ' Every flag that is True adds its own line to the message, so several reasons can be
            ' shown at once.
            If CurrentSemiFinalAlreadyOpen = True Or OtherSemiFinalAlreadyOpen = True Or SFAllTPIisPopulated = True Or _
                CurrentSFStatusOK = True Or SemiFinalClosed = True Then
                Title = "Opening of a Semi-Final Failed (" & tmpS & "," & tmpH & ")"
                Text1 = "This Semi-Final can not be opened for the following reason(s):" & vbCrLf & vbCrLf
                If SessionsClosed = True Then
                    Text2 = "- The sessions have not finished." & vbCrLf & vbCrLf
                End If
                If CurrentSemiFinalAlreadyOpen = True Then
                    Text3 = "- This Semi-Final is already open." & vbCrLf & vbCrLf
                End If
                If OtherSemiFinalAlreadyOpen = True Then
                    Text4 = ""
                End If
                If SFAllTPIisPopulated = True Then
                    Text5 = "- One or more lines in this final is not populated. Please verify TBs." & vbCrLf & vbCrLf
                End If
                If CurrentSFStatusOK = True Then
                    Text6 = "- A Semi-Final can only be opend if its current status is 'Not Yet Opened'" & vbCrLf & vbCrLf
                End If
                If SemiFinalClosed = True Then
                    Text7 = ""
                End If
                gpMsgBox(Text1 & Text2 & Text3 & Text4 & Text5 & Text6 & Text7, Title, M14.gpMsgBoxButtons.OK, M14.gpMsgBoxIcon.Information, 1)
                Exit Sub
            End If

            '"Heat can be opened.
            Title = "A Semi-Final is Opened (" & tmpS & "," & tmpH & ")"
            Text1 = "This Semi Final will now be set to Open"

            gpMsgBox(Text1, Title, M14.gpMsgBoxButtons.OK, M14.gpMsgBoxIcon.Information, 1)
            Comp.OssHS(tmpS, tmpH) = M14.HeatStatus.Active '"Set the heat to Open
            Comp.OssRS(tmpS, tmpH, 1) = M14.RaceStatus.Open   '"Set the first race in this heat to open.

            '"Update the CF's
            If Comp.hasCF(tmpS) Then
                UpdateCF(tmpS, tmpH)
            End If

            '"Reload the Form
            LoadHeat(tmpS, tmpH)

            WriteCompFile(sp_CompFileName)
            Exit Sub
        End If

        If Comp.isFinal(tmpS) Then
            '"Check if the format is a final. If so, do as below
            Dim SessionsClosed As Boolean = False
            Dim SemiFinalClosed As Boolean = False
            Dim CurrentFinalIsOpen As Boolean = False
            Dim OtherFinalsAlreadyOpen As Boolean = False
            Dim FinalAllTPIisPopulated As Boolean = False
            Dim CurrentFinalStatusOK As Boolean = False
            Dim AllAFinalsMustBeRunBeforeAnyBFinifals As Boolean = False


            '"Check if it is legal to open this Final. The correct previoous session must be closed. 
            '    Issue warning if not.
            '"Check if the correct sheetsemifinal is closed.
            '    Issue warning if not.
            '"Check if this heat is not already opened.
            '    Issue warning if opened.
            '"Check if another final has open hats
            '    Issue warning if it is not. 
            '"Check if all lines are populated.
            '    Issue warning if they are not.
            '"Check if current status of session is 'Not Yet OPened'
            '    Issue warning if it is not

            '"Initialize booleans
            SessionsClosed = False
            SemiFinalClosed = False
            CurrentFinalIsOpen = False
            OtherFinalsAlreadyOpen = False
            FinalAllTPIisPopulated = False
            CurrentFinalStatusOK = False
            AllAFinalsMustBeRunBeforeAnyBFinifals = False

            '"Check session 
            If Not Comp.AllSessionsClosed Then
                SessionsClosed = True

                '"Check SemiFinal if first session is completed
            ElseIf Not Comp.SemiFinalClosed Then
                SemiFinalClosed = True
            End If

            '"Check if the current heat is closed $or not applicable
            If Comp.OssHS(tmpS, tmpH) = M14.HeatStatus.Active Then
                CurrentFinalIsOpen = True
            End If

            '"Check if there are open but other(s) final. 
            For H = 1 To Comp.NumHeats(tmpS)
                If H <> tmpH Then
                    If Comp.OssHS(tmpS, H) = M14.HeatStatus.Active Then
                        OtherFinalsAlreadyOpen = True
                    End If
                End If
            Next

            '"Check if a first final is still open.
            If Comp.hasDoubleFinal AndAlso Comp.isSecondDblFinal(tmpS) Then
                For H = 1 To Comp.NumHeats(tmpS - 1)
                    If Comp.OssHS(tmpS - 1, H) = M14.HeatStatus.Active Then
                        OtherFinalsAlreadyOpen = True
                    End If
                Next
            End If

            '"Check if all TPIs in current F1/FS is populated
            For L = 1 To Comp.NumLines(tmpS, tmpH)
                If Comp.Draw(tmpS, tmpH, L) = "" Or Comp.Draw(tmpS, tmpH, L) = "uTB" Then
                    FinalAllTPIisPopulated = True
                End If
            Next

            '"Check if current status of final is "Not Yet Opened"
            If Comp.OssHS(tmpS, tmpH) <> M14.HeatStatus.NotOpenedYet Then
                CurrentFinalStatusOK = True
            End If

            ' Every first final in session tmpS - 1 must be Closed or ClosedSorted before a second
            ' final can open. NotOpenedYet heats block this as well as Active ones.
            If Comp.hasDoubleFinal AndAlso Comp.isSecondDblFinal(tmpS) Then
                For H = 1 To Comp.NumHeats(tmpS - 1)
                    If Not (Comp.OssHS(tmpS - 1, H) = M14.HeatStatus.Closed) And Not (Comp.OssHS(tmpS - 1, H) = M14.HeatStatus.ClosedSorted) Then
                        AllAFinalsMustBeRunBeforeAnyBFinifals = True
                    End If
                Next
            End If

            If CurrentFinalIsOpen Or OtherFinalsAlreadyOpen Or FinalAllTPIisPopulated Or CurrentFinalStatusOK _
                    Or AllAFinalsMustBeRunBeforeAnyBFinifals Then
                Title = "Opening of a Final Failed (" & tmpS & "," & tmpH & ")"
                Text1 = "This final can not be opened for the following reason(s):" & vbCrLf & vbCrLf
                If SessionsClosed Then
                    Text2 = "- The sessions have not finished." & vbCrLf & vbCrLf
                End If
                If SemiFinalClosed Then
                    Text2 = "- The semi-finals have not finished." & vbCrLf & vbCrLf
                End If
                If CurrentFinalIsOpen Then
                    Text3 = "- This final is already open." & vbCrLf & vbCrLf
                End If
                If OtherFinalsAlreadyOpen Then
                    Text4 = "- Another final is already open. Only one final can be open at any time." & vbCrLf & vbCrLf
                End If
                If FinalAllTPIisPopulated Then
                    Text5 = "- One or more lines in this final is not populated. Please verify TBs." & vbCrLf & vbCrLf
                End If
                If CurrentFinalStatusOK Then
                    Text6 = "- A final can only be opend if its current status is 'Not Yet Opened'" & vbCrLf & vbCrLf
                End If
                If AllAFinalsMustBeRunBeforeAnyBFinifals Then
                    Text7 = "- All the first finals must be run and closed before any of the second finals can be opened."
                End If
                gpMsgBox(Text1 & Text2 & Text3 & Text4 & Text5 & Text6 & Text7, Title, M14.gpMsgBoxButtons.OK, M14.gpMsgBoxIcon.Information, 1)
                Exit Sub
            End If

            '"Heat can be opened.
            Comp.OssHS(tmpS, tmpH) = M14.HeatStatus.Active '"Set the heat to Open
            Comp.OssRS(tmpS, tmpH, 1) = M14.RaceStatus.Open   '"Set the first race in this heat to open.

            '"Update the CF's
            If Comp.hasCF(tmpS) Then
                UpdateCF(tmpS, tmpH)
            End If

            '"Reload the Form
            LoadHeat(tmpS, tmpH)

            WriteCompFile(sp_CompFileName)
            Exit Sub
        End If

        MsgBox("Internal Error in btn_OpenHeat_Click")

    End Sub

    Private Sub btn_OpenHeat_Click_OLD(sender As Object, e As EventArgs)
    End Sub

    Private Function OnlyOneOpenHeat() As Boolean '"The Purpose of this function is to check if there are more than two open heat\finals = ERROR
        Dim tmpRetVal As Boolean

        Return tmpRetVal
    End Function

    ''' <summary>
    ''' Writes Comp to sp_CompFileName on demand, whatever state the form is in.
    ''' </summary>
    Private Sub btn_ForceSave_Click(sender As Object, e As EventArgs) Handles btn_ForceSave.Click
        RegistrateUserInput()
        WriteCompFile(sp_CompFileName)
        MsgBox("Saved......", MsgBoxStyle.Information, "Force Save Successfull")
    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs)
        gpMsgBox("From this version of SyveVel, finals can be run in any sequence." & vbCr & vbCr &
            "As a consequence of this the finals must be opened manually in the sequence you intend to run them." & vbCr & vbCr &
            "Use the button labelled 'Open this Final' to open a final." & vbCr & vbCr &
            "Only one final can be opened at any time.", "Finals must be opened manually.", M14.gpMsgBoxButtons.OK, M14.gpMsgBoxIcon.Information, 1)

    End Sub

    Private Sub pnl_FormDataInfo_Scroll(sender As Object, e As ScrollEventArgs) Handles pnl_FormDataInfo.Scroll
        DumpOssControlsCoordinatesHeat()
    End Sub

    Private Sub lbl_CompName_Click(sender As Object, e As EventArgs) Handles lbl_CompName.Click
        ' These label diagnostics show a popup only when tpAutoTest is set.
        If tpAutoTest Then
            MsgBox("pnl_Formctrl.Height = " & pnl_FormCtrl.Height)
        End If

    End Sub

    Private Sub lbl_CompName_MouseDoubleClick(sender As Object, e As EventArgs) Handles lbl_CompName.MouseDoubleClick
        If tpAutoTest Then
            MsgBox(sp_CompID)
        End If

    End Sub

    Private Sub lbl_CompPlaceDate_Click(sender As Object, e As EventArgs) Handles lbl_CompPlaceDate.Click
        If tpAutoTest Then
            MsgBox(spFormPanelsResetCounter(6))
        End If

    End Sub

    Private Sub DisplayOldTBeFGroups(H As Integer, Where As String)
        Dim tmpStr As String
        Dim L As Integer
        Dim Ls As Integer

        If tpAutoTest Then
            ' Only heat 2 is reported, and its lines are counted in Comp.LastFinal.
            If H = 2 Then
                tmpStr = "This is the Old signature" & vbCrLf
                tmpStr = tmpStr & Where & vbCrLf & vbCrLf
                Ls = Comp.NumLines(Comp.LastFinal, H)
                For L = 1 To Ls
                    tmpStr = tmpStr & "Line " & L & " = " & Comp.TBeFGroup(H, L) & vbCrLf
                Next
                MsgBox(tmpStr)
            End If
        End If
    End Sub

    Private Sub DisplayNewTBeFGroups(H As Integer, newSignature As String, Where As String)
        Dim tmpStr As String

        If tpAutoTest Then
            If H = 2 Then
                tmpStr = "This is the New signature" & vbCrLf & Where & vbCrLf & vbCrLf
                tmpStr = tmpStr & "TBeF groups = " & newSignature
                MsgBox(tmpStr)
            End If
        End If
    End Sub

    Private Sub DisplayHeat(ByVal cS As Integer, ByVal cH As Integer)
        Dim L As Integer
        Dim R As Integer


        Dim tmpStr As String

        ' Only session 2 is dumped. Appending to a string that starts as Nothing yields the text
        ' as if it started empty.
        If cS = 2 Then
            tmpStr = Nothing
            '"Display the results from heat 2, session 2 on this GAMES
            For L = 1 To Comp.NumLines(cS, cH)
                tmpStr = tmpStr & Strings.Left(Comp.UnitName(Comp.Draw(cS, cH, L)) & StrDup(20, " "), 20)
                tmpStr = tmpStr & Strings.Left(Comp.OssTotal(cS, cH, L, False) & StrDup(20, " "), 30)
                tmpStr = tmpStr & Strings.Left(Comp.OssCF(cS, cH, L, False) & StrDup(20, " "), 40)
                tmpStr = tmpStr & Strings.Left(Comp.OssGT(cS, cH, L, False) & StrDup(20, " "), 50)
                tmpStr = tmpStr & Strings.Left(Comp.OssPos(cS, cH, L, False) & StrDup(20, " "), 60)

                For R = 1 To Comp.OsxNumRaces(cS, cH)
                Next
                tmpStr = tmpStr & vbCrLf

            Next
            MsgBox(tmpStr, MsgBoxStyle.Information, "Tittel")
        End If
    End Sub

    Private Sub frm_OSS_Paint(sender As Object, e As PaintEventArgs)
        If tpAutoTest Then
            PaintLaptopBottomLine(Me.PointToScreen(New Point(0, 0)).Y, e)
        End If

    End Sub


    REM ==========================PROGRAM FIELD NSF0000: DEFINING FORM ARGUMENTS ======================
    REM ************************** PROGRAM CODE FIELD NSF0009: FORM ARGUMENT DEFINTIONS *************************
    Public Class ArgsLiveStream1   'Argument 1: The arguments used between Form N and Form m
        Public _S As Integer
        Public _H As Integer
    End Class

    Public Class ArgumentType 'Form arguments natual class for Form to Form calls 
        Public _S As Integer
        Public _H As Integer
    End Class

    Private Class WSArguments '"Used to pass arguments from the worker thread to the main thrad (using Rep_WC)
        Public HeatInProgress As Integer
    End Class

    '"Used to make a Prosedure to start a new thread
    Private Class DetailedResultsArgs
        Public ThisSession As Integer
        Public ThisHeat As Integer
    End Class

End Class
