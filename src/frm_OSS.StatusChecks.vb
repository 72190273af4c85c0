' Keeps the online score sheet form's status and layout in step with the competition data held in
' Comp. vOpenSession walks sessions, semi-finals and finals in that order and returns the first
' one with an active heat, falling back to the tie-break state when none is active.
' DeletePopulatedTPIs blanks draw entries and saves the competition file. The click, key and timer
' handlers share one rule: nothing moves while both print-empty-sheet checks are true or while
' M3b.MovePanel reports a move in progress. When a timer-driven move ends, the inner panels are
' laid out again and the high/low state is saved, and CreateSessionButtonPanel builds the hidden
' session, heat and tie-break buttons that the panels hold.
Imports GemBox.Spreadsheet
Imports System.Math
Imports System.Runtime.InteropServices

Partial Public Class frm_OSS
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Resets the transfer area TranOss so it holds no data from a previous score sheet; Status is
    ''' set to -1 first.
    ''' </summary>
    Private Sub ClearTranOssArray()
        Dim xField() As Reflection.FieldInfo
        Dim I As Integer

        xField = GetType(OnlineScoreSheet).GetFields
        For I = 0 To xField.Length - 1
        Next

        'Clear the Transfer Area:

        TranOss.Status = -1 'Not used

        ' Each array is replaced by one whose upper bound is 0 in every dimension, so old contents
        ' are dropped while each field keeps the rank it expects; e.g. RS becomes a 1x1x1 array
        ' and RRE a 1x1x1x1 array.
        TranOss.NumHeats = New Integer(0) {}
        TranOss.xNumRaces = New Integer(0, 0) {}
        TranOss.NumLines = New Integer(0, 0) {}
        TranOss.HS = New HeatStatus(0, 0) {}
        TranOss.RS = New RaceStatus(0, 0, 0) {}
        TranOss.xRaces = New String(0, 0, 0) {}
        TranOss.NumTPI = New Integer(0) {}
        TranOss.Draw = New String(0, 0, 0) {}
        TranOss.RRE = New String(0, 0, 0, 0) {}
        TranOss.TRRE = New String(0, 0, 0) {}
        TranOss.RRS = New String(0, 0, 0, 0) {}
        TranOss.UsePP = New Boolean(0, 0) {}
        TranOss.PP = New String(0, 0, 0) {}
        TranOss.Total = New String(0, 0, 0) {}
        TranOss.CF = New String(0, 0, 0) {}
        TranOss.GT = New String(0, 0, 0) {}
        TranOss.Pos = New String(0, 0, 0) {}
        TranOss.NewUnitID = New String(0) {}
        TranOss.NewUnitName = New String(0) {}

        TranOss.TBeF = New Boolean(0) {}
        TranOss.TBeFPos = New String(0, 0) {}
        TranOss.TBeFGroup = New String(0, 0) {}
        TranOss.NumTPI = New Integer(0) {}
    End Sub


    Private Function vUnitToReCalculate() As Integer

    End Function

    Private Function vFinalHeatToReCalculated() As Boolean()

    End Function

    ''' <summary>
    ''' Returns the index of the open session, counting sessions, then semi-finals, then finals as
    ''' one run from 1, or 0 when nothing is open.
    ''' </summary>
    Public Function vOpenSession() As Integer
        'This functions finds the active (open) Session
        'It is not unusual for a Session to be open while all of the heats are closed
        'Each race in each heat has it's own status (open, Closed, NumdraW, NoShoW) so it
        'is possible for a heat to be closed when all of it's races are closed.

        'A Race is closed when it is NumdraW or NoShoW or has a complete set of FinishPosition
        'values for it's race

        Dim I As Integer
        Dim J As Integer

        Dim OpenSession As Integer

        OpenSession = 0

        ' Scans in order, so the lowest-numbered session with any active heat wins even if a later
        ' one is also active.
        For I = 1 To Comp.NumSessions + Comp.NumSemiFinals + Comp.NumFinals
            For J = 1 To Comp.NumHeats(I)
                If (Comp.OssHS(I, J) = M14.HeatStatus.Active) Then
                    OpenSession = I
                    ' Exit For only leaves the heat loop; the check below is what stops the
                    ' session loop once a match is found.
                    Exit For
                End If
            Next

            If OpenSession > 0 Then Exit For
        Next

        ' Reached only when no heat in any session is active, e.g. before the first race has
        ' riders.
        If OpenSession = 0 Then
            'The first time the OSS is printed (Before Race 1 is populated with riders) THER ARE NO ACRIVE SESSIONS
            'All Sessions, Heats and Races are inactive until Race 1 is populated with at least one Rider.

            'Tie Breaks are in tandem with the last Session
            If TB_Exists(1) AndAlso TB_Status(1) = M14.TBStatus.Active Then
                ' A first tie-break that is active maps onto the last ordinary session.
                OpenSession = Comp.NumSessions
            End If
            ' The second tie-break is checked after the first, so when both are active its result
            ' replaces the one above. With 3 sessions and 1 semi-final it gives 4; with no
            ' semi-finals it gives 3.
            If TB_Exists(2) AndAlso TB_Status(2) = M14.TBStatus.Active Then
                If Comp.NumSemiFinals = 0 Then
                    OpenSession = Comp.NumSessions
                ElseIf Comp.NumSemiFinals = 1 Then
                    OpenSession = Comp.NumSessions + 1
                Else
                    ' For any other semi-final count a message is shown and OpenSession keeps its
                    ' earlier value, which is 0 or the value set by the first tie-break.
                    MsgBox("Invalied value for NumSemiFinals: " & Comp.NumSemiFinals)
                End If
            End If
        End If

        Return OpenSession
    End Function
    Private Function vOpenHeat() As Integer

    End Function

    Private Function vOpenHeatHavePoints() As Integer

    End Function
    Private Function vHeatStarted(ByVal cS As Integer, ByVal cH As Integer) As Boolean

    End Function


    Private Function vAllSessionRacesClosed() As Boolean

    End Function

    Private Function vAllSessionsClosed() As Boolean

    End Function

    Private Function vSemiFinalClosed() As Boolean

    End Function
    Private Function vSessionPopulated(ByVal cS As Integer) As Boolean

    End Function
    Private Function vSessionStarted(ByVal cS As Integer) As Boolean

    End Function
    Private Function vSessionClosed(ByVal cS As Integer) As Boolean

    End Function

    Private Function vSessionsStarted() As Boolean

    End Function

    Private Function vSemiFinalsStarted() As Boolean

    End Function

    Private Function vFinalsStarted() As Boolean

    End Function
    Private Function vFinalStarted() As Boolean()

    End Function
    Private Function vFinalStarted2nd() As Boolean()

    End Function

    Private Function vFinalFinished() As Boolean()

    End Function


    Private Function vLastRaceUpdatedInOpenHeat() As Boolean

    End Function

    Private Function vHeatOpenAllRacesClosed(ByVal cS As Integer, ByVal cH As Integer) As Boolean

    End Function

    Private Function vHeatHasNoPoints(ByVal cS As Integer, ByVal cH As Integer) As Boolean

    End Function

    Private Function vHeatHasSomePoints(ByVal cS As Integer, ByVal cH As Integer) As Boolean

    End Function
    Private Function vHeatHasAllPoints(ByVal cS As Integer, ByVal cH As Integer) As Boolean

    End Function
    Private Function RaceStatusVerified() As Boolean

    End Function

    Private Sub FindActiveHeatInfo(ByRef fUnitToReCalculate As Integer,
                                   ByRef fFinalToReCalculated() As Boolean,
                                   ByRef fOpenSession As Integer,
                                   ByRef fOpenHeat As Integer,
                                   ByRef fOpenHeatHavePoints As Boolean,
                                   ByRef fLastRaceUpdatedInOpenHeat As Integer,
                                   ByRef fSessionsStarted As Boolean,
                                   ByRef fSemiFinalsStarted As Boolean,
                                   ByRef fFinalsStarted As Boolean,
                                   ByRef fAllSessionRacesClosed As Boolean,
                                   ByRef fAllSessionsClosed As Boolean,
                                   ByRef fAllSFsClosed As Boolean,
                                   ByRef fFinalStarted() As Boolean,
                                   ByRef fFinalStarted2nd() As Boolean,
                                   ByRef fFinalFinished() As Boolean)

    End Sub
    Private Function HeatOpenStatus(ByVal cS As Integer, ByVal cH As Integer) As String

    End Function
    Private Function SessionStatus(ByVal cS As Integer) As String

    End Function
    Private Function SessionStatus_OLD(ByVal cS As Integer) As String

    End Function
    Private Function FindUnitStatus() As Integer

    End Function


    ''' <summary>
    ''' Blanks the Draw entry of every line in every heat from StartSession through the last final,
    ''' then writes the competition file.
    ''' </summary>
    Private Sub DeletePopulatedTPIs(ByVal StartSession As Integer)
        Dim cS As Integer 'current Session
        Dim cH As Integer 'current Heat

        ' When StartSession is past the last final, the loops do nothing but the file is still
        ' written.
        For cS = StartSession To Comp.NumSessions + Comp.NumSemiFinals + Comp.NumFinals
            For cH = 1 To Comp.NumHeats(cS)
                ' Lines run from 1, so index 0 of each heat's Draw entries is left as it was.
                For I As Integer = 1 To Comp.NumLines(cS, cH) 'Races
                    Comp.Draw(cS, cH, I) = ""
                Next
            Next
        Next

        WriteCompFile(sp_CompFileName)


    End Sub

    Private Sub DeletePopulatedTPIs2(ByVal TbType As Integer)

    End Sub

    ''' <summary>
    ''' Grows TPIRiderName to NewLeftMostUpperBound rows and keeps the rider names already stored.
    ''' The second bound depends on the competition type: 6 for Team, 2 for Pair, 1 for Ind.
    ''' </summary>
    Private Sub ReDimPreserve_TPIRiderName(ByRef TPIRiderName(,) As String, ByVal NewLeftMostUpperBound As Integer)
        Dim RightMostUpperBound_OLD As Integer
        Dim RightMostUpperBound_NEW As Integer

        Dim xI As Integer
        Dim xJ As Integer

        'Changes the LefteMostUbound on the Last Shared Dimension 
        Dim xTPIRiderName(,) As String

        xTPIRiderName = TPIRiderName

        ' Upper bound of the first dimension, which is the number of rows to carry over.
        RightMostUpperBound_OLD = xTPIRiderName.GetUpperBound(0)

        Select Case Comp.Type
            Case "Team"
                RightMostUpperBound_NEW = 6
            Case "Pair"
                RightMostUpperBound_NEW = 2
            Case "Ind"
                RightMostUpperBound_NEW = 1
            ' Any other type leaves RightMostUpperBound_NEW at 0, so the new array has only column
            ' 0 and the copy loop below copies nothing.
            Case Else
        End Select

        ' Precondition: NewLeftMostUpperBound must be at least the old row bound, and the old
        ' array must have at least RightMostUpperBound_NEW columns, or the copy indexes out of
        ' range. For example, Team with an old (4,6) array and a new bound of 8 gives an (8,6)
        ' array in which rows 1 to 4 are copied and rows 5 to 8 stay Nothing.
        TPIRiderName = New String(NewLeftMostUpperBound, RightMostUpperBound_NEW) {}

        ' Copying starts at index 1 in both dimensions, so row 0 and column 0 are not carried
        ' over.
        For xI = 1 To RightMostUpperBound_OLD
            For xJ = 1 To RightMostUpperBound_NEW
                TPIRiderName(xI, xJ) = xTPIRiderName(xI, xJ)
            Next
        Next
    End Sub

    ''' <summary>
    ''' Does the same for pony names: the old rows are kept while the first dimension grows to
    ''' NewLeftMostUpperBound.
    ''' </summary>
    Private Sub ReDimPreserve_TPIPonyName(ByRef TPIPonyName(,) As String, ByVal NewLeftMostUpperBound As Integer)
        Dim RightMostUpperBound_OLD As Integer
        Dim RightMostUpperBound_NEW As Integer

        Dim xI As Integer
        Dim xJ As Integer

        'Changes the LefteMostUbound on the Last Shared Dimension 
        Dim xTPIPonyName(,) As String

        xTPIPonyName = TPIPonyName

        RightMostUpperBound_OLD = xTPIPonyName.GetUpperBound(0)

        Select Case Comp.Type
            Case "Team"
                RightMostUpperBound_NEW = 6
            Case "Pair"
                RightMostUpperBound_NEW = 2
            Case "Ind"
                RightMostUpperBound_NEW = 1
            Case Else
        End Select

        ' The new array always gets column bound 6, whatever the type; the loop below copies only
        ' up to the type's bound.
        TPIPonyName = New String(NewLeftMostUpperBound, 6) {}

        For xI = 1 To RightMostUpperBound_OLD
            For xJ = 1 To RightMostUpperBound_NEW
                TPIPonyName(xI, xJ) = xTPIPonyName(xI, xJ)
            Next
        Next
    End Sub

    ''' <summary>
    ''' Starts moving the data panel down through M3b.MovePanel. The timers then finish the move in
    ''' handler_MoveDataPanelDown_Tick.
    ''' </summary>
    Private Sub btn_CtrlHigh_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_CtrlHigh.Click

        ' And evaluates both checks every time; the handler does nothing only when both report an
        ' empty-sheet print.
        If Comp.xRaceOnlyPrintEmptySS() And Comp.xDrawOnlyPrintEmptySS() Then
            Exit Sub
        End If

        ' Ignores clicks while a move is running, so two timers never drive the panels at once.
        If M3b.MovePanel.InProgress Then Exit Sub

        ' In auto-test mode the data panel is expected to sit above the control panel before
        ' moving down; otherwise an internal error is raised, but the move still goes ahead.
        If tpAutoTest Then
            If pnl_FormData.Location.Y >= pnl_FormCtrl.Location.Y Then
                InternalError(20200507010101)
            End If
        End If

        M3b.MovePanel.RePositionDataPanel(tmr_MoveDataPanelUp, tmr_MoveDataPanelDown, pnl_FormCtrl, pnl_FormData, M4.ControlTextHeight(lbl_CompName), "MoveDown")

    End Sub

    ''' <summary>
    ''' Mirror of btn_CtrlHigh_Click. It moves the data panel up, and in auto-test mode it expects
    ''' the data panel to be below the control panel first.
    ''' </summary>
    Private Sub btn_CtrlLow_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_CtrlLow.Click

        If Comp.xRaceOnlyPrintEmptySS() And Comp.xDrawOnlyPrintEmptySS() Then
            Exit Sub
        End If

        If M3b.MovePanel.InProgress Then Exit Sub

        If tpAutoTest Then
            If pnl_FormData.Location.Y <= pnl_FormCtrl.Location.Y Then
                InternalError(20200507010102)
            End If
        End If

        M3b.MovePanel.RePositionDataPanel(tmr_MoveDataPanelUp, tmr_MoveDataPanelDown, pnl_FormCtrl, pnl_FormData, M4.ControlTextHeight(lbl_CompName), "MoveUp")

    End Sub
    ''' <summary>
    ''' Clicking the header moves the data panel down, but only when it is at or above the control
    ''' panel; otherwise the click does nothing.
    ''' </summary>
    Private Sub pnl_FormHeader_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles pnl_FormHeader.Click

        If Comp.xRaceOnlyPrintEmptySS() And Comp.xDrawOnlyPrintEmptySS() Then
            Exit Sub
        End If

        If M3b.MovePanel.InProgress Then Exit Sub

        If pnl_FormData.Location.Y <= pnl_FormCtrl.Location.Y Then
            M3b.MovePanel.RePositionDataPanel(tmr_MoveDataPanelUp, tmr_MoveDataPanelDown, pnl_FormCtrl, pnl_FormData, M4.ControlTextHeight(lbl_CompName), "MoveDown")
        End If

    End Sub

    ''' <summary>
    ''' Clicking the data panel moves it up, but only when it is at or below the control panel.
    ''' </summary>
    Private Sub pnl_FormData_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles pnl_FormData.Click

        If Comp.xRaceOnlyPrintEmptySS() And Comp.xDrawOnlyPrintEmptySS() Then
            Exit Sub
        End If

        If M3b.MovePanel.InProgress Then Exit Sub

        If pnl_FormData.Location.Y >= pnl_FormCtrl.Location.Y Then
            M3b.MovePanel.RePositionDataPanel(tmr_MoveDataPanelUp, tmr_MoveDataPanelDown, pnl_FormCtrl, pnl_FormData, M4.ControlTextHeight(lbl_CompName), "MoveUp")
        End If

    End Sub

    ''' <summary>
    ''' Same rule as pnl_FormData_Click, so clicks on the inner info panel also raise the data
    ''' panel.
    ''' </summary>
    Private Sub pnl_FormDataInfo_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles pnl_FormDataInfo.Click

        If Comp.xRaceOnlyPrintEmptySS() And Comp.xDrawOnlyPrintEmptySS() Then
            Exit Sub
        End If

        If M3b.MovePanel.InProgress Then Exit Sub

        If pnl_FormData.Location.Y >= pnl_FormCtrl.Location.Y Then
            M3b.MovePanel.RePositionDataPanel(tmr_MoveDataPanelUp, tmr_MoveDataPanelDown, pnl_FormCtrl, pnl_FormData, M4.ControlTextHeight(lbl_CompName), "MoveUp")
        End If

    End Sub
    ''' <summary>
    ''' Click handler for the tie-break panels; it raises the data panel by the same rule as
    ''' pnl_FormData_Click.
    ''' </summary>
    Private Sub Handler_pnl_TB_Click(ByVal Sender As Object, ByVal e As System.EventArgs)
        If Comp.xRaceOnlyPrintEmptySS() And Comp.xDrawOnlyPrintEmptySS() Then
            Exit Sub
        End If

        If M3b.MovePanel.InProgress Then Exit Sub

        If pnl_FormData.Location.Y >= pnl_FormCtrl.Location.Y Then
            M3b.MovePanel.RePositionDataPanel(tmr_MoveDataPanelUp, tmr_MoveDataPanelDown, pnl_FormCtrl, pnl_FormData, M4.ControlTextHeight(lbl_CompName), "MoveUp")
        End If
    End Sub
    Private Sub Me_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)

        'Whichever panel has the focus Pg Up or Pg Dn will work

        If Comp.xRaceOnlyPrintEmptySS() And Comp.xDrawOnlyPrintEmptySS() Then
            Exit Sub
        End If

        If M3b.MovePanel.InProgress Then Exit Sub

        ' Page Down acts only when the data panel is not already below the control panel, and the
        ' key press is suppressed only when a move starts.
        If e.KeyCode = Keys.PageDown Then
            If pnl_FormData.Location.Y > pnl_FormCtrl.Location.Y Then
            Else
                e.SuppressKeyPress = True
                M3b.MovePanel.RePositionDataPanel(tmr_MoveDataPanelUp, tmr_MoveDataPanelDown, pnl_FormCtrl, pnl_FormData, M4.ControlTextHeight(lbl_CompName), "MoveDown")
            End If
        End If

        ' Page Up acts only when the data panel is not already above the control panel.
        If e.KeyCode = Keys.PageUp Then
            If pnl_FormData.Location.Y < pnl_FormCtrl.Location.Y Then
            Else
                e.SuppressKeyPress = True
                M3b.MovePanel.RePositionDataPanel(tmr_MoveDataPanelUp, tmr_MoveDataPanelDown, pnl_FormCtrl, pnl_FormData, M4.ControlTextHeight(lbl_CompName), "MoveUp")
            End If
        End If

        If e.KeyCode = Keys.F1 Then
            e.SuppressKeyPress = True
            MsgBox("F5 = View Preliminary Results.")
        End If

        ' F5 opens the preliminary results, as the F1 help text says.
        If e.KeyCode = Keys.F5 Then
            e.SuppressKeyPress = True
            ViewResults()
        End If

    End Sub

    ''' <summary>
    ''' Fits the info panel inside pnl_FormData below the button strip, with one margin on each
    ''' side. With a margin of 5, a data panel 400 high and buttons 60 high, the top is 5+60+5=70
    ''' and the height is 400-5-70=325, which leaves a margin of 5 at the bottom.
    ''' </summary>
    Private Sub RePositionOSSPanel()
        pnl_FormDataInfo.Location = New Point(spPanelDataMargin, spPanelDataMargin + pnl_FormDataButtons.Size.Height + spPanelDataMargin)
        pnl_FormDataInfo.Width = pnl_FormData.Size.Width - (2 * spPanelDataMargin)
        pnl_FormDataInfo.Height = pnl_FormData.Size.Height - (spPanelDataMargin) - (pnl_FormDataButtons.Size.Height + spPanelDataMargin + spPanelDataMargin)
    End Sub
    ''' <summary>
    ''' Applies the same geometry as RePositionOSSPanel to one tie-break panel, chosen by index 1 or
    ''' 2.
    ''' </summary>
    Private Sub RePositionTBPanel(ByVal xPanel As Integer)
        pnl_TB(xPanel).Location = New Point(spPanelDataMargin, spPanelDataMargin + pnl_FormDataButtons.Size.Height + spPanelDataMargin)
        pnl_TB(xPanel).Width = pnl_FormData.Size.Width - (2 * spPanelDataMargin)
        pnl_TB(xPanel).Height = pnl_FormData.Size.Height - (spPanelDataMargin) - (pnl_FormDataButtons.Size.Height + spPanelDataMargin + spPanelDataMargin)
    End Sub

    ''' <summary>
    ''' Timer tick for an upward move. The follow-up work runs only on the tick where M3b.MovePanel
    ''' reports the move finished.
    ''' </summary>
    Private Sub handler_MoveDataPanelUp_Tick(ByVal sender As Object, ByVal e As System.EventArgs)
        M3b.MovePanel.MoveDataPanelUpTick(
            sender, pnl_FormHeader, pnl_FormData,
            btn_CtrlHigh, btn_CtrlLow,
            Me.ClientRectangle.Height, M4.ControlTextHeight(lbl_CompName)
        )

        If Not M3b.MovePanel.InProgress Then
            RePositionOSSPanel()
            If TB_Exists(1) Then RePositionTBPanel(1)
            If TB_Exists(2) Then RePositionTBPanel(2)

            PosFirstFree() 'no longer relevant - but leave in
            ' Saves the panel state as high only when the form has been saved, so the stored state
            ' follows the last finished move.
            If Comp.FormIsSaved(eForm.Form6) Then
                Comp.DataPanelStateHighForm6 = True
                Comp.SaveComp460x(spCompFolder & sp_CompFileName)
            End If

            DumpOssControlsCoordinates()
        End If
    End Sub
    ''' <summary>
    ''' Timer tick for a downward move. When the move finishes it lays out the panels again like the
    ''' up handler, but stores the state as not high.
    ''' </summary>
    Private Sub handler_MoveDataPanelDown_Tick(ByVal sender As Object, ByVal e As System.EventArgs)
        M3b.MovePanel.MoveDataPanelDownTick(
            sender, pnl_FormHeader, pnl_FormCtrl, pnl_FormData,
            btn_CtrlHigh, btn_CtrlLow,
            Me.ClientRectangle.Height,
            M4.ControlTextHeight(lbl_CompName), M4.ControlTextHeight(lbl_CompPlaceDate)
        )

        If Not M3b.MovePanel.InProgress Then
            RePositionOSSPanel()
            If TB_Exists(1) Then RePositionTBPanel(1)
            If TB_Exists(2) Then RePositionTBPanel(2)

            PosFirstFree() 'no longer relevant - but leave in
            If Comp.FormIsSaved(eForm.Form6) Then
                Comp.DataPanelStateHighForm6 = False
                Comp.SaveComp460x(spCompFolder & sp_CompFileName)
            End If

            DumpOssControlsCoordinates()
        End If
    End Sub

    Private Sub Handler_pnl_TB_Scroll(ByVal Sender As Object, ByVal e As System.EventArgs)
        'Called once the panel has completes a full scroll ... once for up and once for down
        DumpOssControlsCoordinates()
    End Sub
    ''' <summary>
    ''' Lays out the main panels again after a resize, but only when the competition is not closing,
    ''' panel rebuilds are not suppressed, this form is not loading and this form is the active one.
    ''' </summary>
    Private Sub frm_OSS_SizeChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        'Don't want to do anything while the form is loading
        If sp_CompIsClosing Then Exit Sub
        If spSuppressRebuildOfPanels Then Exit Sub
        If sp_FormIsLoading(eForm.Form6) Then Exit Sub
        If sp_ActiveFormNum <> eForm.Form6 Then Exit Sub

        ' The main panels are resized first, because the inner panels below take their sizes from
        ' pnl_FormData.
        M4.InitializeMainFormsMainPanels(Me, pnl_FormHeader, pnl_FormCtrl, pnl_FormData)

        RePositionSessionButtonPanel() 'Also contains the Heat Buttons
        RePositionOSSPanel() 'Contains the DataGrids
        If TB_Exists(1) Then RePositionTBPanel(1)
        If TB_Exists(2) Then RePositionTBPanel(2)
    End Sub
    ''' <summary>
    ''' Shows the control panel, reconfigures the panels with the data panel low, and then lays out
    ''' the inner panels again.
    ''' </summary>
    Private Sub ExpandCtrlPanelOLD()
        'NOT USED
        If Comp.xRaceOnlyPrintEmptySS() And Comp.xDrawOnlyPrintEmptySS() Then
            Exit Sub
        End If


        pnl_FormCtrl.Visible = True
        ReConfigureFormPanels2(False, "Low")
        RePositionOSSPanel()
        If TB_Exists(1) Then RePositionTBPanel(1)
        If TB_Exists(2) Then RePositionTBPanel(2)

        pnl_FormDataInfo.Refresh()

        PosFirstFree() 'no longer relevant - but leave in

        DumpOssControlsCoordinates()
    End Sub
    ''' <summary>
    ''' Takes effect only once the form is saved: it hides the control panel and lays the panels out
    ''' with the data panel high.
    ''' </summary>
    Private Sub ExpandDataPanelOLD()
        'NOT USED
        If Comp.xRaceOnlyPrintEmptySS() And Comp.xDrawOnlyPrintEmptySS() Then
            Exit Sub
        End If

        If Comp.FormIsSaved(eForm.Form6) Then
            pnl_FormCtrl.Visible = False
            btn_CtrlHigh.Text = M15.txtComT004
            ReConfigureFormPanels2(False, "High")
            RePositionOSSPanel()
            If TB_Exists(1) Then RePositionTBPanel(1)
            If TB_Exists(2) Then RePositionTBPanel(2)

            pnl_FormDataInfo.Refresh()

            PosFirstFree() 'no longer relevant - but leave in

            DumpOssControlsCoordinates()
        End If
    End Sub
    Private Sub btn_Ctrl_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)


    End Sub

    Private Sub ReConfigureFormPanels(ByVal FirstTime As Boolean, ByVal FormDataStart As String)
        MsgBox("Do Not Use!")
    End Sub
    ''' <summary>
    ''' Shows a message first. It counts calls in auto-test mode and delegates the layout to
    ''' ReConfMainPanels2.
    ''' </summary>
    Private Sub ReConfigureFormPanels2(ByVal FirstTime As Boolean, ByVal NewFormDataStart As String)
        MsgBox("Do Not Use 001")
        If tpAutoTest Then
            spFormPanelsResetCounter(eForm.Form6) += 1
        End If

        With Me
            ReConfMainPanels2("frm_OSS", FirstTime, NewFormDataStart, Me, pnl_FormHeader, pnl_FormCtrl, pnl_FormData)
        End With

        ' Sets the tooltip of btn_CtrlHigh to match the new position; any value other than High or
        ' Low leaves it unchanged.
        Select Case NewFormDataStart
            Case "High"
                ttip_CtrlButton.SetToolTip(Me.btn_CtrlHigh, m4.ShowControlsMsgHigh())
            Case "Low"
                ttip_CtrlButton.SetToolTip(Me.btn_CtrlHigh, m4.ShowControlsMsgLow())
        End Select
    End Sub
    ''' <summary>
    ''' Builds the button strip again from scratch, with one button per session and one per heat
    ''' slot in each session, plus two tie-break buttons. All of them start hidden.
    ''' </summary>
    Private Sub CreateSessionButtonPanel()
        'Called once when the program starts (in InitializeForm2)

        'Note: This function is not called every time the Form is resized. ReDim (eg ReDim btn_Session(SessionCounter), btn_Heat(ActiveSession, HeatCounter)) does not work on existing Array. IT only works on a new array. e.g. ReDim NewArray(x)

        Const Sp As Integer = 10
        Dim X1 As Integer
        Dim HeightUsed As Integer
        Dim WidthUsed As Integer
        Dim Session As Integer
        Dim HeatCounter As Integer

        HeightUsed = 0
        WidthUsed = 0

        '(MaxUsedSessions - 1) = Num of Session (Not incluing Finals (DO NOT INCLUDE 1ST COL)
        ReDim btn_Session(MaxUsedSessions)
        ' TotNumSessions must not exceed MaxUsedSessions, or the loops below index past these
        ' arrays.
        ReDim btn_Heat(MaxUsedSessions, MaxUsedHeats)

        'Remove Existing controls
        Dim GetControlList As New ArrayList
        ' The controls are copied to a list first, because removing items while enumerating
        ' Controls would change the collection being walked.
        For Each da_control As Control In pnl_FormDataButtons.Controls
            GetControlList.Add(da_control)
        Next da_control

        'Dispose of all of the heat buttons
        For Each hs_Button As Control In GetControlList
            pnl_FormDataButtons.Controls.Remove(hs_Button)
            hs_Button.Dispose()
        Next

        pnl_FormDataButtons.BorderStyle = BorderStyle.FixedSingle
        pnl_FormDataButtons.BackColor = spFormDataHeaderBackColour
        For Session = 1 To TotNumSessions
            WidthUsed = WidthUsed + Sp
            btn_Session(Session) = New Button()
            ' The session number is turned into the name, so the buttons are named "1", "2" and so
            ' on.
            btn_Session(Session).Name = Session
            btn_Session(Session).Visible = False
            ' Session buttons share the top row, 10 apart: x is 10, 20, 30 and so on.
            btn_Session(Session).Location = New Point(WidthUsed, HeightUsed)
            AddHandler btn_Session(Session).Click, AddressOf Handler_btn_Session_Click
            AddHandler btn_Session(Session).KeyDown, AddressOf Handler_btn_Session_KeyDown
            pnl_FormDataButtons.Controls.Add(btn_Session(Session))
        Next

        ' Heat buttons go on a second row, 10 below the session row.
        HeightUsed = HeightUsed + Sp

        For Session = 1 To TotNumSessions
            'First button is the Session Button (X.0)
            'Followed by the Heat buttons
            'Ditto for the Semi-Final Buttons (the 'Heat' then being a heat s part of one of the semi finals
            'Ditto for the Final tButtons
            For HeatCounter = 1 To MaxUsedHeats
                ' X1 is not reset for each session, so heat buttons carry on along one row. With 3
                ' heat slots, session 1 gets x values 10, 20 and 30, and session 2 starts at 40.
                WidthUsed = WidthUsed + Sp
                X1 = X1 + Sp
                btn_Heat(Session, HeatCounter) = New Button()
                ' The name joins session and heat with a dot, e.g. "2.3" for session 2, heat 3.
                btn_Heat(Session, HeatCounter).Name = Session & "." & HeatCounter
                btn_Heat(Session, HeatCounter).Visible = False
                btn_Heat(Session, HeatCounter).Location = New Point(X1, HeightUsed)
                AddHandler btn_Heat(Session, HeatCounter).Click, AddressOf Handler_btn_Heat_Click
                pnl_FormDataButtons.Controls.Add(btn_Heat(Session, HeatCounter))

            Next
        Next

        'Tie bnreaks
        btn_TBsBeforeSemiFinals = New Button()
        btn_TBsBeforeSemiFinals.Text = "Tie Break 1"
        btn_TBsBeforeSemiFinals.Size = New System.Drawing.Size(50, 50)
        btn_TBsBeforeSemiFinals.BackColor = Me.ColorButtonPanelNotViewed
        btn_TBsBeforeSemiFinals.Visible = False
        AddHandler btn_TBsBeforeSemiFinals.Click, AddressOf Handler_btn_TBSession_Click
        pnl_FormDataButtons.Controls.Add(btn_TBsBeforeSemiFinals)

        btn_TBsBeforeFinals = New Button()
        btn_TBsBeforeFinals.Text = "Tie Break 2"
        btn_TBsBeforeFinals.Size = New System.Drawing.Size(50, 50)
        btn_TBsBeforeFinals.BackColor = Me.ColorButtonPanelNotViewed
        btn_TBsBeforeFinals.Visible = False
        AddHandler btn_TBsBeforeFinals.Click, AddressOf Handler_btn_TBSemiFinal_Click
        pnl_FormDataButtons.Controls.Add(btn_TBsBeforeFinals)

    End Sub

End Class
