Partial Class frm_TPI_RW
    Inherits System.Windows.Forms.Form
End Class
