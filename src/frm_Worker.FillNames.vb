' Fills the worker form's team text boxes with drawn unit names and manages the "Normal"
' line-count radio buttons for three stages: sessions, semi-finals and finals. The strings "Ses",
' "SF" and "Fin" select a stage, and slots 1, 2 and 3 of ArenaPartyType and AssistantRefereesType
' belong to those stages. LastLine and InfoWillBeOverwritten give row bounds and say whether rows
' are already filled. The FillInNames routines write names from Draw through UnitName into
' tbox_Team, copy them into AP or AR depending on FormType, and record the heat rotation with
' TypeMsg set. ResetType clears that record and uses TypeMsg to warn the user once, while
' DisableReset keeps the radio handler from reacting to its own restores.
Option Explicit On
Option Strict Off
Partial Public Class frm_Worker
    Inherits System.Windows.Forms.Form

#Region "Common Code"
    ''' <summary>
    ''' Returns the last row number for a stage, based on which line-count option is chosen. Normal
    ''' gives the stage maximum when extraLine is set, otherwise the used line count of heat h in
    ''' session s. Double gives twice that value, so a maximum of 6 yields 12. The custom choice
    ''' parses the number-of-lines combo box text.
    ''' </summary>
    Private Function LastLine(ByVal sessionType As String, ByVal extraLine As Boolean, ByVal s As Integer, ByVal h As Integer) As Integer
        'A perfect private function copied for each *.vb Form File
        'The tpAutoTest (if exists) must be set "False" !!

        If sessionType <> "Ses" And sessionType <> "SF" And sessionType <> "Fin" Then
            ' The message does not stop the function, and since no branch below matches, the
            ' result stays at the Integer default of 0.
            MsgBox("Error in Function LastLine")
        End If

        If sessionType = "Ses" Then
            If rbtn_NormalSes.Checked Then
                If extraLine Then
                    LastLine = MaxNumLinesSes
                Else
                    ' The non-extra path is flagged in auto-test mode as a path the tests should
                    ' not reach, but it still returns a value.
                    If tpAutoTest Then MsgBox("Not Used!")
                    LastLine = wwNumUsedTextBoxLines(s, h)
                End If
            ElseIf rbtn_DoubleSes.Checked Then
                If extraLine Then
                    LastLine = 2 * MaxNumLinesSes
                Else
                    If tpAutoTest Then MsgBox("Not Used!")
                    LastLine = 2 * wwNumUsedTextBoxLines(s, h)
                End If
            Else
                ' Neither Normal nor Double is checked, so the user-chosen line count in the combo
                ' box decides the last row.
                LastLine = GPC_StrToInt(cbox_NumLinesSes.Text)
            End If
        ElseIf sessionType = "SF" Then
            If rbtn_NormalSF.Checked Then
                If extraLine Then
                    LastLine = MaxNumLinesSF
                Else
                    If tpAutoTest Then MsgBox("Not Used!")
                    LastLine = wwNumUsedTextBoxLines(s, h)
                End If
            ElseIf rbtn_DoubleSF.Checked Then
                If extraLine Then
                    LastLine = 2 * MaxNumLinesSF
                Else
                    If tpAutoTest Then MsgBox("Not Used!")
                    LastLine = 2 * wwNumUsedTextBoxLines(s, h)
                End If
            Else
                LastLine = GPC_StrToInt(cbox_NumLinesSF.Text)
            End If
        ElseIf sessionType = "Fin" Then
            If rbtn_NormalFin.Checked Then
                If extraLine Then
                    LastLine = MaxNumLinesFin
                Else
                    If tpAutoTest Then MsgBox("Not Used!")
                    LastLine = wwNumUsedTextBoxLines(s, h)
                End If
            ElseIf rbtn_DoubleFin.Checked Then
                If extraLine Then
                    LastLine = 2 * MaxNumLinesFin
                Else
                    If tpAutoTest Then MsgBox("Not Used!")
                    LastLine = 2 * wwNumUsedTextBoxLines(s, h)
                End If
            Else
                LastLine = GPC_StrToInt(cbox_NumLinesFin.Text)
            End If
        End If
    End Function

    ''' <summary>
    ''' Scans every heat of every session in the chosen stage and returns True as soon as any team
    ''' box in rows startRow to endRow holds text. Callers can use this to warn before those rows
    ''' are overwritten, and a stage whose rows are all empty returns False.
    ''' </summary>
    Private Function InfoWillBeOverwritten(ByVal sessionType As String, ByVal startRow As Integer, ByVal endRow As Integer) As Boolean
        'A perfect private function copied for each *.vb Form File

        Dim firstS As Integer = Nothing
        ' Both bounds start at 0 and are only set by the branches below, so an unknown stage type
        ' leaves the loop running over s = 0 alone.
        Dim lastS As Integer = Nothing

        If sessionType <> "Ses" And sessionType <> "SF" And sessionType <> "Fin" Then
            MsgBox("Error in Function InfoWillBeOverwritten")
        End If

        If sessionType = "Ses" Then
            firstS = spFirstSession
            lastS = LastSession()
        End If
        If sessionType = "SF" Then
            firstS = FirstSemiFinal()
            lastS = LastSemiFinal()
        End If
        If sessionType = "Fin" Then
            firstS = FirstFinal()
            lastS = LastFinal()
        End If

        For s As Integer = firstS To lastS
            ' Each session is scanned up to its own heat count, so stages whose sessions have
            ' different numbers of heats are covered.
            For h As Integer = 1 To wwNumHeats(s)
                For u As Integer = startRow To endRow
                    If Not String.IsNullOrEmpty(tbox_Team(s, h, u).Text) Then
                        InfoWillBeOverwritten = True
                        Exit Function
                    End If
                Next
            Next
        Next

        InfoWillBeOverwritten = False

    End Function

    ''' <summary>
    ''' Writes drawn names into the session team boxes, rotating heats by heatIndex. Heat h takes
    ''' the draw of heat h + heatIndex, wrapped once past the heat count. With 4 heats and heatIndex
    ''' 2, heat 3 takes 5 − 4 = 1. A "Double" population writes into the second block of rows, which
    ''' starts after MaxNumLinesSes.
    ''' </summary>
    Private Sub FillInNamesSes(ByVal populationType As String, ByVal heatIndex As Integer)
        'A perfect private function copied for each *.vb Form File

        Dim s As Integer
        Dim h As Integer
        Dim u As Integer
        Dim lastU As Integer
        Dim sheatIndex As Integer
        Dim sMoffset As Integer

        ' BulkAdd stays True for the whole fill and is reset at the end, so other code can tell
        ' that many boxes are changing in one pass.
        BulkAdd = True

        For s = spFirstSession To NumSessions
            ' The heat bound comes from the first session only, so every session is filled with
            ' the same number of heats as spFirstSession.
            For h = spFirstHeat To wwNumHeats(spFirstSession)
                sheatIndex = h + heatIndex
                ' Wrapping subtracts the heat count only once, so the rotation is correct only
                ' while heatIndex is no larger than that count.
                If sheatIndex > wwNumHeats(1) Then sheatIndex -= wwNumHeats(1)

                If populationType = "Normal" Then
                    sMoffset = 0
                ElseIf populationType = "Double" Then
                    ' Any populationType other than "Normal" or "Double" leaves sMoffset at its
                    ' previous value, which is 0 on the first pass.
                    sMoffset = MaxNumLinesSes
                End If

                lastU = wwNumUsedTextBoxLines(s, h)
                For u = 1 To lastU
                    Try
                        ' Errors such as an index outside the text-box array or the draw are
                        ' swallowed, so that row is left unchanged and filling continues.
                        tbox_Team(s, h, u + sMoffset).Text = UnitName(Draw(s, sheatIndex, u))
                    Catch ex As Exception
                    End Try
                Next
                ' All created lines are copied, not just the rows filled above, so AP or AR
                ' mirrors every box of the heat, including the Double block.
                For u = 1 To wwNumCreatedTextBoxLines
                    If FormType = "AP" Then AP(s, h, u) = tbox_Team(s, h, u).Text
                    If FormType = "AR" Then AR(s, h, u) = tbox_Team(s, h, u).Text
                Next
                ' The rotation is recorded in slot 1 only for a Normal fill under the Normal
                ' option. TypeMsg then tells ResetType that a warning is due if the record is
                ' later cleared.
                If rbtn_NormalSes.Checked Then
                    If populationType = "Normal" Then
                        If FormType = "AP" Then ArenaPartyType(1) = heatIndex
                        If FormType = "AR" Then AssistantRefereesType(1) = heatIndex
                        TypeMsg = True
                    End If
                End If
            Next
        Next

        BulkAdd = False
    End Sub

    ''' <summary>
    ''' Works like the session fill, but for the semi-final sessions, using MaxNumLinesSF for a
    ''' Double offset and slot 2 for the rotation record.
    ''' </summary>
    Private Sub FillInNamesSF(ByVal populationType As String, ByVal heatIndex As Integer)
        'A perfect private function copied for each *.vb Form File

        Dim s As Integer
        Dim h As Integer
        Dim u As Integer
        Dim lastU As Integer
        Dim sheatIndex As Integer
        Dim sMoffset As Integer

        ' With no semi-finals, the routine returns before BulkAdd is touched.
        If NumSemiFinals = 0 Then Exit Sub

        BulkAdd = True

        For s = FirstSemiFinal() To LastSemiFinal()
            ' Unlike the session fill, each semi-final loops over its own heat count.
            For h = spFirstHeat To wwNumHeats(s)
                sheatIndex = h + heatIndex
                ' The wrap uses the heat count of the first semi-final, so the rotation assumes
                ' every semi-final has that many heats.
                If sheatIndex > wwNumHeats(FirstSemiFinal()) Then sheatIndex -= wwNumHeats(FirstSemiFinal())

                If populationType = "Normal" Then
                    sMoffset = 0
                ElseIf populationType = "Double" Then
                    sMoffset = MaxNumLinesSF
                End If

                lastU = wwNumUsedTextBoxLines(s, h)
                For u = 1 To lastU
                    Try
                        tbox_Team(s, h, u + sMoffset).Text = UnitName(Draw(s, sheatIndex, u))
                    Catch ex As Exception
                    End Try
                Next
                For u = 1 To wwNumCreatedTextBoxLines
                    If FormType = "AP" Then AP(s, h, u) = tbox_Team(s, h, u).Text
                    If FormType = "AR" Then AR(s, h, u) = tbox_Team(s, h, u).Text
                Next
                If rbtn_NormalSF.Checked Then
                    If populationType = "Normal" Then
                        If FormType = "AP" Then ArenaPartyType(2) = heatIndex
                        If FormType = "AR" Then AssistantRefereesType(2) = heatIndex
                        TypeMsg = True
                    End If
                End If
            Next
        Next

        BulkAdd = False
    End Sub

    ''' <summary>
    ''' Works like the session fill, but for the finals, using MaxNumLinesFin for a Double offset
    ''' and slot 3 for the rotation record.
    ''' </summary>
    Private Sub FillInNamesFin(ByVal populationType As String, ByVal heatIndex As Integer)
        'A perfect private function copied for each *.vb Form File
        'I'm just assuming that any finals have just one heat

        Dim s As Integer
        Dim h As Integer
        Dim u As Integer
        Dim lastU As Integer
        Dim sheatIndex As Integer
        Dim sMoffset As Integer

        If NumFinals = 0 Then Exit Sub

        BulkAdd = True

        For s = FirstFinal() To LastFinal()
            ' Heats start at 1 rather than spFirstHeat, and the bound and wrap both use the first
            ' final's heat count for all finals.
            For h = 1 To wwNumHeats(FirstFinal())
                sheatIndex = h + heatIndex
                If sheatIndex > wwNumHeats(FirstFinal()) Then sheatIndex -= wwNumHeats(FirstFinal())

                If populationType = "Normal" Then
                    sMoffset = 0
                ElseIf populationType = "Double" Then
                    sMoffset = MaxNumLinesFin
                End If

                lastU = wwNumUsedTextBoxLines(s, h)
                For u = 1 To lastU
                    Try
                        tbox_Team(s, h, u + sMoffset).Text = UnitName(Draw(s, sheatIndex, u))
                    Catch ex As Exception
                    End Try
                Next
                For u = 1 To wwNumCreatedTextBoxLines
                    If FormType = "AP" Then AP(s, h, u) = tbox_Team(s, h, u).Text
                    If FormType = "AR" Then AR(s, h, u) = tbox_Team(s, h, u).Text
                Next

                If rbtn_NormalFin.Checked Then
                    If populationType = "Normal" Then
                        If FormType = "AP" Then ArenaPartyType(3) = heatIndex
                        If FormType = "AR" Then AssistantRefereesType(3) = heatIndex
                        TypeMsg = True
                    End If
                End If
            Next
        Next

        BulkAdd = False
    End Sub

    ''' <summary>
    ''' Marks the stage's rotation record as "-1" in the array that matches FormType, so the record
    ''' counts as unset. If a fill had set TypeMsg, it tells the user that this information will no
    ''' longer be printed. Clearing TypeMsg means the warning appears once per recorded fill.
    ''' </summary>
    Private Sub ResetType(ByVal UserAction As String, ByVal sesType As String)
        'A perfect private function copied for each *.vb Form File - 3x by changing values

        If FormType = "AP" Then
            If sesType = "Ses" Then
                ' Slots 1, 2 and 3 match the "Ses", "SF" and "Fin" indexes that the FillInNames
                ' routines write.
                ArenaPartyType(1) = "-1"
            ElseIf sesType = "SF" Then
                ArenaPartyType(2) = "-1"
            ElseIf sesType = "Fin" Then
                ArenaPartyType(3) = "-1"
            End If
            If TypeMsg Then MsgBox("Arena Party information will not be printed on the Paper Score Sheets.")
            TypeMsg = False
        End If
        If FormType = "AR" Then
            If sesType = "Ses" Then
                AssistantRefereesType(1) = "-1"
            ElseIf sesType = "SF" Then
                AssistantRefereesType(2) = "-1"
            ElseIf sesType = "Fin" Then
                AssistantRefereesType(3) = "-1"
            End If
            If TypeMsg Then MsgBox("Assistant Referees information will not be printed on the Paper Score Sheets.")
            TypeMsg = False
        End If
    End Sub

#End Region 'Common Code

#Region "Radio Buttons"

    ''' <summary>
    ''' Handles the Normal radio button for all three stages. It asks for confirmation unless the
    ''' form is loading or the prompt was switched off. On OK it clears the custom line count,
    ''' enables only the first populate combo, redraws and saves. On Cancel it restores the stage's
    ''' previous option from the stored ApLines or ArLines value.
    ''' </summary>
    Private Sub rbtn_Normal_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbtn_NormalSes.CheckedChanged, rbtn_NormalFin.CheckedChanged, rbtn_NormalSF.CheckedChanged
        'A well used general private function that preserves the radio button state

        Dim UserResponce As DialogResult = Nothing
        Dim UserAction As String

        Select Case CType(sender, RadioButton).Name
            Case "rbtn_NormalSes"
                ' CheckedChanged fires on both check and uncheck, so only the newly checked button
                ' is handled.
                If rbtn_NormalSes.Checked = False Then Exit Sub
            Case "rbtn_NormalSF"
                If rbtn_NormalSF.Checked = False Then Exit Sub
            Case "rbtn_NormalFin"
                If rbtn_NormalFin.Checked = False Then Exit Sub
            Case Else
                If tpAutoTest Then MsgBox("ERROR")
        End Select

        UserAction = "Normal number of lines has been selected"

        ' The Cancel branch sets Checked itself, which raises this event again. DisableReset makes
        ' those nested calls skip all of the work and the activity log.
        If Not DisableReset Then
            ' During form load the change is accepted without a prompt and without saving.
            If sp_FormIsLoading(FormNum) Then
                UserResponce = Windows.Forms.DialogResult.OK
            Else
                If UserResponce = Windows.Forms.DialogResult.Cancel Then
                ElseIf spDisSaveMsg1 Then
                    UserResponce = Windows.Forms.DialogResult.OK
                Else
                    ' The one-element array lets the confirmation dialog report back through
                    ' NChanged(0) that the user wants this prompt suppressed.
                    Dim NChanged(0) As Boolean
                    'send the name of the textbox, and what changed, the user might wish to see the effected Worksheets
                    Dim myForm As New frm_SaveConfirm2(Me.Name & FormType, "N/A", UserAction, NChanged)
                    UserResponce = myForm.ShowDialog()
                    myForm.Dispose()
                    ' Once set, spDisSaveMsg1 makes later changes count as OK without showing the
                    ' dialog.
                    If NChanged(0) Then spDisSaveMsg1 = True
                End If
            End If

            If UserResponce = Windows.Forms.DialogResult.OK Then
                If CType(sender, RadioButton).Name = "rbtn_NormalSes" Then
                    ' A SelectedIndex of −1 clears the custom line-count choice, so LastLine uses
                    ' the Normal rules for this stage.
                    cbox_NumLinesSes.SelectedIndex = -1
                    cbox_1stPopulateSes.Enabled = True
                    cbox_2ndPopulateSes.Enabled = False
                ElseIf CType(sender, RadioButton).Name = "rbtn_NormalSF" Then
                    cbox_NumLinesSF.SelectedIndex = -1
                    cbox_1stPopulateSF.Enabled = True
                    cbox_2ndPopulateSF.Enabled = False
                ElseIf CType(sender, RadioButton).Name = "rbtn_NormalFin" Then
                    cbox_NumLinesFin.SelectedIndex = -1
                    cbox_1stPopulateFin.Enabled = True
                    cbox_2ndPopulateFin.Enabled = False
                Else
                    If tpAutoTest Then MsgBox("ERROR")
                End If

                DisplayWorkerBoxes()
                ' Saving and writing the competition file happen only after load, so restoring
                ' controls while loading does not mark the form saved.
                If sp_FormIsLoading(FormNum) = False Then
                    FormIsSaved(FormNum) = True
                    SaveFirstTimeDefaultValues()
                    WriteCompFile(sp_CompFileName)
                End If
                DumpListSnapShot()
                lbl_Session(1).Focus()
            ElseIf UserResponce = Windows.Forms.DialogResult.Cancel Then
                ' Restores the stage's controls from the stored value: "Normal", "Double", or a
                ' numeric line count.
                DisableReset = True

                If CType(sender, RadioButton).Name = "rbtn_NormalSes" Then
                    ' The AP block's Else branches also run on AR forms, clearing both radios and
                    ' the combo. The AR block that follows then sets the stored state, so the
                    ' order of the two blocks matters.
                    If FormType = "AP" AndAlso ApLinesSes = "Normal" Then
                        rbtn_NormalSes.Checked = True
                    Else
                        rbtn_NormalSes.Checked = False
                    End If
                    If FormType = "AP" AndAlso ApLinesSes = "Double" Then
                        rbtn_DoubleSes.Checked = True
                    Else
                        rbtn_DoubleSes.Checked = False
                    End If
                    If FormType = "AP" AndAlso IsNumeric(ApLinesSes) Then
                        cbox_NumLinesSes.Text = ApLinesSes
                    Else
                        cbox_NumLinesSes.SelectedIndex = -1
                    End If
                    ' The AR block uses ElseIf on FormType so it leaves the controls alone on AP
                    ' forms, where the AP block above has already set them.
                    If FormType = "AR" AndAlso ArLinesSes = "Normal" Then
                        rbtn_NormalSes.Checked = True
                    ElseIf FormType = "AR" Then
                        rbtn_NormalSes.Checked = False
                    End If
                    If FormType = "AR" AndAlso ArLinesSes = "Double" Then
                        rbtn_DoubleSes.Checked = True
                    ElseIf FormType = "AR" Then
                        rbtn_DoubleSes.Checked = False
                    End If
                    If FormType = "AR" AndAlso IsNumeric(ArLinesSes) Then
                        cbox_NumLinesSes.Text = ArLinesSes
                    ElseIf FormType = "AR" Then
                        cbox_NumLinesSes.SelectedIndex = -1
                    End If
                ElseIf CType(sender, RadioButton).Name = "rbtn_NormalSF" Then
                    If FormType = "AP" AndAlso ApLinesSF = "Normal" Then
                        rbtn_NormalSF.Checked = True
                    Else
                        rbtn_NormalSF.Checked = False
                    End If
                    If FormType = "AP" AndAlso ApLinesSF = "Double" Then
                        rbtn_DoubleSF.Checked = True
                    Else
                        rbtn_DoubleSF.Checked = False
                    End If
                    If FormType = "AP" AndAlso IsNumeric(ApLinesSF) Then
                        cbox_NumLinesSF.Text = ApLinesSF
                    Else
                        cbox_NumLinesSF.SelectedIndex = -1
                    End If
                    If FormType = "AR" AndAlso ArLinesSF = "Normal" Then
                        rbtn_NormalSF.Checked = True
                    ElseIf FormType = "AR" Then
                        rbtn_NormalSF.Checked = False
                    End If
                    If FormType = "AR" AndAlso ArLinesSF = "Double" Then
                        rbtn_DoubleSF.Checked = True
                    ElseIf FormType = "AR" Then
                        rbtn_DoubleSF.Checked = False
                    End If
                    If FormType = "AR" AndAlso IsNumeric(ArLinesSF) Then
                        cbox_NumLinesSF.Text = ArLinesSF
                    ElseIf FormType = "AR" Then
                        cbox_NumLinesSF.SelectedIndex = -1
                    End If
                ElseIf CType(sender, RadioButton).Name = "rbtn_NormalFin" Then
                    If FormType = "AP" AndAlso ApLinesFin = "Normal" Then
                        rbtn_NormalFin.Checked = True
                    Else
                        rbtn_NormalFin.Checked = False
                    End If
                    If FormType = "AP" AndAlso ApLinesFin = "Double" Then
                        rbtn_DoubleFin.Checked = True
                    Else
                        rbtn_DoubleFin.Checked = False
                    End If
                    If FormType = "AP" AndAlso IsNumeric(ApLinesFin) Then
                        cbox_NumLinesFin.Text = ApLinesFin
                    Else
                        cbox_NumLinesFin.SelectedIndex = -1
                    End If
                    If FormType = "AR" AndAlso ArLinesFin = "Normal" Then
                        rbtn_NormalFin.Checked = True
                    ElseIf FormType = "AR" Then
                        rbtn_NormalFin.Checked = False
                    End If
                    If FormType = "AR" AndAlso ArLinesFin = "Double" Then
                        rbtn_DoubleFin.Checked = True
                    ElseIf FormType = "AR" Then
                        rbtn_DoubleFin.Checked = False
                    End If
                    If FormType = "AR" AndAlso IsNumeric(ArLinesFin) Then
                        cbox_NumLinesFin.Text = ArLinesFin
                    ElseIf FormType = "AR" Then
                        cbox_NumLinesFin.SelectedIndex = -1
                    End If
                Else
                    If tpAutoTest Then MsgBox("ERROR")
                End If

                ' Lowered only after every restore, so the events raised by those assignments are
                ' all skipped.
                DisableReset = False
            Else
                MsgBox("Internal Error! Invalid UserResponce in <" & UserAction & ">" & _
                        vbCrLf & vbCrLf & "UserResponce = " & UserResponce)
            End If
            ' Every handled change is logged with the user's response, including automatic OKs
            ' during load and Cancels.
            UA.AddNewUserActivity(UserAction, UserResponce)
        End If
    End Sub

#End Region 'Radio Buttons

End Class
