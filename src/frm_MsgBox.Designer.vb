Partial Class frm_MsgBox
    Inherits System.Windows.Forms.Form
End Class
