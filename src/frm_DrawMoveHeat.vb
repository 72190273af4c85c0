' Shows a modal prompt asking for the new position of one heat within a session, and hands the
' choice back to the caller. The constructor stores the caller's array along with the session,
' heat and heat-count values. The Load handler then builds the message text, fills the drop-down,
' and lays out and sizes the form. OK writes the chosen heat number into element 1 of the shared
' array and closes with an OK result; Cancel closes with a Cancel result and leaves the array
' untouched.
Imports ElteLix.M4

Public Class frm_DrawMoveHeat

    ''' <summary>
    ''' After construction this holds the caller's own array, so the value written to element 1 on
    ''' OK is visible to the caller.
    ''' </summary>
    Private wrk_SelectedValues(2) As Integer
    Private wrk_CurrentSession As Integer
    Private wrk_CurrentHeat As Integer
    Private wrk_NumHeats As Integer

    Public Sub New(ByRef new_SelectedValues As Integer(), new_CurrentSession As Integer, new_CurrentHeat As Integer, new_NumHeats As Integer)

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        wrk_SelectedValues = new_SelectedValues
        wrk_CurrentSession = new_CurrentSession
        wrk_CurrentHeat = new_CurrentHeat
        wrk_NumHeats = new_NumHeats


    End Sub

    Private Sub DrawMoveHeat_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Call ApplyLanguage()
        Dim i As Integer
        Call ConfigurePopupWindow(Me, 0, 0)
        rtbox_Info.BackColor = Me.BackColor
        rtbox_Info.BorderStyle = BorderStyle.None

        ' Every heat number except the one being moved is offered; with five heats and heat 3
        ' current, the list is 1, 2, 4, 5. With a single heat the list stays empty.
        For i = 1 To wrk_NumHeats
            If i <> wrk_CurrentHeat Then
                cbox_TheNewHeatPos.Items.Add(i)
            End If
        Next i

        ' Controls must be placed first, because the form size below is measured from the Cancel
        ' button's final position.
        Call ConfigureControls()
        ' Adds a 100-pixel margin to the right of and below the Cancel button.
        Me.Width = btn_Cancel.Location.X + btn_Cancel.Width + 100
        Me.Height = btn_Cancel.Location.Y + btn_Cancel.Height + 100
        ' Called a second time so that it works with the recalculated width and height.
        Call ConfigurePopupWindow(Me, 0, 0)

        cbox_TheNewHeatPos.Focus()

    End Sub

    Private Sub frm_DrawMoveHeat_Shown(sender As Object, e As EventArgs) Handles Me.Shown
    End Sub

    Private Sub ApplyLanguage()
        Dim wrk_TextPart1 As String
        Dim wrk_TextPart2 As String
        Dim wrk_TextPart3 As String

        Me.Text = "Move a Heat"
        wrk_TextPart1 = "You have chosen to move Heat " & wrk_CurrentHeat & _
                      " to a new position." & vbNewLine & vbNewLine
        wrk_TextPart2 = "Please specify the new position (Heat number) for this Heat." & _
                        vbNewLine & vbNewLine
        wrk_TextPart3 = "Press OK to move the Heat or Cancel to NOT move the Heat."

        rtbox_Info.Text = wrk_TextPart1 & wrk_TextPart2 & wrk_TextPart3
    End Sub

    Private Sub ConfigureControls()
        Dim wrk_HeadingFont As Font = New Drawing.Font("Arial", 20, FontStyle.Bold Or FontStyle.Italic)
        Dim wrk_ButtonFont As Font = New Drawing.Font("Arial", 16, FontStyle.Bold Or FontStyle.Italic)
        Dim wrk_LabelFont As Font = New Drawing.Font("Arial", 12, FontStyle.Bold Or FontStyle.Italic)
        Dim wrk_MessageFont As Font = New Drawing.Font("Arial", 12, FontStyle.Bold Or FontStyle.Italic)
        Dim wrk_ButtonSize As Size = New Size(200, 80)

        lbl_Heading.Font = wrk_HeadingFont
        lbl_Heading.Text = "Move Heat " & wrk_CurrentHeat & " in Session " & wrk_CurrentSession

        rtbox_Info.Font = wrk_MessageFont
        lbl_TheNewHeat.Text = "The new position for the Heat:"
        lbl_TheNewHeat.Font = wrk_LabelFont
        cbox_TheNewHeatPos.Font = wrk_LabelFont
        btn_OK.Font = wrk_ButtonFont
        btn_Cancel.Font = wrk_ButtonFont
        btn_OK.Size = wrk_ButtonSize
        btn_Cancel.Size = wrk_ButtonSize
        Call ApplyButtonStyle(btn_OK)
        Call ApplyButtonStyle(btn_Cancel)

        lbl_Heading.Location = New Point(20, 20)
        ' Each control is stacked below the bottom edge of the one above it, so a font or size
        ' change higher up shifts everything beneath it.
        rtbox_Info.Location = New Point(20, lbl_Heading.Location.Y + lbl_Heading.Height + 30)
        lbl_TheNewHeat.Location = New Point(100, rtbox_Info.Location.Y + rtbox_Info.Height + 50)
        ' Raised 5 pixels so the combo box lines up with the label text.
        cbox_TheNewHeatPos.Location = New Point(lbl_TheNewHeat.Location.X + lbl_TheNewHeat.Width + 10, lbl_TheNewHeat.Location.Y - 5)
        btn_OK.Location = New Point(100, lbl_TheNewHeat.Location.Y + lbl_TheNewHeat.Height + 50)
        btn_Cancel.Location = New Point(btn_OK.Location.X + btn_OK.Width + 100, btn_OK.Location.Y)
    End Sub

    Private Sub cbox_TheNewHeat_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cbox_TheNewHeatPos.SelectedIndexChanged
        Dim wrk As Integer
        wrk = CInt(cbox_TheNewHeatPos.Text)
        ' Moves focus off the drop-down once a value is picked.
        lbl_Heading.Focus()

    End Sub

    Private Sub btn_OK_Click(sender As Object, e As EventArgs) Handles btn_OK.Click

        ' Empty text means no position has been chosen, so nothing is written and the warning
        ' below is shown instead.
        If cbox_TheNewHeatPos.Text <> "" Then

            wrk_SelectedValues(1) = CInt(cbox_TheNewHeatPos.Text)
            ' Setting DialogResult closes a form shown with ShowDialog and returns OK to the
            ' caller.
            Me.DialogResult = Windows.Forms.DialogResult.OK
            Return
        End If
        ' ***************************************************************************
        '              No new position selected
        '***************************************************************************
        LineC = "Invalid Value"
        Line1 = "The field specifying the new position for the Heat to be moved is empty." _
                & vbNewLine & vbNewLine
        Line2 = "Please specify a new position before pressing OK."

        ' The form stays open so the user can choose a position and press OK again.
        MessageBox.Show(Line1 & Line2, LineC, MessageBoxButtons.OK, MessageBoxIcon.Information)
    End Sub

    Private Sub btn_Cancel_Click(sender As Object, e As EventArgs) Handles btn_Cancel.Click
        ' Closes the form without writing to the shared array.
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
    End Sub
End Class
