' Lets the user edit the race line-up of every regular session, semi-final and final heat,
' changing the race arrays Races, RRE, RS and NumRaces in place while keeping its own record of
' pending changes until Save. Load builds selector buttons for sessions and heats, plus a pool of
' race-row controls for a session panel and a heat panel. A selector click sets ActiveSession,
' ActiveHeat and DisplayView, then a ReDisplay routine refills the rows and tags each row control
' with a "session.race" or "session.heat.race" Name. Row handlers read that Name back, check the
' permission matrices rebuilt on each redisplay, ask for confirmation, change the arrays and
' redisplay. SaveAllData copies the local flags into the shared state, and Close returns OK only
' if something was saved.
Imports ElteLix.ChOss

Public Class frm_ChOss2

    ''' <summary>
    ''' Number of race rows built in each panel's control pool. It starts at MaxUsedRaces() and
    ''' CommonHandler_AddRace raises it when an added race makes some heat longer than the pool. Row
    ''' indices 1 to this value are therefore valid in every row array of both panels.
    ''' </summary>
    Private MaxUsedControlRows As Integer = MaxUsedRaces()
    ''' <summary>
    ''' RegisterUserInput sets this and SaveAllData clears it; btn_Save and btn_Close use it to
    ''' decide whether to offer saving.
    ''' </summary>
    Private ThisFormHavePendingChanges As Boolean = False
    ''' <summary>
    ''' Set by SaveAllData and never cleared here, so Close can still return OK after a later edit
    ''' is discarded, as long as something was saved earlier in the same visit.
    ''' </summary>
    Private ThisFormHaveSavedChanges As Boolean = False

    Private lbl_Test As Label
    Private btn_Test As Button
    Private cbox_Test As ComboBox

    ''' <summary>
    ''' The two view panels share one location, and only one of them is visible at a time. Each
    ''' holds its own pool of race-row panels built by CSCR or CHCR.
    ''' </summary>
    Private pnl_Session As Panel
    Private pnl_Heat As Panel
    Private lbl_SessionHeading() As Label
    Private lbl_HeatHeading(,) As Label
    Private lbl_SessionViewDisabledText() As Label

    ''' <summary>
    ''' Session-view row controls, one array per kind of control, indexed by row number from 1.
    ''' Index 0 of lbl_RaceNumS is used only as a measuring sample in DefineButtons.
    ''' </summary>
    Private pnl_RaceS() As Panel
    Private lbl_RaceNumS() As Label
    Private btn_DelRaceS() As Button
    Private btn_ChangeRaceS() As Button
    Private btn_CancelChangeS() As Button
    Private lbl_RaceNameS() As Label
    Private cbox_NewRaceNameS() As ComboBox
    Private btn_MoveRaceToPosS() As Button
    Private btn_CancelMoveRaceToPosS() As Button
    Private lbl_MoveRaceToPosLeadTextS() As Label
    Private cbox_NewPosNumS() As ComboBox

    ''' <summary>
    ''' Heat-view row controls, laid out like the session set. Here the Delete button comes after
    ''' Move, and it is hidden for heats of regular sessions and semi-finals.
    ''' </summary>
    Private pnl_RaceH() As Panel
    Private lbl_RaceNumH() As Label
    Private btn_ChangeRaceH() As Button
    Private btn_CancelChangeH() As Button
    Private lbl_RaceNameH() As Label
    Private cbox_NewRaceNameH() As ComboBox
    Private btn_MoveRaceToPosH() As Button
    Private btn_CancelMoveRaceToPosH() As Button
    Private lbl_MoveRaceToPosLeadTextH() As Label
    Private cbox_NewPosNumH() As ComboBox
    Private btn_DelRaceH() As Button

    ''' <summary>
    ''' The selector handlers set ActiveSession before any redisplay. The permission matrices,
    ''' RegisterUserInput and the Add, Swap and Reverse buttons all read it, so it must match the
    ''' panel on show.
    ''' </summary>
    Private ActiveSession As Integer
    Private ActiveHeat As Integer
    ''' <summary>
    ''' The heat-view notice is shown once per form instance, on the first heat selection.
    ''' </summary>
    Private SingleHeatWarning As Boolean = True
    ''' <summary>
    ''' Armed only when a Change or Move editor opens, and cleared as the first step of the combo
    ''' handlers. SelectedIndexChanged events raised while code resets a combo's Items or Text are
    ''' therefore ignored.
    ''' </summary>
    Private ComboBoxExecute As Boolean
    ''' <summary>
    ''' Catalogue size read once at load; the add-race handlers size the name array for the picker
    ''' dialog from it.
    ''' </summary>
    Private tmpOrgNumRaces As Integer

    ''' <summary>
    ''' Layout uses three nesting levels: X/Y for the outer panels, XX/YY for race-row panels inside
    ''' a view panel, and XXX/YYY for controls inside one race row. All values are in pixels.
    ''' </summary>
    Private PosX As Integer
    Private MarginX As Integer = 10
    Private SpaceBetweenControlsX As Integer = 20
    Private SessionRowIndex As Integer
    Private XX As Integer
    Private MarginXX As Integer = 10
    Private IndentAddRaceButton As Integer
    Private SpaceBetweenControlsXX As Integer = 20
    Private RacePanelLength As Integer = 700
    Private XXX As Integer
    Private MarginXXX As Integer = 10
    ''' <summary>
    ''' DefineButtons measures these widths from auto-sized samples: the race number label, then
    ''' buttons 1 to 5 (Delete, Change, Move, Cancel Change, Cancel Move). CSCR and CHCR place each
    ''' control at the running sum of these widths plus SpaceBetweenControlsXXX, so all rows line
    ''' up.
    ''' </summary>
    Private LengthLabelRaceNum As Integer
    Private LengthButton1 As Integer
    Private LengthButton2 As Integer
    Private LengthButton3 As Integer
    Private LengthButton4 As Integer
    Private LengthButton5 As Integer
    Private ButtonHeight As Integer
    Private SpaceBetweenControlsXXX As Integer = 20

    Private PosY As Integer
    ''' <summary>
    ''' MarginY and the other single-letter Y values are not read by the shown layout code; row
    ''' placement uses the YY and YYY values below.
    ''' </summary>
    Private MarginY As Integer = 250
    Private SpaceBetweenControlsY As Integer = 50
    Private SessionPanelHeightY As Integer
    Private YY As Integer
    Private MarginYY As Integer = 10
    Private SpaceBetweenControlsYY As Integer = 10
    ''' <summary>
    ''' Vertical gap between stacked race-row panels; with MarginYY it sets where row N starts in
    ''' CSCR and CHCR.
    ''' </summary>
    Private SpaceBetweenRacePanels As Integer = 10
    Private SpaceAboveSessionHeading As Integer = 30
    Private SpaceUnderSessionHeading As Integer = 10
    Private SpaceAboveHeatHeading As Integer = 10
    Private SpaceUnderHeatHeading As Integer = 10
    Private YYY As Integer
    Private MarginYYY As Integer = 5

    Private FontSizeRaceNum As Integer = 12
    Private FontSizeRaceName As Integer = 12
    Private FontSizeSessionHeading As Integer = 20
    Private FontSizeHeatHeading As Integer = 14
    Private FontSizeButtonText As Integer = 8

    Private PanelBackColor As Color = Color.LightGoldenrodYellow

    ''' <summary>
    ''' The caption texts are filled by ApplyLanguage and must be set before DefineButtons measures
    ''' them, or the measured widths would not fit the captions.
    ''' </summary>
    Private ButtonTextDeleteRace As String
    Private ButtonTextChangeRace As String
    Private ButtonTextMoveRaceToPos As String
    Private ButtonTextCancelChangeRace As String
    Private ButtonTextCancelMoveRace As String
    Private ButtonAddRaceText As String
    Private ButtonBackColor As Color = Color.FromKnownColor(KnownColor.ControlLightLight)

    ''' <summary>
    ''' One selector per session, plus a (session, heat) grid sized to the largest heat count, so
    ''' every session has a slot for each heat number. RePosSHBP hides the slots a session does not
    ''' use.
    ''' </summary>
    Private btn_Session() As Button
    Private btn_Heat(,) As Button
    Private SHBPMargin As Integer = 5
    Private SHBPSesButWidth As Integer
    ''' <summary>
    ''' Sized when the form is constructed from TotNumSessions(); ReCalcSHBP fills indices 1 upward
    ''' with each session's heat-button width.
    ''' </summary>
    Private SHBPHeatButWidth(TotNumSessions()) As Integer

    ''' <summary>
    ''' Pieces of the introduction text. ApplyLanguage fills the pieces, and Load joins them with
    ''' tabs and line breaks before writing them into rtbox_Info with per-piece fonts.
    ''' </summary>
    Private Msg1L1 As String
    Private Msg1L2 As String
    Private Msg1L2a As String
    Private Msg1L2b As String
    Private Msg1L2c As String
    Private Msg1L3 As String
    Private Msg1L3a As String
    Private Msg1L3b As String
    Private Msg1L4 As String
    Private Msg1L5 As String

    ''' <summary>
    ''' FindSessionStatus sets this to the first regular session without points, or to NumSessions +
    ''' 1 when all regular sessions have points.
    ''' </summary>
    Private FirstNotStartedSession As Integer
    ''' <summary>
    ''' Per-session status arrays, indexed 1 to TotNumSessions(). FindSessionStatus fills them once
    ''' during Load; the permission builders and the reseed checks read them.
    ''' </summary>
    Private SessionPopulated() As Boolean
    Private SessionHavePoints() As Boolean
    Private SessionAllRacesDone() As Boolean

    ''' <summary>
    ''' Records kept until SaveAllData. tmpReSeed becomes ReSeed. PendingUpdatesInUnit uses indices
    ''' 1 to 3 for regular sessions, the semi-final and finals. PendingUpdatesInFinal and
    ''' RecalcFinal are indexed by final heat number.
    ''' </summary>
    Private tmpReSeed As Boolean = False
    Private PendingUpdatesInUnit(3) As Boolean
    Private PendingUpdatesInFinal() As Boolean
    Private RecalcFinal() As Boolean

    Private EnabledButtonForeColor As Color = Color.Black
    Private DisabledButtonForeColor As Color = Color.Gray
    ''' <summary>
    ''' One matrix per permission group G1 to G8, indexed (session, heat) and rebuilt on every
    ''' redisplay; True means the action is allowed. G1 to G4 are read at heat column 1 only, and G5
    ''' to G8 at the heat on show.
    ''' </summary>
    Private EnabledFunctionGroup1(,) As Boolean
    Private EnabledFunctionGroup2(,) As Boolean
    Private EnabledFunctionGroup3(,) As Boolean
    Private EnabledFunctionGroup4(,) As Boolean
    Private EnabledFunctionGroup5(,) As Boolean
    Private EnabledFunctionGroup6(,) As Boolean
    Private EnabledFunctionGroup7(,) As Boolean
    Private EnabledFunctionGroup8(,) As Boolean
    ''' <summary>
    ''' Index 1 holds the text shown by frm_ChOssMsg when a permission check fails; index 0 is not
    ''' filled here.
    ''' </summary>
    Private newSpecificText(1) As String

    ''' <summary>
    ''' Loaded from AdvancedRacesMode and set True by any change made to a single heat. While True,
    ''' the session's selector opens its first heat instead of the session view.
    ''' </summary>
    Private SessionViewDisabled(TotNumSessions()) As Boolean
    ''' <summary>
    ''' Holds "SessionView" or "HeatView". DisableAllControls and the permission builders branch on
    ''' these exact strings.
    ''' </summary>
    Private DisplayView As String
    ''' <summary>
    ''' Holds the form's scroll offset from before a dialog or redisplay, so the handlers can
    ''' restore it afterwards.
    ''' </summary>
    Private VScrollPos As Integer

    Private UserResponce As DialogResult
    Private MsgLine() As String
    ''' <summary>
    ''' One-element array handed to frm_ChOssConf2, which sets element 0 when the user asks not to
    ''' be asked again.
    ''' </summary>
    Private tmpDisFutureSaveMsgs(0) As Boolean

    ''' <summary>
    ''' Sets up the form in a fixed order. Texts come first, because DefineButtons measures them.
    ''' Session status is found before any permission matrix is built, and the race catalogue is
    ''' loaded before the row combos are filled. Panels exist before rows are added to them, and
    ''' widths are measured before CSCR and CHCR place controls. Clicking the first session selector
    ''' at the end shows the first panel through the normal handler path.
    ''' </summary>
    Private Sub frm_ChOss2_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim S As Integer
        Dim R As Integer

        Dim IndentButtonAddRace_H As Integer
        Dim WidthButtonAddRace_H As Integer
        Dim HeightButtonAddRace_H As Integer
        Dim SpaceBetweenButtons_H As Integer

        Me.WindowState = FormWindowState.Normal
        Me.Location = New Drawing.Point(10, 10)
        ' The form is made 20 pixels smaller than F0's client area in each direction and placed 10
        ' pixels in from the corner.
        Me.Height = F0.ClientRectangle.Height - 20
        Me.Width = F0.ClientRectangle.Width - 20

        ' Must run before the Msg1 pieces are joined below and before DefineButtons measures the
        ' button captions.
        Call ApplyLanguage()

        ' A session already changed heat by heat on an earlier visit starts with its session view
        ' locked.
        For S = 1 To TotNumSessions()
            SessionViewDisabled(S) = AdvancedRacesMode(S)
        Next S

        ' Both final arrays are sized by the heat count of the last session; RegisterUserInput and
        ' SaveAllData index them by heat number.
        ReDim PendingUpdatesInUnit(3)
        ReDim PendingUpdatesInFinal(NumHeats(TotNumSessions))
        ReDim RecalcFinal(NumHeats(TotNumSessions))

        Msg1L1 = Msg1L1 & Chr(13) & Chr(10) & Chr(13) & Chr(10)
        Msg1L2 = Msg1L2a & vbTab & vbTab & vbTab & vbTab & vbTab & Msg1L2b & vbTab & vbTab & vbTab & vbTab & Msg1L2c & Chr(13) & Chr(10)
        Msg1L3 = Msg1L3a & vbTab & vbTab & Msg1L3b & Chr(13) & Chr(10) & Chr(13) & Chr(10)
        Msg1L4 = Msg1L4 & Chr(13) & Chr(10) & Chr(13) & Chr(10)
        Msg1L5 = Msg1L5


        ' Each block sets SelectionFont (and, for the last block, the colour), then inserts one
        ' piece at CurrPos, so each piece keeps its own formatting. CurrPos moves on by the
        ' inserted length; for example, a 40-character first piece puts the next insert at
        ' position 40.
        Dim CurrPos As Integer = 0
        rtbox_Info.BackColor = Me.BackColor
        rtbox_Info.BorderStyle = BorderStyle.FixedSingle
        rtbox_Info.Clear()

        rtbox_Info.SelectionFont = New Font("Arial", 12, FontStyle.Bold Or FontStyle.Italic)
        rtbox_Info.Select(CurrPos, 0)
        rtbox_Info.SelectedText = Msg1L1
        CurrPos = CurrPos + Msg1L1.Length     'Ready for next range

        rtbox_Info.SelectionFont = New Font("Arial", 10, FontStyle.Regular)
        rtbox_Info.Select(CurrPos, 0)
        rtbox_Info.SelectedText = Msg1L2
        CurrPos = CurrPos + Msg1L2.Length     'Ready for next range

        rtbox_Info.SelectionFont = New Font("Arial", 10, FontStyle.Regular)
        rtbox_Info.Select(CurrPos, 0)
        rtbox_Info.SelectedText = Msg1L3
        CurrPos = CurrPos + Msg1L3.Length     'Ready for next range

        rtbox_Info.SelectionFont = New Font("Arial", 10, FontStyle.Regular)
        rtbox_Info.Select(CurrPos, 0)
        rtbox_Info.SelectedText = Msg1L4
        CurrPos = CurrPos + Msg1L4.Length     'Ready for next range

        rtbox_Info.SelectionFont = New Font("Arial", 12, FontStyle.Bold Or FontStyle.Italic)
        rtbox_Info.SelectionColor = Color.Red
        rtbox_Info.Select(CurrPos, 0)
        rtbox_Info.SelectedText = Msg1L5


        ' The status arrays are sized before FindSessionStatus fills them, and filled before any
        ' permission matrix reads them during the first redisplay.
        ReDim SessionPopulated(TotNumSessions())
        ReDim SessionHavePoints(TotNumSessions())
        ReDim SessionAllRacesDone(TotNumSessions())
        Call FindSessionStatus()

        ' The race count is taken once here and later sizes the name arrays used when adding a
        ' race. The catalogue is loaded here, as only the Races screen loads it otherwise.
        Race.ReadAllRaces(Comp.RaceType, Comp.Type)
        tmpOrgNumRaces = Race.NumRaces()

        ' The selector buttons must exist before RePosSHBP places them and before the PerformClick
        ' at the end of Load.
        Call CreateSHButtons()

        Call CreatePanels()

        ' The row arrays are sized to MaxUsedControlRows first. CSCR and CHCR then fill them from
        ' index 1 upward, and this order matters because rows after the first take their Y
        ' position from row 1's height.
        Call ReDimPreserveControlsS()
        Call ReDimPreserveControlsH()

        ' Sets the measured widths and ButtonHeight that CSCR and CHCR use, so it must run before
        ' the row loops.
        Call DefineButtons()

        For R = 1 To MaxUsedControlRows
            Call CSCR(R)
        Next R

        For R = 1 To MaxUsedControlRows
            Call CHCR(R)
        Next R


        ' The layout runs from the top down: heading, info box, selector panel, then both view
        ' panels at the same spot below it. The test coordinate dumps rely on pnl_Session and
        ' pnl_Heat sharing this location.
        lbl_Heading.Location = New Drawing.Point(10, 20)
        rtbox_Info.Location = New Drawing.Point(10, lbl_Heading.Location.Y + lbl_Heading.Height + 20)
        rtbox_Info.Width = 800
        rtbox_Info.Height = 165
        pnl_SHBP.Location = New Drawing.Point(20, rtbox_Info.Location.Y + rtbox_Info.Height + 20)
        pnl_SHBP.Width = Me.ClientRectangle.Width - 20 - 20
        ' Must follow the width assignment, because ReCalcSHBP derives button widths from
        ' pnl_SHBP.Width; RePosSHBP then sets the panel height that the view panels are placed
        ' under.
        Call RePosSHBP()
        pnl_Session.Location = New Drawing.Point(20, pnl_SHBP.Location.Y + pnl_SHBP.Height + 10)
        pnl_Heat.Location = New Drawing.Point(20, pnl_SHBP.Location.Y + pnl_SHBP.Height + 10)
        pnl_Session.Width = Me.ClientRectangle.Width - 20 - 20
        pnl_Heat.Width = Me.ClientRectangle.Width - 20 - 20

        btn_Save.Location = New Drawing.Point(rtbox_Info.Location.X + rtbox_Info.Width + 20, rtbox_Info.Location.Y)
        btn_Save.Height = 30
        btn_Close.Location = New Drawing.Point(btn_Save.Location.X, btn_Save.Location.Y + btn_Save.Height + 20)
        btn_Close.Height = 30

        lbl_Session.Location = New Drawing.Point(rtbox_Info.Location.X + rtbox_Info.Width + 20, btn_Close.Location.Y + btn_Close.Height + 20)
        lbl_Heat.Location = New Drawing.Point(rtbox_Info.Location.X + rtbox_Info.Width + 20, lbl_Session.Location.Y + lbl_Session.Height + 10)


        ' The side buttons form one column to the right of Save. Both Add buttons share one spot,
        ' since each view shows only one of them, and Swap and Reverse stack below with 12-pixel
        ' gaps.
        IndentButtonAddRace_H = btn_Save.Location.X + btn_Save.Width + 20
        WidthButtonAddRace_H = 250
        HeightButtonAddRace_H = 23
        SpaceBetweenButtons_H = 12


        btn_AddRaceS.Location = New Drawing.Point(IndentButtonAddRace_H, 70)      'X-coord must be same as for btn_AddRaceH
        btn_AddRaceS.Size = New Drawing.Size(WidthButtonAddRace_H, HeightButtonAddRace_H)
        btn_AddRaceH.Location = New Drawing.Point(IndentButtonAddRace_H, 70)      'X-coord must be same as for btn_AddRaceS
        btn_AddRaceH.Size = New Drawing.Size(WidthButtonAddRace_H, HeightButtonAddRace_H)

        btn_SwapFirstLastRacesH.Location = New Drawing.Point(IndentButtonAddRace_H, btn_AddRaceS.Location.Y + btn_AddRaceS.Height + SpaceBetweenButtons_H)
        btn_SwapFirstLastRacesH.Size = New Drawing.Size(WidthButtonAddRace_H, HeightButtonAddRace_H)
        btn_ReverseAllRacesH.Location = New Drawing.Point(IndentButtonAddRace_H, btn_SwapFirstLastRacesH.Location.Y + btn_SwapFirstLastRacesH.Height + SpaceBetweenButtons_H)
        btn_ReverseAllRacesH.Size = New Drawing.Size(WidthButtonAddRace_H, HeightButtonAddRace_H)

        newSpecificText(1) = "No changes can be done in a session (including semi-finals and finals) if any of its heats have been updated separately."

        ' Goes through Handler_btn_Session_Click, so if session 1 has its session view locked, its
        ' first heat is shown instead.
        btn_Session(1).PerformClick()


        ' In automated-test mode the Add buttons get fixed captions that differ per view, so a
        ' test can tell which one is showing.
        If tpAutoTest = True Then
            btn_AddRaceS.Text = "Add Race S"
            btn_AddRaceH.Text = "Add Race H"
        End If

    End Sub


#Region "  Apply Language and Find Session State   "

    ''' <summary>
    ''' Copies localized strings from the txt globals into form captions and the Msg1 pieces; some
    ''' button captions are fixed English text. Load joins the Msg1 pieces afterwards, so this must
    ''' run first.
    ''' </summary>
    Private Sub ApplyLanguage()

        Me.Text = txtF22T101
        lbl_Heading.Text = txtF22T111

        btn_Save.Text = txtComT001
        btn_Close.Text = txtComT002

        ButtonAddRaceText = "Add new Race"
        btn_SwapFirstLastRacesH.Text = "Swap first and last race for this Heat"
        btn_ReverseAllRacesH.Text = "Reverse all Races"

        ButtonTextDeleteRace = "Delete this Race"
        ButtonTextChangeRace = "Change this Race"
        ButtonTextMoveRaceToPos = "Move this Race to Position"
        ButtonTextCancelChangeRace = "Cancel Change Race"
        ButtonTextCancelMoveRace = "Cancel Move Race"

        gbox_HowToView.Text = txtF22T121
        rbtn_SessionView.Text = txtF22T122
        rbtn_HeatView.Text = txtF22T123

        Msg1L1 = txtF22T311
        Msg1L2a = txtF22T321
        Msg1L2b = txtF22T322
        Msg1L2c = txtF22T323
        Msg1L3a = txtF22T331
        Msg1L3b = txtF22T332
        Msg1L4 = txtF22T351
        Msg1L5 = txtF22T361

    End Sub

    ''' <summary>
    ''' Scans every line of every heat. A session counts as populated when any Draw entry is
    ''' non-empty, and as having points when any RRE entry is non-empty. It counts as all done only
    ''' when no RRE entry for any race and line is empty. Example: with three regular sessions where
    ''' 1 and 2 have points, FirstNotStartedSession is 3; with all three scored, it is 4.
    ''' </summary>
    Private Sub FindSessionStatus()

        Dim S, H, R, L As Integer

        For S = 1 To TotNumSessions()
            SessionPopulated(S) = False
            SessionHavePoints(S) = False
            ' Starts True and is cleared by the first empty RRE entry, so a session with no heats
            ' or lines keeps True.
            SessionAllRacesDone(S) = True
            For H = 1 To NumHeats(S)
                For L = 1 To NumLines(S, H)
                    If Not (Draw(S, H, L) = "" Or Draw(S, H, L) = Nothing) Then
                        SessionPopulated(S) = True
                    End If
                    For R = 1 To NumRaces(S, H)
                        If Not (RRE(S, H, R, L) = "" Or RRE(S, H, R, L) = Nothing) Then
                            SessionHavePoints(S) = True
                        End If
                    Next R
                    For R = 1 To NumRaces(S, H)
                        If (RRE(S, H, R, L) = "" Or RRE(S, H, R, L) = Nothing) Then
                            SessionAllRacesDone(S) = False
                        End If
                    Next R
                Next L
            Next H
        Next S

        FirstNotStartedSession = 0
        ' Only regular sessions are searched here, not semi-finals or finals, which is why the
        ' fallback below points past them.
        For S = 1 To NumSessions
            If SessionHavePoints(S) = False Then
                FirstNotStartedSession = S
                Exit For
            End If
        Next S

        If FirstNotStartedSession = 0 Then      'All Sessions must have been started
            FirstNotStartedSession = NumSessions + 1        'so next undefined "first not started" session is first semi-final (or final)
        End If

    End Sub

#End Region


#Region "  Create Panels   "

    ''' <summary>
    ''' Creates both view panels at the same point and adds them to the form; the row panels built
    ''' by CSCR and CHCR go inside them. Load later moves both panels under the selector panel.
    ''' </summary>
    Private Sub CreatePanels()

        Dim Pos As New Drawing.Point(10, 330)

        pnl_Session = New Panel()
        pnl_Session.Location = Pos
        pnl_Session.BackColor = Color.Pink
        Me.Controls.Add(pnl_Session)

        pnl_Heat = New Panel()
        pnl_Heat.Location = Pos
        pnl_Heat.BackColor = Color.LightBlue
        Me.Controls.Add(pnl_Heat)

    End Sub

    'a redisplay is when the data for the whole panel have to be replaced with data from another session (or heat)
    Private Sub ReDisplaySessionPanel(ByVal cS As Integer)

        ' Fills rows 1 to NumRaces(cS, 1) from heat 1 of the session, since the session view shows
        ' one line-up for all its heats. Every row control is given the Name "cS.R", which is how
        ' the row handlers know which session and race they act on. Rows beyond the race count are
        ' hidden, not removed, so they can be reused for a longer session.
        Dim H, R, N, S As Integer

        ' Rebuilt first because GreyOutControls at the end reads the matrices, which depend on the
        ' DisplayView and ActiveSession values the caller has just set.
        Call InitDisabledFunctionsGroups()

        lbl_Session.Text = SessionDesc(cS)
        lbl_Heat.Text = ""

        If tpAutoTest = True Then       'Allow comparison with test result
            lbl_Session.Text = "x" & lbl_Session.Text
        End If

        pnl_Session.Visible = True
        pnl_Heat.Visible = False

        ' Undoes DisableAllControls from an editor that was open: every selector and side button
        ' is re-enabled before the row controls are reset.
        btn_Save.Enabled = True
        btn_Close.Enabled = True
        btn_AddRaceH.Visible = False
        btn_AddRaceS.Visible = True
        btn_AddRaceS.Enabled = True     'allow always to add a race
        btn_SwapFirstLastRacesH.Enabled = True
        btn_ReverseAllRacesH.Enabled = True

        For S = 1 To TotNumSessions()
            btn_Session(S).Enabled = True
            For H = 1 To NumHeats(S)
                btn_Heat(S, H).Enabled = True
            Next H
        Next S

        For R = 1 To NumRaces(cS, 1)
            pnl_RaceS(R).Visible = True

            btn_DelRaceS(R).Visible = True
            btn_DelRaceS(R).Enabled = True
            ' Example: row 3 of session 2 is named "2.3", and the handlers split this on the dot
            ' to get session 2 and race 3.
            btn_DelRaceS(R).Name = cS & "." & R     'align control with current object data
            btn_ChangeRaceS(R).Visible = True
            btn_ChangeRaceS(R).Enabled = True
            btn_ChangeRaceS(R).Name = cS & "." & R
            btn_MoveRaceToPosS(R).Visible = True
            btn_MoveRaceToPosS(R).Enabled = True
            btn_MoveRaceToPosS(R).Name = cS & "." & R

            btn_CancelChangeS(R).Name = cS & "." & R
            btn_CancelChangeS(R).Visible = False

            btn_CancelMoveRaceToPosS(R).Name = cS & "." & R
            btn_CancelMoveRaceToPosS(R).Visible = False


            cbox_NewRaceNameS(R).Name = cS & "." & R
            ' The text is reset while ComboBoxExecute is False, so any SelectedIndexChanged raised
            ' by this reset is ignored by the handler.
            cbox_NewRaceNameS(R).Text = ""
            cbox_NewRaceNameS(R).Visible = False

            cbox_NewPosNumS(R).Name = cS & "." & R
            cbox_NewPosNumS(R).Visible = False

            lbl_MoveRaceToPosLeadTextS(R).Visible = False

            lbl_RaceNameS(R).Visible = True
            lbl_RaceNameS(R).Enabled = True
            lbl_RaceNameS(R).Text = Races(cS, 1, R)

        Next R

        ' Spare rows stay in the pool, hidden, for sessions with more races.
        For R = (NumRaces(cS, 1) + 1) To MaxUsedControlRows
            pnl_RaceS(R).Visible = False
        Next R

        ' The panel height ends at the bottom of the last visible row plus MarginYY, so at least
        ' one race is expected. The row widths are set after this, from the panel's client width
        ' less a margin on each side.
        pnl_Session.Height = pnl_RaceS(NumRaces(cS, 1)).Location.Y + pnl_RaceS(NumRaces(cS, 1)).Height + MarginYY

        For R = 1 To NumRaces(cS, 1)
            pnl_RaceS(R).Width = pnl_Session.ClientRectangle.Width - MarginYY - MarginYY
        Next R

        Call GreyOutControls(cS, 1)

        ' WinForms reports AutoScrollPosition as negative but expects a positive value when it is
        ' set, hence Math.Abs on the saved value.
        Me.AutoScrollPosition = New Drawing.Point(0, Math.Abs(VScrollPos))

        'TESTING
        Dim FOffSetY As Integer = 22        'just a number depending on Windows version
        Dim AbsX, AbsY As Integer       'Absolute (Screen) Coordinates of Panel

        Dim Formatting As Integer = 0, A() As String

        ' Only in automated-test mode, writes one text line per pooled row, including hidden ones,
        ' with the screen X, Y, width and height of its Delete, Change and Move buttons. The
        ' screen position adds the form location, pnl_Heat's location (both view panels share it),
        ' FOffSetY, and the row and button offsets.
        If tpAutoTest = True Then
            AbsX = Me.Location.X + pnl_Heat.Location.X
            AbsY = Me.Location.Y + FOffSetY + pnl_Heat.Location.Y

            ReDim A(MaxUsedControlRows - 1)
            For N = 1 To MaxUsedControlRows
                Formatting = 0

                ' Strings.Left cuts the text built so far to Formatting characters before the next
                ' value is appended, which gives fixed 5-character columns. For example, "137"
                ' plus five spaces is cut to "137  " when the second field is added.
                A(N - 1) = Strings.Left(A(N - 1), Formatting) & AbsX + pnl_RaceS(N).Location.X + btn_DelRaceS(N).Location.X & "     "       'X-coord DEL button
                Formatting = Formatting + 5
                A(N - 1) = Strings.Left(A(N - 1), Formatting) & AbsY + pnl_RaceS(N).Location.Y + btn_DelRaceS(N).Location.Y & "     "       'Y-coord ''
                Formatting = Formatting + 5
                A(N - 1) = Strings.Left(A(N - 1), Formatting) & btn_DelRaceS(N).Width & "     "       'Button Width
                Formatting = Formatting + 5
                A(N - 1) = Strings.Left(A(N - 1), Formatting) & btn_DelRaceS(N).Height & "     "       'Button Height
                Formatting = Formatting + 5


                A(N - 1) = Strings.Left(A(N - 1), Formatting) & AbsX + pnl_RaceS(N).Location.X + btn_ChangeRaceS(N).Location.X & "     "      'X-coord CHANGE button
                Formatting = Formatting + 5
                A(N - 1) = Strings.Left(A(N - 1), Formatting) & AbsY + pnl_RaceS(N).Location.Y + btn_ChangeRaceS(N).Location.Y & "     "      'Y-coord ''
                Formatting = Formatting + 5
                A(N - 1) = Strings.Left(A(N - 1), Formatting) & btn_ChangeRaceS(N).Width & "     "       'Button Width
                Formatting = Formatting + 5
                A(N - 1) = Strings.Left(A(N - 1), Formatting) & btn_ChangeRaceS(N).Height & "     "       'Button Height
                Formatting = Formatting + 5

                A(N - 1) = Strings.Left(A(N - 1), Formatting) & AbsX + pnl_RaceS(N).Location.X + btn_MoveRaceToPosS(N).Location.X & "     "      'X-coord MOVE button
                Formatting = Formatting + 5
                A(N - 1) = Strings.Left(A(N - 1), Formatting) & AbsY + pnl_RaceS(N).Location.Y + btn_MoveRaceToPosS(N).Location.Y & "     "      'Y-coord ''
                Formatting = Formatting + 5
                A(N - 1) = Strings.Left(A(N - 1), Formatting) & btn_MoveRaceToPosS(N).Width & "     "       'Button Width
                Formatting = Formatting + 5
                A(N - 1) = Strings.Left(A(N - 1), Formatting) & btn_MoveRaceToPosS(N).Height        'Button Height

            Next N
            IO.File.WriteAllLines("D:\AutoTestTemp\AutoHotKeyInput1.txt", A)
        End If

    End Sub

    ''' <summary>
    ''' Follows the session-panel pattern for one heat: rows come from Races(cS, cH, R) and are
    ''' named "cS.cH.R". For regular sessions and semi-finals the Delete button is hidden and the
    ''' race name moves left into its place; in finals Delete is shown and the name sits after it.
    ''' The Add button shown is the session-wide one for sessions and semi-finals, and the per-heat
    ''' one for finals.
    ''' </summary>
    Private Sub ReDisplayHeatPanel(ByVal cS As Integer, ByVal cH As Integer)

        Dim H, R, N, S As Integer
        Dim FOffSetY As Integer         'just a number depending on Windows version
        Dim AbsX, AbsY As Integer       'Absolute (Screen) Coordinates of Panel

        Dim Formatting As Integer = 0, A() As String

        Call InitDisabledFunctionsGroups()

        lbl_Session.Text = SessionDesc(cS)
        lbl_Heat.Text = HeatDesc(cS, cH, NumHeats(cS), True)

        If tpAutoTest = True Then       'Allow comparison with test result
            lbl_Session.Text = "x" & lbl_Session.Text
        End If

        If tpAutoTest = True Then       'Allow comparison with test result
            lbl_Heat.Text = "x" & lbl_Heat.Text
        End If

        pnl_Heat.Visible = True
        pnl_Session.Visible = False

        btn_Save.Enabled = True
        btn_Close.Enabled = True

        ' The session-wide Add is offered here too, because sessions and semi-finals only allow
        ' adding to all their heats at once.
        If isSession(cS) Or isSemiFinal(cS) Then
            btn_AddRaceH.Visible = False
            btn_AddRaceS.Visible = True
            btn_AddRaceS.Enabled = True
        ElseIf isFinal(cS) Then
            btn_AddRaceS.Visible = False
            btn_AddRaceH.Visible = True
            btn_AddRaceH.Enabled = True
        End If
        btn_SwapFirstLastRacesH.Enabled = True
        btn_ReverseAllRacesH.Enabled = True

        For S = 1 To TotNumSessions()
            btn_Session(S).Enabled = True
            For H = 1 To NumHeats(S)
                btn_Heat(S, H).Enabled = True
            Next H
        Next S

        For R = 1 To NumRaces(cS, cH)
            pnl_RaceH(R).Visible = True

            btn_ChangeRaceH(R).Visible = True
            btn_ChangeRaceH(R).Enabled = True
            btn_ChangeRaceH(R).Name = cS & "." & cH & "." & R     'align control with current object data

            btn_MoveRaceToPosH(R).Visible = True
            btn_MoveRaceToPosH(R).Enabled = True
            btn_MoveRaceToPosH(R).Name = cS & "." & cH & "." & R

            btn_CancelChangeH(R).Name = cS & "." & cH & "." & R
            btn_CancelChangeH(R).Visible = False

            btn_CancelMoveRaceToPosH(R).Name = cS & "." & cH & "." & R
            btn_CancelMoveRaceToPosH(R).Visible = False


            cbox_NewRaceNameH(R).Name = cS & "." & cH & "." & R
            cbox_NewRaceNameH(R).Text = ""
            cbox_NewRaceNameH(R).Visible = False

            cbox_NewPosNumH(R).Name = cS & "." & cH & "." & R
            cbox_NewPosNumH(R).Visible = False

            lbl_MoveRaceToPosLeadTextH(R).Visible = False

            lbl_RaceNameH(R).Visible = True
            lbl_RaceNameH(R).Enabled = True
            lbl_RaceNameH(R).Text = Races(cS, cH, R)


            If isSession(cS) Or isSemiFinal(cS) Then
                btn_DelRaceH(R).Visible = False
                btn_DelRaceH(R).Enabled = False
                ' Example: with LengthLabelRaceNum 60, LengthButton2 90 and LengthButton3 140, the
                ' name starts at 10 + 60 + 20 + 90 + 20 + 140 + 20 = 360. When Delete is shown,
                ' LengthButton1 and another 20 are added.
                lbl_RaceNameH(R).Location = New Drawing.Point(MarginXXX + LengthLabelRaceNum + SpaceBetweenControlsXXX + LengthButton2 + SpaceBetweenControlsXXX + LengthButton3 + SpaceBetweenControlsXXX, lbl_RaceNameH(R).Location.Y)        'move race closer to position buttons, when no DEL button
            ElseIf isFinal(cS) Then
                btn_DelRaceH(R).Visible = True
                btn_DelRaceH(R).Enabled = True
                btn_DelRaceH(R).Name = cS & "." & cH & "." & R
                lbl_RaceNameH(R).Location = New Drawing.Point(MarginXXX + LengthLabelRaceNum + SpaceBetweenControlsXXX + LengthButton1 + SpaceBetweenControlsXXX + LengthButton2 + SpaceBetweenControlsXXX + LengthButton3 + SpaceBetweenControlsXXX, lbl_RaceNameH(R).Location.Y)      'move race away from position buttons, when DEL button visible
            Else
                MsgBox("Internal ERROR in ReDisplayHeatPanel")
            End If

        Next R


        For R = (NumRaces(cS, cH) + 1) To MaxUsedControlRows
            pnl_RaceH(R).Visible = False
        Next R

        ' Same height rule as the session panel: the bottom of the last visible row plus MarginYY,
        ' which expects at least one race in the heat.
        pnl_Heat.Height = pnl_RaceH(NumRaces(cS, cH)).Location.Y + pnl_RaceH(NumRaces(cS, cH)).Height + MarginYY

        For R = 1 To NumRaces(cS, cH)
            pnl_RaceH(R).Width = pnl_Heat.ClientRectangle.Width - MarginYY - MarginYY
        Next R

        Call GreyOutControls(cS, cH)

        Me.AutoScrollPosition = New Drawing.Point(0, Math.Abs(VScrollPos))


        'TESTING
        FOffSetY = 22        'just a number depending on Windows version

        If tpAutoTest = True Then
            AbsX = Me.Location.X + pnl_Heat.Location.X
            AbsY = Me.Location.Y + FOffSetY + pnl_Heat.Location.Y

            ReDim A(MaxUsedControlRows - 1)
            For N = 1 To MaxUsedControlRows
                Formatting = 0

                A(N - 1) = Strings.Left(A(N - 1), Formatting) & AbsX + pnl_RaceH(N).Location.X + btn_DelRaceH(N).Location.X & "     "       'X-coord DEL button
                Formatting = Formatting + 5
                A(N - 1) = Strings.Left(A(N - 1), Formatting) & AbsY + pnl_RaceH(N).Location.Y + btn_DelRaceH(N).Location.Y & "     "       'Y-coord ''
                Formatting = Formatting + 5
                A(N - 1) = Strings.Left(A(N - 1), Formatting) & btn_DelRaceH(N).Width & "     "       'Button Width
                Formatting = Formatting + 5
                A(N - 1) = Strings.Left(A(N - 1), Formatting) & btn_DelRaceH(N).Height & "     "       'Button Height
                Formatting = Formatting + 5


                A(N - 1) = Strings.Left(A(N - 1), Formatting) & AbsX + pnl_RaceH(N).Location.X + btn_ChangeRaceH(N).Location.X & "     "      'X-coord CHANGE button
                Formatting = Formatting + 5
                A(N - 1) = Strings.Left(A(N - 1), Formatting) & AbsY + pnl_RaceH(N).Location.Y + btn_ChangeRaceH(N).Location.Y & "     "      'Y-coord ''
                Formatting = Formatting + 5
                A(N - 1) = Strings.Left(A(N - 1), Formatting) & btn_ChangeRaceH(N).Width & "     "       'Button Width
                Formatting = Formatting + 5
                A(N - 1) = Strings.Left(A(N - 1), Formatting) & btn_ChangeRaceH(N).Height & "     "       'Button Height
                Formatting = Formatting + 5

                A(N - 1) = Strings.Left(A(N - 1), Formatting) & AbsX + pnl_RaceH(N).Location.X + btn_MoveRaceToPosH(N).Location.X & "     "      'X-coord MOVE button
                Formatting = Formatting + 5
                A(N - 1) = Strings.Left(A(N - 1), Formatting) & AbsY + pnl_RaceH(N).Location.Y + btn_MoveRaceToPosH(N).Location.Y & "     "      'Y-coord ''
                Formatting = Formatting + 5
                A(N - 1) = Strings.Left(A(N - 1), Formatting) & btn_MoveRaceToPosH(N).Width & "     "       'Button Width
                Formatting = Formatting + 5
                A(N - 1) = Strings.Left(A(N - 1), Formatting) & btn_MoveRaceToPosH(N).Height & "     "       'Button Height

            Next N
            IO.File.WriteAllLines("D:\AutoTestTemp\AutoHotKeyInput1.txt", A)
        End If

        ' Focus goes to the heat panel so that no button keeps focus after the rows change.
        pnl_Heat.Focus()

    End Sub

    'DisableAllControls must come before ReDim the Controls
    Private Sub DisableAllControls(ByVal cS As Integer, ByVal cH As Integer)

        ' Locks everything except the row being edited while a Change or Move editor is open:
        ' Save, Close, the side buttons, all selectors, and each visible row's buttons and name
        ' labels. The caller then shows its row's Cancel button and combo, which stay enabled, and
        ' the next ReDisplay re-enables everything. DisplayView decides which row set is locked;
        ' any other value shows an error message.
        Dim S, H, R As Integer

        btn_Save.Enabled = False
        btn_Close.Enabled = False
        btn_AddRaceS.Enabled = False
        btn_AddRaceH.Enabled = False
        btn_SwapFirstLastRacesH.Enabled = False
        btn_ReverseAllRacesH.Enabled = False

        For S = 1 To TotNumSessions()
            btn_Session(S).Enabled = False
            For H = 1 To NumHeats(S)
                btn_Heat(S, H).Enabled = False
            Next H
        Next S

        Select Case DisplayView
            Case "SessionView"
                For R = 1 To NumRaces(cS, cH)

                    btn_DelRaceS(R).Enabled = False
                    btn_ChangeRaceS(R).Enabled = False
                    btn_MoveRaceToPosS(R).Enabled = False

                    lbl_RaceNameS(R).Enabled = False

                Next R
            Case "HeatView"
                For R = 1 To NumRaces(cS, cH)


                    btn_ChangeRaceH(R).Enabled = False
                    btn_MoveRaceToPosH(R).Enabled = False

                    lbl_RaceNameH(R).Enabled = False

                    btn_DelRaceH(R).Enabled = False
                    btn_DelRaceH(R).SendToBack()
                Next R
            Case Else
                MsgBox("Internal Error")
        End Select

    End Sub

    ''' <summary>
    ''' Grows every session-row array to MaxUsedControlRows while keeping the controls already
    ''' built. New slots stay Nothing until CSCR fills them, so CSCR must be called for each new
    ''' index.
    ''' </summary>
    Private Sub ReDimPreserveControlsS()

        ReDim Preserve pnl_RaceS(MaxUsedControlRows)

        ReDim Preserve lbl_RaceNumS(MaxUsedControlRows)

        ReDim Preserve btn_DelRaceS(MaxUsedControlRows)
        ReDim Preserve btn_ChangeRaceS(MaxUsedControlRows)

        ReDim Preserve btn_CancelChangeS(MaxUsedControlRows)

        ReDim Preserve cbox_NewRaceNameS(MaxUsedControlRows)

        ReDim Preserve btn_MoveRaceToPosS(MaxUsedControlRows)
        ReDim Preserve btn_CancelMoveRaceToPosS(MaxUsedControlRows)
        ReDim Preserve lbl_MoveRaceToPosLeadTextS(MaxUsedControlRows)
        ReDim Preserve cbox_NewPosNumS(MaxUsedControlRows)

        ReDim Preserve lbl_RaceNameS(MaxUsedControlRows)

    End Sub

    ''' <summary>
    ''' Heat-side version of the session sizing routine, covering the eleven heat-row arrays,
    ''' including btn_DelRaceH.
    ''' </summary>
    Private Sub ReDimPreserveControlsH()

        ReDim Preserve pnl_RaceH(MaxUsedControlRows)

        ReDim Preserve lbl_RaceNumH(MaxUsedControlRows)

        ReDim Preserve btn_ChangeRaceH(MaxUsedControlRows)

        ReDim Preserve btn_CancelChangeH(MaxUsedControlRows)

        ReDim Preserve cbox_NewRaceNameH(MaxUsedControlRows)

        ReDim Preserve btn_MoveRaceToPosH(MaxUsedControlRows)
        ReDim Preserve btn_CancelMoveRaceToPosH(MaxUsedControlRows)
        ReDim Preserve lbl_MoveRaceToPosLeadTextH(MaxUsedControlRows)
        ReDim Preserve cbox_NewPosNumH(MaxUsedControlRows)

        ReDim Preserve btn_DelRaceH(MaxUsedControlRows)

        ReDim Preserve lbl_RaceNameH(MaxUsedControlRows)

    End Sub

    Private Sub DefineButtons()

        'need to define the lengths of the Labels and the Text in the Buttons, to properly calculate positions
        '	Label lbl_RaceNumS and lbl_RaceNumH have same width. As both formatting and values are the same we only need to find the values for one control!
        '	Buttons btn_DelRaceS(), btn_DelRaceH(), btn_ChangeRaceS(), btn_ChangeRaceH(), btn_MoveRaceToPosS() and btn_MoveRaceToPosH() have same width. As both formatting and values are the same we only need to find the values for one control!
        '		But to keep all aligned will need to set all to same size after an amended text
        '	We do NOT need to find the possible longest text for lbl_RaceNameS() or lbl_RaceNameH()

        'Label lbl_RaceNumS
        lbl_RaceNumS(0) = New Label
        ' Each sample control is added to the form so that AutoSize takes effect, its size is
        ' read, and then it is removed and disposed, so none stays on screen.
        lbl_RaceNumS(0).Location = New Drawing.Point(1, 1)
        lbl_RaceNumS(0).Font = New Drawing.Font("Arial", FontSizeRaceNum)
        lbl_RaceNumS(0).AutoSize = True
        lbl_RaceNumS(0).Text = "Race 88"       'make sure to use wider version, the Race number in an heat can be more than 9, if changed when Draw is chosen.
        Me.Controls.Add(lbl_RaceNumS(0))

        ' IndentAddRaceButton is where the first button of a row starts: MarginXXX plus the label
        ' width plus one spacing.
        LengthLabelRaceNum = lbl_RaceNumS(0).Width
        IndentAddRaceButton = MarginXXX + lbl_RaceNumS(0).Width + SpaceBetweenControlsXXX

        Me.Controls.Remove(lbl_RaceNumS(0))
        lbl_RaceNumS(0).Dispose()

        btn_Test = New Button        'Button btn_DelRaceS & btn_DelRaceH has same size
        btn_Test.Font = New Drawing.Font("Arial", FontSizeButtonText)
        btn_Test.AutoSize = True
        btn_Test.Text = ButtonTextDeleteRace       'make sure to use longest text, if changed
        Me.Controls.Add(btn_Test)

        LengthButton1 = btn_Test.Width
        ' ButtonHeight comes from the Delete sample only; all five samples use the same font and
        ' size.
        ButtonHeight = btn_Test.Height

        Me.Controls.Remove(btn_Test)
        btn_Test.Dispose()

        btn_Test = New Button        'Button btn_ChangeRaceS & btn_ChangeRaceH has same size
        btn_Test.Font = New Drawing.Font("Arial", FontSizeButtonText)
        btn_Test.AutoSize = True
        btn_Test.Text = ButtonTextChangeRace       'make sure to use longest text, if changed
        Me.Controls.Add(btn_Test)

        LengthButton2 = btn_Test.Width

        Me.Controls.Remove(btn_Test)
        btn_Test.Dispose()

        btn_Test = New Button        'Button btn_MoveRaceToPosS & btn_MoveRaceToPosH has same size
        btn_Test.Font = New Drawing.Font("Arial", FontSizeButtonText)
        btn_Test.AutoSize = True
        btn_Test.Text = ButtonTextMoveRaceToPos       'make sure to use longest text, if changed
        Me.Controls.Add(btn_Test)

        LengthButton3 = btn_Test.Width

        Me.Controls.Remove(btn_Test)
        btn_Test.Dispose()

        btn_Test = New Button        'Button btn_CancelChangeS & btn_CancelChangeH has same size
        btn_Test.Font = New Drawing.Font("Arial", FontSizeButtonText)
        btn_Test.AutoSize = True
        btn_Test.Text = ButtonTextCancelChangeRace       'make sure to use longest text, if changed
        Me.Controls.Add(btn_Test)

        LengthButton4 = btn_Test.Width

        Me.Controls.Remove(btn_Test)
        btn_Test.Dispose()

        btn_Test = New Button        'Button btn_CancelMoveRaceToPosS & btn_CancelMoveRaceToPosH has same size
        btn_Test.Font = New Drawing.Font("Arial", FontSizeButtonText)
        btn_Test.AutoSize = True
        btn_Test.Text = ButtonTextCancelMoveRace       'make sure to use longest text, if changed
        Me.Controls.Add(btn_Test)

        LengthButton5 = btn_Test.Width

        Me.Controls.Remove(btn_Test)
        btn_Test.Dispose()

    End Sub

    ''' <summary>
    ''' Builds one session-view race row at RowIndex: a panel stacked under the earlier rows, then,
    ''' left to right, the race number label, the Delete, Change and Move buttons, and the race
    ''' name. The editor controls share the space after the number label and start hidden: Cancel
    ''' Change with the race-name combo, or Cancel Move with the lead text and position combo.
    ''' Handlers are attached once here, and the row is reused for every session.
    ''' </summary>
    Private Sub CSCR(ByVal RowIndex As Integer)

        ' Example: with row panels 33 pixels high, row 3 starts at 10 + 2 × (33 + 10) = 96. Row 1
        ' must be built before any other row, because its height is used here.
        If RowIndex = 1 Then
            YY = MarginYY
        Else
            YY = MarginYY + ((RowIndex - 1) * (pnl_RaceS(1).Height + SpaceBetweenRacePanels))
        End If

        XX = MarginXX
        pnl_RaceS(RowIndex) = New Panel()
        pnl_RaceS(RowIndex).Location = New Drawing.Point(XX, YY)
        pnl_RaceS(RowIndex).BackColor = PanelBackColor
        pnl_RaceS(RowIndex).BorderStyle = BorderStyle.Fixed3D
        pnl_RaceS(RowIndex).Width = RacePanelLength
        pnl_Session.Controls.Add(pnl_RaceS(RowIndex))
        pnl_RaceS(RowIndex).Visible = False

        XXX = MarginXXX
        YYY = MarginYYY
        lbl_RaceNumS(RowIndex) = New Label
        lbl_RaceNumS(RowIndex).Location = New Drawing.Point(XXX, YYY)
        lbl_RaceNumS(RowIndex).Font = New Drawing.Font(spScreenFontName, FontSizeRaceNum, FontStyle.Bold Or FontStyle.Italic)
        lbl_RaceNumS(RowIndex).AutoSize = True
        lbl_RaceNumS(RowIndex).Text = "Race " & CStr(RowIndex)
        pnl_RaceS(RowIndex).Controls.Add(lbl_RaceNumS(RowIndex))

        ' XXX is a running X cursor: each step adds the previous control's measured width plus 20,
        ' so the buttons line up in every row whatever their text.
        XXX = XXX + LengthLabelRaceNum + SpaceBetweenControlsXXX
        btn_DelRaceS(RowIndex) = New Button
        btn_DelRaceS(RowIndex).Location = New Drawing.Point(XXX, YYY)
        btn_DelRaceS(RowIndex).Font = New Drawing.Font("Arial", FontSizeButtonText)
        btn_DelRaceS(RowIndex).AutoSize = True
        btn_DelRaceS(RowIndex).BackColor = ButtonBackColor
        btn_DelRaceS(RowIndex).Text = ButtonTextDeleteRace
        AddHandler btn_DelRaceS(RowIndex).Click, AddressOf Handler_btn_DelRaceS_Click       '<<<<<<<<<<<<<<
        pnl_RaceS(RowIndex).Controls.Add(btn_DelRaceS(RowIndex))

        XXX = XXX + LengthButton1 + SpaceBetweenControlsXXX
        btn_ChangeRaceS(RowIndex) = New Button
        btn_ChangeRaceS(RowIndex).Location = New Drawing.Point(XXX, YYY)
        btn_ChangeRaceS(RowIndex).Font = New Drawing.Font("Arial", FontSizeButtonText)
        btn_ChangeRaceS(RowIndex).AutoSize = True
        btn_ChangeRaceS(RowIndex).BackColor = ButtonBackColor
        btn_ChangeRaceS(RowIndex).Text = ButtonTextChangeRace
        AddHandler btn_ChangeRaceS(RowIndex).Click, AddressOf Handler_btn_ChangeRaceS_Click   '<<<<<<<<<<<<<<
        pnl_RaceS(RowIndex).Controls.Add(btn_ChangeRaceS(RowIndex))

        XXX = XXX + LengthButton2 + SpaceBetweenControlsXXX
        btn_MoveRaceToPosS(RowIndex) = New Button
        btn_MoveRaceToPosS(RowIndex).Location = New Drawing.Point(XXX, YYY)
        btn_MoveRaceToPosS(RowIndex).Font = New Drawing.Font("Arial", FontSizeButtonText)
        btn_MoveRaceToPosS(RowIndex).AutoSize = True
        btn_MoveRaceToPosS(RowIndex).BackColor = ButtonBackColor
        btn_MoveRaceToPosS(RowIndex).Text = ButtonTextMoveRaceToPos
        btn_MoveRaceToPosS(RowIndex).Width = LengthButton3
        AddHandler btn_MoveRaceToPosS(RowIndex).Click, AddressOf Handler_btn_MoveRaceToPosS_Click       '<<<<<<<<<<<<<<
        pnl_RaceS(RowIndex).Controls.Add(btn_MoveRaceToPosS(RowIndex))

        XXX = XXX + LengthButton3 + SpaceBetweenControlsXXX
        lbl_RaceNameS(RowIndex) = New Label
        lbl_RaceNameS(RowIndex).Location = New Drawing.Point(XXX, YYY)
        lbl_RaceNameS(RowIndex).Font = New Drawing.Font(spScreenFontName, FontSizeRaceName, FontStyle.Bold Or FontStyle.Italic)
        lbl_RaceNameS(RowIndex).AutoSize = True
        lbl_RaceNameS(RowIndex).Visible = True
        pnl_RaceS(RowIndex).Controls.Add(lbl_RaceNameS(RowIndex))


        ' The cursor goes back here, because the Cancel buttons sit where Delete is and are shown
        ' only while the normal buttons are hidden.
        XXX = MarginXXX + LengthLabelRaceNum + SpaceBetweenControlsXXX
        btn_CancelChangeS(RowIndex) = New Button
        btn_CancelChangeS(RowIndex).Location = New Drawing.Point(XXX, YYY)
        btn_CancelChangeS(RowIndex).Font = New Drawing.Font("Arial", FontSizeButtonText)
        btn_CancelChangeS(RowIndex).AutoSize = True
        btn_CancelChangeS(RowIndex).BackColor = ButtonBackColor
        btn_CancelChangeS(RowIndex).Text = ButtonTextCancelChangeRace
        btn_CancelChangeS(RowIndex).Width = LengthButton4
        AddHandler btn_CancelChangeS(RowIndex).Click, AddressOf Handler_btn_CancelChangeS_Click       '<<<<<<<<<<<<<<
        pnl_RaceS(RowIndex).Controls.Add(btn_CancelChangeS(RowIndex))
        btn_CancelChangeS(RowIndex).Visible = False

        XXX = XXX + LengthButton4 + SpaceBetweenControlsXXX
        cbox_NewRaceNameS(RowIndex) = New ComboBox
        cbox_NewRaceNameS(RowIndex).Location = New Drawing.Point(XXX, YYY)
        cbox_NewRaceNameS(RowIndex).Font = New Drawing.Font("Arial", 8)
        cbox_NewRaceNameS(RowIndex).Size = New Size(200, cbox_NewRaceNameS(RowIndex).Width)
        cbox_NewRaceNameS(RowIndex).DropDownStyle = ComboBoxStyle.DropDownList
        AddHandler cbox_NewRaceNameS(RowIndex).SelectedIndexChanged, AddressOf Handler_cbox_NewRaceNameS_SelectedIndexChanged     '<<<<<<<<<<<<<<
        pnl_RaceS(RowIndex).Controls.Add(cbox_NewRaceNameS(RowIndex))

        'Look up the possible values for the ComboBox
        cbox_NewRaceNameS(RowIndex).Items.Add("".ToString())
        ' The first, empty item lets the list start with nothing picked. Catalogue names follow in
        ' the order Race.AllRaceIDs returns them, so the list reflects the catalogue as it was
        ' when the row was built.
        Dim RaceId As String            'This is the iterator!
        For Each RaceId In Race.AllRaceIDs()
            cbox_NewRaceNameS(RowIndex).Items.Add(Race.Name(RaceId))
        Next

        cbox_NewRaceNameS(RowIndex).MaxDropDownItems = 30
        cbox_NewRaceNameS(RowIndex).Visible = False

        XXX = MarginXXX + LengthLabelRaceNum + SpaceBetweenControlsXXX
        btn_CancelMoveRaceToPosS(RowIndex) = New Button
        btn_CancelMoveRaceToPosS(RowIndex).Location = New Drawing.Point(XXX, YYY)
        btn_CancelMoveRaceToPosS(RowIndex).Font = New Drawing.Font("Arial", FontSizeButtonText)
        btn_CancelMoveRaceToPosS(RowIndex).AutoSize = False
        btn_CancelMoveRaceToPosS(RowIndex).BackColor = ButtonBackColor
        btn_CancelMoveRaceToPosS(RowIndex).Text = ButtonTextCancelMoveRace
        btn_CancelMoveRaceToPosS(RowIndex).Width = LengthButton5
        AddHandler btn_CancelMoveRaceToPosS(RowIndex).Click, AddressOf Handler_btn_CancelMoveRaceToPosS_Click       '<<<<<<<<<<<<<<
        pnl_RaceS(RowIndex).Controls.Add(btn_CancelMoveRaceToPosS(RowIndex))
        btn_CancelMoveRaceToPosS(RowIndex).Visible = False

        XXX = XXX + LengthButton5 + SpaceBetweenControlsXXX
        lbl_MoveRaceToPosLeadTextS(RowIndex) = New Label
        lbl_MoveRaceToPosLeadTextS(RowIndex).Location = New Drawing.Point(XXX, YYY)
        lbl_MoveRaceToPosLeadTextS(RowIndex).Font = New Drawing.Font("Arial", 12, FontStyle.Bold Or FontStyle.Italic)
        lbl_MoveRaceToPosLeadTextS(RowIndex).AutoSize = True
        pnl_RaceS(RowIndex).Controls.Add(lbl_MoveRaceToPosLeadTextS(RowIndex))
        lbl_MoveRaceToPosLeadTextS(RowIndex).Visible = False

        'first place the "Position indicator" and then follow up with the "position choice number"
        XXX = XXX + 100       'NOT EXECUTED IN CONSTRUCTION PHASE
        ' The X set here is only a starting value; Handler_btn_MoveRaceToPosS_Click moves the
        ' combo to just after the lead text once that label's width is known.
        cbox_NewPosNumS(RowIndex) = New ComboBox
        cbox_NewPosNumS(RowIndex).Text = ""
        cbox_NewPosNumS(RowIndex).Location = New Drawing.Point(XXX, YYY)
        cbox_NewPosNumS(RowIndex).Font = New Drawing.Font("Arial", 8)
        cbox_NewPosNumS(RowIndex).Size = New Size(30, cbox_NewPosNumS(RowIndex).Height)
        cbox_NewPosNumS(RowIndex).DropDownStyle = ComboBoxStyle.DropDownList
        AddHandler cbox_NewPosNumS(RowIndex).SelectedIndexChanged, AddressOf Handler_cbox_NewPosNumS_SelectedIndexChanged      '<<<<<<<<<<<<<<
        pnl_RaceS(RowIndex).Controls.Add(cbox_NewPosNumS(RowIndex))
        cbox_NewPosNumS(RowIndex).Visible = False

        ' The row height is the auto-sized Cancel Change button plus MarginYYY above and below;
        ' CSCR uses row 1's height to place every later row.
        pnl_RaceS(RowIndex).Height = MarginYYY + btn_CancelChangeS(RowIndex).Height + MarginYYY

    End Sub

    ''' <summary>
    ''' Heat-view version of CSCR, with Delete placed after Move and the same hidden editor
    ''' controls. Rows go into pnl_Heat and are not hidden here; ReDisplayHeatPanel sets their
    ''' visibility. Row 1 must again be built first, since its height places the rest.
    ''' </summary>
    Private Sub CHCR(ByVal RowIndex As Integer)

        If RowIndex = 1 Then
            YY = MarginYY
        Else
            YY = MarginYY + ((RowIndex - 1) * (pnl_RaceH(1).Height + SpaceBetweenRacePanels))
        End If

        XX = MarginXX
        pnl_RaceH(RowIndex) = New Panel()
        pnl_RaceH(RowIndex).Location = New Drawing.Point(XX, YY)
        pnl_RaceH(RowIndex).BackColor = PanelBackColor
        pnl_RaceH(RowIndex).BorderStyle = BorderStyle.Fixed3D
        pnl_RaceH(RowIndex).Width = RacePanelLength
        pnl_Heat.Controls.Add(pnl_RaceH(RowIndex))

        XXX = MarginXXX
        YYY = MarginYYY
        lbl_RaceNumH(RowIndex) = New Label
        lbl_RaceNumH(RowIndex).Location = New Drawing.Point(XXX, YYY)
        lbl_RaceNumH(RowIndex).Font = New Drawing.Font(spScreenFontName, FontSizeRaceNum, FontStyle.Bold Or FontStyle.Italic)
        lbl_RaceNumH(RowIndex).AutoSize = True
        lbl_RaceNumH(RowIndex).Text = "Race " & CStr(RowIndex)
        pnl_RaceH(RowIndex).Controls.Add(lbl_RaceNumH(RowIndex))

        XXX = XXX + LengthLabelRaceNum + SpaceBetweenControlsXXX
        btn_ChangeRaceH(RowIndex) = New Button
        btn_ChangeRaceH(RowIndex).Location = New Drawing.Point(XXX, YYY)
        btn_ChangeRaceH(RowIndex).Font = New Drawing.Font("Arial", FontSizeButtonText)
        btn_ChangeRaceH(RowIndex).AutoSize = True
        btn_ChangeRaceH(RowIndex).BackColor = ButtonBackColor
        btn_ChangeRaceH(RowIndex).Text = ButtonTextChangeRace
        btn_ChangeRaceH(RowIndex).Width = LengthButton2
        AddHandler btn_ChangeRaceH(RowIndex).Click, AddressOf Handler_btn_ChangeRaceH_Click       '<<<<<<<<<<<<<<
        pnl_RaceH(RowIndex).Controls.Add(btn_ChangeRaceH(RowIndex))

        XXX = XXX + LengthButton2 + SpaceBetweenControlsXXX
        btn_MoveRaceToPosH(RowIndex) = New Button
        btn_MoveRaceToPosH(RowIndex).Location = New Drawing.Point(XXX, YYY)
        btn_MoveRaceToPosH(RowIndex).Font = New Drawing.Font("Arial", FontSizeButtonText)
        btn_MoveRaceToPosH(RowIndex).AutoSize = True
        btn_MoveRaceToPosH(RowIndex).BackColor = ButtonBackColor
        btn_MoveRaceToPosH(RowIndex).Text = ButtonTextMoveRaceToPos
        btn_MoveRaceToPosH(RowIndex).Width = LengthButton3
        AddHandler btn_MoveRaceToPosH(RowIndex).Click, AddressOf Handler_btn_MoveRaceToPosH_Click       '<<<<<<<<<<<<<<
        pnl_RaceH(RowIndex).Controls.Add(btn_MoveRaceToPosH(RowIndex))

        XXX = XXX + LengthButton3 + SpaceBetweenControlsXXX
        btn_DelRaceH(RowIndex) = New Button
        btn_DelRaceH(RowIndex).Location = New Drawing.Point(XXX, YYY)
        btn_DelRaceH(RowIndex).Font = New Drawing.Font("Arial", FontSizeButtonText)
        btn_DelRaceH(RowIndex).AutoSize = True
        btn_DelRaceH(RowIndex).BackColor = ButtonBackColor
        btn_DelRaceH(RowIndex).Text = ButtonTextDeleteRace
        AddHandler btn_DelRaceH(RowIndex).Click, AddressOf Handler_btn_DelRaceH_Click       '<<<<<<<<<<<<<<
        pnl_RaceH(RowIndex).Controls.Add(btn_DelRaceH(RowIndex))

        ' ReDisplayHeatPanel replaces the name label's X set here, choosing it by whether Delete
        ' is shown for the session type.
        XXX = XXX + LengthButton3 + SpaceBetweenControlsXXX
        lbl_RaceNameH(RowIndex) = New Label
        lbl_RaceNameH(RowIndex).Location = New Drawing.Point(XXX, YYY)
        lbl_RaceNameH(RowIndex).Font = New Drawing.Font(spScreenFontName, FontSizeRaceName, FontStyle.Bold Or FontStyle.Italic)
        lbl_RaceNameH(RowIndex).AutoSize = True
        pnl_RaceH(RowIndex).Controls.Add(lbl_RaceNameH(RowIndex))

        XXX = MarginXXX + LengthLabelRaceNum + SpaceBetweenControlsXXX
        btn_CancelChangeH(RowIndex) = New Button
        btn_CancelChangeH(RowIndex).Location = New Drawing.Point(XXX, YYY)
        btn_CancelChangeH(RowIndex).Font = New Drawing.Font("Arial", FontSizeButtonText)
        btn_CancelChangeH(RowIndex).AutoSize = False
        btn_CancelChangeH(RowIndex).BackColor = ButtonBackColor
        btn_CancelChangeH(RowIndex).Text = ButtonTextCancelChangeRace
        btn_CancelChangeH(RowIndex).Width = LengthButton4
        AddHandler btn_CancelChangeH(RowIndex).Click, AddressOf Handler_btn_CancelChangeH_Click       '<<<<<<<<<<<<<<
        pnl_RaceH(RowIndex).Controls.Add(btn_CancelChangeH(RowIndex))
        btn_CancelChangeH(RowIndex).Visible = False

        XXX = XXX + SpaceBetweenControlsXXX + LengthButton4
        cbox_NewRaceNameH(RowIndex) = New ComboBox
        cbox_NewRaceNameH(RowIndex).Text = ""
        cbox_NewRaceNameH(RowIndex).Location = New Drawing.Point(XXX, YYY)
        cbox_NewRaceNameH(RowIndex).Font = New Drawing.Font("Arial", 8)
        cbox_NewRaceNameH(RowIndex).Size = New Size(200, cbox_NewRaceNameH(RowIndex).Width)
        cbox_NewRaceNameH(RowIndex).DropDownStyle = ComboBoxStyle.DropDownList
        AddHandler cbox_NewRaceNameH(RowIndex).SelectedIndexChanged, AddressOf Handler_cbox_NewRaceNameH_SelectedIndexChanged   '<<<<<<<<<<<<<<
        pnl_RaceH(RowIndex).Controls.Add(cbox_NewRaceNameH(RowIndex))
        cbox_NewRaceNameH(RowIndex).Visible = False

        'Look up the possible values for the ComboBox
        cbox_NewRaceNameH(RowIndex).Text = ""
        ' The list is cleared and refilled with an empty first entry and the catalogue names, the
        ' same contents as the session-view combo.
        cbox_NewRaceNameH(RowIndex).Items.Clear()
        cbox_NewRaceNameH(RowIndex).Items.Add("".ToString())
        Dim RaceId As String            'This is the iterator!
        For Each RaceId In Race.AllRaceIDs()
            cbox_NewRaceNameH(RowIndex).Items.Add(Race.Name(RaceId))
        Next

        cbox_NewRaceNameH(RowIndex).MaxDropDownItems = 30


        XXX = MarginXXX + LengthLabelRaceNum + SpaceBetweenControlsXXX
        btn_CancelMoveRaceToPosH(RowIndex) = New Button
        btn_CancelMoveRaceToPosH(RowIndex).Location = New Drawing.Point(XXX, YYY)
        btn_CancelMoveRaceToPosH(RowIndex).Font = New Drawing.Font("Arial", FontSizeButtonText)
        btn_CancelMoveRaceToPosH(RowIndex).AutoSize = False
        btn_CancelMoveRaceToPosH(RowIndex).BackColor = ButtonBackColor
        btn_CancelMoveRaceToPosH(RowIndex).Text = ButtonTextCancelMoveRace
        btn_CancelMoveRaceToPosH(RowIndex).Width = LengthButton5
        AddHandler btn_CancelMoveRaceToPosH(RowIndex).Click, AddressOf Handler_btn_CancelMoveRaceToPosH_Click       '<<<<<<<<<<<<<<
        pnl_RaceH(RowIndex).Controls.Add(btn_CancelMoveRaceToPosH(RowIndex))
        btn_CancelMoveRaceToPosH(RowIndex).Visible = False

        XXX = XXX + SpaceBetweenControlsXXX + LengthButton5
        lbl_MoveRaceToPosLeadTextH(RowIndex) = New Label
        lbl_MoveRaceToPosLeadTextH(RowIndex).Location = New Drawing.Point(XXX, YYY)
        lbl_MoveRaceToPosLeadTextH(RowIndex).Font = New Drawing.Font("Arial", 12, FontStyle.Bold Or FontStyle.Italic)
        lbl_MoveRaceToPosLeadTextH(RowIndex).AutoSize = True
        lbl_MoveRaceToPosLeadTextH(RowIndex).Text = ""
        pnl_RaceH(RowIndex).Controls.Add(lbl_MoveRaceToPosLeadTextH(RowIndex))
        lbl_MoveRaceToPosLeadTextH(RowIndex).Visible = False

        'First place the "Position indicator" and then follow up with the "position choice number"
        XXX = XXX + 100                             'NOT executed in construction phase
        cbox_NewPosNumH(RowIndex) = New ComboBox
        cbox_NewPosNumH(RowIndex).Text = ""
        ' A fixed starting X; Handler_btn_MoveRaceToPosH_Click moves this combo to just after the
        ' lead text once the text is set.
        cbox_NewPosNumH(RowIndex).Location = New Drawing.Point(700, YYY)
        cbox_NewPosNumH(RowIndex).Font = New Drawing.Font("Arial", 8)
        cbox_NewPosNumH(RowIndex).Size = New Size(30, cbox_NewPosNumH(RowIndex).Height)
        cbox_NewPosNumH(RowIndex).DropDownStyle = ComboBoxStyle.DropDownList
        AddHandler cbox_NewPosNumH(RowIndex).SelectedIndexChanged, AddressOf Handler_cbox_NewPosNumH_SelectedIndexChanged      '<<<<<<<<<<<<<<
        pnl_RaceH(RowIndex).Controls.Add(cbox_NewPosNumH(RowIndex))
        cbox_NewPosNumH(RowIndex).Visible = False

        ' Row height comes from the auto-sized Change button plus MarginYYY above and below.
        pnl_RaceH(RowIndex).Height = MarginYYY + btn_ChangeRaceH(RowIndex).Height + MarginYYY

    End Sub

#End Region


#Region "  Handling Race in Session View  "

    ''' <summary>
    ''' Adds one catalogue race to the end of every heat in the active session. It checks permission
    ''' group G1, lets the user pick a name in frm_ChOss1Add, and asks for confirmation unless that
    ''' is turned off. It then calls CommonHandler_AddRace over heats 1 to NumHeats(S), redisplays
    ''' and registers the change. If the session already had points at load, the reseed flag is
    ''' raised for SaveAllData.
    ''' </summary>
    Private Sub btn_AddRaceS_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_AddRaceS.Click

        Dim TmpStr As String        'Temporary because we do NOT WANT TO save this name, it will be saved on the DB

        Dim S As Integer
        Dim RaceId As String
        Dim R As Integer

        S = ActiveSession
        If ControlEnabled(GroupID("AddRaceS"), S, 0) = False Then
            Dim FrmAddMsgBx As New frm_ChOssMsg(2, newSpecificText, 1)
            FrmAddMsgBx.ShowDialog()
            FrmAddMsgBx.Dispose()
            Exit Sub
        End If

        ' Names go into indices 1 to N, and the dialog writes the chosen name into element 0,
        ' which is read back after it closes. Example: with 12 catalogue races the array has 13
        ' slots.
        Dim ArrAllRaceNames(tmpOrgNumRaces) As String       'reset the array
        R = 1
        For Each RaceId In Race.AllRaceIDs()     'Look up the possible values to chose from
            ArrAllRaceNames(R) = Race.Name(RaceId)
            R = R + 1
        Next

        ' With an empty catalogue no dialog is shown and nothing changes.
        If tmpOrgNumRaces > 0 Then

            With New frm_ChOss1Add(2, ArrAllRaceNames, "N/A")
                UserResponce = .ShowDialog
                .Dispose()
            End With
            TmpStr = ArrAllRaceNames(0)

            If UserResponce = DialogResult.Cancel Then
                Exit Sub            'Exit Handler and return to this form
            End If

        Else
            MsgBox("There are no Races to add.")
            Exit Sub        'Exit Handler and return to this form
        End If

        ' spDisSaveMsg2 True means the user earlier chose not to be asked again, and the action
        ' then goes ahead as if Yes had been chosen.
        If spDisSaveMsg2 = False Then
            ReDim MsgLine(5)
            MsgLine(0) = "Confirmation - Adding a Race"
            MsgLine(1) = "You have chosen to add the " & TmpStr & " race." & Chr(13) & Chr(10) & Chr(13) & Chr(10)

            If isSession(S) Then
                MsgLine(2) = "This race will be added to all Heats in " & SessionDesc(S, True, True) & "." & Chr(13) & Chr(10) & Chr(13) & Chr(10)
                MsgLine(3) = "The race will be added as the last race in the Heats." & Chr(13) & Chr(10) & Chr(13) & Chr(10)
            ElseIf isSemiFinal(S) Then
                MsgLine(2) = "This race will be added to all the Semi-finals." & Chr(13) & Chr(10) & Chr(13) & Chr(10)
                MsgLine(3) = "The race will be added as the last race in each semi-final." & Chr(13) & Chr(10) & Chr(13) & Chr(10)
            ElseIf isFinal(S) Then
                MsgLine(2) = "This race will be added to all the Finals." & Chr(13) & Chr(10) & Chr(13) & Chr(10)
                MsgLine(3) = "The race will be added as the last race in the Finals." & Chr(13) & Chr(10) & Chr(13) & Chr(10)
            Else
                MsgBox("Internal Error: Invalid output from WhatSessionIsIt")
            End If

            MsgLine(4) = "Use the 'Move this Race' option to position the race correctly." & Chr(13) & Chr(10) & Chr(13) & Chr(10)
            tmpDisFutureSaveMsgs(0) = False

            With New frm_ChOssConf2(MsgLine, tmpDisFutureSaveMsgs)    '1=Yes, 2=No (default)
                UserResponce = .ShowDialog
                .Dispose()
            End With

            ' Once set, the confirmation dialogs in the other handlers are skipped as well, since
            ' they all test the same flag.
            If tmpDisFutureSaveMsgs(0) = True Then
                spDisSaveMsg2 = True
            End If

        Else
            UserResponce = DialogResult.Yes

        End If

        If UserResponce = DialogResult.Yes Then

            Call CommonHandler_AddRace(S, TmpStr, 1, NumHeats(S))

            Call ReDisplaySessionPanel(S)

            ' False: a change to all heats at once does not flag a final heat for recalculation.
            Call RegisterUserInput(False)

            If SessionHavePoints(S) = True Then
                tmpReSeed = True
            End If

        End If

    End Sub

    ''' <summary>
    ''' Deletes race R from every heat of session S, after the G2 permission check and a
    ''' minimum-count check. The Name "S.R" set by ReDisplaySessionPanel gives the address.
    ''' CommonHandler_DelRace moves the names, statuses and RRE entries left and lowers NumRaces;
    ''' the panel is then redisplayed and the scroll position restored.
    ''' </summary>
    Private Sub Handler_btn_DelRaceS_Click(ByVal Sender As System.Object, ByVal e As System.EventArgs)

        Dim SH() As String

        SH = CType(Sender, Button).Name.Split(CChar("."))
        Dim S As Integer = CInt(SH(0))          'find the Session
        Dim R As Integer = CInt(SH(1))          'find the Race

        If ControlEnabled(GroupID("DelRaceS"), S, 0) = False Then
            Dim FrmAddMsgBx As New frm_ChOssMsg(2, newSpecificText, 1)
            FrmAddMsgBx.ShowDialog()
            FrmAddMsgBx.Dispose()
            Exit Sub
        End If

        Dim TmpStr As String
        TmpStr = Races(S, 1, R)

        ' The scroll position is saved before any dialog or redisplay can move it, and restored
        ' after each.
        VScrollPos = Me.AutoScrollPosition.Y

        ' The count is read from heat 1, as session view shows heat 1's line-up. Example: with
        ' sp_MinNumRaces 3 and three races, the delete stops here.
        If NumRaces(S, 1) = sp_MinNumRaces Then       'Minumum number of permitted races in each heat
            MsgBox("The minimum allowed races in a heat is " & CStr(sp_MinNumRaces) & ".", MsgBoxStyle.Information + MsgBoxStyle.OkOnly, "Minimun number of races...")
            Exit Sub
        End If

        If spDisSaveMsg2 = False Then
            ReDim MsgLine(4)
            MsgLine(0) = "Confirmation - Deleting a Race"
            MsgLine(1) = "You have chosen to delete the " & TmpStr & " race." & Chr(13) & Chr(10) & Chr(13) & Chr(10)

            If isSession(S) Then
                MsgLine(2) = "This race will be deleted from all Heats in " & SessionDesc(S, True, True) & "." & Chr(13) & Chr(10) & Chr(13) & Chr(10)
            ElseIf isSemiFinal(S) Then
                MsgLine(2) = "This race will be deleted from all the semi-finals." & Chr(13) & Chr(10) & Chr(13) & Chr(10)
            ElseIf isFinal(S) Then
                MsgLine(2) = "This race will be deleted from all the finals in " & SessionDesc(S, False, True) & "." & Chr(13) & Chr(10) & Chr(13) & Chr(10)
            Else
                MsgBox("Internal Error: Invalid output from WhatSessionIsIt")
            End If

            MsgLine(3) = "If this race have received any points in any of the heats then those points will also be deleted." & Chr(13) & Chr(10) & Chr(13) & Chr(10)
            tmpDisFutureSaveMsgs(0) = False

            With New frm_ChOssConf2(MsgLine, tmpDisFutureSaveMsgs)    '1=Yes, 2=No (default)
                UserResponce = .ShowDialog
                .Dispose()
            End With

            If tmpDisFutureSaveMsgs(0) = True Then
                spDisSaveMsg2 = True
            End If

        Else
            UserResponce = DialogResult.Yes

        End If

        Me.AutoScrollPosition = New Drawing.Point(0, Math.Abs(VScrollPos))

        If UserResponce = DialogResult.Yes Then

            Call CommonHandler_DelRace(S, R, 1, NumHeats(S))

            Call ReDisplaySessionPanel(S)

            Call RegisterUserInput(False)

            If SessionHavePoints(S) = True Then
                tmpReSeed = True
            End If

        End If

        ' When the last row was deleted, R now exceeds the count, so focus goes to the new last
        ' row. Focus then moves to the heading and the scroll offset is put back.
        If R > NumRaces(S, 1) Then
            pnl_RaceS(NumRaces(S, 1)).Focus()
        Else
            pnl_RaceS(R).Focus()        'Focus one panel above the one we just deleted
        End If
        lbl_Heading.Focus()
        Me.AutoScrollPosition = New Drawing.Point(0, Math.Abs(VScrollPos))

    End Sub

    ''' <summary>
    ''' Opens the change editor on row R. It locks the form, hides the row's buttons and name, shows
    ''' Cancel Change and the race-name combo, and arms ComboBoxExecute so that the next pick in
    ''' that combo is acted on. The change itself is made in
    ''' Handler_cbox_NewRaceNameS_SelectedIndexChanged.
    ''' </summary>
    Private Sub Handler_btn_ChangeRaceS_Click(ByVal Sender As Object, ByVal e As System.EventArgs)

        Dim SH() As String

        SH = CType(Sender, Button).Name.Split(CChar("."))
        Dim S As Integer = CInt(SH(0))          'find the Session
        Dim R As Integer = CInt(SH(1))          'find the Race

        If ControlEnabled(GroupID("ChangeRaceS"), S, 0) = False Then
            Dim FrmAddMsgBx As New frm_ChOssMsg(2, newSpecificText, 1)
            FrmAddMsgBx.ShowDialog()
            FrmAddMsgBx.Dispose()
            Exit Sub
        End If

        VScrollPos = Me.AutoScrollPosition.Y

        Call DisableAllControls(S, 1)
        btn_DelRaceS(R).Visible = False
        btn_ChangeRaceS(R).Visible = False
        btn_MoveRaceToPosS(R).Visible = False
        lbl_RaceNameS(R).Visible = False
        btn_CancelChangeS(R).Visible = True
        cbox_NewRaceNameS(R).Visible = True
        ComboBoxExecute = True

        pnl_RaceS(R).Focus()        'The selected panel

        lbl_Heading.Focus()
        Me.AutoScrollPosition = New Drawing.Point(0, Math.Abs(VScrollPos))

        'TESTING
        Dim FOffSetY As Integer = 22        'just a number depending on Windows version
        Dim AbsX, AbsY As Integer       'Absolute (Screen) Coordinates of Panel
        Dim Formatting As Integer = 0, A() As String

        ' In test mode, writes the screen X, Y, width and height of the opened race-name combo as
        ' one fixed-width line, so a test can click it.
        If tpAutoTest = True Then
            AbsX = Me.Location.X + pnl_Heat.Location.X
            AbsY = Me.Location.Y + FOffSetY + pnl_Heat.Location.Y

            ReDim A(0)
            A(0) = Strings.Left(A(0), Formatting) & AbsX + pnl_RaceS(R).Location.X + cbox_NewRaceNameS(R).Location.X & "     "       'X-coord
            Formatting = Formatting + 5
            A(0) = Strings.Left(A(0), Formatting) & AbsY + pnl_RaceS(R).Location.Y + cbox_NewRaceNameS(R).Location.Y & "     "       'Y-coord ''
            Formatting = Formatting + 5
            A(0) = Strings.Left(A(0), Formatting) & cbox_NewRaceNameS(R).Width & "     "       'Width
            Formatting = Formatting + 5
            A(0) = Strings.Left(A(0), Formatting) & cbox_NewRaceNameS(R).Height       'Height

            IO.File.WriteAllLines("D:\AutoTestTemp\AutoHotKeyInput2.txt", A)
        End If


    End Sub

    ''' <summary>
    ''' Disarms the combo and redisplays the session, which re-enables all controls and hides the
    ''' editor; the race data is not touched.
    ''' </summary>
    Private Sub Handler_btn_CancelChangeS_Click(ByVal Sender As System.Object, ByVal e As System.EventArgs)

        Dim SH() As String

        SH = CType(Sender, Button).Name.Split(CChar("."))
        Dim S As Integer = CInt(SH(0))          'find the Session
        Dim R As Integer = CInt(SH(1))          'find the Race

        ComboBoxExecute = False

        Call ReDisplaySessionPanel(S)
        lbl_Heading.Focus()
        Me.AutoScrollPosition = New Drawing.Point(0, Math.Abs(VScrollPos))

    End Sub

    ''' <summary>
    ''' Applies a picked race name to position R of every heat in session S after confirmation. The
    ''' flag is cleared before anything else, so the redisplay that resets the combo cannot come
    ''' back through this path. On No, the panel is just redisplayed and the pick is dropped.
    ''' </summary>
    Private Sub Handler_cbox_NewRaceNameS_SelectedIndexChanged(ByVal Sender As System.Object, ByVal e As System.EventArgs)

        Dim SHR() As String
        Dim H As Integer

        If ComboBoxExecute = True Then
            ComboBoxExecute = False

            SHR = CType(Sender, ComboBox).Name.Split(CChar("."))
            Dim S As Integer = CInt(SHR(0))         'find the Session
            Dim R As Integer = CInt(SHR(1))         'find the Race

            Dim LM As String = lbl_RaceNameS(R).Text
            Dim NM As String = cbox_NewRaceNameS(R).Text

            If spDisSaveMsg2 = False Then
                ReDim MsgLine(4)
                MsgLine(0) = "Confirmation - Race Change"
                MsgLine(1) = "You have chosen to change the " & LM & " race." & Chr(13) & Chr(10) & Chr(13) & Chr(10)
                MsgLine(2) = "The new race will be " & NM & "." & Chr(13) & Chr(10) & Chr(13) & Chr(10)

                If isSession(S) Then
                    MsgLine(3) = "This Race Change will be for all Heats in " & SessionDesc(S, True, True) & "." & Chr(13) & Chr(10) & Chr(13) & Chr(10)
                ElseIf isSemiFinal(S) Then
                    MsgLine(3) = "This Race Change will be for all the semi-finals." & Chr(13) & Chr(10) & Chr(13) & Chr(10)
                ElseIf isFinal(S) Then
                    MsgLine(3) = "This Race Change will be for all the finals in " & SessionDesc(S, False, True) & "." & Chr(13) & Chr(10) & Chr(13) & Chr(10)
                Else
                    MsgBox("Internal Error: Invalid output from WhatSessionIsIt")
                End If
                tmpDisFutureSaveMsgs(0) = False

                With New frm_ChOssConf2(MsgLine, tmpDisFutureSaveMsgs)    '1=Yes, 2=No (default)
                    UserResponce = .ShowDialog
                    .Dispose()
                End With

                If tmpDisFutureSaveMsgs(0) = True Then
                    spDisSaveMsg2 = True
                End If

            Else
                UserResponce = DialogResult.Yes

            End If

            If UserResponce = DialogResult.Yes Then

                'Incorporate the new RaceName in the Label array
                cbox_NewRaceNameS(R).Visible = False
                btn_CancelChangeS(R).Visible = False
                ' Delete is only made visible if its row control exists; the redisplay below sets
                ' all row visibility again anyway.
                If Not btn_DelRaceS(R) Is Nothing Then
                    btn_DelRaceS(R).Visible = True
                End If
                btn_ChangeRaceS(R).Visible = True
                lbl_RaceNameS(R).Visible = True

                ' The label and each heat's Races entry get the picked name. ReDisplaySessionPanel
                ' then reloads the label from Races, so both end up the same.
                lbl_RaceNameS(R).Text = cbox_NewRaceNameS(R).Text
                For H = 1 To NumHeats(S)
                    Races(S, H, R) = cbox_NewRaceNameS(R).Text                  'Plug new value into heats as well
                Next H

                Call ReDisplaySessionPanel(S)

                Call RegisterUserInput(False)

            Else
                Call ReDisplaySessionPanel(S)

            End If

            pnl_RaceS(R).Focus()
            Me.AutoScrollPosition = New Drawing.Point(0, Math.Abs(VScrollPos))
        End If

    End Sub

    ''' <summary>
    ''' Opens the move editor on row R. It locks the form and swaps the row's buttons for Cancel
    ''' Move, a lead text naming the race, and a combo of target positions. The positions offered
    ''' are 1 to NumRaces(S, 1) without R itself; for example, race 2 of 5 offers 1, 3, 4 and 5.
    ''' </summary>
    Private Sub Handler_btn_MoveRaceToPosS_Click(ByVal Sender As System.Object, ByVal e As System.EventArgs)

        Dim SHR() As String
        Dim ShowPosition As Integer

        SHR = CType(Sender, Button).Name.Split(CChar("."))
        Dim S As Integer = CInt(SHR(0))         'find the Session
        Dim R As Integer = CInt(SHR(1))         'find the Race

        If ControlEnabled(GroupID("MoveRaceToPosS"), S, 0) = False Then
            Dim FrmAddMsgBx As New frm_ChOssMsg(2, newSpecificText, 1)
            FrmAddMsgBx.ShowDialog()
            FrmAddMsgBx.Dispose()
            Exit Sub
        End If

        VScrollPos = Me.AutoScrollPosition.Y

        Call DisableAllControls(S, 1)

        btn_DelRaceS(R).Visible = False
        btn_ChangeRaceS(R).Visible = False
        btn_MoveRaceToPosS(R).Visible = False
        lbl_RaceNameS(R).Visible = False
        btn_CancelMoveRaceToPosS(R).Visible = True
        lbl_MoveRaceToPosLeadTextS(R).Visible = True
        cbox_NewPosNumS(R).Visible = True

        'Fill in Labels and Values for the ComboBox of Possible Positions
        Dim LM As String = lbl_RaceNameS(R).Text

        ' Names longer than 40 characters are cut to 40 plus "...", so the lead text and the combo
        ' after it fit the row.
        If LM.Length > 40 Then
            LM = Strings.Left(LM, 40) & "..."
        End If

        lbl_MoveRaceToPosLeadTextS(R).Text = "Move <" & LM & "> to position # "
        ' The combo's X is computed after the lead text is set, since the auto-sized label's width
        ' depends on that text.
        cbox_NewPosNumS(R).Location = New Drawing.Point(lbl_MoveRaceToPosLeadTextS(R).Location.X + lbl_MoveRaceToPosLeadTextS(R).Width + SpaceBetweenControlsXXX, cbox_NewPosNumS(R).Location.Y)

        'Look up the possible values for the ComboBox    
        cbox_NewPosNumS(R).Text = ""
        cbox_NewPosNumS(R).Items.Clear()
        For ShowPosition = 1 To NumRaces(S, 1)
            If ShowPosition <> R Then
                cbox_NewPosNumS(R).Items.Add(ShowPosition)
            End If
        Next

        cbox_NewPosNumS(R).MaxDropDownItems = NumRaces(S, 1)

        ComboBoxExecute = True      'Needs to be set for the CommonHandler to DO run through ComboBoxes

        pnl_RaceS(R).Focus()        'The selected panel
        Me.AutoScrollPosition = New Drawing.Point(0, Math.Abs(VScrollPos))


        'TESTING
        Dim FOffSetY As Integer = 22        'just a number depending on Windows version
        Dim AbsX, AbsY As Integer       'Absolute (Screen) Coordinates of Panel
        Dim Formatting As Integer = 0, A() As String

        If tpAutoTest = True Then
            AbsX = Me.Location.X + pnl_Heat.Location.X
            AbsY = Me.Location.Y + FOffSetY + pnl_Heat.Location.Y

            ReDim A(0)
            A(0) = Strings.Left(A(0), Formatting) & AbsX + pnl_RaceS(R).Location.X + cbox_NewPosNumS(R).Location.X & "     "       'X-coord
            Formatting = Formatting + 5
            A(0) = Strings.Left(A(0), Formatting) & AbsY + pnl_RaceS(R).Location.Y + cbox_NewPosNumS(R).Location.Y & "     "       'Y-coord ''
            Formatting = Formatting + 5
            A(0) = Strings.Left(A(0), Formatting) & cbox_NewPosNumS(R).Width & "     "       'Width
            Formatting = Formatting + 5
            A(0) = Strings.Left(A(0), Formatting) & cbox_NewPosNumS(R).Height       'Height

            IO.File.WriteAllLines("D:\AutoTestTemp\AutoHotKeyInput2.txt", A)
        End If

    End Sub

    Private Sub Handler_btn_CancelMoveRaceToPosS_Click(ByVal Sender As System.Object, ByVal e As System.EventArgs)

        Dim SHR() As String

        SHR = CType(Sender, Button).Name.Split(CChar("."))
        Dim S As Integer = CInt(SHR(0))         'find the Session
        Dim R As Integer = CInt(SHR(1))         'find the Race

        ComboBoxExecute = False

        Call ReDisplaySessionPanel(S)

        pnl_RaceS(R).Focus()
        Me.AutoScrollPosition = New Drawing.Point(0, Math.Abs(VScrollPos))

    End Sub

    ''' <summary>
    ''' Moves race R to position NM in every heat of session S. The old slot is blanked, the races
    ''' between the old and new positions slide one step toward the gap, and the moved name goes
    ''' into NM. Example with A B C D E, moving 2 to 4: the slide gives A C D D E and placing B
    ''' gives A C D B E; moving 4 to 2 gives A D B C E. Points in RRE move along only when the user
    ''' agrees.
    ''' </summary>
    Private Sub Handler_cbox_NewPosNumS_SelectedIndexChanged(ByVal Sender As System.Object, ByVal e As System.EventArgs)

        Dim SHR() As String

        Dim NM As Integer
        Dim H, R, R1 As Integer
        Dim LineNum As Integer

        Dim OldPos As Integer

        If ComboBoxExecute = True Then
            ComboBoxExecute = False

            SHR = CType(Sender, ComboBox).Name.Split(CChar("."))
            Dim S As Integer = CInt(SHR(0))         'find the Session
            R = CInt(SHR(1))         'find the Race

            ' The combo's items are the position numbers, so its text converts straight to the
            ' target; R itself is never offered.
            NM = CInt(cbox_NewPosNumS(R).Text)

            'Store values before any manipulations of arrays
            OldPos = R
            ' The name and the old position's RRE entries for every heat and line are copied
            ' first, because the slide below overwrites that slot.
            Dim MovedRaceName As String = Races(S, 1, R)
            Dim tmpMoveRRE(NumHeats(S), MaxUsedLines()) As String
            For H = 1 To NumHeats(S)
                For LineNum = 1 To NumLines(S, H)
                    tmpMoveRRE(H, LineNum) = RRE(S, H, OldPos, LineNum) ' Store "old" Race Order
                Next
            Next

            If spDisSaveMsg2 = False Then
                ReDim MsgLine(10)
                MsgLine(0) = "Confirmation - Move a Race"
                MsgLine(1) = "You have chosen to move the " & MovedRaceName & " race to another position." & Chr(13) & Chr(10) & Chr(13) & Chr(10)
                MsgLine(2) = "The race will be moved to position # " & NM & "." & Chr(13) & Chr(10) & Chr(13) & Chr(10)

                If isSession(S) Then
                    MsgLine(3) = "This move will be for all Heats in " & SessionDesc(S, True, True) & "." & Chr(13) & Chr(10) & Chr(13) & Chr(10)
                ElseIf isSemiFinal(S) Then
                    MsgLine(3) = "This move will be for all the semi-finals." & Chr(13) & Chr(10) & Chr(13) & Chr(10)
                ElseIf isFinal(S) Then
                    MsgLine(3) = "This move will be for all the finals in " & SessionDesc(S, False, True) & "." & Chr(13) & Chr(10) & Chr(13) & Chr(10)
                Else
                    MsgBox("Internal Error: Invalid output from WhatSessionIsIt")
                End If
                tmpDisFutureSaveMsgs(0) = False

                With New frm_ChOssConf2(MsgLine, tmpDisFutureSaveMsgs)    '1=Yes, 2=No (default)
                    UserResponce = .ShowDialog
                    .Dispose()
                End With

                If tmpDisFutureSaveMsgs(0) = True Then
                    spDisSaveMsg2 = True
                End If

            Else
                UserResponce = DialogResult.Yes

            End If

            If UserResponce = DialogResult.Yes Then

                Dim tmpYESNO As Boolean
                Dim ScoresEntered As Boolean = False

                ' Any non-empty RRE entry anywhere in the session counts as points entered, and
                ' only then is the user asked whether the points should move too.
                For H = 1 To NumHeats(S)
                    For R1 = 1 To NumRaces(S, H)
                        For LineNum = 1 To NumLines(S, H)
                            If RRE(S, H, R1, LineNum) <> "" Then     '<> "" then a Points have been given
                                ScoresEntered = True
                            End If
                        Next
                    Next
                Next

                If ScoresEntered = True Then
                    LineC = "Also move Points"
                    Line1 = "This session have already received points." & Chr(13) & Chr(10) & Chr(13) & Chr(10)
                    Line2 = "Do you also want to move the points along with the races?"
                    If MessageBox.Show(Line1 & Line2, LineC, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1) = DialogResult.Yes Then
                        tmpYESNO = True
                    Else
                        tmpYESNO = False
                    End If
                Else
                    tmpYESNO = False
                End If

                'Reset current OldPos content to "", this will effectively extract it from the structure
                For H = 1 To NumHeats(S)
                    Races(S, H, OldPos) = ""
                Next H

                'Remove the Points for the "existing" Race in OldPos, if yesno set to true
                If tmpYESNO = True Then
                    For H = 1 To NumHeats(S)
                        For LineNum = 1 To NumLines(S, H)
                            RRE(S, H, OldPos, LineNum) = ""
                        Next
                    Next
                End If

                'Then close the gap after the extracted Race
                If OldPos < NM Then
                    'Close gap when moving from "left to right"
                    For R1 = OldPos To NM - 1
                        ' Ascending order is needed here: each step reads slot R1 + 1 before that
                        ' slot is overwritten in the next step.
                        For H = 1 To NumHeats(S)
                            Races(S, H, R1) = Races(S, H, R1 + 1)
                        Next H

                        'Copy Points to immediate left
                        If tmpYESNO = True Then
                            For H = 1 To NumHeats(S)
                                For LineNum = 1 To NumLines(S, H)
                                    RRE(S, H, R1, LineNum) = RRE(S, H, R1 + 1, LineNum)
                                Next
                            Next
                        End If
                    Next
                End If

                If OldPos > NM Then
                    'Close gap when moving from "right to left"
                    For R1 = OldPos To NM + 1 Step -1
                        ' Descending order for the same reason: slot R1 - 1 is read before a later
                        ' step overwrites it.
                        For H = 1 To NumHeats(S)
                            Races(S, H, R1) = Races(S, H, R1 - 1)
                        Next H

                        'Copy Points to immediate right
                        If tmpYESNO = True Then
                            For H = 1 To NumHeats(S)
                                For LineNum = 1 To NumLines(S, H)
                                    RRE(S, H, R1, LineNum) = RRE(S, H, R1 - 1, LineNum)
                                Next
                            Next
                        End If
                    Next

                End If

                'Now place the Race name in the Move to position
                For H = 1 To NumHeats(S)
                    ' The moved name lands in NM in every heat, followed by its saved RRE entries
                    ' when the points are to move.
                    Races(S, H, NM) = MovedRaceName
                Next H
                If tmpYESNO = True Then
                    For H = 1 To NumHeats(S)
                        For LineNum = 1 To NumLines(S, H)
                            RRE(S, H, NM, LineNum) = tmpMoveRRE(H, LineNum)
                        Next
                    Next
                End If

                Call ReDisplaySessionPanel(S)

                pnl_RaceS(R).Focus()
                Call RegisterUserInput(False)

            Else
                Call ReDisplaySessionPanel(S)

            End If

            pnl_RaceS(R).Focus()
            Me.AutoScrollPosition = New Drawing.Point(0, Math.Abs(VScrollPos))
        End If

    End Sub

#End Region


#Region "  Handling Race in Heat View  "

    ''' <summary>
    ''' Adds a catalogue race to the end of the shown heat only, and only when the active session is
    ''' a final; for other sessions the click has no effect after the permission check. After the
    ''' add, the session view is locked for that session, and RegisterUserInput(True) flags this
    ''' final heat for recalculation.
    ''' </summary>
    Private Sub btn_AddRaceH_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_AddRaceH.Click

        Dim ArrAllRaceNames() As String

        Dim S As Integer = ActiveSession
        Dim H As Integer = ActiveHeat
        Dim TmpStr As String        'Temporary because we do NOT WANT TO save this name, it will be saved on the DB

        Dim RaceId As String
        Dim R As Integer

        If ControlEnabled(GroupID("AddRaceH"), S, H) = False Then
            Dim FrmAddMsgBx As New frm_ChOssMsg(2, newSpecificText, 1)
            FrmAddMsgBx.ShowDialog()
            FrmAddMsgBx.Dispose()
            Exit Sub
        End If

        If isFinal(S) Then

            ReDim ArrAllRaceNames(tmpOrgNumRaces)       'reset the array
            R = 1
            For Each RaceId In Race.AllRaceIDs()        'Look up the possible values to choose from
                ArrAllRaceNames(R) = Race.Name(RaceId)
                R = R + 1
            Next

            If tmpOrgNumRaces > 0 Then
                With New frm_ChOss1Add(2, ArrAllRaceNames, "N/A")
                    UserResponce = .ShowDialog
                    .Dispose()
                End With
                TmpStr = ArrAllRaceNames(0)

                If UserResponce = DialogResult.Cancel Then
                    Exit Sub            'Exit Handler and return to this form
                End If

            Else
                MsgBox("There are no Races to add.")
                Exit Sub        'Exit Handler and return to this form
            End If

            If spDisSaveMsg2 = False Then
                ReDim MsgLine(5)
                MsgLine(0) = "Confirmation - Adding a Race"
                MsgLine(1) = "You have chosen to add the " & TmpStr & " race." & Chr(13) & Chr(10) & Chr(13) & Chr(10)
                MsgLine(2) = "This race will only be added to " & HeatDesc(S, H, NumHeats(S), True, True, True, True) & "." & Chr(13) & Chr(10) & Chr(13) & Chr(10)
                MsgLine(3) = "The race will be added as the last race in " & HeatDesc(S, H, NumHeats(S), True, True, True, True) & "." & Chr(13) & Chr(10) & Chr(13) & Chr(10)
                MsgLine(4) = "Use the 'Move this Race' option to position the race correctly." & Chr(13) & Chr(10) & Chr(13) & Chr(10)
                tmpDisFutureSaveMsgs(0) = False

                With New frm_ChOssConf2(MsgLine, tmpDisFutureSaveMsgs)    '1=Yes, 2=No (default)
                    UserResponce = .ShowDialog
                    .Dispose()
                End With

                If tmpDisFutureSaveMsgs(0) = True Then
                    spDisSaveMsg2 = True
                End If

            Else
                UserResponce = DialogResult.Yes

            End If

            If UserResponce = DialogResult.Yes Then

                Call CommonHandler_AddRace(S, TmpStr, H, H)

                SessionViewDisabled(S) = True
                Call ReDisplayHeatPanel(S, H)

                Call RegisterUserInput(True)

                If SessionHavePoints(S) = True Then
                    tmpReSeed = True
                End If

            End If

        End If

    End Sub

    ''' <summary>
    ''' Deletes race R from heat H1 of a final only, calling CommonHandler_DelRace with StartH and
    ''' EndH both set to H1, so other heats keep their count. The session view is then locked for
    ''' the session, as its heats now differ.
    ''' </summary>
    Private Sub Handler_btn_DelRaceH_Click(ByVal Sender As System.Object, ByVal e As System.EventArgs)

        Dim SHR() As String

        SHR = CType(Sender, Button).Name.Split(CChar("."))
        Dim S As Integer = CInt(SHR(0))         'find the Session
        Dim H1 As Integer = CInt(SHR(1))        'find the Heat
        Dim R As Integer = CInt(SHR(2))         'find the Race

        If ControlEnabled(GroupID("DelRaceH"), S, H1) = False Then
            Dim FrmAddMsgBx As New frm_ChOssMsg(2, newSpecificText, 1)
            FrmAddMsgBx.ShowDialog()
            FrmAddMsgBx.Dispose()
            Exit Sub
        End If

        Dim TmpStr As String
        TmpStr = Races(S, H1, R)

        If isFinal(S) Then

            VScrollPos = Me.AutoScrollPosition.Y

            ' The minimum is checked against this heat's own count, since only this heat shrinks.
            If NumRaces(S, H1) = sp_MinNumRaces Then      'Minumum number of permitted races in each heat
                MsgBox("The minimum allowed races in a heat is " & CStr(sp_MinNumRaces) & ".", MsgBoxStyle.Information + MsgBoxStyle.OkOnly, "Minimun number of races...")
                Exit Sub
            End If

            If spDisSaveMsg2 = False Then
                ReDim MsgLine(4)
                MsgLine(0) = "Confirmation - Deleting a Race"
                MsgLine(1) = "You have chosen to delete the " & TmpStr & " race." & Chr(13) & Chr(10) & Chr(13) & Chr(10)
                MsgLine(2) = "This race will be deleted from " & HeatDesc(S, H1, NumHeats(S), True, True, True, True) & "." & Chr(13) & Chr(10) & Chr(13) & Chr(10)
                MsgLine(3) = "If this race have received any points in any of the heats then those points will also be deleted." & Chr(13) & Chr(10) & Chr(13) & Chr(10)
                tmpDisFutureSaveMsgs(0) = False

                With New frm_ChOssConf2(MsgLine, tmpDisFutureSaveMsgs)    '1=Yes, 2=No (default)
                    UserResponce = .ShowDialog
                    .Dispose()
                End With

                If tmpDisFutureSaveMsgs(0) = True Then
                    spDisSaveMsg2 = True
                End If

            Else
                UserResponce = DialogResult.Yes

            End If

            Me.AutoScrollPosition = New Drawing.Point(0, Math.Abs(VScrollPos))

            If UserResponce = DialogResult.Yes Then

                Call CommonHandler_DelRace(S, R, H1, H1)

                SessionViewDisabled(S) = True
                Call ReDisplayHeatPanel(S, H1)

                Call RegisterUserInput(True)

                If SessionHavePoints(S) = True Then
                    tmpReSeed = True
                End If

            End If

            If R > NumRaces(S, 1) Then
                pnl_RaceS(NumRaces(S, 1)).Focus()
            Else
                pnl_RaceS(R).Focus()        'Focus one panel above the one we just deleted
            End If

            lbl_Heading.Focus()
            Me.AutoScrollPosition = New Drawing.Point(0, Math.Abs(VScrollPos))

        End If

    End Sub

    ''' <summary>
    ''' Follows the session-view change editor, but the row's Name carries "S.H.R", and the change
    ''' made afterwards affects only heat H.
    ''' </summary>
    Private Sub Handler_btn_ChangeRaceH_Click(ByVal Sender As Object, ByVal e As System.EventArgs)

        Dim SHR() As String

        SHR = CType(Sender, Button).Name.Split(CChar("."))
        Dim S As Integer = CInt(SHR(0))         'find the Session
        Dim H As Integer = CInt(SHR(1))         'find the Heat
        Dim R As Integer = CInt(SHR(2))         'find the Race

        If ControlEnabled(GroupID("ChangeRaceH"), S, H) = False Then
            Dim FrmAddMsgBx As New frm_ChOssMsg(2, newSpecificText, 1)
            FrmAddMsgBx.ShowDialog()
            FrmAddMsgBx.Dispose()
            Exit Sub
        End If

        VScrollPos = Me.AutoScrollPosition.Y

        Call DisableAllControls(S, H)

        btn_ChangeRaceH(R).Visible = False

        btn_MoveRaceToPosH(R).Visible = False

        lbl_RaceNameH(R).Visible = False

        btn_CancelChangeH(R).Visible = True

        cbox_NewRaceNameH(R).Visible = True
        ' The text is cleared before the flag is armed on the next line, so the clearing cannot
        ' trigger a change.
        cbox_NewRaceNameH(R).Text = ""
        ComboBoxExecute = True

        pnl_RaceH(R).Focus()        'Focus on the selected panel
        Me.AutoScrollPosition = New Drawing.Point(0, Math.Abs(VScrollPos))

        'TESTING
        Dim FOffSetY As Integer = 22        'just a number depending on Windows version
        Dim AbsX, AbsY As Integer       'Absolute (Screen) Coordinates of Panel
        Dim Formatting As Integer = 0, A() As String

        If tpAutoTest = True Then
            AbsX = Me.Location.X + pnl_Heat.Location.X
            AbsY = Me.Location.Y + FOffSetY + pnl_Heat.Location.Y

            ReDim A(0)
            A(0) = Strings.Left(A(0), Formatting) & AbsX + pnl_RaceH(R).Location.X + cbox_NewRaceNameH(R).Location.X & "     "       'X-coord
            Formatting = Formatting + 5
            A(0) = Strings.Left(A(0), Formatting) & AbsY + pnl_RaceH(R).Location.Y + cbox_NewRaceNameH(R).Location.Y & "     "       'Y-coord ''
            Formatting = Formatting + 5
            A(0) = Strings.Left(A(0), Formatting) & cbox_NewRaceNameH(R).Width & "     "       'Width
            Formatting = Formatting + 5
            A(0) = Strings.Left(A(0), Formatting) & cbox_NewRaceNameH(R).Height       'Height

            IO.File.WriteAllLines("D:\AutoTestTemp\AutoHotKeyInput2.txt", A)
        End If

    End Sub

    ''' <summary>
    ''' Disarms the combo and redisplays the heat; the race data is not touched.
    ''' </summary>
    Private Sub Handler_btn_CancelChangeH_Click(ByVal Sender As System.Object, ByVal e As System.EventArgs)

        Dim SHR() As String

        SHR = CType(Sender, Button).Name.Split(CChar("."))
        Dim S As Integer = CInt(SHR(0))         'find the Session
        Dim H As Integer = CInt(SHR(1))         'find the Heat
        Dim R As Integer = CInt(SHR(2))         'find the Race

        ComboBoxExecute = False

        Call ReDisplayHeatPanel(S, H)
        lbl_Heading.Focus()
        Me.AutoScrollPosition = New Drawing.Point(0, Math.Abs(VScrollPos))

    End Sub

    ''' <summary>
    ''' Writes the picked name to Races(S, H1, R) only, locks the session view for the session
    ''' because its heats now differ, registers the change and redisplays the heat. On No, only the
    ''' redisplay happens.
    ''' </summary>
    Private Sub Handler_cbox_NewRaceNameH_SelectedIndexChanged(ByVal Sender As System.Object, ByVal e As System.EventArgs)

        Dim SHR() As String

        If ComboBoxExecute = True Then
            ComboBoxExecute = False

            SHR = CType(Sender, ComboBox).Name.Split(CChar("."))
            Dim S As Integer = CInt(SHR(0))         'find the Session
            Dim H1 As Integer = CInt(SHR(1))         'find the Heat
            Dim R As Integer = CInt(SHR(2))         'find the Race

            Dim LM As String = lbl_RaceNameH(R).Text
            Dim NM As String = cbox_NewRaceNameH(R).Text

            If spDisSaveMsg2 = False Then
                ReDim MsgLine(4)
                MsgLine(0) = "Confirmation - Race Change"
                MsgLine(1) = "You have chosen to change the " & LM & " race." & Chr(13) & Chr(10) & Chr(13) & Chr(10)
                MsgLine(2) = "The new race will be " & NM & "." & Chr(13) & Chr(10) & Chr(13) & Chr(10)
                MsgLine(3) = "IMPORTANT! " & "This Race Change is ONLY for " & HeatDesc(S, H1, NumHeats(S), True, True, True, True) & "." & Chr(13) & Chr(10) & Chr(13) & Chr(10)
                tmpDisFutureSaveMsgs(0) = False

                With New frm_ChOssConf2(MsgLine, tmpDisFutureSaveMsgs)    '1=Yes, 2=No (default)
                    UserResponce = .ShowDialog
                    .Dispose()
                End With

                If tmpDisFutureSaveMsgs(0) = True Then
                    spDisSaveMsg2 = True
                End If

            Else
                UserResponce = DialogResult.Yes

            End If

            If UserResponce = DialogResult.Yes Then

                lbl_RaceNameH(R).Text = NM          'Change the Race Name as saved on-screen
                Races(S, H1, R) = NM                'Change Race Name also in the Data Structure (saved for real)
                SessionViewDisabled(S) = True       'Cannot "go down" to Session View after a heat change

                Call RegisterUserInput(False)

                Call ReDisplayHeatPanel(S, H1)      'Redisplay updated Heat Panel and return

            Else
                Call ReDisplayHeatPanel(S, H1)      'Redisplay original Heat Panel and return

            End If

            lbl_Heading.Focus()
            Me.AutoScrollPosition = New Drawing.Point(0, Math.Abs(VScrollPos))

        End If

    End Sub

    ''' <summary>
    ''' Heat-view version of the move editor. It is checked against group G8, the same group as Swap
    ''' and Reverse, and it lists positions 1 to NumRaces(S, H) without R.
    ''' </summary>
    Private Sub Handler_btn_MoveRaceToPosH_Click(ByVal Sender As System.Object, ByVal e As System.EventArgs)

        Dim SHR() As String
        Dim R As Integer
        Dim ShowPosition As Integer

        SHR = CType(Sender, Button).Name.Split(CChar("."))
        Dim S As Integer = CInt(SHR(0))         'find the Session
        Dim H As Integer = CInt(SHR(1))         'find the Heat
        R = CInt(SHR(2))         'find the Race

        If ControlEnabled(GroupID("MoveSwapReverse"), S, H) = False Then
            Dim FrmAddMsgBx As New frm_ChOssMsg(2, newSpecificText, 1)
            FrmAddMsgBx.ShowDialog()
            FrmAddMsgBx.Dispose()
            Exit Sub
        End If

        VScrollPos = Me.AutoScrollPosition.Y

        Call DisableAllControls(S, H)

        btn_ChangeRaceH(R).Visible = False
        btn_MoveRaceToPosH(R).Visible = False
        lbl_RaceNameH(R).Visible = False
        btn_CancelMoveRaceToPosH(R).Visible = True
        lbl_MoveRaceToPosLeadTextH(R).Visible = True
        cbox_NewPosNumH(R).Visible = True

        'Fill in Labels and Values for the ComboBox of Possible Positions
        Dim LM As String = lbl_RaceNameH(R).Text

        If LM.Length > 40 Then
            LM = Strings.Left(LM, 40) & "..."
        End If

        lbl_MoveRaceToPosLeadTextH(R).Text = "Move <" & LM & "> to position # "

        cbox_NewPosNumH(R).Location = New Drawing.Point(lbl_MoveRaceToPosLeadTextH(R).Location.X + lbl_MoveRaceToPosLeadTextH(R).Width + SpaceBetweenControlsXXX, cbox_NewPosNumH(R).Location.Y)

        '17Sep2011 All heats in a Session must have the same number of races.
        cbox_NewPosNumH(R).Text = ""      'Instead of current 
        cbox_NewPosNumH(R).Items.Clear()
        For ShowPosition = 1 To NumRaces(S, H)
            If ShowPosition <> R Then
                cbox_NewPosNumH(R).Items.Add(ShowPosition)
            End If
        Next

        cbox_NewPosNumH(R).MaxDropDownItems = NumRaces(S, H)

        ComboBoxExecute = True

        lbl_Heading.Focus()
        Me.AutoScrollPosition = New Drawing.Point(0, Math.Abs(VScrollPos))

        'TESTING
        Dim FOffSetY As Integer = 22        'just a number depending on Windows version
        Dim AbsX, AbsY As Integer       'Absolute (Screen) Coordinates of Panel
        Dim Formatting As Integer = 0, A() As String

        If tpAutoTest = True Then
            AbsX = Me.Location.X + pnl_Heat.Location.X
            AbsY = Me.Location.Y + FOffSetY + pnl_Heat.Location.Y

            ReDim A(0)
            A(0) = Strings.Left(A(0), Formatting) & AbsX + pnl_RaceH(R).Location.X + cbox_NewPosNumH(R).Location.X & "     "       'X-coord
            Formatting = Formatting + 5
            A(0) = Strings.Left(A(0), Formatting) & AbsY + pnl_RaceH(R).Location.Y + cbox_NewPosNumH(R).Location.Y & "     "       'Y-coord ''
            Formatting = Formatting + 5
            A(0) = Strings.Left(A(0), Formatting) & cbox_NewPosNumH(R).Width & "     "       'Width
            Formatting = Formatting + 5
            A(0) = Strings.Left(A(0), Formatting) & cbox_NewPosNumH(R).Height       'Height

            IO.File.WriteAllLines("D:\AutoTestTemp\AutoHotKeyInput2.txt", A)
        End If

    End Sub

    Private Sub Handler_btn_CancelMoveRaceToPosH_Click(ByVal Sender As System.Object, ByVal e As System.EventArgs)

        Dim SHR() As String

        SHR = CType(Sender, Button).Name.Split(CChar("."))
        Dim S As Integer = CInt(SHR(0))         'find the Session
        Dim H As Integer = CInt(SHR(1))         'find the Heat
        Dim R As Integer = CInt(SHR(2))         'find the Race

        ComboBoxExecute = False

        Call ReDisplayHeatPanel(S, H)

        lbl_Heading.Focus()
        Me.AutoScrollPosition = New Drawing.Point(0, Math.Abs(VScrollPos))

    End Sub

    ''' <summary>
    ''' Moves race R to position NM within heat H only. The names are first copied into
    ''' tmpMoveRaceToPosH, rearranged there with the same blank, slide and place steps as session
    ''' view, and written back to Races only at the end. Example with A B C D, moving 1 to 3: the
    ''' copy becomes B C A D. The session view is then locked for the session.
    ''' </summary>
    Private Sub Handler_cbox_NewPosNumH_SelectedIndexChanged(ByVal Sender As System.Object, ByVal e As System.EventArgs)

        Dim tmpSwapRRE(,) As String
        Dim tmpMoveRaceToPosH() As String

        Dim NM, R, R1 As Integer
        Dim LineNum As Integer
        Dim SHR() As String

        Dim OldPos As Integer


        If ComboBoxExecute = True Then
            ComboBoxExecute = False

            SHR = CType(Sender, ComboBox).Name.Split(CChar("."))
            Dim S As Integer = CInt(SHR(0))         'find the Session
            Dim H As Integer = CInt(SHR(1))         'find the Heat
            R = CInt(SHR(2))         'find the Race

            NM = CInt(cbox_NewPosNumH(R).Text)

            'Store values before any manipulations of arrays
            OldPos = R
            ' The name is taken from the row label, which ReDisplayHeatPanel fills from Races(S,
            ' H, R).
            Dim MovedRaceName As String = lbl_RaceNameH(OldPos).Text
            Dim tmpMoveRaceRRE(NumLines(S, H)) As String
            For LineNum = 1 To NumLines(S, H)
                tmpMoveRaceRRE(LineNum) = RRE(S, H, OldPos, LineNum) ' Store "old" Race Order
            Next

            If spDisSaveMsg2 = False Then
                ReDim MsgLine(5)
                MsgLine(0) = "Confirmation - Move a Race"
                MsgLine(1) = "You have chosen to move the " & MovedRaceName & " race to another position." & Chr(13) & Chr(10) & Chr(13) & Chr(10)
                MsgLine(2) = "The race will be moved to position " & NM & "." & Chr(13) & Chr(10) & Chr(13) & Chr(10)
                MsgLine(3) = "IMPORTANT! " & "This move is ONLY for " & HeatDesc(S, H, NumHeats(S), True, True, True, True) & "." & Chr(13) & Chr(10) & Chr(13) & Chr(10)
                MsgLine(4) = "Important! Any points already given for the races will NOT be moved (reversed)." & Chr(13) & Chr(10) & Chr(13) & Chr(10)
                tmpDisFutureSaveMsgs(0) = False

                With New frm_ChOssConf2(MsgLine, tmpDisFutureSaveMsgs)    '1=Yes, 2=No (default)
                    UserResponce = .ShowDialog
                    .Dispose()
                End With

                If tmpDisFutureSaveMsgs(0) = True Then
                    spDisSaveMsg2 = True
                End If

            Else
                UserResponce = DialogResult.Yes

            End If

            If UserResponce = DialogResult.Yes Then

                Dim tmpYESNO As Boolean
                Dim ScoresEntered As Boolean = False

                For R1 = 1 To NumRaces(S, H)
                    For LineNum = 1 To NumLines(S, H)
                        If RRE(S, H, R1, LineNum) <> "" Then
                        End If
                    Next
                Next

                If ScoresEntered = True Then
                    LineC = "Also move Points"
                    Line1 = "This heat have already received points." & Chr(13) & Chr(10) & Chr(13) & Chr(10)
                    Line2 = "Do you also want to move the points along with the races?"
                    If MessageBox.Show(Line1 & Line2, LineC, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1) = DialogResult.Yes Then
                        tmpYESNO = True
                    Else
                        tmpYESNO = False
                    End If
                Else
                    tmpYESNO = False
                End If

                ' Index 0 is allocated but not filled; names run from 1 to NumRaces(S, H).
                ReDim tmpMoveRaceToPosH(0 To NumRaces(S, H))
                ReDim tmpSwapRRE(NumRaces(S, H), NumLines(S, H))
                For R1 = 1 To NumRaces(S, H)
                    tmpMoveRaceToPosH(R1) = lbl_RaceNameH(R1).Text
                    If tmpYESNO = True Then
                        For LineNum = 1 To NumLines(S, H)
                            tmpSwapRRE(R1, LineNum) = RRE(S, H, R1, LineNum)
                        Next
                    End If
                Next

                'Reset current OldPos content (the moved Race) to "", this will effectively extract the content from the structure
                tmpMoveRaceToPosH(OldPos) = ""
                If tmpYESNO = True Then
                    For LineNum = 1 To NumLines(S, H)
                        tmpSwapRRE(OldPos, LineNum) = ""            'Also remove points corresponding to race
                    Next
                End If

                'Then close the gap after the extracted Race
                If OldPos < NM Then
                    'Close gap when moving from "left to right"
                    For R1 = OldPos To NM - 1
                        tmpMoveRaceToPosH(R1) = tmpMoveRaceToPosH(R1 + 1)
                        If tmpYESNO = True Then
                            For LineNum = 1 To NumLines(S, H)
                                tmpSwapRRE(R1, LineNum) = tmpSwapRRE(R1 + 1, LineNum)
                            Next
                        End If
                    Next
                End If

                If OldPos > NM Then
                    'Close gap when moving from "right to left"
                    For R1 = OldPos To NM + 1 Step -1
                        tmpMoveRaceToPosH(R1) = tmpMoveRaceToPosH(R1 - 1)
                        If tmpYESNO = True Then
                            For LineNum = 1 To NumLines(S, H)
                                tmpSwapRRE(R1, LineNum) = tmpSwapRRE(R1 - 1, LineNum)
                            Next
                        End If
                    Next

                End If

                'Now place the "extracted" Race name with the Move to position. (Completing the move)
                tmpMoveRaceToPosH(NM) = MovedRaceName
                If tmpYESNO = True Then
                    For LineNum = 1 To NumLines(S, H)
                        RRE(S, H, NM, LineNum) = tmpMoveRaceRRE(LineNum)
                    Next
                End If

                ' Races is written only after all the rearranging, so it never holds a partly
                ' moved order.
                For R1 = 1 To NumRaces(S, H)
                    Races(S, H, R1) = tmpMoveRaceToPosH(R1)    'Copy only back when done with the rearrangements
                Next

                SessionViewDisabled(S) = True

                'OK, recreate the lbl_Race array
                Call ReDisplayHeatPanel(S, H)
                pnl_RaceH(R).Focus()
                Call RegisterUserInput(False)

            Else
                Call ReDisplayHeatPanel(S, H)

            End If

            lbl_Heading.Focus()
            Me.AutoScrollPosition = New Drawing.Point(0, Math.Abs(VScrollPos))

        End If

    End Sub

    ''' <summary>
    ''' Swaps the names of the first and last race of the shown heat, on screen and in Races. It
    ''' also swaps the RRE entries line by line when the user agreed to move points. Example with A
    ''' B C D E: E B C D A. The labels are changed directly instead of by a redisplay, and the
    ''' session view is locked for the session.
    ''' </summary>
    Private Sub btn_SwapFirstLastRacesH_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_SwapFirstLastRacesH.Click

        Dim LineNum As Integer
        Dim R As Integer

        Dim S As Integer = ActiveSession
        Dim H As Integer = ActiveHeat

        If ControlEnabled(GroupID("MoveSwapReverse"), S, H) = False Then
            Dim FrmAddMsgBx As New frm_ChOssMsg(2, newSpecificText, 1)
            FrmAddMsgBx.ShowDialog()
            FrmAddMsgBx.Dispose()
            Exit Sub
        End If


        If spDisSaveMsg2 = False Then
            ReDim MsgLine(5)
            MsgLine(0) = "Confirmation - Race Swap"
            MsgLine(1) = "You have chosen to swap the first and last Race." & Chr(13) & Chr(10) & Chr(13) & Chr(10)
            MsgLine(2) = "The Swap will only be done in " & HeatDesc(S, H, NumHeats(S), True, True, True, True) & "." & Chr(13) & Chr(10) & Chr(13) & Chr(10)
            MsgLine(3) = "The first race will become the last and the last race will become the first." & Chr(13) & Chr(10) & Chr(13) & Chr(10)
            MsgLine(4) = "Important! Any points already given for these two races will NOT be moved (swapped)." & Chr(13) & Chr(10) & Chr(13) & Chr(10)
            tmpDisFutureSaveMsgs(0) = False

            With New frm_ChOssConf2(MsgLine, tmpDisFutureSaveMsgs)    '1=Yes, 2=No (default)
                UserResponce = .ShowDialog
                .Dispose()
            End With

            If tmpDisFutureSaveMsgs(0) = True Then
                spDisSaveMsg2 = True
            End If

        Else
            UserResponce = DialogResult.Yes

        End If

        If UserResponce = DialogResult.Yes Then

            Dim tmpYESNO As Boolean
            Dim ScoresEntered As Boolean = False

            For R = 1 To NumRaces(S, H)
                For LineNum = 1 To NumLines(S, H)
                    If RRE(S, H, R, LineNum) <> "" Then
                    End If
                Next
            Next

            If ScoresEntered = True Then
                LineC = "Also move Points"
                Line1 = "This heat have already received points." & Chr(13) & Chr(10) & Chr(13) & Chr(10)
                Line2 = "Do you also want to move the points along with the races?"
                If MessageBox.Show(Line1 & Line2, LineC, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1) = DialogResult.Yes Then
                    tmpYESNO = True
                Else
                    tmpYESNO = False
                End If
            Else
                tmpYESNO = False
            End If

            ' Both names are read before either label is written, so the second write does not
            ' pick up the first one's result.
            Dim firstRaceName As String = lbl_RaceNameH(1).Text                              'Store first Race
            Dim lastRaceName As String = lbl_RaceNameH(NumRaces(S, H)).Text             'Store last Race
            lbl_RaceNameH(1).Text = lastRaceName                                        '1st Race becomes last
            Races(S, H, 1) = lastRaceName                                               'Change data structure
            lbl_RaceNameH(NumRaces(S, H)).Text = firstRaceName                          'last Race becomes 1st
            Races(S, H, NumRaces(S, H)) = firstRaceName                                 'Change data structure
            If tmpYESNO Then
                Dim tmpPoint As String
                For LineNum = 1 To NumLines(S, H)
                    tmpPoint = RRE(S, H, 1, LineNum)
                    RRE(S, H, 1, LineNum) = RRE(S, H, NumRaces(S, H), LineNum)
                    RRE(S, H, NumRaces(S, H), LineNum) = tmpPoint
                Next
            End If

            SessionViewDisabled(S) = True

            Call RegisterUserInput(False)

        End If

    End Sub

    ''' <summary>
    ''' Reverses the race order of the shown heat by swapping pairs from the outside in, over half
    ''' the count. With five races, 1 and 5 swap, then 2 and 4, and race 3 stays; with four races, 1
    ''' and 4 swap, then 2 and 3. Each swap updates the labels and Races, and RRE per line when
    ''' points are to move.
    ''' </summary>
    Private Sub btn_ReverseAllRacesH_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_ReverseAllRacesH.Click

        Dim LineNum As Integer
        Dim R As Integer
        Dim S As Integer = ActiveSession
        Dim H As Integer = ActiveHeat

        If ControlEnabled(GroupID("MoveSwapReverse"), S, H) = False Then
            Dim FrmAddMsgBx As New frm_ChOssMsg(2, newSpecificText, 1)
            FrmAddMsgBx.ShowDialog()
            FrmAddMsgBx.Dispose()
            Exit Sub
        End If

        If spDisSaveMsg2 = False Then
            ReDim MsgLine(6)
            MsgLine(0) = "Confirmation - Reverse the Race Order"
            MsgLine(1) = "You have chosen to reverse the race order." & Chr(13) & Chr(10) & Chr(13) & Chr(10)
            MsgLine(2) = "The reverse will only be done in " & HeatDesc(S, H, NumHeats(S), True, True, True, True) & "." & Chr(13) & Chr(10) & Chr(13) & Chr(10)
            MsgLine(3) = "The first race will become the last and the last will become the first." & Chr(13) & Chr(10)
            MsgLine(4) = "The second race will become the second to last, and the second to last will become the second and so on." & Chr(13) & Chr(10) & Chr(13) & Chr(10)
            MsgLine(5) = "Important! Any points already given for the races will NOT be moved (reversed)." & Chr(13) & Chr(10) & Chr(13) & Chr(10)
            tmpDisFutureSaveMsgs(0) = False

            With New frm_ChOssConf2(MsgLine, tmpDisFutureSaveMsgs)    '1=Yes, 2=No (default)
                UserResponce = .ShowDialog
                .Dispose()
            End With

            If tmpDisFutureSaveMsgs(0) = True Then
                spDisSaveMsg2 = True
            End If

        Else
            UserResponce = DialogResult.Yes

        End If

        If UserResponce = DialogResult.Yes Then

            Dim tmpYESNO As Boolean
            Dim ScoresEntered As Boolean = False

            For R = 1 To NumRaces(S, H)
                For LineNum = 1 To NumLines(S, H)
                    If RRE(S, H, R, LineNum) <> "" Then
                    End If
                Next
            Next

            If ScoresEntered = True Then
                LineC = "Also move Points"
                Line1 = "This heat have already received points." & Chr(13) & Chr(10) & Chr(13) & Chr(10)
                Line2 = "Do you also want to move the points along with the races?"
                If MessageBox.Show(Line1 & Line2, LineC, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1) = DialogResult.Yes Then
                    tmpYESNO = True
                Else
                    tmpYESNO = False
                End If
            Else
                tmpYESNO = False
            End If

            Dim temp As Integer = NumRaces(S, H)
            ' Math.Floor(temp / 2) gives the number of pairs: for temp = 5 it is 2, so the middle
            ' race is never touched.
            For R = 1 To (Math.Floor(temp / 2))     'Do a "partly exchange" (for loop do this when the index hits half of temp)
                Dim tmpRaceName As String = lbl_RaceNameH(R).Text
                lbl_RaceNameH(R).Text = lbl_RaceNameH(temp - R + 1).Text     'Swap place of first and last
                ' Races takes the partner label's text, which the line above has already copied
                ' into label R, and tmpRaceName still holds the original left name for the partner
                ' slot.
                Races(S, H, R) = lbl_RaceNameH(temp - R + 1).Text
                lbl_RaceNameH(temp - R + 1).Text = tmpRaceName
                Races(S, H, temp - R + 1) = tmpRaceName
                'Swap places also with RRE()
                If tmpYESNO = True Then
                    Dim tmpRRE As String
                    For LineNum = 1 To NumLines(S, H)
                        tmpRRE = RRE(S, H, R, LineNum)
                        RRE(S, H, R, LineNum) = RRE(S, H, temp - R + 1, LineNum)
                        RRE(S, H, temp - R + 1, LineNum) = tmpRRE
                    Next
                End If

                SessionViewDisabled(S) = True
            Next

            Call RegisterUserInput(False)

        End If

    End Sub

#End Region


#Region "  Handling Races - Common Subs   "

    ''' <summary>
    ''' Removes race cR from heats StartH to EndH of session cS in four passes over the same heats:
    ''' names, statuses in RS, RRE entries, then NumRaces. The counts are lowered last because every
    ''' earlier pass uses the old count to find the last slot. Example: with A B C D and cR = 2 the
    ''' names become A C D, the fourth slot is blanked and the count drops from 4 to 3.
    ''' </summary>
    Private Sub CommonHandler_DelRace(ByVal cS As Integer, ByVal cR As Integer, ByVal StartH As Integer, ByVal EndH As Integer)

        Dim C, H, L As Integer
        Dim SavedReSeedValue As Boolean


        'Delete the Race by copying each race from right to left
        For H = StartH To EndH
            For C = cR To (NumRaces(cS, H) - 1)
                Races(cS, H, C) = Races(cS, H, C + 1)
            Next C
        Next H

        For H = StartH To EndH
            Races(cS, H, NumRaces(cS, H)) = ""  'Erase the race name in the last position
        Next H

        SavedReSeedValue = False

        'Buntpoint will ALWAYS be kept at the TOP (last race) in any heat.
        '   If Buntpoint will be deleted the Race just "under it" will taked over the "Buntpoint status
        For H = StartH To EndH
            ' RS at cR is tested before the shift overwrites it. If it was RaceStatus.Open, that
            ' status goes to the race now at cR, or to cR - 1 when the deleted race was the last.
            ' Example: deleting race 3 of 5 while it is Open moves the statuses of races 4 and 5
            ' down one, sets slot 3 to Open and slot 5 to NotOpenedYet.
            If RS(cS, H, cR) = RaceStatus.Open Then
                SavedReSeedValue = True
            End If
            ' The status shift uses the race count of each heat, so it matches the name and point
            ' shifts.
            For C = cR To (NumRaces(cS, H) - 1)
                RS(cS, H, C) = RS(cS, H, C + 1)      'Copy RS levels from right to left
            Next
            If SavedReSeedValue = True Then
                If cR > 0 And cR < NumRaces(cS, H) Then
                    RS(cS, H, cR) = RaceStatus.Open
                ElseIf cR = NumRaces(cS, H) Then
                    RS(cS, H, cR - 1) = RaceStatus.Open
                Else
                    MsgBox("Internal ERROR in Sub CommonHandler_DelRace!", MsgBoxStyle.Critical, "Internal ERROR!")
                End If
                ' The flag is reset per heat, so an Open status found in one heat does not carry
                ' into the next.
                SavedReSeedValue = False
            End If
            RS(cS, H, NumRaces(cS, H)) = RaceStatus.NotOpenedYet     'Store the initial race status

        Next H

        'Delete the Race  RREs by copying each race from right to left
        For H = StartH To EndH
            For C = cR To (NumRaces(cS, H) - 1)
                For L = 1 To NumLines(cS, H)
                    RRE(cS, H, C, L) = RRE(cS, H, C + 1, L)
                Next
            Next C
            ' The old last slot keeps a copy after the shift, so its points are blanked before the
            ' count is lowered.
            For L = 1 To NumLines(cS, H)
                RRE(cS, H, NumRaces(cS, H), L) = ""       'Erase the Point(s) in the last race being deleted
            Next L
        Next H

        'After deleting update the number of Races available in the session
        For H = StartH To EndH
            NumRaces(cS, H) = NumRaces(cS, H) - 1
        Next H

    End Sub

    'make necessary switches and call sub
    Private Sub CommonHandler_AddRace(ByVal cS As Integer, ByVal RaceToAdd As String, ByVal StartH As Integer, ByVal EndH As Integer)

        ' Raises each heat's count first, then writes the name into the new last slot. If the
        ' longest heat anywhere now exceeds the row pool, both row arrays grow and a single new
        ' row is built at the new top index in each panel. No RRE or RS entries are set for the
        ' new race.
        Dim H As Integer

        'Typical usage
        '	When adding a race in Session View (Session or Semi-Final)
        '	When adding a race in Heat View (Final, where only one heat at the time can be added
        '
        'No need to move RRE, the added race are just empty. But make sure to update/redim the lbl_RaceName() array of Labels

        'First increment the number of races to take account of the added race
        For H = StartH To EndH
            NumRaces(cS, H) = NumRaces(cS, H) + 1
        Next H

        'The add the Label for all races from NewRaceNum and up to NumRaces (essentially only the new)
        For H = StartH To EndH
            Races(cS, H, NumRaces(cS, H)) = RaceToAdd
        Next H

        If MaxUsedControlRows < MaxUsedRaces() Then

            MaxUsedControlRows = MaxUsedRaces()

            Call ReDimPreserveControlsS()
            Call CSCR(MaxUsedControlRows)

            Call ReDimPreserveControlsH()
            Call CHCR(MaxUsedControlRows)

        End If

    End Sub

#End Region


#Region "  Setting Control Status - EnableDisable and Grey, depending on chosen session   "

    ''' <summary>
    ''' Rebuilds all eight permission matrices from the current DisplayView, ActiveSession and
    ''' competition state. Both ReDisplay routines call it first, and the handlers' ControlEnabled
    ''' checks read the result.
    ''' </summary>
    Private Sub InitDisabledFunctionsGroups()

        Call InitDisabledFunctionsGroup1()
        Call InitDisabledFunctionsGroup2()
        Call InitDisabledFunctionsGroup3()
        Call InitDisabledFunctionsGroup4()
        Call InitDisabledFunctionsGroup5()
        Call InitDisabledFunctionsGroup6()
        Call InitDisabledFunctionsGroup7()
        Call InitDisabledFunctionsGroup8()

    End Sub

    ''' <summary>
    ''' Group G1, Add Race in session view. All cells start True and the general stage rules are
    ''' applied; then regular sessions and semi-finals that have points are blocked, and every final
    ''' heat is blocked once finals have started. Outside session view the active session is blocked
    ''' outright.
    ''' </summary>
    Private Sub InitDisabledFunctionsGroup1()

        Dim S, H As Integer

        ReDim EnabledFunctionGroup1(TotNumSessions(), MaxUsedHeats())
        Call InitDisabledFunctionsDefault1(EnabledFunctionGroup1)
        Call InitDisabledFunctionsDefault2(EnabledFunctionGroup1)

        For S = 1 To (NumSessions + NumSemiFinals)
            If SessionHavePoints(S) = True Then
                EnabledFunctionGroup1(S, 1) = False
            End If
        Next S

        For S = (NumSessions + NumSemiFinals + 1) To TotNumSessions()
            For H = 1 To NumHeats(S)
                If FinalsStarted = True Then
                    EnabledFunctionGroup1(S, H) = False
                End If
            Next H
        Next S

        If DisplayView <> "SessionView" Then
            For H = 1 To MaxUsedHeats()
                EnabledFunctionGroup1(ActiveSession, H) = False
            Next H
        End If

    End Sub

    ''' <summary>
    ''' Group G2, Delete Race in session view: the stage rules, plus final heats blocked once finals
    ''' have started. Outside session view the active session is blocked.
    ''' </summary>
    Private Sub InitDisabledFunctionsGroup2()      'only part 3. in Session view

        Dim S, H As Integer

        ReDim EnabledFunctionGroup2(TotNumSessions(), MaxUsedHeats())
        Call InitDisabledFunctionsDefault1(EnabledFunctionGroup2)
        Call InitDisabledFunctionsDefault2(EnabledFunctionGroup2)

        For S = (NumSessions + NumSemiFinals + 1) To TotNumSessions()
            For H = 1 To NumHeats(S)
                If FinalsStarted = True Then
                    EnabledFunctionGroup2(S, H) = False
                End If
            Next H
        Next S

        If DisplayView <> "SessionView" Then
            For H = 1 To MaxUsedHeats()
                EnabledFunctionGroup2(ActiveSession, H) = False
            Next H
        End If

    End Sub

    ''' <summary>
    ''' Group G3, Change Race in session view. Only Default1 is applied, so the general stage rules
    ''' of Default2 do not block this group; started finals and a view other than session view still
    ''' do.
    ''' </summary>
    Private Sub InitDisabledFunctionsGroup3()

        Dim S, H As Integer

        ReDim EnabledFunctionGroup3(TotNumSessions(), MaxUsedHeats())
        Call InitDisabledFunctionsDefault1(EnabledFunctionGroup3)

        For S = (NumSessions + NumSemiFinals + 1) To TotNumSessions()
            For H = 1 To NumHeats(S)
                If FinalsStarted = True Then
                    EnabledFunctionGroup3(S, H) = False
                End If
            Next H
        Next S

        If DisplayView <> "SessionView" Then
            For H = 1 To MaxUsedHeats()
                EnabledFunctionGroup3(ActiveSession, H) = False
            Next H
        End If

    End Sub

    ''' <summary>
    ''' Group G4, Move Race in session view: a regular session or semi-final that has points but not
    ''' all races done is blocked at heat column 1, along with started finals and the active session
    ''' outside session view.
    ''' </summary>
    Private Sub InitDisabledFunctionsGroup4()

        Dim S, H As Integer

        ReDim EnabledFunctionGroup4(TotNumSessions(), MaxUsedHeats())
        Call InitDisabledFunctionsDefault1(EnabledFunctionGroup4)
        Call InitDisabledFunctionsDefault2(EnabledFunctionGroup4)

        For S = 1 To (NumSessions + NumSemiFinals)
            For H = 1 To NumHeats(S)
                If (SessionHavePoints(S) = True AndAlso SessionAllRacesDone(S) = False) Then
                    EnabledFunctionGroup4(S, 1) = False
                End If
            Next H
        Next S

        For S = (NumSessions + NumSemiFinals + 1) To TotNumSessions()
            For H = 1 To NumHeats(S)
                If FinalsStarted = True Then
                    EnabledFunctionGroup4(S, H) = False
                End If
            Next H
        Next S

        If DisplayView <> "SessionView" Then
            For H = 1 To MaxUsedHeats()
                EnabledFunctionGroup4(ActiveSession, H) = False
            Next H
        End If

    End Sub

    ''' <summary>
    ''' Group G5, Add Race for a final heat. Each heat of the first final, and of the second when
    ''' there are two, is blocked once that heat has started. Outside heat view the active session
    ''' is blocked.
    ''' </summary>
    Private Sub InitDisabledFunctionsGroup5()

        Dim S, H As Integer

        ReDim EnabledFunctionGroup5(TotNumSessions(), MaxUsedHeats())
        Call InitDisabledFunctionsDefault1(EnabledFunctionGroup5)
        Call InitDisabledFunctionsDefault2(EnabledFunctionGroup5)

        If NumFinals > 0 Then
            S = (NumSessions + NumSemiFinals + 1)
            For H = 1 To NumHeats(S)
                If FinalStarted()(H) = True Then
                    EnabledFunctionGroup5(S, H) = False
                End If
            Next H
        End If

        If NumFinals = 2 Then
            S = (NumSessions + NumSemiFinals + 2)
            For H = 1 To NumHeats(S)
                If FinalStarted2nd()(H) = True Then
                    EnabledFunctionGroup5(S, H) = False
                End If
            Next H
        End If

        If DisplayView <> "HeatView" Then
            For H = 1 To MaxUsedHeats()
                EnabledFunctionGroup5(ActiveSession, H) = False
            Next H
        End If

    End Sub

    ''' <summary>
    ''' Group G6, Delete Race in heat view: the default and stage rules only, plus the active
    ''' session blocked outside heat view.
    ''' </summary>
    Private Sub InitDisabledFunctionsGroup6()

        ReDim EnabledFunctionGroup6(TotNumSessions(), MaxUsedHeats())
        Call InitDisabledFunctionsDefault1(EnabledFunctionGroup6)
        Call InitDisabledFunctionsDefault2(EnabledFunctionGroup6)

        If DisplayView <> "HeatView" Then
            Dim H As Integer
            For H = 1 To MaxUsedHeats()
                EnabledFunctionGroup6(ActiveSession, H) = False
            Next H
        End If

    End Sub

    ''' <summary>
    ''' Group G7, Change Race in heat view, built by the same rules as G6.
    ''' </summary>
    Private Sub InitDisabledFunctionsGroup7()

        ReDim EnabledFunctionGroup7(TotNumSessions(), MaxUsedHeats())
        Call InitDisabledFunctionsDefault1(EnabledFunctionGroup7)
        Call InitDisabledFunctionsDefault2(EnabledFunctionGroup7)

        If DisplayView <> "HeatView" Then
            Dim H As Integer
            For H = 1 To MaxUsedHeats()
                EnabledFunctionGroup7(ActiveSession, H) = False
            Next H
        End If

    End Sub

    ''' <summary>
    ''' Group G8, shared by Move, Swap and Reverse in heat view, built by the same rules as G6.
    ''' </summary>
    Private Sub InitDisabledFunctionsGroup8()


        ReDim EnabledFunctionGroup8(TotNumSessions(), MaxUsedHeats())
        Call InitDisabledFunctionsDefault1(EnabledFunctionGroup8)
        Call InitDisabledFunctionsDefault2(EnabledFunctionGroup8)

        If DisplayView <> "HeatView" Then
            Dim H As Integer
            For H = 1 To MaxUsedHeats()
                EnabledFunctionGroup8(ActiveSession, H) = False
            Next H
        End If

    End Sub

    ''' <summary>
    ''' Sets every (session, heat) cell True for heats 1 to MaxUsedHeats(); index 0 in either
    ''' dimension is left False.
    ''' </summary>
    Private Sub InitDisabledFunctionsDefault1(ByRef EnabledFunctionGroup As Boolean(,))

        Dim S, H As Integer

        For S = 1 To TotNumSessions()
            For H = 1 To MaxUsedHeats()
                EnabledFunctionGroup(S, H) = True
            Next H
        Next S

    End Sub

    ''' <summary>
    ''' Applies the stage rules when CFtoFinals is False. Without semi-finals, started finals lock
    ''' all regular sessions. With one semi-final, a started semi-final locks all regular sessions,
    ''' and a started final locks the semi-final's heats; with LowerFinals, a started first final
    ''' heat does the same. When CFtoFinals is True nothing changes.
    ''' </summary>
    Private Sub InitDisabledFunctionsDefault2(ByRef EnabledFunctionGroup As Boolean(,))

        Dim S, H As Integer

        'First error trap
        If CFtoFinals = False Then

            If NumSemiFinals = 0 Then
                If FinalsStarted = True Then
                    'All sessions will be disabled
                    For S = 1 To NumSessions
                        For H = 1 To MaxUsedHeats()
                            EnabledFunctionGroup(S, H) = False
                        Next H
                    Next S
                    Exit Sub
                End If

            ElseIf NumSemiFinals = 1 Then
                If SemiFinalsStarted = True Then
                    'All sessions trying to add a race will be disabled
                    For S = 1 To NumSessions
                        For H = 1 To NumHeats(S)
                            EnabledFunctionGroup(S, H) = False
                        Next H
                    Next S
                End If

                If LowerFinals = False Then
                    If FinalsStarted = True Then
                        For H = 1 To NumHeats(NumSessions + 1)
                            EnabledFunctionGroup(NumSessions + 1, H) = False
                        Next H
                        Exit Sub
                    End If
                Else
                    If LowerFinals = True Then
                        If FinalStarted()(1) = True Then
                            For H = 1 To NumHeats(NumSessions + 1)
                                EnabledFunctionGroup(NumSessions + 1, H) = False
                            Next H
                            Exit Sub
                        End If
                    End If
                End If

            Else        'else NumSemiFinals() > 1 hence impossible number!!!!
                MsgBox("Internal ERROR in InitDisabledFunctionsDefault")
            End If

        End If

    End Sub

    ''' <summary>
    ''' Paints each action button black or grey from its matrix. The buttons stay Enabled, so a grey
    ''' button can still be clicked, and its handler's ControlEnabled check then shows the refusal
    ''' message. The cells read are the same ones ControlEnabled reads: heat 1 for G1 to G4, the
    ''' shown heat for G5 to G8.
    ''' </summary>
    Private Sub GreyOutControls(ByVal cS As Integer, ByVal cH As Integer)


        If EnabledFunctionGroup1(cS, 1) = True Then          'DisableAll(, ByVal ) Disable all race entry buttons in all sessions if the first race of any session have received points. This will go on until Finals have started and the new stage of Finals have received points.
            btn_AddRaceS.ForeColor = EnabledButtonForeColor       'AddRaceS will always be = btn_AddRaceH
        Else
            btn_AddRaceS.ForeColor = DisabledButtonForeColor
        End If

        Dim R As Integer
        For R = 1 To NumRaces(cS, cH)
            If EnabledFunctionGroup2(cS, 1) = True Then   'Disable "all" Delete Races buttons in a session if the first race of the session have received points. This will disabled all "delete race buttons in the session until the semifinals have started or all the heats in the current finals have a score entered.
                btn_DelRaceS(R).ForeColor = EnabledButtonForeColor
            Else
                btn_DelRaceS(R).ForeColor = DisabledButtonForeColor
            End If
        Next
        For R = 1 To NumRaces(cS, cH)
            If EnabledFunctionGroup3(cS, 1) = True Then   'Disable "all" Change Races buttons in a session if the first race of the session have received points. This will disabled a "change race" in all the heats in the session until the semifinals have started or all the heats in the current finals have a score entered.
                btn_ChangeRaceS(R).ForeColor = EnabledButtonForeColor
            Else
                btn_ChangeRaceS(R).ForeColor = DisabledButtonForeColor
            End If
        Next
        For R = 1 To NumRaces(cS, cH)
            If EnabledFunctionGroup4(cS, 1) = True Then   'Disable "all" Move Race to Pos buttons in a session if all races have not been completed. We are not allowed to change the order of a race after other races have received points.
                btn_MoveRaceToPosS(R).ForeColor = EnabledButtonForeColor
            Else
                btn_MoveRaceToPosS(R).ForeColor = DisabledButtonForeColor
            End If
        Next
        If EnabledFunctionGroup5(cS, cH) = True Then    'Add Race for a final heat
            btn_AddRaceH.ForeColor = EnabledButtonForeColor       'AddRaceS will always be = btn_AddraceH
        Else
            btn_AddRaceH.ForeColor = DisabledButtonForeColor
        End If
        For R = 1 To NumRaces(cS, cH)
            If EnabledFunctionGroup6(cS, cH) = True Then      'Delete a Race for a final heat
                btn_DelRaceH(R).ForeColor = EnabledButtonForeColor
            Else
                btn_DelRaceH(R).ForeColor = DisabledButtonForeColor
            End If
        Next
        For R = 1 To NumRaces(cS, cH)
            If EnabledFunctionGroup7(cS, cH) = True Then      'Change a Race for a final heat
                btn_ChangeRaceH(R).ForeColor = EnabledButtonForeColor
            Else
                btn_ChangeRaceH(R).ForeColor = DisabledButtonForeColor
            End If
        Next R
        For R = 1 To NumRaces(cS, cH)
            If EnabledFunctionGroup8(cS, cH) = True Then      'Move/Swap a Race or Reverse races
                btn_MoveRaceToPosH(R).ForeColor = EnabledButtonForeColor
            Else
                btn_MoveRaceToPosH(R).ForeColor = DisabledButtonForeColor
            End If
        Next R
        ' Swap and Reverse share G8 with the heat Move buttons, so all three are greyed together.
        If EnabledFunctionGroup8(cS, cH) = True Then    'Swap first/last N/A
            btn_SwapFirstLastRacesH.ForeColor = EnabledButtonForeColor
            btn_ReverseAllRacesH.ForeColor = EnabledButtonForeColor
        Else
            btn_SwapFirstLastRacesH.ForeColor = DisabledButtonForeColor
            btn_ReverseAllRacesH.ForeColor = DisabledButtonForeColor
        End If

    End Sub

    ''' <summary>
    ''' Returns the matrix cell for a group code from GroupID. An unknown code shows a message, and
    ''' the function then returns False, the default value of its result.
    ''' </summary>
    Private Function ControlEnabled(ByVal Type As String, ByVal cS As Integer, ByVal cH As Integer) As Boolean

        Select Case Type
            Case "G1"
                If EnabledFunctionGroup1(cS, 1) = True Then
                    ControlEnabled = True
                Else
                    ControlEnabled = False
                End If
            Case "G2"
                If EnabledFunctionGroup2(cS, 1) = True Then
                    ControlEnabled = True
                Else
                    ControlEnabled = False
                End If
            Case "G3"
                If EnabledFunctionGroup3(cS, 1) = True Then
                    ControlEnabled = True
                Else
                    ControlEnabled = False
                End If
            Case "G4"
                If EnabledFunctionGroup4(cS, 1) = True Then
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
            Case Else
                MsgBox("Internal ERROR! Subs GreyOutControls & ControlEnabled must be expanded!")
        End Select

    End Function

    ''' <summary>
    ''' Maps an action name used by the handlers to its group code. A new action needs an entry
    ''' here, a matrix, and a case in ControlEnabled and GreyOutControls. An unknown name shows a
    ''' message and returns Nothing.
    ''' </summary>
    Private Function GroupID(ByVal ControlName As String) As String

        Select Case ControlName
            Case "AddRaceS"
                GroupID = "G1"
            Case "DelRaceS"
                GroupID = "G2"
            Case "ChangeRaceS"
                GroupID = "G3"
            Case "MoveRaceToPosS"
                GroupID = "G4"
            Case "AddRaceH"
                GroupID = "G5"
            Case "DelRaceH"
                GroupID = "G6"
            Case "ChangeRaceH"
                GroupID = "G7"
            Case "MoveSwapReverse"
                GroupID = "G8"
            Case Else
                MsgBox("Internal ERROR, - ControlName (" & ControlName & ") is unknown.")
        End Select

    End Function

#End Region


#Region "  Creating, Positioning and Handling the SectionHeadings + BuntpointStatus Panel   "

    ''' <summary>
    ''' Creates one selector per session and one per (session, heat) slot up to MaxUsedHeats(), all
    ''' inside pnl_SHBP. Session buttons are named with the session number for
    ''' Handler_btn_Session_Click; heat buttons get their "S.H" Name later in RePosSHBP, which also
    ''' decides which are visible.
    ''' </summary>
    Private Sub CreateSHButtons()

        Dim S, H As Integer

        ReDim btn_Session(TotNumSessions())
        ReDim btn_Heat(TotNumSessions(), MaxUsedHeats())

        For S = 1 To TotNumSessions()
            btn_Session(S) = New Button
            btn_Session(S).Width = SHBPSesButWidth
            btn_Session(S).Name = CStr(S)
            btn_Session(S).Text = SessionDesc(S)
            AddHandler btn_Session(S).Click, AddressOf Handler_btn_Session_Click            '<<<<<<<<<<<<<<<<<<
            pnl_SHBP.Controls.Add(btn_Session(S))
            For H = 1 To MaxUsedHeats()
                btn_Heat(S, H) = New Button
                btn_Heat(S, H).Width = SHBPSesButWidth
                AddHandler btn_Heat(S, H).Click, AddressOf Handler_btn_Heat_Click           '<<<<<<<<<<<<<<<<<<
                pnl_SHBP.Controls.Add(btn_Heat(S, H))
            Next H
        Next S

    End Sub

    ''' <summary>
    ''' Extends the selector arrays to the current counts and creates a new heat button per session
    ''' in the last heat column. ReDim Preserve can only change the last dimension of a
    ''' two-dimensional array, and here that dimension is the heat index.
    ''' </summary>
    Private Sub CreateOneMoreHeatButton(ByVal cH As Integer)

        Dim S As Integer

        ReDim Preserve btn_Session(TotNumSessions())
        ReDim Preserve btn_Heat(TotNumSessions(), MaxUsedHeats())

        For S = 1 To TotNumSessions()
            btn_Heat(S, MaxUsedHeats()) = New Button
            btn_Heat(S, MaxUsedHeats()).Width = SHBPSesButWidth
            AddHandler btn_Heat(S, MaxUsedHeats()).Click, AddressOf Handler_btn_Heat_Click           '<<<<<<<<<<<<<<<<<<
            pnl_SHBP.Controls.Add(btn_Heat(S, MaxUsedHeats()))
        Next S

    End Sub

    ''' <summary>
    ''' Hides all selectors, recomputes the widths, then lays out each session's button on one row
    ''' and its heats on the row below, starting under the session button. Finals list their heats
    ''' from the highest number down. Example with 244-pixel session buttons and 5-pixel margins:
    ''' session 2 starts at 5 + 1 × 249 = 254, and with 78-pixel heat buttons its second heat starts
    ''' at 254 + 83 = 337.
    ''' </summary>
    Private Sub RePosSHBP()

        Dim S, H As Integer

        Dim EndH As Integer
        Dim LoopH As Integer
        Dim StepH As Integer

        Call ReCalcSHBP(SHBPMargin, pnl_SHBP.Width, SHBPSesButWidth, SHBPHeatButWidth)

        For S = 1 To TotNumSessions()
            btn_Session(S).Visible = False
            For H = 1 To MaxUsedHeats()
                btn_Heat(S, H).Visible = False
            Next H
        Next S

        Dim xPosSes As Integer = SHBPMargin        'Initiate start position to be as far "left" as we can get
        Dim xPosHeat As Integer = SHBPMargin
        Dim ShownHeatNum As Integer
        Dim yPos As Integer = SHBPMargin

        For S = 1 To TotNumSessions()
            LoopH = 1       'start value
            EndH = NumHeats(S)      'stop value
            StepH = 1       'step value
            If isFinal(S) Then
                LoopH = NumHeats(S) 'start value
                EndH = 1            'stop value
                StepH = -1          'step value
            End If

            btn_Session(S).Visible = True
            btn_Session(S).Location = New Drawing.Point(xPosSes, yPos)
            btn_Session(S).Width = SHBPSesButWidth

            xPosSes = SHBPMargin + (S * (SHBPSesButWidth + SHBPMargin))
            xPosHeat = btn_Session(S).Location.X

            ShownHeatNum = 0
            For H = LoopH To EndH Step StepH
                ShownHeatNum = ShownHeatNum + 1     'start count
                btn_Heat(S, H).Visible = True
                ' Heat buttons get their "S.H" Name only here, so Handler_btn_Heat_Click depends
                ' on this layout having run first.
                btn_Heat(S, H).Name = S & "." & H         'store the referance
                If tpAutoTest = True Then
                    btn_Heat(S, H).Text = "H" & S & H           'short name of the Heat
                Else
                    btn_Heat(S, H).Text = HeatDesc(S, H, NumHeats(S), True)          'name as displayed on-screen reports and script sheets
                End If
                btn_Heat(S, H).Location = New Drawing.Point(xPosHeat, yPos + btn_Session(1).Height + SHBPMargin)
                btn_Heat(S, H).Width = SHBPHeatButWidth(S)
                xPosHeat = btn_Session(S).Location.X + (ShownHeatNum * (SHBPHeatButWidth(S) + SHBPMargin))
            Next H
        Next S

        ' The panel height is fixed at two button rows plus three margins; Load places both view
        ' panels below it.
        pnl_SHBP.Height = SHBPMargin + btn_Session(1).Height + SHBPMargin + btn_Heat(1, 1).Height + SHBPMargin

    End Sub

    ''' <summary>
    ''' Splits the panel width evenly. Session width is the width less the two outer margins and the
    ''' margins between sessions, divided by the session count; each heat width is the session width
    ''' less the margins between heats, divided by the heat count. Example: a 1000-pixel panel with
    ''' four sessions gives (1000 − 10 − 15) / 4 = 243.75, rounded to 244, and a three-heat session
    ''' then gets (244 − 10) / 3 = 78.
    ''' </summary>
    Private Sub ReCalcSHBP(ByVal SHBPMargin As Integer, ByVal PnlWidth As Integer, ByRef SesWidth As Integer, ByRef HeatWidth() As Integer)

        Dim S As Integer

        SesWidth = CInt((PnlWidth - (2 * SHBPMargin) - ((TotNumSessions() - 1) * SHBPMargin)) / TotNumSessions())

        For S = 1 To TotNumSessions()
            HeatWidth(S) = CInt((SesWidth - ((NumHeats(S) - 1) * SHBPMargin)) / NumHeats(S))
        Next

    End Sub

    ''' <summary>
    ''' Reads the session number from the button Name. If the session is locked to heat view, it
    ''' explains why and clicks the session's first heat instead. Otherwise it sets DisplayView and
    ''' ActiveSession before redisplaying, because the redisplay rebuilds the permissions from them,
    ''' and it highlights only this selector.
    ''' </summary>
    Private Sub Handler_btn_Session_Click(ByVal Sender As System.Object, ByVal e As System.EventArgs)

        Dim S As Integer = CInt(CType(Sender, Button).Name.Split(CChar("."))(0))
        Dim SN As String

        If SessionViewDisabled(S) = True Then
            SN = SessionDesc(S, False, True)
            LineC = "Session View has been disabled"
            Line1 = "Session View for " & SN & " has been disabled because the races have been updated on a per heat basis." & Chr(13) & Chr(10) & Chr(13) & Chr(10)
            Line2 = "The first heat (semi-final or final) in " & SN & " will instead be displayed."
            MessageBox.Show(Line1 & Line2, LineC, MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
            btn_Heat(S, 1).PerformClick()
        Else

            DisplayView = "SessionView"
            ActiveSession = S

            For Each CCS As Control In pnl_SHBP.Controls
                CCS.BackColor = Color.FromKnownColor(KnownColor.Control)
            Next

            btn_Session(S).BackColor = Color.LightBlue
            Call ReDisplaySessionPanel(S)

        End If

    End Sub

    ''' <summary>
    ''' Reads "S.H" from the button Name, sets the view state before the redisplay, highlights only
    ''' this selector, and shows the single-heat notice on the first heat selection only.
    ''' </summary>
    Private Sub Handler_btn_Heat_Click(ByVal Sender As System.Object, ByVal e As System.EventArgs)

        Dim SH() As String
        SH = CType(Sender, Button).Name.Split(CChar("."))
        Dim S As Integer = CInt(SH(0))
        Dim H As Integer = CInt(SH(1))

        DisplayView = "HeatView"
        ActiveSession = S
        ActiveHeat = H

        For Each CCS As Control In pnl_SHBP.Controls
            CCS.BackColor = Color.FromKnownColor(KnownColor.Control)
        Next

        btn_Heat(S, H).BackColor = Color.LightBlue
        Call ReDisplayHeatPanel(S, H)

        If SingleHeatWarning = True Then
            MessageBox.Show("Changes done in a Heat are only done for the heat you are updating", "Entering Heat View", MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
            SingleHeatWarning = False
        End If

    End Sub

#End Region


#Region "  Handling the settings of Pending updates     "

    ''' <summary>
    ''' Marks the form as having pending changes and records which stage changed, based on
    ''' ActiveSession: 1 for regular sessions, 2 for the single semi-final, 3 for finals. For finals
    ''' it also flags the affected final heats (all of them in session view, the active heat in heat
    ''' view) and, when asked, that heat for recalculation. Example: with 3 sessions and 1
    ''' semi-final, ActiveSession 5 counts as a final.
    ''' </summary>
    Private Sub RegisterUserInput(ByVal _recalcFinal As Boolean)

        ThisFormHavePendingChanges = True

        If ActiveSession <= NumSessions Then     'One of the Heats under Sessions have been changed
            PendingUpdatesInUnit(1) = True

        ElseIf NumSemiFinals = 1 AndAlso ActiveSession = (NumSessions + 1) Then
            PendingUpdatesInUnit(2) = True

        ElseIf ActiveSession >= (NumSessions + NumSemiFinals + 1) Then              'When a Final heat (or second Final heat) is entered
            PendingUpdatesInUnit(3) = True

            'Register the Final Heat Number of this race change
            If DisplayView = "SessionView" Then
                Dim FH As Integer
                For FH = 1 To NumHeats(ActiveSession)
                    PendingUpdatesInFinal(FH) = True
                Next FH
            Else
                PendingUpdatesInFinal(ActiveHeat) = True
            End If

            'If final then also store that a recalculation is necessary and added points have been given
            If _recalcFinal = True Then
                RecalcFinal(ActiveHeat) = True
            End If

        End If

    End Sub

#End Region


#Region "  Saving Data into the online score sheets   "

    ''' <summary>
    ''' Pushes the local records into the shared state: ReSeed, per-session AdvancedRacesMode, and
    ''' the unit and final-heat flags merged into SavedUpdatesInUnit, SavedUpdatesInFinal and
    ''' ChOss.RecalcFinal. The shared flags are only set True here, never False, while the local
    ''' copies are cleared. Race data needs no copy, because the handlers edit Races and RRE
    ''' directly.
    ''' </summary>
    Private Sub SaveAllData()

        Dim UI, S, H As Integer

        'Transfer the "Race Reseed nessesary" value (tmpReSeed) to the standard object value
        '   NOT using a "save to DB" structure under this form now, instead we just set the standard object value
        If tmpReSeed = True Then
            ReSeed = True           'ChOss object value
            tmpReSeed = False       'Local saved data value
        End If

        'Transfer the Session View status value (SessionViewDisabled) to the standard object value
        '   NOT using a "save to DB" structure under this form now, instead we just set the standard object value
        For S = 1 To TotNumSessions()
            AdvancedRacesMode(S) = SessionViewDisabled(S)
        Next S

        'Transfer the Race update values (PendingUpdatesInUnit) to the standard object value
        For UI = 1 To 3
            If PendingUpdatesInUnit(UI) = True Then
                SavedUpdatesInUnit(UI) = True
            End If
            PendingUpdatesInUnit(UI) = False
        Next UI

        'Transfer the Race update values (PendingUpdatesInFinal) and the RecalcFinal values to the standard object values
        For H = 1 To NumHeats(TotNumSessions())
            If PendingUpdatesInFinal(H) = True Then
                SavedUpdatesInFinal(H) = True
            End If
            PendingUpdatesInFinal(H) = False
            If RecalcFinal(H) = True Then
                ChOss.RecalcFinal(H) = True
            End If
            RecalcFinal(H) = False
        Next H

        'Store form object status
        ThisFormHavePendingChanges = False
        ThisFormHaveSavedChanges = True

    End Sub

#End Region


#Region "  Saving updates into the Online score sheets and closing the form   "

    ''' <summary>
    ''' Saves only after a Yes; with no pending changes it just reports that there is nothing to
    ''' save.
    ''' </summary>
    Private Sub btn_Save_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Save.Click
        Dim Answer As DialogResult
        If ThisFormHavePendingChanges = True Then
            Answer = MessageBox.Show("Do you want to save your changes?", "Saving Changes...", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2)
            Select Case Answer
                Case DialogResult.Yes
                    Call SaveAllData()
                Case DialogResult.No
                Case Else
                    MsgBox("Internal Error 1")
            End Select
        Else
            MsgBox("No changes found. Nothing to save.")
        End If
    End Sub

    ''' <summary>
    ''' Setting DialogResult closes a form shown with ShowDialog. The caller gets OK when anything
    ''' was saved during this visit, now or earlier, and Cancel otherwise. Answering Cancel to the
    ''' unsaved-changes prompt, or No to the plain close question, leaves the form open.
    ''' </summary>
    Private Sub btn_Close_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Close.Click

        Dim Answer As DialogResult

        If ThisFormHavePendingChanges = True Then
            Dim Caption As String = "Saving Changes..."
            Dim Msg1 As String = "You have unsaved changes." & Chr(13) & Chr(10) & Chr(13) & Chr(10)
            Dim Msg2 As String = "Do you want to save these changes before Closing?"
            Answer = MessageBox.Show(Msg1 & Msg2, Caption, MessageBoxButtons.YesNoCancel, MessageBoxIcon.Information, MessageBoxDefaultButton.Button3)
            Select Case Answer
                Case DialogResult.Yes
                    Call SaveAllData()
                    Me.DialogResult = DialogResult.OK          'Return ok
                Case DialogResult.No
                    If ThisFormHaveSavedChanges = True Then
                        Me.DialogResult = DialogResult.OK      'Return ok
                    Else
                        Me.DialogResult = DialogResult.Cancel
                    End If
                Case DialogResult.Cancel
                Case Else
                    MsgBox("Internal Error 2")
            End Select
        Else
            Answer = MessageBox.Show("Do you want to Close?", "Closing...", MessageBoxButtons.YesNo, MessageBoxIcon.Asterisk, MessageBoxDefaultButton.Button2)
            Select Case Answer
                Case DialogResult.Yes               'No changes to save
                    If ThisFormHaveSavedChanges = True Then
                        Me.DialogResult = DialogResult.OK
                    Else
                        Me.DialogResult = DialogResult.Cancel 'Return cancel, no changes were found an saved
                    End If
                Case DialogResult.No
                Case Else
                    MsgBox("Internal Error 3")
            End Select
        End If

    End Sub

#End Region


#Region "  Not done yet  "

    ''' <summary>
    ''' Shows three message boxes with the pooled row count and the heat panel's client and outer
    ''' widths.
    ''' </summary>
    Private Sub Button1_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        MsgBox("Num Defined Control Rows: " & MaxUsedControlRows)
        MsgBox("pnl_Heat.ClientRectangle.Width = " & pnl_Heat.ClientRectangle.Width)
        MsgBox("pnl_Heat.Width = " & pnl_Heat.Width)
    End Sub

#Region "  Heat Race Handling Not done yet   "

    ''' <summary>
    ''' Has an empty body; the Swap button's click is served by btn_SwapFirstLastRacesH_Click
    ''' through its Handles clause.
    ''' </summary>
    Private Sub Handler_btn_SwapFirstLastRacesH_Click(ByVal Sender As System.Object, ByVal e As System.EventArgs)
    End Sub

    ''' <summary>
    ''' Has an empty body; reversing is done by btn_ReverseAllRacesH_Click.
    ''' </summary>
    Private Sub Handler_btn_SwapAllRacesH_Click(ByVal Sender As System.Object, ByVal e As System.EventArgs)
    End Sub

#End Region

#End Region


#Region "  CreateControls - Obsolete   "

    ''' <summary>
    ''' Has an empty body, so calling it changes nothing; the rows are built by CSCR and CHCR.
    ''' </summary>
    Private Sub CreateControlsOLD(ByVal DisplayType As String)
    End Sub

    ''' <summary>
    ''' Has an empty body, so calling it changes nothing.
    ''' </summary>
    Private Sub CreateSessionControls(ByVal S As Integer, ByVal DisplayButtons As Boolean)
    End Sub

    ''' <summary>
    ''' Has an empty body, so calling it changes nothing.
    ''' </summary>
    Private Sub CreateHeatControls(ByVal S As Integer)
    End Sub

#End Region

#Region "  CSCR2 - Obsolete   "

    ''' <summary>
    ''' Has an empty body; session rows are built by CSCR.
    ''' </summary>
    Private Sub CSCR2(ByVal RowIndex As Integer)
    End Sub

#End Region

End Class
