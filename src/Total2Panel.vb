''' <summary>
''' A TaskPanelBase page that adds only its shared panelInstance field.
''' </summary>
Public Class Total2Panel
    Inherits TaskPanelBase

    Public Shared panelInstance As Total2Panel

End Class
