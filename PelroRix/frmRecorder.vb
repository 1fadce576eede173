''' <summary>
''' Records, through the MouseHook and KeyboardHook, mouse clicks as ClickL/ClickR/ClickM(x,y) lines
''' and keys as Key("...") lines (frmKey's format) until the user presses Stop; ReturnAction holds them.
''' Clicks on the recorder itself are not recorded.
''' </summary>
Public Class frmRecorder
    Inherits Form

    Public ReturnAction As String = ""
    Private WithEvents MHook As New MouseHook
    Private WithEvents KHook As New KeyboardHook
    Friend WithEvents btnStop As New Button

    Public Sub New()
        Text = "Recording..."
        FormBorderStyle = FormBorderStyle.FixedToolWindow
        StartPosition = FormStartPosition.Manual
        Location = New Point(Screen.PrimaryScreen.WorkingArea.Right - 180, Screen.PrimaryScreen.WorkingArea.Top + 20)
        TopMost = True
        ClientSize = New Size(160, 40)
        btnStop.Text = "Stop"
        btnStop.SetBounds(8, 8, 144, 24)
        ' Stop does not take the keyboard, so Space and Enter are recorded instead of pressing it.
        btnStop.TabStop = False
        Controls.Add(btnStop)
    End Sub

    Private Sub frmRecorder_Load(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Load
        MHook.Install()
        KHook.Install()
    End Sub

    Private Sub frmRecorder_FormClosed(ByVal sender As Object, ByVal e As FormClosedEventArgs) Handles Me.FormClosed
        MHook.Uninstall()
        KHook.Uninstall()
        ' AddMyCode ends the inserted code with its own line break.
        ReturnAction = ReturnAction.TrimEnd(ControlChars.Cr, ControlChars.Lf)
    End Sub

    Private Sub btnStop_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnStop.Click
        Close()
    End Sub

    Public Sub AddClick(ByVal fn As String)
        If Bounds.Contains(Cursor.Position) Then Exit Sub
        ReturnAction &= fn & "(" & Cursor.Position.X & "," & Cursor.Position.Y & ")" & vbCrLf
    End Sub

    Private Sub MHook_LeftButtonDown() Handles MHook.LeftButtonDown
        AddClick("ClickL")
    End Sub

    Private Sub MHook_RightButtonDown() Handles MHook.RightButtonDown
        AddClick("ClickR")
    End Sub

    Private Sub MHook_MiddleButtonDown() Handles MHook.MiddleButtonDown
        AddClick("ClickM")
    End Sub

    Private Sub KHook_KeyUp(ByVal vk As KeyboardHook.VKeys) Handles KHook.KeyUp
        Dim k As String = CType(vk, WindowsInput.Native.VirtualKeyCode).ToString()
        ' As in frmKey, VK_A becomes A and VK_5 becomes 5.
        If k.StartsWith("VK_") And k.Length = 4 Then k = k.Replace("VK_", "")
        ReturnAction &= "Key(""" & k & """)" & vbCrLf
    End Sub
End Class
