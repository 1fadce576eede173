''' <summary>Adds or edits a sub or function: its name, type, parameters and return type.</summary>
Public Class frmSub
    Inherits Form

    Friend txtName As New TextBox
    Friend cmbType As New ComboBox
    Friend txtParameter As New TextBox
    Friend cmbReturnType As New ComboBox
    Friend btnOK As New Button
    Friend btnCancel As New Button

    Public Sub New()
        Text = "Add Sub / Function"
        FormBorderStyle = FormBorderStyle.FixedDialog
        StartPosition = FormStartPosition.CenterParent
        MaximizeBox = False
        MinimizeBox = False
        ClientSize = New Size(330, 150)
        ' Each of the four rows starts 26 pixels below the last, so the rows begin at y 10, 36, 62
        ' and 88.
        Dim y As Integer = 10
        For Each pair In {New KeyValuePair(Of String, Control)("Name", txtName), New KeyValuePair(Of String, Control)("Type", cmbType),
                          New KeyValuePair(Of String, Control)("Parameter", txtParameter), New KeyValuePair(Of String, Control)("Return type", cmbReturnType)}
            Dim lbl As New Label
            lbl.Text = pair.Key
            ' The label sits 3 pixels lower than its field and ends at x 88, before the field
            ' starts at 92.
            lbl.SetBounds(8, y + 3, 80, 20)
            pair.Value.SetBounds(92, y, 230, 20)
            Controls.Add(lbl)
            Controls.Add(pair.Value)
            y += 26
        Next
        ' DropDownList limits Type to the two listed entries, and index 0 preselects "sub".
        cmbType.DropDownStyle = ComboBoxStyle.DropDownList
        cmbType.Items.AddRange({"sub", "function"})
        cmbType.SelectedIndex = 0
        ' The default combo style lets the user type a return type that is not in this list.
        cmbReturnType.Items.AddRange({"String", "Integer", "Boolean", "Double", "Object"})
        btnOK.Text = "OK"
        btnOK.DialogResult = DialogResult.OK
        ' The buttons sit below the last row, which ends at y 108. Cancel's right edge is 322, the
        ' same as the fields' right edge.
        btnOK.SetBounds(166, 116, 75, 24)
        btnCancel.Text = "Cancel"
        btnCancel.DialogResult = DialogResult.Cancel
        btnCancel.SetBounds(247, 116, 75, 24)
        Controls.AddRange({btnOK, btnCancel})
        AcceptButton = btnOK
        CancelButton = btnCancel
    End Sub
End Class
