' Stands in for the Rockey hardware dongle: no dongle is present here.
Public Class Rockey
    Public Shared Function Find() As Boolean
        Return False
    End Function
End Class
