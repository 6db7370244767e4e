''' <summary>
''' Keeps one shared instance, made by the first GetInstance call. The CS reply handler writes
''' device values into its timer label, delay box and cutoff and range text boxes.
''' </summary>
Public Class CalibrationPanel
    Inherits TaskPanelBase

    Public Shared panelInstance As CalibrationPanel
    Friend lblCalTimer As New Label
    Friend numPUDelay As New NumericUpDown
    Friend txtFSrange As New TextBox
    Friend txtHFcutOff As New TextBox
    Friend txtLowFlowCO As New TextBox

    Public Shared Function GetInstance() As CalibrationPanel
        If panelInstance Is Nothing Then panelInstance = New CalibrationPanel
        Return panelInstance
    End Function

End Class
