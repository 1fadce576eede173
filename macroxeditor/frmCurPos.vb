''' <summary>The small borderless window beside the pointer that shows its position while ClickWaitLoop waits.</summary>
Public Class frmCurPos
    Inherits Form

    Friend Label1 As New Label

    Public Sub New()
        FormBorderStyle = FormBorderStyle.None
        StartPosition = FormStartPosition.Manual
        ShowInTaskbar = False
        TopMost = True
        BackColor = SystemColors.Info
        Label1.AutoSize = True
        Label1.Location = New Point(1, 1)
        Controls.Add(Label1)
    End Sub
End Class
