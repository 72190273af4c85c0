' Lets the user review and edit, for one chosen session and heat at a time, the per-line race
' results and penalty values held in ChOss, and hands the pending-change flags back to ChOss when
' the user saves. Load builds the session and heat buttons in pnl_SHBP and one grid of read-only
' text boxes in pnl_Heat, sized for the largest heat. Each button click sets ActiveSession and
' ActiveHeat and calls ReDisplayHeatPanel, which rebuilds the enable tables, fills and shows only
' the boxes that heat uses, and greys out locked ones. Clicking a box decodes its dotted Name,
' checks the enable table, runs an entry dialog and an optional confirmation, and then writes
' straight into ChOss and sets pending flags. Save or close copies those flags into ChOss and
' returns OK once anything has been saved.
Option Strict On
Option Explicit On

Public Class frm_ChOss3

    ''' <summary>
    ''' Chooses between the per-race layout (tbox_RaceName and tbox_RRE) and the totals layout
    ''' (tbox_TRRE). Arrays for the layout not chosen are never allocated, so any code that touches
    ''' them must test this flag first. Nothing in this form assigns it after its initialiser.
    ''' </summary>
    Dim TotalsOnly As Boolean = False
    ' Save & Close stuff.
    Dim ThisFormHavePendingChanges As Boolean = False
    ''' <summary>
    ''' Once any save has happened this stays True for the life of the form, so closing returns OK
    ''' even if later edits are discarded.
    ''' </summary>
    Dim ThisFormHaveSavedChanges As Boolean = False

    ''' <summary>
    ''' Set by the session and heat button handlers before ReDisplayHeatPanel runs. The Paint
    ''' handler reads it to choose the race headings, and RegisterUserInput reads it to choose which
    ''' pending flag to set.
    ''' </summary>
    Dim ActiveSession As Integer
    Dim ActiveHeat As Integer

    Dim lbl_HeatHeader As Label

    Dim tbox_TPI() As TextBox 'Team/Person/Individual
    Dim tbox_RaceName() As TextBox
    Dim tbox_PP As TextBox        'Penalty Points
    ''' <summary>
    ''' Indexed (race, line), both starting at 1, so row and column 0 stay Nothing. It is sized to
    ''' MaxUsedRaces by MaxUsedLines so that every heat reuses the same boxes.
    ''' </summary>
    Dim tbox_RRE(,) As TextBox  'RRE = Race Result Entry.
    Dim tbox_PPE() As TextBox     'PPE = Penalty Points Entry.
    Dim tbox_TRRE() As TextBox    'Total Race Result Entry.
    ''' <summary>
    ''' CreateControls overwrites this with the widest unit name measured in session 1, so the 200
    ''' only applies before that point.
    ''' </summary>
    Dim TPIX As Integer = 200     'TPI X Width
    ''' <summary>
    ''' Width of every race, penalty and total box. Together with SpaceBetweenControlsH it also sets
    ''' the column step: 40 + 20 = 60 px.
    ''' </summary>
    Dim RaceX As Integer = 40
    Dim ControlY As Integer = 20  'Height of textboxes
    ''' <summary>
    ''' Used both as the horizontal gap and as the vertical gap, so the row pitch is ControlY + 20 =
    ''' 40 px.
    ''' </summary>
    Dim SpaceBetweenControlsH As Integer = 20

    ''' <summary>
    ''' One session button per session, starting at index 1. btn_Heat holds MaxUsedHeats buttons per
    ''' session, and buttons beyond a session's NumHeats stay hidden.
    ''' </summary>
    Dim btn_Session() As Button
    Dim btn_Heat(,) As Button

    ''' <summary>
    ''' Gap between the buttons and around the edges of pnl_SHBP. It is also passed to ReCalcSHBP
    ''' for the width sums.
    ''' </summary>
    Dim SHBPMargin As Integer = 5
    ''' <summary>
    ''' ReCalcSHBP fills this inside RePosSHBP. It is still 0 when CreateSHButtons first uses it,
    ''' and RePosSHBP sets the real widths later.
    ''' </summary>
    Dim SHBPSesButWidth As Integer
    ''' <summary>
    ''' The bound comes from Comp.TotNumSessions when the field initialiser runs, so Comp must
    ''' already know its session count when the form is constructed.
    ''' </summary>
    Dim SHBPHeatButWidth(Comp.TotNumSessions) As Integer

    ''' <summary>
    ''' The Msg1L fields receive their language text in ApplyLanguage; Load then adds line breaks
    ''' and tabs before writing them into rtbox_Info.
    ''' </summary>
    Dim Msg1L1 As String
    Dim Msg1L2 As String
    Dim Msg1L2a As String
    Dim Msg1L2b As String
    Dim Msg1L3 As String
    Dim Msg1L4 As String

    Dim tbox_RRE_ExecuteCode As Boolean
    Dim tbox_PP_ExecuteCode As Boolean
    Dim PointsHaveBeenDeleted As Boolean
    ''' <summary>
    ''' Set when an edit lands in a session that already had points at load. SaveAllData copies it
    ''' to ChOss.ReSeed and clears it.
    ''' </summary>
    Dim tmpReSeed As Boolean = False

    ''' <summary>
    ''' The first session from 1 to Comp.NumSessions with no race result, or NumSessions + 1 when
    ''' every one of them has some.
    ''' </summary>
    Dim FirstNotStartedSession As Integer
    ''' <summary>
    ''' Per-session flags, starting at index 1, filled once by FindSessionStatus during Load; edits
    ''' made later in the form do not update them.
    ''' </summary>
    Dim SessionPopulated() As Boolean
    Dim SessionHavePoints() As Boolean
    Dim SessionAllRacesDone() As Boolean
    ''' <summary>
    ''' Slots 1 to 3 are set by RegisterUserInput according to where ActiveSession falls; slot 0 is
    ''' never used. SaveAllData copies these slots to ChOss.SavedUpdatesInUnit.
    ''' </summary>
    Dim PendingUpdatesInUnit(3) As Boolean
    ''' <summary>
    ''' Indexed by ActiveHeat. Load sizes it by the heat count of the last session, and SaveAllData
    ''' walks the same range.
    ''' </summary>
    Dim PendingUpdatesInFinal() As Boolean
    Dim RecalcFinal() As Boolean

    ''' <summary>
    ''' ForeColor values that GreyOutControls gives to entry boxes; locked boxes show grey text but
    ''' are still clickable.
    ''' </summary>
    Dim EnabledButtonForeColor As System.Drawing.Color = System.Drawing.Color.Black
    Dim DisabledButtonForeColor As System.Drawing.Color = System.Drawing.Color.Gray

    ''' <summary>
    ''' Edit gate for GetNewPoints, indexed (session, heat, race). It is rebuilt on every
    ''' ReDisplayHeatPanel, so race statuses changed elsewhere show up on the next display.
    ''' </summary>
    Dim EnabledFunctionGroup1(,,) As Boolean
    ''' <summary>
    ''' Edit gate for GetNewPenaltyPoints, indexed (session, heat); the third table is the gate for
    ''' the totals boxes.
    ''' </summary>
    Dim EnabledFunctionGroup2(,) As Boolean
    Dim EnabledFunctionGroup3(,) As Boolean

    ''' <summary>
    ''' The order of steps matters here. ApplyLanguage must fill the Msg fields before they are
    ''' decorated. The session flags are sized before FindSessionStatus fills them. The buttons must
    ''' exist before RePosSHBP lays them out. pnl_SHBP needs its location and width before
    ''' RePosSHBP, and pnl_Heat is placed only after RePosSHBP has set pnl_SHBP.Height.
    ''' </summary>
    Private Sub ChOss3_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Me.WindowState = FormWindowState.Normal

        Me.Location = New System.Drawing.Point(10, 10)

        ' The form is placed at (10,10) and made 20 px smaller than F0's client area in each
        ' direction, so it fits inside with a 10 px margin.
        Me.Height = F0.ClientRectangle.Height - 20
        Me.Width = F0.ClientRectangle.Width - 20

        ApplyLanguage()

        ' Re-allocating clears every flag left from an earlier use of these arrays.
        ReDim PendingUpdatesInUnit(3)
        ' Sized by ChOss.NumHeats of the last session, because RegisterUserInput indexes these
        ' flags with ActiveHeat for the later sessions.
        ReDim PendingUpdatesInFinal(ChOss.NumHeats(Comp.TotNumSessions))
        ReDim RecalcFinal(ChOss.NumHeats(Comp.TotNumSessions))

        ' Two blank line breaks are appended so each message part starts its own paragraph in
        ' rtbox_Info.
        Msg1L1 = Msg1L1 & ControlChars.CrLf & ControlChars.CrLf

        ' Msg1L2 puts the two texts on one line, indented by two tabs and separated by three tabs.
        Msg1L2 = ControlChars.Tab & ControlChars.Tab _
            & Msg1L2a & ControlChars.Tab & ControlChars.Tab & ControlChars.Tab _
            & Msg1L2b & ControlChars.CrLf & ControlChars.CrLf

        Msg1L3 = Msg1L3 & ControlChars.CrLf & ControlChars.CrLf

        Msg1L4 = Msg1L4

        ' tmpPos tracks the end of the text inserted so far. Each Select(tmpPos, 0) puts the caret
        ' there, so the font chosen just before applies to the newly inserted piece. For example,
        ' after Msg1L1 of 30 characters the next part goes in at 30.
        Dim tmpPos As Integer = 0

        rtbox_Info.BackColor = Me.BackColor
        rtbox_Info.BorderStyle = BorderStyle.FixedSingle
        rtbox_Info.Clear()

        rtbox_Info.SelectionFont = New System.Drawing.Font("Arial", 12, Drawing.FontStyle.Bold Or FontStyle.Italic)
        rtbox_Info.Select(tmpPos, 0)
        rtbox_Info.SelectedText = Msg1L1
        tmpPos = tmpPos + Msg1L1.Length

        rtbox_Info.SelectionFont = New System.Drawing.Font("Arial", 10, Drawing.FontStyle.Regular)
        rtbox_Info.Select(tmpPos, 0)
        rtbox_Info.SelectedText = Msg1L2
        tmpPos = tmpPos + Msg1L2.Length

        rtbox_Info.SelectionFont = New System.Drawing.Font("Arial", 10, Drawing.FontStyle.Regular)
        rtbox_Info.Select(tmpPos, 0)
        rtbox_Info.SelectedText = Msg1L3
        tmpPos = tmpPos + Msg1L3.Length

        ' The last part gets the bold italic font again and is also shown in red.
        rtbox_Info.SelectionFont = New System.Drawing.Font("Arial", 12, Drawing.FontStyle.Bold Or FontStyle.Italic)
        rtbox_Info.SelectionColor = System.Drawing.Color.Red
        rtbox_Info.Select(tmpPos, 0)
        rtbox_Info.SelectedText = Msg1L4

        ' Sized to the session count and indexed from 1; they must exist before FindSessionStatus
        ' writes to them.
        ReDim SessionPopulated(Comp.TotNumSessions)
        ReDim SessionHavePoints(Comp.TotNumSessions)
        ReDim SessionAllRacesDone(Comp.TotNumSessions)

        FindSessionStatus()

        CreateSHButtons() 'Comes before CreateControls et al.
        ' Also adds pnl_Heat to the form and builds the boxes for the largest heat; nothing is
        ' shown until the first heat display.
        CreateControls()

        lbl_Heading.Location = New System.Drawing.Point(10, 20)

        'Define menu positions
        rtbox_Info.Location = New System.Drawing.Point(10, lbl_Heading.Location.Y + lbl_Heading.Height + 20)
        ' The info box has a fixed width of 800 px; the Save and Close buttons and the session and
        ' heat labels sit in a column 20 px to its right.
        rtbox_Info.Width = 800
        rtbox_Info.Height = 150

        pnl_SHBP.Location = New System.Drawing.Point(20, rtbox_Info.Location.Y + rtbox_Info.Height + 20)
        ' Leaves 20 px on each side. RePosSHBP divides this width among the session buttons.
        pnl_SHBP.Width = Me.ClientRectangle.Width - 20 - 20

        ' RePosSHBP also sets pnl_SHBP.Height, which the placement of pnl_Heat on the next line
        ' depends on.
        RePosSHBP()

        pnl_Heat.Location = New System.Drawing.Point(20, pnl_SHBP.Location.Y + pnl_SHBP.Height + 10)
        pnl_Heat.Width = Me.ClientRectangle.Width - 20 - 20

        btn_Save.Location = New System.Drawing.Point(rtbox_Info.Location.X + rtbox_Info.Width + 20, rtbox_Info.Location.Y)
        btn_Save.Height = 30
        btn_Close.Location = New System.Drawing.Point(btn_Save.Location.X, btn_Save.Location.Y + btn_Save.Height + 20)
        btn_Close.Height = 30
        lbl_Session.Location = New System.Drawing.Point(rtbox_Info.Location.X + rtbox_Info.Width + 20, btn_Close.Location.Y + btn_Close.Height + 20)
        lbl_Heat.Location = New System.Drawing.Point(rtbox_Info.Location.X + rtbox_Info.Width + 20, lbl_Session.Location.Y + lbl_Session.Height + 10)

        ' Slots 1 and 2 are passed to frm_ChOssMsg whenever an edit is refused; slot 0 stays
        ' empty.
        newSpecificText(1) = "- No updates can be made to a race unless that race has been closed."
        newSpecificText(2) = "- No updates can be made to the Penalty Points unless its associated heat has been closed."

        ' This runs Handler_btn_Session_Click, so session 1, heat 1 is shown and highlighted when
        ' the form opens. It requires at least one session.
        btn_Session(1).PerformClick()

    End Sub ''End ChOss3_Load(

    ''' <summary>
    ''' Copies the language strings into the form title, the heading, the button captions and the
    ''' Msg fields. Load calls it before composing the info text.
    ''' </summary>
    Private Sub ApplyLanguage()

        Me.Text = txtF23T101

        lbl_Heading.Text = txtF23T111

        btn_Save.Text = txtComT001
        btn_Close.Text = txtComT002

        Msg1L1 = txtF23T311
        Msg1L2a = txtF23T321
        Msg1L2b = txtF23T322
        Msg1L3 = txtF23T351
        Msg1L4 = txtF23T361

    End Sub ''End ApplyLanguage(

    ''' <summary>
    ''' Builds one set of boxes large enough for the biggest heat (MaxUsedLines rows and
    ''' MaxUsedRaces columns) and positions them once. ReDisplayHeatPanel later changes only
    ''' visibility, text, Name and the position of the penalty boxes.
    ''' </summary>
    Private Sub CreateControls()

        Dim TempX As Integer
        Dim TempY As Integer

        Dim Race As Integer
        Dim UnitLine As Integer
        Dim Heat As Integer

        Dim StartX As Integer = 20
        Dim StartY As Integer = 80
        Dim RaceBoxY As Integer = 20
        Dim BoxY As Integer = 20

        ReDim tbox_TPI(ChOss.MaxUsedLines)
        If TotalsOnly = False Then ReDim tbox_RaceName(ChOss.MaxUsedRaces)
        If TotalsOnly = False Then ReDim tbox_RRE(ChOss.MaxUsedRaces, ChOss.MaxUsedLines)
        ReDim tbox_PPE(ChOss.MaxUsedLines)
        If TotalsOnly = True Then ReDim tbox_TRRE(ChOss.MaxUsedLines)

        ' A temporary AutoSize label in the same 12 pt Arial font as the name boxes measures the
        ' width each unit name needs. It is added to the form for the measurement and removed
        ' afterwards.
        Dim tmpLabel As New Label

        tmpLabel.Font = New System.Drawing.Font("Arial", 12, Drawing.FontStyle.Regular)
        tmpLabel.AutoSize = True
        Me.Controls.Add(tmpLabel)

        Dim tmpWidth As Integer = 0
        Dim tmpLabelWidth As Integer = 0

        ' Only the names in session 1 are measured, so TPIX depends on those names alone.
        For Heat = 1 To ChOss.NumHeats(1)
            For UnitLine = 1 To ChOss.NumLines(1, Heat)
                tmpLabel.Text = ChOss.UnitName(1, Heat, UnitLine)
                tmpLabelWidth = tmpLabel.Width
                If tmpWidth < tmpLabelWidth Then tmpWidth = tmpLabelWidth
            Next
        Next

        TPIX = tmpWidth 'Make all TPI lables the same size (width)
        Me.Controls.Remove(tmpLabel)

        ' AutoScroll lets a heat with more rows than fit on screen be scrolled.
        pnl_Heat.BackColor = System.Drawing.Color.Pink
        pnl_Heat.AutoScroll = True
        Me.Controls.Add(pnl_Heat)

        ' Name boxes are read-only and skipped by Tab, so they never take part in editing.
        For UnitLine = 1 To ChOss.MaxUsedLines
            tbox_TPI(UnitLine) = New TextBox
            tbox_TPI(UnitLine).Font = New System.Drawing.Font("Arial", 12, Drawing.FontStyle.Regular)
            tbox_TPI(UnitLine).Size = New System.Drawing.Size(TPIX, ControlY)
            tbox_TPI(UnitLine).BackColor = Color.WhiteSmoke
            tbox_TPI(UnitLine).ReadOnly = True
            tbox_TPI(UnitLine).TabStop = False
            pnl_Heat.Controls.Add(tbox_TPI(UnitLine))
        Next

        If TotalsOnly = False Then
            For Race = 1 To ChOss.MaxUsedRaces
                For UnitLine = 1 To ChOss.MaxUsedLines
                    ' Result boxes are read-only. Editing goes through the Click and KeyPress
                    ' handlers, which both lead to the same dialog, so the mouse and the keyboard
                    ' both start an edit.
                    tbox_RRE(Race, UnitLine) = New TextBox
                    tbox_RRE(Race, UnitLine).TextAlign = HorizontalAlignment.Center
                    tbox_RRE(Race, UnitLine).Size = New System.Drawing.Size(RaceX, RaceBoxY)
                    tbox_RRE(Race, UnitLine).ReadOnly = True
                    tbox_RRE(Race, UnitLine).BackColor = System.Drawing.Color.White
                    AddHandler tbox_RRE(Race, UnitLine).Click, AddressOf Handler_tbox_RRE_Click
                    AddHandler tbox_RRE(Race, UnitLine).KeyPress, AddressOf Handler_tbox_RRE_KeyPress
                    pnl_Heat.Controls.Add(tbox_RRE(Race, UnitLine))
                Next
            Next Race
        End If

        If TotalsOnly = True Then
            For UnitLine = 1 To ChOss.MaxUsedLines
                tbox_TRRE(UnitLine) = New TextBox
                tbox_TRRE(UnitLine).TextAlign = HorizontalAlignment.Center
                tbox_TRRE(UnitLine).Size = New System.Drawing.Size(RaceX, BoxY)
                tbox_TRRE(UnitLine).ReadOnly = True
                tbox_TRRE(UnitLine).BackColor = System.Drawing.Color.White
                AddHandler tbox_TRRE(UnitLine).Click, AddressOf Handler_tbox_Total_Click
                AddHandler tbox_TRRE(UnitLine).KeyPress, AddressOf Handler_tbox_Total_KeyPress
                pnl_Heat.Controls.Add(tbox_TRRE(UnitLine))
            Next
        End If

        ' Penalty boxes get no location here; ReDisplayHeatPanel places them per heat, because
        ' their column depends on that heat's race count.
        For UnitLine = 1 To ChOss.MaxUsedLines
            tbox_PPE(UnitLine) = New TextBox
            tbox_PPE(UnitLine).TextAlign = HorizontalAlignment.Center
            tbox_PPE(UnitLine).Size = New System.Drawing.Size(RaceX, BoxY)
            tbox_PPE(UnitLine).ReadOnly = True
            tbox_PPE(UnitLine).BackColor = System.Drawing.Color.White
            AddHandler tbox_PPE(UnitLine).Click, AddressOf Handler_tbox_PPE_Click
            AddHandler tbox_PPE(UnitLine).KeyPress, AddressOf Handler_tbox_PPE_KeyPress
            pnl_Heat.Controls.Add(tbox_PPE(UnitLine))
        Next

        TempX = StartX
        TempY = StartY

        'Position the TPI boxes.
        For UnitLine = 1 To ChOss.MaxUsedLines
            tbox_TPI(UnitLine).Location = New System.Drawing.Point(TempX, TempY)
            TempY = TempY + ControlY + SpaceBetweenControlsH
        Next

        If TotalsOnly = False Then
            ' The first race column starts after the name column plus one gap. With TPIX = 150,
            ' race 1 is at X = 190 and race 2 at X = 250.
            TempX = StartX + TPIX + SpaceBetweenControlsH
            TempY = StartY

            For Race = 1 To ChOss.MaxUsedRaces
                ' Y is reset for each race, so every race column lines up row by row with the name
                ' boxes.
                TempY = StartY
                For UnitLine = 1 To ChOss.MaxUsedLines
                    tbox_RRE(Race, UnitLine).Location = New System.Drawing.Point(TempX, TempY)
                    TempY = TempY + ControlY + SpaceBetweenControlsH
                Next
                TempX = TempX + RaceX + SpaceBetweenControlsH
            Next Race
        End If

        If TotalsOnly = True Then
            ' The totals column leaves one empty column slot after the names: X = 20 + TPIX + 20 +
            ' 40 + 20.
            TempX = StartX + TPIX + SpaceBetweenControlsH + RaceX + SpaceBetweenControlsH
            TempY = StartY

            For UnitLine = 1 To ChOss.MaxUsedLines
                tbox_TRRE(UnitLine).Location = New System.Drawing.Point(TempX, TempY)
                TempY = TempY + ControlY + SpaceBetweenControlsH
            Next
        End If

    End Sub ''End CreateControls(

    ''' <summary>
    ''' Hides every box, then shows and fills only NumLines(cS, cH) rows and NumRaces(cS, cH)
    ''' columns. Each visible box's Name is rewritten with its ChOss coordinates so the click
    ''' handlers know which cell to edit. The enable tables are rebuilt first so that
    ''' GreyOutControls colours the boxes from current statuses.
    ''' </summary>
    Private Sub ReDisplayHeatPanel(ByVal cS As Integer, ByVal cH As Integer)

        Dim cR As Integer
        Dim UnitLine As Integer
        Dim tmpX As Integer

        InitDisabledFunctionsGroups()

        lbl_Session.Text = Comp.SessionDesc(cS, False, False)
        lbl_Heat.Text = Comp.HeatDesc(cS, cH, ChOss.NumHeats(cS), True, False, False, False)

        ' In auto-test mode both labels get a leading "x".
        If tpAutoTest Then lbl_Session.Text = "x" & lbl_Session.Text
        If tpAutoTest Then lbl_Heat.Text = "x" & lbl_Heat.Text

        Dim MaxLine As Integer

        ' Everything is hidden first, so boxes left over from a larger heat do not stay visible.
        If TotalsOnly = False Then
            MaxLine = ChOss.MaxUsedLines
            For UnitLine = 1 To MaxLine
                tbox_TPI(UnitLine).Visible = False
                For cR = 1 To ChOss.MaxUsedRaces
                    tbox_RRE(cR, UnitLine).Visible = False
                Next
                tbox_PPE(UnitLine).Visible = False
            Next
        Else
            MaxLine = ChOss.MaxUsedLines
            For UnitLine = 1 To MaxLine
                tbox_TPI(UnitLine).Visible = False
                tbox_PPE(UnitLine).Visible = False
                tbox_TRRE(UnitLine).Visible = False
            Next
        End If

        If TotalsOnly = False Then

            MaxLine = ChOss.NumLines(cS, cH)

            '' Set up the Race panels
            For UnitLine = 1 To MaxLine
                tbox_TPI(UnitLine).Visible = True
                tbox_TPI(UnitLine).Text = ChOss.UnitName(cS, cH, UnitLine)
                For cR = 1 To ChOss.NumRaces(cS, cH)
                    tbox_RRE(cR, UnitLine).Visible = True
                    tbox_RRE(cR, UnitLine).Name = cS & "." & cH & "." & cR & "." & UnitLine
                    tbox_RRE(cR, UnitLine).Text = ChOss.RRE(cS, cH, cR, UnitLine)
                Next
                tbox_PPE(UnitLine).Visible = True
                ' Penalty boxes get a three-part Name (session, heat, line), which the PPE
                ' handlers parse.
                tbox_PPE(UnitLine).Name = cS & "." & cH & "." & UnitLine
                tbox_PPE(UnitLine).Text = ChOss.PP(cS, cH, UnitLine)
            Next

        End If

        If TotalsOnly = False Then
            MaxLine = ChOss.NumLines(cS, cH)
            '' Set up the Race panels
            For UnitLine = 1 To MaxLine
                tmpX = ChOss.NumRaces(cS, cH)
                ' The penalty box goes two box widths plus one gap to the right of the last race
                ' box. If the last race box is at X = 310, then 310 + 80 + 20 = 410. The heat
                ' needs at least one race, otherwise tbox_RRE(0, line) is Nothing.
                tbox_PPE(UnitLine).Location = New System.Drawing.Point(tbox_RRE(tmpX, UnitLine).Location.X + 2 * RaceX + SpaceBetweenControlsH, tbox_TPI(UnitLine).Location.Y)
            Next
        Else
            MaxLine = ChOss.NumLines(cS, cH)

            '' Set up the Race panels
            For UnitLine = 1 To MaxLine
                ' In the totals layout the penalty box sits to the right of the total box, with
                ' three gaps between them.
                tbox_PPE(UnitLine).Location = New System.Drawing.Point(tbox_TRRE(UnitLine).Location.X + tbox_TRRE(UnitLine).Width + 3 * SpaceBetweenControlsH, tbox_TPI(UnitLine).Location.Y)
            Next
        End If


        ' The panel ends one gap below the last shown row. With 5 lines: Y = 80 + 4 * 40 = 240,
        ' then 240 + 20 + 20 = 280. The heat needs at least one line.
        pnl_Heat.Height = tbox_TPI(ChOss.NumLines(cS, cH)).Location.Y + tbox_TPI(ChOss.NumLines(cS, cH)).Height + SpaceBetweenControlsH

        ' The Paint handler draws headings only after this is set, because it reads box locations.
        ' Refresh then forces that paint.
        HeatPanelOK = True

        pnl_Heat.Refresh()

        GreyOutControls(cS, cH)

        ' In auto-test mode, writes the screen position and size of every shown entry box to a
        ' fixed file, one text line per unit line. Positions are the form location, plus a fixed
        ' 22 px on Y, plus the panel location, plus the box location.
        If tpAutoTest Then

            Dim tmpBoxTop As Integer = 22
            Dim tmpLocX As Integer = Me.Location.X + pnl_Heat.Location.X
            Dim tmpLocY As Integer = (Me.Location.Y + tmpBoxTop) + pnl_Heat.Location.Y

            Dim tmpPos As Integer
            Dim tmpStr(ChOss.NumLines(cS, cH) - 1) As String

            For UnitLine = 1 To ChOss.NumLines(cS, cH)
                tmpPos = 0
                If TotalsOnly Then
                    ' Each field takes a fixed 5-character column. Left(s, tmpPos) keeps what came
                    ' before, and the value plus five spaces is appended. For example, "123" then
                    ' "45" gives "123  45     ". A value longer than five characters is cut to
                    ' five by the next Left.
                    tmpStr(UnitLine - 1) = Microsoft.VisualBasic.Left(tmpStr(UnitLine - 1), tmpPos) & CStr(tmpLocX + tbox_TRRE(UnitLine).Location.X) & "     "
                    tmpPos = tmpPos + 5
                    tmpStr(UnitLine - 1) = Microsoft.VisualBasic.Left(tmpStr(UnitLine - 1), tmpPos) & CStr(tmpLocY + tbox_TRRE(UnitLine).Location.Y) & "     "
                    tmpPos = tmpPos + 5
                    tmpStr(UnitLine - 1) = Microsoft.VisualBasic.Left(tmpStr(UnitLine - 1), tmpPos) & CStr(tbox_TRRE(UnitLine).Width) & "     "
                    tmpPos = tmpPos + 5
                    tmpStr(UnitLine - 1) = Microsoft.VisualBasic.Left(tmpStr(UnitLine - 1), tmpPos) & CStr(tbox_TRRE(UnitLine).Height) & "     "
                    tmpPos = tmpPos + 5
                Else
                    For cR = 1 To ChOss.NumRaces(cS, cH)
                        tmpStr(UnitLine - 1) = Microsoft.VisualBasic.Left(tmpStr(UnitLine - 1), tmpPos) & CStr(tmpLocX + tbox_RRE(cR, UnitLine).Location.X) & "     "
                        tmpPos = tmpPos + 5
                        tmpStr(UnitLine - 1) = Microsoft.VisualBasic.Left(tmpStr(UnitLine - 1), tmpPos) & CStr(tmpLocY + tbox_RRE(cR, UnitLine).Location.Y) & "     "
                        tmpPos = tmpPos + 5
                        tmpStr(UnitLine - 1) = Microsoft.VisualBasic.Left(tmpStr(UnitLine - 1), tmpPos) & CStr(tbox_RRE(cR, UnitLine).Width) & "     "
                        tmpPos = tmpPos + 5
                        tmpStr(UnitLine - 1) = Microsoft.VisualBasic.Left(tmpStr(UnitLine - 1), tmpPos) & CStr(tbox_RRE(cR, UnitLine).Height) & "     "
                        tmpPos = tmpPos + 5
                    Next
                End If
                tmpStr(UnitLine - 1) = Microsoft.VisualBasic.Left(tmpStr(UnitLine - 1), tmpPos) & CStr(tmpLocX + tbox_PPE(UnitLine).Location.X) & "     "
                tmpPos = tmpPos + 5
                tmpStr(UnitLine - 1) = Microsoft.VisualBasic.Left(tmpStr(UnitLine - 1), tmpPos) & CStr(tmpLocY + tbox_PPE(UnitLine).Location.Y) & "     "
                tmpPos = tmpPos + 5
                tmpStr(UnitLine - 1) = Microsoft.VisualBasic.Left(tmpStr(UnitLine - 1), tmpPos) & CStr(tbox_PPE(UnitLine).Width) & "     "
                tmpPos = tmpPos + 5
                ' The last field gets no trailing padding.
                tmpStr(UnitLine - 1) = Microsoft.VisualBasic.Left(tmpStr(UnitLine - 1), tmpPos) & CStr(tbox_PPE(UnitLine).Height)
            Next

            ' WriteAllLines replaces the whole file on every display, so the file only ever holds
            ' the heat shown last.
            System.IO.File.WriteAllLines("D:\AutoTestTemp\AutoHotKeyInput1.txt", tmpStr)

        End If

        lbl_Heading.Focus()

    End Sub ''End ReDisplayHeatPanel(

    ''' <summary>
    ''' A session counts as populated if any line in any of its heats has a non-empty ChOss.Draw
    ''' value. It counts as having points if any race entry is non-empty. FirstNotStartedSession
    ''' only scans the regular sessions 1 to NumSessions. For example, with 3 sessions of which 1
    ''' and 2 have points, it is 3; if all three have points, it is 4.
    ''' </summary>
    Private Sub FindSessionStatus()

        Dim cS As Integer
        Dim cl As Integer
        Dim cR As Integer
        Dim cH As Integer

        For cS = 1 To Comp.TotNumSessions
            SessionPopulated(cS) = False
            SessionHavePoints(cS) = False
            For cH = 1 To ChOss.NumHeats(cS)
                For cl = 1 To ChOss.NumLines(cS, cH)
                    ' VB compares Nothing with a String as if it were "", so either test is True
                    ' exactly when the value is non-empty.
                    If (ChOss.Draw(cS, cH, cl) <> "" _
                    Or ChOss.Draw(cS, cH, cl) <> Nothing) Then SessionPopulated(cS) = True

                    For cR = 1 To ChOss.NumRaces(cS, cH)
                        If (ChOss.RRE(cS, cH, cR, cl) <> "" _
                        Or ChOss.RRE(cS, cH, cR, cl) <> Nothing) Then SessionHavePoints(cS) = True
                    Next
                Next
            Next
        Next

        FirstNotStartedSession = 0
        For cS = 1 To Comp.NumSessions
            If SessionHavePoints(cS) = False Then
                FirstNotStartedSession = cS
                Exit For
            End If
        Next
        If FirstNotStartedSession = 0 Then FirstNotStartedSession = Comp.NumSessions + 1

    End Sub ''End FindSessionStatus(

    Private Sub Handler_tbox_RRE_Click(ByVal Sender As Object, ByVal e As System.EventArgs)

        Dim tmpData() As String
        Dim cS As Integer
        Dim cR As Integer
        Dim cH As Integer
        Dim cL As Integer

        ' Expects the four-part Name set by ReDisplayHeatPanel, in the order session, heat, race,
        ' line.
        tmpData = CType(Sender, System.Windows.Forms.TextBox).Name.Split(CChar("."))
        cS = CInt(tmpData(0))
        cH = CInt(tmpData(1))
        cR = CInt(tmpData(2))
        cL = CInt(tmpData(3))

        GetNewPoints(cS, cH, cR, cL)

    End Sub ''End Handler_tbox_RRE_Click(

    ''' <summary>
    ''' Any key press starts the same edit as a click; the key that was pressed is not looked at.
    ''' </summary>
    Private Sub Handler_tbox_RRE_KeyPress(ByVal Sender As Object, ByVal e As System.EventArgs)

        Dim tmpData() As String
        Dim cS As Integer
        Dim cR As Integer
        Dim cH As Integer
        Dim cL As Integer

        tmpData = CType(Sender, System.Windows.Forms.TextBox).Name.Split(CChar("."))
        cS = CInt(tmpData(0))
        cH = CInt(tmpData(1))
        cR = CInt(tmpData(2))
        cL = CInt(tmpData(3))

        GetNewPoints(cS, cH, cR, cL)

    End Sub ''End Handler_tbox_RRE_KeyPress(

    ''' <summary>
    ''' First checks EnabledFunctionGroup1 through GroupID and ControlEnabled and refuses locked
    ''' races with a message. It then runs the entry dialog, and then a confirmation unless
    ''' spDisSaveMsg2 is set. On Yes it writes the new value into ChOss.RRE and the box and calls
    ''' RegisterUserInput(True).
    ''' </summary>
    Private Sub GetNewPoints(ByVal cS As Integer, ByVal cH As Integer, ByVal cR As Integer, ByVal cL As Integer)

        If ControlEnabled(GroupID("GetNewPoints"), cS, cH, cR, cL) = False Then
            Dim tmMsg As New frm_ChOssMsg(3, newSpecificText, 2)
            tmMsg.ShowDialog()
            tmMsg.Dispose()
            Exit Sub
        End If

        Dim UpdData(1) As String 'I did not want to add ByVal ByRef to the new unit's Sub new function.
        Dim NewPoint As String
        Dim OldPoint As String

        ' AutoScrollPosition reads back as negative offsets but must be set with positive ones, so
        ' Math.Abs is used when restoring it at the end.
        HScrollPos = Me.AutoScrollPosition.X
        VScrollPos = Me.AutoScrollPosition.Y

        ' Slot 1 carries the current text into the dialog, and slot 0 is read afterwards as the
        ' new value. Arrays are reference types, so anything the dialog stores in this array is
        ' visible here.
        UpdData(1) = tbox_RRE(cR, cL).Text

        Dim tmSel As New frm_ChOss3Upd(UpdData)
        UserResponce = tmSel.ShowDialog()
        tmSel.Dispose()

        NewPoint = UpdData(0)

        ' An empty old value is shown as "Blank" in the confirmation.
        If UpdData(1) <> "" Then
            OldPoint = UpdData(1)
        Else
            OldPoint = "Blank"
        End If

        ' The routine goes on only with a non-empty new value and a Yes result; otherwise nothing
        ' changes, though the scroll position is still restored.
        If Len(NewPoint) > 0 _
        AndAlso UserResponce = DialogResult.Yes Then

            ' Once spDisSaveMsg2 is set, the confirmation is skipped for all later point and
            ' penalty edits.
            If Not spDisSaveMsg2 Then

                Dim tmpHD As String = Comp.HeatDesc(cS, cH, ChOss.NumHeats(cS), True, True, True, True)

                ReDim MsgLine(8)
                MsgLine(0) = "Confirmation - Points update"
                MsgLine(1) = "You have chosen to update the Points." & ControlChars.CrLf & ControlChars.CrLf
                MsgLine(2) = "The update will be done in....." & ControlChars.CrLf
                MsgLine(3) = UpperCaseFirstLetter(tmpHD) & ControlChars.CrLf
                MsgLine(4) = "Race " & cR & ", - (" & ChOss.Races(cS, cH, cR) & ")" & ControlChars.CrLf
                MsgLine(5) = "Line " & cL & ", - (" & ChOss.UnitName(cS, cH, cL) & ")" & ControlChars.CrLf & ControlChars.CrLf
                MsgLine(6) = "Old value: " & OldPoint & ControlChars.CrLf
                MsgLine(7) = "New value: " & NewPoint & ControlChars.CrLf & ControlChars.CrLf

                ' Reset before each dialog, so only a choice made in this dialog can set
                ' spDisSaveMsg2.
                tmpDisFutureSaveMsgs(0) = False
                Dim tmConf As New frm_ChOssConf2(MsgLine, tmpDisFutureSaveMsgs)
                UserResponce = tmConf.ShowDialog()
                tmConf.Dispose()

                If tmpDisFutureSaveMsgs(0) = True Then
                    spDisSaveMsg2 = True
                End If

            Else

                ' A skipped confirmation counts as Yes.
                UserResponce = DialogResult.Yes

            End If

            If UserResponce = DialogResult.Yes Then

                ' ChOss is changed here, right away. Saving only passes on the flags, so answering
                ' No at save time does not undo this value.
                ChOss.RRE(cS, cH, cR, cL) = NewPoint
                tbox_RRE(cR, cL).Text = NewPoint
                RegisterUserInput(True)

                ' SessionHavePoints was computed at load, so a session that gets its first points
                ' in this form does not set tmpReSeed.
                If SessionHavePoints(cS) = True Then
                    tmpReSeed = True
                End If

            End If

        End If

        lbl_Heading.Focus()
        ' Restores the scroll position saved before the dialogs, as positive offsets.
        Me.AutoScrollPosition = New System.Drawing.Point(Math.Abs(HScrollPos), Math.Abs(VScrollPos))

    End Sub ''End GetNewPoints(

    Private Sub Handler_tbox_PPE_Click(ByVal Sender As Object, ByVal e As EventArgs)

        Dim tmpData() As String

        Dim cS As Integer
        Dim cH As Integer
        Dim cL As Integer

        ' Expects the three-part Name (session, heat, line) set by ReDisplayHeatPanel.
        tmpData = CType(Sender, System.Windows.Forms.TextBox).Name.Split(CChar("."))
        cS = CInt(tmpData(0))
        cH = CInt(tmpData(1))
        cL = CInt(tmpData(2))

        GetNewPenaltyPoints(cS, cH, cL)

    End Sub ''End Handler_tbox_PPE_Click(

    Private Sub Handler_tbox_PPE_KeyPress(ByVal Sender As Object, ByVal e As EventArgs)

        Dim tmpData() As String

        Dim cS As Integer
        Dim cH As Integer
        Dim cL As Integer

        tmpData = CType(Sender, System.Windows.Forms.TextBox).Name.Split(CChar("."))
        cS = CInt(tmpData(0))
        cH = CInt(tmpData(1))
        cL = CInt(tmpData(2))

        GetNewPenaltyPoints(cS, cH, cL)

    End Sub ''End Handler_tbox_PPE_KeyPress(

    ''' <summary>
    ''' Same flow as GetNewPoints, but the gate is EnabledFunctionGroup2 by session and heat (race 0
    ''' is passed and ignored), and the value goes to ChOss.PP.
    ''' </summary>
    Private Sub GetNewPenaltyPoints(ByVal cS As Integer, ByVal cH As Integer, ByVal cL As Integer)

        If ControlEnabled(GroupID("GetNewPenaltyPoints"), cS, cH, 0, cL) = False Then
            Dim tmMsg As New frm_ChOssMsg(3, newSpecificText, 2)
            tmMsg.ShowDialog()
            tmMsg.Dispose()
            Exit Sub
        End If

        Dim UpdData(1) As String 'I did not want to add ByVal ByRef to the new unit's Sub new function.
        Dim NewPenalty As String
        Dim OldPenalty As String

        HScrollPos = Me.AutoScrollPosition.X
        VScrollPos = Me.AutoScrollPosition.Y

        UpdData(1) = tbox_PPE(cL).Text

        Dim tmSel As New frm_ChOss3Upd(UpdData)
        UserResponce = tmSel.ShowDialog()
        tmSel.Dispose()

        NewPenalty = UpdData(0)

        If UpdData(1) <> "" Then
            OldPenalty = UpdData(1)
        Else
            OldPenalty = "Blank"
        End If

        If Len(NewPenalty) > 0 _
        AndAlso UserResponce = DialogResult.Yes Then

            If Not spDisSaveMsg2 Then

                Dim tmpHD As String = Comp.HeatDesc(cS, cH, ChOss.NumHeats(cS), True, True, True, True)

                ' Eight slots here, one fewer than the points confirmation, because there is no
                ' race line.
                ReDim MsgLine(7)
                MsgLine(0) = "Confirmation - Penalty Point update"
                MsgLine(1) = "You have chosen to update the Penalty Points." & ControlChars.CrLf & ControlChars.CrLf
                MsgLine(2) = "The update will be done in....." & ControlChars.CrLf
                MsgLine(3) = UpperCaseFirstLetter(tmpHD) & ControlChars.CrLf
                MsgLine(4) = "Line " & cL & ", - (" & ChOss.UnitName(cS, cH, cL) & ")" & ControlChars.CrLf & ControlChars.CrLf
                MsgLine(5) = "Old value: " & OldPenalty & ControlChars.CrLf
                MsgLine(6) = "New value: " & NewPenalty & ControlChars.CrLf & ControlChars.CrLf

                tmpDisFutureSaveMsgs(0) = False
                Dim tmConf As New frm_ChOssConf2(MsgLine, tmpDisFutureSaveMsgs)
                UserResponce = tmConf.ShowDialog()
                tmConf.Dispose()

                If tmpDisFutureSaveMsgs(0) = True Then
                    spDisSaveMsg2 = True
                End If
            Else

                UserResponce = DialogResult.Yes

            End If

            If UserResponce = DialogResult.Yes Then

                ChOss.PP(cS, cH, cL) = NewPenalty
                tbox_PPE(cL).Text = NewPenalty
                RegisterUserInput(True)

                If SessionHavePoints(cS) = True Then
                    tmpReSeed = True
                End If

            End If

        End If

        lbl_Heading.Focus()
        Me.AutoScrollPosition = New System.Drawing.Point(Math.Abs(HScrollPos), Math.Abs(VScrollPos))

    End Sub ''End GetNewPenaltyPoints(

    Private Sub Handler_tbox_Total_Click(ByVal Sender As Object, ByVal e As EventArgs)

        Dim tmpData() As String

        Dim cS As Integer
        Dim cH As Integer
        Dim cL As Integer

        ' Expects the three-part Name (session, heat, line).
        tmpData = CType(Sender, System.Windows.Forms.TextBox).Name.Split(CChar("."))
        cS = CInt(tmpData(0))
        cH = CInt(tmpData(1))
        cL = CInt(tmpData(2))

        GetNewTotalPoints(cS, cH, cL)

    End Sub ''End Handler_tbox_Total_Click(

    Private Sub Handler_tbox_Total_KeyPress(ByVal Sender As Object, ByVal e As EventArgs)

        Dim tmpData() As String

        Dim cS As Integer
        Dim cH As Integer
        Dim cL As Integer

        tmpData = CType(Sender, System.Windows.Forms.TextBox).Name.Split(CChar("."))
        cS = CInt(tmpData(0))
        cH = CInt(tmpData(1))
        cL = CInt(tmpData(2))

        GetNewTotalPoints(cS, cH, cL)

    End Sub ''End Handler_tbox_Total_KeyPress(

    ''' <summary>
    ''' Shows a message only when tpAutoTest is on; otherwise it has no effect.
    ''' </summary>
    Private Sub GetNewTotalPoints(ByVal cS As Integer, ByVal cH As Integer, ByVal cL As Integer)

        If tpAutoTest Then MsgBox("Not Used")

    End Sub ''End GetNewTotalPoints(

    ''' <summary>
    ''' Filled in Load and passed to frm_ChOssMsg, together with 2, whenever an edit is refused.
    ''' </summary>
    Dim newSpecificText(2) As String

    ''' <summary>
    ''' Stays False until the first heat display, so the Paint handler does not read box positions
    ''' before the boxes are placed.
    ''' </summary>
    Dim HeatPanelOK As Boolean = False
    Dim VScrollPos As Integer
    Dim HScrollPos As Integer
    ''' <summary>
    ''' Holds first the entry dialog's result and then the confirmation's result.
    ''' </summary>
    Dim UserResponce As DialogResult
    Dim MsgLine() As String
    ''' <summary>
    ''' Passed to frm_ChOssConf2; if element 0 is True afterwards, spDisSaveMsg2 is set.
    ''' </summary>
    Dim tmpDisFutureSaveMsgs(0) As Boolean

    ''' <summary>
    ''' Maps the calling routine's name to the key that ControlEnabled understands. An unknown name
    ''' shows a message and returns Nothing; ControlEnabled then falls to its own Case Else and
    ''' returns False, so the edit is refused.
    ''' </summary>
    Private Function GroupID(ByVal ControlName As String) As String

        Select Case ControlName

            Case Is = "GetNewPoints"
                GroupID = "G1"

            Case Is = "GetNewPenaltyPoints"
                GroupID = "G2"

            Case Is = "GetNewTotalPoints"
                GroupID = "G3"

            Case Else
                MsgBox("Internal ERROR, - ControlName (" & ControlName & ") is unknown.")

        End Select

    End Function ''End GroupID(

    ''' <summary>
    ''' Each table is re-allocated by its own routine, so nothing from an earlier display carries
    ''' over.
    ''' </summary>
    Private Sub InitDisabledFunctionsGroups()

        InitDisabledFunctionsGroup1()

        InitDisabledFunctionsGroup2()

        InitDisabledFunctionsGroup3()

    End Sub ''End InitDisabledFunctionsGroups(

    ''' <summary>
    ''' Starts with every race editable. When CFtoFinals is False, earlier sessions are locked once
    ''' a later stage has started. Finally, any race whose ChOss.RS is Open or Disabled is locked,
    ''' whatever the earlier steps set. A NumSemiFinals value other than 0 or 1 shows an error
    ''' message, and only the status step then applies.
    ''' </summary>
    Private Sub InitDisabledFunctionsGroup1()
        ' GetNewPoints

        ReDim EnabledFunctionGroup1(Comp.TotNumSessions, ChOss.MaxUsedHeats, ChOss.MaxUsedRaces)

        Dim cS As Integer
        Dim cR As Integer
        Dim cH As Integer

        '---- START ALL = TRUE ----
        'All Races in all Sessions as on TRUE.
        For cS = 1 To Comp.TotNumSessions
            For cH = 1 To ChOss.MaxUsedHeats
                For cR = 1 To ChOss.MaxUsedRaces
                    EnabledFunctionGroup1(cS, cH, cR) = True
                Next
            Next
        Next
        '---- END ALL = TRUE ----

        If ChOss.CFtoFinals = False Then

            ' With no semi-finals and FinalsStarted True, every race in sessions 1 to NumSessions
            ' is locked.
            If Comp.NumSemiFinals = 0 Then

                If ChOss.FinalsStarted = True Then
                    For cS = 1 To Comp.NumSessions
                        For cH = 1 To ChOss.MaxUsedHeats
                            For cR = 1 To ChOss.MaxUsedRaces
                                EnabledFunctionGroup1(cS, cH, cR) = False
                            Next
                        Next
                    Next
                End If

            ElseIf Comp.NumSemiFinals = 1 Then

                ' With one semi-final and SemiFinalsStarted True, sessions 1 to NumSessions are
                ' locked.
                If ChOss.SemiFinalsStarted = True Then
                    For cS = 1 To Comp.NumSessions
                        For cH = 1 To ChOss.MaxUsedHeats
                            For cR = 1 To ChOss.MaxUsedRaces
                                EnabledFunctionGroup1(cS, cH, cR) = False
                            Next
                        Next
                    Next
                End If

                'Only Final Sessions are disabled when ChOss.FinalsStarted(True or False) 
                If Comp.LowerFinals = False Then
                    ' Both branches lock every race of session NumSessions + 1. LowerFinals only
                    ' decides whether FinalsStarted or FinalStarted(1) triggers the lock.
                    If ChOss.FinalsStarted = True Then
                        For cH = 1 To ChOss.NumHeats(Comp.NumSessions + 1)
                            For cR = 1 To ChOss.NumRaces(Comp.NumSessions + 1, cH)
                                EnabledFunctionGroup1(Comp.NumSessions + 1, cH, cR) = False
                            Next
                        Next
                    End If
                ElseIf Comp.LowerFinals = True Then
                    If ChOss.FinalStarted(1) = True Then
                        For cH = 1 To ChOss.NumHeats(Comp.NumSessions + 1)
                            For cR = 1 To ChOss.NumRaces(Comp.NumSessions + 1, cH)
                                EnabledFunctionGroup1(Comp.NumSessions + 1, cH, cR) = False
                            Next
                        Next
                    End If
                End If

            Else
                MsgBox("Internal ERROR!")
            End If

        End If

        'All Races in all Sessions as per race status disabled/open set to FASLE.
        For cS = 1 To Comp.TotNumSessions
            For cH = 1 To ChOss.NumHeats(cS)
                For cR = 1 To ChOss.NumRaces(cS, cH)
                    ' Only races whose status is neither Open nor Disabled stay editable at this
                    ' point. For example, a Closed race in an unlocked session stays True.
                    If ChOss.RS(cS, cH, cR) = RaceStatus.Open Then
                        EnabledFunctionGroup1(cS, cH, cR) = False
                    End If

                    If ChOss.RS(cS, cH, cR) = RaceStatus.Disabled Then
                        EnabledFunctionGroup1(cS, cH, cR) = False
                    End If

                Next
            Next
        Next

    End Sub ''End InitDisabledFunctionsGroup1(

    ''' <summary>
    ''' Same stage rules as group 1, but per heat. Then every heat whose ChOss.HS is Active or
    ''' Disabled is locked, so only heats with another status accept penalty edits.
    ''' </summary>
    Private Sub InitDisabledFunctionsGroup2()
        ' GetNewPenaltyPoints

        ReDim EnabledFunctionGroup2(Comp.TotNumSessions, ChOss.MaxUsedHeats)

        Dim cS As Integer
        Dim cH As Integer

        '---- START ALL = TRUE ----
        For cS = 1 To Comp.TotNumSessions
            For cH = 1 To ChOss.MaxUsedHeats
                EnabledFunctionGroup2(cS, cH) = True
            Next
        Next
        '---- END ALL = TRUE ----

        If ChOss.CFtoFinals = False Then

            If Comp.NumSemiFinals = 0 Then

                If ChOss.FinalsStarted = True Then
                    For cS = 1 To Comp.NumSessions
                        For cH = 1 To ChOss.MaxUsedHeats
                            EnabledFunctionGroup2(cS, cH) = False
                        Next
                    Next
                End If

            ElseIf Comp.NumSemiFinals = 1 Then

                If ChOss.SemiFinalsStarted = True Then
                    For cS = 1 To Comp.NumSessions
                        For cH = 1 To ChOss.NumHeats(cS)
                            EnabledFunctionGroup2(cS, cH) = False
                        Next
                    Next
                End If

                'Only Final Sessions are disabled when ChOss.FinalsStarted(True or False) 
                If Comp.LowerFinals = False Then
                    If ChOss.FinalsStarted = True Then
                        For cH = 1 To ChOss.NumHeats(Comp.NumSessions + 1)
                            EnabledFunctionGroup2(Comp.NumSessions + 1, cH) = False
                        Next
                    End If
                ElseIf Comp.LowerFinals = True Then
                    If ChOss.FinalStarted(1) = True Then
                        For cH = 1 To ChOss.NumHeats(Comp.NumSessions + 1)
                            EnabledFunctionGroup2(Comp.NumSessions + 1, cH) = False
                        Next
                    End If
                End If
            Else
                MsgBox("Internal ERROR!")
            End If

        End If

        'All Races in all Sessions set to FASLE when stated as open.
        For cS = 1 To Comp.TotNumSessions
            For cH = 1 To ChOss.NumHeats(cS)
                If ChOss.HS(cS, cH) = HeatStatus.Active Then
                    EnabledFunctionGroup2(cS, cH) = False
                End If
            Next
        Next

        'All Races in all Sessions set to FASLE when stated as Disabled.
        For cS = 1 To Comp.TotNumSessions
            For cH = 1 To ChOss.NumHeats(cS)
                If ChOss.HS(cS, cH) = HeatStatus.Disabled Then
                    EnabledFunctionGroup2(cS, cH) = False
                End If
            Next
        Next

    End Sub ''End InitDisabledFunctionsGroup2(

    ''' <summary>
    ''' Applies the same stage rules and the Disabled lock per heat. The last pass then re-opens
    ''' each Active heat whose races are all Closed and locks each Active heat with any race not
    ''' Closed, overriding the stage rules for Active heats.
    ''' </summary>
    Private Sub InitDisabledFunctionsGroup3()
        'GetNew Total Points.

        ReDim EnabledFunctionGroup3(Comp.TotNumSessions, ChOss.MaxUsedHeats)

        Dim cS As Integer
        Dim cH As Integer
        Dim cR As Integer

        '---- START ALL = TRUE ----
        For cS = 1 To Comp.TotNumSessions
            For cH = 1 To ChOss.MaxUsedHeats
                EnabledFunctionGroup3(cS, cH) = True
            Next
        Next
        '---- END ALL = TRUE ----

        If ChOss.CFtoFinals = False Then

            If Comp.NumSemiFinals = 0 Then

                If ChOss.FinalsStarted = True Then
                    For cS = 1 To Comp.NumSessions
                        For cH = 1 To ChOss.MaxUsedHeats
                            EnabledFunctionGroup3(cS, cH) = False
                        Next
                    Next
                End If

            ElseIf Comp.NumSemiFinals = 1 Then

                If ChOss.SemiFinalsStarted = True Then
                    For cS = 1 To Comp.NumSessions
                        For cH = 1 To ChOss.NumHeats(cS)
                            EnabledFunctionGroup3(cS, cH) = False
                        Next
                    Next
                End If

                'Only Final Sessions are disabled when ChOss.FinalsStarted(True or False) 
                If Comp.LowerFinals = False Then
                    If ChOss.FinalsStarted = True Then
                        For cH = 1 To ChOss.NumHeats(Comp.NumSessions + 1)
                            EnabledFunctionGroup3(Comp.NumSessions + 1, cH) = False
                        Next
                    End If
                ElseIf Comp.LowerFinals = True Then
                    If ChOss.FinalStarted(1) = True Then
                        For cH = 1 To ChOss.NumHeats(Comp.NumSessions + 1)
                            EnabledFunctionGroup3(Comp.NumSessions + 1, cH) = False
                        Next
                    End If
                End If
            Else
                MsgBox("Internal ERROR!")
            End If

        End If

        'All Races in all Sessions set to FASLE when stated as Disabled.
        For cS = 1 To Comp.TotNumSessions
            For cH = 1 To ChOss.NumHeats(cS)
                If ChOss.HS(cS, cH) = HeatStatus.Disabled Then
                    EnabledFunctionGroup3(cS, cH) = False
                End If
            Next
        Next

        For cS = 1 To Comp.TotNumSessions
            For cH = 1 To ChOss.NumHeats(cS)
                If ChOss.HS(cS, cH) = HeatStatus.Active Then
                    ' Set to True first; any race that is not Closed then turns it back to False.
                    ' For example, an Active heat with three Closed races ends True even if a
                    ' stage rule had locked it.
                    EnabledFunctionGroup3(cS, cH) = True
                    For cR = 1 To ChOss.NumRaces(cS, cH)
                        If ChOss.RS(cS, cH, cR) <> RaceStatus.Closed Then
                            EnabledFunctionGroup3(cS, cH) = False
                        End If
                    Next
                End If
            Next
        Next

    End Sub ''End InitDisabledFunctionsGroup3(

    ''' <summary>
    ''' Only colours the boxes. ControlEnabled reads the same tables at edit time, so the colour and
    ''' the behaviour agree until the tables are rebuilt.
    ''' </summary>
    Private Sub GreyOutControls(ByVal cS As Integer, ByVal cH As Integer)

        Dim cl As Integer
        Dim cR As Integer

        If TotalsOnly = False Then

            For cR = 1 To ChOss.NumRaces(cS, cH)
                For cl = 1 To ChOss.NumLines(cS, cH)
                    If EnabledFunctionGroup1(cS, cH, cR) = True Then
                        tbox_RRE(cR, cl).ForeColor = EnabledButtonForeColor
                    Else
                        tbox_RRE(cR, cl).ForeColor = DisabledButtonForeColor
                    End If
                Next
            Next

            For cl = 1 To ChOss.NumLines(cS, cH)
                If EnabledFunctionGroup2(cS, cH) = True Then
                    tbox_PPE(cl).ForeColor = EnabledButtonForeColor
                Else
                    tbox_PPE(cl).ForeColor = DisabledButtonForeColor
                End If
            Next

        Else
            For cl = 1 To ChOss.NumLines(cS, cH)
                If EnabledFunctionGroup3(cS, cH) = True Then
                    tbox_TRRE(cl).ForeColor = EnabledButtonForeColor
                Else
                    tbox_TRRE(cl).ForeColor = DisabledButtonForeColor
                End If
            Next

        End If
    End Sub ''End GreyOutControls(

    ''' <summary>
    ''' Returns the table entry for the given key. cR is used only for G1, and cL is never used. An
    ''' unknown key shows a message and returns False, the default for Boolean.
    ''' </summary>
    Private Function ControlEnabled(ByVal Type As String, ByVal cS As Integer, ByVal cH As Integer, ByVal cR As Integer, ByVal cL As Integer) As Boolean

        Select Case Type

            Case Is = "G1" 'Group 1.
                If EnabledFunctionGroup1(cS, cH, cR) = True Then
                    ControlEnabled = True
                Else
                    ControlEnabled = False
                End If

            Case Is = "G2" 'Group 2.                
                If EnabledFunctionGroup2(cS, cH) = True Then
                    ControlEnabled = True
                Else
                    ControlEnabled = False
                End If

            Case Is = "G3" 'Group 3.                
                If EnabledFunctionGroup3(cS, cH) = True Then
                    ControlEnabled = True
                Else
                    ControlEnabled = False
                End If

            Case Else
                MsgBox("Internal ERROR! Subs GreyOutControls & ControlEnabled must be expanded!")

        End Select

    End Function ''End ControlEnabled(

    ''' <summary>
    ''' Draws slanted headings above the columns of the heat named by ActiveSession and ActiveHeat.
    ''' For 3 races with the first box at X = 190, race headings go at 200, 260 and 320, and
    ''' "Penalty Points" at 320 + 60 + 40 = 420, which is 10 px past the penalty box at 410.
    ''' </summary>
    Private Sub pnl_OSS_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles pnl_Heat.Paint

        Dim TempX As Integer
        Dim TempY As Integer
        Dim XStep As Integer
        Dim cR As Integer

        If HeatPanelOK = True Then

            XStep = RaceX + SpaceBetweenControlsH

            If TotalsOnly = False Then
                TempX = tbox_RRE(1, 1).Location.X + 10
                TempY = tbox_RRE(1, 1).Location.Y - 20

                For cR = 1 To ChOss.NumRaces(ActiveSession, ActiveHeat)
                    WriteRaceWithAngle(e, TempX, TempY, Brushes.Black, ChOss.Races(ActiveSession, ActiveHeat, cR))
                    ' The transform is reset after each heading, so the rotation and translation
                    ' do not pile up from one heading to the next.
                    e.Graphics.ResetTransform()
                    TempX = TempX + XStep
                Next

                TempX = TempX + RaceX
                WriteRaceWithAngle(e, TempX, TempY, Brushes.Blue, "Penalty Points")
                e.Graphics.ResetTransform()

                TempX = TempX + XStep

            Else 'TotalsOnly.
                TempX = tbox_PPE(1).Location.X + 10
                TempY = tbox_PPE(1).Location.Y - 20

                WriteRaceWithAngle(e, TempX, TempY, Brushes.Blue, "Penalty Points")
                e.Graphics.ResetTransform()

                TempX = tbox_TRRE(1).Location.X + 10
                TempY = tbox_TRRE(1).Location.Y - 20

                WriteRaceWithAngle(e, TempX, TempY, Brushes.Blue, "Total Points")
                e.Graphics.ResetTransform()

            End If

        End If 'HeatPanelOK = True

    End Sub ''End pnl_OSS_Paint(

    ''' <summary>
    ''' Rotates the drawing by -20 degrees and then appends the translation, so the text is tilted
    ''' about its own origin and then moved to (X, Y). The caller must reset the transform
    ''' afterwards. The text is passed through ValPrtTxt before drawing.
    ''' </summary>
    Private Sub WriteRaceWithAngle(ByVal e As System.Windows.Forms.PaintEventArgs, ByVal X As Integer, ByVal Y As Integer, ByVal Colour As Brush, ByVal RaceName As String)

        Dim tmpFont As New Font("Arial", 14, FontStyle.Bold, GraphicsUnit.Pixel)

        e.Graphics.RotateTransform(-20)
        e.Graphics.TranslateTransform(X, Y, System.Drawing.Drawing2D.MatrixOrder.Append)
        e.Graphics.DrawString(ValPrtTxt(RaceName), tmpFont, Colour, 0, 0)
        tmpFont.Dispose()

    End Sub ''End WriteRaceWithAngle(

    ''' <summary>
    ''' Creates one session button per session and MaxUsedHeats heat buttons per session, all inside
    ''' pnl_SHBP. Positions, widths, heat Names and heat captions are set later by RePosSHBP.
    ''' </summary>
    Private Sub CreateSHButtons()

        Dim cS As Integer
        Dim cH As Integer

        ReDim btn_Session(Comp.TotNumSessions)
        ReDim btn_Heat(Comp.TotNumSessions, ChOss.MaxUsedHeats)

        For cS = 1 To Comp.TotNumSessions

            btn_Session(cS) = New Button
            btn_Session(cS).Width = SHBPSesButWidth
            ' The session number becomes the Name so the click handler can parse it; heat buttons
            ' get their "session.heat" Name in RePosSHBP.
            btn_Session(cS).Name = CStr(cS)
            btn_Session(cS).Text = Comp.SessionDesc(cS, False, False)
            AddHandler btn_Session(cS).Click, AddressOf Handler_btn_Session_Click
            pnl_SHBP.Controls.Add(btn_Session(cS))

            For cH = 1 To ChOss.MaxUsedHeats
                btn_Heat(cS, cH) = New Button
                btn_Heat(cS, cH).Width = SHBPSesButWidth
                AddHandler btn_Heat(cS, cH).Click, AddressOf Handler_btn_Heat_Click
                pnl_SHBP.Controls.Add(btn_Heat(cS, cH))
            Next
        Next

    End Sub ''End CreateSHButtons

    ''' <summary>
    ''' ReDim Preserve can only change the last dimension, so btn_Heat keeps its session dimension
    ''' and grows by heat. A new button is created at index MaxUsedHeats for every session.
    ''' </summary>
    Private Sub CreateOneMoreHeatButton(ByVal cH As Integer)

        Dim cS As Integer

        ReDim Preserve btn_Session(Comp.TotNumSessions)
        ReDim Preserve btn_Heat(Comp.TotNumSessions, ChOss.MaxUsedHeats)

        For cS = 1 To Comp.TotNumSessions

            btn_Heat(cS, ChOss.MaxUsedHeats) = New Button
            btn_Heat(cS, ChOss.MaxUsedHeats).Width = SHBPSesButWidth
            AddHandler btn_Heat(cS, ChOss.MaxUsedHeats).Click, AddressOf Handler_btn_Heat_Click
            pnl_SHBP.Controls.Add(btn_Heat(cS, ChOss.MaxUsedHeats))

        Next

    End Sub ''End CreateOneMoreHeatButton(

    ''' <summary>
    ''' Recalculates the widths, hides every button, then puts each session button in a top row with
    ''' its heat buttons beneath it, within the session button's span. Final sessions (Comp.isFinal)
    ''' list their heats in reverse, so the highest-numbered heat is on the left.
    ''' </summary>
    Private Sub RePosSHBP()

        Dim cS As Integer
        Dim cH As Integer
        Dim tmpHeatNum As Integer
        Dim tmpFrom As Integer
        Dim tmpTo As Integer
        Dim tmpStep As Integer
        Dim tmpX As Integer
        Dim tmpCount As Integer
        Dim tmpY As Integer

        ReCalcSHBP(SHBPMargin, pnl_SHBP.Width, SHBPSesButWidth, SHBPHeatButWidth)

        For cS = 1 To Comp.TotNumSessions

            btn_Session(cS).Visible = False
            For cH = 1 To ChOss.MaxUsedHeats
                btn_Heat(cS, cH).Visible = False
            Next

        Next

        tmpX = SHBPMargin
        tmpCount = SHBPMargin
        tmpY = SHBPMargin

        For cS = 1 To Comp.TotNumSessions

            tmpFrom = 1
            tmpTo = ChOss.NumHeats(cS)
            tmpStep = 1

            If Comp.isFinal(cS) = True Then
                tmpFrom = ChOss.NumHeats(cS)
                tmpTo = 1
                tmpStep = -1
            End If

            btn_Session(cS).Visible = True
            btn_Session(cS).Location = New System.Drawing.Point(tmpX, tmpY)
            btn_Session(cS).Width = SHBPSesButWidth
            ' The next session starts at margin + cS * (width + margin). With a margin of 5 and a
            ' width of 200, session 1 is at 5 and session 2 at 210.
            tmpX = SHBPMargin + cS * (SHBPSesButWidth + SHBPMargin)

            tmpCount = btn_Session(cS).Location.X
            tmpHeatNum = 0
            For cH = tmpFrom To tmpTo Step tmpStep
                tmpHeatNum = tmpHeatNum + 1
                btn_Heat(cS, cH).Visible = True
                btn_Heat(cS, cH).Name = CStr(cS) & "." & CStr(cH)
                If tpAutoTest = False Then
                    btn_Heat(cS, cH).Text = Comp.HeatDesc(cS, cH, ChOss.NumHeats(cS), True, False, False, False)
                Else
                    btn_Heat(cS, cH).Text = "H" & CStr(cS) & CStr(cH)
                End If

                ' The heat row is one margin below the session row, using session 1's button
                ' height.
                btn_Heat(cS, cH).Location = New System.Drawing.Point(tmpCount, tmpY + btn_Session(1).Height + SHBPMargin)
                btn_Heat(cS, cH).Width = SHBPHeatButWidth(cS)
                ' The k-th heat shown sits at session X + (k - 1) * (heat width + margin). For a
                ' session at 210 with heat width 64, the heats are at 210, 279 and 348.
                tmpCount = btn_Session(cS).Location.X + tmpHeatNum * (SHBPHeatButWidth(cS) + SHBPMargin)
            Next
        Next

        ' Two button rows and three margins; it assumes that btn_Heat(1, 1) exists.
        pnl_SHBP.Height = SHBPMargin + btn_Session(1).Height + SHBPMargin + btn_Heat(1, 1).Height + SHBPMargin

    End Sub ''End RePosSHBP

    ''' <summary>
    ''' Shares the panel equally among the sessions, then each session's width among its heats, with
    ''' CInt rounding. For example, a panel of 1000 with a margin of 5 and 4 sessions gives (1000 -
    ''' 10 - 15) / 4 = 243.75, so 244. Three heats then get (244 - 10) / 3 = 78 each. Each session
    ''' needs at least one heat, or CInt of the non-finite quotient throws.
    ''' </summary>
    Private Sub ReCalcSHBP(ByVal SHBPMargin As Integer, ByVal PnlWidth As Integer, ByRef SesWidth As Integer, ByRef HeatWidth() As Integer)

        Dim cS As Integer

        SesWidth = CInt((PnlWidth - 2 * SHBPMargin - (Comp.TotNumSessions - 1) * (SHBPMargin)) / Comp.TotNumSessions)

        For cS = 1 To Comp.TotNumSessions
            HeatWidth(cS) = CInt((SesWidth - (ChOss.NumHeats(cS) - 1) * (SHBPMargin)) / ChOss.NumHeats(cS))
        Next

    End Sub ''End ReCalcSHBP

    Private Sub Handler_btn_Session_Click(ByVal Sender As Object, ByVal e As EventArgs)

        Dim tmpData() As String
        Dim cS As Integer

        tmpData = CType(Sender, System.Windows.Forms.Button).Name.Split(CChar("."))
        cS = CInt(tmpData(0))

        ' Choosing a session always shows its heat 1; in a final session that button is the
        ' rightmost because heats are listed in reverse.
        ActiveSession = cS
        ActiveHeat = 1

        ' Clears the highlight from every control in pnl_SHBP before highlighting the new session
        ' and heat.
        For Each tmpCtl As Control In pnl_SHBP.Controls
            tmpCtl.BackColor = System.Drawing.Color.FromKnownColor(Drawing.KnownColor.Control)
        Next

        btn_Session(cS).BackColor = Color.LightBlue
        btn_Heat(cS, 1).BackColor = Color.LightBlue

        ReDisplayHeatPanel(cS, 1)

    End Sub ''End Handler_btn_Session_Click(

    Private Sub Handler_btn_Heat_Click(ByVal Sender As Object, ByVal e As System.EventArgs)

        Dim tmpData() As String
        Dim cS As Integer
        Dim cH As Integer

        ' Expects the "session.heat" Name set by RePosSHBP.
        tmpData = CType(Sender, System.Windows.Forms.Button).Name.Split(CChar("."))
        cS = CInt(tmpData(0))
        cH = CInt(tmpData(1))

        ActiveSession = cS
        ActiveHeat = cH

        For Each tmpCtl As Control In pnl_SHBP.Controls
            tmpCtl.BackColor = System.Drawing.Color.FromKnownColor(Drawing.KnownColor.Control)
        Next

        btn_Session(cS).BackColor = Color.LightBlue
        btn_Heat(cS, cH).BackColor = Color.LightBlue

        ReDisplayHeatPanel(cS, cH)

    End Sub ''End Handler_btn_Heat_Click(

    ''' <summary>
    ''' Marks the form as changed and sets one slot by ActiveSession. With NumSessions = 4 and
    ''' NumSemiFinals = 1, sessions 1 to 4 set slot 1, session 5 sets slot 2, and sessions 6 and up
    ''' set slot 3 plus the per-heat flags. This relies on ActiveSession and ActiveHeat matching the
    ''' edited box, which holds because only boxes of the displayed heat are visible.
    ''' </summary>
    Private Sub RegisterUserInput(ByVal _recalcFinal As Boolean)

        '' Used in many places.

        ThisFormHavePendingChanges = True

        '''' GUI, Unit Sessions.
        If ActiveSession <= Comp.NumSessions Then

            PendingUpdatesInUnit(1) = True

        ElseIf Comp.NumSemiFinals = 1 _
        AndAlso ActiveSession = Comp.NumSessions + 1 Then

            PendingUpdatesInUnit(2) = True

        ElseIf ActiveSession >= Comp.NumSessions + Comp.NumSemiFinals + 1 Then

            PendingUpdatesInUnit(3) = True

            PendingUpdatesInFinal(ActiveHeat) = True

            If _recalcFinal = True Then
                RecalcFinal(ActiveHeat) = True
            End If

        End If

    End Sub ''End RegisterUserInput(

    Private Sub ValidateAllData()

    End Sub ''End ValidateAllData(

    ''' <summary>
    ''' Copies the pending flags into ChOss and then clears the local ones. ChOss flags are only
    ''' ever set to True here, never cleared. The edited values themselves were already written into
    ''' ChOss when each edit was confirmed.
    ''' </summary>
    Private Sub SaveAllData()

        Dim ListCount As Integer

        If tmpReSeed = True Then
            ChOss.ReSeed = True
            tmpReSeed = False
        End If

        For ListCount = 1 To 3
            If PendingUpdatesInUnit(ListCount) = True Then
                ChOss.SavedUpdatesInUnit(ListCount) = True
            End If
            PendingUpdatesInUnit(ListCount) = False
        Next

        ' Walks the same range that Load used to size the final-heat arrays.
        For ListCount = 1 To ChOss.NumHeats(Comp.TotNumSessions)
            If PendingUpdatesInFinal(ListCount) = True Then
                ChOss.SavedUpdatesInFinal(ListCount) = True
            End If
            PendingUpdatesInFinal(ListCount) = False '<<<< Cleans up (clears false conditions.)

            If RecalcFinal(ListCount) = True Then
                ChOss.RecalcFinal(ListCount) = True
            End If
            RecalcFinal(ListCount) = False

        Next

        ThisFormHavePendingChanges = False
        ThisFormHaveSavedChanges = True

    End Sub ''End SaveAllData(

    ''' <summary>
    ''' Asks before saving, with No as the default button. Yes saves, and No leaves the changes
    ''' pending; the form stays open either way.
    ''' </summary>
    Private Sub btn_Save_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Save.Click

        '''' GUI
        If ThisFormHavePendingChanges = True Then

            Dim tmpDialogResult As DialogResult = MessageBox.Show("Do you want to save your changes?", "Saving Changes...", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2)

            If tmpDialogResult = Windows.Forms.DialogResult.Yes Then

                SaveAllData()

            ElseIf tmpDialogResult = Windows.Forms.DialogResult.No Then

            Else

                ' A YesNo box returns only Yes or No, so this branch does not run.
                MsgBox("Internal Error 1")

            End If

        Else

            MsgBox("No changes found. Nothing to save.")

        End If

    End Sub ''End btn_Save_Click(

    ''' <summary>
    ''' On a modal form, setting DialogResult closes it. Yes saves and returns OK. No returns OK
    ''' only if an earlier save happened, otherwise Cancel. Cancel leaves the form open.
    ''' </summary>
    Private Sub btn_Close_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Close.Click

        Dim tmpDialogResult As DialogResult

        '''' GUI
        If ThisFormHavePendingChanges = True Then

            Dim tmpTitle As String = "You have unsaved changes." & ControlChars.CrLf & ControlChars.CrLf
            Dim tmpCaption As String = "Do you want to save these changes before Closing?"
            tmpDialogResult = MessageBox.Show(tmpTitle & tmpCaption, "Saving Changes...", MessageBoxButtons.YesNoCancel, MessageBoxIcon.Information, MessageBoxDefaultButton.Button3)

            If tmpDialogResult = Windows.Forms.DialogResult.Yes Then

                SaveAllData()
                Me.DialogResult = Windows.Forms.DialogResult.OK

            ElseIf tmpDialogResult = Windows.Forms.DialogResult.No Then

                If ThisFormHaveSavedChanges = True Then
                    Me.DialogResult = Windows.Forms.DialogResult.OK
                Else
                    Me.DialogResult = Windows.Forms.DialogResult.Cancel
                End If

            ElseIf tmpDialogResult = Windows.Forms.DialogResult.Cancel Then

            Else

                MsgBox("Internal Error 2")

            End If

        Else

            ' With nothing pending it still asks before closing, with No as the default button.
            tmpDialogResult = MessageBox.Show("Do you want to Close?", "Closing...", MessageBoxButtons.YesNo, MessageBoxIcon.Information, MessageBoxDefaultButton.Button2)

            If tmpDialogResult = Windows.Forms.DialogResult.Yes Then

                If ThisFormHaveSavedChanges = True Then
                    Me.DialogResult = Windows.Forms.DialogResult.OK
                Else
                    Me.DialogResult = Windows.Forms.DialogResult.Cancel
                End If

            ElseIf tmpDialogResult = Windows.Forms.DialogResult.No Then

            Else

                MsgBox("Internal Error 3")

            End If

        End If


    End Sub ''End btn_Close_Click(

    ''' <summary>
    ''' Saves without asking when changes are pending, then closes with OK. Otherwise it closes with
    ''' OK or Cancel depending on whether an earlier save happened.
    ''' </summary>
    Private Sub btn_SaveClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_SaveClose.Click

        '''' GUI
        If ThisFormHavePendingChanges = True Then

            SaveAllData()

            Me.DialogResult = Windows.Forms.DialogResult.OK

        Else

            If ThisFormHaveSavedChanges = True Then
                Me.DialogResult = Windows.Forms.DialogResult.OK
            Else
                Me.DialogResult = Windows.Forms.DialogResult.Cancel
            End If

        End If

    End Sub ''End btn_SaveClose_Click

    Private Sub btn_Cancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Cancel.Click

        ' Returns Cancel even after an earlier save; values already written into ChOss stay there.
        Me.DialogResult = DialogResult.Cancel

    End Sub ''End btn_Cancel_Click(

    ''' <summary>
    ''' Only shows a message box.
    ''' </summary>
    Private Sub SetDisabled_OLD()

        MsgBox("Do Not Use!")

    End Sub ''End SetDisabled_OLD(

    ''' <summary>
    ''' Only shows a message box; the parameters are not read.
    ''' </summary>
    Private Sub DefineHeatPanel(ByVal cS As Integer, ByVal cH As Integer)

        MsgBox("Do not Use")

    End Sub ''End DefineHeatPanel(

    Private Sub CreateControlsOLD()

    End Sub ''End CreateControlsOLD(

    ''' <summary>
    ''' After its message, builds name boxes and total boxes. The total boxes go at the same X as
    ''' the names, starting one row lower (Y = 120), with the usual 40 px pitch.
    ''' </summary>
    Private Sub CreateControlsTotalsOnly()

        MsgBox("Not used")

        Dim UnitLine As Integer
        Dim TempX As Integer
        Dim TempY As Integer

        Dim StartX As Integer = 20
        Dim StartY As Integer = 80
        Dim BoxY As Integer = 20

        ReDim tbox_TPI(ChOss.MaxUsedLines)
        ReDim tbox_TRRE(ChOss.MaxUsedLines)

        pnl_Heat.BackColor = System.Drawing.Color.Pink
        pnl_Heat.AutoScroll = True
        Me.Controls.Add(pnl_Heat)

        For UnitLine = 1 To ChOss.MaxUsedLines
            tbox_TPI(UnitLine) = New TextBox
            tbox_TPI(UnitLine).Font = New System.Drawing.Font("Arial", 12, Drawing.FontStyle.Regular)
            tbox_TPI(UnitLine).Size = New System.Drawing.Size(TPIX, ControlY)
            tbox_TPI(UnitLine).BackColor = Color.WhiteSmoke
            tbox_TPI(UnitLine).ReadOnly = True
            tbox_TPI(UnitLine).TabStop = False
            pnl_Heat.Controls.Add(tbox_TPI(UnitLine))
        Next

        For UnitLine = 1 To ChOss.MaxUsedLines
            tbox_TRRE(UnitLine) = New TextBox
            tbox_TRRE(UnitLine).TextAlign = HorizontalAlignment.Center
            tbox_TRRE(UnitLine).Size = New System.Drawing.Size(RaceX, BoxY)
            tbox_TRRE(UnitLine).ReadOnly = True
            tbox_TRRE(UnitLine).BackColor = System.Drawing.Color.White
            AddHandler tbox_TRRE(UnitLine).Click, AddressOf Handler_tbox_Total_Click
            AddHandler tbox_TRRE(UnitLine).KeyPress, AddressOf Handler_tbox_Total_KeyPress
            pnl_Heat.Controls.Add(tbox_TRRE(UnitLine))
        Next

        TempX = StartX
        TempY = StartY

        'Position the TPI boxes.
        For UnitLine = 1 To ChOss.MaxUsedLines
            tbox_TPI(UnitLine).Location = New System.Drawing.Point(TempX, TempY)
            TempY = TempY + ControlY + SpaceBetweenControlsH
        Next

        TempY = StartY + ControlY + SpaceBetweenControlsH

        For UnitLine = 1 To ChOss.MaxUsedLines
            tbox_TRRE(UnitLine).Location = New System.Drawing.Point(TempX, TempY)
            TempY = TempY + ControlY + SpaceBetweenControlsH
        Next

    End Sub ''End CreateControlsTotalsOnly(

End Class
