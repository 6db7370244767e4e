Public Class HW_RS485Find
    Friend AddressHold As String
    Friend SearchAddress_Active As Boolean
    Friend AddressFound As Boolean
    Friend NewAddressCheck_Request As Boolean
    Friend AddressChanged_Success As Boolean

End Class
