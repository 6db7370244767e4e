Public Class CopyFilePanel

    Public Shared panelInstance As CopyFilePanel

    Public Sub New()
        InitializeComponent()
    End Sub

    Public Shared Function GetInstance() As CopyFilePanel
        If panelInstance Is Nothing Then panelInstance = New CopyFilePanel
        Return panelInstance
    End Function

End Class
