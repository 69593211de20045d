Imports WindowsApplication1.clDocumento

Partial Public Class FrmMDI
    Inherits Form

    Private Sub RegistrazioneInMAGODegliIncassiPOSToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles RegistrazioneInMAGODegliIncassiPOSToolStripMenuItem.Click
        ' Modal call: the shell waits here until the receipt-registration dialog is dismissed.
        Frm_RegIncassiBanca.ShowDialog()
        ' Runs only after the dialog has returned.
        Frm_RegIncassiBanca.Close()
    End Sub

    Private Sub ToolStripMenuItem12_Click_1(sender As Object, e As EventArgs) Handles ToolStripMenuItem12.Click

    End Sub
End Class
