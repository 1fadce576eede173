<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmEditor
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
    <System.STAThread()> _
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmEditor))
        Me.SEdit = New QWhale.Editor.SyntaxEdit(Me.components)
        Me.VbParser1 = New QWhale.Syntax.Parsers.VbParser
        Me.textSource1 = New QWhale.Editor.TextSource.TextSource(Me.components)
        Me.BWorker = New System.ComponentModel.BackgroundWorker
        Me.SandDockManager1 = New TD.SandDock.SandDockManager
        Me.SandDockManager2 = New TD.SandDock.SandDockManager
        Me.LogWindow = New TD.SandDock.DockableWindow
        Me.Loglist = New System.Windows.Forms.ListBox
        Me.DockContainer1 = New TD.SandDock.DockContainer
        Me.DockableWindow1 = New TD.SandDock.DockableWindow
        Me.W1help = New System.Windows.Forms.WebBrowser
        Me.LogWindow.SuspendLayout()
        Me.DockContainer1.SuspendLayout()
        Me.DockableWindow1.SuspendLayout()
        Me.SuspendLayout()
        '
        'SEdit
        '
        Me.SEdit.AutoCorrection = True
        Me.SEdit.BackColor = System.Drawing.SystemColors.Window
        Me.SEdit.BorderStyle = QWhale.Common.EditBorderStyle.None
        Me.SEdit.Braces.ForeColor = System.Drawing.Color.DarkRed
        Me.SEdit.Braces.UseRoundRect = True
        Me.SEdit.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.SEdit.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SEdit.Font = New System.Drawing.Font("Courier New", 10.0!)
        Me.SEdit.Gutter.LineNumbersAlignment = System.Drawing.StringAlignment.Far
        Me.SEdit.Gutter.LineNumbersBackColor = System.Drawing.Color.Silver
        Me.SEdit.Gutter.LineNumbersForeColor = System.Drawing.Color.WhiteSmoke
        Me.SEdit.Gutter.LineNumbersLeftIndent = 30
        Me.SEdit.Gutter.LineNumbersRightIndent = 10
        Me.SEdit.Gutter.Options = CType(89, QWhale.Editor.GutterOptions)
        Me.SEdit.HyperText.HighlightHyperText = True
        Me.SEdit.IndentOptions = QWhale.Editor.TextSource.IndentOptions.None
        Me.SEdit.KeepCaretOnLostFocus = True
        Me.SEdit.LineSeparator.ContentDividerColor = System.Drawing.Color.LightGoldenrodYellow
        Me.SEdit.LineSeparator.HighlightBackColor = System.Drawing.Color.LemonChiffon
        Me.SEdit.LineSeparator.HighlightForeColor = System.Drawing.Color.Black
        Me.SEdit.LineSeparator.LineColor = System.Drawing.Color.White
        Me.SEdit.LineSeparator.Options = CType(1, QWhale.Editor.SeparatorOptions)
        Me.SEdit.Location = New System.Drawing.Point(0, 0)
        Me.SEdit.Name = "SEdit"
        Me.SEdit.Outlining.AllowOutlining = True
        Me.SEdit.Outlining.OutlineOptions = CType(6, QWhale.Editor.OutlineOptions)
        Me.SEdit.Padding = New System.Windows.Forms.Padding(20, 20, 0, 0)
        Me.SEdit.Size = New System.Drawing.Size(940, 492)
        Me.SEdit.TabIndex = 0
        Me.SEdit.Text = ""
        Me.SEdit.WordWrap = True
        '
        'VbParser1
        '
        Me.VbParser1.DefaultState = 0
        Me.VbParser1.Options = CType(4063, QWhale.Syntax.SyntaxOptions)
        Me.VbParser1.SmartFormatChars = New Char() {Global.Microsoft.VisualBasic.ChrW(88)}
        Me.VbParser1.XmlScheme = resources.GetString("VbParser1.XmlScheme")
        '
        'textSource1
        '
        Me.textSource1.HighlightHyperText = True
        Me.textSource1.IndentOptions = QWhale.Editor.TextSource.IndentOptions.None
        Me.textSource1.Text = Global.Microsoft.VisualBasic.ChrW(9) & Global.Microsoft.VisualBasic.ChrW(9) & "Public Sub TestMethod(ByVal count As integer)" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        '
        'BWorker
        '
        Me.BWorker.WorkerReportsProgress = True
        Me.BWorker.WorkerSupportsCancellation = True
        '
        'SandDockManager1
        '
        Me.SandDockManager1.DockSystemContainer = Me.SEdit
        Me.SandDockManager1.OwnerForm = Me
        '
        'SandDockManager2
        '
        Me.SandDockManager2.DockSystemContainer = Me
        Me.SandDockManager2.OwnerForm = Me
        '
        'LogWindow
        '
        Me.LogWindow.Collapsed = True
        Me.LogWindow.Controls.Add(Me.Loglist)
        Me.LogWindow.Guid = New System.Guid("a816d4d0-19be-4db7-88b7-09042ea9dcec")
        Me.LogWindow.Location = New System.Drawing.Point(0, 22)
        Me.LogWindow.Name = "LogWindow"
        Me.LogWindow.ShowOptions = False
        Me.LogWindow.Size = New System.Drawing.Size(940, 82)
        Me.LogWindow.TabIndex = 0
        Me.LogWindow.Text = "Log"
        '
        'Loglist
        '
        Me.Loglist.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Loglist.FormattingEnabled = True
        Me.Loglist.Location = New System.Drawing.Point(0, 0)
        Me.Loglist.Name = "Loglist"
        Me.Loglist.Size = New System.Drawing.Size(940, 82)
        Me.Loglist.TabIndex = 0
        '
        'DockContainer1
        '
        Me.DockContainer1.ContentSize = 124
        Me.DockContainer1.Controls.Add(Me.DockableWindow1)
        Me.DockContainer1.Controls.Add(Me.LogWindow)
        Me.DockContainer1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.DockContainer1.LayoutSystem = New TD.SandDock.SplitLayoutSystem(New System.Drawing.SizeF(250.0!, 400.0!), System.Windows.Forms.Orientation.Vertical, New TD.SandDock.LayoutSystemBase() {New TD.SandDock.ControlLayoutSystem(New System.Drawing.SizeF(250.0!, 400.0!), New TD.SandDock.DockControl() {Me.DockableWindow1, Me.LogWindow}, Me.LogWindow)})
        Me.DockContainer1.Location = New System.Drawing.Point(0, 364)
        Me.DockContainer1.Manager = Me.SandDockManager2
        Me.DockContainer1.Name = "DockContainer1"
        Me.DockContainer1.Size = New System.Drawing.Size(940, 128)
        Me.DockContainer1.TabIndex = 1
        '
        'DockableWindow1
        '
        Me.DockableWindow1.Controls.Add(Me.W1help)
        Me.DockableWindow1.Guid = New System.Guid("2b668a37-12e4-4da3-8559-71412ea4db38")
        Me.DockableWindow1.Location = New System.Drawing.Point(0, 22)
        Me.DockableWindow1.Name = "DockableWindow1"
        Me.DockableWindow1.Size = New System.Drawing.Size(940, 82)
        Me.DockableWindow1.TabIndex = 0
        Me.DockableWindow1.Text = "Help"
        '
        'W1help
        '
        Me.W1help.Dock = System.Windows.Forms.DockStyle.Fill
        Me.W1help.Location = New System.Drawing.Point(0, 0)
        Me.W1help.MinimumSize = New System.Drawing.Size(20, 20)
        Me.W1help.Name = "W1help"
        Me.W1help.Size = New System.Drawing.Size(940, 82)
        Me.W1help.TabIndex = 0
        '
        'frmEditor
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(940, 492)
        Me.Controls.Add(Me.DockContainer1)
        Me.Controls.Add(Me.SEdit)
        Me.Name = "frmEditor"
        Me.Text = "frmEditor"
        Me.LogWindow.ResumeLayout(False)
        Me.DockContainer1.ResumeLayout(False)
        Me.DockableWindow1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents SEdit As QWhale.Editor.SyntaxEdit
    Friend WithEvents VbParser1 As QWhale.Syntax.Parsers.VbParser
    Private WithEvents textSource1 As QWhale.Editor.TextSource.TextSource
    Public WithEvents BWorker As System.ComponentModel.BackgroundWorker
    Friend WithEvents SandDockManager1 As TD.SandDock.SandDockManager
    Friend WithEvents DockContainer1 As TD.SandDock.DockContainer
    Friend WithEvents LogWindow As TD.SandDock.DockableWindow
    Friend WithEvents SandDockManager2 As TD.SandDock.SandDockManager
    Friend WithEvents Loglist As System.Windows.Forms.ListBox
    Friend WithEvents DockableWindow1 As TD.SandDock.DockableWindow
    Friend WithEvents W1help As System.Windows.Forms.WebBrowser
End Class
