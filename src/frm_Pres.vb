Public Class frm_Pres

End Class
