''' <summary>
''' Two handler signatures: one takes a string fName, the other nothing.
''' </summary>
Public Delegate Sub CropEndEventHandler(ByVal fName As String)
Public Delegate Sub ClickEndEventHandler()
