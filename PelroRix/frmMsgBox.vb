''' <summary>Asks a question with Yes, No and Cancel.</summary>
Public Class frmMsgBox
    Inherits Form

    Friend Label1 As New Label
    Friend btnYes As New Button
    Friend btnNo As New Button
    Friend btnCancel As New Button

    Public Sub New()
        Text = "PelroRix"
        FormBorderStyle = FormBorderStyle.FixedDialog
        StartPosition = FormStartPosition.CenterParent
        MaximizeBox = False
        MinimizeBox = False
        ClientSize = New Size(360, 100)
        Label1.SetBounds(12, 12, 336, 44)
        btnYes.Text = "Yes"
        btnYes.DialogResult = DialogResult.Yes
        btnYes.SetBounds(110, 66, 75, 24)
        btnNo.Text = "No"
        btnNo.DialogResult = DialogResult.No
        btnNo.SetBounds(191, 66, 75, 24)
        btnCancel.Text = "Cancel"
        btnCancel.DialogResult = DialogResult.Cancel
        btnCancel.SetBounds(272, 66, 75, 24)
        Controls.AddRange({Label1, btnYes, btnNo, btnCancel})
        AcceptButton = btnYes
        CancelButton = btnCancel
    End Sub
End Class
