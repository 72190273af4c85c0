Partial Class frm_Pres
    Inherits System.Windows.Forms.Form
End Class
