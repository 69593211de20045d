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

    ''' <summary>
    ''' Same modal pattern as the receipt-registration item: the menu waits on the dialog, then
    ''' closes it.
    ''' </summary>
    Private Sub IncassoCorrispettiviToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles IncassoCorrispettiviToolStripMenuItem.Click
        Frm_Corrispettivi.ShowDialog()
        Frm_Corrispettivi.Close()
    End Sub

    ''' <summary>
    ''' One handler serves two menu items, so both open the same dialog; its Button4 posts the shown
    ''' day's takings inside a single transaction.
    ''' </summary>
    Private Sub ControlloReparti_Click(sender As Object, e As EventArgs) Handles IncassiNegoziToolStripMenuItem.Click, RegistrazioneCorrispettiviInMAGOToolStripMenuItem.Click
        Frm_ControlloReparti.ShowDialog()
        Frm_ControlloReparti.Close()
    End Sub

    Private Sub GestioneTabellaConversioneArticoliToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles GestioneTabellaConversioneArticoliToolStripMenuItem.Click
        ' Same show-then-close order; Close only runs once the dialog returns.
        Frm_ConvertiAmazon.ShowDialog()
        Frm_ConvertiAmazon.Close()
    End Sub

    Private Sub CoopToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles CoopToolStripMenuItem.Click
        Frm_ImportaCoop.ShowDialog()
        Frm_ImportaCoop.Close()
    End Sub

    ''' <summary>
    ''' Frm_Utenti is shown modally like the others, blocking the shell until it is dismissed.
    ''' </summary>
    Private Sub MnuUtenti_Click(sender As Object, e As EventArgs) Handles MnuUtenti.Click
        Frm_Utenti.ShowDialog()
        Frm_Utenti.Close()
    End Sub

    Private Sub CambiaPasswordToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles CambiaPasswordToolStripMenuItem.Click
        ' Passes the name held in NomeUtente, so the change targets that user; this handler itself
        ' shows and closes no dialog.
        cambiaPW(NomeUtente)
    End Sub
End Class
