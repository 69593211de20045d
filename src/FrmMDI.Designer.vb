Partial Class FrmMDI
    Inherits System.Windows.Forms.Form

    Friend WithEvents ToolStripSeparator14 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents SaveFileDialog1 As System.Windows.Forms.SaveFileDialog
    Friend WithEvents MnuGestOrdini As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CancellazioneDiUnOrdineToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DisattivazioneArticoliItemsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SituazioneGeneraleMagazziniToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator15 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents StampaManifestDiUnaMassivaToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SpostamentoMerceDaMagazzinoXXXXAMagazzinoSedeToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator13 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents StamoaManifestECreazioneFileQaplàToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator16 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents CancellazioneDiUnaPreparazioneToolStripMenuItem2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TempiConsegnaArticoliToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PianificazioneStampaLibriToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DisattivazioneArticoliSPEDToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PianificazioneAquistoAccessoriToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TestEAN13ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CreaWEBToolStripMenuItem13 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents StampaOrdiniDaFeltrinelliOCoopToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents GestioneOrdiniDaFeltrinelliOCoopToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ImportazioniToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents FeltrinelliToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CoopToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents EsportaAFattureODDTPerFeltrinelliOCOOPMAGOnetToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator17 As ToolStripSeparator
    Friend WithEvents CancellazioneOrdiniFeltrinelliOCoopToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ToolStripSeparator18 As ToolStripSeparator
    Friend WithEvents TrasferimentoDatiAFeltrinelliToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ElaborazioneContrassegniSDAToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ValoreOrdiniDaSITOToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ControlloValoreOrdiniSITOMAGOToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ToolStripSeparator19 As ToolStripSeparator
    Friend WithEvents ToolStripSeparator20 As ToolStripSeparator
    Friend WithEvents CreazioneDDTPerOmaggiToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents GestioneDatiToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents CreazioneDDTInMAGOToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ConfrontoDiTUTTIGliInventariToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem13 As ToolStripMenuItem
    Friend WithEvents ToolStripSeparator21 As ToolStripSeparator
End Class
