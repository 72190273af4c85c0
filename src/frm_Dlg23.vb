''' <summary>
''' A blank form with no controls and no close box.
''' </summary>
Public Class frm_Dlg23

    Public Sub New()
        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

    End Sub

End Class
