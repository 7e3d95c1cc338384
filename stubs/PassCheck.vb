' Licence stand-in: the maker's password scheme is not available, so this check refuses every
' password. Only a real licence check may ever answer True.
Namespace KaniPassCheck
    Public Class PassCheck
        Public Shared Function Check_Password(strProductID As String, intPassHoushiki As Integer, strPassword As String) As Boolean
            Return False
        End Function
    End Class
End Namespace
