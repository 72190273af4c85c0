' Shows one of the two tie-break panels on the results form and drives the buttons and ID column
' of the heat panel. LoadTieBreak switches the display to a tie-break: it resets the navigation
' button colours, shows the chosen panel and styles it by status. MakeOSSInvisible hides every
' prepared line and race control. SetTPIID and the two ID handlers fill the identification column
' and write the choice into Comp, saving it with WriteCompFile. AdjustHeatBottomButtons and its
' outer-round variant count the entered race results and then enable, disable or hide the heat's
' bottom buttons.
Imports M12 = ElteLix.Module12_Main
Imports M15 = ElteLix.M15
Imports M14 = ElteLix.Module14_Globals
Imports M3 = ElteLix.Module03_ReadWriteCompFile

Partial Public Class frm_OSS
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Set to "TieBreak" by LoadTieBreak so other code can tell that a tie-break panel is on
    ''' screen.
    ''' </summary>
    Private DisplayedUnit As String

    '-------------- Allgemein wichtige Variablen
    Private CurrentlyDisplayedTB As Integer 'Die als Nbzt aktuell angezeigte TB für WB

    ''' <summary>
    ''' Panel background colours for each status: open (Active), closed, and start.
    ''' </summary>
    Private ColorPanelOpen As Color = Color.PaleGreen
    Private ColorPanelClosed As Color = Color.LightSteelBlue
    Private ColorPanelStart As Color = Color.LightGray
    ''' <summary>
    ''' Navigation button colours: the viewed colour marks the session, heat or tie-break button
    ''' whose panel is shown, and the other colour marks all the rest.
    ''' </summary>
    Private ColorButtonPanelViewed As Color = Color.Yellow
    Private ColorButtonPanelNotViewed As Color = Color.Gainsboro


    '---------------- TieBreak Variablen
    '--- Steuerelemente in gemeinsamer Verwendung mehrerer TBs
    Private pnl_TB(2) As Panel
    ''' <summary>
    ''' The code loops groups 1 to TB_NumGroups and positions 1 to TB_NumTPIinGroups when it locks a
    ''' closed tie-break.
    ''' </summary>
    Private cbox_TB_Pos(,,) As ComboBox   'Index: TB, Nbr, Pos
    ''' <summary>
    ''' Shows "Open" in green or "Closed" in red for tie-breaks 1 and 2.
    ''' </summary>
    Private lbl_TB_Status(2) As Label
    '--- Steuerelemente für HS-INFOS oben bei Zeitfahren
    Private lbl_HeatHeading1 As Label
    Private lbl_HeatHeading2 As Label
    '--- Steuerelemente in Eingabebereich
    Private pnl_TeamID() As Panel   'Index: Pnl
    ''' <summary>
    ''' Only element 1 of the label and radio button arrays is used in this file.
    ''' </summary>
    Private lbl_TeamID() As Label   'Index: Label
    ''' <summary>
    ''' The four radio button arrays match ID types 1 to 4 in SetTPIID; the click handler reads the
    ''' type number from the button's Name.
    ''' </summary>
    Private rbtn_TeamID1() As RadioButton
    Private rbtn_TeamID2() As RadioButton
    Private rbtn_TeamID3() As RadioButton
    Private rbtn_TeamID4() As RadioButton
    ''' <summary>
    ''' Each line has two mirrored ID boxes whose Name has the form "Col.Line", which the
    ''' TextChanged handler parses.
    ''' </summary>
    Private tbox_TeamID1() As TextBox   'Index: Row
    Private tbox_TeamID2() As TextBox   'Index: Row
    ''' <summary>
    ''' HCN boxes hold the hat colour name and HCo boxes show the colour itself as their background,
    ''' one pair per column.
    ''' </summary>
    Private tbox_TeamHCN1() As TextBox   'Col=1, Index: Row
    Private tbox_TeamHCo1() As TextBox   'Col=1, Index: Row
    Private tbox_TeamHCN2() As TextBox   'Col=2, Index: Row
    Private tbox_TeamHCo2() As TextBox   'Col=2, Index: Row
    Private lbl_HS As Label
    ''' <summary>
    ''' MakeOSSInvisible indexes these as (race, line), so the column is the race number.
    ''' </summary>
    Private tbox_RRE(,) As TextBox   'Index: Col, Row
    Private tbox_TRRE() As TextBox   'Index: Row
    Private tbox_RRS(,) As TextBox   'Index: Col, Row
    Private tbox_PP() As TextBox
    Private tbox_Totals() As TextBox
    Private tbox_CF() As TextBox
    Private tbox_GT() As TextBox
    Private cbox_TBeF() As ComboBox   'Index: Row
    Private lbl_TBeF() As Label   'Index: Row
    Private tbox_Pos() As TextBox
    ''' <summary>
    ''' The test, view and close button arrays each hold two buttons, indices 1 and 2, one per
    ''' colour column.
    ''' </summary>
    Private xbtn_TestFill1Race() As System.Windows.Forms.Button
    Private xbtn_TestFillAllRaces() As System.Windows.Forms.Button
    Private xbtn_TestCloseHeat() As System.Windows.Forms.Button
    Private xbtn_ViewResults() As System.Windows.Forms.Button
    Private btn_CloseRace() As System.Windows.Forms.Button
    Private btn_CloseTotals As System.Windows.Forms.Button
    Private btn_Session() As Button
    ''' <summary>
    ''' Indexed (session, heat), with sessions counted across regular sessions, semi-finals and
    ''' finals.
    ''' </summary>
    Private btn_Heat(,) As Button
    Private btn_TBsBeforeSemiFinals As System.Windows.Forms.Button
    Private btn_TBsBeforeFinals As System.Windows.Forms.Button
    '--------------------- FORM RELATED STUFF
    Private Sub LoadTieBreak(ByVal xPanel As Integer)
        ' The use-PP checkbox is hidden and disabled while a tie-break is displayed.
        chbox_UsePP.Visible = False
        chbox_UsePP.Enabled = False

        CurrentlyDisplayedSession = 0  '0 steht für ein nicht Lauf-Panel
        CurrentlyDisplayedTB = xPanel

        Dim x, y, NrGroup, NrTPI As Integer

        'Buttons
        For x = 1 To Comp.NumSessions + Comp.NumSemiFinals + Comp.NumFinals
            btn_Session(x).BackColor = Me.ColorButtonPanelNotViewed
            For y = 1 To Comp.NumHeats(x)
                btn_Heat(x, y).BackColor = Me.ColorButtonPanelNotViewed
            Next
        Next
        ' Any xPanel other than 1 or 2 leaves both tie-break buttons unchanged.
        Select Case xPanel
            Case 1
                btn_TBsBeforeSemiFinals.BackColor = Me.ColorButtonPanelViewed
                btn_TBsBeforeFinals.BackColor = Me.ColorButtonPanelNotViewed
            Case 2
                btn_TBsBeforeFinals.BackColor = Me.ColorButtonPanelViewed
                btn_TBsBeforeSemiFinals.BackColor = Me.ColorButtonPanelNotViewed
        End Select
        'Panels NORMAL AN/AUS (abhängig vom Status)
        pnl_FormDataInfo.Visible = False
        ' Each panel is shown or hidden only when TB_Exists confirms that tie-break exists; a
        ' missing tie-break's panel is never touched.
        If xPanel = 1 Then
            If Me.TB_Exists(1) = True Then
                pnl_TB(1).Visible = True
            End If
            If Me.TB_Exists(2) = True Then
                pnl_TB(2).Visible = False
            End If
        End If
        If xPanel = 2 Then
            If Me.TB_Exists(2) = True Then
                pnl_TB(2).Visible = True
            End If
            If Me.TB_Exists(1) = True Then
                pnl_TB(1).Visible = False
            End If
        End If

        ' Active forces the panel visible and enabled even if the check above skipped it. Closed
        ' keeps the panel enabled but locks every position combo box. Any other status changes
        ' nothing here.
        Select Case Me.TB_Status(xPanel)
            Case M14.TBStatus.Active
                pnl_TB(xPanel).Visible = True 'damit es jetzt kommt
                Me.lbl_TB_Status(xPanel).Text = "Open"
                Me.lbl_TB_Status(xPanel).ForeColor = Color.Green
                Me.pnl_TB(xPanel).Enabled = True
                Me.pnl_TB(xPanel).BackColor = Me.ColorPanelOpen
            Case M14.TBStatus.Closed
                Me.lbl_TB_Status(xPanel).Text = "Closed"
                Me.lbl_TB_Status(xPanel).ForeColor = Color.Red
                For NrGroup = 1 To Me.TB_NumGroups(xPanel)
                    For NrTPI = 1 To Me.TB_NumTPIinGroups(xPanel, NrGroup)
                        Me.cbox_TB_Pos(xPanel, NrGroup, NrTPI).Enabled = False
                    Next
                Next
                Me.pnl_TB(xPanel).BackColor = Me.ColorPanelClosed
        End Select


        'Buttons im Heat-Panel aus machen
        btn_OpenHeat.Visible = False
        btn_CloseHeat.Visible = False
        btn_SortHeat.Visible = False
        ' Only Enabled is changed here; the visibility of these test buttons is left as it was.
        xbtn_TestCloseHeat(1).Enabled = False
        xbtn_TestCloseHeat(2).Enabled = False

        'Panel repositionieren
        RePositionTBPanel(xPanel)

        Me.DisplayedUnit = "TieBreak"
        DumpOssControlsCoordinates()
    End Sub
    ''' <summary>
    ''' Hides the controls up to PreparedOSSLines and PreparedOSSRaces, so every prepared row is
    ''' covered no matter how many lines the current heat uses.
    ''' </summary>
    Private Sub MakeOSSInvisible()
        '--- macht alle OSS-Steuerelemente unsichtbar
        Dim NrRace, NrLine As Integer

        'alles aus den Tabellen raus nehmen
        For NrLine = 1 To PreparedOSSLines
            ' The heading labels and the ID panel are hidden inside the line loop; if
            ' PreparedOSSLines is 0 they keep their current visibility.
            lbl_HS.Visible = False
            Me.lbl_HeatHeading1.Visible = False
            Me.lbl_HeatHeading2.Visible = False
            Me.pnl_TeamID(1).Visible = False
            tbox_TeamID1(NrLine).Visible = False
            tbox_TeamID2(NrLine).Visible = False
            tbox_TeamHCN1(NrLine).Visible = False
            tbox_TeamHCo1(NrLine).Visible = False
            tbox_TeamHCN2(NrLine).Visible = False
            tbox_TeamHCo2(NrLine).Visible = False
            Me.tbox_TRRE(NrLine).Visible = False
            Me.tbox_PP(NrLine).Visible = False
            Me.tbox_Totals(NrLine).Visible = False
            Me.tbox_CF(NrLine).Visible = False
            Me.tbox_GT(NrLine).Visible = False
            Me.cbox_TBeF(NrLine).Visible = False
            Me.lbl_TBeF(NrLine).Visible = False
            Me.tbox_Pos(NrLine).Visible = False
        Next
        ' Race controls are two-dimensional, so every prepared race is hidden for every prepared
        ' line.
        For NrRace = 1 To PreparedOSSRaces
            For NrLine = 1 To PreparedOSSLines
                tbox_RRE(NrRace, NrLine).Visible = False
                tbox_RRS(NrRace, NrLine).Visible = False
            Next
            Me.btn_CloseRace(NrRace).Visible = False
        Next
        Me.btn_CloseTotals.Visible = False
        '--- Warum ist das hier NOCH in frm_OSS
        Me.xbtn_ViewResults(1).Visible = False
        Me.xbtn_ViewResults(2).Visible = False
        Me.xbtn_TestFill1Race(1).Visible = False
        Me.xbtn_TestFill1Race(2).Visible = False
        Me.xbtn_TestFillAllRaces(1).Visible = False
        Me.xbtn_TestFillAllRaces(2).Visible = False
        Me.xbtn_TestCloseHeat(1).Visible = False
        Me.xbtn_TestCloseHeat(2).Visible = False
    End Sub

    '----------------------- DEBUGGING--------------------------
    Private Sub DeleteAllRaceResults()
        Dim S As Integer
        Dim Nbr As Integer
        Dim RncIdx As Integer
        Dim Line As Integer
        For S = 1 To Me.TotNumSessions
            For Nbr = 1 To Comp.NumHeats(S)
                For Line = 1 To Comp.NumLines(S, Nbr)
                    For RncIdx = 1 To Comp.OsxNumRaces(S, Nbr)
                        Comp.OssRRE(S, Nbr, RncIdx, Line) = ""
                        Comp.OssRRS(S, Nbr, RncIdx, Line) = ""
                    Next
                    ' The status is set inside the line loop, so it repeats for each line; a heat
                    ' with zero lines keeps its old status.
                    If S = 1 And Nbr = 1 Then
                        Comp.OssHS(S, Nbr) = M14.HeatStatus.Active
                    Else
                        Comp.OssHS(S, Nbr) = M14.HeatStatus.NotOpenedYet
                    End If
                    ' PP values are cleared only in heats that use PP.
                    If Comp.OssUsePP(S, Nbr) Then
                        Comp.OssPP(S, Nbr, Line) = ""
                    End If
                    Comp.OssTotal(S, Nbr, Line) = ""
                    Comp.OssCF(S, Nbr, Line) = ""
                    Comp.OssGT(S, Nbr, Line) = ""
                    Comp.OssPos(S, Nbr, Line) = ""
                Next
            Next
        Next
        ' The comp file is written once, after all fields have been reset.
        M3.WriteCompFile(M12.sp_CompFileName)
    End Sub
    '------------------------- ID TYPES stuff
    Private Sub Handler_xrbtn_TeamID_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim S, Nbr As Integer
        If DirectCast(sender, System.Windows.Forms.RadioButton).Checked = True AndAlso DirectCast(sender, System.Windows.Forms.RadioButton).Visible = True Then
            S = Me.CurrentlyDisplayedSession
            Nbr = Me.CurrentlyDisplayedHeat
            ' The button's Name must be a number; for example, a Name of "3" selects ID type 3
            ' (hat colours). A non-numeric Name makes CInt throw.
            Comp.OSSTPIIDType = CInt(DirectCast(sender, System.Windows.Forms.RadioButton).Name)
            SetTPIID(S, Nbr, Comp.OSSTPIIDType)
            M3.WriteCompFile(M12.sp_CompFileName)  '<<<<<<< Writes Comp.File
        End If
    End Sub
    Private Sub SetTPIID(ByVal S As Integer, ByVal H As Integer, ByVal IDType As Integer)
        Dim Line As Integer
        Select Case IDType
            Case 1 '---------- Start Nbr
                ' Comp.Type chooses the column heading; an unknown type shows a message box, but
                ' the line loop still runs.
                Select Case Comp.Type
                    Case "Ind"
                        lbl_TeamID(1).Text = M15.txtF05T340
                    Case "Pair"
                        lbl_TeamID(1).Text = M15.txtF05T341
                    Case "Team"
                        lbl_TeamID(1).Text = M15.txtF05T342
                    Case Else
                        MsgBox("Error in SetTPIID")
                End Select
                For Line = 1 To Comp.NumLines(S, H)
                    Me.tbox_TeamID1(Line).BringToFront()
                    Me.tbox_TeamID2(Line).BringToFront()
                    ' Draw maps the line to a unit index, and UnitName turns that into the shown
                    ' name.
                    Me.tbox_TeamID1(Line).Text = Comp.UnitName(Comp.Draw(S, H, Line))
                    Me.tbox_TeamID2(Line).Text = Comp.UnitName(Comp.Draw(S, H, Line))
                    Me.tbox_TeamID1(Line).ReadOnly = True
                    Me.tbox_TeamID2(Line).ReadOnly = True
                    Me.tbox_TeamID1(Line).TabStop = False
                    Me.tbox_TeamID2(Line).TabStop = False
                Next
            Case 2 '---------- Riding Color for Sprint
                Me.lbl_TeamID(1).Text = M15.txtF05T343
                For Line = 1 To Comp.NumLines(S, H)
                    Me.tbox_TeamID1(Line).BringToFront()
                    Me.tbox_TeamID2(Line).BringToFront()
                    Me.tbox_TeamID1(Line).Text = Comp.OssRidingColor(S, H, Line)
                    Me.tbox_TeamID2(Line).Text = Comp.OssRidingColor(S, H, Line)
                    Me.tbox_TeamID1(Line).ReadOnly = True
                    Me.tbox_TeamID2(Line).ReadOnly = True
                    Me.tbox_TeamID1(Line).TabStop = False
                    Me.tbox_TeamID2(Line).TabStop = False
                Next
            Case 3 '---------- HatColor
                Me.lbl_TeamID(1).Text = M15.txtF05T344
                ' Hat names and colours are indexed by line only, not by session or heat. ReadOnly
                ' and TabStop are left as the previous ID type set them.
                For Line = 1 To Comp.NumLines(S, H)
                    Me.tbox_TeamHCN1(Line).BringToFront()
                    Me.tbox_TeamHCN2(Line).BringToFront()
                    Me.tbox_TeamHCo1(Line).BringToFront()
                    Me.tbox_TeamHCo2(Line).BringToFront()
                    Me.tbox_TeamHCN1(Line).Text = Comp.OSSTPIHatColName(Line)
                    Me.tbox_TeamHCN2(Line).Text = Comp.OSSTPIHatColName(Line)
                    Me.tbox_TeamHCo1(Line).BackColor = Comp.OSSTPIHatColor(Line)
                    Me.tbox_TeamHCo2(Line).BackColor = Comp.OSSTPIHatColor(Line)
                Next
            ' Only the custom-ID type makes the boxes editable and tab stops; edits return through
            ' the TextChanged handler.
            Case 4 '---------- Individual
                Me.lbl_TeamID(1).Text = M15.txtF05T345
                For Line = 1 To Comp.NumLines(S, H)
                    Me.tbox_TeamID1(Line).BringToFront()
                    Me.tbox_TeamID2(Line).BringToFront()
                    Me.tbox_TeamID1(Line).Text = Comp.OSSTPICustomID(Line)
                    Me.tbox_TeamID2(Line).Text = Comp.OSSTPICustomID(Line)
                    Me.tbox_TeamID1(Line).ReadOnly = False
                    Me.tbox_TeamID2(Line).ReadOnly = False
                    Me.tbox_TeamID1(Line).TabStop = True
                    Me.tbox_TeamID2(Line).TabStop = True
                Next
        End Select
        ' An IDType outside 1 to 4 changes no label or box and checks no radio button;
        ' PosFirstFree still runs.
        If IDType = 1 Then Me.rbtn_TeamID1(1).Checked = True
        If IDType = 2 Then Me.rbtn_TeamID2(1).Checked = True
        If IDType = 3 Then Me.rbtn_TeamID3(1).Checked = True
        If IDType = 4 Then Me.rbtn_TeamID4(1).Checked = True
        PosFirstFree()
    End Sub
    ''' <summary>
    ''' Setting Text in code, from SetTPIID or the mirror copy below, also raises TextChanged. Only
    ''' the focused box is handled, so the mirror copy does not trigger a second round.
    ''' </summary>
    Private Sub Handler_xtbox_TeamID_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim SA As String()
        Dim Col As Integer
        Dim Line As Integer
        If DirectCast(sender, TextBox).Focused = True Then ' nur auf tbox-Change-Befehl reagieren, wenn tbox focused ist!!!
            'diese Rückkoppelung braucht es, weil zB. eine Änderung von 12345 auf 12 345 nur durch "Compressed" in frm_TPIDetails verändert werden kann
            SA = DirectCast(sender, TextBox).Name.Split(".")
            Col = SA(0)
            Line = SA(1)
            Select Case Col
                Case 1
                    ' The other column's box raises its own TextChanged, but it is not focused, so
                    ' it is ignored.
                    tbox_TeamID2(Line).Text = tbox_TeamID1(Line).Text
                Case 2
                    tbox_TeamID1(Line).Text = tbox_TeamID2(Line).Text
            End Select
            ' After mirroring, both columns hold the same text, so reading column 1 gives the
            ' typed value.
            Comp.OSSTPICustomID(Line) = tbox_TeamID1(Line).Text ' (da gibt es nur die 1 zum Schreiben, da tbox_ID tab_stop ist und die andere somit wg. read_only bei der Texteingabe nicht verändert werden kann)
            Comp.OSSTPICustomIDUsed = True
            RegistrateUserInput()  '<<<< Writes Comp.File (Sub ist die geeignetste, da sie ein Spezialfall von RefreshCurrentTextBox ist)
            M3.WriteCompFile(M12.sp_CompFileName)  '<<<<<<< Writes Comp.File
        End If
    End Sub
    ''' <summary>
    ''' Counts the entered results per race, classifies the heat as no race run, some run or all
    ''' run, and sets only the Enabled state of the bottom buttons; visibility is left alone.
    ''' </summary>
    Private Sub AdjustHeatBottomButtons(ByVal S As Integer, ByVal H As Integer)
        Dim RncIdx, Line, NumLines As Integer
        Dim NoRaceRan, SomeRacesRan, AllRacesRan As Boolean
        Dim RncCount() As Integer   'Index: RncIdx
        NoRaceRan = False
        SomeRacesRan = False
        AllRacesRan = False
        ' These flags stay False unless S is the last overall session, because only then does
        ' GetTBeFInfo fill them.
        Dim TBeF, JI, TI As Boolean
        If Comp.isLastOverallSession(S) Then
            GetTBeFInfo(S, H, TBeF, JI, TI)
        End If
        ' Sized to the race count, so RncCount(0) is unused.
        ReDim RncCount(Comp.OsxNumRaces(S, H))
        For RncIdx = 1 To Comp.OsxNumRaces(S, H)
            RncCount(RncIdx) = 0
            NumLines = Comp.NumLines(S, H)
            For Line = 1 To NumLines
                ' A line counts as run for a race unless its entry is empty or ".".
                If Comp.OssRRE(S, H, RncIdx, Line) <> "" And Comp.OssRRE(S, H, RncIdx, Line) <> "." Then
                    RncCount(RncIdx) += 1
                End If
            Next
        Next
        ' With 3 races and 4 lines, counts of 4,2,0 set only SomeRacesRan and 4,4,4 set
        ' AllRacesRan. Counts of 4,0,0 set no flag, because the first race is full, none is
        ' partial and the last is empty.
        For RncIdx = 1 To Comp.OsxNumRaces(S, H)
            If RncCount(RncIdx) = Comp.NumLines(S, H) Then
                If RncIdx = Comp.OsxNumRaces(S, H) Then
                    AllRacesRan = True
                End If
            ElseIf RncCount(RncIdx) > 0 And RncCount(RncIdx) < Comp.NumLines(S, H) Then
                SomeRacesRan = True
            ElseIf RncCount(RncIdx) = 0 And RncIdx = 1 Then
                NoRaceRan = True
            End If
        Next
        ' In auto-test mode the three flags must not be set together; for example, counts of 0,2
        ' set both NoRaceRan and SomeRacesRan and raise error 1.
        If M12.tpAutoTest Then
            If NoRaceRan And SomeRacesRan Then MsgBox("Internal ERROR 1 in AdjustHeatBottomButtons", MsgBoxStyle.Critical, "Internal ERROR")
            If NoRaceRan And AllRacesRan Then MsgBox("Internal ERROR 2 in AdjustHeatBottomButtons", MsgBoxStyle.Critical, "Internal ERROR")
            If SomeRacesRan And AllRacesRan Then MsgBox("Internal ERROR 3 in AdjustHeatBottomButtons", MsgBoxStyle.Critical, "Internal ERROR")
        End If
        ' The fill buttons change only in test mode; otherwise they keep their earlier state.
        If SomeRacesRan Then 'Zeituhr: Nur SomeRaces
            If Comp.OSSTestMode Then Me.xbtn_TestFill1Race(1).Enabled = True '1= als Color1
            If Comp.OSSTestMode Then Me.xbtn_TestFill1Race(2).Enabled = True '2= als Color2 (solange eine nichtgefinishte Reihe da ist, muss die so oft wird der Fill_1Race ausgelöst)
            If Comp.OSSTestMode Then Me.xbtn_TestFillAllRaces(1).Enabled = True '1= immer als Color1
            If Comp.OSSTestMode Then Me.xbtn_TestFillAllRaces(2).Enabled = True '2= wenn die 2. Farbe gefahren wird, immer als Color2
            Me.xbtn_ViewResults(1).Enabled = False '1= immer als Color1
            Me.xbtn_ViewResults(2).Enabled = False '2= wenn die 2. Farbe gefahren wird, immer als Color2
            Me.xbtn_TestCloseHeat(1).Enabled = False '1= immer als Color1
            Me.xbtn_TestCloseHeat(2).Enabled = False '2= wenn die 2. Farbe gefahren wird, immer als Color2
            Me.btn_SortHeat.Enabled = False
        End If
        ' Covers both the "first race empty" case and the case where complete races are followed
        ' by empty ones. Viewing results is allowed only in the second case.
        If Not AllRacesRan And Not SomeRacesRan Then 'Zeituhr: No Race ran 
            If Comp.OSSTestMode Then Me.xbtn_TestFill1Race(1).Enabled = True    '1= immer als ColorF 1
            If Comp.OSSTestMode Then Me.xbtn_TestFill1Race(2).Enabled = True    '2= wenn die 2. Farbe gefahren wird, immer als ColorF 2
            If Comp.OSSTestMode Then Me.xbtn_TestFillAllRaces(1).Enabled = True    '1= immer als ColorF 1
            If Comp.OSSTestMode Then Me.xbtn_TestFillAllRaces(2).Enabled = True    '2= wenn die 2. Farbe gefahren wird, immer als ColorF 2
            If NoRaceRan Then
                Me.xbtn_ViewResults(1).Enabled = False    '1= immer als ColorF 1
            Else
                Me.xbtn_ViewResults(1).Enabled = True    '1= immer als ColorF 1
            End If
            If NoRaceRan Then
                Me.xbtn_ViewResults(2).Enabled = False    '2= wenn die 2. Farbe gefahren wird, immer als ColorF 2
            Else
                Me.xbtn_ViewResults(2).Enabled = True    '2= wenn die 2. Farbe gefahren wird, immer als ColorF 2
            End If
            Me.xbtn_TestCloseHeat(1).Enabled = False    '1= immer als ColorF 1
            Me.xbtn_TestCloseHeat(2).Enabled = False    '2= wenn die 2. Farbe gefahren wird, immer als ColorF 2
            Me.btn_SortHeat.Enabled = False
        End If
        If AllRacesRan Then 'Zeituhr: All Races ran
            If Comp.OSSTestMode Then Me.xbtn_TestFill1Race(1).Enabled = False   '1= als Color F1
            If Comp.OSSTestMode Then Me.xbtn_TestFill1Race(2).Enabled = False   '2= als Color F2
            If Comp.OSSTestMode Then Me.xbtn_TestFillAllRaces(1).Enabled = False    '1= als Color F1
            If Comp.OSSTestMode Then Me.xbtn_TestFillAllRaces(2).Enabled = False    '2= als Color F2
            Me.xbtn_ViewResults(1).Enabled = True    '1= immer als ColorF 1
            Me.xbtn_ViewResults(2).Enabled = True    '2= wenn die 2. Farbe gefahren wird, immer als ColorF 2
            ' The close-heat test buttons are enabled only when OpenRaceNum2 differs from the race
            ' count.
            If OpenRaceNum2(S, H) = Comp.OsxNumRaces(S, H) Then
                Me.xbtn_TestCloseHeat(1).Enabled = False    '1= für Zeituhr immer als ColorF 1
                Me.xbtn_TestCloseHeat(2).Enabled = False    '2= für Zeituhr wenn die 2. Farbe gefahren wird, immer als ColorF 2
            Else
                Me.xbtn_TestCloseHeat(1).Enabled = True    '1= für Zeituhr immer als ColorF 1
                Me.xbtn_TestCloseHeat(2).Enabled = True    '2= für Zeituhr wenn die 2. Farbe gefahren wird, immer als ColorF 2
            End If
            ' In the last overall session, a heat with TBeF set and TI False keeps the close
            ' buttons disabled, overriding the choice above.
            If Comp.isLastOverallSession(S) Then
                If Comp.TBeF(H) Then
                    If TI = False Then
                        Me.xbtn_TestCloseHeat(1).Enabled = False
                        Me.xbtn_TestCloseHeat(2).Enabled = False
                    End If
                End If
            End If
            Me.btn_SortHeat.Enabled = False
        End If
    End Sub
    Private Sub AdjustHeatBottomButtonsTO(ByVal S As Integer, ByVal H As Integer)
        '- die Funktion von AdBHB kümmert sich um die Buttons unten im Heat-Panel. Diese Sub AdBHBtO() kümmert sich nur um einen Sonderfall, nl. The Outer Rounds.
        Dim AllLinesReadyForSort As Boolean = True
        Dim Line As Integer
        Dim TBeF, JI, TI As Boolean
        If Comp.isLastOverallSession(S) Then
            GetTBeFInfo(S, H, TBeF, JI, TI)
        End If
        ' A line is ready for sorting only if its TRRE value is neither empty nor ".".
        For Line = 1 To Comp.NumLines(S, H)
            If Comp.OssTRRE(S, H, Line) = "" Or Comp.OssTRRE(S, H, Line) = "." Then
                AllLinesReadyForSort = False
            End If
        Next
        ' In both branches the sort button ends up visible but disabled.
        If AllLinesReadyForSort = False Then
            btn_SortHeat.Visible = True
            btn_SortHeat.Enabled = False
        End If
        If AllLinesReadyForSort = True Then
            OpenRaceNum2(S, H)
            If Comp.isLastOverallSession(S) Then
                If Comp.TBeF(H) Then
                    If TI = False Then
                    End If
                End If
            End If
            btn_SortHeat.Visible = True
            btn_SortHeat.Enabled = False
        End If
        ' All eight test and view buttons are hidden, whatever the state of the lines.
        xbtn_TestFill1Race(1).Visible = False
        xbtn_TestFill1Race(2).Visible = False
        xbtn_TestFillAllRaces(1).Visible = False
        xbtn_TestFillAllRaces(2).Visible = False
        xbtn_TestCloseHeat(1).Visible = False
        xbtn_TestCloseHeat(2).Visible = False
        xbtn_ViewResults(1).Visible = False
        xbtn_ViewResults(2).Visible = False
    End Sub

End Class
