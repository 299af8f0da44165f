Public Class FrmBM2

End Class
