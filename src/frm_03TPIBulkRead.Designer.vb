Partial Class frm_03TPIBulkRead
    Inherits System.Windows.Forms.Form
End Class
