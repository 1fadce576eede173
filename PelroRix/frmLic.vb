''' <summary>The licence dialog: the licence text, a key box, Activate, and going on in demo mode.</summary>
Public Class frmLic
    Inherits Form

    ''' <summary>
    ''' This stays False unless the entered key passes CheckLicence. CheckMyLicence reads it after
    ''' ShowDialog to decide whether to check again.
    ''' </summary>
    Public isActivated As Boolean = False
    Friend txtText As New TextBox
    Friend txtKey As New TextBox
    Friend WithEvents btnActivate As New Button
    Friend WithEvents btnDemo As New Button

    Public Sub New()
        Text = "PelroRix licence"
        FormBorderStyle = FormBorderStyle.FixedDialog
        StartPosition = FormStartPosition.CenterScreen
        MaximizeBox = False
        MinimizeBox = False
        ClientSize = New Size(420, 300)
        txtText.Multiline = True
        txtText.ReadOnly = True
        txtText.ScrollBars = ScrollBars.Vertical
        txtText.TabStop = False
        txtText.Text = My.Resources.txtLicence
        txtText.SetBounds(8, 8, 404, 220)
        txtKey.SetBounds(8, 236, 404, 20)
        btnActivate.Text = "Activate"
        btnActivate.SetBounds(226, 266, 90, 26)
        btnDemo.Text = "Demo"
        btnDemo.SetBounds(322, 266, 90, 26)
        Controls.AddRange({txtText, txtKey, btnActivate, btnDemo})
        ' Enter triggers Demo rather than Activate, so pressing Enter goes on in demo mode.
        AcceptButton = btnDemo
    End Sub

    Private Sub btnActivate_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnActivate.Click
        ' The trimmed key is stored before the check, and it stays stored even when the check
        ' refuses it.
        lic.SaveS("licence", txtKey.Text.Trim)
        If lic.CheckLicence() Then
            isActivated = True
            Close()
        Else
            MsgBox("The licence key was refused.", MsgBoxStyle.Exclamation, "PelroRix")
        End If
    End Sub

    ''' <summary>
    ''' Closing here leaves isActivated False, so the caller goes on without activation.
    ''' </summary>
    Private Sub btnDemo_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnDemo.Click
        Close()
    End Sub
End Class
