' Lays out and updates the draw grid on the form, using the competition state held in Comp and
' controls kept in keyed collections (lbl2_Heat, tbox2_DrawName, tbox2_DrawNumber, btn2_MoveTPI,
' btn2_MoveHeat) indexed by cKey(session, heat[, line]). ReDisplayDraw first calls the create
' routines to grow those collections, and only then positions and fills the controls of each
' displayed session from fixed pixel constants. EnableDisableControls2 reads the same Comp data to
' judge how far the draw has got, from whether names or draw numbers are filled in none, some or
' all lines. It then enables the matching command buttons and shows the move buttons for filled
' lines. Both routines index the same keyed controls and make the same Seeding-mode choice of
' sessions, so the layout and the button states stay aligned. The print button handler chooses
' between two print routines under automatic testing.
Option Explicit On
Option Strict On
Imports System.Drawing.Printing
Imports GemBox.Spreadsheet

Partial Public Class frm_Draw
    Inherits System.Windows.Forms.Form

    'DEFINE THESE ON THE CLASS LEVEL, NOT THE SUB LEVEL


#Region "LOOKS LIKE IN USE"
    ' RESIZE AND REPLACE ROUTINE
    Private Sub ReDisplayDraw()

        ' Lays out one column per displayed session: heat labels, then in IMGA draw mode a
        ' draw-number box per line, then the name boxes, a move button per line and one tall move
        ' button per heat. All positions come from the fixed pixel sizes set below, and every
        ' column has the same width, so each session starts one column width to the right of the
        ' previous one.
        Dim tpHorizOffset As Integer
        Dim tpVerticOffset As Integer

        Dim AdditonalOffset As Integer

        Dim tpHorizStandardOffset As Integer
        Dim tpVerticStandardOffset As Integer
        Dim tpNumSpacingRows As Integer
        Dim tpSpaceGapLt As Integer

        Dim LineNumberWidth As Integer
        Dim MoveBtnWidth As Integer

        Dim PlayerNameWidth As Integer

        Dim tpHorizontalLineOffset As Integer

        ' With these values a session column is 0+0+200+5+20+5+20+50 = 300 pixels wide, so session
        ' 2 starts at x = 20 + 300 = 320. In IMGA draw mode the number column adds 21 + 5, which
        ' makes the column 326 pixels wide.
        tpHorizOffset = 20
        PlayerNameWidth = 200
        tpHorizStandardOffset = 50
        LineNumberWidth = 0
        tpSpaceGapLt = 5
        MoveBtnWidth = 20
        tpHorizontalLineOffset = 0
        tpVerticOffset = 20
        tpVerticStandardOffset = 15
        tpNumSpacingRows = 25
        AdditonalOffset = 40

        ' Only IMGA draw mode shows the draw-number column. In every other mode its width and gap
        ' stay 0, so the name boxes sit where the numbers would be.
        If Comp.DrawMode = "IMGADraw" Then
            LineNumberWidth = 21
        End If

        If Comp.DrawMode = "IMGADraw" Then
            tpHorizontalLineOffset = tpSpaceGapLt
        End If

        'MAKES THE SESSIONS INVISIBLE
        For Each TmpLabel In lbl2_Heat
            ' Hides the heat labels, move buttons and draw boxes first, so controls left over from
            ' a larger draw stay hidden and only those placed below are shown again.
            TmpLabel.Value.Visible = False
        Next
        For Each TmpButton In btn2_MoveHeat
            TmpButton.Value.Visible = False
        Next
        For Each TmpTextBox In tbox2_DrawName
            TmpTextBox.Value.Visible = False
        Next
        For Each TmpTextBox In tbox2_DrawNumber
            TmpTextBox.Value.Visible = False
        Next

        For Each TmpButton In btn2_MoveTPI
            TmpButton.Value.Visible = False
        Next

        Dim PlayerOffset As Integer
        Dim PrevPlayerOffset As Integer
        Dim HorizontalOffset As Integer
        Dim LineNumOffset As Integer
        Dim HeatNumOffset As Integer

        ' *** CREATES BOXES AS NECESSARY ***
        PlayerOffset = 0
        PrevPlayerOffset = 0
        HorizontalOffset = 0
        ' Tab order counters: draw-number boxes get 1001 upward and name boxes 2001 upward.
        ' Tabbing therefore visits every number box before any name box, each group in session,
        ' heat, line order. The counters are not reset per session.
        LineNumOffset = 1000 + 1
        HeatNumOffset = 2000 + 1

        ' Controls are pooled by heat and line index, not by session. The pool grows only when
        ' some session has a heat above NumCreatedHeats, or a line above NumCreatedLines for that
        ' heat, and every heat is grown to MaxNumLines lines whatever its own line count.
        For Session = 1 To Comp.NumSessions
            For Heat = 1 To Comp.NumHeats(Session)
                'CREATE ONE MORE HEAT IF NECESSARY
                If Heat > NumCreatedHeats Then
                    CreateOneMoreHeat()
                End If
                For Line = 1 To Comp.MaxNumLines()
                    'CREATE ONE MORE LINE IF NECESSARY
                    If Line > NumCreatedLines(Heat) Then
                        CreateOneMoreLine(Heat)
                    End If
                Next
            Next
        Next

        Dim EndSessionsToDisplay As Integer
        ' Seeding mode shows only session 1 and the other modes show every session.
        ' EnableDisableControls2 makes the same choice, and the two must agree.
        If Comp.DrawMode = "Seeding" Then
            EndSessionsToDisplay = 1
        Else
            EndSessionsToDisplay = Comp.NumSessions
        End If

        For Session = 1 To EndSessionsToDisplay

            HorizontalOffset = tpHorizOffset + (Session - 1) * (LineNumberWidth + tpHorizontalLineOffset + PlayerNameWidth + tpSpaceGapLt +
                MoveBtnWidth + tpSpaceGapLt + MoveBtnWidth + tpHorizStandardOffset)


            ' The session title sits 65 pixels above the first heat label, at y = 20 - 65 = -45.
            lbl2_Session(CStr(Session)).Visible = True
            lbl2_Session(CStr(Session)).Location = New Point(HorizontalOffset, tpVerticOffset - 65)

            ' PlayerOffset counts the line rows already used by earlier heats in this session. It
            ' restarts at 0 for each session column.
            PlayerOffset = 0

            For Heat = 1 To Comp.NumHeats(Session)

                ' *** HEAT LABEL ***
                '  - POSITION
                HorizontalOffset = tpHorizOffset + (Session - 1) * (LineNumberWidth + tpHorizontalLineOffset + PlayerNameWidth + tpSpaceGapLt +
                    MoveBtnWidth + tpSpaceGapLt + MoveBtnWidth + tpHorizStandardOffset)

                ' Heat label y = 20 + (Heat-1)*15 + PlayerOffset*25 + (Heat-1)*40. For heat 2
                ' after a 4-line heat 1 this gives 20 + 15 + 100 + 40 = 175.
                lbl2_Heat(cKey(Session, Heat)).Visible = True
                lbl2_Heat(cKey(Session, Heat)).Location = New Point(HorizontalOffset, tpVerticOffset + (Heat - 1) * tpVerticStandardOffset +
                    PlayerOffset * tpNumSpacingRows + (Heat - 1) * AdditonalOffset)

                ' PrevPlayerOffset keeps the row count at the start of this heat. Each column loop
                ' below rewinds to it, so all columns place their controls on the same rows.
                PrevPlayerOffset = PlayerOffset

                ' *** IMGA DRAW - FAKE BOXES ***
                If Comp.DrawMode = "IMGADraw" Then
                    PlayerOffset = PrevPlayerOffset


                    For Line = 1 To Comp.NumLines(Session, Heat)

                        PlayerOffset = PlayerOffset + 1


                        tbox2_DrawNumber(cKey(Session, Heat, Line)).Location = New Point(HorizontalOffset,
                            tpVerticOffset + Heat * tpVerticStandardOffset + PlayerOffset * tpNumSpacingRows + (Heat - 1) * AdditonalOffset)
                        tbox2_DrawNumber(cKey(Session, Heat, Line)).Visible = True

                        ' Once every draw number has been assigned, the box shows the unit draw
                        ' number looked up from the drawn entry. Before that it shows the raw draw
                        ' number.
                        If Comp.AllDrawNumbersAssigned() Then
                            tbox2_DrawNumber(cKey(Session, Heat, Line)).Text = Comp.UnitDrawNumber(Comp.Draw(Session, Heat, Line))
                        Else
                            tbox2_DrawNumber(cKey(Session, Heat, Line)).Text = CStr(Comp.DrawNumber(Session, Heat, Line))
                        End If
                        ' A zero draw number is shown as an empty box rather than as 0.
                        If tbox2_DrawNumber(cKey(Session, Heat, Line)).Text = "0" Then tbox2_DrawNumber(cKey(Session, Heat, Line)).Text = ""
                        tbox2_DrawNumber(cKey(Session, Heat, Line)).TabIndex = LineNumOffset
                        LineNumOffset = LineNumOffset + 1
                    Next
                End If


                ' Moves right past the number column. Outside IMGA draw mode both terms are 0, so
                ' the names start at the heat label's x.
                HorizontalOffset = HorizontalOffset + LineNumberWidth + tpHorizontalLineOffset
                PlayerOffset = PrevPlayerOffset

                For Line = 1 To Comp.NumLines(Session, Heat)
                    PlayerOffset = PlayerOffset + 1

                    tbox2_DrawName(cKey(Session, Heat, Line)).Location = New Point(HorizontalOffset,
                        tpVerticOffset + Heat * tpVerticStandardOffset + PlayerOffset * tpNumSpacingRows + (Heat - 1) * AdditonalOffset)


                    tbox2_DrawName(cKey(Session, Heat, Line)).Visible = True

                    tbox2_DrawName(cKey(Session, Heat, Line)).Text = Comp.DrawName(Session, Heat, Line)

                    tbox2_DrawName(cKey(Session, Heat, Line)).TabIndex = HeatNumOffset

                    HeatNumOffset = HeatNumOffset + 1
                Next

                'RESET THE PLAYER OFFSET
                PlayerOffset = PrevPlayerOffset
                ' The names take 200 pixels plus a 5-pixel gap, so in normal mode the line move
                ' buttons for session 1 sit at x = 20 + 205 = 225.
                HorizontalOffset = HorizontalOffset + PlayerNameWidth + tpSpaceGapLt


                ' This loop is not rewound afterwards. PlayerOffset is left at the row count that
                ' includes this heat, which carries the next heat's rows down below this one.
                For Line = 1 To Comp.NumLines(Session, Heat)
                    PlayerOffset = PlayerOffset + 1

                    ' *** MOVE TPI ***
                    ' POSITION
                    btn2_MoveTPI(cKey(Session, Heat, Line)).Location = New Point(HorizontalOffset,
                        tpVerticOffset + Heat * tpVerticStandardOffset + PlayerOffset * tpNumSpacingRows + (Heat - 1) * AdditonalOffset)

                    btn2_MoveTPI(cKey(Session, Heat, Line)).Visible = True
                Next

                ' *** MOVEHEAT ARROW ***
                'POSITION
                HorizontalOffset = HorizontalOffset + MoveBtnWidth + tpSpaceGapLt


                'POSITION
                btn2_MoveHeat(cKey(Session, Heat)).Size = New Size(MoveBtnWidth, (btn2_MoveTPI(cKey(Session, Heat, Comp.NumLines(Session, Heat))).Location.Y + btn2_MoveTPI(cKey(Session, Heat, 1)).Height) - btn2_MoveTPI(cKey(Session, Heat, 1)).Location.Y)
                btn2_MoveHeat(cKey(Session, Heat)).Location = New Point(HorizontalOffset,
                    btn2_MoveTPI(cKey(Session, Heat, 1)).Location.Y)

            Next
        Next

    End Sub
    ''' <summary>
    ''' Works out the stage of the draw from the competition data, then enables the command buttons
    ''' for that stage and shows move buttons only where a line holds an entry.
    ''' </summary>
    Private Sub EnableDisableControls2()

        'SETS DRAW STATE BOOLEANS
        Dim Heat1Number As Boolean = True
        Dim PlayerName As Boolean = True

        Dim Heat1NoNumber As Boolean = False
        Dim PlayerNameOK As Boolean = False

        Dim Heat1NoName As Boolean = True
        Dim PlayerNumberOK As Boolean = True

        Dim Session As Integer
        Dim Heat As Integer
        Dim Line As Integer
        Dim EndSession As Integer


        'SETS NUMBER OF SESSIONS TO DISPLAY
        If Comp.DrawMode = "Seeding" Then
            EndSession = 1
        Else
            EndSession = Comp.NumSessions
        End If


        For Session = 1 To EndSession
            For Heat = 1 To Comp.NumHeats(Session)
                For Line = 1 To Comp.NumLines(Session, Heat)
                    ' Both groups of modes apply the same four tests. A draw mode outside these
                    ' three leaves every flag at its starting value.
                    Select Case Comp.DrawMode

                        Case "NormalDraw", "Seeding"
                            If Comp.DrawNumber(Session, Heat, Line) = 0 Then
                                Heat1NoName = False
                            End If
                            If Comp.DrawNumber(Session, Heat, Line) <> 0 Then
                                Heat1Number = False
                            End If

                            If Comp.DrawName(Session, Heat, Line) = "" Then
                                PlayerNumberOK = False
                            End If

                            If Comp.DrawName(Session, Heat, Line) <> "" Then
                                PlayerName = False
                            End If

                        Case "IMGADraw"

                            If Comp.DrawNumber(Session, Heat, Line) = 0 Then
                                Heat1NoName = False
                            End If
                            If Comp.DrawNumber(Session, Heat, Line) <> 0 Then
                                Heat1Number = False
                            End If

                            If Comp.DrawName(Session, Heat, Line) = "" Then
                                PlayerNumberOK = False
                            End If

                            If Comp.DrawName(Session, Heat, Line) <> "" Then
                                PlayerName = False
                            End If

                    End Select
                Next
            Next
        Next

        ' Heat1NoNumber marks the mixed state, where some draw numbers are set and some are not.
        ' With at least one line, exactly one of Heat1Number, Heat1NoName and Heat1NoNumber ends
        ' up True; with no lines at all, the first two are both True.
        If Heat1Number = False And Heat1NoName = False Then
            Heat1NoNumber = True
        End If

        ' PlayerNameOK marks the same mixed state for names: some lines have a name and some do
        ' not.
        If PlayerName = False And PlayerNumberOK = False Then
            PlayerNameOK = True
        End If

        'CREATES A 3D ARRAY OF EXIST VALUES (FALSE TO BEGIN WITH)
        Dim Exists(Comp.NumSessions, Comp.MaxUsedHeats(), Comp.MaxNumLines()) As Boolean
        ' Exists, declared just above, and NumHeats are sized with VB upper bounds, so indexes 0
        ' to each bound are valid and the 1-based loops fit. This local NumHeats is a per-heat
        ' flag, separate from Comp.NumHeats.
        Dim NumHeats(Comp.NumSessions, Comp.MaxUsedHeats()) As Boolean

        ' A line counts as filled when it has a name in NormalDraw and Seeding modes, or a
        ' non-zero draw number in IMGA draw mode. This scan covers all sessions, even in Seeding
        ' mode where only session 1 is shown.
        For Session = 1 To Comp.NumSessions
            For Heat = 1 To Comp.NumHeats(Session)
                For Line = 1 To Comp.NumLines(Session, Heat)
                    Select Case Comp.DrawMode
                        Case "NormalDraw", "Seeding"

                            If Comp.DrawName(Session, Heat, Line) <> "" Then
                                Exists(Session, Heat, Line) = True
                            End If
                        Case "IMGADraw"
                            If Comp.DrawNumber(Session, Heat, Line) <> 0 Then
                                Exists(Session, Heat, Line) = True
                            End If

                    End Select
                Next
            Next
        Next


        For Session = 1 To Comp.NumSessions
            For Heat = 1 To Comp.NumHeats(Session)
                For Line = 1 To Comp.NumLines(Session, Heat)
                    ' Exit For leaves only the line loop, so one filled line marks its heat and
                    ' the scan moves on to the next heat.
                    If Exists(Session, Heat, Line) = True Then
                        NumHeats(Session, Heat) = True
                        Exit For
                    End If
                Next
            Next
        Next

        ' *** OVERALL TESTING FOR DRAW ***
        If tpAutoTest Then
            ' Under automatic testing, each group of three flags is checked against the one-true
            ' rule above. Any pair both True, or all three False, shows a numbered error message,
            ' and the routine then carries on.
            If Heat1Number = True And Heat1NoNumber = True Then MsgBox("Error in Sub EnableDisableControls2(11)")
            If Heat1Number = True And Heat1NoName = True Then MsgBox("Error in Sub EnableDisableControls2(12)")
            If Heat1NoNumber = True And Heat1NoName = True Then MsgBox("Error in Sub EnableDisableControls2(13)")
            If Heat1Number = False And Heat1NoNumber = False And Heat1NoName = False Then
                MsgBox("Error in Sub EnableDisableControls2(14)")
            End If

            If PlayerName = True And PlayerNameOK = True Then MsgBox("Error in Sub EnableDisableControls2(21)")
            If PlayerName = True And PlayerNumberOK = True Then MsgBox("Error in Sub EnableDisableControls2(22)")
            If PlayerNameOK = True And PlayerNumberOK = True Then MsgBox("Error in Sub EnableDisableControls2(23)")
            If PlayerName = False And PlayerNameOK = False And PlayerNumberOK = False Then
                MsgBox("Error in Sub EnableDisableControls2(24)")
            End If
        End If

        ' DISABLE ALL CONTROLS
        btn_DrawAllSessions.SuspendLayout()
        ' Each SuspendLayout here is matched by a ResumeLayout at the end, around the batch of
        ' Enabled and Visible changes.
        btn_AnalyseDraw.SuspendLayout()
        btn_DeleteAll.SuspendLayout()
        btn_Rearrange.SuspendLayout()
        btn_AllocateNames.SuspendLayout()
        btn_PrintDraw.SuspendLayout()
        btn_UploadDraw.SuspendLayout()
        For Each TmpButton In btn2_MoveHeat
            TmpButton.Value.SuspendLayout()
        Next
        For Each TmpButton In btn2_MoveTPI
            TmpButton.Value.SuspendLayout()
        Next

        ' Everything starts disabled or hidden, and the mode cases below turn on only what the
        ' current stage allows. Any button not named in a case stays off.
        btn_DrawAllSessions.Enabled = False
        btn_AnalyseDraw.Enabled = False
        btn_DeleteAll.Enabled = False
        btn_Rearrange.Visible = False
        btn_AllocateNames.Enabled = False
        btn_PrintDraw.Enabled = False
        btn_UploadDraw.Enabled = False
        For Each TmpButton In btn2_MoveHeat
            TmpButton.Value.Visible = False
        Next
        For Each TmpButton In btn2_MoveTPI
            TmpButton.Value.Visible = False
        Next

        ' NormalDraw and Seeding step on the name flags. With no names only drawing is allowed;
        ' some names add delete and print; all names add the rest. Seeding never enables Analyse.
        Select Case Comp.DrawMode
            Case "NormalDraw"

                If PlayerName = True Then
                    btn_DrawAllSessions.Enabled = True


                ElseIf PlayerNameOK = True Then
                    btn_DrawAllSessions.Enabled = True
                    btn_DeleteAll.Enabled = True
                    btn_PrintDraw.Enabled = True
                ElseIf PlayerNumberOK = True Then
                    btn_DrawAllSessions.Enabled = True
                    btn_AnalyseDraw.Enabled = True
                    btn_DeleteAll.Enabled = True
                    btn_Rearrange.Enabled = True
                    btn_PrintDraw.Enabled = True
                    btn_UploadDraw.Enabled = True
                End If

            Case "Seeding"


                If PlayerName = True Then
                    btn_DrawAllSessions.Enabled = True

                ElseIf PlayerNameOK = True Then
                    btn_DrawAllSessions.Enabled = True
                    btn_DeleteAll.Enabled = True
                    btn_PrintDraw.Enabled = True
                ElseIf PlayerNumberOK = True Then
                    btn_DrawAllSessions.Enabled = True
                    btn_DeleteAll.Enabled = True
                    btn_Rearrange.Enabled = True
                    btn_PrintDraw.Enabled = True
                    btn_UploadDraw.Enabled = True

                End If

            ' IMGA draw mode steps on the draw-number flags instead, and enables Analyse
            ' separately whenever every line has a name.
            Case "IMGADraw"


                If Heat1Number Then
                    btn_DrawAllSessions.Enabled = True

                ElseIf Heat1NoNumber Then
                    btn_DrawAllSessions.Enabled = True
                    btn_DeleteAll.Enabled = True
                    btn_PrintDraw.Enabled = True
                ElseIf Heat1NoName Then
                    btn_DrawAllSessions.Enabled = True
                    btn_AllocateNames.Enabled = True
                    btn_DeleteAll.Enabled = True
                    btn_Rearrange.Enabled = True
                    btn_PrintDraw.Enabled = True
                    btn_UploadDraw.Enabled = True

                End If
                If PlayerNumberOK Then btn_AnalyseDraw.Enabled = True

        End Select



        ' *** MOVEHEAT ARROWS - SESSION1 ***
        For Session = 1 To EndSession
            ' Line move buttons become visible only for filled lines in the displayed sessions.
            For Heat = 1 To Comp.NumHeats(Session)

                For Line = 1 To Comp.NumLines(Session, Heat)


                    If Exists(Session, Heat, Line) = True Then
                        btn2_MoveTPI(cKey(Session, Heat, Line)).Visible = True
                    End If

                Next


            Next
        Next

        ' Heat move buttons appear only when session 1 has more than one heat, and then only for
        ' heats with at least one filled line. The test looks at session 1 even when other
        ' sessions are shown.
        If Comp.NumHeats(1) > 1 Then
            For Session = 1 To EndSession
                For Heat = 1 To Comp.NumHeats(Session)

                    If NumHeats(Session, Heat) = True Then
                        btn2_MoveHeat(cKey(Session, Heat)).Visible = True
                    End If


                Next

            Next
        End If

        ' Resumes layout on the same set of controls suspended earlier.
        btn_DrawAllSessions.ResumeLayout()
        btn_AnalyseDraw.ResumeLayout()
        btn_DeleteAll.ResumeLayout()
        btn_Rearrange.ResumeLayout()
        btn_AllocateNames.ResumeLayout()
        btn_PrintDraw.ResumeLayout()
        btn_UploadDraw.ResumeLayout()


        For Each TmpButton In btn2_MoveHeat
            TmpButton.Value.ResumeLayout()
        Next
        For Each TmpButton In btn2_MoveTPI
            TmpButton.Value.ResumeLayout()
        Next

    End Sub


    'While I have recoded this routine a lot, I don't think it is ever used.
    'As such, it now just shows a MsgBox
    Private Sub RecreateDrawFields()

        MsgBox("Do Not Use RecreateDrawFields")
        End


    End Sub
    Public Sub DeleteExistingDrawFields()

        MsgBox("Do Not Use DeleteExistingDrawFields")
        End

    End Sub

    Public Sub CreateNewDrawFields()
        MsgBox("Do Not Use CreateNewDrawFields")
        End
    End Sub


    Private Sub PostProcessDrawBoxes()

        MsgBox("Do Not Use PostProcessDrawBoxes")
        End


    End Sub


    Private Sub RePopulateTPIs()
        MsgBox("Do Not Use RePopulateTPIs")
        End

    End Sub
    Private Sub DumpDrawFieldLocation()

    End Sub

    ''' <summary>
    ''' Under automatic testing, the new print routine runs when InStr finds tpAutoTestNumber inside
    ''' the list text, so "102" matches at position 6. Because this is a substring test, shorter
    ''' text such as "10" also matches. Outside testing the old routine runs.
    ''' </summary>
    Private Sub btn_PrintDraw_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_PrintDraw.Click
        If tpAutoTest Then
            If InStr("101, 102, 103, 106", tpAutoTestNumber) > 0 Then
                PrintDrawNew(True)
            Else
                PrintDrawOld(True)
            End If
        Else
            PrintDrawOld(True)
        End If
        ' Focus moves back to the data panel after printing, rather than staying on the print
        ' button.
        pnl_FormData.Focus()
    End Sub
#End Region
End Class
