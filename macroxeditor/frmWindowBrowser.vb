' Lets the user choose a window title and hands it back to the caller. On load, the window list
' from MCX5 fills both the list box and the text box's autocomplete. Button1 or a double-click
' stores the text box value in ReturnValue and closes, while Button2 closes and leaves ReturnValue
' empty.
Option Explicit On
Imports mcx5
Public Class frmWindowBrowser
    Public ReturnValue As String = ""
    Private Sub frmWindowBrowser_Load(ByVal sender As System.Object, _
    ByVal e As System.EventArgs) Handles MyBase.Load
        Dim acs As New AutoCompleteStringCollection
        ' Refreshes WindowList before its values are read below.
        MCX5.MCX5.GetWindowList("")
        For Each key In MCX5.MCX5.WindowList.Keys
            WindowListBox.Items.Add(MCX5.MCX5.WindowList(key).ToString)
            acs.Add(MCX5.MCX5.WindowList(key).ToString)
        Next
        txtWindowTitle.AutoCompleteCustomSource = acs
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        meClose()
    End Sub
    Public Sub meClose()
        ReturnValue = txtWindowTitle.Text
        Close()
    End Sub
    ''' <summary>
    ''' Closes without touching ReturnValue, so it stays "".
    ''' </summary>
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        Close()
    End Sub

    Private Sub WindowListBox_MouseDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles WindowListBox.MouseDoubleClick
        meClose()
    End Sub

    Private Sub WindowListBox_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles WindowListBox.SelectedIndexChanged
        ' Copies the picked entry into the text box, so meClose returns either a picked or a typed
        ' title.
        txtWindowTitle.Text = WindowListBox.Text
    End Sub

End Class
