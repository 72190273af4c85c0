''' <summary>
''' Warns that data will be lost and lets the user confirm or cancel. On load it sets a fixed
''' caption, fills the texts from the language strings and plays the system beep. The caller reads
''' the OK or Cancel result to decide whether to go ahead.
''' </summary>
Public Class frm_Dlg11

    Private Sub frm_Dlg11_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        Me.Text = "Warning, - Data will be lost! (1)"
        Me.ApplyLanguage()
        My.Computer.Audio.PlaySystemSound(System.Media.SystemSounds.Beep)
    End Sub

    Private Sub ApplyLanguage()
        Me.RichTextBox1.Text = txtF69T102
        Dim tmpCrLf     As String = vbCrLf & vbCrLf
        Dim tmpStr1     As String = txtF69T111
        Dim tmpStr2     As String = txtF69T112
        Dim tmpStr3     As String = txtF69T113
        Dim tmpStr4     As String = txtF69T114
        ' Joins the four strings into separate paragraphs, with a blank line between each pair.
        Me.rtbox_1.Text = tmpStr1 & tmpCrLf & tmpStr2 & tmpCrLf & tmpStr3 & tmpCrLf & tmpStr4
    End Sub

    Private Sub btn_OK_Click(sender As System.Object, e As System.EventArgs) Handles btn_OK.Click
        Me.DialogResult = Windows.Forms.DialogResult.OK
    End Sub

    Private Sub btn_Cancel_Click(sender As System.Object, e As System.EventArgs) Handles btn_Cancel.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
    End Sub

End Class
