''' <summary>One sub or function of a macro.</summary>
Public Class CodeVault
    Public Name As String = ""
    Public Type As String = ""
    Public Parameter As String = ""
    Public ReturnType As String = ""
    Public Code As String = ""
End Class
