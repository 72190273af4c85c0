''' <summary>
''' There is no close box, so Yes for View Competitions and No for Exit without Saving are the only
''' results.
''' </summary>
Public Class frm_Dlg22

    Public Sub New()
        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

    End Sub

    Private Sub btn_Yes_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Yes.Click
        Me.DialogResult = Windows.Forms.DialogResult.Yes
    End Sub

    Private Sub btn_No_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_No.Click
        Me.DialogResult = Windows.Forms.DialogResult.No
    End Sub

End Class
