Public Class frm_MsgBox

End Class
