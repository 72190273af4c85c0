Public Class frm_OSSswitches

End Class
