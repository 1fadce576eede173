<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class comEnPiBox
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents Menu_Popup As System.Windows.Forms.ContextMenu
    Friend WithEvents MenuItem1 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem2 As System.Windows.Forms.MenuItem
    Friend WithEvents MarkWide As System.Windows.Forms.MenuItem
    Friend WithEvents MarkMid As System.Windows.Forms.MenuItem
    Friend WithEvents MarkThin As System.Windows.Forms.MenuItem
    Friend WithEvents MarkRed As System.Windows.Forms.MenuItem
    Friend WithEvents MarkWhite As System.Windows.Forms.MenuItem
    Friend WithEvents MarkBlack As System.Windows.Forms.MenuItem
    Friend WithEvents ClearMark As System.Windows.Forms.MenuItem
    Friend WithEvents ConfirmSelection As System.Windows.Forms.MenuItem

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox
        Me.Menu_Popup = New System.Windows.Forms.ContextMenu
        Me.ClearMark = New System.Windows.Forms.MenuItem
        Me.ConfirmSelection = New System.Windows.Forms.MenuItem
        Me.MenuItem1 = New System.Windows.Forms.MenuItem
        Me.MarkWide = New System.Windows.Forms.MenuItem
        Me.MarkMid = New System.Windows.Forms.MenuItem
        Me.MarkThin = New System.Windows.Forms.MenuItem
        Me.MenuItem2 = New System.Windows.Forms.MenuItem
        Me.MarkRed = New System.Windows.Forms.MenuItem
        Me.MarkWhite = New System.Windows.Forms.MenuItem
        Me.MarkBlack = New System.Windows.Forms.MenuItem
        Me.SuspendLayout()
        '
        'PictureBox1
        '
        Me.PictureBox1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.PictureBox1.Location = New System.Drawing.Point(0, 8)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(114, 71)
        Me.PictureBox1.TabIndex = 0
        Me.PictureBox1.TabStop = False
        '
        'Menu_Popup
        '
        Me.Menu_Popup.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.ClearMark, Me.ConfirmSelection, Me.MenuItem1, Me.MenuItem2})
        '
        'ClearMark
        '
        Me.ClearMark.Index = 0
        Me.ClearMark.Text = "Clear Mark"
        '
        'ConfirmSelection
        '
        Me.ConfirmSelection.Index = 1
        Me.ConfirmSelection.Text = "Confirm Selection"
        '
        'MenuItem1
        '
        Me.MenuItem1.Index = 2
        Me.MenuItem1.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MarkWide, Me.MarkMid, Me.MarkThin})
        Me.MenuItem1.Text = "Mark Width"
        '
        'MarkWide
        '
        Me.MarkWide.Index = 0
        Me.MarkWide.Text = "Wide"
        '
        'MarkMid
        '
        Me.MarkMid.Index = 1
        Me.MarkMid.Text = "Middle"
        '
        'MarkThin
        '
        Me.MarkThin.Index = 2
        Me.MarkThin.Text = "Thin"
        '
        'MenuItem2
        '
        Me.MenuItem2.Index = 3
        Me.MenuItem2.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MarkRed, Me.MarkWhite, Me.MarkBlack})
        Me.MenuItem2.Text = "Mark Color"
        '
        'MarkRed
        '
        Me.MarkRed.Index = 0
        Me.MarkRed.Text = "Red"
        '
        'MarkWhite
        '
        Me.MarkWhite.Index = 1
        Me.MarkWhite.Text = "White"
        '
        'MarkBlack
        '
        Me.MarkBlack.Index = 2
        Me.MarkBlack.Text = "Black"
        '
        'comEnPiBox
        '
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.PictureBox1})
        Me.Name = "comEnPiBox"
        Me.Size = New System.Drawing.Size(120, 64)
        Me.ResumeLayout(False)

    End Sub

End Class
