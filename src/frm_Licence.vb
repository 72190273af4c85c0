' Shows the licence text from the application's RTF resource on a fixed-size window without
' minimise or maximise buttons, and closes the window when its button is clicked.
Option Strict On

Public Class frm_Licence

    Private Sub frm_Licence_Load(sender As Object, e As System.EventArgs) Handles Me.Load
        Me.Text = "SyveVel Licence"
        Me.MinimizeBox = False
        Me.MaximizeBox = False
    End Sub

    Private Sub frm_Licence_Shown(sender As Object, e As System.EventArgs) Handles Me.Shown
        ' The text box takes the form's back colour and loses its border, so the licence text
        ' appears drawn directly on the form.
        rtbox_Licence.BackColor = Me.BackColor
        rtbox_Licence.BorderStyle = BorderStyle.None
        btn_Close.Font = New Font("Arial", 16, FontStyle.Bold Or FontStyle.Italic)
        rtbox_Licence.Rtf = My.Resources.Licence
    End Sub

    Private Sub btn_Close_Click(sender As System.Object, e As System.EventArgs) Handles btn_Close.Click
        Me.Close()
    End Sub

End Class
