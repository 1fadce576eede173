''' <summary>A plain form; only the unwired TestToolStripMenuItem_Click makes one.</summary>
Public Class frmUpdate
    Inherits Form
End Class
