Public Class DL_FromFile

End Class
