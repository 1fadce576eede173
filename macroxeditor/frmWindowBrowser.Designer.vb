<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmWindowBrowser
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.WindowListBox = New System.Windows.Forms.ListBox()
        Me.txtWindowTitle = New System.Windows.Forms.TextBox()
        Me.SuspendLayout()
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(199, 377)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(124, 35)
        Me.Button1.TabIndex = 0
        Me.Button1.Text = "&OK"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'Button2
        '
        Me.Button2.Location = New System.Drawing.Point(329, 377)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(124, 35)
        Me.Button2.TabIndex = 1
        Me.Button2.Text = "&Abbrechen"
        Me.Button2.UseVisualStyleBackColor = True
        '
        'WindowListBox
        '
        Me.WindowListBox.FormattingEnabled = True
        Me.WindowListBox.Location = New System.Drawing.Point(12, 42)
        Me.WindowListBox.Name = "WindowListBox"
        Me.WindowListBox.Size = New System.Drawing.Size(441, 329)
        Me.WindowListBox.Sorted = True
        Me.WindowListBox.TabIndex = 2
        '
        'txtWindowTitle
        '
        Me.txtWindowTitle.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.txtWindowTitle.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.CustomSource
        Me.txtWindowTitle.Location = New System.Drawing.Point(12, 16)
        Me.txtWindowTitle.Name = "txtWindowTitle"
        Me.txtWindowTitle.Size = New System.Drawing.Size(441, 20)
        Me.txtWindowTitle.TabIndex = 3
        '
        'frmWindowBrowser
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(465, 421)
        Me.Controls.Add(Me.txtWindowTitle)
        Me.Controls.Add(Me.WindowListBox)
        Me.Controls.Add(Me.Button2)
        Me.Controls.Add(Me.Button1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.SizableToolWindow
        Me.Name = "frmWindowBrowser"
        Me.Text = "frmWindowBrowser"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents WindowListBox As System.Windows.Forms.ListBox
    Friend WithEvents txtWindowTitle As System.Windows.Forms.TextBox
End Class
