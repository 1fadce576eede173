''' <summary>Help > Info: the program's name and version.</summary>
Public Class frmInfo
    Inherits Form

    Public Sub New()
        Text = "Info"
        FormBorderStyle = FormBorderStyle.FixedDialog
        StartPosition = FormStartPosition.CenterParent
        MaximizeBox = False
        MinimizeBox = False
        ClientSize = New Size(260, 70)
        Dim lbl As New Label
        lbl.Text = "PelroRix" & vbCrLf & "Version " & Application.ProductVersion
        lbl.SetBounds(12, 12, 236, 46)
        Controls.Add(lbl)
    End Sub
End Class
