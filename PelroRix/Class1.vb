''' <summary>
''' An empty interface whose only member is a nested class that itself has no members.
''' </summary>
Public Interface Class1
    Class class1

    End Class
End Interface
