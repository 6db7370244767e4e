''' <summary>
''' A single shared panel, created by the first GetInstance call. It exposes mask boxes 0 to 15, a
''' combo box and three numeric up-downs as Friend fields.
''' </summary>
Public Class LCD_Panel
    Inherits TaskPanelBase

    Public Shared panelInstance As LCD_Panel
    Friend chkMask(15) As CheckBox
    Friend ComboBox1 As New ComboBox
    Friend NumericUpDown1 As New NumericUpDown
    Friend NumLCD_BL As New NumericUpDown
    Friend NumLCDContrast As New NumericUpDown

    Public Shared Function GetInstance() As LCD_Panel
        If panelInstance Is Nothing Then panelInstance = New LCD_Panel
        Return panelInstance
    End Function

End Class
