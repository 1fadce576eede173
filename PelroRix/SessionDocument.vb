''' <summary>
''' Plain record of a file name, window origin coordinates and index, defaulting to empty and zero.
''' </summary>
Public Class SessionDocument
    Public FileName As String = ""
    Public WindowOriginX As Integer = 0
    Public WindowOriginY As Integer = 0
    Public Index As Integer = 0
End Class
