''' <summary>Asks for a text; OK gives ReturnValue, the code line that types it, e.g. Text("hello").</summary>
Public Class frmText
    Inherits Form

    Public ReturnValue As String = ""
    Friend TextBox1 As New TextBox
    Friend WithEvents Button1 As New Button
    Friend WithEvents Button2 As New Button

    Public Sub New()
        Text = "Text"
        FormBorderStyle = FormBorderStyle.FixedDialog
        StartPosition = FormStartPosition.CenterParent
        MaximizeBox = False
        MinimizeBox = False
        ClientSize = New Size(360, 70)
        TextBox1.SetBounds(8, 8, 344, 20)
        Button1.Text = "OK"
        Button1.SetBounds(196, 38, 75, 24)
        Button2.Text = "Cancel"
        Button2.SetBounds(277, 38, 75, 24)
        Controls.AddRange({TextBox1, Button1, Button2})
        AcceptButton = Button1
        CancelButton = Button2
    End Sub

    Private Sub Button1_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Button1.Click
        ' Each quote is doubled so the typed text stays one string literal; for example, say "hi"
        ' gives Text("say ""hi"""). Close without a DialogResult makes ShowDialog return Cancel
        ' even here, so callers must test ReturnValue, not the result.
        ReturnValue = "Text(""" & TextBox1.Text.Replace("""", """""") & """)"
        Close()
    End Sub

    Private Sub Button2_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Button2.Click
        ' ReturnValue stays "", which tells the caller nothing was entered.
        Close()
    End Sub
End Class
