Public Class FrmBM1

End Class
