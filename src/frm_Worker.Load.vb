Partial Public Class frm_Worker
    Inherits System.Windows.Forms.Form

    'AP array for each session, each heat, first person
    'AR array for each session, each heat, second person

#Region "    Form_Load"
    Private Sub frm_Worker_Load(ByVal sender As System.Object, _
    ByVal e As System.EventArgs) Handles MyBase.Load
        ' Redraw of the MDI client stays off from here until the end of frm_Worker_Shown turns it
        ' back on. Any early return added in Load or Shown must turn redraw back on, or the MDI
        ' area stops repainting.
        SendMessage(MyMdiClient.Handle, WM_SETREDRAW, False, 0)     'Disable redrawing

        lbl_CompName.Font = New Font(spScreenFontName, spFormHeaderFontSizeLine1, FontStyle.Bold Or FontStyle.Italic)
        lbl_CompPlaceDate.Font = New Font(spScreenFontName, spFormHeaderFontSizeLine2, FontStyle.Bold Or FontStyle.Italic)
        ' With KeyPreview on, the form receives key events before the focused control does.
        Me.KeyPreview = True

        ' sp_ActiveFormNum must already hold 12 or 13 when this form loads, because FormNum and
        ' FormType are both derived from it.
        FormNum = sp_ActiveFormNum
        ' Comp.FormIsSaved decides between copying fresh values from the main program (first time)
        ' and restoring the per-form working copy (later loads).
        FirstTime = Not Comp.FormIsSaved(FormNum)                   'Set Boolean FirstTime depending if this Worker form has been previously loaded, or not

        'Can check if this form is being loaded for the first...because FormType will be empty ("")
        If FormNum = 12 Then FormType = FormTypeArenaParty      'Set FormType
        If FormNum = 13 Then FormType = FormTypeAssRef          'Set FormType

        If FormNum = 12 Then lbl_FormID.Text = LitFormAndDesc(FormNum, "0", "AP")
        If FormNum = 13 Then lbl_FormID.Text = LitFormAndDesc(FormNum, "0", "AR")

        'If the form is being loaded for the first time, initialize the arrays
        If FirstTime = True Then

            ' FormType stays empty when FormNum is neither 12 nor 13. That case ends in the
            ' message below, and nothing is cleared.
            If FormType = "AP" Then
                ' This runs on the first load only and wipes the form's stored data before fresh
                ' values are copied in during Shown.
                Comp.ClearComp460_Form12()                      'Clear out all Arena Party related information
            ElseIf FormType = "AR" Then
                Comp.ClearComp460_Form13()                      'Clear out all Assistant Referees (AR) related information
            Else
                MsgBox("Invalid value for FormType: " & FormNum)
            End If
        End If

        Me.Text = ""
        Call ApplyLanguage()

    End Sub
#End Region

#Region "    Form_Shown"
    Private Sub frm_Worker_Shown(ByVal sender As System.Object, _
    ByVal e As System.EventArgs) Handles Me.Shown

        ApplyButtonStyle(btn_CtrlHigh)                          'Set button control style (theme)
        ApplyButtonStyle(btn_CtrlLow)                           'Set button control style (theme)

        btn_CtrlHigh.Font = GlobConst.CtrlButtonFont
        btn_CtrlLow.Font = GlobConst.CtrlButtonFont

        '=============================================================================================
        'Create and initialize timers that will move the data panel
        '=============================================================================================

        tmr_MoveDataPanelUp = New Timer
        ' These are Windows Forms timers, which start disabled. Nothing here starts them.
        AddHandler tmr_MoveDataPanelUp.Tick, AddressOf handler_MoveDataPanelUp_Tick

        tmr_MoveDataPanelDown = New Timer
        AddHandler tmr_MoveDataPanelDown.Tick, AddressOf handler_MoveDataPanelDown_Tick

#Region "Initialize LOCAL Variables (both FIRST TIME and subsequents)"
        'Initialize LOCAL Variables (both FIRST TIME and subsequents)
        Dim sp_HaveWarnedUserAboutChangesToTpi As Boolean = False                                               'Keep track if we have warned user about Scores data update
#End Region
#Region "Populate GLOBAL (old) and LOCAL (new) arrays wwNumHeats() and wwNumUsedTextBoxLines(,) (for FIRST TIME and subsequents)"
        'Set|Re-set the LOCAL and GLOBAL NUMBER of HEAT values
        ReDim wwNumHeats(Comp.TotNumSessions)                               'Session Worker Work Array: Size of array based on total number of sessions
        ' Only the first load copies heat counts from Comp.NumHeats. Later loads read the per-form
        ' working copy (ApNumHeats or ArNumHeats), so heat changes made after the first load are
        ' not picked up here. The TPI warning below exists for that case.
        If FirstTime = True Then
            'Coming in for the first time, so update from Main Program
            For i = 1 To Comp.TotNumSessions                        'Setup Session Worker Work Array: write all values for every SessionNum in array
                'Session Worker Work Array: assign individual array values from Main Program
                wwNumHeats(i) = Comp.NumHeats(i)
                'Also need to update the working copy within Comp.vb(), for the next call of First Time
                If FormType = "AP" Then Comp.ApNumHeats(i) = wwNumHeats(i)
                If FormType = "AR" Then Comp.ArNumHeats(i) = wwNumHeats(i)
            Next i
        ElseIf FirstTime = False Then
            'Coming in NOT for the first time, so update from working copy within Comp.vb()
            For i = 1 To Comp.TotNumSessions                        'Setup Session Worker Work Array: write all values for every SessionNum in array
                'Session Worker Work Array: assign individual array values by copying from the working copy within Comp.vb()
                If FormType = "AP" Then wwNumHeats(i) = Comp.ApNumHeats(i)
                If FormType = "AR" Then wwNumHeats(i) = Comp.ArNumHeats(i)
            Next i
        End If

        'Set|Re-set the LOCAL and GLOBAL maximum arrays
        'Find largest MaxNumHeats
        MaxNumHeats = 0
        For i = 1 To Comp.TotNumSessions
            ' The maximum covers every session, including semi-finals and finals. With
            ' TotNumSessions 0 it stays 0.
            If MaxNumHeats < wwNumHeats(i) Then MaxNumHeats = wwNumHeats(i)
        Next i


        'Set LOCAL wwNumUsedTextBoxLines() arrays
        'Double array that keeps track of number of non-blank (used) lines in each individual heat
        ReDim wwNumUsedTextBoxLines(Comp.TotNumSessions, MaxNumHeats)                       'Redefine Session Worker Work Array: Size of array based on total number of sessions
        If FirstTime = True Then
            'Coming in for the first time, so update from Main Program
            For i = 1 To Comp.TotNumSessions
                ' Comp.NumHeats(i) equals the wwNumHeats(i) just copied above, so j stays within
                ' the MaxNumHeats bound.
                For j = 1 To Comp.NumHeats(i)
                    wwNumUsedTextBoxLines(i, j) = Comp.NumLines(i, j)                           'Session Worker Work Array: assign individual array values from Main Program
                    'Also need to update the working copy within Comp.vb(), for the next call of First Time
                    If FormType = "AP" Then Comp.ApNumLines(i, j) = wwNumUsedTextBoxLines(i, j)
                    If FormType = "AR" Then Comp.ArNumLines(i, j) = wwNumUsedTextBoxLines(i, j)
                Next j
            Next i
        ElseIf FirstTime = False Then
            'Coming in NOT for the first time, so update from working copy within Comp.vb()
            For i = 1 To Comp.TotNumSessions
                ' wwNumHeats(i) comes from the same working copy that set MaxNumHeats. So j never
                ' exceeds the second bound of wwNumUsedTextBoxLines.
                For j = 1 To wwNumHeats(i)
                    If FormType = "AP" Then wwNumUsedTextBoxLines(i, j) = Comp.ApNumLines(i, j) 'SessionSheet Browser Work Array: copy all values into SSBWA
                    If FormType = "AR" Then wwNumUsedTextBoxLines(i, j) = Comp.ArNumLines(i, j) 'SessionSheet Browser Work Array: copy all values into SSBWA
                Next j
            Next i
        End If
#End Region

#Region "Set MAX value for subsegment worker array and write needed sizes for newly created array(s)"
        If FirstTime = True Then
            'If coming in for the first time:
            'Set MaxNumLines
            MaxNumLines = 0                                                              'Find largest MaxNumLines
            For i = 1 To Comp.TotNumSessions                                            'Loop through each session
                For j = 1 To Comp.NumHeats(i)                                           'Loop through each heat
                    ' This maximum spans all sessions, semi-finals and finals. The separate Ses,
                    ' SF and Fin maxima are worked out below.
                    If MaxNumLines < Comp.NumLines(i, j) Then MaxNumLines = Comp.NumLines(i, j) 'If greater than previous stored, set as new max
                Next j                                                                   'Consider next heat in session (if any)
            Next i                                                                       'Consider next session (if any)
            'Store MaxNumLines to memory
            If FormType = "AP" Then Comp.ApMaxNumLines = MaxNumLines
            If FormType = "AR" Then Comp.ArMaxNumLines = MaxNumLines
        ElseIf FirstTime = False Then
            'If coming in NOT for the first time:
            'Set MaxNumLines (we will use this value below)
            If FormType = "AP" Then MaxNumLines = Comp.ApMaxNumLines
            If FormType = "AR" Then MaxNumLines = Comp.ArMaxNumLines
        End If
#End Region

#Region "Semi-Final(s) And Final(s) - Part A - Set Maximum values for Controls and Arrays"

        'Set|Re-set the LOCAL and GLOBAL NUMBER of HEAT values
        If FirstTime = True Then
            '-------------------------------------------------------------------------------------
            'SES - Set MaxNumLinesSes (range is obviously different due to semi and final)
            MaxNumLinesSes = 0                                  'Initialize|reset

            ' Only regular sessions 1 to NumSessions count here. Semi-finals follow at
            ' NumSessions+1 and finals after them. Example: NumSessions 3, NumSemiFinals 2 and
            ' NumFinals 1 put the semi-finals at 4 and 5 and the final at 6.
            For i = 1 To Comp.NumSessions                       'Loop through each session
                For j = 1 To Comp.NumHeats(i)                   'Loop through each heat
                    If MaxNumLinesSes < Comp.NumLines(i, j) Then MaxNumLinesSes = Comp.NumLines(i, j)
                Next j
            Next i
            'Store MaxNumLinesSes to memory
            If FormType = "AP" Then Comp.ApMaxNumLinesSes = MaxNumLinesSes
            If FormType = "AR" Then Comp.ArMaxNumLinesSes = MaxNumLinesSes

            '-------------------------------------------------------------------------------------
            'SF - Set MaxNumLinesSF (range is obviously different due to semi and final)
            If Comp.hasSemiFinal = True Then
                MaxNumLinesSF = 0                               'Initialize|reset

                ' With NumSemiFinals 0 this loop does not run.
                For i = Comp.NumSessions + 1 To Comp.NumSessions + Comp.NumSemiFinals     'Loop through each semi-final
                    For j = 1 To Comp.NumHeats(i)               'Loop through each heat
                        If MaxNumLinesSF < Comp.NumLines(i, j) Then MaxNumLinesSF = Comp.NumLines(i, j)
                    Next j
                Next i
            End If
            'Store MaxNumLinesSF to memory
            If FormType = "AP" Then Comp.ApMaxNumLinesSF = MaxNumLinesSF
            If FormType = "AR" Then Comp.ArMaxNumLinesSF = MaxNumLinesSF

            '-------------------------------------------------------------------------------------
            'Fin - Set MaxNumLinesFin (range is obviously different due to semi and final)
            If Comp.hasFinal = True Then
                MaxNumLinesFin = 0                              'Initialize|reset

                ' Finals start right after the last semi-final. Example: 3 sessions and 2
                ' semi-finals put the first final at 7 when NumSemiFinals... at index 6.
                For i = Comp.NumSessions + Comp.NumSemiFinals + 1 To Comp.NumSessions + Comp.NumSemiFinals + Comp.NumFinals     'Loop through each final
                    For j = 1 To Comp.NumHeats(i)                                                                           'Loop through each heat
                        If MaxNumLinesFin < Comp.NumLines(i, j) Then MaxNumLinesFin = Comp.NumLines(i, j)
                    Next j
                Next i
            End If
            'Store MaxNumLinesFin to memory
            If FormType = "AP" Then Comp.ApMaxNumLinesFin = MaxNumLinesFin
            If FormType = "AR" Then Comp.ArMaxNumLinesFin = MaxNumLinesFin
            '-------------------------------------------------------------------------------------

        ElseIf FirstTime = False Then
            If FormType = "AP" Then MaxNumLinesSes = Comp.ApMaxNumLinesSes
            If FormType = "AR" Then MaxNumLinesSes = Comp.ArMaxNumLinesSes

            ' With no semi-finals MaxNumLinesSF is not read back and keeps its default of 0. The
            ' same holds for MaxNumLinesFin when hasFinal is False.
            If Comp.hasSemiFinal = True Then
                If FormType = "AP" Then MaxNumLinesSF = Comp.ApMaxNumLinesSF
                If FormType = "AR" Then MaxNumLinesSF = Comp.ArMaxNumLinesSF
            End If

            If Comp.hasFinal = True Then
                If FormType = "AP" Then MaxNumLinesFin = Comp.ApMaxNumLinesFin
                If FormType = "AR" Then MaxNumLinesFin = Comp.ArMaxNumLinesFin
            End If
        End If

#End Region
#Region "Set Array Dimensions"

        'Set up an array to hold the Alphabet (for the case when you are doing the Regular Final(s))
        ReDim FinalLetter(wwNumHeats(SpFirstSession))                               'Dimension the array to hold the alphabet (with size depending upon number of heats)
        Dim cTemp As Integer = Asc("A")                                             'Initialize the character to be the letter A and find it's numeric value for counting purposes
        For k = 1 To wwNumHeats(SpFirstSession)                                     'kth loop: Set the kth value in the array to be the "kth" letter of the alphabet
            FinalLetter(k) = Chr(cTemp)                                             'Set the kth letter
            cTemp = cTemp + 1                                                       'Increment cTemp by 1, on each loop
        Next k

        'Set up an array to hold the Reverse order Alphabet (for the case when you are doing all of the Other Final(s)
        ReDim FinalLetterR(wwNumHeats(SpFirstSession))                              'Dimension the array to hold the alphabet in reverse order
        cTemp = Asc("A")                                                            'Value to start loop from
        For k = wwNumHeats(SpFirstSession) To 1 Step -1                             'kth loop: Set the kth value in the array to be the "kth" letter of the alphabet
            FinalLetterR(k) = Chr(cTemp)                                            'Set the kth letter
            cTemp = cTemp + 1                                                       'Increment cTemp by 1, on each loop
        Next k
#End Region

        ' The order matters: the drop-down values are created and the combo boxes populated before
        ' any SelectedIndex is set further down.
        Call ConfigureCtrlPanel()
        CreateDistributionDropDownValues()
        Call PopulateDistributionComboBoxs()
        Call CreateLables()

        'Redefine arrays
        Select Case FormType                                                                    'Arena Party (AP) or Assistant Referee (AR)?
            Case "AP"
                ' The third dimension has bounds 0 to 1. Sessions and heats use 1-based indexes,
                ' and index 0 stays unused.
                ReDim tbox_Team(Comp.TotNumSessions, MaxNumHeats, 1)                            'Redefine array for the number of sessions, heats and up to two persons
            Case "AR"
                ReDim tbox_Team(Comp.TotNumSessions, MaxNumHeats, 1)                            'Redefine array for the number of sessions, heats and up to two persons
        End Select

        'If this is the form is being loaded for the first time...
        If FirstTime = True Then               'Set to First Time Defaults
            ' First-time defaults: Normal line counts and no fill choice. The same -1 values are
            ' written to Comp below, so the next load restores this blank selection.
            rbtn_NormalSes.Checked = True
            rbtn_NormalSF.Checked = True
            rbtn_NormalFin.Checked = True
            cbox_1stPopulateSes.SelectedIndex = -1
            cbox_1stPopulateSF.SelectedIndex = -1
            cbox_1stPopulateFin.SelectedIndex = -1
            cbox_2ndPopulateSes.SelectedIndex = -1
            cbox_2ndPopulateSF.SelectedIndex = -1
            cbox_2ndPopulateFin.SelectedIndex = -1

            Select Case FormType
                Case "AP"
                    'Store to memory Arena Party (AP) defaults
                    Comp.ApDistSesNormal = -1
                    Comp.ApDistSesDouble = -1
                    Comp.ApDistSFNormal = -1
                    Comp.ApDistSFDouble = -1
                    'Stored to memory Arena Party (AP) defaults
                    Comp.ApDistFinNormal = -1
                    Comp.ApDistFinDouble = -1
                Case "AR"
                    'Store to memory Assistant Refereee (AR) defaults
                    Comp.ArDistSesNormal = -1
                    Comp.ArDistSesDouble = -1
                    Comp.ArDistSFNormal = -1
                    Comp.ArDistSFDouble = -1
                    'Stored to memory Assistant Refereee (AR) defaults
                    Comp.ArDistFinNormal = -1
                    Comp.ArDistFinDouble = -1
            End Select
        End If

        'If this is the NOT form's first time being loaded, then...
        'Determine if the scores (from the Score Sheets Online) have (or have not) been updated, if so, then...
        Dim sp_WarnUserAboutTpiUpdates As Boolean
        If FirstTime = False Then
            'read (Dim) Distribution
            '-----------------------------------------------
            'read (Dim) number of lines in the heats
            Select Case FormType
                Case "AP"
                    ' The stored value is "Normal", "Double" or anything else, which goes to the
                    ' line-count combo box as text. An empty stored string also lands in Case Else
                    ' and sets the combo text to empty.
                    Select Case Comp.ApLinesSes
                        Case "Normal" : rbtn_NormalSes.Checked = True
                        Case "Double" : rbtn_DoubleSes.Checked = True
                        Case Else : cbox_NumLinesSes.Text = Comp.ApLinesSes
                    End Select
                    Select Case Comp.ApLinesSF
                        Case "Normal" : rbtn_NormalSF.Checked = True
                        Case "Double" : rbtn_DoubleSF.Checked = True
                        Case Else : cbox_NumLinesSF.Text = Comp.ApLinesSF
                    End Select
                    Select Case Comp.ApLinesFin
                        Case "Normal" : rbtn_NormalFin.Checked = True
                        Case "Double" : rbtn_DoubleFin.Checked = True
                        Case Else : cbox_NumLinesFin.Text = Comp.ApLinesFin
                    End Select
                Case "AR"
                    Select Case Comp.ArLinesSes
                        Case "Normal" : rbtn_NormalSes.Checked = True
                        Case "Double" : rbtn_DoubleSes.Checked = True
                        Case Else : cbox_NumLinesSes.Text = Comp.ArLinesSes
                    End Select
                    Select Case Comp.ArLinesSF
                        Case "Normal" : rbtn_NormalSF.Checked = True
                        Case "Double" : rbtn_DoubleSF.Checked = True
                        Case Else : cbox_NumLinesSF.Text = Comp.ArLinesSF
                    End Select
                    Select Case Comp.ArLinesFin
                        Case "Normal" : rbtn_NormalFin.Checked = True
                        Case "Double" : rbtn_DoubleFin.Checked = True
                        Case Else : cbox_NumLinesFin.Text = Comp.ArLinesFin
                    End Select
            End Select
            '-----------------------------------------------
            'read (Dim) DistributionUse
            Select Case FormType
                Case "AP"
                    ' SelectedIndex must be -1 or below the item count, otherwise the ComboBox
                    ' throws. The combo boxes are filled by PopulateDistributionComboBoxs above,
                    ' so that call must stay ahead of this restore.
                    cbox_1stPopulateSes.SelectedIndex = Comp.ApDistSesNormal
                    cbox_1stPopulateSF.SelectedIndex = Comp.ApDistSFNormal
                    cbox_1stPopulateFin.SelectedIndex = Comp.ApDistFinNormal
                    cbox_2ndPopulateSes.SelectedIndex = Comp.ApDistSesDouble
                    cbox_2ndPopulateSF.SelectedIndex = Comp.ApDistSFDouble
                    cbox_2ndPopulateFin.SelectedIndex = Comp.ApDistFinDouble
                Case "AR"
                    cbox_1stPopulateSes.SelectedIndex = Comp.ArDistSesNormal
                    cbox_1stPopulateSF.SelectedIndex = Comp.ArDistSFNormal
                    cbox_1stPopulateFin.SelectedIndex = Comp.ArDistFinNormal
                    cbox_2ndPopulateSes.SelectedIndex = Comp.ArDistSesDouble
                    cbox_2ndPopulateSF.SelectedIndex = Comp.ArDistSFDouble
                    cbox_2ndPopulateFin.SelectedIndex = Comp.ArDistFinDouble
            End Select
            '-----------------------------------------------
            'Finally, read (Dim) names (read AP | AR into tbox_Team(,,) text boxes)
            Select Case FormType
                Case "AP"
                    For i = 1 To Comp.TotNumSessions                                                            'Loop through each session
                        For j = 1 To wwNumHeats(i)                                                              'Loop through each heat
                            ' Only the first wwNumUsedTextBoxLines(i, j) boxes of a heat get a
                            ' stored name. Any further boxes keep whatever text they already hold.
                            For k = 1 To wwNumUsedTextBoxLines(i, j)                                            'Loop through all textboxes with content
                                tbox_Team(i, j, k).Text = Comp.AP(i, j, k)
                            Next k
                        Next j
                    Next i
                Case "AR"
                    For i = 1 To Comp.TotNumSessions                                                            'Loop through each session
                        For j = 1 To wwNumHeats(i)                                                              'Loop through each heat
                            For k = 1 To wwNumUsedTextBoxLines(i, j)                                            'Loop through all textboxes with content
                                tbox_Team(i, j, k).Text = Comp.AR(i, j, k)
                            Next k
                        Next j
                    Next i
            End Select
        End If

#Region "Warn user if underlying TPI Data(Distribution|DistributionUse|Names) has been updated (so might want to reUpdate form)"
        Select Case FormType
            Case "AP" : sp_WarnUserAboutTpiUpdates = Comp.ApWarnUserAboutTpiUpdates
            Case "AR" : sp_WarnUserAboutTpiUpdates = Comp.ArWarnUserAboutTpiUpdates
        End Select

        ' The stored flag is cleared and the comp file written before the message is shown. The
        ' warning then appears once per raised flag, even if the program ends while the box is
        ' open. The local copy still holds True, so the message below is shown this time.
        If FormType = "AP" Then
            If sp_WarnUserAboutTpiUpdates = True Then
                Comp.ApWarnUserAboutTpiUpdates = False
                WriteCompFile(sp_CompFileName)
            End If
        End If

        If FormType = "AR" Then
            If sp_WarnUserAboutTpiUpdates = True Then
                Comp.ArWarnUserAboutTpiUpdates = False
                WriteCompFile(sp_CompFileName)
            End If
        End If

        Dim sp_FormLitDesc As String
        If sp_WarnUserAboutTpiUpdates = True Then
            If FormType = "AP" Then sp_FormLitDesc = "Arena Party"
            If FormType = "AR" Then sp_FormLitDesc = "Assistant Referees"

            Dim ww_Title As String
            Dim ww_Msg1, ww_Msg2, ww_Msg3, ww_Msg4 As String

            ww_Title = "Underlying Information may have Changed"

            ww_Msg1 = "The information the " & sp_FormLitDesc & " depends on " & _
                      "(the number of heats and lines or the content of the " & _
                      "lines from the Online Score Sheets) may have been altered." & vbNewLine & vbNewLine

            ww_Msg2 = "As a consequence of this you may want to recreate or refresh the " & _
                      sp_FormLitDesc & " from the updated Online Score Sheets." & vbNewLine & vbNewLine

            ww_Msg3 = "If the number of heats or lines has changed you may want to " & _
                      "press the 'Reset Heats & Lines' button." & vbNewLine & vbNewLine

            ww_Msg4 = "If the content of the lines have changed you may also want to " & _
                      "redistribute or update manually."

            Call gpMsgBox(ww_Msg1 & ww_Msg2 & ww_Msg3 & ww_Msg4, ww_Title, gpMsgBoxButtons.OK, gpMsgBoxIcon.Information, 1)
        End If
#End Region
        '=============================================================================================
        'Initialize Data and Control Panels
        '=============================================================================================
        Call InitializeMainFormsMainPanels(Me, Me.pnl_FormHeader, Me.pnl_FormCtrl, Me.pnl_FormData)

        '-------------------------------------------------
        'Main Program
        '-------------------------------------------------
        Me.ControlBox = False
        ' Minimizing first turns the Maximized assignment into a real state change. The child is
        ' then laid out maximized even if it already held that state.
        Me.WindowState = FormWindowState.Minimized
        Me.WindowState = FormWindowState.Maximized

        'Set label that reflects that this form is NOT loading anymore
        sp_FormIsLoading(FormNum) = False
        SendMessage(MyMdiClient.Handle, WM_SETREDRAW, True, 0)              'Enable redrawing
        MyMdiClient.Refresh()

        '-------------------------------------------------
        'Development Aid
        '-------------------------------------------------
        DumpControlCoordinates()
    End Sub
#End Region

#Region "    Form_Activated"
    Private Sub frm_Worker_Activated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Activated
        '----------------------------------------------------------
        'Set ActiveFormNum to this form's FormNum and set Main Menu Item Status
        '----------------------------------------------------------
        sp_ActiveFormNum = FormNum
        Call M11.F0.UpdateMainMenuItems9()

        '-------------------------------------------------
        If tpAutoTest = True Then spDumpWhenBroughtToFront = False
        '-------------------------------------------------
        'Kick off special pause  following a form close for the Rebuilding of Other panels
        spSuppressRebuildOfPanels = False

        If tpAutoTest = True Then
            ' This runs only under tpAutoTest. Each activation overwrites the file with this
            ' FormNum as a sign that the form has opened.
            Using sw As New IO.StreamWriter("D:\AutoTestTemp\ThisFormHasOpened.txt", False) 'True to append to an existing file; false to overwrite file
                sw.WriteLine(FormNum)
            End Using
        End If
    End Sub
#End Region

End Class
