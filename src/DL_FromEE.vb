''' <summary>
''' A form class whose only member is the Friend flag DL_Active.
''' </summary>
Public Class DL_FromEE
    Friend DL_Active As Boolean

End Class
