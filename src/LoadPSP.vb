Public Class LoadPSP
    Friend ValidStepCounter As Integer

End Class
