''' <summary>
''' Base of the Device Settings pages: a description box and a group box with the
''' "Set Values" and "Reset Values" buttons. Each page keeps its own panelInstance.
''' </summary>
Public Class TaskPanelBase

    Public Sub New()
        InitializeComponent()
    End Sub

End Class
