''' <summary>
''' Shows the third data-loss warning the same way as frm_Dlg12, but with its own caption number and
''' the txtF71 strings from M15, beeping after the text is set and reporting OK or Cancel through
''' DialogResult.
''' </summary>
Public Class frm_Dlg13

    Private Sub frm_Dlg13_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        Me.Text = "Warning, - Data will be lost! (3)"
        ApplyLanguage()
        My.Computer.Audio.PlaySystemSound(Media.SystemSounds.Beep)
    End Sub

    Private Sub ApplyLanguage()
        Me.RichTextBox1.Text = M15.txtF71T102
        'RichTextBox 2
        Dim StrVbcrlf As String = vbCrLf & vbCrLf
        Dim StrData1 As String = M15.txtF71T131
        Dim StrData2 As String = M15.txtF71T132
        Dim StrData3 As String = M15.txtF71T133
        Dim StrData4 As String = M15.txtF71T134

        Me.rtbox_1.Text = StrData1 & StrVbcrlf & StrData2 & StrVbcrlf & StrData3 & StrVbcrlf & StrData4
    End Sub

    Private Sub btn_OK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_OK.Click
        Me.DialogResult = Windows.Forms.DialogResult.OK
    End Sub

    Private Sub btn_Cancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Cancel.Click
        ' Cancel also closes a modal dialog, so the caller sees Cancel rather than OK.
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
    End Sub
End Class
