' Holds the Windows Forms designer half of the main form. It declares the form's controls as
' fields: a status bar with three panels, a menu strip with many items and separators, a toolbar
' with buttons and an image list, labels, a progress bar, a timer, two buttons and an open-file
' dialog. Declaring them Friend WithEvents lets handlers in the other half of the partial class
' bind to them through Handles clauses. The constructor calls InitializeComponent before anything
' else uses these fields. Dispose releases the shared components container together with the form.
Partial Public Class FrmMDI
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' The status bar and its panels are WithEvents fields, so any Handles clause on them follows
    ''' the field: assigning a new instance moves the handlers to it, and setting it to Nothing
    ''' detaches them.
    ''' </summary>
    Friend WithEvents StatusBar1 As System.Windows.Forms.StatusBar
    ''' <summary>
    ''' A StatusBarPanel is drawn only while its StatusBar has ShowPanels enabled; otherwise the bar
    ''' shows just its own Text.
    ''' </summary>
    Friend WithEvents Logica As System.Windows.Forms.StatusBarPanel
    Friend WithEvents Vuoto As System.Windows.Forms.StatusBarPanel
    Friend WithEvents INS As System.Windows.Forms.StatusBarPanel
    ''' <summary>
    ''' The file dialog is kept as a field rather than created per use, so any settings it has
    ''' persist from one ShowDialog call to the next.
    ''' </summary>
    Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    ''' <summary>
    ''' The progress bar only shows what code sets in its Value, kept between Minimum and Maximum;
    ''' setting Value outside that range throws.
    ''' </summary>
    Friend WithEvents ProgressBar1 As System.Windows.Forms.ProgressBar
    ''' <summary>
    ''' This Windows Forms timer raises Tick on the UI thread through the message loop, so its
    ''' handlers may touch controls directly, but a long handler freezes the form.
    ''' </summary>
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    ''' <summary>
    ''' The two plain buttons and two labels are reached only through these fields and any handlers
    ''' bound to them.
    ''' </summary>
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents Button2 As System.Windows.Forms.Button
    ''' <summary>
    ''' Menu items are nested through their DropDownItems collections, so this flat list of fields
    ''' does not show the hierarchy; numbered or suffixed duplicate names are separate objects that
    ''' need their own handlers.
    ''' </summary>
    Friend WithEvents MenuStrip1 As System.Windows.Forms.MenuStrip
    Friend WithEvents FileToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AggiornaProgrammaToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AggiornaFTPToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ImportazioniToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AboutToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MnuUtenti As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem3 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem4 As System.Windows.Forms.ToolStripMenuItem
    ''' <summary>
    ''' Separators only group items visually and raise no useful events, yet each still needs a
    ''' field to be placed in a DropDownItems collection.
    ''' </summary>
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripMenuItem5 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SceltaOrdiniECreazioneDiUnaPreparazioneToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AnalisiDiUnaPreparazioneToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents RistampaPreparazioneToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents PreparazioneMassivaToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PreparazioneOrdiniToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem6 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SceltaOrdiniECreazioneDiUnaPreparazioneToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AnalisiDiUnaPreparazioneToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents RistampaPreparazioneToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator4 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents PreparazioneMassivaToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PreparazioneOrdiniToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents StampaEtichetteToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator5 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents CancellazioneDiUnaPreparazioneToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator6 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents StatisticaToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents StampaEtichetteToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator7 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents CancellazioneDiUnaPreparazioneToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator8 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents StatisticaToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem7 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents InserimentoletturaDatiToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator9 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents InterrogazioneEsportazioneInventarioToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ConfrontoInventariToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ConfrontoInventarioFisicoConContabileToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem8 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DocumentiPerSDAToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents InviaEmailSDAToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents InviaEmailTNTToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents FeltrinelliToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem9 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SceltaOrdiniECreazionePreparazioneToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents StampaPreparazioneToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator10 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents PreparazioneMassivaToolStripMenuItem2 As System.Windows.Forms.ToolStripMenuItem
    ''' <summary>
    ''' The toolbar raises a single ButtonClick event for all its buttons, and the clicked button
    ''' arrives in the event args, so handlers tell buttons apart by comparing against these fields
    ''' or their properties.
    ''' </summary>
    Friend WithEvents ToolBar1 As System.Windows.Forms.ToolBar
    Friend WithEvents ToolBarButton1 As System.Windows.Forms.ToolBarButton
    Friend WithEvents ToolBarButton7 As System.Windows.Forms.ToolBarButton
    Friend WithEvents ToolBarButton4 As System.Windows.Forms.ToolBarButton
    Friend WithEvents ToolBarButton6 As System.Windows.Forms.ToolBarButton
    Friend WithEvents ToolBarButton5 As System.Windows.Forms.ToolBarButton
    Friend WithEvents ToolBarButton14 As System.Windows.Forms.ToolBarButton
    Friend WithEvents ToolBarButton13 As System.Windows.Forms.ToolBarButton
    Friend WithEvents ToolBarButton12 As System.Windows.Forms.ToolBarButton
    Friend WithEvents ToolBarButton2 As System.Windows.Forms.ToolBarButton
    Friend WithEvents ToolBarButton11 As System.Windows.Forms.ToolBarButton
    Friend WithEvents ToolBarButton9 As System.Windows.Forms.ToolBarButton
    Friend WithEvents ToolBarButton15 As System.Windows.Forms.ToolBarButton
    Friend WithEvents ToolBarButton8 As System.Windows.Forms.ToolBarButton
    Friend WithEvents ToolBarButton10 As System.Windows.Forms.ToolBarButton
    Friend WithEvents ToolBarButton3 As System.Windows.Forms.ToolBarButton
    ''' <summary>
    ''' The image list keeps images that other controls select by index or key, so reordering its
    ''' images changes what every control pointing at an index shows.
    ''' </summary>
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents PreparazioneOrdiniToolStripMenuItem2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator11 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents RistampaDocumentiDiPickingToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem10 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator12 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents TestToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TestToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MnuStatistiche As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents StatisticaSulleMassiveToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents StatisticaGeneraleSugliOrdiniToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents StatisticheVarieToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CambiaPasswordToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem12 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MnuSituazioneMagazzini As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents GenerazioneDDTRientroMerceInSedeToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TestInvioSMSToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MnuInputInventario As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MnuIDInventario As System.Windows.Forms.ToolStripMenuItem

    ''' <summary>
    ''' A partial class may declare only one parameterless constructor across its parts, so a
    ''' form-wide setup step that must run at construction has to go into this one.
    ''' </summary>
    Public Sub New()
        ' The base Form constructor runs first, so the form object exists before
        ' InitializeComponent touches it.
        MyBase.New()
        'Chiamata richiesta da Progettazione Windows Form.
        InitializeComponent()
    End Sub

    'Form esegue l'override del metodo Dispose per pulire l'elenco dei componenti.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The disposing flag is True only on an explicit Dispose call, never from the finalizer,
        ' and only then is it valid to touch other managed objects such as the container.
        If disposing Then
            ' The container can be Nothing when the form has no components that need one, so the
            ' check avoids a NullReferenceException during disposal.
            If Not (components Is Nothing) Then
                ' Disposing the container also disposes every component registered in it.
                components.Dispose()
            End If
        End If
        ' The base call runs whatever the flag and release the window handle and the controls the
        ' form owns, so it must stay outside the If block and come last.
        MyBase.Dispose(disposing)
    End Sub
End Class
