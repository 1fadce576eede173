''' <summary>
''' The licence check and the program's settings (window state, gac flag, licence key), kept with
''' Visual Basic's SaveSetting so that a restart reads them back.
''' </summary>
Module lic
    Public isFull As Boolean = False

    ''' <summary>Asks the licence server about the stored key; without a valid key the program runs in demo mode.</summary>
    Public Function CheckLicence() As Boolean
        Dim key As String = GetS("licence", "")
        isFull = key <> "" AndAlso LicenceServer.Validate(key)
        Return isFull
    End Function

    Public Sub SaveS(ByVal name As String, ByVal value As String)
        SaveSetting("PelroRix", "Settings", name, value)
    End Sub

    Public Function GetS(ByVal name As String, ByVal defaultValue As String) As String
        Return GetSetting("PelroRix", "Settings", name, defaultValue)
    End Function
End Module
