' Shows a 600 by 300 popup with a two-line bold italic waiting message. M4.ConfigurePopupWindow
' runs in the constructor and again on Load, after the size is set.
Imports System.Windows.Forms

Public Class PleaseWait

    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        ' Add any initialization after the InitializeComponent() call.

        M4.ConfigurePopupWindow(Me, 0, 0)

        Me.Name = "Please Wait"

        lbl_Msg1.Font = New Font("Arial", 14, FontStyle.Bold Or FontStyle.Italic)
        lbl_Msg1.Text = "Operation in progress ......"
        lbl_Msg1.Location = New Point(50, 50)

        lbl_Msg2.Font = New Font("Arial", 14, FontStyle.Bold Or FontStyle.Italic)
        lbl_Msg2.Text = "Please Wait"
        lbl_Msg2.Location = New Point(100, 150)


    End Sub

    Private Sub PleaseWait_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        ' Each activation moves focus to lbl_Dummy, then Update forces an immediate repaint.
        lbl_Dummy.Focus()
        Me.Update()
    End Sub

    Private Sub PleaseWait_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Runs after the constructor, so this size replaces any size set before Load.
        Me.Size = New System.Drawing.Size(600, 300)

        M4.ConfigurePopupWindow(Me, 0, 0)
    End Sub
End Class
