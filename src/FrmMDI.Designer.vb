Partial Class FrmMDI
    Inherits System.Windows.Forms.Form

    'NOTA: la procedura che segue è richiesta da Progettazione Windows Form
    'Può essere modificata in Progettazione Windows Form.  
    'Non modificarla nell'editor del codice.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmMDI))
        Me.StatusBar1 = New System.Windows.Forms.StatusBar()
        Me.Logica = New System.Windows.Forms.StatusBarPanel()
        Me.Vuoto = New System.Windows.Forms.StatusBarPanel()
        Me.INS = New System.Windows.Forms.StatusBarPanel()
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.ProgressBar1 = New System.Windows.Forms.ProgressBar()
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.Button1 = New System.Windows.Forms.Button()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip()
        Me.FileToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.MnuUtenti = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem3 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem4 = New System.Windows.Forms.ToolStripMenuItem()
        Me.MnuIDInventario = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.AggiornaProgrammaToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.AggiornaFTPToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CambiaPasswordToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.FineToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem20 = New System.Windows.Forms.ToolStripMenuItem()
        Me.CreazioneOrdiniPerNegoziToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.GenerazioneDDTToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.GenerazioneDDTRientroASedeToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.MercePerEsposizioneToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.MerceRottaToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.RientroMerceDaEsposizioneToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem21 = New System.Windows.Forms.ToolStripMenuItem()
        Me.SituazioneContabileEsposizioniToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator27 = New System.Windows.Forms.ToolStripSeparator()
        Me.ConfermaArrivoMerceToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem12 = New System.Windows.Forms.ToolStripMenuItem()
        Me.GenerazioneDDTRientroMerceInSedeToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator20 = New System.Windows.Forms.ToolStripSeparator()
        Me.CreazioneDDTPerOmaggiToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CreazioneDDTInMAGOToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.GestioneDatiToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.DDTVariToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.TestInvioSMSToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator14 = New System.Windows.Forms.ToolStripSeparator()
        Me.SituazioneGeneraleMagazziniToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator15 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripMenuItem19 = New System.Windows.Forms.ToolStripMenuItem()
        Me.DisattivazioneArticoliItemsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.TempiConsegnaArticoliToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.DisattivazioneArticoliSPEDToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator23 = New System.Windows.Forms.ToolStripSeparator()
        Me.ImportaMovimentiAMAZONEGeneraRicevuteFiscaliToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem9 = New System.Windows.Forms.ToolStripMenuItem()
        Me.SceltaOrdiniECreazionePreparazioneToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.StampaPreparazioneToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator10 = New System.Windows.Forms.ToolStripSeparator()
        Me.PreparazioneMassivaToolStripMenuItem2 = New System.Windows.Forms.ToolStripMenuItem()
        Me.PreparazioneOrdiniToolStripMenuItem2 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator11 = New System.Windows.Forms.ToolStripSeparator()
        Me.RistampaDocumentiDiPickingToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.StampaManifestDiUnaMassivaToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator13 = New System.Windows.Forms.ToolStripSeparator()
        Me.StamoaManifestECreazioneFileQaplàToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator16 = New System.Windows.Forms.ToolStripSeparator()
        Me.CancellazioneDiUnaPreparazioneToolStripMenuItem2 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator19 = New System.Windows.Forms.ToolStripSeparator()
        Me.ValoreOrdiniDaSITOToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ControlloValoreOrdiniSITOMAGOToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator25 = New System.Windows.Forms.ToolStripSeparator()
        Me.GestioneQtaXColloToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.VerificaOrdiniGiàPreparatiToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator26 = New System.Windows.Forms.ToolStripSeparator()
        Me.CreazioneDDTPerNegoziToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ImportazioniToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.FeltrinelliToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.TestToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.TestToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem7 = New System.Windows.Forms.ToolStripMenuItem()
        Me.MnuSituazioneMagazzini = New System.Windows.Forms.ToolStripMenuItem()
        Me.InserimentoletturaDatiToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.MnuInputInventario = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator9 = New System.Windows.Forms.ToolStripSeparator()
        Me.InterrogazioneEsportazioneInventarioToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ConfrontoInventariToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ConfrontoInventarioFisicoConContabileToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem16 = New System.Windows.Forms.ToolStripMenuItem()
        Me.SpostamentoMerceDaMagazzinoXXXXAMagazzinoSedeToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ConfrontoDiTUTTIGliInventariToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator22 = New System.Windows.Forms.ToolStripSeparator()
        Me.GestioneCategorieMerceologicheToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem18 = New System.Windows.Forms.ToolStripMenuItem()
        Me.GestioneTabellaConversioneArticoliToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CreaDDTPerAmazonToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ImportaVenditeAmazonToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem5 = New System.Windows.Forms.ToolStripMenuItem()
        Me.SceltaOrdiniECreazioneDiUnaPreparazioneToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.AnalisiDiUnaPreparazioneToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.RistampaPreparazioneToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.PreparazioneMassivaToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.PreparazioneOrdiniToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.StampaEtichetteToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator5 = New System.Windows.Forms.ToolStripSeparator()
        Me.CancellazioneDiUnaPreparazioneToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator6 = New System.Windows.Forms.ToolStripSeparator()
        Me.StatisticaToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.MnuGestOrdini = New System.Windows.Forms.ToolStripMenuItem()
        Me.CancellazioneDiUnOrdineToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem6 = New System.Windows.Forms.ToolStripMenuItem()
        Me.SceltaOrdiniECreazioneDiUnaPreparazioneToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.AnalisiDiUnaPreparazioneToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.RistampaPreparazioneToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator()
        Me.PreparazioneMassivaToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.PreparazioneOrdiniToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.StampaEtichetteToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator7 = New System.Windows.Forms.ToolStripSeparator()
        Me.CancellazioneDiUnaPreparazioneToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator8 = New System.Windows.Forms.ToolStripSeparator()
        Me.StatisticaToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem2 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem13 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem14 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator21 = New System.Windows.Forms.ToolStripSeparator()
        Me.PianificazioneStampaLibriToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.PianificazioneAquistoAccessoriToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.PianificazioneAcquistoReparto6ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CalcoloFabbisognoAccessoriToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SchedeProdottiToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator24 = New System.Windows.Forms.ToolStripSeparator()
        Me.ContoVenditaToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem8 = New System.Windows.Forms.ToolStripMenuItem()
        Me.DocumentiPerSDAToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem10 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator12 = New System.Windows.Forms.ToolStripSeparator()
        Me.InviaEmailSDAToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.InviaEmailTNTToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CreaWEBToolStripMenuItem13 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ImportazioniToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.FeltrinelliToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.CoopToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.StampaOrdiniDaFeltrinelliOCoopToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.GestioneOrdiniDaFeltrinelliOCoopToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.EsportaAFattureODDTPerFeltrinelliOCOOPMAGOnetToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator17 = New System.Windows.Forms.ToolStripSeparator()
        Me.CancellazioneOrdiniFeltrinelliOCoopToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator18 = New System.Windows.Forms.ToolStripSeparator()
        Me.TrasferimentoDatiAFeltrinelliToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ElaborazioneContrassegniSDAToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ModificaCausaleMagazzinoPerRicevuteFiscaliToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.MnuStatistiche = New System.Windows.Forms.ToolStripMenuItem()
        Me.StatisticaSulleMassiveToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.StatisticaGeneraleSugliOrdiniToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.StatisticheVarieToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.TestEAN13ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem15 = New System.Windows.Forms.ToolStripMenuItem()
        Me.IncassiNegoziToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.IncassoCorrispettiviToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.RegistrazioneCorrispettiviInMAGOToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.RegistrazioneIncassiCCToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.RegistrazioneInMAGODegliIncassiPOSToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ImportazioneFileCasseToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.AboutToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolBar1 = New System.Windows.Forms.ToolBar()
        Me.ToolBarButton3 = New System.Windows.Forms.ToolBarButton()
        Me.ToolBarButton1 = New System.Windows.Forms.ToolBarButton()
        Me.ToolBarButton7 = New System.Windows.Forms.ToolBarButton()
        Me.ToolBarButton4 = New System.Windows.Forms.ToolBarButton()
        Me.ToolBarButton6 = New System.Windows.Forms.ToolBarButton()
        Me.ToolBarButton5 = New System.Windows.Forms.ToolBarButton()
        Me.ToolBarButton14 = New System.Windows.Forms.ToolBarButton()
        Me.ToolBarButton13 = New System.Windows.Forms.ToolBarButton()
        Me.ToolBarButton12 = New System.Windows.Forms.ToolBarButton()
        Me.ToolBarButton2 = New System.Windows.Forms.ToolBarButton()
        Me.ToolBarButton11 = New System.Windows.Forms.ToolBarButton()
        Me.ToolBarButton15 = New System.Windows.Forms.ToolBarButton()
        Me.ToolBarButton9 = New System.Windows.Forms.ToolBarButton()
        Me.ToolBarButton8 = New System.Windows.Forms.ToolBarButton()
        Me.ToolBarButton10 = New System.Windows.Forms.ToolBarButton()
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.SaveFileDialog1 = New System.Windows.Forms.SaveFileDialog()
        Me.Button3 = New System.Windows.Forms.Button()
        Me.ToolStripSeparator28 = New System.Windows.Forms.ToolStripSeparator()
        Me.VerificaProposteOrdineAperteToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        CType(Me.Logica, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Vuoto, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.INS, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.MenuStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'StatusBar1
        '
        Me.StatusBar1.Location = New System.Drawing.Point(0, 622)
        Me.StatusBar1.Name = "StatusBar1"
        Me.StatusBar1.Panels.AddRange(New System.Windows.Forms.StatusBarPanel() {Me.Logica, Me.Vuoto, Me.INS})
        Me.StatusBar1.ShowPanels = True
        Me.StatusBar1.Size = New System.Drawing.Size(1390, 16)
        Me.StatusBar1.TabIndex = 11
        Me.StatusBar1.Text = "StatusBar1"
        '
        'Logica
        '
        Me.Logica.MinWidth = 100
        Me.Logica.Name = "Logica"
        Me.Logica.Text = "©  www.softwarehouse.example"
        Me.Logica.Width = 200
        '
        'Vuoto
        '
        Me.Vuoto.Name = "Vuoto"
        Me.Vuoto.Text = "Rel. 1.0.04"
        '
        'INS
        '
        Me.INS.Alignment = System.Windows.Forms.HorizontalAlignment.Center
        Me.INS.MinWidth = 50
        Me.INS.Name = "INS"
        Me.INS.Width = 50
        '
        'OpenFileDialog1
        '
        Me.OpenFileDialog1.FileName = "OpenFileDialog1"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.SystemColors.ControlLight
        Me.Label1.Location = New System.Drawing.Point(997, 49)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(39, 13)
        Me.Label1.TabIndex = 19
        Me.Label1.Text = "Label1"
        Me.Label1.Visible = False
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.BackColor = System.Drawing.Color.White
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(914, 50)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(48, 16)
        Me.Label2.TabIndex = 20
        Me.Label2.Text = "Label2"
        Me.Label2.Visible = False
        '
        'ProgressBar1
        '
        Me.ProgressBar1.BackColor = System.Drawing.SystemColors.ControlLight
        Me.ProgressBar1.Location = New System.Drawing.Point(572, 29)
        Me.ProgressBar1.Maximum = 1000
        Me.ProgressBar1.Name = "ProgressBar1"
        Me.ProgressBar1.Size = New System.Drawing.Size(445, 18)
        Me.ProgressBar1.Step = 1
        Me.ProgressBar1.Style = System.Windows.Forms.ProgressBarStyle.Continuous
        Me.ProgressBar1.TabIndex = 21
        Me.ProgressBar1.Visible = False
        '
        'Timer1
        '
        Me.Timer1.Interval = 60000
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(1074, 29)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(75, 23)
        Me.Button1.TabIndex = 23
        Me.Button1.Text = "Button1"
        Me.Button1.UseVisualStyleBackColor = True
        Me.Button1.Visible = False
        '
        'Button2
        '
        Me.Button2.Location = New System.Drawing.Point(1155, 29)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(75, 23)
        Me.Button2.TabIndex = 25
        Me.Button2.Text = "Button2"
        Me.Button2.UseVisualStyleBackColor = True
        Me.Button2.Visible = False
        '
        'MenuStrip1
        '
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.FileToolStripMenuItem, Me.ToolStripMenuItem20, Me.ToolStripMenuItem12, Me.ToolStripMenuItem9, Me.ImportazioniToolStripMenuItem, Me.ToolStripMenuItem7, Me.ToolStripMenuItem18, Me.ToolStripMenuItem5, Me.MnuGestOrdini, Me.ToolStripMenuItem6, Me.ToolStripMenuItem2, Me.ToolStripMenuItem8, Me.CreaWEBToolStripMenuItem13, Me.MnuStatistiche, Me.ToolStripMenuItem15, Me.ToolStripMenuItem1})
        Me.MenuStrip1.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip1.Name = "MenuStrip1"
        Me.MenuStrip1.Size = New System.Drawing.Size(1390, 24)
        Me.MenuStrip1.TabIndex = 27
        Me.MenuStrip1.Text = "MenuStrip1"
        '
        'FileToolStripMenuItem
        '
        Me.FileToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.MnuUtenti, Me.ToolStripMenuItem3, Me.ToolStripMenuItem4, Me.MnuIDInventario, Me.ToolStripSeparator1, Me.AggiornaProgrammaToolStripMenuItem, Me.AggiornaFTPToolStripMenuItem, Me.CambiaPasswordToolStripMenuItem, Me.ToolStripSeparator2, Me.FineToolStripMenuItem})
        Me.FileToolStripMenuItem.Name = "FileToolStripMenuItem"
        Me.FileToolStripMenuItem.Size = New System.Drawing.Size(37, 20)
        Me.FileToolStripMenuItem.Text = "&File"
        '
        'MnuUtenti
        '
        Me.MnuUtenti.Image = CType(resources.GetObject("MnuUtenti.Image"), System.Drawing.Image)
        Me.MnuUtenti.Name = "MnuUtenti"
        Me.MnuUtenti.Size = New System.Drawing.Size(223, 22)
        Me.MnuUtenti.Text = "Utenti"
        Me.MnuUtenti.Visible = False
        '
        'ToolStripMenuItem3
        '
        Me.ToolStripMenuItem3.Name = "ToolStripMenuItem3"
        Me.ToolStripMenuItem3.Size = New System.Drawing.Size(223, 22)
        Me.ToolStripMenuItem3.Text = "Importazione scorte minime"
        '
        'ToolStripMenuItem4
        '
        Me.ToolStripMenuItem4.Name = "ToolStripMenuItem4"
        Me.ToolStripMenuItem4.Size = New System.Drawing.Size(223, 22)
        Me.ToolStripMenuItem4.Text = "Aggiorna regione su clienti"
        '
        'MnuIDInventario
        '
        Me.MnuIDInventario.Name = "MnuIDInventario"
        Me.MnuIDInventario.Size = New System.Drawing.Size(223, 22)
        Me.MnuIDInventario.Text = "Gestione ID inventario"
        Me.MnuIDInventario.Visible = False
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(220, 6)
        '
        'AggiornaProgrammaToolStripMenuItem
        '
        Me.AggiornaProgrammaToolStripMenuItem.Image = CType(resources.GetObject("AggiornaProgrammaToolStripMenuItem.Image"), System.Drawing.Image)
        Me.AggiornaProgrammaToolStripMenuItem.Name = "AggiornaProgrammaToolStripMenuItem"
        Me.AggiornaProgrammaToolStripMenuItem.Size = New System.Drawing.Size(223, 22)
        Me.AggiornaProgrammaToolStripMenuItem.Text = "Aggiorna programma"
        '
        'AggiornaFTPToolStripMenuItem
        '
        Me.AggiornaFTPToolStripMenuItem.Name = "AggiornaFTPToolStripMenuItem"
        Me.AggiornaFTPToolStripMenuItem.Size = New System.Drawing.Size(223, 22)
        Me.AggiornaFTPToolStripMenuItem.Text = "Aggiorna FTP"
        Me.AggiornaFTPToolStripMenuItem.Visible = False
        '
        'CambiaPasswordToolStripMenuItem
        '
        Me.CambiaPasswordToolStripMenuItem.Name = "CambiaPasswordToolStripMenuItem"
        Me.CambiaPasswordToolStripMenuItem.Size = New System.Drawing.Size(223, 22)
        Me.CambiaPasswordToolStripMenuItem.Text = "Cambia password"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(220, 6)
        '
        'FineToolStripMenuItem
        '
        Me.FineToolStripMenuItem.Image = CType(resources.GetObject("FineToolStripMenuItem.Image"), System.Drawing.Image)
        Me.FineToolStripMenuItem.Name = "FineToolStripMenuItem"
        Me.FineToolStripMenuItem.Size = New System.Drawing.Size(223, 22)
        Me.FineToolStripMenuItem.Text = "&Fine"
        '
        'ToolStripMenuItem20
        '
        Me.ToolStripMenuItem20.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.CreazioneOrdiniPerNegoziToolStripMenuItem1, Me.GenerazioneDDTToolStripMenuItem, Me.ToolStripMenuItem21, Me.SituazioneContabileEsposizioniToolStripMenuItem1, Me.ToolStripSeparator27, Me.ConfermaArrivoMerceToolStripMenuItem, Me.ToolStripSeparator28, Me.VerificaProposteOrdineAperteToolStripMenuItem})
        Me.ToolStripMenuItem20.Name = "ToolStripMenuItem20"
        Me.ToolStripMenuItem20.Size = New System.Drawing.Size(56, 20)
        Me.ToolStripMenuItem20.Text = "Negozi"
        '
        'CreazioneOrdiniPerNegoziToolStripMenuItem1
        '
        Me.CreazioneOrdiniPerNegoziToolStripMenuItem1.Name = "CreazioneOrdiniPerNegoziToolStripMenuItem1"
        Me.CreazioneOrdiniPerNegoziToolStripMenuItem1.Size = New System.Drawing.Size(241, 22)
        Me.CreazioneOrdiniPerNegoziToolStripMenuItem1.Text = "Creazione ordini per negozi"
        '
        'GenerazioneDDTToolStripMenuItem
        '
        Me.GenerazioneDDTToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.GenerazioneDDTRientroASedeToolStripMenuItem, Me.MercePerEsposizioneToolStripMenuItem1, Me.MerceRottaToolStripMenuItem1, Me.RientroMerceDaEsposizioneToolStripMenuItem1})
        Me.GenerazioneDDTToolStripMenuItem.Name = "GenerazioneDDTToolStripMenuItem"
        Me.GenerazioneDDTToolStripMenuItem.Size = New System.Drawing.Size(241, 22)
        Me.GenerazioneDDTToolStripMenuItem.Text = "Generazione DDT"
        '
        'GenerazioneDDTRientroASedeToolStripMenuItem
        '
        Me.GenerazioneDDTRientroASedeToolStripMenuItem.Name = "GenerazioneDDTRientroASedeToolStripMenuItem"
        Me.GenerazioneDDTRientroASedeToolStripMenuItem.Size = New System.Drawing.Size(262, 22)
        Me.GenerazioneDDTRientroASedeToolStripMenuItem.Text = "Rientro merce a magazzino centrale"
        '
        'MercePerEsposizioneToolStripMenuItem1
        '
        Me.MercePerEsposizioneToolStripMenuItem1.Name = "MercePerEsposizioneToolStripMenuItem1"
        Me.MercePerEsposizioneToolStripMenuItem1.Size = New System.Drawing.Size(262, 22)
        Me.MercePerEsposizioneToolStripMenuItem1.Text = "Merce per esposizione"
        '
        'MerceRottaToolStripMenuItem1
        '
        Me.MerceRottaToolStripMenuItem1.Name = "MerceRottaToolStripMenuItem1"
        Me.MerceRottaToolStripMenuItem1.Size = New System.Drawing.Size(262, 22)
        Me.MerceRottaToolStripMenuItem1.Text = "Merce rotta"
        '
        'RientroMerceDaEsposizioneToolStripMenuItem1
        '
        Me.RientroMerceDaEsposizioneToolStripMenuItem1.Name = "RientroMerceDaEsposizioneToolStripMenuItem1"
        Me.RientroMerceDaEsposizioneToolStripMenuItem1.Size = New System.Drawing.Size(262, 22)
        Me.RientroMerceDaEsposizioneToolStripMenuItem1.Text = "Rientro merce da esposizione"
        '
        'ToolStripMenuItem21
        '
        Me.ToolStripMenuItem21.Name = "ToolStripMenuItem21"
        Me.ToolStripMenuItem21.Size = New System.Drawing.Size(241, 22)
        Me.ToolStripMenuItem21.Text = "Situazione magazzino"
        '
        'SituazioneContabileEsposizioniToolStripMenuItem1
        '
        Me.SituazioneContabileEsposizioniToolStripMenuItem1.Name = "SituazioneContabileEsposizioniToolStripMenuItem1"
        Me.SituazioneContabileEsposizioniToolStripMenuItem1.Size = New System.Drawing.Size(241, 22)
        Me.SituazioneContabileEsposizioniToolStripMenuItem1.Text = "Situazione contabile esposizioni"
        '
        'ToolStripSeparator27
        '
        Me.ToolStripSeparator27.Name = "ToolStripSeparator27"
        Me.ToolStripSeparator27.Size = New System.Drawing.Size(238, 6)
        '
        'ConfermaArrivoMerceToolStripMenuItem
        '
        Me.ConfermaArrivoMerceToolStripMenuItem.Name = "ConfermaArrivoMerceToolStripMenuItem"
        Me.ConfermaArrivoMerceToolStripMenuItem.Size = New System.Drawing.Size(241, 22)
        Me.ConfermaArrivoMerceToolStripMenuItem.Text = "Conferma arrivo merce"
        '
        'ToolStripMenuItem12
        '
        Me.ToolStripMenuItem12.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.GenerazioneDDTRientroMerceInSedeToolStripMenuItem, Me.TestInvioSMSToolStripMenuItem, Me.ToolStripSeparator14, Me.SituazioneGeneraleMagazziniToolStripMenuItem, Me.ToolStripSeparator15, Me.ToolStripMenuItem19, Me.DisattivazioneArticoliItemsToolStripMenuItem, Me.TempiConsegnaArticoliToolStripMenuItem, Me.DisattivazioneArticoliSPEDToolStripMenuItem, Me.ToolStripSeparator23, Me.ImportaMovimentiAMAZONEGeneraRicevuteFiscaliToolStripMenuItem})
        Me.ToolStripMenuItem12.Name = "ToolStripMenuItem12"
        Me.ToolStripMenuItem12.Size = New System.Drawing.Size(125, 20)
        Me.ToolStripMenuItem12.Text = "Gestione magazzino"
        '
        'GenerazioneDDTRientroMerceInSedeToolStripMenuItem
        '
        Me.GenerazioneDDTRientroMerceInSedeToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripSeparator20, Me.CreazioneDDTPerOmaggiToolStripMenuItem, Me.DDTVariToolStripMenuItem})
        Me.GenerazioneDDTRientroMerceInSedeToolStripMenuItem.Name = "GenerazioneDDTRientroMerceInSedeToolStripMenuItem"
        Me.GenerazioneDDTRientroMerceInSedeToolStripMenuItem.Size = New System.Drawing.Size(358, 22)
        Me.GenerazioneDDTRientroMerceInSedeToolStripMenuItem.Text = "Generazione DDT"
        Me.GenerazioneDDTRientroMerceInSedeToolStripMenuItem.Visible = False
        '
        'ToolStripSeparator20
        '
        Me.ToolStripSeparator20.Name = "ToolStripSeparator20"
        Me.ToolStripSeparator20.Size = New System.Drawing.Size(156, 6)
        '
        'CreazioneDDTPerOmaggiToolStripMenuItem
        '
        Me.CreazioneDDTPerOmaggiToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.CreazioneDDTInMAGOToolStripMenuItem, Me.GestioneDatiToolStripMenuItem})
        Me.CreazioneDDTPerOmaggiToolStripMenuItem.Name = "CreazioneDDTPerOmaggiToolStripMenuItem"
        Me.CreazioneDDTPerOmaggiToolStripMenuItem.Size = New System.Drawing.Size(159, 22)
        Me.CreazioneDDTPerOmaggiToolStripMenuItem.Text = "DDT per omaggi"
        '
        'CreazioneDDTInMAGOToolStripMenuItem
        '
        Me.CreazioneDDTInMAGOToolStripMenuItem.Name = "CreazioneDDTInMAGOToolStripMenuItem"
        Me.CreazioneDDTInMAGOToolStripMenuItem.Size = New System.Drawing.Size(202, 22)
        Me.CreazioneDDTInMAGOToolStripMenuItem.Text = "Creazione DDT in MAGO"
        '
        'GestioneDatiToolStripMenuItem
        '
        Me.GestioneDatiToolStripMenuItem.Name = "GestioneDatiToolStripMenuItem"
        Me.GestioneDatiToolStripMenuItem.Size = New System.Drawing.Size(202, 22)
        Me.GestioneDatiToolStripMenuItem.Text = "Gestione dati"
        '
        'DDTVariToolStripMenuItem
        '
        Me.DDTVariToolStripMenuItem.Name = "DDTVariToolStripMenuItem"
        Me.DDTVariToolStripMenuItem.Size = New System.Drawing.Size(159, 22)
        Me.DDTVariToolStripMenuItem.Text = "DDT vari"
        '
        'TestInvioSMSToolStripMenuItem
        '
        Me.TestInvioSMSToolStripMenuItem.Name = "TestInvioSMSToolStripMenuItem"
        Me.TestInvioSMSToolStripMenuItem.Size = New System.Drawing.Size(358, 22)
        Me.TestInvioSMSToolStripMenuItem.Text = "Test invio SMS"
        Me.TestInvioSMSToolStripMenuItem.Visible = False
        '
        'ToolStripSeparator14
        '
        Me.ToolStripSeparator14.Name = "ToolStripSeparator14"
        Me.ToolStripSeparator14.Size = New System.Drawing.Size(355, 6)
        '
        'SituazioneGeneraleMagazziniToolStripMenuItem
        '
        Me.SituazioneGeneraleMagazziniToolStripMenuItem.Name = "SituazioneGeneraleMagazziniToolStripMenuItem"
        Me.SituazioneGeneraleMagazziniToolStripMenuItem.Size = New System.Drawing.Size(358, 22)
        Me.SituazioneGeneraleMagazziniToolStripMenuItem.Text = "Situazione generale magazzini (contabile)"
        '
        'ToolStripSeparator15
        '
        Me.ToolStripSeparator15.Name = "ToolStripSeparator15"
        Me.ToolStripSeparator15.Size = New System.Drawing.Size(355, 6)
        '
        'ToolStripMenuItem19
        '
        Me.ToolStripMenuItem19.Name = "ToolStripMenuItem19"
        Me.ToolStripMenuItem19.Size = New System.Drawing.Size(358, 22)
        Me.ToolStripMenuItem19.Text = "Cambio codice (Item)"
        Me.ToolStripMenuItem19.Visible = False
        '
        'DisattivazioneArticoliItemsToolStripMenuItem
        '
        Me.DisattivazioneArticoliItemsToolStripMenuItem.Name = "DisattivazioneArticoliItemsToolStripMenuItem"
        Me.DisattivazioneArticoliItemsToolStripMenuItem.Size = New System.Drawing.Size(358, 22)
        Me.DisattivazioneArticoliItemsToolStripMenuItem.Text = "Disattivazione articoli (Items)"
        Me.DisattivazioneArticoliItemsToolStripMenuItem.Visible = False
        '
        'TempiConsegnaArticoliToolStripMenuItem
        '
        Me.TempiConsegnaArticoliToolStripMenuItem.Name = "TempiConsegnaArticoliToolStripMenuItem"
        Me.TempiConsegnaArticoliToolStripMenuItem.Size = New System.Drawing.Size(358, 22)
        Me.TempiConsegnaArticoliToolStripMenuItem.Text = "Tempi consegna articoli"
        Me.TempiConsegnaArticoliToolStripMenuItem.Visible = False
        '
        'DisattivazioneArticoliSPEDToolStripMenuItem
        '
        Me.DisattivazioneArticoliSPEDToolStripMenuItem.Name = "DisattivazioneArticoliSPEDToolStripMenuItem"
        Me.DisattivazioneArticoliSPEDToolStripMenuItem.Size = New System.Drawing.Size(358, 22)
        Me.DisattivazioneArticoliSPEDToolStripMenuItem.Text = "Disattivazione articoli (SPED)"
        Me.DisattivazioneArticoliSPEDToolStripMenuItem.Visible = False
        '
        'ToolStripSeparator23
        '
        Me.ToolStripSeparator23.Name = "ToolStripSeparator23"
        Me.ToolStripSeparator23.Size = New System.Drawing.Size(355, 6)
        '
        'ImportaMovimentiAMAZONEGeneraRicevuteFiscaliToolStripMenuItem
        '
        Me.ImportaMovimentiAMAZONEGeneraRicevuteFiscaliToolStripMenuItem.Name = "ImportaMovimentiAMAZONEGeneraRicevuteFiscaliToolStripMenuItem"
        Me.ImportaMovimentiAMAZONEGeneraRicevuteFiscaliToolStripMenuItem.Size = New System.Drawing.Size(358, 22)
        Me.ImportaMovimentiAMAZONEGeneraRicevuteFiscaliToolStripMenuItem.Text = "Importa movimenti AMAZON e genera ricevute fiscali"
        Me.ImportaMovimentiAMAZONEGeneraRicevuteFiscaliToolStripMenuItem.Visible = False
        '
        'ToolStripMenuItem9
        '
        Me.ToolStripMenuItem9.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.SceltaOrdiniECreazionePreparazioneToolStripMenuItem, Me.StampaPreparazioneToolStripMenuItem, Me.ToolStripSeparator10, Me.PreparazioneMassivaToolStripMenuItem2, Me.PreparazioneOrdiniToolStripMenuItem2, Me.ToolStripSeparator11, Me.RistampaDocumentiDiPickingToolStripMenuItem, Me.StampaManifestDiUnaMassivaToolStripMenuItem, Me.ToolStripSeparator13, Me.StamoaManifestECreazioneFileQaplàToolStripMenuItem, Me.ToolStripSeparator16, Me.CancellazioneDiUnaPreparazioneToolStripMenuItem2, Me.ToolStripSeparator19, Me.ValoreOrdiniDaSITOToolStripMenuItem, Me.ControlloValoreOrdiniSITOMAGOToolStripMenuItem, Me.ToolStripSeparator25, Me.GestioneQtaXColloToolStripMenuItem, Me.VerificaOrdiniGiàPreparatiToolStripMenuItem, Me.ToolStripSeparator26, Me.CreazioneDDTPerNegoziToolStripMenuItem})
        Me.ToolStripMenuItem9.Name = "ToolStripMenuItem9"
        Me.ToolStripMenuItem9.Size = New System.Drawing.Size(73, 20)
        Me.ToolStripMenuItem9.Text = "Spedizioni"
        '
        'SceltaOrdiniECreazionePreparazioneToolStripMenuItem
        '
        Me.SceltaOrdiniECreazionePreparazioneToolStripMenuItem.Image = CType(resources.GetObject("SceltaOrdiniECreazionePreparazioneToolStripMenuItem.Image"), System.Drawing.Image)
        Me.SceltaOrdiniECreazionePreparazioneToolStripMenuItem.Name = "SceltaOrdiniECreazionePreparazioneToolStripMenuItem"
        Me.SceltaOrdiniECreazionePreparazioneToolStripMenuItem.Size = New System.Drawing.Size(345, 22)
        Me.SceltaOrdiniECreazionePreparazioneToolStripMenuItem.Text = "Scelta ordini e creazione preparazione"
        '
        'StampaPreparazioneToolStripMenuItem
        '
        Me.StampaPreparazioneToolStripMenuItem.Name = "StampaPreparazioneToolStripMenuItem"
        Me.StampaPreparazioneToolStripMenuItem.Size = New System.Drawing.Size(345, 22)
        Me.StampaPreparazioneToolStripMenuItem.Text = "Stampa preparazione"
        '
        'ToolStripSeparator10
        '
        Me.ToolStripSeparator10.Name = "ToolStripSeparator10"
        Me.ToolStripSeparator10.Size = New System.Drawing.Size(342, 6)
        '
        'PreparazioneMassivaToolStripMenuItem2
        '
        Me.PreparazioneMassivaToolStripMenuItem2.Image = CType(resources.GetObject("PreparazioneMassivaToolStripMenuItem2.Image"), System.Drawing.Image)
        Me.PreparazioneMassivaToolStripMenuItem2.Name = "PreparazioneMassivaToolStripMenuItem2"
        Me.PreparazioneMassivaToolStripMenuItem2.Size = New System.Drawing.Size(345, 22)
        Me.PreparazioneMassivaToolStripMenuItem2.Text = "Preparazione massiva"
        '
        'PreparazioneOrdiniToolStripMenuItem2
        '
        Me.PreparazioneOrdiniToolStripMenuItem2.Image = CType(resources.GetObject("PreparazioneOrdiniToolStripMenuItem2.Image"), System.Drawing.Image)
        Me.PreparazioneOrdiniToolStripMenuItem2.Name = "PreparazioneOrdiniToolStripMenuItem2"
        Me.PreparazioneOrdiniToolStripMenuItem2.Size = New System.Drawing.Size(345, 22)
        Me.PreparazioneOrdiniToolStripMenuItem2.Text = "Preparazione ordini"
        '
        'ToolStripSeparator11
        '
        Me.ToolStripSeparator11.Name = "ToolStripSeparator11"
        Me.ToolStripSeparator11.Size = New System.Drawing.Size(342, 6)
        '
        'RistampaDocumentiDiPickingToolStripMenuItem
        '
        Me.RistampaDocumentiDiPickingToolStripMenuItem.Name = "RistampaDocumentiDiPickingToolStripMenuItem"
        Me.RistampaDocumentiDiPickingToolStripMenuItem.Size = New System.Drawing.Size(345, 22)
        Me.RistampaDocumentiDiPickingToolStripMenuItem.Text = "Ristampa documenti di picking"
        '
        'StampaManifestDiUnaMassivaToolStripMenuItem
        '
        Me.StampaManifestDiUnaMassivaToolStripMenuItem.Image = CType(resources.GetObject("StampaManifestDiUnaMassivaToolStripMenuItem.Image"), System.Drawing.Image)
        Me.StampaManifestDiUnaMassivaToolStripMenuItem.Name = "StampaManifestDiUnaMassivaToolStripMenuItem"
        Me.StampaManifestDiUnaMassivaToolStripMenuItem.Size = New System.Drawing.Size(345, 22)
        Me.StampaManifestDiUnaMassivaToolStripMenuItem.Text = "Stampa manifest di una massiva"
        '
        'ToolStripSeparator13
        '
        Me.ToolStripSeparator13.Name = "ToolStripSeparator13"
        Me.ToolStripSeparator13.Size = New System.Drawing.Size(342, 6)
        '
        'StamoaManifestECreazioneFileQaplàToolStripMenuItem
        '
        Me.StamoaManifestECreazioneFileQaplàToolStripMenuItem.Name = "StamoaManifestECreazioneFileQaplàToolStripMenuItem"
        Me.StamoaManifestECreazioneFileQaplàToolStripMenuItem.Size = New System.Drawing.Size(345, 22)
        Me.StamoaManifestECreazioneFileQaplàToolStripMenuItem.Text = "Stampa Manifest e creazione file Qaplà o ShippyPro"
        '
        'ToolStripSeparator16
        '
        Me.ToolStripSeparator16.Name = "ToolStripSeparator16"
        Me.ToolStripSeparator16.Size = New System.Drawing.Size(342, 6)
        '
        'CancellazioneDiUnaPreparazioneToolStripMenuItem2
        '
        Me.CancellazioneDiUnaPreparazioneToolStripMenuItem2.Name = "CancellazioneDiUnaPreparazioneToolStripMenuItem2"
        Me.CancellazioneDiUnaPreparazioneToolStripMenuItem2.Size = New System.Drawing.Size(345, 22)
        Me.CancellazioneDiUnaPreparazioneToolStripMenuItem2.Text = "Cancellazione di una preparazione"
        '
        'ToolStripSeparator19
        '
        Me.ToolStripSeparator19.Name = "ToolStripSeparator19"
        Me.ToolStripSeparator19.Size = New System.Drawing.Size(342, 6)
        Me.ToolStripSeparator19.Visible = False
        '
        'ValoreOrdiniDaSITOToolStripMenuItem
        '
        Me.ValoreOrdiniDaSITOToolStripMenuItem.Name = "ValoreOrdiniDaSITOToolStripMenuItem"
        Me.ValoreOrdiniDaSITOToolStripMenuItem.Size = New System.Drawing.Size(345, 22)
        Me.ValoreOrdiniDaSITOToolStripMenuItem.Text = "Valore ordini da SITO"
        Me.ValoreOrdiniDaSITOToolStripMenuItem.Visible = False
        '
        'ControlloValoreOrdiniSITOMAGOToolStripMenuItem
        '
        Me.ControlloValoreOrdiniSITOMAGOToolStripMenuItem.Name = "ControlloValoreOrdiniSITOMAGOToolStripMenuItem"
        Me.ControlloValoreOrdiniSITOMAGOToolStripMenuItem.Size = New System.Drawing.Size(345, 22)
        Me.ControlloValoreOrdiniSITOMAGOToolStripMenuItem.Text = "Controllo valore ordini SITO/MAGO"
        Me.ControlloValoreOrdiniSITOMAGOToolStripMenuItem.Visible = False
        '
        'ToolStripSeparator25
        '
        Me.ToolStripSeparator25.Name = "ToolStripSeparator25"
        Me.ToolStripSeparator25.Size = New System.Drawing.Size(342, 6)
        '
        'GestioneQtaXColloToolStripMenuItem
        '
        Me.GestioneQtaXColloToolStripMenuItem.Name = "GestioneQtaXColloToolStripMenuItem"
        Me.GestioneQtaXColloToolStripMenuItem.Size = New System.Drawing.Size(345, 22)
        Me.GestioneQtaXColloToolStripMenuItem.Text = "Gestione Qta X collo"
        '
        'VerificaOrdiniGiàPreparatiToolStripMenuItem
        '
        Me.VerificaOrdiniGiàPreparatiToolStripMenuItem.Name = "VerificaOrdiniGiàPreparatiToolStripMenuItem"
        Me.VerificaOrdiniGiàPreparatiToolStripMenuItem.Size = New System.Drawing.Size(345, 22)
        Me.VerificaOrdiniGiàPreparatiToolStripMenuItem.Text = "Verifica ordini da WEB già preparati"
        '
        'ToolStripSeparator26
        '
        Me.ToolStripSeparator26.Name = "ToolStripSeparator26"
        Me.ToolStripSeparator26.Size = New System.Drawing.Size(342, 6)
        '
        'CreazioneDDTPerNegoziToolStripMenuItem
        '
        Me.CreazioneDDTPerNegoziToolStripMenuItem.Name = "CreazioneDDTPerNegoziToolStripMenuItem"
        Me.CreazioneDDTPerNegoziToolStripMenuItem.Size = New System.Drawing.Size(345, 22)
        Me.CreazioneDDTPerNegoziToolStripMenuItem.Text = "Creazione DDT per negozi"
        '
        'ImportazioniToolStripMenuItem
        '
        Me.ImportazioniToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.FeltrinelliToolStripMenuItem, Me.TestToolStripMenuItem, Me.TestToolStripMenuItem1})
        Me.ImportazioniToolStripMenuItem.Name = "ImportazioniToolStripMenuItem"
        Me.ImportazioniToolStripMenuItem.Size = New System.Drawing.Size(86, 20)
        Me.ImportazioniToolStripMenuItem.Text = "Importazioni"
        Me.ImportazioniToolStripMenuItem.Visible = False
        '
        'FeltrinelliToolStripMenuItem
        '
        Me.FeltrinelliToolStripMenuItem.Name = "FeltrinelliToolStripMenuItem"
        Me.FeltrinelliToolStripMenuItem.Size = New System.Drawing.Size(265, 22)
        Me.FeltrinelliToolStripMenuItem.Text = "Valore ordini da sito"
        '
        'TestToolStripMenuItem
        '
        Me.TestToolStripMenuItem.Name = "TestToolStripMenuItem"
        Me.TestToolStripMenuItem.Size = New System.Drawing.Size(265, 22)
        Me.TestToolStripMenuItem.Text = "Confronto valore ordini SITO/MAGO"
        '
        'TestToolStripMenuItem1
        '
        Me.TestToolStripMenuItem1.Name = "TestToolStripMenuItem1"
        Me.TestToolStripMenuItem1.Size = New System.Drawing.Size(265, 22)
        Me.TestToolStripMenuItem1.Text = "Test"
        Me.TestToolStripMenuItem1.Visible = False
        '
        'ToolStripMenuItem7
        '
        Me.ToolStripMenuItem7.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.MnuSituazioneMagazzini, Me.InserimentoletturaDatiToolStripMenuItem, Me.MnuInputInventario, Me.ToolStripSeparator9, Me.InterrogazioneEsportazioneInventarioToolStripMenuItem, Me.ConfrontoInventariToolStripMenuItem, Me.ConfrontoInventarioFisicoConContabileToolStripMenuItem, Me.ToolStripMenuItem16, Me.SpostamentoMerceDaMagazzinoXXXXAMagazzinoSedeToolStripMenuItem, Me.ConfrontoDiTUTTIGliInventariToolStripMenuItem, Me.ToolStripSeparator22, Me.GestioneCategorieMerceologicheToolStripMenuItem})
        Me.ToolStripMenuItem7.Name = "ToolStripMenuItem7"
        Me.ToolStripMenuItem7.Size = New System.Drawing.Size(72, 20)
        Me.ToolStripMenuItem7.Text = "Inventario"
        '
        'MnuSituazioneMagazzini
        '
        Me.MnuSituazioneMagazzini.Name = "MnuSituazioneMagazzini"
        Me.MnuSituazioneMagazzini.Size = New System.Drawing.Size(467, 22)
        Me.MnuSituazioneMagazzini.Text = "Situazione magazzini"
        '
        'InserimentoletturaDatiToolStripMenuItem
        '
        Me.InserimentoletturaDatiToolStripMenuItem.Name = "InserimentoletturaDatiToolStripMenuItem"
        Me.InserimentoletturaDatiToolStripMenuItem.Size = New System.Drawing.Size(467, 22)
        Me.InserimentoletturaDatiToolStripMenuItem.Text = "Inserimento/lettura dati"
        '
        'MnuInputInventario
        '
        Me.MnuInputInventario.Name = "MnuInputInventario"
        Me.MnuInputInventario.Size = New System.Drawing.Size(467, 22)
        Me.MnuInputInventario.Text = "Inserimento manuale/modifica inventario"
        '
        'ToolStripSeparator9
        '
        Me.ToolStripSeparator9.Name = "ToolStripSeparator9"
        Me.ToolStripSeparator9.Size = New System.Drawing.Size(464, 6)
        '
        'InterrogazioneEsportazioneInventarioToolStripMenuItem
        '
        Me.InterrogazioneEsportazioneInventarioToolStripMenuItem.Name = "InterrogazioneEsportazioneInventarioToolStripMenuItem"
        Me.InterrogazioneEsportazioneInventarioToolStripMenuItem.Size = New System.Drawing.Size(467, 22)
        Me.InterrogazioneEsportazioneInventarioToolStripMenuItem.Text = "Interrogazione / esportazione inventario"
        Me.InterrogazioneEsportazioneInventarioToolStripMenuItem.Visible = False
        '
        'ConfrontoInventariToolStripMenuItem
        '
        Me.ConfrontoInventariToolStripMenuItem.Name = "ConfrontoInventariToolStripMenuItem"
        Me.ConfrontoInventariToolStripMenuItem.Size = New System.Drawing.Size(467, 22)
        Me.ConfrontoInventariToolStripMenuItem.Text = "Confronto inventari"
        Me.ConfrontoInventariToolStripMenuItem.Visible = False
        '
        'ConfrontoInventarioFisicoConContabileToolStripMenuItem
        '
        Me.ConfrontoInventarioFisicoConContabileToolStripMenuItem.Name = "ConfrontoInventarioFisicoConContabileToolStripMenuItem"
        Me.ConfrontoInventarioFisicoConContabileToolStripMenuItem.Size = New System.Drawing.Size(467, 22)
        Me.ConfrontoInventarioFisicoConContabileToolStripMenuItem.Text = "Confronto inventario fisico/contabile e creazione movimenti magazzino"
        Me.ConfrontoInventarioFisicoConContabileToolStripMenuItem.Visible = False
        '
        'ToolStripMenuItem16
        '
        Me.ToolStripMenuItem16.Name = "ToolStripMenuItem16"
        Me.ToolStripMenuItem16.Size = New System.Drawing.Size(467, 22)
        Me.ToolStripMenuItem16.Text = "Confronto inventario fisico/contabile SOLO PEISG"
        '
        'SpostamentoMerceDaMagazzinoXXXXAMagazzinoSedeToolStripMenuItem
        '
        Me.SpostamentoMerceDaMagazzinoXXXXAMagazzinoSedeToolStripMenuItem.Name = "SpostamentoMerceDaMagazzinoXXXXAMagazzinoSedeToolStripMenuItem"
        Me.SpostamentoMerceDaMagazzinoXXXXAMagazzinoSedeToolStripMenuItem.Size = New System.Drawing.Size(467, 22)
        Me.SpostamentoMerceDaMagazzinoXXXXAMagazzinoSedeToolStripMenuItem.Text = "Valorizzazione magazzino INVENT ed esportazione per rettifiche inventariali"
        Me.SpostamentoMerceDaMagazzinoXXXXAMagazzinoSedeToolStripMenuItem.Visible = False
        '
        'ConfrontoDiTUTTIGliInventariToolStripMenuItem
        '
        Me.ConfrontoDiTUTTIGliInventariToolStripMenuItem.Name = "ConfrontoDiTUTTIGliInventariToolStripMenuItem"
        Me.ConfrontoDiTUTTIGliInventariToolStripMenuItem.Size = New System.Drawing.Size(467, 22)
        Me.ConfrontoDiTUTTIGliInventariToolStripMenuItem.Text = "Confronto di TUTTI gli inventari"
        Me.ConfrontoDiTUTTIGliInventariToolStripMenuItem.Visible = False
        '
        'ToolStripSeparator22
        '
        Me.ToolStripSeparator22.Name = "ToolStripSeparator22"
        Me.ToolStripSeparator22.Size = New System.Drawing.Size(464, 6)
        Me.ToolStripSeparator22.Visible = False
        '
        'GestioneCategorieMerceologicheToolStripMenuItem
        '
        Me.GestioneCategorieMerceologicheToolStripMenuItem.Name = "GestioneCategorieMerceologicheToolStripMenuItem"
        Me.GestioneCategorieMerceologicheToolStripMenuItem.Size = New System.Drawing.Size(467, 22)
        Me.GestioneCategorieMerceologicheToolStripMenuItem.Text = "Gestione categorie merceologiche"
        Me.GestioneCategorieMerceologicheToolStripMenuItem.Visible = False
        '
        'ToolStripMenuItem18
        '
        Me.ToolStripMenuItem18.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.GestioneTabellaConversioneArticoliToolStripMenuItem, Me.CreaDDTPerAmazonToolStripMenuItem1, Me.ImportaVenditeAmazonToolStripMenuItem})
        Me.ToolStripMenuItem18.Name = "ToolStripMenuItem18"
        Me.ToolStripMenuItem18.Size = New System.Drawing.Size(63, 20)
        Me.ToolStripMenuItem18.Text = "Amazon"
        Me.ToolStripMenuItem18.Visible = False
        '
        'GestioneTabellaConversioneArticoliToolStripMenuItem
        '
        Me.GestioneTabellaConversioneArticoliToolStripMenuItem.Name = "GestioneTabellaConversioneArticoliToolStripMenuItem"
        Me.GestioneTabellaConversioneArticoliToolStripMenuItem.Size = New System.Drawing.Size(264, 22)
        Me.GestioneTabellaConversioneArticoliToolStripMenuItem.Text = "Gestione tabella conversione articoli"
        '
        'CreaDDTPerAmazonToolStripMenuItem1
        '
        Me.CreaDDTPerAmazonToolStripMenuItem1.Name = "CreaDDTPerAmazonToolStripMenuItem1"
        Me.CreaDDTPerAmazonToolStripMenuItem1.Size = New System.Drawing.Size(264, 22)
        Me.CreaDDTPerAmazonToolStripMenuItem1.Text = "Crea DDT per Amazon"
        '
        'ImportaVenditeAmazonToolStripMenuItem
        '
        Me.ImportaVenditeAmazonToolStripMenuItem.Name = "ImportaVenditeAmazonToolStripMenuItem"
        Me.ImportaVenditeAmazonToolStripMenuItem.Size = New System.Drawing.Size(264, 22)
        Me.ImportaVenditeAmazonToolStripMenuItem.Text = "Importa vendite Amazon"
        '
        'ToolStripMenuItem5
        '
        Me.ToolStripMenuItem5.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.SceltaOrdiniECreazioneDiUnaPreparazioneToolStripMenuItem, Me.AnalisiDiUnaPreparazioneToolStripMenuItem, Me.RistampaPreparazioneToolStripMenuItem, Me.ToolStripSeparator3, Me.PreparazioneMassivaToolStripMenuItem, Me.PreparazioneOrdiniToolStripMenuItem, Me.StampaEtichetteToolStripMenuItem, Me.ToolStripSeparator5, Me.CancellazioneDiUnaPreparazioneToolStripMenuItem, Me.ToolStripSeparator6, Me.StatisticaToolStripMenuItem})
        Me.ToolStripMenuItem5.Name = "ToolStripMenuItem5"
        Me.ToolStripMenuItem5.Size = New System.Drawing.Size(153, 20)
        Me.ToolStripMenuItem5.Text = "Prepara da fat&ture interne"
        Me.ToolStripMenuItem5.Visible = False
        '
        'SceltaOrdiniECreazioneDiUnaPreparazioneToolStripMenuItem
        '
        Me.SceltaOrdiniECreazioneDiUnaPreparazioneToolStripMenuItem.Name = "SceltaOrdiniECreazioneDiUnaPreparazioneToolStripMenuItem"
        Me.SceltaOrdiniECreazioneDiUnaPreparazioneToolStripMenuItem.Size = New System.Drawing.Size(308, 22)
        Me.SceltaOrdiniECreazioneDiUnaPreparazioneToolStripMenuItem.Text = "Scelta ordini e creazione di una preparazione"
        '
        'AnalisiDiUnaPreparazioneToolStripMenuItem
        '
        Me.AnalisiDiUnaPreparazioneToolStripMenuItem.Name = "AnalisiDiUnaPreparazioneToolStripMenuItem"
        Me.AnalisiDiUnaPreparazioneToolStripMenuItem.Size = New System.Drawing.Size(308, 22)
        Me.AnalisiDiUnaPreparazioneToolStripMenuItem.Text = "Analisi di una preparazione"
        '
        'RistampaPreparazioneToolStripMenuItem
        '
        Me.RistampaPreparazioneToolStripMenuItem.Name = "RistampaPreparazioneToolStripMenuItem"
        Me.RistampaPreparazioneToolStripMenuItem.Size = New System.Drawing.Size(308, 22)
        Me.RistampaPreparazioneToolStripMenuItem.Text = "Ristampa preparazione"
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(305, 6)
        '
        'PreparazioneMassivaToolStripMenuItem
        '
        Me.PreparazioneMassivaToolStripMenuItem.Name = "PreparazioneMassivaToolStripMenuItem"
        Me.PreparazioneMassivaToolStripMenuItem.Size = New System.Drawing.Size(308, 22)
        Me.PreparazioneMassivaToolStripMenuItem.Text = "Preparazione massiva"
        '
        'PreparazioneOrdiniToolStripMenuItem
        '
        Me.PreparazioneOrdiniToolStripMenuItem.Name = "PreparazioneOrdiniToolStripMenuItem"
        Me.PreparazioneOrdiniToolStripMenuItem.Size = New System.Drawing.Size(308, 22)
        Me.PreparazioneOrdiniToolStripMenuItem.Text = "Preparazione ordini"
        '
        'StampaEtichetteToolStripMenuItem
        '
        Me.StampaEtichetteToolStripMenuItem.Name = "StampaEtichetteToolStripMenuItem"
        Me.StampaEtichetteToolStripMenuItem.Size = New System.Drawing.Size(308, 22)
        Me.StampaEtichetteToolStripMenuItem.Text = "Stampa manifest e creazione file Qaplà"
        '
        'ToolStripSeparator5
        '
        Me.ToolStripSeparator5.Name = "ToolStripSeparator5"
        Me.ToolStripSeparator5.Size = New System.Drawing.Size(305, 6)
        '
        'CancellazioneDiUnaPreparazioneToolStripMenuItem
        '
        Me.CancellazioneDiUnaPreparazioneToolStripMenuItem.Name = "CancellazioneDiUnaPreparazioneToolStripMenuItem"
        Me.CancellazioneDiUnaPreparazioneToolStripMenuItem.Size = New System.Drawing.Size(308, 22)
        Me.CancellazioneDiUnaPreparazioneToolStripMenuItem.Text = "Cancellazione di una preparazione"
        '
        'ToolStripSeparator6
        '
        Me.ToolStripSeparator6.Name = "ToolStripSeparator6"
        Me.ToolStripSeparator6.Size = New System.Drawing.Size(305, 6)
        '
        'StatisticaToolStripMenuItem
        '
        Me.StatisticaToolStripMenuItem.Name = "StatisticaToolStripMenuItem"
        Me.StatisticaToolStripMenuItem.Size = New System.Drawing.Size(308, 22)
        Me.StatisticaToolStripMenuItem.Text = "Statistica"
        '
        'MnuGestOrdini
        '
        Me.MnuGestOrdini.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.CancellazioneDiUnOrdineToolStripMenuItem})
        Me.MnuGestOrdini.Name = "MnuGestOrdini"
        Me.MnuGestOrdini.Size = New System.Drawing.Size(52, 20)
        Me.MnuGestOrdini.Text = "Ordini"
        Me.MnuGestOrdini.Visible = False
        '
        'CancellazioneDiUnOrdineToolStripMenuItem
        '
        Me.CancellazioneDiUnOrdineToolStripMenuItem.Name = "CancellazioneDiUnOrdineToolStripMenuItem"
        Me.CancellazioneDiUnOrdineToolStripMenuItem.Size = New System.Drawing.Size(214, 22)
        Me.CancellazioneDiUnOrdineToolStripMenuItem.Text = "Cancellazione di un ordine"
        '
        'ToolStripMenuItem6
        '
        Me.ToolStripMenuItem6.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.SceltaOrdiniECreazioneDiUnaPreparazioneToolStripMenuItem1, Me.AnalisiDiUnaPreparazioneToolStripMenuItem1, Me.RistampaPreparazioneToolStripMenuItem1, Me.ToolStripSeparator4, Me.PreparazioneMassivaToolStripMenuItem1, Me.PreparazioneOrdiniToolStripMenuItem1, Me.StampaEtichetteToolStripMenuItem1, Me.ToolStripSeparator7, Me.CancellazioneDiUnaPreparazioneToolStripMenuItem1, Me.ToolStripSeparator8, Me.StatisticaToolStripMenuItem1})
        Me.ToolStripMenuItem6.Name = "ToolStripMenuItem6"
        Me.ToolStripMenuItem6.Size = New System.Drawing.Size(137, 20)
        Me.ToolStripMenuItem6.Text = "Preparazione da ordini"
        Me.ToolStripMenuItem6.Visible = False
        '
        'SceltaOrdiniECreazioneDiUnaPreparazioneToolStripMenuItem1
        '
        Me.SceltaOrdiniECreazioneDiUnaPreparazioneToolStripMenuItem1.Name = "SceltaOrdiniECreazioneDiUnaPreparazioneToolStripMenuItem1"
        Me.SceltaOrdiniECreazioneDiUnaPreparazioneToolStripMenuItem1.Size = New System.Drawing.Size(308, 22)
        Me.SceltaOrdiniECreazioneDiUnaPreparazioneToolStripMenuItem1.Text = "Scelta ordini e creazione di una preparazione"
        '
        'AnalisiDiUnaPreparazioneToolStripMenuItem1
        '
        Me.AnalisiDiUnaPreparazioneToolStripMenuItem1.Name = "AnalisiDiUnaPreparazioneToolStripMenuItem1"
        Me.AnalisiDiUnaPreparazioneToolStripMenuItem1.Size = New System.Drawing.Size(308, 22)
        Me.AnalisiDiUnaPreparazioneToolStripMenuItem1.Text = "Analisi di una preparazione"
        '
        'RistampaPreparazioneToolStripMenuItem1
        '
        Me.RistampaPreparazioneToolStripMenuItem1.Name = "RistampaPreparazioneToolStripMenuItem1"
        Me.RistampaPreparazioneToolStripMenuItem1.Size = New System.Drawing.Size(308, 22)
        Me.RistampaPreparazioneToolStripMenuItem1.Text = "Ristampa preparazione"
        '
        'ToolStripSeparator4
        '
        Me.ToolStripSeparator4.Name = "ToolStripSeparator4"
        Me.ToolStripSeparator4.Size = New System.Drawing.Size(305, 6)
        '
        'PreparazioneMassivaToolStripMenuItem1
        '
        Me.PreparazioneMassivaToolStripMenuItem1.Name = "PreparazioneMassivaToolStripMenuItem1"
        Me.PreparazioneMassivaToolStripMenuItem1.Size = New System.Drawing.Size(308, 22)
        Me.PreparazioneMassivaToolStripMenuItem1.Text = "Preparazione massiva"
        '
        'PreparazioneOrdiniToolStripMenuItem1
        '
        Me.PreparazioneOrdiniToolStripMenuItem1.Name = "PreparazioneOrdiniToolStripMenuItem1"
        Me.PreparazioneOrdiniToolStripMenuItem1.Size = New System.Drawing.Size(308, 22)
        Me.PreparazioneOrdiniToolStripMenuItem1.Text = "Preparazione ordini"
        '
        'StampaEtichetteToolStripMenuItem1
        '
        Me.StampaEtichetteToolStripMenuItem1.Name = "StampaEtichetteToolStripMenuItem1"
        Me.StampaEtichetteToolStripMenuItem1.Size = New System.Drawing.Size(308, 22)
        Me.StampaEtichetteToolStripMenuItem1.Text = "Stampa etichette"
        '
        'ToolStripSeparator7
        '
        Me.ToolStripSeparator7.Name = "ToolStripSeparator7"
        Me.ToolStripSeparator7.Size = New System.Drawing.Size(305, 6)
        '
        'CancellazioneDiUnaPreparazioneToolStripMenuItem1
        '
        Me.CancellazioneDiUnaPreparazioneToolStripMenuItem1.Name = "CancellazioneDiUnaPreparazioneToolStripMenuItem1"
        Me.CancellazioneDiUnaPreparazioneToolStripMenuItem1.Size = New System.Drawing.Size(308, 22)
        Me.CancellazioneDiUnaPreparazioneToolStripMenuItem1.Text = "Cancellazione di una preparazione"
        '
        'ToolStripSeparator8
        '
        Me.ToolStripSeparator8.Name = "ToolStripSeparator8"
        Me.ToolStripSeparator8.Size = New System.Drawing.Size(305, 6)
        '
        'StatisticaToolStripMenuItem1
        '
        Me.StatisticaToolStripMenuItem1.Name = "StatisticaToolStripMenuItem1"
        Me.StatisticaToolStripMenuItem1.Size = New System.Drawing.Size(308, 22)
        Me.StatisticaToolStripMenuItem1.Text = "Statistica"
        '
        'ToolStripMenuItem2
        '
        Me.ToolStripMenuItem2.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripMenuItem13, Me.ToolStripMenuItem14, Me.ToolStripSeparator21, Me.PianificazioneStampaLibriToolStripMenuItem, Me.PianificazioneAquistoAccessoriToolStripMenuItem, Me.PianificazioneAcquistoReparto6ToolStripMenuItem, Me.CalcoloFabbisognoAccessoriToolStripMenuItem, Me.SchedeProdottiToolStripMenuItem, Me.ToolStripSeparator24, Me.ContoVenditaToolStripMenuItem})
        Me.ToolStripMenuItem2.Name = "ToolStripMenuItem2"
        Me.ToolStripMenuItem2.Size = New System.Drawing.Size(58, 20)
        Me.ToolStripMenuItem2.Text = "Vendite"
        Me.ToolStripMenuItem2.Visible = False
        '
        'ToolStripMenuItem13
        '
        Me.ToolStripMenuItem13.Name = "ToolStripMenuItem13"
        Me.ToolStripMenuItem13.Size = New System.Drawing.Size(320, 22)
        Me.ToolStripMenuItem13.Text = "Impostazione anno corrente"
        '
        'ToolStripMenuItem14
        '
        Me.ToolStripMenuItem14.Name = "ToolStripMenuItem14"
        Me.ToolStripMenuItem14.Size = New System.Drawing.Size(320, 22)
        Me.ToolStripMenuItem14.Text = "Valore incremento"
        '
        'ToolStripSeparator21
        '
        Me.ToolStripSeparator21.Name = "ToolStripSeparator21"
        Me.ToolStripSeparator21.Size = New System.Drawing.Size(317, 6)
        '
        'PianificazioneStampaLibriToolStripMenuItem
        '
        Me.PianificazioneStampaLibriToolStripMenuItem.Name = "PianificazioneStampaLibriToolStripMenuItem"
        Me.PianificazioneStampaLibriToolStripMenuItem.Size = New System.Drawing.Size(320, 22)
        Me.PianificazioneStampaLibriToolStripMenuItem.Text = "Pianificazione stampa libri"
        '
        'PianificazioneAquistoAccessoriToolStripMenuItem
        '
        Me.PianificazioneAquistoAccessoriToolStripMenuItem.Name = "PianificazioneAquistoAccessoriToolStripMenuItem"
        Me.PianificazioneAquistoAccessoriToolStripMenuItem.Size = New System.Drawing.Size(320, 22)
        Me.PianificazioneAquistoAccessoriToolStripMenuItem.Text = "Pianificazione acquisto accessori"
        '
        'PianificazioneAcquistoReparto6ToolStripMenuItem
        '
        Me.PianificazioneAcquistoReparto6ToolStripMenuItem.Name = "PianificazioneAcquistoReparto6ToolStripMenuItem"
        Me.PianificazioneAcquistoReparto6ToolStripMenuItem.Size = New System.Drawing.Size(320, 22)
        Me.PianificazioneAcquistoReparto6ToolStripMenuItem.Text = "Pianificazione acquisto prodotti reparto 6"
        '
        'CalcoloFabbisognoAccessoriToolStripMenuItem
        '
        Me.CalcoloFabbisognoAccessoriToolStripMenuItem.Name = "CalcoloFabbisognoAccessoriToolStripMenuItem"
        Me.CalcoloFabbisognoAccessoriToolStripMenuItem.Size = New System.Drawing.Size(320, 22)
        Me.CalcoloFabbisognoAccessoriToolStripMenuItem.Text = "Calcolo fabbisogno accessori"
        '
        'SchedeProdottiToolStripMenuItem
        '
        Me.SchedeProdottiToolStripMenuItem.Name = "SchedeProdottiToolStripMenuItem"
        Me.SchedeProdottiToolStripMenuItem.Size = New System.Drawing.Size(320, 22)
        Me.SchedeProdottiToolStripMenuItem.Text = "Schede prodotti"
        '
        'ToolStripSeparator24
        '
        Me.ToolStripSeparator24.Name = "ToolStripSeparator24"
        Me.ToolStripSeparator24.Size = New System.Drawing.Size(317, 6)
        '
        'ContoVenditaToolStripMenuItem
        '
        Me.ContoVenditaToolStripMenuItem.Name = "ContoVenditaToolStripMenuItem"
        Me.ContoVenditaToolStripMenuItem.Size = New System.Drawing.Size(320, 22)
        Me.ContoVenditaToolStripMenuItem.Text = "Creazione DDT trasferimento per conto vendita"
        '
        'ToolStripMenuItem8
        '
        Me.ToolStripMenuItem8.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.DocumentiPerSDAToolStripMenuItem, Me.ToolStripMenuItem10, Me.ToolStripSeparator12, Me.InviaEmailSDAToolStripMenuItem, Me.InviaEmailTNTToolStripMenuItem})
        Me.ToolStripMenuItem8.Name = "ToolStripMenuItem8"
        Me.ToolStripMenuItem8.Size = New System.Drawing.Size(73, 20)
        Me.ToolStripMenuItem8.Text = "SDA / TNT"
        Me.ToolStripMenuItem8.Visible = False
        '
        'DocumentiPerSDAToolStripMenuItem
        '
        Me.DocumentiPerSDAToolStripMenuItem.Name = "DocumentiPerSDAToolStripMenuItem"
        Me.DocumentiPerSDAToolStripMenuItem.Size = New System.Drawing.Size(196, 22)
        Me.DocumentiPerSDAToolStripMenuItem.Text = "Documenti per SDA"
        '
        'ToolStripMenuItem10
        '
        Me.ToolStripMenuItem10.Name = "ToolStripMenuItem10"
        Me.ToolStripMenuItem10.Size = New System.Drawing.Size(196, 22)
        Me.ToolStripMenuItem10.Text = "Manifest da picking list"
        '
        'ToolStripSeparator12
        '
        Me.ToolStripSeparator12.Name = "ToolStripSeparator12"
        Me.ToolStripSeparator12.Size = New System.Drawing.Size(193, 6)
        '
        'InviaEmailSDAToolStripMenuItem
        '
        Me.InviaEmailSDAToolStripMenuItem.Name = "InviaEmailSDAToolStripMenuItem"
        Me.InviaEmailSDAToolStripMenuItem.Size = New System.Drawing.Size(196, 22)
        Me.InviaEmailSDAToolStripMenuItem.Text = "Invia e-mail SDA"
        '
        'InviaEmailTNTToolStripMenuItem
        '
        Me.InviaEmailTNTToolStripMenuItem.Name = "InviaEmailTNTToolStripMenuItem"
        Me.InviaEmailTNTToolStripMenuItem.Size = New System.Drawing.Size(196, 22)
        Me.InviaEmailTNTToolStripMenuItem.Text = "Invia e-mail TNT"
        '
        'CreaWEBToolStripMenuItem13
        '
        Me.CreaWEBToolStripMenuItem13.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ImportazioniToolStripMenuItem1, Me.StampaOrdiniDaFeltrinelliOCoopToolStripMenuItem, Me.GestioneOrdiniDaFeltrinelliOCoopToolStripMenuItem, Me.EsportaAFattureODDTPerFeltrinelliOCOOPMAGOnetToolStripMenuItem, Me.ToolStripSeparator17, Me.CancellazioneOrdiniFeltrinelliOCoopToolStripMenuItem, Me.ToolStripSeparator18, Me.TrasferimentoDatiAFeltrinelliToolStripMenuItem, Me.ElaborazioneContrassegniSDAToolStripMenuItem, Me.ModificaCausaleMagazzinoPerRicevuteFiscaliToolStripMenuItem})
        Me.CreaWEBToolStripMenuItem13.Name = "CreaWEBToolStripMenuItem13"
        Me.CreaWEBToolStripMenuItem13.Size = New System.Drawing.Size(67, 20)
        Me.CreaWEBToolStripMenuItem13.Text = "DalvoTor"
        Me.CreaWEBToolStripMenuItem13.Visible = False
        '
        'ImportazioniToolStripMenuItem1
        '
        Me.ImportazioniToolStripMenuItem1.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.FeltrinelliToolStripMenuItem1, Me.CoopToolStripMenuItem})
        Me.ImportazioniToolStripMenuItem1.Name = "ImportazioniToolStripMenuItem1"
        Me.ImportazioniToolStripMenuItem1.Size = New System.Drawing.Size(378, 22)
        Me.ImportazioniToolStripMenuItem1.Text = "Importazioni"
        '
        'FeltrinelliToolStripMenuItem1
        '
        Me.FeltrinelliToolStripMenuItem1.Name = "FeltrinelliToolStripMenuItem1"
        Me.FeltrinelliToolStripMenuItem1.Size = New System.Drawing.Size(122, 22)
        Me.FeltrinelliToolStripMenuItem1.Text = "Feltrinelli"
        '
        'CoopToolStripMenuItem
        '
        Me.CoopToolStripMenuItem.Name = "CoopToolStripMenuItem"
        Me.CoopToolStripMenuItem.Size = New System.Drawing.Size(122, 22)
        Me.CoopToolStripMenuItem.Text = "Coop"
        '
        'StampaOrdiniDaFeltrinelliOCoopToolStripMenuItem
        '
        Me.StampaOrdiniDaFeltrinelliOCoopToolStripMenuItem.Name = "StampaOrdiniDaFeltrinelliOCoopToolStripMenuItem"
        Me.StampaOrdiniDaFeltrinelliOCoopToolStripMenuItem.Size = New System.Drawing.Size(378, 22)
        Me.StampaOrdiniDaFeltrinelliOCoopToolStripMenuItem.Text = "Stampa ordini da Feltrinelli o Coop"
        '
        'GestioneOrdiniDaFeltrinelliOCoopToolStripMenuItem
        '
        Me.GestioneOrdiniDaFeltrinelliOCoopToolStripMenuItem.Name = "GestioneOrdiniDaFeltrinelliOCoopToolStripMenuItem"
        Me.GestioneOrdiniDaFeltrinelliOCoopToolStripMenuItem.Size = New System.Drawing.Size(378, 22)
        Me.GestioneOrdiniDaFeltrinelliOCoopToolStripMenuItem.Text = "Gestione ordini da Feltrinelli o Coop"
        '
        'EsportaAFattureODDTPerFeltrinelliOCOOPMAGOnetToolStripMenuItem
        '
        Me.EsportaAFattureODDTPerFeltrinelliOCOOPMAGOnetToolStripMenuItem.Name = "EsportaAFattureODDTPerFeltrinelliOCOOPMAGOnetToolStripMenuItem"
        Me.EsportaAFattureODDTPerFeltrinelliOCOOPMAGOnetToolStripMenuItem.Size = New System.Drawing.Size(378, 22)
        Me.EsportaAFattureODDTPerFeltrinelliOCOOPMAGOnetToolStripMenuItem.Text = "Esporta a fatture o DDT per Feltrinelli o COOP (MAGO.net)"
        '
        'ToolStripSeparator17
        '
        Me.ToolStripSeparator17.Name = "ToolStripSeparator17"
        Me.ToolStripSeparator17.Size = New System.Drawing.Size(375, 6)
        '
        'CancellazioneOrdiniFeltrinelliOCoopToolStripMenuItem
        '
        Me.CancellazioneOrdiniFeltrinelliOCoopToolStripMenuItem.Name = "CancellazioneOrdiniFeltrinelliOCoopToolStripMenuItem"
        Me.CancellazioneOrdiniFeltrinelliOCoopToolStripMenuItem.Size = New System.Drawing.Size(378, 22)
        Me.CancellazioneOrdiniFeltrinelliOCoopToolStripMenuItem.Text = "Cancellazione ordini Feltrinelli o Coop"
        '
        'ToolStripSeparator18
        '
        Me.ToolStripSeparator18.Name = "ToolStripSeparator18"
        Me.ToolStripSeparator18.Size = New System.Drawing.Size(375, 6)
        '
        'TrasferimentoDatiAFeltrinelliToolStripMenuItem
        '
        Me.TrasferimentoDatiAFeltrinelliToolStripMenuItem.Name = "TrasferimentoDatiAFeltrinelliToolStripMenuItem"
        Me.TrasferimentoDatiAFeltrinelliToolStripMenuItem.Size = New System.Drawing.Size(378, 22)
        Me.TrasferimentoDatiAFeltrinelliToolStripMenuItem.Text = "Trasferimento dati a Feltrinelli"
        '
        'ElaborazioneContrassegniSDAToolStripMenuItem
        '
        Me.ElaborazioneContrassegniSDAToolStripMenuItem.Name = "ElaborazioneContrassegniSDAToolStripMenuItem"
        Me.ElaborazioneContrassegniSDAToolStripMenuItem.Size = New System.Drawing.Size(378, 22)
        Me.ElaborazioneContrassegniSDAToolStripMenuItem.Text = "Elaborazione contrassegni SDA"
        '
        'ModificaCausaleMagazzinoPerRicevuteFiscaliToolStripMenuItem
        '
        Me.ModificaCausaleMagazzinoPerRicevuteFiscaliToolStripMenuItem.Name = "ModificaCausaleMagazzinoPerRicevuteFiscaliToolStripMenuItem"
        Me.ModificaCausaleMagazzinoPerRicevuteFiscaliToolStripMenuItem.Size = New System.Drawing.Size(378, 22)
        Me.ModificaCausaleMagazzinoPerRicevuteFiscaliToolStripMenuItem.Text = "Modifica causale magazzino per Ricevute Fiscali"
        Me.ModificaCausaleMagazzinoPerRicevuteFiscaliToolStripMenuItem.Visible = False
        '
        'MnuStatistiche
        '
        Me.MnuStatistiche.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.StatisticaSulleMassiveToolStripMenuItem, Me.StatisticaGeneraleSugliOrdiniToolStripMenuItem, Me.StatisticheVarieToolStripMenuItem, Me.TestEAN13ToolStripMenuItem})
        Me.MnuStatistiche.Name = "MnuStatistiche"
        Me.MnuStatistiche.Size = New System.Drawing.Size(73, 20)
        Me.MnuStatistiche.Text = "Statistiche"
        Me.MnuStatistiche.Visible = False
        '
        'StatisticaSulleMassiveToolStripMenuItem
        '
        Me.StatisticaSulleMassiveToolStripMenuItem.Name = "StatisticaSulleMassiveToolStripMenuItem"
        Me.StatisticaSulleMassiveToolStripMenuItem.Size = New System.Drawing.Size(241, 22)
        Me.StatisticaSulleMassiveToolStripMenuItem.Text = "Statistica generale sulle massive"
        '
        'StatisticaGeneraleSugliOrdiniToolStripMenuItem
        '
        Me.StatisticaGeneraleSugliOrdiniToolStripMenuItem.Name = "StatisticaGeneraleSugliOrdiniToolStripMenuItem"
        Me.StatisticaGeneraleSugliOrdiniToolStripMenuItem.Size = New System.Drawing.Size(241, 22)
        Me.StatisticaGeneraleSugliOrdiniToolStripMenuItem.Text = "Statistica generale sugli ordini"
        '
        'StatisticheVarieToolStripMenuItem
        '
        Me.StatisticheVarieToolStripMenuItem.Name = "StatisticheVarieToolStripMenuItem"
        Me.StatisticheVarieToolStripMenuItem.Size = New System.Drawing.Size(241, 22)
        Me.StatisticheVarieToolStripMenuItem.Text = "Statistiche varie"
        '
        'TestEAN13ToolStripMenuItem
        '
        Me.TestEAN13ToolStripMenuItem.Name = "TestEAN13ToolStripMenuItem"
        Me.TestEAN13ToolStripMenuItem.Size = New System.Drawing.Size(241, 22)
        Me.TestEAN13ToolStripMenuItem.Text = "Test EAN13"
        '
        'ToolStripMenuItem15
        '
        Me.ToolStripMenuItem15.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.IncassiNegoziToolStripMenuItem, Me.IncassoCorrispettiviToolStripMenuItem, Me.RegistrazioneCorrispettiviInMAGOToolStripMenuItem, Me.RegistrazioneIncassiCCToolStripMenuItem, Me.RegistrazioneInMAGODegliIncassiPOSToolStripMenuItem, Me.ImportazioneFileCasseToolStripMenuItem1})
        Me.ToolStripMenuItem15.Name = "ToolStripMenuItem15"
        Me.ToolStripMenuItem15.Size = New System.Drawing.Size(77, 20)
        Me.ToolStripMenuItem15.Text = "Contabilità"
        Me.ToolStripMenuItem15.Visible = False
        '
        'IncassiNegoziToolStripMenuItem
        '
        Me.IncassiNegoziToolStripMenuItem.Name = "IncassiNegoziToolStripMenuItem"
        Me.IncassiNegoziToolStripMenuItem.Size = New System.Drawing.Size(290, 22)
        Me.IncassiNegoziToolStripMenuItem.Text = "Controllo reparti"
        '
        'IncassoCorrispettiviToolStripMenuItem
        '
        Me.IncassoCorrispettiviToolStripMenuItem.Name = "IncassoCorrispettiviToolStripMenuItem"
        Me.IncassoCorrispettiviToolStripMenuItem.Size = New System.Drawing.Size(290, 22)
        Me.IncassoCorrispettiviToolStripMenuItem.Text = "Incasso corrispettivi"
        '
        'RegistrazioneCorrispettiviInMAGOToolStripMenuItem
        '
        Me.RegistrazioneCorrispettiviInMAGOToolStripMenuItem.Name = "RegistrazioneCorrispettiviInMAGOToolStripMenuItem"
        Me.RegistrazioneCorrispettiviInMAGOToolStripMenuItem.Size = New System.Drawing.Size(290, 22)
        Me.RegistrazioneCorrispettiviInMAGOToolStripMenuItem.Text = "Registrazione incassi giornalieri in MAGO"
        '
        'RegistrazioneIncassiCCToolStripMenuItem
        '
        Me.RegistrazioneIncassiCCToolStripMenuItem.Name = "RegistrazioneIncassiCCToolStripMenuItem"
        Me.RegistrazioneIncassiCCToolStripMenuItem.Size = New System.Drawing.Size(290, 22)
        Me.RegistrazioneIncassiCCToolStripMenuItem.Text = "Importazione da Excel incassi C/C (POS)"
        '
        'RegistrazioneInMAGODegliIncassiPOSToolStripMenuItem
        '
        Me.RegistrazioneInMAGODegliIncassiPOSToolStripMenuItem.Name = "RegistrazioneInMAGODegliIncassiPOSToolStripMenuItem"
        Me.RegistrazioneInMAGODegliIncassiPOSToolStripMenuItem.Size = New System.Drawing.Size(290, 22)
        Me.RegistrazioneInMAGODegliIncassiPOSToolStripMenuItem.Text = "Registrazione in MAGO degli incassi POS"
        '
        'ImportazioneFileCasseToolStripMenuItem1
        '
        Me.ImportazioneFileCasseToolStripMenuItem1.Name = "ImportazioneFileCasseToolStripMenuItem1"
        Me.ImportazioneFileCasseToolStripMenuItem1.Size = New System.Drawing.Size(290, 22)
        Me.ImportazioneFileCasseToolStripMenuItem1.Text = "Importazione file casse"
        '
        'ToolStripMenuItem1
        '
        Me.ToolStripMenuItem1.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.AboutToolStripMenuItem})
        Me.ToolStripMenuItem1.Name = "ToolStripMenuItem1"
        Me.ToolStripMenuItem1.Size = New System.Drawing.Size(24, 20)
        Me.ToolStripMenuItem1.Text = "?"
        '
        'AboutToolStripMenuItem
        '
        Me.AboutToolStripMenuItem.Name = "AboutToolStripMenuItem"
        Me.AboutToolStripMenuItem.Size = New System.Drawing.Size(107, 22)
        Me.AboutToolStripMenuItem.Text = "About"
        '
        'ToolBar1
        '
        Me.ToolBar1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ToolBar1.Buttons.AddRange(New System.Windows.Forms.ToolBarButton() {Me.ToolBarButton3, Me.ToolBarButton1, Me.ToolBarButton7, Me.ToolBarButton4, Me.ToolBarButton6, Me.ToolBarButton5, Me.ToolBarButton14, Me.ToolBarButton13, Me.ToolBarButton12, Me.ToolBarButton2, Me.ToolBarButton11, Me.ToolBarButton15, Me.ToolBarButton9, Me.ToolBarButton8, Me.ToolBarButton10})
        Me.ToolBar1.ButtonSize = New System.Drawing.Size(24, 32)
        Me.ToolBar1.DropDownArrows = True
        Me.ToolBar1.ImageList = Me.ImageList1
        Me.ToolBar1.Location = New System.Drawing.Point(0, 24)
        Me.ToolBar1.Name = "ToolBar1"
        Me.ToolBar1.ShowToolTips = True
        Me.ToolBar1.Size = New System.Drawing.Size(1390, 59)
        Me.ToolBar1.TabIndex = 29
        '
        'ToolBarButton3
        '
        Me.ToolBarButton3.Name = "ToolBarButton3"
        Me.ToolBarButton3.Style = System.Windows.Forms.ToolBarButtonStyle.Separator
        '
        'ToolBarButton1
        '
        Me.ToolBarButton1.ImageIndex = 4
        Me.ToolBarButton1.Name = "ToolBarButton1"
        Me.ToolBarButton1.Tag = "Fine"
        Me.ToolBarButton1.Text = "Fine programma"
        Me.ToolBarButton1.ToolTipText = "Fine"
        '
        'ToolBarButton7
        '
        Me.ToolBarButton7.Name = "ToolBarButton7"
        Me.ToolBarButton7.Style = System.Windows.Forms.ToolBarButtonStyle.Separator
        '
        'ToolBarButton4
        '
        Me.ToolBarButton4.ImageIndex = 6
        Me.ToolBarButton4.Name = "ToolBarButton4"
        Me.ToolBarButton4.Tag = "Listini"
        Me.ToolBarButton4.Text = "Listini"
        Me.ToolBarButton4.ToolTipText = "Listini"
        Me.ToolBarButton4.Visible = False
        '
        'ToolBarButton6
        '
        Me.ToolBarButton6.ImageIndex = 7
        Me.ToolBarButton6.Name = "ToolBarButton6"
        Me.ToolBarButton6.Tag = "Clienti"
        Me.ToolBarButton6.Text = "Clienti"
        Me.ToolBarButton6.ToolTipText = "Clienti"
        Me.ToolBarButton6.Visible = False
        '
        'ToolBarButton5
        '
        Me.ToolBarButton5.ImageIndex = 0
        Me.ToolBarButton5.Name = "ToolBarButton5"
        Me.ToolBarButton5.Tag = "Buoni"
        Me.ToolBarButton5.Text = "Buoni"
        Me.ToolBarButton5.ToolTipText = "Buoni"
        Me.ToolBarButton5.Visible = False
        '
        'ToolBarButton14
        '
        Me.ToolBarButton14.ImageIndex = 15
        Me.ToolBarButton14.Name = "ToolBarButton14"
        Me.ToolBarButton14.Tag = "Cantieri"
        Me.ToolBarButton14.Text = "Cantieri"
        Me.ToolBarButton14.Visible = False
        '
        'ToolBarButton13
        '
        Me.ToolBarButton13.Name = "ToolBarButton13"
        Me.ToolBarButton13.Style = System.Windows.Forms.ToolBarButtonStyle.Separator
        '
        'ToolBarButton12
        '
        Me.ToolBarButton12.Name = "ToolBarButton12"
        Me.ToolBarButton12.Style = System.Windows.Forms.ToolBarButtonStyle.Separator
        '
        'ToolBarButton2
        '
        Me.ToolBarButton2.ImageIndex = 8
        Me.ToolBarButton2.Name = "ToolBarButton2"
        Me.ToolBarButton2.Tag = "AggiornaProgramma"
        Me.ToolBarButton2.Text = "Aggiorna prog."
        Me.ToolBarButton2.ToolTipText = "Aggiorna programma"
        '
        'ToolBarButton11
        '
        Me.ToolBarButton11.Name = "ToolBarButton11"
        Me.ToolBarButton11.Style = System.Windows.Forms.ToolBarButtonStyle.Separator
        '
        'ToolBarButton15
        '
        Me.ToolBarButton15.Name = "ToolBarButton15"
        Me.ToolBarButton15.Style = System.Windows.Forms.ToolBarButtonStyle.Separator
        '
        'ToolBarButton9
        '
        Me.ToolBarButton9.ImageIndex = 9
        Me.ToolBarButton9.Name = "ToolBarButton9"
        Me.ToolBarButton9.Tag = "Crea DDT"
        Me.ToolBarButton9.Text = "Crea DDT"
        Me.ToolBarButton9.ToolTipText = "Crea DDT"
        '
        'ToolBarButton8
        '
        Me.ToolBarButton8.ImageIndex = 10
        Me.ToolBarButton8.Name = "ToolBarButton8"
        Me.ToolBarButton8.Tag = "Rifornimenti"
        Me.ToolBarButton8.Text = "Rifornimenti"
        Me.ToolBarButton8.ToolTipText = "Rifornimenti a negozio"
        '
        'ToolBarButton10
        '
        Me.ToolBarButton10.Name = "ToolBarButton10"
        Me.ToolBarButton10.Style = System.Windows.Forms.ToolBarButtonStyle.Separator
        '
        'ImageList1
        '
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Transparent
        Me.ImageList1.Images.SetKeyName(0, "Glyphish-Glyphish-47-fuel.ico")
        Me.ImageList1.Images.SetKeyName(1, "user-8-24.png")
        Me.ImageList1.Images.SetKeyName(2, "calendar-8-24 (1).png")
        Me.ImageList1.Images.SetKeyName(3, "settings-5-24 (2).png")
        Me.ImageList1.Images.SetKeyName(4, "x-mark-3-24.png")
        Me.ImageList1.Images.SetKeyName(5, "user-5-24.png")
        Me.ImageList1.Images.SetKeyName(6, "calendar-3-24.png")
        Me.ImageList1.Images.SetKeyName(7, "user-5-24 (1).png")
        Me.ImageList1.Images.SetKeyName(8, "settings-5-24 (1).png")
        Me.ImageList1.Images.SetKeyName(9, "box-5-24 (1).png")
        Me.ImageList1.Images.SetKeyName(10, "puzzle-4-24.png")
        '
        'SaveFileDialog1
        '
        Me.SaveFileDialog1.CheckFileExists = True
        '
        'Button3
        '
        Me.Button3.Location = New System.Drawing.Point(510, 45)
        Me.Button3.Name = "Button3"
        Me.Button3.Size = New System.Drawing.Size(84, 20)
        Me.Button3.TabIndex = 31
        Me.Button3.Text = "Button3"
        Me.Button3.UseVisualStyleBackColor = True
        Me.Button3.Visible = False
        '
        'ToolStripSeparator28
        '
        Me.ToolStripSeparator28.Name = "ToolStripSeparator28"
        Me.ToolStripSeparator28.Size = New System.Drawing.Size(238, 6)
        '
        'VerificaProposteOrdineAperteToolStripMenuItem
        '
        Me.VerificaProposteOrdineAperteToolStripMenuItem.Name = "VerificaProposteOrdineAperteToolStripMenuItem"
        Me.VerificaProposteOrdineAperteToolStripMenuItem.Size = New System.Drawing.Size(241, 22)
        Me.VerificaProposteOrdineAperteToolStripMenuItem.Text = "Verifica proposte ordine aperte"
        '
        'FrmMDI
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.BackColor = System.Drawing.Color.Gray
        Me.ClientSize = New System.Drawing.Size(1390, 638)
        Me.Controls.Add(Me.Button3)
        Me.Controls.Add(Me.ToolBar1)
        Me.Controls.Add(Me.Button2)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.ProgressBar1)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.StatusBar1)
        Me.Controls.Add(Me.MenuStrip1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.IsMdiContainer = True
        Me.MainMenuStrip = Me.MenuStrip1
        Me.Name = "FrmMDI"
        Me.Text = "DalvoTor - Gestione logistica"
        Me.TransparencyKey = System.Drawing.Color.Transparent
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        CType(Me.Logica, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Vuoto, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.INS, System.ComponentModel.ISupportInitialize).EndInit()
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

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
    Friend WithEvents CreazioneDDTPerNegoziToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator27 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ConfermaArrivoMerceToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator28 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents VerificaProposteOrdineAperteToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents FineToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
End Class
