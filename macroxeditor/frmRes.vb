Imports System.IO

''' <summary>
''' Lists the files in ResFolder; a file can be added (copied in) or removed, and OK returns the
''' chosen file name in ReturnValue.
''' </summary>
Public Class frmRes
    Inherits Form

    ''' <summary>
    ''' Folder the dialog lists, adds into and deletes from; when it is empty or missing, LoadList
    ''' shows an empty list, and AddFile creates it.
    ''' </summary>
    Public ResFolder As String = ""
    ''' <summary>
    ''' Holds only the selected file's name, without the folder, so the caller must combine it with
    ''' ResFolder; it stays "" after Cancel.
    ''' </summary>
    Public ReturnValue As String = ""
    Friend WithEvents ListBox1 As New ListBox
    Friend WithEvents btnAdd As New Button
    Friend WithEvents btnRemove As New Button
    Friend WithEvents btnOK As New Button
    Friend WithEvents btnCancel As New Button

    Public Sub New()
        Text = "Resources"
        FormBorderStyle = FormBorderStyle.FixedDialog
        StartPosition = FormStartPosition.CenterParent
        MaximizeBox = False
        MinimizeBox = False
        ClientSize = New Size(360, 240)
        ListBox1.SetBounds(8, 8, 260, 224)
        btnAdd.Text = "Add..."
        btnAdd.SetBounds(276, 8, 76, 24)
        btnRemove.Text = "Remove"
        btnRemove.SetBounds(276, 38, 76, 24)
        btnOK.Text = "OK"
        btnOK.SetBounds(276, 178, 76, 24)
        btnCancel.Text = "Cancel"
        ' Clicking Cancel closes the modal dialog through this DialogResult alone, with no
        ' handler, so ReturnValue keeps its old value.
        btnCancel.DialogResult = DialogResult.Cancel
        btnCancel.SetBounds(276, 208, 76, 24)
        Controls.AddRange({ListBox1, btnAdd, btnRemove, btnOK, btnCancel})
        AcceptButton = btnOK
        CancelButton = btnCancel
    End Sub

    Private Sub frmRes_Load(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Load
        LoadList()
    End Sub

    ''' <summary>
    ''' Rebuilds the list from the folder's current files, so it matches the disk after every add or
    ''' remove.
    ''' </summary>
    Public Sub LoadList()
        ListBox1.Items.Clear()
        If Not Directory.Exists(ResFolder) Then Exit Sub
        For Each f As String In Directory.GetFiles(ResFolder)
            ListBox1.Items.Add(Path.GetFileName(f))
        Next
    End Sub

    ''' <summary>Copies the file into ResFolder, which is created when missing.</summary>
    Public Sub AddFile(ByVal fName As String)
        If Not Directory.Exists(ResFolder) Then Directory.CreateDirectory(ResFolder)
        ' Overwrite is on, so a picked file replaces any file of the same name already in
        ' ResFolder.
        File.Copy(fName, Path.Combine(ResFolder, Path.GetFileName(fName)), True)
        LoadList()
    End Sub

    Private Sub btnAdd_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnAdd.Click
        Dim FBrowser As New OpenFileDialog
        If FBrowser.ShowDialog = DialogResult.OK Then AddFile(FBrowser.FileName)
    End Sub

    Private Sub btnRemove_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnRemove.Click
        ' With nothing selected, nothing is deleted.
        If ListBox1.SelectedIndex < 0 Then Exit Sub
        ' ListBox1.Text is the selected item's file name, so combining it with ResFolder gives the
        ' file's full path.
        File.Delete(Path.Combine(ResFolder, ListBox1.Text))
        LoadList()
    End Sub

    ''' <summary>
    ''' A double-click on the list works the same as OK.
    ''' </summary>
    Private Sub btnOK_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnOK.Click, ListBox1.DoubleClick
        ' With no item selected, the list's Text is "", so OK still closes the dialog, and
        ' ReturnValue is "".
        ReturnValue = ListBox1.Text
        ' Setting DialogResult on a modal form closes it, and ShowDialog returns OK.
        DialogResult = DialogResult.OK
    End Sub
End Class
