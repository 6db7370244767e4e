''' <summary>
''' Declares a TaskPanelBase panel with one shared MyPanel field.
''' </summary>
Public Class MyPanel
    Inherits TaskPanelBase

    Private Shared panelInstance As MyPanel

End Class
