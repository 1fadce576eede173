''' <summary>Help > Info: the program's name and version.</summary>
Public Class frmInfo
    Inherits Form

    ''' <summary>
    ''' The dialog is built entirely in code. Both AcceptButton and CancelButton point at OK, so
    ''' Enter and Esc both close it, and OK's DialogResult ends a modal ShowDialog.
    ''' </summary>
    Public Sub New()
        Text = "Info"
        FormBorderStyle = FormBorderStyle.FixedDialog
        StartPosition = FormStartPosition.CenterParent
        MaximizeBox = False
        MinimizeBox = False
        ClientSize = New Size(260, 100)
        Dim lbl As New Label
        ' The version shown is Application.ProductVersion, the product version of the running
        ' assembly.
        lbl.Text = "PelroRix" & vbCrLf & "Version " & Application.ProductVersion
        lbl.SetBounds(12, 12, 236, 46)
        Dim ok As New Button With {.Text = "OK", .DialogResult = DialogResult.OK}
        ok.SetBounds(173, 68, 75, 24)
        Controls.AddRange({lbl, ok})
        AcceptButton = ok
        CancelButton = ok
    End Sub
End Class
