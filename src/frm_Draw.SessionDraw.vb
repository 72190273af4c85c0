' Holds the draw-form logic that moves the draw grid between its text boxes and the competition
' object Comp, checks it, and writes test dumps. Each grid cell is reached through cKey(session,
' heat, line) into tbox2_DrawName and, in IMGADraw mode, tbox2_DrawNumber. Most loops take the
' heat count from session 1 as Comp.NumHeats(1). Saving copies the cells into Comp.Draw, then
' VerifyData sets the mandatory-data flag before the competition file is written. CorrectDraw
' gates analysis on the line counts per heat, Sequense_Draw reorders later sessions around names
' already seen and reports through SequenceFailed, and each dump routine returns at once unless
' tpAutoTest is set.
Partial Public Class frm_Draw
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Sequense_Draw clears this at its start and raises it when a heat in session 2 or later has
    ''' its already-seen names count the free positions down to zero; it is kept at class level so
    ''' the caller can read it after the call.
    ''' </summary>
    Dim SequenceFailed As Boolean


    '------------------------------------------------------------------------------------------------------------------------------------------------------------------------
    '
    '                                                                      FORM DRAW
    '
    '------------------------------------------------------------------------------------------------------------------------------------------------------------------------

    'The following 1 Fomr-specific subrutine is called from the Generic procedure (GenericForm_Validating)
    Private Sub SaveDefaultMandentoryValues()
        ' Copies the grid into Comp according to the draw mode, then validates, writes the
        ' competition file and marks the form saved, in that order. FormIsSaved(4) is set only
        ' after WriteCompFile has returned. Sessions run from Comp.FirstSession to
        ' Comp.LastSession, while every session uses the heat count of session 1.
        Dim SessionNum As Integer
        Dim HeatNum As Integer
        Dim LineNum As Integer

        ' In IMGADraw mode the form-level lcIMGADrawPartsDone value is copied into Comp before the
        ' grid is stored.
        If Comp.DrawMode = "IMGADraw" Then Comp.IMGADrawPartsDone = lcIMGADrawPartsDone

        For SessionNum = Comp.FirstSession To Comp.LastSession
            For HeatNum = 1 To Comp.NumHeats(1)
                For LineNum = 1 To Comp.NumLines(SessionNum, HeatNum)
                    Select Case Comp.DrawMode
                        Case "NormalDraw"
                            ' Each cell's displayed unit name is turned back into a unit ID
                            ' through Comp.UnitIdFromUnitName, so Comp.Draw holds IDs, not names.
                            Comp.Draw(SessionNum, HeatNum, LineNum) = Comp.UnitIdFromUnitName(tbox2_DrawName(cKey(SessionNum, HeatNum, LineNum)).Text)
                        Case "Seeding"
                            If SessionNum = 1 Then
                                'The First Session contains the ACTUAL Seeded Draw!
                                Comp.Draw(SessionNum, HeatNum, LineNum) = Comp.UnitIdFromUnitName(tbox2_DrawName(cKey(SessionNum, HeatNum, LineNum)).Text)
                            Else
                                'The other sessions contain dummy data!
                                Comp.Draw(SessionNum, HeatNum, LineNum) = Nothing
                            End If
                        ' IMGADraw keeps the draw-number text as well as the unit ID for every
                        ' line.
                        Case "IMGADraw"
                            Comp.DrawNumber(SessionNum, HeatNum, LineNum) = tbox2_DrawNumber(cKey(SessionNum, HeatNum, LineNum)).Text
                            Comp.Draw(SessionNum, HeatNum, LineNum) = Comp.UnitIdFromUnitName(tbox2_DrawName(cKey(SessionNum, HeatNum, LineNum)).Text)
                        Case Else
                            ' An unknown mode is reported once for every line visited, not once
                            ' overall, and nothing is stored for those lines.
                            MsgBox("Invalied lcDrawMode value: " & Comp.DrawMode)
                    End Select

                Next LineNum
            Next HeatNum
        Next SessionNum

        ' VerifyData reads the text boxes directly, so its result does not depend on the values
        ' just copied into Comp.
        VerifyData()

        WriteCompFile(sp_CompFileName)

        ' Index 4 is the same form index used with FormHasMandentoryData and sp_FormIsLoading in
        ' this form.
        Comp.FormIsSaved(4) = True

    End Sub

    'The following 1 Fomr-specific subrutine is called from the Generic procedure (GenericForm_Validating)
    Private Sub VerifyData()
        Dim HeatNum As Integer
        Dim LineNum As Integer
        Dim NumLastSession As Integer
        Dim DataOk As Boolean
        Dim SessionNum As Integer

        DataOk = True

        NumLastSession = Comp.LastSession
        ' In Seeding mode only session 1 holds the real draw, because saving stores Nothing for
        ' later sessions, so only session 1 is checked.
        If Comp.DrawMode = "Seeding" Then
            NumLastSession = 1
        End If

        For SessionNum = 1 To NumLastSession
            For HeatNum = 1 To Comp.NumHeats(1)
                For LineNum = 1 To Comp.NumLines(SessionNum, HeatNum)
                    If Comp.DrawMode = "IMGADraw" Then
                        If tbox2_DrawNumber(cKey(SessionNum, HeatNum, LineNum)).Text = "" Then DataOk = False
                    End If
                    If tbox2_DrawName(cKey(SessionNum, HeatNum, LineNum)).Text = "" Then DataOk = False
                    ' Leaving all three loops takes three exits: the line loop, then the heat
                    ' loop, then the session loop, each re-testing DataOk.
                    If DataOk = False Then Exit For
                Next LineNum
                If DataOk = False Then Exit For
            Next HeatNum
            If DataOk = False Then Exit For
        Next SessionNum

        If DataOk Then
            Comp.FormHasMandentoryData(1, 4) = True
        Else
            Comp.FormHasMandentoryData(1, 4) = False
        End If

    End Sub

    Private Sub BringForewardChangesToOSS()
    End Sub

    '
    'Purpoce: Enable us to get the control coordinates in CMA automation
    '
    Private Sub DumpControlCoordinates()
        ' Writes one line per grid text box with the screen coordinates of its centre. In IMGADraw
        ' mode the draw-number boxes come first, and the draw-name boxes follow in every mode.
        Dim iXcoordinate As Integer
        Dim iYcoordinate As Integer
        Dim iSession As Integer
        Dim iHeat As Integer
        Dim iLine As Integer
        Dim sLine As String
        Dim Location As Point

        ' No file is written outside auto-test mode or while form index 4 is still loading.
        If Not tpAutoTest Then Exit Sub
        If sp_FormIsLoading(4) Then Exit Sub

        ' The fixed output file is replaced on each call, since a StreamWriter opened on a path
        ' overwrites existing content.
        Using swCoordinat As New System.IO.StreamWriter("D:\AutoTestTemp\ControlCoordinatesFormDraw.txt")

            If Comp.DrawMode = "IMGADraw" Then
                For iSession = 1 To Comp.NumSessions
                    For iHeat = 1 To Comp.NumHeats(iSession)
                        For iLine = 1 To Comp.NumLines(iSession, iHeat)
                            ' An exception for one cell is swallowed and the loop moves on, so the
                            ' remaining cells are still written.
                            Try
                                ' The centre is half the width and height in client coordinates,
                                ' and PointToScreen converts it to screen pixels. The division
                                ' gives a Double that is rounded to Integer, so a width of 75
                                ' gives 37.5 and then 38.
                                Location = New Point((tbox2_DrawNumber(cKey(iSession, iHeat, iLine)).Width / 2), (tbox2_DrawNumber(cKey(iSession, iHeat, iLine)).Height / 2))

                                iXcoordinate = tbox2_DrawNumber(cKey(iSession, iHeat, iLine)).PointToScreen(Location).X
                                iYcoordinate = tbox2_DrawNumber(cKey(iSession, iHeat, iLine)).PointToScreen(Location).Y

                                ' PadRight applies only to the ")" literal, which becomes ")" plus
                                ' 69 spaces. Strings.Left then cuts the whole text to 70 columns,
                                ' so X starts at column 71 and Y at column 81. Example:
                                ' "tbox_DrawNumber(1_2_3" is 21 characters, giving 91 characters
                                ' before the cut to 70.
                                sLine = "tbox_DrawNumber(" & iSession & "_" & iHeat & "_" & iLine & ")".PadRight(70, " ")
                                sLine = Strings.Left(sLine, 70) & iXcoordinate.ToString.PadRight(10, " ")
                                sLine = Strings.Left(sLine, 80) & iYcoordinate
                                swCoordinat.WriteLine(sLine)
                            Catch ex As Exception
                            End Try
                        Next iLine
                    Next iHeat
                Next iSession

            End If

            ' Draw-name boxes are dumped in every mode, and these loops use each session's own
            ' heat count.
            For iSession = 1 To Comp.NumSessions
                For iHeat = 1 To Comp.NumHeats(iSession)
                    For iLine = 1 To Comp.NumLines(iSession, iHeat)
                        Try
                            Location = New Point((tbox2_DrawName(cKey(iSession, iHeat, iLine)).Width / 2), (tbox2_DrawName(cKey(iSession, iHeat, iLine)).Height / 2))

                            iXcoordinate = tbox2_DrawName(cKey(iSession, iHeat, iLine)).PointToScreen(Location).X
                            iYcoordinate = tbox2_DrawName(cKey(iSession, iHeat, iLine)).PointToScreen(Location).Y

                            sLine = "tbox_DrawName(" & iSession & "_" & iHeat & "_" & iLine & ")".PadRight(70, " ")
                            sLine = Strings.Left(sLine, 70) & iXcoordinate.ToString.PadRight(10, " ")
                            sLine = Strings.Left(sLine, 80) & iYcoordinate
                            swCoordinat.WriteLine(sLine)
                        Catch ex As Exception
                        End Try
                    Next iLine
                Next iHeat
            Next iSession

        End Using

    End Sub

    '
    'Purpoce: Needed by automated Systemtests  
    Private Sub DumpSnapShotFormInfo(ByVal ActionType As String)
        ' Writes a readable snapshot of the form to a new file whose name NextFileName builds from
        ' a fixed prefix and ActionType. An unrecognised ActionType shows an error and writes
        ' nothing.
        Dim Msg As String = ""
        Dim Session As Integer
        Dim Heat As Integer
        Dim Line As Integer
        Dim DrawMode As String
        Dim Line_Text As String
        Dim DrawNumberSpace As String

        If Not tpAutoTest Then Exit Sub

        Select Case ActionType
            Case "ChooseDraw" : Msg = "A previously saved Draw was selected."
            Case "MoveLine" : Msg = "A Line was Moved."
            Case "MoveHeat" : Msg = "A Heat was Moved."
            Case "DeleteAll" : Msg = "All TPIs where Deleted."
            Case "CreateNewDraw" : Msg = "A New Draw was Created."
            Case "UpdateDrawNumber" : Msg = "A DrawNumber was Updated."
            Case "UpdateTPI" : Msg = "A DrawName was Updated."
            Case "AddNameToNumber" : Msg = "Name(s) where added to Draw Number(s)."
            Case Else : MsgBox("Internal error in DumpSnapShotFormInfo. ActionType = " & ActionType)
                Exit Sub
        End Select

        Using MySnapShot As New System.IO.StreamWriter(NextFileName("SnapShotDump 4DrawForm TypeC", ActionType, 1))

            MySnapShot.WriteLine("This file containes a snapshot of the Data currently Displayed on the Draw Form.")
            MySnapShot.WriteLine()
            MySnapShot.WriteLine("The User Action that triggered this dump was: " & Msg)
            MySnapShot.WriteLine()
            MySnapShot.WriteLine("DATA  --  DATA  --  DATA  --  DATA  --  DATA  --  DATA  --  DATA  --  DATA  --  DATA  --  DATA  --  DATA  --  DATA  --  DATA  --  DATA")
            MySnapShot.WriteLine()

            MySnapShot.WriteLine("Currrently selected Draw = " & cbox_SavedDraws.Text)
            MySnapShot.WriteLine()

            MySnapShot.WriteLine("Number of Heats = " & cbox_NumHeats.Text)
            MySnapShot.WriteLine("Number of Lines = " & cbox_NumLines.Text)
            MySnapShot.WriteLine()

            ' The radio buttons, not Comp.DrawMode, decide the mode label written here.
            If rbtn_DrawModeNormalDraw.Checked = True Then
                DrawMode = "Normal Draw"
            End If
            If rbtn_DrawModeSeeding.Checked = True Then
                DrawMode = "Seeding"
            End If
            If rbtn_DrawModeIMGADraw.Checked = True Then
                DrawMode = "IMGA Draw"
            End If

            MySnapShot.WriteLine("Draw Mode used =    " & DrawMode)
            MySnapShot.WriteLine()


            ' Unit words in the summary become TPI tokens according to Comp.Type, so with "Ind"
            ' the text "12 Riders" is written as "12 TPI_Rs".
            If Comp.Type = "Ind" Then
                Line_Text = Replace(tbox_DrawInfo.Text, "Riders", "TPI_Rs")
            End If
            If Comp.Type = "Pair" Then
                Line_Text = Replace(tbox_DrawInfo.Text, "Pairs", "TPI_Ps")
            End If
            If Comp.Type = "Team" Then
                Line_Text = Replace(tbox_DrawInfo.Text, "Teams", "TPI_Ts")
            End If

            MySnapShot.WriteLine("Summary info: " & Line_Text)

            For Session = 1 To Comp.NumSessions

                MySnapShot.WriteLine()
                MySnapShot.WriteLine("Session " & Session)

                For Heat = 1 To Comp.NumHeats(1)
                    MySnapShot.WriteLine("  Heat " & Heat)

                    For Line = 1 To Comp.NumLines(Session, Heat)

                        Line_Text = "    (" & Session & Heat & Line & ") - "

                        If Comp.DrawMode = "IMGADraw" Then
                            ' A one-character draw number gets a leading space so the numbers
                            ' align: "7" is written as "< 7>" and "12" as "<12>".
                            If Len(tbox2_DrawNumber(cKey(Session, Heat, Line)).Text) = 1 Then
                                DrawNumberSpace = " "
                            Else
                                DrawNumberSpace = ""
                            End If
                            Line_Text &= "<" & DrawNumberSpace & tbox2_DrawNumber(cKey(Session, Heat, Line)).Text & "> "
                        End If

                        ' As in the summary, "Rider", "Pair" or "Team" inside the cell text is
                        ' replaced by a TPI token, so "Rider 5" becomes "TPI_R 5".
                        If Comp.Type = "Ind" Then
                            Line_Text &= Replace(tbox2_DrawName(cKey(Session, Heat, Line)).Text, "Rider", "TPI_R")
                        End If
                        If Comp.Type = "Pair" Then
                            Line_Text &= Replace(tbox2_DrawName(cKey(Session, Heat, Line)).Text, "Pair", "TPI_P")
                        End If
                        If Comp.Type = "Team" Then
                            Line_Text &= Replace(tbox2_DrawName(cKey(Session, Heat, Line)).Text, "Team", "TPI_T")
                        End If

                        MySnapShot.WriteLine(Line_Text)

                    Next Line
                Next Heat
            Next Session
        End Using

    End Sub

    '
    'Purpoce: Needed by automated Systemtests  
    Private Sub DumpNewUserInputControlInfoDraw(ByVal BeforeAfter As String)
        ' Runs only for two specific auto-test numbers and writes one small file per control. Each
        ' file is named by BeforeAfter and the control name and holds either the first cell's text
        ' or a radio button's TRUE/FALSE state. The same control therefore gets a separate file
        ' for each BeforeAfter value.
        Dim ControlName As String

        If Not tpAutoTest Then Exit Sub
        If tpAutoTestNumber = "912" Or tpAutoTestNumber = "913" Then


            ControlName = "btn_DrawAllSessions"
            Using sw As New System.IO.StreamWriter("D:\AutoTestTemp\UIT\" & BeforeAfter & " " & ControlName & ".txt")
                ' For the button files only cell (1, 1, 1) is recorded: its name in NormalDraw or
                ' Seeding, or its draw number in IMGADraw. Nothing is written if the collection is
                ' Nothing or the mode is another value.
                If Comp.DrawMode = "NormalDraw" Or Comp.DrawMode = "Seeding" Then
                    If tbox2_DrawName Is Nothing = False Then sw.Write("tbox_DrawName.Text = " & tbox2_DrawName(cKey(1, 1, 1)).Text)
                Else
                    If Comp.DrawMode = "IMGADraw" Then
                        If tbox2_DrawNumber Is Nothing = False Then sw.Write("tbox_DrawNumber.Text = " & tbox2_DrawNumber(cKey(1, 1, 1)).Text)
                    End If
                End If
            End Using

            ControlName = "btn_DeleteAll"
            Using sw As New System.IO.StreamWriter("D:\AutoTestTemp\UIT\" & BeforeAfter & " " & ControlName & ".txt")
                If Comp.DrawMode = "NormalDraw" Or Comp.DrawMode = "Seeding" Then
                    If tbox2_DrawName Is Nothing = False Then sw.Write("tbox_DrawName.Text = " & tbox2_DrawName(cKey(1, 1, 1)).Text)
                Else
                    If Comp.DrawMode = "IMGADraw" Then
                        If tbox2_DrawNumber Is Nothing = False Then sw.Write("tbox_DrawNumber.Text = " & tbox2_DrawNumber(cKey(1, 1, 1)).Text)
                    End If
                End If
            End Using

            ControlName = "btn_AllocateNames"
            Using sw As New System.IO.StreamWriter("D:\AutoTestTemp\UIT\" & BeforeAfter & " " & ControlName & ".txt")
                ' The AllocateNames file records the first cell's name whatever the draw mode.
                If tbox2_DrawName Is Nothing = False Then sw.Write("tbox_DrawName.Text = " & tbox2_DrawName(cKey(1, 1, 1)).Text)
            End Using

            ControlName = "rbtn_DrawFast"
            Using sw As New System.IO.StreamWriter("D:\AutoTestTemp\UIT\" & BeforeAfter & " " & ControlName & ".txt")
                If rbtn_DrawFast.Checked = True Then
                    sw.Write(ControlName & " = TRUE")
                Else
                    sw.Write(ControlName & " = FALSE")
                End If
            End Using

            ControlName = "rbtn_DrawExtensive"
            Using sw As New System.IO.StreamWriter("D:\AutoTestTemp\UIT\" & BeforeAfter & " " & ControlName & ".txt")
                If rbtn_DrawExtensive.Checked = True Then
                    sw.Write(ControlName & " = TRUE")
                Else
                    sw.Write(ControlName & " = FALSE")
                End If
            End Using

            ControlName = "rbtn_DrawModeNormalDraw"
            Using sw As New System.IO.StreamWriter("D:\AutoTestTemp\UIT\" & BeforeAfter & " " & ControlName & ".txt")
                If rbtn_DrawModeNormalDraw.Checked = True Then
                    sw.Write(ControlName & " = TRUE")
                Else
                    sw.Write(ControlName & " = FALSE")
                End If
            End Using
            ControlName = "rbtn_DrawModeSeeding"
            Using sw As New System.IO.StreamWriter("D:\AutoTestTemp\UIT\" & BeforeAfter & " " & ControlName & ".txt")
                If rbtn_DrawModeSeeding.Checked = True Then
                    sw.Write(ControlName & " = TRUE")
                Else
                    sw.Write(ControlName & " = FALSE")
                End If
            End Using
            ControlName = "rbtn_DrawModeIMGADraw"
            Using sw As New System.IO.StreamWriter("D:\AutoTestTemp\UIT\" & BeforeAfter & " " & ControlName & ".txt")
                If rbtn_DrawModeIMGADraw.Checked = True Then
                    sw.Write(ControlName & " = TRUE")
                Else
                    sw.Write(ControlName & " = FALSE")
                End If
            End Using

        End If

    End Sub

    '# --------------------------------------------------------------------------------------------------------------------
    '#
    '#                                                Draw the Compeition
    '#
    '# --------------------------------------------------------------------------------------------------------------------
    Private Sub ConfigureCreateDrawButtonText()

        ' The button reads "Mix the Heat(s)" when Seeding mode, a single session or a single heat
        ' in session 1 holds, and "Select a High Quality Draw" otherwise.
        If (Comp.DrawMode = "Seeding") Or (Comp.NumSessions = 1) Or
                (Comp.NumHeats(1) = 1) Then

            btn_DrawAllSessions.Text = "Mix the Heat(s)"

        Else

            btn_DrawAllSessions.Text = "Select a High Quality Draw"

        End If

    End Sub

    ''' <summary>
    ''' Returns True when the line counts of all heats across all sessions differ by at most one;
    ''' otherwise it shows an explanation worded for MsgType and returns False. Example: heats of 4,
    ''' 4 and 3 lines give max 4 and min 3 and pass, while heats of 5 and 3 lines fail.
    ''' </summary>
    Private Function CorrectDraw(ByVal MsgType As String) As Boolean
        Dim iSession As Integer
        Dim iHeat As Integer
        Dim ActualMaxNumbLinesInHeats As Integer
        Dim ActualMinNumbLinesInHeats As Integer
        Dim DrawIsCorrect As Boolean
        Dim ErrHead As String
        Dim ErrMsg1 As String
        Dim ErrMsg2 As String
        Dim ErrMsg3 As String
        Dim ErrMsg4 As String

        DrawIsCorrect = True
        ActualMaxNumbLinesInHeats = 0
        ' Min starts at 9999 and max at 0, so the first heat visited sets both.
        ActualMinNumbLinesInHeats = 9999

        For iSession = 1 To Comp.NumSessions
            For iHeat = 1 To Comp.NumHeats(1)
                If ActualMaxNumbLinesInHeats < Comp.NumLines(iSession, iHeat) Then ActualMaxNumbLinesInHeats = Comp.NumLines(iSession, iHeat)
                If ActualMinNumbLinesInHeats > Comp.NumLines(iSession, iHeat) Then ActualMinNumbLinesInHeats = Comp.NumLines(iSession, iHeat)
            Next
        Next

        ' The test uses only the largest and smallest line counts found.
        If Not (ActualMaxNumbLinesInHeats = ActualMinNumbLinesInHeats Or
                ActualMaxNumbLinesInHeats = ActualMinNumbLinesInHeats + 1) Then
            DrawIsCorrect = False
        End If

        If DrawIsCorrect = False Then
            ErrHead = "The Draw is invalied"
            ErrMsg1 = ""

            If MsgType = "Analyse" Then
                ErrMsg1 = "This Draw can not be Analysed." & vbCrLf & vbCrLf
            ElseIf MsgType = "Save" Then
                ErrMsg1 = "This Draw can not be Saved." & vbCrLf & vbCrLf
            ElseIf MsgType = "Upload" Then
                ErrMsg1 = "This Draw can not be Uploaded." & vbCrLf & vbCrLf
            Else
                ' An unknown MsgType shows its own message, and the main box still follows with an
                ' empty first paragraph.
                MsgBox("Invalied MsgType!")
            End If

            ErrMsg2 = "The Draw must adapt to the following..." & vbCrLf & vbCrLf
            ErrMsg3 = "No heats can have more than one line more than any of the other heats." & vbCrLf & vbCrLf
            ErrMsg4 = "The heats with one line more than some of the others must all be located at the start of the sessions."

            gpMsgBox(ErrMsg1 &
                     ErrMsg2 &
                     ErrMsg3 &
                     ErrMsg4,
                     ErrHead, gpMsgBoxButtons.OK,
                     gpMsgBoxIcon.Information, gpMsgBoxDefaultButton.Button1)
        End If

        Return DrawIsCorrect

    End Function

    Private Sub InitializeDrawClassVariabels()

    End Sub

    Private Sub Prosess1Heat()


    End Sub

    Private Sub Draw1Session()

    End Sub

    Private Sub Sequense_Draw()
        Dim iSession As Short
        Dim iHeat As Short
        Dim iLine As Short

        Dim JJ As Integer
        Dim ActualDrawNameAlreadyUsed As Boolean
        Dim ActualDrawNumberSaved As Boolean
        Dim SavedLineNumb As Integer
        Dim SavedDrawNames() As String
        Dim ActualDrawName As String
        Dim SavedNameCounter As Integer
        Dim DrawName(,,) As String

        ' SavedDrawNames is sized by the total number of units, and index 0 stays unused because
        ' the counter is incremented before each store.
        ReDim SavedDrawNames(Comp.TotNumTPIs)
        ' DrawName is indexed from 1 for session, heat and line, with heats counted from session 1
        ' and lines bounded by Comp.MaxNumLines.
        ReDim DrawName(Comp.NumSessions, Comp.NumHeats(1), Comp.MaxNumLines)

        SavedNameCounter = 0
        SequenceFailed = False


        'Save the draw from session 1
        For iHeat = 1 To Comp.NumHeats(1)
            SavedNameCounter = SavedNameCounter + 1
            SavedDrawNames(SavedNameCounter) = tbox2_DrawName(cKey(1, iHeat, 1)).Text
        Next iHeat
        For iHeat = 1 To Comp.NumHeats(1)
            For iLine = 1 To Comp.NumLines(1, iHeat)
                ActualDrawName = tbox2_DrawName(cKey(1, iHeat, iLine)).Text
                DrawName(1, iHeat, iLine) = ActualDrawName
            Next iLine
        Next iHeat
        'Look for new Draws i Session 2 to n
        For iSession = 2 To Comp.NumSessions
            For iHeat = 1 To Comp.NumHeats(1)
                ActualDrawNameAlreadyUsed = False
                'Start by drawing the lines which are NOT oversides
                SavedLineNumb = Comp.NumLines(iSession, iHeat)
                For iLine = 1 To Comp.NumLines(iSession, iHeat)
                    ActualDrawNumberSaved = False

                    If ActualDrawNameAlreadyUsed = False Then
                        For JJ = 1 To SavedNameCounter
                            If tbox2_DrawName(cKey(iSession, iHeat, iLine)).Text = SavedDrawNames(JJ) Then
                                ActualDrawNumberSaved = True
                                ActualDrawName = tbox2_DrawName(cKey(iSession, iHeat, iLine)).Text
                                DrawName(iSession, iHeat, SavedLineNumb) = ActualDrawName
                                SavedLineNumb = SavedLineNumb - 1
                                If SavedLineNumb = 0 Then
                                    SequenceFailed = True
                                End If
                                Exit For
                            End If
                        Next JJ
                        If ActualDrawNumberSaved = False Then
                            ActualDrawNameAlreadyUsed = True
                            ActualDrawName = tbox2_DrawName(cKey(iSession, iHeat, iLine)).Text
                            DrawName(iSession, iHeat, 1) = ActualDrawName
                            SavedNameCounter = SavedNameCounter + 1
                            SavedDrawNames(SavedNameCounter) = tbox2_DrawName(cKey(iSession, iHeat, iLine)).Text
                        End If
                    Else
                        ' Once the unseen name is placed, the rest of the heat is not compared
                        ' with saved names and simply continues the backward fill.
                        ActualDrawName = tbox2_DrawName(cKey(iSession, iHeat, iLine)).Text
                        DrawName(iSession, iHeat, SavedLineNumb) = ActualDrawName
                        SavedLineNumb = SavedLineNumb - 1
                        ActualDrawNumberSaved = False
                    End If

                Next iLine
            Next iHeat
        Next iSession
        'Display
        For iSession = 1 To Comp.NumSessions
            For iHeat = 1 To Comp.NumHeats(1)
                For iLine = 1 To Comp.NumLines(iSession, iHeat)
                    ActualDrawName = DrawName(iSession, iHeat, iLine)
                    ' Cells are rewritten through ReWriteDraw only when running on the thread that
                    ' owns the text boxes, as tested on cell (1, 1, 1); otherwise nothing is
                    ' redrawn.
                    If tbox2_DrawName(cKey(1, 1, 1)).InvokeRequired = False Then
                        ReWriteDraw(ActualDrawName, iSession, iHeat, iLine)
                    End If
                Next iLine
            Next iHeat
        Next iSession

    End Sub

    '
    '
    'Validate that Team/Par/Individual names are OK and return TRUE if OK
    Private Function InitialValidationOK() As Boolean
        ' Returns False if any unit name is empty or any two units share a name. Both checks run
        ' even when the first fails, so both messages can appear. The empty check shows one
        ' message and stops at the first empty name.
        Dim bFound As Boolean
        Dim bAnyEmpty As Boolean

        bAnyEmpty = False
        For Each UnitId In Comp.AllUnitIDs
            If Comp.UnitName(UnitId) = "" Then
                bAnyEmpty = True
                gpMsgBox("One or more Teams/Pairs/Individuals are empty!",
                         "Empty Fields", gpMsgBoxButtons.OK, gpMsgBoxIcon.Information,
                         gpMsgBoxDefaultButton.Button1)
                Exit For
            End If
        Next

        bFound = False
        For Each UnitId1 In Comp.AllUnitIDs
            For Each UnitId2 In Comp.AllUnitIDs
                ' Every ordered pair of distinct IDs is compared, so n units need about n×n
                ' lookups, and two empty names also count as equal. The first match shows one
                ' message and ends both loops.
                If UnitId1 <> UnitId2 And Comp.UnitName(UnitId1) = Comp.UnitName(UnitId2) Then
                    bFound = True
                    gpMsgBox("One or more Teams/Pairs/Individuals have the same name!",
                             "Same Names", gpMsgBoxButtons.OK, gpMsgBoxIcon.Information,
                             gpMsgBoxDefaultButton.Button1)
                    Exit For
                End If
            Next
            If bFound Then Exit For
        Next

        If bAnyEmpty = True Or bFound = True Then
            Return False
        Else
            Return True
        End If

    End Function

    ''' <summary>
    ''' The analysis dialog opens only for a draw that passes CorrectDraw. It is disposed explicitly
    ''' because a form shown with ShowDialog is not disposed when it closes, and focus then returns
    ''' to the data panel.
    ''' </summary>
    Private Sub btn_AnalyseDraw2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_AnalyseDraw.Click

        If CorrectDraw("Analyse") = True Then

            Dim frm_AnalyseDrawControl As New frm_AnalyseDraw
            frm_AnalyseDrawControl.ShowDialog()
            frm_AnalyseDrawControl.Dispose()
            pnl_FormData.Focus()

        End If


    End Sub

    ''' <summary>
    ''' Shows a warning, after which End stops the whole application at once.
    ''' </summary>
    Private Sub btn_AnalyzeDraw_Click(sender As Object, e As EventArgs) Handles btn_AnalyzeDrawOLD.Click
        MsgBox("Do NOT USE")
        End


    End Sub

    'This sub is a REMARK Sub for the Routine found it Draw2
    Public Sub DisplayMoveButtons()
        Exit Sub

    End Sub

End Class
