Public Class EditConfig
    Friend ReadyToReadEE As Boolean
    Friend txtBoxes As New List(Of TextBox)

End Class
