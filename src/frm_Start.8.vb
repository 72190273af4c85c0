Partial Public Class frm_Start
    Inherits System.Windows.Forms.Form

End Class
