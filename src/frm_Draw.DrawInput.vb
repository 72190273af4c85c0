' Handles user input for the competition draw: shuffling participants into session, heat and line
' slots, checking named and numbered draws, mapping drawn numbers to names, switching the draw
' mode, and tracking edits to draw-number text boxes. Each input procedure runs the same chain of
' gates. It checks PreFormsClosed, asks for confirmation when a draw already exists, marks saved
' Online Score Sheet forms to be closed or dropped, and may show the save-confirm dialog. Then it
' applies the change, releases forms, verifies, writes the competition file and logs the activity.
' A Cancel at any gate skips every later step except logging and refocusing.
Imports System.Drawing.Drawing2D
Imports System.Runtime.CompilerServices
Imports System.Windows.Forms

Imports GemBox.Spreadsheet

Imports System.Runtime.InteropServices

Partial Public Class frm_Draw
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Set True by Final_Validation after every shuffle, whether or not the new draw passed
    ''' validation.
    ''' </summary>
    Dim NewDrawCompleted As Boolean

#Region "Execute * Process Procedures"
#Region "Procedures: Precceed with Selected Input: ProcessUserInput* - A = Applies to entire Competition - User Input Funcitons within the FORM"

#Region "Draw: Complex Draw system for doing progressive draw. Simple maual draw is done in the PI_T Form Editor/Displayer"
#Region "Procedures: Generate/Processing pices parts to generate the Draw"
#Region "Procedures: Set an entire Draw"
#Region "Befor Game Start: If no data has yet been entered for Real Games Data or Online Score Sheet, simply call the SaveDrawToComp"
    ''' <summary>
    ''' Driver: Purpose is to process the user requested Drawn based on selection of 1 of 3 Draw Modes
    ''' </summary>
    Private Sub ProcessUserInputProsess1Session1Heat()
        'Mixing the Teams

        Dim UserDialogResult As New DialogResult
        ' The close* flags go to ReleaseOpenForms1. The drop* flags go to the save-confirm dialog
        ' and to ReleaseOpenForms2. In this procedure only the Online Score Sheet flags can become
        ' True, so the rest are passed as False.
        Dim closeRace As Boolean = False
        Dim closeTpi As Boolean = False
        Dim closeDraw As Boolean = False
        Dim closeFinals As Boolean = False
        Dim closeOss As Boolean = False
        Dim closeSigns As Boolean = False
        Dim closeWorkers As Boolean = False
        Dim closeTimeArena As Boolean = False
        Dim dropRace As Boolean = False
        Dim dropTpi As Boolean = False
        Dim dropDraw As Boolean = False
        Dim dropFinals As Boolean = False
        Dim dropOss As Boolean = False
        Dim dropSigns As Boolean = False
        Dim dropWorkers As Boolean = False
        Dim dropTimeArena As Boolean = False
        Dim bringForwardToOss As Boolean = False
        ' Indexed by form slot number from 0 to sp_TotNumFormsInSlot. Only slot 6 is filled here,
        ' and the array is handed to the save-confirm dialog as its per-form text.
        Dim AllText As String() = New String(sp_TotNumFormsInSlot) {}
        ' Logged together with the final dialog result by UA.AddNewUserActivity, even when the
        ' action is cancelled.
        Dim FormHeading As String = "Mixing the " & DisplayTypePlural(False)

        ' When PreFormsClosed(1) is True, forcing Cancel here makes every later If block skip.
        If PreFormsClosed(1) Then
            PreFormsClosedMsg()
            UserDialogResult = DialogResult.Cancel
        End If

        ' A new DialogResult starts as None, not Cancel. So if no draw exists, no question is
        ' asked and the procedure carries on.
        If UserDialogResult <> DialogResult.Cancel Then
            If DrawIsNotEmpty() Then
                Dim FormName As String = "Critical Action"
                Dim Msg As String = "This action is critical and cannot be reverted! Proceed?" & vbCrLf & vbCrLf
                Dim Msg2 As String = "The current Draw (if any) will be deleted and must be recreated from scratch."
                ' OK continues and Cancel stops every later step. The existing draw is overwritten
                ' only further down, so nothing has been lost yet.
                UserDialogResult = gpMsgBox(Msg & Msg2, FormName, gpMsgBoxButtons.OKCancel, gpMsgBoxIcon.Warning, 1)
            End If
        End If

        If UserDialogResult <> DialogResult.Cancel Then
            ' A saved form 6 sets closeOss and dropOss and supplies the text at index 6; dropOss is what
            ' opens the confirm dialog below.
            If FormIsSaved(6) Then ' Online Score Sheet for Real Games
                closeOss = True
                dropOss = True
                AllText(6) = "Bringing forward updates to the Online Score Sheets is currently not supported."
            End If
            ' A saved form 14 only marks the form for closing. It sets no drop flag and adds no
            ' dialog text.
            If FormIsSaved(14) Then ' Online Score Sheet for Eliminator
                closeTimeArena = True
            End If

            ' dropRace to dropFinals stay False here, so only dropOss opens this dialog. Its result
            ' replaces UserDialogResult, so cancelling there stops every later step.
            If dropRace Or dropTpi Or dropDraw Or dropFinals Or dropOss Then
                Dim SaveConfirmX As frm_SaveConfirm1a
                SaveConfirmX = New frm_SaveConfirm1a(Me.Name, dropRace, dropTpi, dropDraw, dropFinals, dropOss, AllText) 'Open SaveAll Form
                UserDialogResult = SaveConfirmX.ShowDialog()
                ' A form shown with ShowDialog is not disposed when it closes, so it is disposed
                ' here once its result has been read.
                SaveConfirmX.Dispose()
            End If
        End If


        If UserDialogResult <> DialogResult.Cancel Then

            ' D(Se, k) holds a permutation of the slot numbers for each session, starting as 1, 2,
            ' 3… in heat and line order. Index 0 is unused. For example, 2 heats of 3 lines give
            ' D(Se,1..6) = 1..6. The second bound is TotNumTPIs, so a session's total lines must
            ' not exceed it.
            Dim D(NumSessions, TotNumTPIs()) As Integer
            Dim NumTPIs As Integer = TotNumTPIs()
            For Se As Integer = 1 To NumSessions
                Dim i As Integer = 1
                For H As Integer = 1 To NumHeats(Se)
                    For L As Integer = 1 To NumLines(Se, H)
                        D(Se, i) = i
                        i = i + 1
                    Next L
                Next H
            Next Se

            Dim Temp As Integer
            Dim DU1, DU2, posi As Integer

            ' Each session is shuffled with Se*100 random pair swaps: 100 for session 1 and 300
            ' for session 3. Randomize reseeds from the system timer before each session.
            For Se As Integer = 1 To NumSessions 'Shuffling
                Randomize()
                For DUM As Integer = 1 To Se * 100
                    ' Rnd() lies in [0,1), so the index runs from 1 to NumTPIs. With NumTPIs = 6,
                    ' Rnd = 0.99 gives Int(6.94) = 6 and Rnd = 0 gives 1. Swapping an index with
                    ' itself is harmless.
                    DU1 = CInt(Int(NumTPIs * Rnd() + 1))
                    DU2 = CInt(Int(NumTPIs * Rnd() + 1))
                    Temp = D(Se, DU1)
                    D(Se, DU1) = D(Se, DU2)
                    D(Se, DU2) = Temp
                Next DUM

                ' posi walks the shuffled permutation in the same heat and line order, so the k-th
                ' slot of the session receives D(Se, k).
                posi = 1
                For H As Integer = 1 To NumHeats(Se)
                    For L As Integer = 1 To NumLines(Se, H)
                        ' NormalDraw stores the unit id at once. IMGADraw stores only the drawn
                        ' number and blanks the name, which btn_AllocateNames fills in later. In
                        ' Seeding mode neither branch runs, so the slots keep their current
                        ' values.
                        If Comp.DrawMode = "NormalDraw" Then
                            Draw(Se, H, L) = UnitIdFromIndex(D(Se, posi), 1)
                        ElseIf Comp.DrawMode = "IMGADraw" Then
                            DrawNumber(Se, H, L) = D(Se, posi)
                            Draw(Se, H, L) = ""
                        End If

                        posi = posi + 1
                    Next L
                Next H
            Next Se

            ' Final_Validation only reports an invalid result. The shuffled draw stays in place
            ' and is redisplayed either way.
            Final_Validation()
            ReDisplayDraw()

        End If

        If UserDialogResult <> DialogResult.Cancel Then
            ReleaseOpenForms1(Me.Name, 1, closeRace, closeTpi, closeDraw, closeFinals, closeOss, closeSigns, closeWorkers, closeTimeArena)
            ReleaseOpenForms2(Me.Name, 1, dropRace, dropTpi, dropDraw, dropFinals, dropOss, dropSigns, dropWorkers, dropTimeArena)
        End If

        If UserDialogResult <> DialogResult.Cancel Then
            If bringForwardToOss Then
                BringForewardChangesToOSS()
            End If
        End If

        ' Runs only after a completed change: re-verify the data, refresh the controls and main
        ' menu, then persist the competition to sp_CompFileName.
        If UserDialogResult <> DialogResult.Cancel Then
            VerifyData()
            EnableDisableControls2()

            F0.UpdateMainMenuItems9()
            WriteCompFile(sp_CompFileName)
            DumpSnapShotFormInfo("DeleteAll") ' "Draw" alone is not enough! btn_CreateDrawStandard_Click() can change many different Grids, but all Grids are deleted with "Draw". 
            DumpNewUserInputControlInfoDraw("AFTER")
        End If
        ' Runs on every path, including cancel, so each attempt is recorded with its outcome.
        UA.AddNewUserActivity(FormHeading, UserDialogResult)
        pnl_FormData.Focus()
    End Sub
#End Region
#End Region

    ''' <summary>
    ''' Chooses the check by draw mode: IMGADraw uses NumberDraw_OK, and every other mode uses
    ''' Draw_OK. TestNames is False, so only the numbers are checked, because names are not yet
    ''' allocated after a shuffle.
    ''' </summary>
    Private Sub Final_Validation()

        If Comp.DrawMode = "IMGADraw" Then
            Dim TestNames As Boolean = False
            If NumberDraw_OK(TestNames) = False Then
                MsgBox("The Number Draw produced by SyveVel is invalid! Please try again or fill in the Number Draw manually.")
            End If
        Else
            If Draw_OK() = False Then
                MsgBox("The Draw produced by SyveVel is invalid! Please try again or fill in the Draw manually.")
            End If
        End If
        NewDrawCompleted = True

    End Sub

    ''' <summary>
    ''' Runs up to three passes, each only if the previous one found no problem. The first looks for
    ''' empty slots, the second for names not in the participant list, and the third for
    ''' participants missing from a session. All findings are collected in strResponse and shown in
    ''' one message box.
    ''' </summary>
    Private Function Draw_OK() As Boolean
        ' Tests whether the data in the Draw table
        ' is a valid draw.

        If Comp.DrawMode = "IMGADraw" Then
            ' Only a warning. The checks below still run on the name table.
            MsgBox("Illegal call to DrawOK. This is a Number Draw!")
        End If

        Dim Msg As String
        Dim Msg2 As String
        Dim strResponse As String
        Dim L As Integer
        Dim SessionMax As Integer
        ' A 1-based copy of PartisipantName. Index 0 stays unused.
        Dim TpiName(TotNumTPIs()) As String
        Dim ThisOK As Boolean = True
        Dim T, HeatNum, D, S As Integer
        Dim MyOK As Boolean

        Msg = "The Draw is invalid..."
        Msg2 = "The Draw is invalid. Please verify the following..." & vbCrLf & vbCrLf
        strResponse = ""

        SessionMax = NumSessions
        ' In Seeding mode only session 1 is checked.
        If Comp.DrawMode = "Seeding" Then
            SessionMax = 1
        End If

        For T = 1 To TotNumTPIs()  'Creating a backup List based on original team names before mixing
            TpiName(T) = PartisipantName(T)
        Next T

        For S = 1 To SessionMax

            For HeatNum = 1 To NumHeats(S)
                For L = 1 To NumLines(S, HeatNum)
                    If DrawName(S, HeatNum, L) = "" Then
                        strResponse = strResponse & "TextBox entry for Session " & S & ", Heat " & HeatNum & ", Line " & L & " is empty." & vbCrLf
                        ThisOK = False
                    End If
                Next L

            Next HeatNum 'Heat Loop

        Next S 'Session Loop

        If ThisOK Then

            'Testing to see if the name is in the original partisipant list
            For S = 1 To SessionMax
                For HeatNum = 1 To NumHeats(S)
                    For L = 1 To NumLines(S, HeatNum)
                        ' Linear search of the participant list for each slot, so the cost grows
                        ' with lines times participants.
                        MyOK = False
                        For T = 1 To TotNumTPIs()
                            If DrawName(S, HeatNum, L) = TpiName(T) Then
                                MyOK = True
                                Exit For
                            End If
                        Next T
                        If Not MyOK Then
                            ' The message quotes the text box contents for the slot, which can
                            ' differ from the stored DrawName if the box was edited but not yet
                            ' processed.
                            strResponse = strResponse & tbox2_DrawName(cKey(S, HeatNum, L)).Text & " in Session " & S & ", Heat " & HeatNum & ", Line " & L & " is not found in the original partisipant list. This is usually a result of misspelling." & vbCrLf
                            ThisOK = False
                        End If
                    Next L
                Next HeatNum 'Heat Loop

            Next S 'Session Loop
        End If

        If ThisOK Then
            'Test to make sure all teams are in the draw.
            For S = 1 To SessionMax

                ' Every participant must appear at least once in every checked session. When the
                ' number of lines equals the number of participants, a duplicated name therefore
                ' forces another participant to be reported missing.
                For D = 1 To TotNumTPIs()
                    MyOK = False
                    For HeatNum = 1 To NumHeats(S)
                        For L = 1 To NumLines(S, HeatNum)
                            If TpiName(D) = DrawName(S, HeatNum, L) Then
                                MyOK = True
                                ' Exit For leaves only the line loop. The heat loop keeps running,
                                ' but MyOK is already True, so the participant still counts as
                                ' found.
                                Exit For
                            End If
                        Next L
                    Next HeatNum 'Heat Loop
                    If Not MyOK Then
                        strResponse = strResponse & TpiName(D) & " is not found in the draw for Session " & S & "." & vbCrLf
                        ThisOK = False
                    End If
                Next D
            Next S
        End If

        If ThisOK Then
            Draw_OK = True
        Else
            ' A single box lists every problem found, headed by Msg2, with Msg as the caption.
            gpMsgBox(Msg2 & strResponse, Msg, gpMsgBoxButtons.OK, gpMsgBoxIcon.Information, 1)
            Draw_OK = False
        End If
    End Function
    ''' <summary>
    ''' For each session, copies the drawn numbers and the slot text box names into 1-based arrays,
    ''' sorts both, and requires the sorted numbers to read exactly 1, 2, 3… up to TotNumTPIs. For
    ''' example, numbers 3,1,2 sort to 1,2,3 and pass, while 1,1,3 put 1 at position 2 and fail.
    ''' Failures in any session combine into one message.
    ''' </summary>
    Private Function NumberDraw_OK(ByRef TestNames As Boolean) As Boolean
        ' Test whether the numbers have been entered as required.
        ' If the Draw numbers are OK, then for Draw_X the 
        ' routine checks whether all the teams have been
        ' selected as required.

        If Comp.DrawMode = "NormalDraw" Or Comp.DrawMode = "Seeding" Then
            ' Only a warning. The numeric checks still run.
            MsgBox("Illegal call to DrawOK. This is a Normal/Seeding Number!")
        End If

        Dim ThisOK As Boolean = True
        Dim NameOK As Boolean = True
        Dim JJ, i As Integer

        ' Index 0 keeps its default value (0, or Nothing for the names). Because drawn numbers are
        ' at least 1, it sorts to the front and leaves positions 1 onward to compare.
        Dim MyUnitDrawNumber(TotNumTPIs()) As Integer
        Dim MyTpiName(TotNumTPIs()) As String

        For i = 1 To NumSessions
            JJ = 0
            For H As Integer = 1 To NumHeats(i)
                For L As Integer = 1 To NumLines(i, H)
                    JJ += 1
                    ' GPC_StrToInt turns each stored number into an Integer before sorting, so the
                    ' comparison below is numeric rather than textual.
                    MyUnitDrawNumber(JJ) = GPC_StrToInt(CStr(DrawNumber(i, H, L)))
                    MyTpiName(JJ) = tbox2_DrawName(cKey(i, H, L)).Text
                Next L
            Next H

            ' Both arrays are sorted independently. After this, position L no longer refers to the
            ' same slot in the two arrays, and the name check compares the sorted names with
            ' PartisipantName one position at a time.
            Array.Sort(MyUnitDrawNumber)
            Array.Sort(MyTpiName)

            For L As Integer = 1 To TotNumTPIs()
                If IsNumeric(LTrim(CStr(MyUnitDrawNumber(L)))) Then
                    If L <> CInt(LTrim(RTrim(CStr(MyUnitDrawNumber(L))))) Then
                        ThisOK = False
                    End If
                Else
                    ThisOK = False
                End If
                ' TestNames is read and never changed here. Callers pass False when names are not
                ' expected yet.
                If TestNames Then
                    If PartisipantName(L) <> MyTpiName(L) Then NameOK = False
                End If
            Next
        Next i

        If Not ThisOK Then
            MsgBox("The Numeric Draw is incorrect. Please verify.", MsgBoxStyle.Information, "IMGA Draw Information")
        End If

        If TestNames Then
            If Not NameOK Then
                MsgBox("Please note that the Team/Pair/individual riders names have not yet been associated in with its drawn number.", MsgBoxStyle.Information, "IMGA Draw Information")
            End If
        End If

        NumberDraw_OK = ThisOK
    End Function

    Private Sub tmr_NewDrawCompleted_Tick(sender As Object, e As EventArgs)
    End Sub

#End Region
#End Region

    Private Sub ProcessUserInputSelectDrawOLD()
    End Sub
    Private Sub LoadSelectedSavedDraw9()
    End Sub
#End Region

#Region "Procedures: Set/Mixing a single Session Heat"
    Private Sub Prosess1Session1Heat(ByRef tmpSession As Integer(,))
    End Sub

    Private Sub ProcessUserInputProsess1Session1HeatOLD()
    End Sub


#End Region

    Private Sub ProcessUserInputMixSeedingOLD()
    End Sub

    ''' <summary>
    ''' Rearranges only a draw that passes Draw_OK, which shows its own list of problems before this
    ''' message. The competition file is written whether or not anything changed.
    ''' </summary>
    Private Sub btn_Rearrange_Click(sender As Object, e As EventArgs) Handles btn_Rearrange.Click

        If Draw_OK() Then
            Sequense_Draw()
        Else
            MsgBox("The Draw displayed is invalid and can not be rearranged. Please correct and try again.")
        End If
        WriteCompFile(sp_CompFileName)
        pnl_FormData.Focus()
    End Sub

    ''' <summary>
    ''' Uses the same gate chain as a new draw but without the critical-action question, because
    ''' drawn numbers are kept and only names are filled in. The dictionary is keyed by session 1's
    ''' drawn numbers, so those must be unique: Add throws on a duplicate key. Every later session's
    ''' numbers must also be among the keys, or the lookup below throws.
    ''' </summary>
    Private Sub btn_AllocateNames_Click(sender As Object, e As EventArgs) Handles btn_AllocateNames.Click

        Dim UserDialogResult As New DialogResult
        Dim closeRace As Boolean = False
        Dim closeTpi As Boolean = False
        Dim closeDraw As Boolean = False
        Dim closeFinals As Boolean = False
        Dim closeOss As Boolean = False
        Dim closeSigns As Boolean = False
        Dim closeWorkers As Boolean = False
        Dim closeTimeArena As Boolean = False
        Dim dropRace As Boolean = False
        Dim dropTpi As Boolean = False
        Dim dropDraw As Boolean = False
        Dim dropFinals As Boolean = False
        Dim dropOss As Boolean = False
        Dim dropSigns As Boolean = False
        Dim dropWorkers As Boolean = False
        Dim dropTimeArena As Boolean = False
        Dim bringForwardToOss As Boolean = False
        Dim AllText As String() = New String(sp_TotNumFormsInSlot) {}
        Dim FormHeading As String = "Allocate Names to the Numbers (IMGA Draw)"

        If PreFormsClosed(1) Then
            PreFormsClosedMsg()
            UserDialogResult = DialogResult.Cancel
        End If

        If UserDialogResult <> DialogResult.Cancel Then
            If FormIsSaved(6) Then ' Online Score Sheet for Real Games
                closeOss = True
                dropOss = True
                AllText(6) = "Bringing forward updates to the Online Score Sheets is currently not supported."
            End If
            If FormIsSaved(14) Then ' Online Score Sheet for Eliminator
                closeTimeArena = True
            End If

            If dropRace Or dropTpi Or dropDraw Or dropFinals Or dropOss Then
                Dim SaveConfirmX As frm_SaveConfirm1a
                SaveConfirmX = New frm_SaveConfirm1a(Me.Name, dropRace, dropTpi, dropDraw, dropFinals, dropOss, AllText) 'Open SaveAll Form
                UserDialogResult = SaveConfirmX.ShowDialog()
                SaveConfirmX.Dispose()
            End If
        End If

        If UserDialogResult <> DialogResult.Cancel Then

            ' SortedDictionary keeps the entries in ascending drawn-number order for the
            ' allocation dialog.
            Dim openWith As New SortedDictionary(Of Integer, String)
            With openWith
                For H As Integer = 1 To NumHeats(1)
                    For L As Integer = 1 To NumLines(1, H)
                        openWith.Add(DrawNumber(1, H, L), Draw(1, H, L))
                    Next L
                Next H
            End With

            ' The loop below reads names back from openWith itself, so it depends on the dialog
            ' updating this same dictionary instance.
            Dim NumberDrawAlloc As New frm_NumDrawAlloc(openWith)
            ' Use ShowDialog to make the form show in modal behaviour.
            If NumberDrawAlloc.ShowDialog() = Windows.Forms.DialogResult.OK Then

                For Session As Integer = 1 To NumSessions
                    For Heat As Integer = 1 To NumHeats(Session)
                        For Line As Integer = 1 To NumLines(Session, Heat)
                            ' Every session takes the name that belongs to its slot's drawn
                            ' number. For example, if number 4 was given to a team, every slot
                            ' drawn 4 in any session gets that team.
                            Draw(Session, Heat, Line) = openWith(DrawNumber(Session, Heat, Line))
                            ' UnitDrawNumber is keyed by name and filled from session 1 only.
                            ' Empty names are skipped, so numbers not yet allocated leave no
                            ' entry.
                            If Session = 1 Then
                                If Not String.IsNullOrEmpty(Draw(1, Heat, Line)) Then
                                    UnitDrawNumber(Draw(1, Heat, Line)) = CStr(DrawNumber(Session, Heat, Line))
                                End If
                            End If
                        Next Line
                    Next Heat
                Next Session

            End If
            ' Disposed on both OK and Cancel. The redisplay and the persistence below still run
            ' after a cancelled allocation, because UserDialogResult comes from the earlier gates.
            NumberDrawAlloc.Dispose()
            ReDisplayDraw()

        End If

        If UserDialogResult <> DialogResult.Cancel Then
            ReleaseOpenForms1(Me.Name, 1, closeRace, closeTpi, closeDraw, closeFinals, closeOss, closeSigns, closeWorkers, closeTimeArena)
            ReleaseOpenForms2(Me.Name, 1, dropRace, dropTpi, dropDraw, dropFinals, dropOss, dropSigns, dropWorkers, dropTimeArena)
        End If

        If UserDialogResult <> DialogResult.Cancel Then
            If bringForwardToOss Then
                BringForewardChangesToOSS()
            End If
        End If

        If UserDialogResult <> DialogResult.Cancel Then
            VerifyData()
            EnableDisableControls2()

            F0.UpdateMainMenuItems9()
            WriteCompFile(sp_CompFileName)
            DumpSnapShotFormInfo("DeleteAll") ' "Draw" alone is not enough! btn_CreateDrawStandard_Click() can change many different Grids, but all Grids are deleted with "Draw". 
            DumpNewUserInputControlInfoDraw("AFTER")
        End If
        UA.AddNewUserActivity(FormHeading, UserDialogResult)

        pnl_FormData.Focus()

    End Sub
    Private Sub btn_AllocateNames_ClickOLD2(sender As Object, e As EventArgs)
    End Sub
    Private Sub btn_AllocateNames_Click_OLD(sender As Object, e As EventArgs)
    End Sub

    ''' <summary>
    ''' Each of the three flags is True only while ProcessUserInputDrawMode runs for its own button
    ''' and is reset right after the call.
    ''' </summary>
    Private rbtn_DrawModeNormalDraw_ExecuteCode2 As Boolean
    Private rbtn_DrawModeSeeding_ExecuteCode2 As Boolean
    Private rbtn_DrawModeIMGADraw_ExecuteCode2 As Boolean
    Private rbtnArrowPressedMsg As Boolean
    ''' <summary>
    ''' The chosen mode comes from the button's AccessibleName. Clicking the mode that is already
    ''' active does nothing except set rbtnArrowPressedMsg.
    ''' </summary>
    Private Sub rbtn_DrawMode_MouseClick(sender As Object, e As EventArgs) Handles rbtn_DrawModeIMGADraw.MouseClick, rbtn_DrawModeSeeding.MouseClick, rbtn_DrawModeNormalDraw.MouseClick
        Dim rbtnDrawModeValue As String = CType(sender, RadioButton).AccessibleName
        If rbtnDrawModeValue <> Comp.DrawMode Then
            rbtn_DrawModeNormalDraw_ExecuteCode2 = False
            rbtn_DrawModeSeeding_ExecuteCode2 = False
            rbtn_DrawModeIMGADraw_ExecuteCode2 = False
            ' All three flags are cleared before the Select, so at most one is True during the
            ' call.
            Select Case rbtnDrawModeValue
                Case "NormalDraw"
                    rbtn_DrawModeNormalDraw_ExecuteCode2 = True
                    ProcessUserInputDrawMode("N")
                    rbtn_DrawModeNormalDraw_ExecuteCode2 = False
                Case "Seeding"
                    rbtn_DrawModeSeeding_ExecuteCode2 = True
                    ProcessUserInputDrawMode("S")
                    rbtn_DrawModeSeeding_ExecuteCode2 = False
                Case "IMGADraw"
                    rbtn_DrawModeIMGADraw_ExecuteCode2 = True
                    ProcessUserInputDrawMode("I")
                    rbtn_DrawModeIMGADraw_ExecuteCode2 = False
            End Select
        End If
        rbtnArrowPressedMsg = True
    End Sub

    ''' <summary>
    ''' Arrow keys never change the mode here; they only trigger the arrow-key message while
    ''' rbtnArrowPressedMsg is True. Space or Enter applies the focused button's mode. Unlike a
    ''' click, rbtnArrowPressedMsg is set only when the mode actually differs.
    ''' </summary>
    Private Sub rbtn_DrawMode_PreviewKeyDown(sender As Object, e As PreviewKeyDownEventArgs) Handles rbtn_DrawModeIMGADraw.PreviewKeyDown, rbtn_DrawModeSeeding.PreviewKeyDown, rbtn_DrawModeNormalDraw.PreviewKeyDown
        Dim rbtnDrawModeValue As String = CType(sender, RadioButton).AccessibleName
        If e.KeyCode = Keys.Up Or e.KeyCode = Keys.Down Or e.KeyCode = Keys.Left Or e.KeyCode = Keys.Right Then
            If rbtnArrowPressedMsg = True Then
                RadioButtonArrowKeyMessage(rbtnArrowPressedMsg)
            End If
        ElseIf e.KeyCode = Keys.Space Or e.KeyCode = Keys.Enter Then
            If rbtnDrawModeValue <> Comp.DrawMode Then
                rbtn_DrawModeNormalDraw_ExecuteCode2 = False
                rbtn_DrawModeSeeding_ExecuteCode2 = False
                rbtn_DrawModeIMGADraw_ExecuteCode2 = False
                Select Case rbtnDrawModeValue
                    Case "NormalDraw"
                        rbtn_DrawModeNormalDraw_ExecuteCode2 = True
                        ProcessUserInputDrawMode("N")
                        rbtn_DrawModeNormalDraw_ExecuteCode2 = False
                    Case "Seeding"
                        rbtn_DrawModeSeeding_ExecuteCode2 = True
                        ProcessUserInputDrawMode("S")
                        rbtn_DrawModeSeeding_ExecuteCode2 = False
                    Case "IMGADraw"
                        rbtn_DrawModeIMGADraw_ExecuteCode2 = True
                        ProcessUserInputDrawMode("I")
                        rbtn_DrawModeIMGADraw_ExecuteCode2 = False
                End Select
                rbtnArrowPressedMsg = True
            End If
        End If
    End Sub

#Region "Draw: Draw Mode"

    ''' <summary>
    ''' Driver: Purpose is the specify the draw mode for the next draw is to be
    ''' </summary>
    ''' <param name="cX">The current Select 'Radio Button' slection</param>
    Private Sub ProcessUserInputDrawMode(cX As String)
        'cX = (N)ormal Draw, (S)eeding Mode or (I)MGA Draw

        If cX <> "N" And cX <> "S" And cX <> "I" Then
            MsgBox("Internal Error! Invalid Session Type = " & cX)
            Exit Sub
        End If

        Dim UserDialogResult As New DialogResult
        Dim closeRace As Boolean = False
        Dim closeTpi As Boolean = False
        Dim closeDraw As Boolean = False
        Dim closeFinals As Boolean = False
        Dim closeOss As Boolean = False
        Dim closeSigns As Boolean = False
        Dim closeWorkers As Boolean = False
        Dim closeTimeArena As Boolean = False
        Dim dropRace As Boolean = False
        Dim dropTpi As Boolean = False
        Dim dropDraw As Boolean = False
        Dim dropFinals As Boolean = False
        Dim dropOss As Boolean = False
        Dim dropSigns As Boolean = False
        Dim dropWorkers As Boolean = False
        Dim dropTimeArena As Boolean = False
        Dim bringForwardToOss As Boolean = False
        Dim AllText As String() = New String(sp_TotNumFormsInSlot) {}
        Dim FormHeading As String = "Updating the Draw Mode"

        If PreFormsClosed(1) Then
            PreFormsClosedMsg()
            UserDialogResult = DialogResult.Cancel
        End If

        If UserDialogResult <> DialogResult.Cancel Then
            If DrawIsNotEmpty() Then
                Dim FormName As String = "Critical Action"
                Dim Msg As String = "This action is critical and cannot be reverted! Proceed?" & vbCrLf & vbCrLf
                Dim Msg2 As String = "The current Draw (if any) will be deleted and must be recreated from scratch."
                UserDialogResult = gpMsgBox(Msg & Msg2, FormName, gpMsgBoxButtons.OKCancel, gpMsgBoxIcon.Warning, 1)
            End If
        End If

        If UserDialogResult <> DialogResult.Cancel Then
            If FormIsSaved(6) Then ' Online Score Sheet for Real Games
                closeOss = True
                dropOss = True
                AllText(6) = "Bringing forward updates to the Online Score Sheets is currently not supported."
            End If
            If FormIsSaved(14) Then ' Online Score Sheet for Eliminator
                closeTimeArena = True
            End If

            If dropRace Or dropTpi Or dropDraw Or dropFinals Or dropOss Then
                Dim SaveConfirmX As frm_SaveConfirm1a
                SaveConfirmX = New frm_SaveConfirm1a(Me.Name, dropRace, dropTpi, dropDraw, dropFinals, dropOss, AllText) 'Open SaveAll Form
                UserDialogResult = SaveConfirmX.ShowDialog()
                SaveConfirmX.Dispose()
            End If
        End If

        ' On cancel, the radio button matching the stored Comp.DrawMode is checked again, so the
        ' display does not show a mode that was never applied.
        If UserDialogResult = DialogResult.Cancel Then
            If Comp.DrawMode = "NormalDraw" Then
                rbtn_DrawModeNormalDraw.Checked = True
            ElseIf Comp.DrawMode = "Seeding" Then
                rbtn_DrawModeSeeding.Checked = True
            ElseIf Comp.DrawMode = "IMGADraw" Then
                rbtn_DrawModeIMGADraw.Checked = True
            End If
        End If

        If UserDialogResult <> DialogResult.Cancel Then

            'Clear out the old draw data and DrawNumber for resetup
            ClearDict("Draw")
            ClearDict("DrawNumber")

            If rbtn_DrawModeNormalDraw.Checked Then
                Comp.DrawMode = "NormalDraw"
            ElseIf rbtn_DrawModeSeeding.Checked Then
                Comp.DrawMode = "Seeding"
            ElseIf rbtn_DrawModeIMGADraw.Checked Then
                Comp.DrawMode = "IMGADraw"
            Else
                MsgBox("Internal Error")
            End If


            ' Order matters: the mode is set first, and then the Create Draw button text, the draw
            ' grid and the enabled state are rebuilt from it.
            ConfigureCreateDrawButtonText()
            ReDisplayDraw()
            EnableDisableControls2()

        End If

        If UserDialogResult <> DialogResult.Cancel Then
            ReleaseOpenForms1(Me.Name, 1, closeRace, closeTpi, closeDraw, closeFinals, closeOss, closeSigns, closeWorkers, closeTimeArena)
            ReleaseOpenForms2(Me.Name, 1, dropRace, dropTpi, dropDraw, dropFinals, dropOss, dropSigns, dropWorkers, dropTimeArena)
        End If

        If UserDialogResult <> DialogResult.Cancel Then
            If bringForwardToOss Then
                BringForewardChangesToOSS()
            End If
        End If

        If UserDialogResult <> DialogResult.Cancel Then
            VerifyData()
            EnableDisableControls2()

            F0.UpdateMainMenuItems9()
            WriteCompFile(sp_CompFileName)
            ' DumpControlCoordinates is called only in this procedure, after the mode change has
            ' rebuilt the grid.
            DumpControlCoordinates()
            DumpSnapShotFormInfo("DeleteAll") ' "Draw" alone is not enough! btn_CreateDrawStandard_Click() can change many different Grids, but all Grids are deleted with "Draw". 
            DumpNewUserInputControlInfoDraw("AFTER")
        End If
        UA.AddNewUserActivity(FormHeading, UserDialogResult)
        pnl_FormData.Focus()
    End Sub
    Private Sub ProcessUserInputDrawModeOLD(cX As String)
    End Sub
#End Region

#End Region

#Region "Simple Functions Providing Common Code to be part of try the Riptide Theortecly resolved though very few bugs still observed at the Tilts not covern the entire text and the mower over and cursor forms of information still bugy and strange!"
#Region "Common Data Input Controls Functions"

    Public Sub CommonHandler_tbox_DrawNumber_MouseDown(sender As Object, e As MouseEventArgs)
        If PreFormsClosed(1) Then PreFormsClosedMsg() : Exit Sub
        Dim NameParts() As String = DirectCast(sender, System.Windows.Forms.TextBox).Name.Split("."c)
        Dim PLL As Integer = CInt(NameParts(0))
        Dim Pos As Integer = CInt(NameParts(1))
        Dim Line As Integer = CInt(NameParts(2))

        ExecuteCode.TboxDrawNumber(PLL & "." & Pos & "." & Line) = True
    End Sub

    Private Sub CommonHandler_tbox_DrawNumber_KeyPress(sender As Object, e As KeyPressEventArgs)
        ' While pre-forms are open, the keystroke is discarded by clearing KeyChar before leaving.
        If PreFormsClosed(1) Then PreFormsClosedMsg() : e.KeyChar = Nothing : Exit Sub
        Dim NameParts() As String = DirectCast(sender, System.Windows.Forms.TextBox).Name.Split("."c)
        Dim PLL As Integer = CInt(NameParts(0))
        Dim Pos As Integer = CInt(NameParts(1))
        Dim Line As Integer = CInt(NameParts(2))

        ' Digits 0–9 (codes 48–57) and control codes 0–8, such as Backspace (8), pass. Every other
        ' key is swallowed with a message, including Enter (13), a minus sign or a decimal point.
        If (e.KeyChar < Chr(48) Or e.KeyChar > Chr(57)) And e.KeyChar > Chr(8) Then ' Numbers [0]...[9] and control keys only
            e.KeyChar = Nothing
            gpMsgBox("Only Numbers are valied for the IMGA Draw Numbers." & vbCrLf & vbCrLf & "The value you entered in" & vbCrLf & vbCrLf & "Session " & PLL & ", Heat " & Pos & ", Line " & Line & "." & vbCrLf & vbCrLf & "is not a number." & vbCrLf & vbCrLf & "The value will be reset to it’s initial value.", "Only Numbers Allowed", gpMsgBoxButtons.OK, gpMsgBoxIcon.Information, 1)
        Else
            ' Only an accepted key marks the box as edited, so Leave processes it.
            ExecuteCode.TboxDrawNumber(PLL & "." & Pos & "." & Line) = True
        End If
    End Sub

    ''' <summary>
    ''' Acts only on a box flagged by a click or an accepted key, and clears the flag first so the
    ''' same edit is not processed twice. ProcessUserInputDrawNumberName runs only when Val of the
    ''' text differs from the stored DrawNumber. For example, "7" over a stored 7 does nothing,
    ''' while "8" over 7 is processed.
    ''' </summary>
    Public Sub CommonHandler_tbox_DrawNumber_Leave(Sender As Object, e As EventArgs)
        Dim NameParts() As String = DirectCast(Sender, System.Windows.Forms.TextBox).Name.Split("."c)
        Dim PLL As Integer = CInt(NameParts(0))
        Dim Pos As Integer = CInt(NameParts(1))
        Dim Line As Integer = CInt(NameParts(2))

        If ExecuteCode.TboxDrawNumber(PLL & "." & Pos & "." & Line) = True Then
            ExecuteCode.TboxDrawNumber(PLL & "." & Pos & "." & Line) = False

            'Validation of the drawn number with the name for this number being set!

            If Val(tbox2_DrawNumber(cKey(PLL, Pos, Line)).Text) <> DrawNumber(PLL, Pos, Line) Then
                ProcessUserInputDrawNumberName("Number", PLL, Pos, Line)
            End If

        End If
    End Sub
#End Region
#End Region
End Class
