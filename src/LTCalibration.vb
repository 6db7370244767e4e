Public Class LTCalibration
    Friend EELoadActive As Boolean
    Friend txtFreqVal(10) As TextBox
    Friend FValue(10) As String
    Friend txtPFS(10) As TextBox
    Friend PFS(10) As String

End Class
