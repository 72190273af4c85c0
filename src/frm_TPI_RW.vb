Public Class frm_TPI_RW

End Class
