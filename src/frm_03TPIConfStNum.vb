''' <summary>
''' A dialog that lets the user pick or type the number from which rider start numbering begins. The
''' load handler sizes the window and builds the whole layout in code, and the combo's key and text
''' handlers admit only digits and enable Save only while text is present. Save hands the entered
''' text back through the form's AccessibleName together with DialogResult.OK, while Cancel returns
''' DialogResult.Cancel.
''' </summary>
Public Class frm_03TPIConfStNum
    Private Sub frm_03TPIConfStNum_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Text = "Configure Rider Start Numbers"
        ConfigurePopupWindow(Me, 0, 0)
        ConfigureControls()
    End Sub

    Private Sub frm_03TPIConfStNum_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Shown
        ' Focus is set on Shown rather than Load because WinForms cannot reliably focus a control
        ' before the form is visible.
        cbox_StartNumStart.Focus()
    End Sub
    Private Sub ConfigureControls()

        ' Heading Label
        lbl_Heading.Text = "Configure Rider Start Numbers"
        lbl_Heading.Location = New Point(20, 20)
        lbl_Heading.Font = New Font(spScreenFontName, 26, FontStyle.Bold Or FontStyle.Italic)

        ' Now work on the button objects
        Dim btnValueFont As New Font(spScreenFontName, 14, FontStyle.Bold Or FontStyle.Italic)

        btn_SaveClose.Font = btnValueFont
        btn_CancelClose.Font = btnValueFont

        Dim wBtn As Integer = 190
        Dim hBtn As Integer = 50

        Dim sizex = New Size(wBtn, hBtn)
        btn_SaveClose.Size = sizex
        btn_CancelClose.Size = sizex

        ' Disable the Save and Close button initially
        btn_SaveClose.Enabled = False

        ' The buttons form a right-hand column 20 px in from the client edge, and the label and
        ' combo below are placed relative to them, so this column must be positioned first.
        btn_SaveClose.Location = New Point(Me.ClientRectangle.Width - btn_SaveClose.Width - 20, 20)
        btn_CancelClose.Location = New Point(btn_SaveClose.Location.X, btn_SaveClose.Location.Y + btn_SaveClose.Height + 20)

        ApplyButtonStyle(btn_SaveClose)
        ApplyButtonStyle(btn_CancelClose)

        ' First Start Number Label
        lbl_StartNumStart.AutoSize = True
        lbl_StartNumStart.Font = New Font(spScreenFontName, 12, FontStyle.Bold Or FontStyle.Italic)
        lbl_StartNumStart.Text = "First Start Number:"
        lbl_StartNumStart.Location = New Point(btn_CancelClose.Location.X, btn_CancelClose.Location.Y + btn_CancelClose.Height + 20)

        ' First Start Number Combo
        cbox_StartNumStart.Font = btnValueFont
        cbox_StartNumStart.AutoSize = True
        cbox_StartNumStart.Width = 70
        cbox_StartNumStart.Location = New Point(lbl_StartNumStart.Location.X, lbl_StartNumStart.Location.Y + lbl_StartNumStart.Height + 10)
        cbox_StartNumStart.Items.Add("001")
        ' Together with "001" this gives ten presets: 001, 101, 201 and so on up to 901, since
        ' 1001 exceeds the upper bound.
        For i = 101 To 1000 Step 100
            cbox_StartNumStart.Items.Add(CStr(i))
        Next

        ' Add Description of the start numbering
        rtbox_UserInfo.TabStop = False
        rtbox_UserInfo.ReadOnly = True
        rtbox_UserInfo.BorderStyle = BorderStyle.None
        rtbox_UserInfo.BackColor = Me.BackColor

        rtbox_UserInfo.Font = New Font(spScreenFontName, 10, FontStyle.Bold Or FontStyle.Italic)
        rtbox_UserInfo.Location = New Point(20, lbl_Heading.Location.Y + lbl_Heading.Height + 40)
        ' The info box is stretched from its own top down to the combo's bottom edge, so the text
        ' block ends level with the input column beside it.
        rtbox_UserInfo.Height = cbox_StartNumStart.Height + cbox_StartNumStart.Location.Y - rtbox_UserInfo.Location.Y
        rtbox_UserInfo.Text = "You can assign a unique number to each rider." & vbCrLf
        rtbox_UserInfo.Text &= "On this screen you specify the number to start the numbering from." & vbCrLf
        rtbox_UserInfo.Text &= "All riders, existing and new ones will then automatically be assigned a unique ascending number." & vbCrLf
        rtbox_UserInfo.Text &= "If you later reset the number to start the numbering from, all existing riders will be renumbered."

        ' The window height is derived from the combo's bottom edge plus a 60 px margin, so the
        ' combo is always the lowest control.
        Me.Height = cbox_StartNumStart.Location.Y + cbox_StartNumStart.Height + 60
    End Sub

    Private Sub cbox_StartNumStart_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles cbox_StartNumStart.KeyPress
        ' Only backspace (code 8) and the digits 0 to 9 (codes 48 to 57) reach the combo, and
        ' every other key is swallowed by setting Handled. Leading zeros such as "001" remain
        ' possible.
        If Not (Asc(e.KeyChar) = 8) Then
            If Not (Asc(e.KeyChar) >= 48 And Asc(e.KeyChar) <= 57) Then
                e.Handled = True
            End If
        End If
    End Sub

    Private Sub cbox_StartNumStart_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbox_StartNumStart.TextChanged
        ' Choosing a list item also raises TextChanged, so Save becomes enabled whether the number
        ' was typed or picked.
        If Not (cbox_StartNumStart.Text = "") Then
            btn_SaveClose.Enabled = True
        Else
            btn_SaveClose.Enabled = False
        End If
    End Sub

    Private Sub cbox_StartNumStart_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbox_StartNumStart.SelectedIndexChanged
        lbl_Heading.Focus()
    End Sub

    Private Sub btn_SaveClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_SaveClose.Click

        ' The value is passed back as raw text with no numeric conversion, so it may carry leading
        ' zeros.
        Me.AccessibleName = cbox_StartNumStart.Text

        Me.DialogResult = DialogResult.OK
        Me.Close()
    End Sub

    Private Sub btn_CancelClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_CancelClose.Click

        ' Cancel leaves AccessibleName unset, so only an OK result carries a chosen number.
        Me.DialogResult = DialogResult.Cancel
        Me.Close()
    End Sub
End Class
