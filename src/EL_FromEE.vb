Public Class EL_FromEE
    Friend DoZeroNow_Active As Boolean
    Friend EL_Active As Boolean
    Friend ValveModeHold As String = "C"
    Friend allELRecords(64) As ELRecord

    Friend Structure ELRecord
        Dim EventIndex As String
        Dim EL_Date As String
        Dim EL_Time As String
        Dim EventCode As String
        Dim EventDescription As String
    End Structure

End Class
