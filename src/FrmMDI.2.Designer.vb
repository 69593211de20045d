Partial Class FrmMDI
    Inherits System.Windows.Forms.Form

    Friend WithEvents ToolStripMenuItem14 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem15 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents IncassiNegoziToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents RegistrazioneIncassiCCToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem16 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CalcoloFabbisognoAccessoriToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator22 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents GestioneCategorieMerceologicheToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents IncassoCorrispettiviToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents RegistrazioneCorrispettiviInMAGOToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator23 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ImportaMovimentiAMAZONEGeneraRicevuteFiscaliToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents RegistrazioneInMAGODegliIncassiPOSToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem18 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents GestioneTabellaConversioneArticoliToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CreaDDTPerAmazonToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem19 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ImportaVenditeAmazonToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem20 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CreazioneOrdiniPerNegoziToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem21 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents GenerazioneDDTToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents GenerazioneDDTRientroASedeToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MercePerEsposizioneToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MerceRottaToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents RientroMerceDaEsposizioneToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DDTVariToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SituazioneContabileEsposizioniToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SchedeProdottiToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator24 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ContoVenditaToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator25 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents GestioneQtaXColloToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Button3 As System.Windows.Forms.Button
    Friend WithEvents ImportazioneFileCasseToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ModificaCausaleMagazzinoPerRicevuteFiscaliToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PianificazioneAcquistoReparto6ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents VerificaOrdiniGiàPreparatiToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator26 As System.Windows.Forms.ToolStripSeparator
End Class
