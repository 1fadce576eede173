''' <summary>
''' Declares a string-to-string function delegate type and a module holding one project-wide public
''' string.
''' </summary>
Public Delegate Function MyStringDelegate(ByVal input As String) As String
Module modMcx
    Public RET As String
End Module
