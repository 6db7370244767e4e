Public Class EL_FromFile

End Class
