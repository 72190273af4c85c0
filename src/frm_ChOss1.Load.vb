' Prepares the form for editing the draw of each session: it sizes the form inside F0, loads
' language-dependent text, writes a multi-font instruction block into rtbox_Info, works out which
' sessions already have a draw or results, builds the session, heat and row controls, lays them
' out top to bottom, and finally validates the data. Order matters. ApplyLanguage must set
' ButtonWord and the Msg1 pieces before the message is assembled and before DefineButtons builds
' button captions. ReDimPreserveControls must size the control arrays before DefineButtons writes
' index 0 and before CCR fills rows 1 to MaxUsedControlRows. Load ends by clicking the first
' session button and reporting Errors(0) and Warnings(0).
Option Explicit On

Partial Public Class frm_ChOss1
    Inherits System.Windows.Forms.Form

#Region "Variables"

    'Heat Panel

    'Define Line Row Controls

#End Region


    ''' <summary>
    ''' Runs once when the form loads. If validation finds errors it returns early, so the warning
    ''' message is not shown in that case.
    ''' </summary>
    Private Sub frm_ChOss1_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim I As Integer

        'Position the form on the screen
        Me.WindowState = FormWindowState.Normal
        Me.Location = New Point(10, 10)
        ' The form sits at (10,10) and is 20 pixels smaller than F0's client area in each
        ' direction, which leaves a 10 pixel margin on every side; for example, a 1280x800 client
        ' area gives a 1260x780 form.
        Me.Height = F0.ClientRectangle.Height - 20
        Me.Width = F0.ClientRectangle.Width - 20


        ' Must run first: the message assembly and DefineButtons below read the text and
        ' ButtonWord that this sets.
        ApplyLanguage()

        ReDim PendingUpdatesInUnit(3)
        ' Both arrays are sized by the heat count of the last session,
        ' ChOss.NumHeats(Comp.TotNumSessions), so they have indices 0 to that count.
        ReDim PendingUpdatesInFinal(ChOss.NumHeats(Comp.TotNumSessions))
        ReDim RecalcFinal(ChOss.NumHeats(Comp.TotNumSessions))

        Msg1L1 = Msg1L1 + vbCrLf + vbCrLf

        ' Each middle line places three columns of text separated by four tabs, and the first and
        ' fifth parts are followed by a blank line.
        Msg1L2 = Msg1L2a & vbTab & vbTab & vbTab & vbTab & Msg1L2b & vbTab & vbTab & vbTab & vbTab & Msg1L2c & vbCrLf
        Msg1L3 = Msg1L3a & vbTab & vbTab & vbTab & vbTab & Msg1L3b & vbTab & vbTab & vbTab & vbTab & Msg1L3c & vbCrLf
        Msg1L4 = vbTab & vbTab & vbTab & vbTab & vbTab & Msg1L4a & vbCrLf & vbCrLf
        Msg1L5 = Msg1L5 + vbCrLf + vbCrLf

        Msg1L6 = Msg1L6
        ' Start tracks the insertion point as a running sum of the lengths already written, so
        ' each piece is appended after the previous one with its own font.
        Dim Start As Integer = 0

        With rtbox_Info
            .BackColor = Me.BackColor
            .BorderStyle = BorderStyle.FixedSingle

            .Clear()

            .SelectionFont = New Font("Arial", 12, FontStyle.Bold Or FontStyle.Italic)
            .Select(Start, 0)
            .SelectedText = Msg1L1

            Start = Start + Msg1L1.Length
            .SelectionFont = New Font("Arial", 10, FontStyle.Regular)
            .Select(Start, 0)
            .SelectedText = Msg1L2

            Start = Start + Msg1L2.Length
            .SelectionFont = New Font("Arial", 10, FontStyle.Regular)
            .Select(Start, 0)
            .SelectedText = Msg1L3

            Start = Start + Msg1L3.Length
            .SelectionFont = New Font("Arial", 10, FontStyle.Regular)
            .Select(Start, 0)
            .SelectedText = Msg1L4

            Start = Start + Msg1L4.Length
            .SelectionFont = New Font("Arial", 10, FontStyle.Regular)
            .Select(Start, 0)
            .SelectedText = Msg1L5

            Start = Start + Msg1L5.Length
            ' The last piece is written in bold italic red so it stands out from the regular text
            ' above it.
            .SelectionFont = New Font("Arial", 12, FontStyle.Bold Or FontStyle.Italic)
            .SelectionColor = Color.Red
            .Select(Start, 0)
            .SelectedText = Msg1L6
        End With

        ' With two finals the last session is left out of the display; for example, TotNumSessions
        ' = 5 and NumFinals = 2 gives 4. A value above 2 only shows the message and leaves
        ' NumSessionsToDisplay unchanged.
        If Comp.NumFinals < 2 Then
            NumSessionsToDisplay = Comp.TotNumSessions
        ElseIf Comp.NumFinals = 2 Then
            NumSessionsToDisplay = Comp.TotNumSessions - 1
        Else
            MsgBox("Internal Error!")
        End If

        ' These must be sized before FindSessionStatus, which fills indices 1 to
        ' Comp.TotNumSessions.
        ReDim SessionPopulated(Comp.TotNumSessions)
        ReDim SessionHavePoints(Comp.TotNumSessions)

        FindSessionStatus()

        CreateSHButtons()
        CreateHeatPanel()
        CreateHeatButtons()

        'Create a set of empty controls
        ReDimPreserveControls()
        ' Runs after ReDimPreserveControls because it writes index 0 of the resized control
        ' arrays.
        DefineButtons()

        'Set collection of screen positions to beginning
        YY = MarginYY
        ' Resetting both positions to the margins makes CCR start placing rows from the top.
        YYY = MarginYYY

        'Call subroutine that will create the rows of controls
        For I = 1 To MaxUsedControlRows
            ' Builds one row of controls for each index, from 1 to MaxUsedControlRows.
            CCR(I)
        Next I

        lbl_Heading.Location = New Point(10, 20)

        ' Controls are stacked downwards: the heading is at y = 20, the info box 20 pixels below
        ' the heading, pnl_SHBP 20 below the info box and pnl_Heat 10 below pnl_SHBP.
        rtbox_Info.Location = New Point(10, lbl_Heading.Location.Y + lbl_Heading.Height + 20)
        rtbox_Info.Width = 800
        rtbox_Info.Height = 195

        pnl_SHBP.Location = New Point(MarginXX, rtbox_Info.Location.Y + rtbox_Info.Height + 20)
        ' The panel spans the client width minus MarginXX on both sides.
        pnl_SHBP.Width = Me.ClientRectangle.Width - MarginXX - MarginXX
        RePosSHBP()

        ' This placement comes after RePosSHBP, so it uses pnl_SHBP's height as it stands after
        ' that call.
        pnl_Heat.Location = New Point(MarginXX, pnl_SHBP.Location.Y + pnl_SHBP.Height + 10)
        pnl_Heat.Width = Me.ClientRectangle.Width - MarginXX - MarginXX

        'The btn_Save will be at the top right of the screen on this form
        'The btn_Close button will be located below btn_Save
        btn_Save.Location = New Point(rtbox_Info.Location.X + rtbox_Info.Width + 20, rtbox_Info.Location.Y)
        btn_Save.Height = 30
        btn_Close.Location = New Point(btn_Save.Location.X, btn_Save.Location.Y + btn_Save.Height + 20)
        btn_Close.Height = 30

        lbl_Session.AutoSize = True
        lbl_Heat.AutoSize = True
        lbl_Session.Location = New Point(rtbox_Info.Location.X + rtbox_Info.Width + 20, btn_Close.Location.Y + btn_Close.Height + 20)
        lbl_Heat.Location = New Point(rtbox_Info.Location.X + rtbox_Info.Width + 20, lbl_Session.Location.Y + lbl_Session.Height + 10)

        ' Y is used as the button width (250), Height as the button height (23) and Font as the
        ' vertical gap (12). For example, AddNewTPI at y = 70 puts AddExistingTPI at 105, AddHeat
        ' at 140, DelHeat at 175, AddLine at 210 and DelLine at 245.
        Dim X, Y, Height, Font As Integer
        X = btn_Save.Location.X + btn_Save.Width + 20
        Y = 250
        Height = 23
        Font = 12
        btn_RenameTPI.Location = New Point(X, 35)
        btn_RenameTPI.Size = New Size(Y, Height)

        btn_AddNewTPI.Location = New Point(X, 70)
        btn_AddNewTPI.Size = New Size(Y, Height)
        btn_AddExistingTPI.Location = New Point(X, btn_AddNewTPI.Location.Y + btn_AddNewTPI.Height + Font)
        btn_AddExistingTPI.Size = New Size(Y, Height)
        btn_AddHeat.Location = New Point(X, btn_AddExistingTPI.Location.Y + btn_AddExistingTPI.Height + Font)
        btn_AddHeat.Size = New Size(Y, Height)
        btn_DelHeat.Location = New Point(X, btn_AddHeat.Location.Y + btn_AddHeat.Height + Font)
        btn_DelHeat.Size = New Size(Y, Height)
        btn_AddLine.Location = New Point(X, btn_DelHeat.Location.Y + btn_DelHeat.Height + Font)
        btn_AddLine.Size = New Size(Y, Height)
        btn_DelLine.Location = New Point(X, btn_AddLine.Location.Y + btn_AddLine.Height + Font)
        btn_DelLine.Size = New Size(Y, Height)


        ' The text is set before the click so that it is already in place when the first session
        ' button's click handler runs.
        newSpecificText(1) = "- No updates can be made in a session (including semi-finals and finals) if that particular session has started."
        btn_Session(1).PerformClick()

        'Check the data to see if we have any issues
        ValidateAllData()
        ' Index 0 of Errors and Warnings is used as a flag for the whole data set.
        If CBool(Errors(0)) Then
            MsgBox("Your data is invalied. Please verify.")
            Exit Sub
        End If
        If CBool(Warnings(0)) Then
            MsgBox("Please note! You have data that is not recomended to use. Consider correcting.")
        End If
    End Sub


    Private Sub frm_ChOss1_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown

    End Sub


#Region "Individual Subroutines"
    ''' <summary>
    ''' Chooses text by Comp.Type. A type other than "Ind", "Pair" or "Team" leaves the
    ''' type-specific values as they were.
    ''' </summary>
    Private Sub ApplyLanguage()
        Select Case Comp.Type
            Case Is = "Ind"
                lbl_Heading.Text = txtF21T111
                ButtonWord = txtComT021
                TpiUnitP = txtComT031
                btn_AddNewTPI.Text = txtF21T121
            Case Is = "Pair"
                lbl_Heading.Text = txtF21T112
                ButtonWord = txtComT022
                TpiUnitP = txtComT032
                btn_AddNewTPI.Text = txtF21T122
            Case Is = "Team"
                lbl_Heading.Text = txtF21T113
                ButtonWord = txtComT023
                TpiUnitP = txtComT033
                btn_AddNewTPI.Text = txtF21T123
        End Select
        Me.Text = txtF21T101
        btn_Save.Text = txtComT001
        btn_Close.Text = txtComT002
        ' These captions are built from the ButtonWord chosen in the Select above, so the Select
        ' must run first.
        btn_RenameTPI.Text = "Rename a " + ButtonWord
        btn_AddNewTPI.Text = "Add a new " + ButtonWord
        btn_AddExistingTPI.Text = "Add a previously deleted " + ButtonWord + " to this Session"
        btn_AddHeat.Text = "Add a new empty Heat"
        btn_DelHeat.Text = "Delete this empty Heat"
        btn_AddLine.Text = "Add a new Line to this Heat"
        btn_DelLine.Text = "Delete a Line from this Heat"

        'Label 1
        Msg1L1 = txtF21T311
        'Label 2
        Msg1L2a = txtF21T325
        Msg1L2c = txtF21T324
        'Label 3
        Msg1L3a = txtF21T335
        Msg1L3c = txtF21T334
        'Label 5
        Msg1L5 = txtF21T351
        'Label 6
        Msg1L6 = txtF21T352

        ' Only the middle column and the fourth line depend on the competition type; the other
        ' message parts were set above for every type.
        Select Case Comp.Type
            Case Is = "Ind"
                Msg1L2b = txtF21T321
                Msg1L3b = txtF21T331
                Msg1L4a = txtF21T341
            Case Is = "Pair"
                Msg1L2b = txtF21T322
                Msg1L3b = txtF21T332
                Msg1L4a = txtF21T342
            Case Is = "Team"
                Msg1L2b = txtF21T323
                Msg1L3b = txtF21T333
                Msg1L4a = txtF21T343
        End Select

    End Sub

    ''' <summary>
    ''' Scans every heat and line of each session. A session counts as populated if any line has a
    ''' non-empty Draw, and as having points if any race entry for any line is non-empty.
    ''' </summary>
    Private Sub FindSessionStatus()
        'Determine which Sessions have been populated and which Sessions have had scores entered
        Dim Session, Heat, Line, Race As Integer
        Dim NumLines, NumRaces As Integer

        For Session = 1 To Comp.TotNumSessions
            SessionPopulated(Session) = False
            SessionHavePoints(Session) = False
            For Heat = 1 To ChOss.NumHeats(Session)
                NumLines = ChOss.NumLines(Session, Heat)
                NumRaces = ChOss.NumRaces(Session, Heat)
                For Line = 1 To NumLines
                    If ChOss.Draw(Session, Heat, Line) <> "" Or ChOss.Draw(Session, Heat, Line) <> vbNullString Then
                        SessionPopulated(Session) = True
                    End If
                    For Race = 1 To NumRaces
                        ' RRE is indexed as (Session, Heat, Race, Line), with Race before Line.
                        If ChOss.RRE(Session, Heat, Race, Line) <> "" Or ChOss.RRE(Session, Heat, Race, Line) <> vbNullString Then
                            SessionHavePoints(Session) = True
                        End If
                    Next Race
                Next Line
            Next Heat
        Next Session

        ' Finds the first session from 1 to Comp.NumSessions with no points, which is a narrower
        ' range than the TotNumSessions loop above. If every session in that range has points, the
        ' result is NumSessions + 1; for example, NumSessions = 3 with sessions 1 and 2 scored
        ' gives 3, and with all three scored gives 4.
        FirstNotStartedSession = 0
        For Session = 1 To Comp.NumSessions
            If SessionHavePoints(Session) = False Then
                FirstNotStartedSession = Session
                Exit For
            End If
        Next Session
        If FirstNotStartedSession = 0 Then
            FirstNotStartedSession = Comp.NumSessions + 1
        End If

    End Sub

    ''' <summary>
    ''' Preserve keeps the controls already stored while resizing each array to MaxUsedControlRows,
    ''' so indices 0 to MaxUsedControlRows are valid.
    ''' </summary>
    Private Sub ReDimPreserveControls()
        'Allow enough room so that there are no index out of bounds exceptions

        ReDim Preserve pnl_TPIName(MaxUsedControlRows)
        ReDim Preserve lbl_LineNum(MaxUsedControlRows)
        ReDim Preserve btn_DelTPI(MaxUsedControlRows)
        ReDim Preserve btn_MoveTPItoHeat(MaxUsedControlRows)
        ReDim Preserve btn_CancelMoveTPItoHeat(MaxUsedControlRows)
        ReDim Preserve lbl_MoveToHeatLeadText(MaxUsedControlRows)
        ReDim Preserve cbox_NewHeatNum(MaxUsedControlRows)
        ReDim Preserve btn_MoveTPItoLine(MaxUsedControlRows)
        ReDim Preserve btn_CancelMoveTPItoLine(MaxUsedControlRows)
        ReDim Preserve lbl_MoveToLineLeadText(MaxUsedControlRows)
        ReDim Preserve cbox_NewLineNum(MaxUsedControlRows)
        ReDim Preserve lbl_TPIName(MaxUsedControlRows)

    End Sub


    ''' <summary>
    ''' Measures the width of each caption by creating a temporary AutoSize control at index 0,
    ''' adding it to the form so that its size is calculated, reading Width, then removing and
    ''' disposing of it. Index 0 is only used for this measurement.
    ''' </summary>
    Private Sub DefineButtons()
        ButtonTextDelete = "Delete this " & ButtonWord
        ButtonTextAdd = "Add new " & ButtonWord & " to this Heat"
        ButtonTextMoveToHeat = "Move this " & ButtonWord & " to another Heat"
        ButtonTextMoveToLine = "Move this " & ButtonWord & " to another Line"

        lbl_LineNum(0) = New Label
        lbl_LineNum(0).Location = New Point(1, 1)
        lbl_LineNum(0).Font = New Font("Arial", FontSizeLineNum)
        lbl_LineNum(0).AutoSize = True
        lbl_LineNum(0).Text = "Line 88"
        Me.Controls.Add(lbl_LineNum(0))
        LengthLabelLineNum = lbl_LineNum(0).Width
        Me.Controls.Remove(lbl_LineNum(0))
        lbl_LineNum(0).Dispose()

        btn_DelTPI(0) = New Button
        btn_DelTPI(0).Location = New Point(1, 1)
        btn_DelTPI(0).Font = New Font("Arial", FontSizeButtonText)
        btn_DelTPI(0).AutoSize = True
        btn_DelTPI(0).Text = ButtonTextDelete
        Me.Controls.Add(btn_DelTPI(0))
        DeleteButtonWidth = btn_DelTPI(0).Width
        Me.Controls.Remove(btn_DelTPI(0))
        btn_DelTPI(0).Dispose()

        btn_MoveTPItoHeat(0) = New Button
        btn_MoveTPItoHeat(0).Location = New Point(1, 1)
        btn_MoveTPItoHeat(0).Font = New Font("Arial", FontSizeButtonText)
        btn_MoveTPItoHeat(0).AutoSize = True
        btn_MoveTPItoHeat(0).Text = ButtonTextMoveToHeat
        Me.Controls.Add(btn_MoveTPItoHeat(0))
        MoveToHeatButtonWidth = btn_MoveTPItoHeat(0).Width
        Me.Controls.Remove(btn_MoveTPItoHeat(0))
        btn_MoveTPItoHeat(0).Dispose()

        btn_MoveTPItoLine(0) = New Button
        btn_MoveTPItoLine(0).Location = New Point(1, 1)
        btn_MoveTPItoLine(0).Font = New Font("Arial", FontSizeButtonText)
        btn_MoveTPItoLine(0).AutoSize = True
        btn_MoveTPItoLine(0).Text = ButtonTextMoveToLine
        Me.Controls.Add(btn_MoveTPItoLine(0))
        MoveToLineButtonWidth = btn_MoveTPItoLine(0).Width
        Me.Controls.Remove(btn_MoveTPItoLine(0))
        btn_MoveTPItoLine(0).Dispose()

        ' The cancel captions are not built here from ButtonWord; their widths come from whatever
        ' ButtonTextCancelMoveToHeat and ButtonTextCancelMoveToLine hold when this runs.
        btn_CancelMoveTPItoHeat(0) = New Button
        btn_CancelMoveTPItoHeat(0).Location = New Point(1, 1)
        btn_CancelMoveTPItoHeat(0).Font = New Font("Arial", FontSizeButtonText)
        btn_CancelMoveTPItoHeat(0).AutoSize = True
        btn_CancelMoveTPItoHeat(0).Text = ButtonTextCancelMoveToHeat
        Me.Controls.Add(btn_CancelMoveTPItoHeat(0))
        CancelMoveToHeatButtonWidth = btn_CancelMoveTPItoHeat(0).Width
        Me.Controls.Remove(btn_CancelMoveTPItoHeat(0))
        btn_CancelMoveTPItoHeat(0).Dispose()

        btn_CancelMoveTPItoLine(0) = New Button
        btn_CancelMoveTPItoLine(0).Location = New Point(1, 1)
        btn_CancelMoveTPItoLine(0).Font = New Font("Arial", FontSizeButtonText)
        btn_CancelMoveTPItoLine(0).AutoSize = True
        btn_CancelMoveTPItoLine(0).Text = ButtonTextCancelMoveToLine
        Me.Controls.Add(btn_CancelMoveTPItoLine(0))
        CancelMoveToLineButtonWidth = btn_CancelMoveTPItoLine(0).Width
        Me.Controls.Remove(btn_CancelMoveTPItoLine(0))
        btn_CancelMoveTPItoLine(0).Dispose()
    End Sub

    ''' <summary>
    ''' Creates a new panel and adds it to the form. The location given here is replaced in Load
    ''' once the panels above it have been placed.
    ''' </summary>
    Private Sub CreateHeatPanel()
        pnl_Heat = New System.Windows.Forms.Panel
        pnl_Heat.Location = New System.Drawing.Point(MarginXX, 350)
        pnl_Heat.BackColor = Color.Pink
        Me.Controls.Add(pnl_Heat)
    End Sub

#End Region


End Class
