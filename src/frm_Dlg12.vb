''' <summary>
''' Shows a data-loss warning: on load it sets a fixed caption, fills both text boxes with M15
''' strings and then beeps, while OK and Cancel only set DialogResult for the caller to read.
''' </summary>
Public Class frm_Dlg12

    Private Sub frm_Dlg12_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        Me.Text = "Warning, - Data will be lost! (2)"
        ApplyLanguage()
        My.Computer.Audio.PlaySystemSound(Media.SystemSounds.Beep)
    End Sub

    Private Sub ApplyLanguage()
        Me.RichTextBox1.Text = M15.txtF70T102
        'RichTextBox 2
        Dim StrVbcrlf As String = vbCrLf & vbCrLf
        Dim StrData1 As String = M15.txtF70T121
        Dim StrData2 As String = M15.txtF70T122
        Dim StrData3 As String = M15.txtF70T123
        Dim StrData4 As String = M15.txtF70T124

        Me.rtbox_1.Text = StrData1 & StrVbcrlf & StrData2 & StrVbcrlf & StrData3 & StrVbcrlf & StrData4
    End Sub

    Private Sub btn_OK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_OK.Click
        ' Setting DialogResult on a form opened with ShowDialog closes it and returns this value
        ' to the caller.
        Me.DialogResult = Windows.Forms.DialogResult.OK
    End Sub

    Private Sub btn_Cancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Cancel.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
    End Sub
End Class
