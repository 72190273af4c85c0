Option Strict Off

Partial Public Class frm_Draw
    Inherits System.Windows.Forms.Form

    Private AddingSavedDrawToScreen As Boolean
    Private Partisipant As Integer


    Private Sub CommonHandler_btn_MoveLine_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim Bits() As String = CType(sender, System.Windows.Forms.Button).Name.Split(".")
        Dim CS As Integer = CInt(Bits(0))
        Dim CH As Integer = CInt(Bits(1))
        Dim CL As Integer = CInt(Bits(2))


        Dim Reply As System.Windows.Forms.DialogResult = DialogResult.None
        Dim ChangesMade As Boolean = False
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
        Dim PromptUser2(sp_TotNumFormsInSlot) As String
        Dim mHstryUserInput As String = "Move a Line in the Draw"

        ': Add Control Specific Declarations here
        Dim SelectedValues(2) As Integer


        ' Every step below is skipped once Reply is Cancel. This check and each dialog can set it.
        If PreFormsClosed(1) = True Then
            PreFormsClosedMsg()
            Reply = Windows.Forms.DialogResult.Cancel
        End If

        If (Reply <> Windows.Forms.DialogResult.Cancel) Then

            ' The heat count comes from session 1, while the line counts come from session CS.
            Dim cNumHeats As Integer = Comp.NumHeats(1)
            Dim cNumLines(Comp.NumHeats(1)) As Integer
            For lcH As Integer = 1 To Comp.NumHeats(1)
                cNumLines(lcH) = Comp.NumLines(CS, lcH)
            Next

            ' The dialog fills SelectedValues: (1) is the destination heat and (2) the destination
            ' line. Index 0 is not used.
            Dim frm_DrawNewLine1 As New frm_DrawNewLine(SelectedValues, CS, CH, CL, cNumHeats, cNumLines)

            Reply = frm_DrawNewLine1.ShowDialog()
            frm_DrawNewLine1.Dispose()
        End If


        ' Check if the Updates must be brought forward to succeeding or preceeding Forms for this Session
        '================================================================================================


        If (Reply <> Windows.Forms.DialogResult.Cancel) Then
            ' A saved form 6 sets closeOss and dropOss. dropOss is what raises the confirmation below,
            ' with the message at PromptUser2(6). A saved form 14 sets closeTimeArena, which affects only
            ' the release step and asks nothing.
            If Comp.FormIsSaved(6) = True Then
                closeOss = True
                dropOss = True
                PromptUser2(6) = "Bringing forward updates to the Online Score Sheets is currently not supported."
            End If
            If Comp.FormIsSaved(14) = True Then
                closeTimeArena = True
            End If

            ' dropRace to dropFinals are never set in this handler, so only dropOss opens the
            ' confirmation, and a Cancel there stops the move.
            If dropRace = True Or dropTpi = True _
            Or dropDraw = True Or dropFinals = True Or dropOss = True Then
                Dim frm_SaveConfirm1a1 As New frm_SaveConfirm1a(Me.Name, dropRace, dropTpi, dropDraw, dropFinals, dropOss, PromptUser2)
                Reply = frm_SaveConfirm1a1.ShowDialog()
                frm_SaveConfirm1a1.Dispose()
            End If
        End If


        If (Reply <> Windows.Forms.DialogResult.Cancel) Then
            ' The draw changes only after every confirmation has passed.
            MoveLine(CS, CH, CL, SelectedValues)
            ReDisplayDraw()
        End If


        ' Release all other Forms for the same Session
        '=============================================

        If (Reply <> Windows.Forms.DialogResult.Cancel) Then
            ReleaseOpenForms1(Me.Name, 1, closeRace, closeTpi, closeDraw, closeFinals, closeOss, closeSigns, closeWorkers, closeTimeArena)
            ReleaseOpenForms2(Me.Name, 1, dropRace, dropTpi, dropDraw, dropFinals, dropOss, dropSigns, dropWorkers, dropTimeArena)
        End If


        ' Bring forward the changes to the Current Form in the Session
        '==============================================================

        If (Reply <> Windows.Forms.DialogResult.Cancel) Then
            If ChangesMade = True Then
                BringForewardChangesToOSS()
            End If
        End If


        ' Finish un-doing anything done to the Form
        '==========================================

        If (Reply <> Windows.Forms.DialogResult.Cancel) Then
            VerifyData()
            EnableDisableControls2()
            F0.UpdateMainMenuItems9()
            ' The competition file is written after validation and the menu update, so the saved
            ' state is the one just shown.
            WriteCompFile(sp_CompFileName)
            DumpControlCoordinates()
            DumpSnapShotFormInfo("MoveLine")
            DumpNewUserInputControlInfoDraw("AFTER")
        End If

        ' Create the New History Line into the object
        '============================================

        UA.AddNewUserActivity(mHstryUserInput, Reply)
        ' The activity line above is added even after a cancel, with Cancel as the result.
        pnl_FormData.Focus()

    End Sub

    ''' <summary>
    ''' Moves the participant at line cL of heat cH in session cS to the heat and line in
    ''' tmp_SelectedValues(1) and (2), and shifts the other lines so every heat stays without gaps.
    ''' The work is done on the copies in All and All_DrawNumber, which are written back to Comp
    ''' only at the end. DrawNumber is touched only in IMGADraw mode.
    ''' </summary>
    Private Sub MoveLine(ByVal cS As Integer, ByVal cH As Integer, ByVal cL As Integer, ByVal tmp_SelectedValues() As Integer)
        ' Always follow what else happens with the Whole Draw, i.e. ReDrawDraw() or whatever before entering this method, no matter if new or de-sel


        ' Declare all Used Variables
        '===========================

        Dim cH1 As Integer
        Dim cL1, cL2, cLine As Integer
        Dim SourceSameAsDest As Boolean = False
        Dim strTemp, strTemp2 As String

        ' Intialize Variables
        '====================

        Dim cSrcHeat As Integer
        Dim cSrcLine As Integer
        Dim cDstHeat As Integer
        Dim cDstLine As Integer
        ' Both branches set the same source and destination. Only SourceSameAsDest differs, and it
        ' decides whether the heat line counts change.
        If cH <> tmp_SelectedValues(1) Then
            cSrcHeat = cH
            cDstHeat = tmp_SelectedValues(1)
            cSrcLine = cL
            cDstLine = tmp_SelectedValues(2)
        Else
            SourceSameAsDest = True
            cSrcHeat = cH
            cDstHeat = tmp_SelectedValues(1)
            cSrcLine = cL
            cDstLine = tmp_SelectedValues(2)
        End If
        Dim cHLastLine As Integer
        Dim cHLindx As Integer
        Dim cH_HistFirstLin(Comp.NumHeats(1)) As Integer
        Dim cH_HistLastLine(Comp.NumHeats(1)) As Integer
        ' All holds DrawNumber values (IMGADraw mode only) and All_DrawNumber holds Draw values.
        ' Both have one column beyond MaxNumLines because the destination shift writes line cL1 +
        ' 1, which for a full heat is MaxNumLines + 1.
        Dim All(Comp.NumHeats(1), Comp.MaxNumLines + 1) As String
        Dim All_DrawNumber(Comp.NumHeats(1), Comp.MaxNumLines + 1) As String


        ' RE-ARANGE THE NUMBERS IN THE HEATS
        '===================================


        ' Captures all current values of all labels involved and the index to the first item in the history list per heat
        '-----------------------------------------------------------------------------------------------------------------
        cHLindx = 0
        ' cHLindx numbers every line of every heat in one running sequence. cH_HistFirstLin(h) is
        ' the running number of heat h's first line, and cH_HistLastLine(h) ends up as the line
        ' count of heat h. With heat 1 of 4 lines and heat 2 of 3 lines, heat 2 starts at 5. So
        ' heat 1 gets 5 - 1 = 4 when heat 2 is entered, and the last heat gets 7 + 1 - 5 = 3 after
        ' the loop.
        cHLastLine = 1
        For cH1 = 1 To Comp.NumHeats(1)
            cL1 = 1
            cL2 = Comp.NumLines(cS, cH1)

            ' Capture all current values of all labels involved and the index to the first item in the history list per heat.
            '----------------------------------------------------------------------------------------------------------------
            For cLine = cL1 To cL2
                If Comp.DrawMode = "IMGADraw" Then
                    All(cH1, cLine) = Comp.DrawNumber(cS, cH1, cLine)
                End If
                All_DrawNumber(cH1, cLine) = Comp.Draw(cS, cH1, cLine)

                cHLindx += 1
                If cLine = 1 Then
                    cH_HistFirstLin(cH1) = cHLindx
                End If

                ' For each Heat after the first one
                If cH1 > cHLastLine Then

                    ' The first line of the current heat and the first line of the prior heat together determine the number of lines in the prior heat
                    cH_HistLastLine(cHLastLine) = cHLindx - cH_HistFirstLin(cHLastLine)
                    cHLastLine = cH1

                End If

                ' Capture the current value of the label for the selected participant.
                '---------------------------------------------------------------------
                If cH1 = cH And cLine = cL Then
                    ' GRAPHICAL
                    If Comp.DrawMode = "IMGADraw" Then
                        strTemp = All(cH1, cLine)
                    End If
                    ' The moved participant is copied out before any shifting, because the source
                    ' shift below overwrites its slot.
                    strTemp2 = All_DrawNumber(cH1, cLine)
                End If
            Next

        Next

        ' For the Last Heat
        '    the Total number of lines up to here and the first line of the last heat together determine the number of lines in the last heat
        cH_HistLastLine(cHLastLine) = cHLindx + 1 - cH_HistFirstLin(cHLastLine)

        ' Re-arange all Heats
        '====================

        For cH1 = 1 To Comp.NumHeats(1)

            ' Re-Arange the Participant in the Source Heat
            If cH1 = cSrcHeat Then
                For cL1 = cSrcLine To cH_HistLastLine(cH1) - 1
                    If Comp.DrawMode = "IMGADraw" Then
                        All(cH1, cL1) = All(cH1, cL1 + 1)
                    End If
                    All_DrawNumber(cH1, cL1) = All_DrawNumber(cH1, cL1 + 1)
                Next
                If Comp.DrawMode = "IMGADraw" Then
                    All(cH1, cH_HistLastLine(cH1)) = ""
                End If
                All_DrawNumber(cH1, cH_HistLastLine(cH1)) = ""
                ' Reduce the Number of Particpants with one in the Current Source Heat, if the Destination Heat is Different
                If SourceSameAsDest = False Then
                    ' Line counts change only when the participant leaves for another heat. A move
                    ' within one heat keeps the count.
                    Comp.NumLines(cS, cSrcHeat) = Comp.NumLines(cS, cSrcHeat) - 1
                End If
            End If

            ' Re-Arange the Participant in the Destination Heat
            If cH1 = cDstHeat Then
                For cL1 = cH_HistLastLine(cH1) To cDstLine Step -1
                    If Comp.DrawMode = "IMGADraw" Then
                        All(cH1, cL1 + 1) = All(cH1, cL1)
                    End If
                    All_DrawNumber(cH1, cL1 + 1) = All_DrawNumber(cH1, cL1)
                Next
                If Comp.DrawMode = "IMGADraw" Then
                    All(cH1, cDstLine) = strTemp
                End If
                All_DrawNumber(cH1, cDstLine) = strTemp2
                ' Increase the Number of Particpants with one in the Current Destination Heat, if the Destination Heat is Different
                If SourceSameAsDest = False Then
                    Comp.NumLines(cS, cDstHeat) = Comp.NumLines(cS, cDstHeat) + 1
                End If
            End If

        Next


        ' Write all values back per heat.
        '----------------------------------------------------------------------------------------------------------------
        For cH1 = 1 To Comp.NumHeats(1)
            ' Write-back is bounded by the updated line counts, so the source heat is written one
            ' line shorter and the destination heat one line longer.
            For cL1 = 1 To Comp.NumLines(cS, cH1)
                If Comp.DrawMode = "IMGADraw" Then
                    Comp.DrawNumber(cS, cH1, cL1) = CInt(All(cH1, cL1))
                End If
                Comp.Draw(cS, cH1, cL1) = All_DrawNumber(cH1, cL1)
            Next
        Next


    End Sub

    Private Function MoveLine_OLD(ByVal cS As Integer, ByVal cH As Integer, ByVal cL As Integer) As System.Windows.Forms.DialogResult
    End Function

    Private Sub CommonHandler_btn_MoveLine_Click_OLD(ByVal sender As Object, ByVal e As System.EventArgs)
    End Sub

    ''' <summary>
    ''' The button name carries "session.heat". The dialog returns the destination heat in
    ''' SelectedValues(1).
    ''' </summary>
    Public Sub CommonHandler_btn_MoveHeat_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim Bits() As String = CType(sender, System.Windows.Forms.Button).Name.Split(".")
        Dim CS As Integer = CInt(Bits(0))
        Dim CH As Integer = CInt(Bits(1))


        Dim Reply As System.Windows.Forms.DialogResult = DialogResult.None
        Dim ChangesMade As Boolean = False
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
        Dim PromptUser2(sp_TotNumFormsInSlot) As String
        Dim mHstryUserInput As String = "Move a Heat in the Draw"

        ': Add Control Specific Declarations here
        Dim SelectedValues(1) As Integer


        If PreFormsClosed(1) = True Then
            PreFormsClosedMsg()
            Reply = Windows.Forms.DialogResult.Cancel
        End If

        If (Reply <> Windows.Forms.DialogResult.Cancel) Then

            Dim frm_DrawMoveHeat1 As New frm_DrawMoveHeat(SelectedValues, CS, CH, Comp.NumHeats(1))

            Reply = frm_DrawMoveHeat1.ShowDialog()
            frm_DrawMoveHeat1.Dispose()
        End If


        ' Check if the Updates must be brought forward to succeeding or preceeding Forms for this Session
        '================================================================================================


        If (Reply <> Windows.Forms.DialogResult.Cancel) Then
            If Comp.FormIsSaved(6) = True Then
                closeOss = True
                dropOss = True
                PromptUser2(6) = "Bringing forward updates to the Online Score Sheets is currently not supported."
            End If
            If Comp.FormIsSaved(14) = True Then
                closeTimeArena = True
            End If

            If dropRace = True Or dropTpi = True _
            Or dropDraw = True Or dropFinals = True Or dropOss = True Then
                Dim frm_SaveConfirm1a1 As New frm_SaveConfirm1a(Me.Name, dropRace, dropTpi, dropDraw, dropFinals, dropOss, PromptUser2)
                Reply = frm_SaveConfirm1a1.ShowDialog()
                frm_SaveConfirm1a1.Dispose()
            End If
        End If


        If (Reply <> Windows.Forms.DialogResult.Cancel) Then
            MoveHeat(CS, CH, SelectedValues)
            ReDisplayDraw()
        End If


        ' Release all other Forms for the same Session
        '=============================================

        If (Reply <> Windows.Forms.DialogResult.Cancel) Then
            ReleaseOpenForms1(Me.Name, 1, closeRace, closeTpi, closeDraw, closeFinals, closeOss, closeSigns, closeWorkers, closeTimeArena)
            ReleaseOpenForms2(Me.Name, 1, dropRace, dropTpi, dropDraw, dropFinals, dropOss, dropSigns, dropWorkers, dropTimeArena)
        End If


        ' Bring forward the changes to the Current Form in the Session
        '==============================================================

        If (Reply <> Windows.Forms.DialogResult.Cancel) Then
            If ChangesMade = True Then
                BringForewardChangesToOSS()
            End If
        End If


        ' Finish un-doing anything done to the Form
        '==========================================

        If (Reply <> Windows.Forms.DialogResult.Cancel) Then
            VerifyData()
            EnableDisableControls2()
            F0.UpdateMainMenuItems9()
            WriteCompFile(sp_CompFileName)
            DumpControlCoordinates()
            DumpSnapShotFormInfo("MoveHeat")
            DumpNewUserInputControlInfoDraw("AFTER")
        End If

        ' Create the New History Line into the object
        '============================================

        UA.AddNewUserActivity(mHstryUserInput, Reply)
        pnl_FormData.Focus()

    End Sub

    ''' <summary>
    ''' Moves heat cH of session cS to position tmp_SelectedValues(1) and shifts the heats in
    ''' between one place toward the freed position. With heats A, B, C, D, moving 1 to 3 gives B,
    ''' C, A, D, and moving 4 to 2 gives A, D, B, C. Moving a heat onto itself takes neither branch
    ''' and writes it back unchanged.
    ''' </summary>
    Private Sub MoveHeat(ByVal cS As Integer, ByVal cH As Integer, ByVal tmp_SelectedValues() As Integer)

        Dim cH1 As Integer
        Dim cL1, cLine As Integer

        ' REMOVE A SELECTED HEAT FROM ITS CURRENT POSITION
        '=================================================

        Dim cSrc_Heat As Integer = cH
        Dim cDst_Heat As Integer = tmp_SelectedValues(1)

        'Declare All Matrix
        '------------------
        Dim lcNumLines As Integer
        Dim AllDrawNumber(Comp.MaxNumLines) As String
        Dim All(Comp.MaxNumLines) As String

        ' Captures all current values of the heat to be moved.
        '-------------------------------------------------------------------------------------------------------------------------
        lcNumLines = Comp.NumLines(cS, cSrc_Heat)
        For cL1 = 1 To lcNumLines
            If Comp.DrawMode = "IMGADraw" Then
                AllDrawNumber(cL1) = Comp.DrawNumber(cS, cH, cL1)
            End If
            All(cL1) = Comp.Draw(cS, cH, cL1)
        Next


        ' Re-arange all Heats
        '====================

        ' Move the Heats between the Source and the Destination Heat one Heat up or down
        '-------------------------------------------------------------------

        'Re-Arange the Heats between the Source and Destination Heat 
        '----------------------------------------------------
        If (cSrc_Heat < cDst_Heat) Then
            ' Ascending order, so each heat takes the content of the next one before that one is
            ' overwritten.
            For cH1 = cSrc_Heat To (cDst_Heat - 1)

                ' Blank all elements in the current heat
                For cL1 = 1 To Comp.NumLines(cS, cH1)
                    ' Blanking up to the old count clears the lines that the incoming heat does
                    ' not fill when it has fewer lines.
                    Comp.Draw(cS, cH1, cL1) = Nothing
                    If Comp.DrawMode = "IMGADraw" Then
                        Comp.DrawNumber(cS, cH1, cL1) = 0
                    End If
                Next
                'Copy up elements in Comp from the current+1 heat to the current heat
                Comp.NumLines(cS, cH1) = Comp.NumLines(cS, cH1 + 1)
                Comp.NumLines(cS, cH1) = Comp.NumLines(cS, cH1 + 1)
                For cL1 = 1 To Comp.NumLines(cS, cH1 + 1)
                    Comp.Draw(cS, cH1, cL1) = Comp.Draw(cS, cH1 + 1, cL1)
                    If Comp.DrawMode = "IMGADraw" Then
                        Comp.DrawNumber(cS, cH1, cL1) = Comp.DrawNumber(cS, cH1 + 1, cL1)
                    End If
                Next
            Next

        ElseIf (cSrc_Heat > cDst_Heat) Then
            ' Descending order for the same reason when the heat moves to a lower number.
            For cH1 = cSrc_Heat To (cDst_Heat + 1) Step -1

                ' Blank all elements in the current heat
                For cL1 = 1 To Comp.NumLines(cS, cH1)
                    Comp.Draw(cS, cH1, cL1) = Nothing
                    If Comp.DrawMode = "IMGADraw" Then
                        Comp.DrawNumber(cS, cH1, cL1) = 0
                    End If
                Next
                'Copy down elements in Comp from the current-1 heat to the current heat
                Comp.NumLines(cS, cH1) = Comp.NumLines(cS, cH1 - 1)
                Comp.NumLines(cS, cH1) = Comp.NumLines(cS, cH1 - 1)
                For cL1 = 1 To Comp.NumLines(cS, cH1 - 1)
                    Comp.Draw(cS, cH1, cL1) = Comp.Draw(cS, cH1 - 1, cL1)
                    If Comp.DrawMode = "IMGADraw" Then
                        Comp.DrawNumber(cS, cH1, cL1) = Comp.DrawNumber(cS, cH1 - 1, cL1)
                    End If
                Next


            Next

        End If


        'Move the actual heat to be moved back into the Comp Dictionaries from All().
        Comp.NumLines(cS, cDst_Heat) = lcNumLines
        ' The destination position takes the saved heat together with its own line count.
        For cLine = 1 To lcNumLines
            Comp.Draw(cS, cDst_Heat, cLine) = All(cLine)
            If Comp.DrawMode = "IMGADraw" Then
                Comp.DrawNumber(cS, cDst_Heat, cLine) = CInt(AllDrawNumber(cLine))
            End If
        Next


    End Sub

    Private Function MoveHeat_OLD(ByVal cS As Integer, ByVal cH As Integer) As System.Windows.Forms.DialogResult
    End Function

    Public Sub CommonHandler_btn_MoveHeat_Click_OLD(ByVal sender As Object, ByVal e As System.EventArgs)
    End Sub

    Private Sub btn_DeleteAll_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_DeleteAll.Click

        'Ask for confirmation
        '====================


        Dim Reply As System.Windows.Forms.DialogResult = DialogResult.None
        Dim ChangesMade As Boolean = False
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
        Dim PromptUser2(sp_TotNumFormsInSlot) As String
        Dim mHstryUserInput As String = "Delete the Draw"


        If PreFormsClosed(1) = True Then
            PreFormsClosedMsg()
            Reply = Windows.Forms.DialogResult.Cancel
        End If
        If (Reply <> Windows.Forms.DialogResult.Cancel) Then
            Reply = gpMsgBox("This action is critical and cannot be reverted! Proceed?" & vbNewLine & vbNewLine & _
                             "The current Draw will be deleted and must be recreated from scratch.", _
                             "Critical Action", gpMsgBoxButtons.OKCancel, gpMsgBoxIcon.Warning, 1)
        End If


        ' Check if the Updates must be brought forward to succeeding or preceeding Forms for this Session
        '================================================================================================

        If (Reply <> Windows.Forms.DialogResult.Cancel) Then
            ' Deleting the draw affects forms 5 and 6. dropFinals and dropOss raise the confirmation with
            ' the messages at PromptUser2(5) and (6).
            If Comp.FormIsSaved(5) = True Then
                closeFinals = True
                dropFinals = True
                PromptUser2(5) = "When the Draw is Deleted then the (Semi-)Final Configuration must also be Deleted"
            End If
            If Comp.FormIsSaved(6) = True Then
                closeOss = True
                dropOss = True
                PromptUser2(6) = "When the Draw is Deleted then the Online Score Sheets must also be Deleted"
            End If
            If Comp.FormIsSaved(14) = True Then
                closeTimeArena = True
            End If

            If dropRace = True Or dropTpi = True _
            Or dropDraw = True Or dropFinals = True Or dropOss = True Then
                Dim frm_SaveConfirm1a1 As New frm_SaveConfirm1a(Me.Name, dropRace, dropTpi, dropDraw, dropFinals, dropOss, PromptUser2)
                Reply = frm_SaveConfirm1a1.ShowDialog()
                frm_SaveConfirm1a1.Dispose()
            End If
        End If


        If (Reply <> Windows.Forms.DialogResult.Cancel) Then
            ' Clear the current Draw
            '=======================

            If Comp.DrawMode = "IMGADraw" Then
                ' The IMGADraw progress count is reset both in this form and in Comp, so a new
                ' draw starts from zero.
                lcIMGADrawPartsDone = 0
                Comp.IMGADrawPartsDone = 0
            End If

            ' Both dictionaries are cleared, so neither unit ids nor draw numbers remain.
            Comp.ClearDict("Draw")
            Comp.ClearDict("DrawNumber")
            ReDisplayDraw()
        End If


        ' Release all other Forms for the same Session
        '=============================================

        If (Reply <> Windows.Forms.DialogResult.Cancel) Then
            ReleaseOpenForms1(Me.Name, 1, closeRace, closeTpi, closeDraw, closeFinals, closeOss, closeSigns, closeWorkers, closeTimeArena)
            ReleaseOpenForms2(Me.Name, 1, dropRace, dropTpi, dropDraw, dropFinals, dropOss, dropSigns, dropWorkers, dropTimeArena)
        End If


        ' Bring forward the changes to the Current Form in the Session
        '==============================================================

        If (Reply <> Windows.Forms.DialogResult.Cancel) Then
            If ChangesMade = True Then
                BringForewardChangesToOSS()
            End If
        End If


        ' Finish un-doing anything done to the Form
        '==========================================

        If (Reply <> Windows.Forms.DialogResult.Cancel) Then
            VerifyData()
            EnableDisableControls2()
            F0.UpdateMainMenuItems9()
            WriteCompFile(sp_CompFileName)
            DumpSnapShotFormInfo("DeleteAll")
            DumpNewUserInputControlInfoDraw("AFTER")
        End If

        ' Create the New History Line into the object
        '============================================

        UA.AddNewUserActivity(mHstryUserInput, Reply)
        pnl_FormData.Focus()

    End Sub

    Private Sub btn_DeleteAll_Click_OLD(ByVal sender As Object, ByVal e As System.EventArgs)
    End Sub

    Private Sub btn_SelectHighQualityDraw_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        MsgBox("btn_SelectHighQualityDraw_Click is Not Used!")
        End
    End Sub
#Region " Draw A Single Session "

    ''' <summary>
    ''' With one session, or one heat in session 1, the single-session path is taken; otherwise a
    ''' prepared draw is chosen. Seeding shuffles session 1. Validation is checked here and again
    ''' inside the seeding routine.
    ''' </summary>
    Private Sub btn_DrawAllSessions_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_DrawAllSessions.Click
        Select Case Comp.DrawMode
            Case "NormalDraw", "IMGADraw"
                If InitialValidationOK() Then
                    If Comp.NumSessions = 1 Or Comp.NumHeats(1) = 1 Then
                        ProcessUserInputProsess1Session1Heat()
                    Else
                        ProcessUserInputSelectDraw()
                    End If
                Else
                    MsgBox("Partisipant list is invalid. Not Possible to Draw!")
                End If
            Case "Seeding"
                If InitialValidationOK() Then
                    ProcessUserInputMixSeeding()
                Else
                    MsgBox("Partisipant list is invalid. Not Possible to populate the first Session for Seeding!")
                End If
            Case Else
                MsgBox("Invalied value for lcDrawMode: " & Comp.DrawMode)
        End Select
        pnl_FormData.Focus()

    End Sub
    ''' <summary>
    ''' Replaces the draw for all sessions with one picked in frm_SelectDraw. Confirmation is asked
    ''' only when a draw already exists.
    ''' </summary>
    Private Sub ProcessUserInputSelectDraw()

        'Perform General Preparations
        'Set Flags for Form Processing
        Dim Reply As System.Windows.Forms.DialogResult = DialogResult.None
        Dim ChangesMade As Boolean = False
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
        Dim PromptUser2(sp_TotNumFormsInSlot) As String
        Dim mHstryUserInput As String = "Choosing a High Quality Draw"


        If PreFormsClosed(1) = True Then
            PreFormsClosedMsg()
            Reply = Windows.Forms.DialogResult.Cancel
        End If
        If Reply <> Windows.Forms.DialogResult.Cancel AndAlso _
        Comp.DrawIsNotEmpty = True Then
            Reply = gpMsgBox("This action is critical and cannot be reverted! Proceed?" & vbNewLine & vbNewLine &
                             "The current Draw (if any) will be deleted and must be recreated from scratch.",
                             "Critical Action", gpMsgBoxButtons.OKCancel, gpMsgBoxIcon.Warning, 1)
        End If

        'Check if the Updates must be brought forward to succeeding or preceeding Forms for this Session
        '================================================================================================


        If (Reply <> Windows.Forms.DialogResult.Cancel) Then

            If Comp.FormIsSaved(5) = True Then
                closeFinals = True
                dropFinals = True
                PromptUser2(5) = "Bringing forward updates to the (Semi-)Final Configuration is currently not supported"
            End If
            If Comp.FormIsSaved(6) = True Then
                closeOss = True
                dropOss = True
                PromptUser2(6) = "Bringing forward updates to the Online Score Sheets is currently not supported."
            End If
            If Comp.FormIsSaved(14) = True Then
                closeTimeArena = True
            End If

            If dropRace = True Or dropTpi = True _
            Or dropDraw = True Or dropFinals = True Or dropOss = True Then
                Dim frm_SaveConfirm1a1 As New frm_SaveConfirm1a(Me.Name, dropRace, dropTpi, dropDraw, dropFinals, dropOss, PromptUser2)
                Reply = frm_SaveConfirm1a1.ShowDialog()
                frm_SaveConfirm1a1.Dispose()
            End If
        End If


        'Propose a Draw
        '==============

        If (Reply <> Windows.Forms.DialogResult.Cancel) Then

            If Reply <> Windows.Forms.DialogResult.Cancel Then

                'Start work
                '==========
                Dim frmDrawChooseHighQual As New frm_SelectDraw()

                ' EasyHeats goes in as the string form of the Boolean through
                ' AccessibleDescription, and the chosen draw comes back in the same property.
                frmDrawChooseHighQual.AccessibleDescription = EasyHeats
                Reply = frmDrawChooseHighQual.ShowDialog()

                ' Any result other than OK skips the update. A Cancel also skips the release, save
                ' and dumps below.
                If Reply = Windows.Forms.DialogResult.OK Then
                    ' Line counts are set up first, because the token loop below reads them to
                    ' know how many tokens each heat takes.
                    InitializeNumLines()

                    Dim DrawIndex As Integer = 0
                    ' The result holds one space-separated token per line, in session, heat, line
                    ' order. Fewer tokens than lines ends in an index error, and a token that is
                    ' not a number fails at CInt.
                    Dim lcStr() As String = frmDrawChooseHighQual.AccessibleDescription.Split(" ")

                    Dim tmpDraw(Comp.NumSessions, Comp.MaxUsedHeats, Comp.MaxNumLines) As String
                    For lcSs As Integer = 1 To Comp.NumSessions
                        For lcH As Integer = 1 To Comp.NumHeats(lcSs)
                            For lcL As Integer = 1 To Comp.NumLines(lcSs, lcH)
                                tmpDraw(lcSs, lcH, lcL) = lcStr(DrawIndex)
                                DrawIndex += 1
                            Next
                        Next
                    Next

                    ' AddingSavedDrawToScreen is True only while the chosen draw is written into
                    ' Comp.
                    AddingSavedDrawToScreen = True
                    For lcSs As Integer = 1 To Comp.NumSessions
                        For lcH As Integer = 1 To Comp.NumHeats(lcSs)
                            For lcL As Integer = 1 To Comp.NumLines(lcSs, lcH)
                                ' NormalDraw tokens are participant indexes turned into unit ids.
                                ' IMGADraw tokens are kept as draw numbers, and Draw is emptied.
                                ' Any other mode writes nothing.
                                If Comp.DrawMode = "NormalDraw" Then
                                    Comp.Draw(lcSs, lcH, lcL) = Comp.UnitIdFromIndex(CInt(tmpDraw(lcSs, lcH, lcL)), 1)
                                ElseIf Comp.DrawMode = "IMGADraw" Then
                                    Comp.DrawNumber(lcSs, lcH, lcL) = CInt(tmpDraw(lcSs, lcH, lcL))
                                    Comp.Draw(lcSs, lcH, lcL) = ""
                                End If
                            Next
                        Next
                    Next
                    AddingSavedDrawToScreen = False
                    Final_Validation()
                    ReDisplayDraw()
                End If
                frmDrawChooseHighQual.Dispose()
            End If
        End If


        ' Release all other Forms for the same Session
        '=============================================

        If (Reply <> Windows.Forms.DialogResult.Cancel) Then
            ReleaseOpenForms1(Me.Name, 1, closeRace, closeTpi, closeDraw, closeFinals, closeOss, closeSigns, closeWorkers, closeTimeArena)
            ReleaseOpenForms2(Me.Name, 1, dropRace, dropTpi, dropDraw, dropFinals, dropOss, dropSigns, dropWorkers, dropTimeArena)
        End If


        ' Bring forward the changes to the Current Form in the Session
        '==============================================================

        If (Reply <> Windows.Forms.DialogResult.Cancel) Then
            If ChangesMade = True Then
                BringForewardChangesToOSS()
            End If
        End If


        ' Finish un-doing anything done to the Form
        '==========================================

        If (Reply <> Windows.Forms.DialogResult.Cancel) Then
            VerifyData()
            EnableDisableControls2()
            F0.UpdateMainMenuItems9()
            WriteCompFile(sp_CompFileName)
            DumpSnapShotFormInfo("DeleteAll")
            DumpNewUserInputControlInfoDraw("AFTER")
        End If


        ' Create the New History Line into the object
        '============================================

        UA.AddNewUserActivity(mHstryUserInput, Reply)

        pnl_FormData.Focus()

    End Sub
    ''' <summary>
    ''' Fills only session 1, with the participants in random order. Other sessions are left as they
    ''' are.
    ''' </summary>
    Private Sub ProcessUserInputMixSeeding()

        'Perform General Preparations
        'Set Flags for Form Processing
        Dim Reply As System.Windows.Forms.DialogResult = DialogResult.None
        Dim ChangesMade As Boolean = False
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
        Dim PromptUser2(sp_TotNumFormsInSlot) As String
        Dim mHstryUserInput As String = "Create a new Draw for Seeding"


        If PreFormsClosed(1) = True Then
            PreFormsClosedMsg()
            Reply = Windows.Forms.DialogResult.Cancel
        End If
        If Reply <> Windows.Forms.DialogResult.Cancel AndAlso _
        Comp.DrawIsNotEmpty = True Then
            Reply = gpMsgBox("This action is critical and cannot be reverted! Proceed?" & vbNewLine & vbNewLine &
                             "The current Draw (if any) will be deleted and must be recreated from scratch.",
                             "Critical Action", gpMsgBoxButtons.OKCancel, gpMsgBoxIcon.Warning, 1)
        End If

        'Check if the Updates must be brought forward to succeeding or preceeding Forms for this Session
        '================================================================================================


        If (Reply <> Windows.Forms.DialogResult.Cancel) Then

            If Comp.FormIsSaved(5) = True Then
                closeFinals = True
                dropFinals = True
                PromptUser2(5) = "Bringing forward updates to the (Semi-)Final Configuration is currently not supported"
            End If
            If Comp.FormIsSaved(6) = True Then
                closeOss = True
                dropOss = True
                PromptUser2(6) = "Bringing forward updates to the Online Score Sheets is currently not supported."
            End If
            If Comp.FormIsSaved(14) = True Then
                closeTimeArena = True
            End If

            If dropRace = True Or dropTpi = True _
            Or dropDraw = True Or dropFinals = True Or dropOss = True Then
                Dim frm_SaveConfirm1a1 As New frm_SaveConfirm1a(Me.Name, dropRace, dropTpi, dropDraw, dropFinals, dropOss, PromptUser2)
                Reply = frm_SaveConfirm1a1.ShowDialog()
                frm_SaveConfirm1a1.Dispose()
            End If
        End If


        'Propose a Draw
        '==============

        If (Reply <> Windows.Forms.DialogResult.Cancel) Then

            Dim Indexes As Integer
            Dim I1 As Integer
            Dim I2 As Integer
            Dim swap As Integer
            Dim lcIndexes(Comp.TotNumTPIs) As Integer
            If InitialValidationOK() Then

                'Load the indexes of the TPIs into an Array
                '---------------------------------------------

                For I1 = 1 To Comp.TotNumTPIs
                    ' Start from the identity list 1 to TotNumTPIs.
                    lcIndexes(I1) = I1
                Next

                'Shuffle the indexes with 10,000 Mixes
                '-----------------------------------
                Randomize()
                ' Randomize seeds the generator from the system timer. Each pass swaps two random
                ' positions, so the list stays a permutation: every index appears once and no
                ' participant is drawn twice. When I1 = I2 the pass changes nothing. Rnd() lies in
                ' [0, 1), so with 8 participants Int(8 * Rnd() + 1) is in 1 to 8; for example
                ' Rnd() = 0.99 gives Int(8.92) = 8.
                For Indexes = 1 To 10000
                    I1 = Int((Comp.TotNumTPIs * Rnd()) + 1)
                    I2 = Int((Comp.TotNumTPIs * Rnd()) + 1)

                    swap = lcIndexes(I1)
                    lcIndexes(I1) = lcIndexes(I2)
                    lcIndexes(I2) = swap
                Next

                'Load the Draw with the Random Indexes
                '-------------------------------------------------------------------------
                Dim NumCLIT As Integer = 1       'Number of CLIs Tried
                ' Indexes are used in heat, then line order across session 1. The total line count
                ' of session 1 must not exceed TotNumTPIs, because lcIndexes stops at that index.
                ' Any spare indexes are left unused. Only Draw is written here, not DrawNumber.
                For lcH As Integer = 1 To Comp.NumHeats(1)
                    For lcL As Integer = 1 To Comp.NumLines(1, lcH)
                        Comp.Draw(1, lcH, lcL) = Comp.UnitIdFromIndex(lcIndexes(NumCLIT), 1)
                        NumCLIT += 1
                    Next
                Next

            Else
                MsgBox("Partisipant list is invalid. Not Possible to populate the first Session for Seeding!")
            End If
            ' These run even when the validation above fails. The later release and save steps
            ' follow as well, because Reply is not set to Cancel.
            Final_Validation()
            ReDisplayDraw()

        End If


        ' Release all other Forms for the same Session
        '=============================================

        If (Reply <> Windows.Forms.DialogResult.Cancel) Then
            ReleaseOpenForms1(Me.Name, 1, closeRace, closeTpi, closeDraw, closeFinals, closeOss, closeSigns, closeWorkers, closeTimeArena)
            ReleaseOpenForms2(Me.Name, 1, dropRace, dropTpi, dropDraw, dropFinals, dropOss, dropSigns, dropWorkers, dropTimeArena)
        End If


        ' Bring forward the changes to the Current Form in the Session
        '==============================================================

        If (Reply <> Windows.Forms.DialogResult.Cancel) Then
            If ChangesMade = True Then
                BringForewardChangesToOSS()
            End If
        End If


        ' Finish un-doing anything done to the Form
        '==========================================

        If (Reply <> Windows.Forms.DialogResult.Cancel) Then
            VerifyData()
            EnableDisableControls2()
            F0.UpdateMainMenuItems9()
            WriteCompFile(sp_CompFileName)
            DumpSnapShotFormInfo("DeleteAll")
            DumpNewUserInputControlInfoDraw("AFTER")
        End If


        ' Create the New History Line into the object
        '============================================

        UA.AddNewUserActivity(mHstryUserInput, Reply)

        pnl_FormData.Focus()

    End Sub
#End Region 'Draw A Single Session 


End Class
