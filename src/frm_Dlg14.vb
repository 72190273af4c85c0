''' <summary>
''' Shows the fourth data-loss warning: the caption is fixed text, the body comes from the txtF72
''' strings in M15, and a beep follows the text setup, while the buttons only set DialogResult.
''' </summary>
Public Class frm_Dlg14

    Private Sub frm_Dlg14_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        Me.Text = "Warning, - Data will be lost! (4)"
        ApplyLanguage()
        My.Computer.Audio.PlaySystemSound(Media.SystemSounds.Beep)
    End Sub

    Private Sub ApplyLanguage()
        Me.RichTextBox1.Text = M15.txtF72T102
        'RichTextBox 2
        Dim StrVbcrlf As String = vbCrLf & vbCrLf
        Dim StrData1 As String = M15.txtF72T141
        Dim StrData2 As String = M15.txtF72T142
        Dim StrData3 As String = M15.txtF72T143
        Dim StrData4 As String = M15.txtF72T144

        Me.rtbox_1.Text = StrData1 & StrVbcrlf & StrData2 & StrVbcrlf & StrData3 & StrVbcrlf & StrData4
    End Sub

    Private Sub btn_OK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_OK.Click
        ' Assigning DialogResult ends a ShowDialog call with OK and needs no explicit Close.
        Me.DialogResult = Windows.Forms.DialogResult.OK
    End Sub

    Private Sub btn_Cancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Cancel.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
    End Sub
End Class
