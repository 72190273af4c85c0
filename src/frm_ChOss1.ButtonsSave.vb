Option Explicit On
Partial Public Class frm_ChOss1
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Returns False for an unknown Type after the message, since a Function's result defaults to
    ''' False. G1 and G4 read only cS and ignore cH. cS and cH must lie within the bounds of the
    ''' chosen array.
    ''' </summary>
    Private Function ControlEnabled(ByVal Type As String, ByVal cS As Integer, ByVal cH As Integer) As Boolean
        Select Case Type
            Case "G1"
                If EnabledFunctionGroup1(cS) = True Then
                    ControlEnabled = True
                Else
                    ControlEnabled = False
                End If
            Case "G2"
                If EnabledFunctionGroup2(cS, cH) = True Then
                    ControlEnabled = True
                Else
                    ControlEnabled = False
                End If
            Case "G3"
                If EnabledFunctionGroup3(cS, cH) = True Then
                    ControlEnabled = True
                Else
                    ControlEnabled = False
                End If
            Case "G4"
                If EnabledFunctionGroup4(cS) = True Then
                    ControlEnabled = True
                Else
                    ControlEnabled = False
                End If
            Case "G5"
                If EnabledFunctionGroup5(cS, cH) = True Then
                    ControlEnabled = True
                Else
                    ControlEnabled = False
                End If
            Case "G6"
                If EnabledFunctionGroup6(cS, cH) = True Then
                    ControlEnabled = True
                Else
                    ControlEnabled = False
                End If
            Case "G7"
                If EnabledFunctionGroup7(cS, cH) = True Then
                    ControlEnabled = True
                Else
                    ControlEnabled = False
                End If
            Case "G8"
                If EnabledFunctionGroup8(cS, cH) = True Then
                    ControlEnabled = True
                Else
                    ControlEnabled = False
                End If
            Case "G9"
                If EnabledFunctionGroup9(cS, cH) = True Then
                    ControlEnabled = True
                Else
                    ControlEnabled = False
                End If
            Case "G10"
                If EnabledFunctionGroup10(cS, cH) = True Then
                    ControlEnabled = True
                Else
                    ControlEnabled = False
                End If
            Case Else
                MsgBox("Internal ERROR! Subs GreyOutControls & ControlEnabled must be expanded!")
        End Select
    End Function

    Private Sub CreateSHButtons()
        Dim s As Integer
        Dim h As Integer

        'Create the ARRAY of buttons that are needed (no create or assignment)
        'btn_Session(s) and btn_Heat(s, h)
        ReDim btn_Session(NumSessionsToDisplay)
        ' Upper bounds are inclusive and index 0 is never used, so session and heat numbers index
        ' the arrays directly.
        ReDim btn_Heat(NumSessionsToDisplay, ChOss.MaxUsedHeats)

        'Create one button for each.
        'Set its text
        'Link its Click function
        'Add the button to the screen.
        For s = 1 To NumSessionsToDisplay
            btn_Session(s) = New Button
            btn_Session(s).Width = SHBPSesButWidth
            ' The session Name is the bare number. Heat names are set later in RePosSHBP.
            btn_Session(s).Name = s
            btn_Session(s).Text = Comp.SessionDesc(s, False, False)
            'add new sub
            AddHandler btn_Session(s).Click, AddressOf Handler_btn_Session_Click
            pnl_SHBP.Controls.Add(btn_Session(s))

            For h = 1 To ChOss.MaxUsedHeats
                btn_Heat(s, h) = New Button
                ' Provisional width. RePosSHBP replaces it with SHBPHeatButWidth(s).
                btn_Heat(s, h).Width = SHBPSesButWidth
                'add new sub
                AddHandler btn_Heat(s, h).Click, AddressOf Handler_btn_Heat_Click
                pnl_SHBP.Controls.Add(btn_Heat(s, h))
            Next

            'override for final if incl session numbers
            If Comp.isFirstDblFinal(NumSessionsToDisplay) = True Then
                If s = NumSessionsToDisplay Then
                    btn_Session(s).Text = Comp.SessionDesc(s, False, False) + " - " + Comp.SessionDesc(s + 1, False, False)
                End If
            End If
        Next
    End Sub

    Private Sub CreateOneMoreHeatButton(ByVal cH As Integer)
        Dim s As Integer

        'Enlarge ARRAY of buttons. Previous created buttons will be kept.
        'btn_Session(s) and btn_Heat(s, h)
        'DO NOT create control for Heats in btn_Session. Wrong size
        ReDim Preserve btn_Session(NumSessionsToDisplay)
        ' ReDim Preserve on a two-dimensional array may only change the last bound, so
        ' NumSessionsToDisplay must be the same as when CreateSHButtons ran or this throws.
        ' ChOss.MaxUsedHeats must already be raised by one, because only that last column of heat
        ' buttons is created below.
        ReDim Preserve btn_Heat(NumSessionsToDisplay, ChOss.MaxUsedHeats)

        'Create new a button for each Heat.
        'Link it's Click function
        'Add the button to the screen.
        For s = 1 To NumSessionsToDisplay
            btn_Heat(s, ChOss.MaxUsedHeats) = New Button
            btn_Heat(s, ChOss.MaxUsedHeats).Width = SHBPSesButWidth
            'add new sub
            AddHandler btn_Heat(s, ChOss.MaxUsedHeats).Click, AddressOf Handler_btn_Heat_Click
            pnl_SHBP.Controls.Add(btn_Heat(s, ChOss.MaxUsedHeats))
        Next
    End Sub

    Private Sub RePosSHBP()
        Dim s As Integer, h As Integer
        Dim nH As Integer, rH As Integer, iH As Integer
        Dim sX As Integer, sY As Integer, hX As Integer, hHp As Integer 'hHp is heat horizontal position

        'Hide all Sessions and Heats not in use
        ReCalcSHBP(SHBPMargin, pnl_SHBP.Width, NumSessionsToDisplay, SHBPSesButWidth, SHBPHeatButWidth)

        For s = 1 To NumSessionsToDisplay
            btn_Session(s).Visible = False
            For h = 1 To ChOss.MaxUsedHeats
                btn_Heat(s, h).Visible = False
            Next
        Next

        'Set the initial X & Y position.
        sX = SHBPMargin
        hX = SHBPMargin
        sY = SHBPMargin

        'Prepare and loop through each control that needs to be updated.
        For s = 1 To NumSessionsToDisplay
            rH = 1
            nH = ChOss.NumHeats(s)
            iH = 1
            If Comp.isFinal(s) Then
                rH = ChOss.NumHeats(s)
                nH = 1
                iH = -1
            End If


            'Set Session width. No change in Y position.
            btn_Session(s).Visible = True
            btn_Session(s).Location = New Point(sX, sY)
            btn_Session(s).Width = SHBPSesButWidth

            'Increment the X position with Session width + margin
            sX = SHBPMargin + s * (SHBPSesButWidth + SHBPMargin)

            'Set the intial X & Y for Heat line 1
            hX = btn_Session(s).Location.X
            hHp = 0 'X in units of Heat Buttons

            ' For finals the loop counts down from NumHeats to 1, so the highest-numbered final
            ' sits leftmost. For example, three finals are placed as heats 3, 2, 1.
            For h = rH To nH Step iH

                hHp = hHp + 1

                btn_Heat(s, h).Visible = True
                ' Handler_btn_Heat_Click splits this name at the dot to get session and heat, so
                ' it must keep the form s.h.
                btn_Heat(s, h).Name = s & "." & h

                If M12.tpAutoTest Then
                    If Comp.isSession(s) Or Comp.isSemiFinal(s) Then
                        ' The test-mode text joins the session and heat numbers, so session 2,
                        ' heat 3 gives "H23".
                        btn_Heat(s, h).Text = "H" & s & h
                    Else
                        btn_Heat(s, h).Text = Comp.HeatDesc(s, h, ChOss.NumHeats(s), True, False, False, False)
                    End If
                Else
                    btn_Heat(s, h).Text = Comp.HeatDesc(s, h, ChOss.NumHeats(s), True, False, False, False)
                End If

                'Set new values for X & Y
                btn_Heat(s, h).Location = New Point(hX, sY + btn_Session(1).Height + SHBPMargin)
                btn_Heat(s, h).Width = SHBPHeatButWidth(s)

                'Set the X position for next Heat on this line
                hX = btn_Session(s).Location.X + hHp * (SHBPHeatButWidth(s) + SHBPMargin)
            Next

        Next

        'Set the height of the pnl_SHBP
        pnl_SHBP.Height = SHBPMargin + btn_Session(1).Height + SHBPMargin + btn_Heat(1, 1).Height + SHBPMargin

    End Sub

    Private Sub ReCalcSHBP(ByVal SHBPMargin As Integer, ByVal PnlWidth As Integer, ByVal NumSes As Integer, ByRef SesWidth As Integer, ByRef HeatWidth() As Integer)
        Dim i As Integer

        'Assumes sessions and least one heat in each.
        'Calculate the width of each Session and Heat                'PnlWidth is Width of SHBP
        SesWidth = CInt((PnlWidth - 2 * SHBPMargin - (NumSes - 1) * SHBPMargin) / NumSes)

        For i = 1 To NumSes
            ' Worked: session width 119, margin 5 and 3 heats give (119 - 10) / 3 = 36.33, rounded
            ' to 36. HeatWidth must already be dimensioned up to NumSes. A session with zero heats
            ' throws here as above.
            HeatWidth(i) = CInt((SesWidth - (ChOss.NumHeats(i) - 1) * SHBPMargin) / ChOss.NumHeats(i))
        Next

    End Sub

    Private Sub Handler_btn_Session_Click(ByVal Sender As Object, ByVal e As System.EventArgs)
        Dim nS As Integer

        'Determine the Session the user clicked.
        nS = CInt(CType(Sender, System.Windows.Forms.Button).Name.Split(Chr(46))(0))       'Split the name to extract the Session
        ActiveSession = nS
        ActiveHeat = 1

        'Reset the background color of all Sessions and Heats
        Dim ctl As Control

        ' Every control in pnl_SHBP is reset, hidden ones included, so only the clicked session
        ' and heat stay highlighted.
        For Each ctl In pnl_SHBP.Controls
            ctl.BackColor = Color.FromKnownColor(KnownColor.Control)
        Next

        'Set the background color of the clicked Session and the first Heat to LightBlue
        btn_Session(nS).BackColor = Color.LightBlue
        btn_Heat(nS, 1).BackColor = Color.LightBlue

        'ReDisplay pnl_Heat with the first Heat in the clicked Session.
        ReDisplayHeatPanel(nS, 1)

    End Sub

    Private Sub Handler_btn_Heat_Click(ByVal Sender As Object, ByVal e As System.EventArgs)
        Dim nH As Integer, nS As Integer
        Dim SplitName() As String

        'Determine the Session and Heat that was clicked.
        SplitName = CType(Sender, System.Windows.Forms.Button).Name.Split(Chr(46))        'Split the name to extract the Heat
        nS = CInt(SplitName(0))
        nH = CInt(SplitName(1))

        ActiveSession = nS
        ActiveHeat = nH

        'Reset the background color of all Sessions and Heats
        Dim ctl As Control

        For Each ctl In pnl_SHBP.Controls
            ctl.BackColor = Color.FromKnownColor(KnownColor.Control)
        Next

        'Set the background color of the clicked Session and Heat to LightBlue
        btn_Session(nS).BackColor = Color.LightBlue
        btn_Heat(nS, nH).BackColor = Color.LightBlue

        'ReDisplay pnl_Disp with the clicked Heat.
        ReDisplayHeatPanel(nS, nH)

    End Sub

    Private Sub rtbox_Info_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles rtbox_Info.Click
        'Used to give lbl_Heading Focus and hence rtbox_Info the outline (box) is gone
        lbl_Heading.Focus()
    End Sub

    Private Sub RegisterUserInput(ByVal _activeHeat As Integer, ByVal _recalcFinal As Boolean)
        'This function is called whenever any changes has been made that changes the Comp File.

        'The function is one of a few that shall be used to register changes made to the Comp File.

        'The function register its called in the pendingUnit(), pendingFinal(s).
        'In case of a final, the Final Seeding needs a recalc as well.

        ThisFormHavePendingChanges = True

        ' A session that falls in none of these ranges sets only ThisFormHavePendingChanges.
        If ActiveSession <= Comp.NumSessions Then
            PendingUpdatesInUnit(1) = True
        ElseIf Comp.NumSemiFinals = 1 AndAlso ActiveSession = Comp.NumSessions + 1 Then
            PendingUpdatesInUnit(2) = True
        ElseIf ActiveSession >= Comp.NumSessions + Comp.NumSemiFinals + 1 Then
            PendingUpdatesInUnit(3) = True
            ' _activeHeat indexes the per-final arrays, so in a final the heat number is the final
            ' number. It must stay within the bounds of PendingUpdatesInFinal and RecalcFinal.
            PendingUpdatesInFinal(_activeHeat) = True
            If _recalcFinal = True Then
                RecalcFinal(_activeHeat) = True
            End If
        End If

    End Sub

    Private Sub ValidateAllData()
        Dim s As Integer
        Dim h As Integer

        ' Indexed by session number from 1, so Comp.TotNumSessions() must not exceed 6, the upper
        ' bound of this array.
        Dim numLinesTot(6) As Integer

        'check first Error Flag. Continue only if False.
        Errors.Clear()
        ' Slot 0 of Errors and Warnings is a Boolean flag, not a message. Messages start at index
        ' 1, and callers test Errors(0) and Warnings(0).
        Errors.Add(False)                 'Flag for Error(s)

        Warnings.Clear()
        Warnings.Add(False)                 'Flag for Warning(s)

        'Check if there are any Heat with NO line.
        For s = 1 To Comp.TotNumSessions()
            For h = 1 To ChOss.NumHeats(s)
                If ChOss.NumLines(s, h) = 0 Then
                    If Comp.isSession(s) = True Then
                        Errors.Add(Comp.SessionDesc(s, False, False) & ", " & Comp.HeatDesc(s, h, ChOss.NumHeats(s), True, False, False, False) & " has no lines.")
                    ElseIf Comp.isSemiFinal(s) = True Or Comp.isFinal(s) = True Then
                        Errors.Add(Comp.HeatDesc(s, h, ChOss.NumHeats(s), True, False, False, False) & " has no lines.")
                    End If
                End If
            Next
        Next

        'Check if there are any Heat with more then max number of lines allowed.
        For s = 1 To Comp.TotNumSessions()
            For h = 1 To ChOss.NumHeats(s)
                If ChOss.NumLines(s, h) > M3b.GlobVar.MaxNumLines Then
                    If Comp.isSession(s) = True Then
                        Errors.Add(Comp.SessionDesc(s, False, False) & ", " & Comp.HeatDesc(s, h, ChOss.NumHeats(s), True, False, False, False) & " has to many lines. Maximum " & M3b.GlobVar.MaxNumLines & " allowed.")
                    ElseIf Comp.isSemiFinal(s) = True Or Comp.isFinal(s) = True Then
                        Errors.Add(Comp.HeatDesc(s, h, ChOss.NumHeats(s), True, False, False, False) & " has to many lines. Maximum " & M3b.GlobVar.MaxNumLines & " allowed.")
                    End If
                End If
            Next
        Next

        'Get the total # of lines for each session
        For s = 1 To Comp.TotNumSessions()
            For h = 1 To ChOss.NumHeats(s)
                numLinesTot(s) = numLinesTot(s) + ChOss.NumLines(s, h)
            Next
        Next

        'Perform an aggregation check of # of lines for prior sessions/finals
        'Check if this Session has MORE lines, compared to previous Session
        For s = 2 To Comp.NumSessions
            If numLinesTot(s) > numLinesTot(s - 1) Then
                Errors.Add(Comp.SessionDesc(s, False, False) & " has more lines than " & Comp.SessionDesc(s - 1, False, False) & ".")
            End If
        Next

        'Check if the final has more lines than prior session, semi final or final.
        If Comp.NumSemiFinals = 0 Then           '   Compare finals   VS   last Session
            If numLinesTot(Comp.NumSessions + 1) > numLinesTot(Comp.NumSessions) Then
                Errors.Add("The finals has more lines than the last session.")
            End If

        ElseIf Comp.NumSemiFinals = 1 Then       '   Compare final VS Semi   AND   Semi VS Lst Ses
            If numLinesTot(Comp.NumSessions + 1) > numLinesTot(Comp.NumSessions) Then
                Errors.Add("The Semi finals has more lines than the last session")
            End If
            ' Without LowerFinals the final total is compared with the semi-final. With
            ' LowerFinals it is compared with the last session instead, below.
            If numLinesTot(Comp.NumSessions + Comp.NumSemiFinals + 1) > numLinesTot(Comp.NumSessions + Comp.NumSemiFinals) Then
                If Comp.LowerFinals = False Then
                    Errors.Add("The final has more lines than the Semi-Final")
                End If
            End If
            If Comp.LowerFinals = True Then
                If numLinesTot(Comp.NumSessions + Comp.NumSemiFinals + 1) > numLinesTot(Comp.NumSessions) Then
                    Errors.Add("The finals have more lines than the Sessions")
                End If
            End If

        End If


        'Warnings
        For s = 1 To Comp.TotNumSessions()
            For h = 1 To ChOss.NumHeats(s)
                ' A heat with zero lines is already an error above. Exactly one line is only a
                ' warning.
                If ChOss.NumLines(s, h) = 1 Then
                    If Comp.isSession(s) = True Then
                        Warnings.Add(Comp.SessionDesc(s, False, False) & ", " & Comp.HeatDesc(s, h, ChOss.NumHeats(s), True, False, False, False) & " has only one line.")
                    ElseIf Comp.isSemiFinal(s) = True Then
                        Warnings.Add(Comp.HeatDesc(s, h, ChOss.NumHeats(s), True, False, False, False) & " has only one line.")
                    ElseIf Comp.isFinal(s) = True Then
                        Warnings.Add(Comp.HeatDesc(s, h, ChOss.NumHeats(s), True, False, False, False) & " has only one line.")
                    End If
                End If
            Next
        Next



        'Warnings - check line diff
        Dim langste As Integer, korteste As Integer

        ' Finals are excluded, so only sessions and semi-finals are checked for uneven heats.
        For s = 1 To Comp.TotNumSessions()
            If Comp.isSession(s) = True Or Comp.isSemiFinal(s) = True Then
                langste = 1000              'Set to very high number.
                korteste = -1               'Set to very low number.
                For h = 1 To ChOss.NumHeats(s)
                    If langste > ChOss.NumLines(s, h) Then
                        langste = ChOss.NumLines(s, h)
                    End If
                    If korteste < ChOss.NumLines(s, h) Then
                        korteste = ChOss.NumLines(s, h)
                    End If
                Next
                ' After the loop langste holds the smallest and korteste the largest line count.
                ' Heats of 6, 6, 8 warn (8 > 7), while heats of 6, 7, 7 do not. The starting
                ' values 1000 and -1 assume fewer than 1000 lines per heat.
                If korteste > langste + 1 Then
                    If Comp.isSession(s) = True Then
                        Warnings.Add(Comp.SessionDesc(s, False, False) & ": A heat have more than 1 line more/less than another heat.")
                    ElseIf Comp.isSemiFinal(s) = True Then
                        Warnings.Add("Semi-finals: A semi-final have more than 1 line more/less than another semi-final.")
                    End If
                End If
            End If
        Next

        ' Count includes the flag slot, so more than 1 means at least one message.
        If Errors.Count > 1 Then
            Errors(0) = True                   'Set _Errors.Count to non zero (True) if there is > 0 msgs.
        End If

        If Warnings.Count > 1 Then
            Warnings(0) = True                 'Set _Warnings.Count to non zero (True) if there is > 0 msgs.
        End If

    End Sub

    Private Sub SaveAllData()
        Dim i As Integer
        Dim s As Integer

        'Reset the Reseed status... If it was Seeded when comp created, but after a final added its set to false.
        If tmpReSeed = True Then
            ChOss.ReSeed = True
            tmpReSeed = False
        End If

        'Save the pending update values in Unit.
        For i = 1 To 3                                  '1=Session, 2=Semi Final, 3=Final
            ' Saved flags in ChOss are only ever set here, never cleared, so earlier saves stay
            ' recorded. The local pending flags are cleared in every case.
            If PendingUpdatesInUnit(i) = True Then
                ChOss.SavedUpdatesInUnit(i) = True
            End If
            PendingUpdatesInUnit(i) = False
        Next
        'Save all pending update values and recalc values in Final
        For s = 1 To ChOss.NumHeats(Comp.TotNumSessions())  'Number of finals
            If PendingUpdatesInFinal(s) = True Then
                ChOss.SavedUpdatesInFinal(s) = True
            End If
            PendingUpdatesInFinal(s) = False
            If RecalcFinal(s) = True Then
                ChOss.RecalcFinal(s) = True
            End If
            RecalcFinal(s) = False
        Next

        'Mark the Form as saved and NO pending changes.
        ThisFormHavePendingChanges = False              'Set the Change Status
        ' While this is set, btn_Close_Click returns OK instead of Cancel when the form closes
        ' with no pending changes.
        ThisFormHaveSavedChanges = True                 'So it can be saved if neeeded on close
    End Sub

    Private Sub SaveAllDataOLD()

    End Sub

    Private Sub btn_Save_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Save.Click

        Dim iR As DialogResult

        'Call the Validate data sub
        ValidateAllData()

        'Check if any errors. If so, display msg and EXIT this sub.
        'MsgBox resp will be FALSE, hence User cannot SAVE
        If ThisFormHavePendingChanges Then
            ' On errors the dialog result is ignored and the changes stay pending, so nothing can
            ' be saved until validation passes.
            If Errors(0) Then
                'MsgBox with:   Add       = NO
                '               Delete    = NO
                '               Label     = YES
                'Back           = YES
                Dim tfm As New frm_ChOss1Msg(1, Errors, Warnings)
                tfm.ShowDialog()
                tfm.Dispose()

                'This is equal NO, hence save cannot be done
                Exit Sub
            End If

            'Check if any warnings. If so, display msg and process result.
            'MsgBox resp will be NO, YES, CANCEL
            If Warnings(0) = True Then
                'MsgBox with:   Add       = YES
                '               Delete    = YES
                '               Label     = YES
                'Back           = YES / NO
                Dim tfm As New frm_ChOss1Msg(2, Errors, Warnings)
                iR = tfm.ShowDialog()
                tfm.Dispose()
                ' Only Yes saves. No leaves the changes pending for a later save or close.
                If iR = Windows.Forms.DialogResult.Yes Then
                    'Call the save sub
                    SaveAllData()
                ElseIf iR = Windows.Forms.DialogResult.No Then
                    'Do NOT save        
                Else
                    'This should NOT happen. No other option
                    MsgBox("Internal Error 1")
                End If

            Else
                'No warnings. Ask user if to save.
                iR = MessageBox.Show("Do you want to save your changes?", "Saving Changes...", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2)
                If iR = Windows.Forms.DialogResult.Yes Then
                    'Call the save sub
                    SaveAllData()
                ElseIf iR = Windows.Forms.DialogResult.No Then
                    'Do NOT save        
                Else
                    'This should NOT happen. No other option
                    MsgBox("Internal Error 2")
                End If
            End If
        Else
            'Save is disabled. Hence this should never happen at all.
            MsgBox("No changes found. Nothing to save.")
        End If

    End Sub

    Private Sub btn_Close_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Close.Click
        Dim iR As DialogResult

        'Call the Validate data sub
        ValidateAllData()

        'Create the warning msg.
        If ThisFormHavePendingChanges Then
            'Check if any errors. If so, display msg and force EXIT
            If Errors(0) = True Then
                'Form with ADD, Delete Heat = NO, Label = YES, Back = YES
                Dim tfm As New frm_ChOss1Msg(3, Errors, Warnings)
                iR = tfm.ShowDialog()
                tfm.Dispose()
                ' Yes sets no DialogResult, so the form stays open for the errors to be fixed.
                If iR = Windows.Forms.DialogResult.Yes Then
                ElseIf iR = Windows.Forms.DialogResult.No Then
                    'Always exit no matter if changes saved or not
                    'Any changes will be discarded
                    Me.DialogResult = DialogResult.Cancel
                    'Return status is cannot be relied upon
                Else
                    'This should NOT happen. No other option
                    MsgBox("Internal Error 3")
                End If
            ElseIf Warnings(0) = True Then
                'Form with ADD, Delete Heat = YES, Label = YES, Back = YES
                Dim tfm As New frm_ChOss1Msg(4, Errors, Warnings)
                iR = tfm.ShowDialog()
                tfm.Dispose()
                If iR = Windows.Forms.DialogResult.Yes Then
                    SaveAllData()
                    'Log of the Return status MUST be looked at to determine if Saved or not and if ok.
                    Me.DialogResult = DialogResult.OK
                ElseIf iR = Windows.Forms.DialogResult.No Then
                    'Always exit no matter if changes saved or not
                    'Any changes will be discarded
                    Me.DialogResult = DialogResult.Cancel
                    'Return status is cannot be relied upon
                ElseIf iR = Windows.Forms.DialogResult.Cancel Then
                    'do NOT Close the form
                Else
                    'This should NOT happen. No other option
                    MsgBox("Internal Error 4")
                End If
            Else
                ' Button3 makes Cancel the default, so pressing Enter keeps the form open.
                iR = MessageBox.Show("You have unsaved changes." & vbCrLf & vbCrLf & "Do you want to save these changes before Closing?" _
                            , "Saving Changes...", MessageBoxButtons.YesNoCancel, MessageBoxIcon.Information, MessageBoxDefaultButton.Button3)
                If iR = Windows.Forms.DialogResult.Yes Then
                    SaveAllData()
                    'Log of the Return status must be looked at to determine if Saved or not and if ok.
                    Me.DialogResult = DialogResult.OK
                ElseIf iR = Windows.Forms.DialogResult.No Then
                    'Always exit no matter if changes saved or not
                    'Any changes will be discarded
                    Me.DialogResult = DialogResult.Cancel
                    'Return status is cannot be relied upon
                ElseIf iR = Windows.Forms.DialogResult.Cancel Then
                    'do NOT Close the form
                Else
                    'This should NOT happen. No other option
                    MsgBox("Internal Error 5")
                End If
            End If
        Else
            'User can exit form WITHOUT saving and NO performance is lost.
            'This is due to, despite the fact, that warnings and errors do exist on form,
            'there is NO pending changes and no need to run the validatedata sub again when Opening the form again.
            If Errors(0) = True Then
                'If no pending changes and errors exist it should NOT be possible to close the form
                MsgBox("Internal Error 6")
            ElseIf Warnings(0) = True Then
                'Form with ADD, Delete Heat = NO, Label = YES, Back = YES
                Dim tfm As New frm_ChOss1Msg(5, Errors, Warnings)
                iR = tfm.ShowDialog()
                tfm.Dispose()
                If iR = Windows.Forms.DialogResult.Yes Then
                ElseIf iR = Windows.Forms.DialogResult.No Then
                    ' OK tells the caller that a save happened earlier in this form, even though
                    ' nothing is pending now.
                    If ThisFormHaveSavedChanges Then
                        Me.DialogResult = DialogResult.OK
                    Else
                        Me.DialogResult = DialogResult.Cancel
                    End If
                Else
                    'This should NOT happen. No other option
                    MsgBox("Internal Error 7")
                End If
            Else
                iR = MessageBox.Show("Do you want to Close?" _
                            , "Closing...", MessageBoxButtons.YesNo, MessageBoxIcon.Information, MessageBoxDefaultButton.Button2)
                If iR = Windows.Forms.DialogResult.Yes Then
                    If ThisFormHaveSavedChanges Then
                        Me.DialogResult = DialogResult.OK
                    Else
                        Me.DialogResult = DialogResult.Cancel
                    End If
                ElseIf iR = Windows.Forms.DialogResult.No Then
                    'do NOT close     
                Else
                    'This should NOT happen. No other option
                    MsgBox("Internal Error 8")
                End If
            End If
        End If
    End Sub

    Private Sub Button1_Click(ByVal sender As Object, ByVal e As System.EventArgs)

        MsgBox("Do not use")

    End Sub


    Private Sub lbl_Heading_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles lbl_Heading.Click

    End Sub

    Private Sub Handler_btn_AddExistingTPI_Click(ByVal Sender As Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub Handler_btn_AddHeat_Click(ByVal Sender As Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub Handler_btn_DelHeat_Click(ByVal Sender As Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub Handler_btn_AddLine_Click(ByVal Sender As Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub Handler_btn_DelLine_Click(ByVal Sender As Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub CreateHeatButtons()

    End Sub

    Private Sub xCreateControls()

    End Sub

    Private Sub xDisposeControls()

    End Sub

    Private Sub xDisableButtons()

    End Sub

    Private Sub xEnableButtons()

    End Sub

    Private Sub Button1_Click_1(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button1.Click

    End Sub

End Class
