' Stand-in for the maker's licence server (not to be had): it knows no keys and refuses every request.
Public Class LicenceServer
    ''' <summary>Asks whether key is a valid licence key; this stand-in always answers no.</summary>
    Public Shared Function Validate(ByVal key As String) As Boolean
        Return False
    End Function
End Class
