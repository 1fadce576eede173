''' <summary>
''' Returns the typed text as a Message("...") command in RET, then closes.
''' </summary>
Public Class frmMessage

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        RET = "Message(""" & TextBox1.Text & """)"
        Me.Close()
    End Sub
End Class
