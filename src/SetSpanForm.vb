Public Class SetSpanForm
    Friend ValveModeHold As String = "C"

End Class
