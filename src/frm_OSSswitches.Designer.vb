Partial Class frm_OSSswitches
    Inherits System.Windows.Forms.Form
End Class
