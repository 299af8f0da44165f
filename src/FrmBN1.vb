Public Class FrmBN1

End Class
