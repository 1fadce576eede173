''' <summary>
''' Holds one entry's name, folder, key, tags, image, folder flag and delegate.
''' </summary>
Class myFunction
    Public FunctionName, Folder, Key, Tag As String
    Public Pic As Image
    Public isFolder As Boolean
    Public dlg As MyStringDelegate
    Public tags As String
End Class
