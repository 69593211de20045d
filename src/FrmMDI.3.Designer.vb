Partial Class FrmMDI
    Inherits System.Windows.Forms.Form

    Friend WithEvents CreazioneDDTPerNegoziToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator27 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ConfermaArrivoMerceToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator28 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents VerificaProposteOrdineAperteToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents FineToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
End Class
