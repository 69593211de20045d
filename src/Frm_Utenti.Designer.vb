<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Frm_Utenti
    Inherits System.Windows.Forms.Form

    'Form esegue l'override del metodo Dispose per pulire l'elenco dei componenti.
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

    'Richiesto da Progettazione Windows Form
    Private components As System.ComponentModel.IContainer

    'NOTA: la procedura che segue è richiesta da Progettazione Windows Form
    'Può essere modificata in Progettazione Windows Form.  
    'Non modificarla mediante l'editor del codice.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Frm_Utenti))
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.ListView1 = New System.Windows.Forms.ListView()
        Me.CmdNuovo = New System.Windows.Forms.Button()
        Me.CmdFine = New System.Windows.Forms.Button()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.TextBox2 = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.TextBox1 = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.CmdCancella = New System.Windows.Forms.Button()
        Me.CmdRegistra = New System.Windows.Forms.Button()
        Me.CmdRinuncia = New System.Windows.Forms.Button()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.DataGridView1 = New System.Windows.Forms.DataGridView()
        Me.CmdRinunciaLista = New System.Windows.Forms.Button()
        Me.StatusBar1 = New System.Windows.Forms.StatusBar()
        Me.Logica = New System.Windows.Forms.StatusBarPanel()
        Me.Vuoto = New System.Windows.Forms.StatusBarPanel()
        Me.INS = New System.Windows.Forms.StatusBarPanel()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Logica, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Vuoto, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.INS, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.ListView1)
        Me.GroupBox1.Controls.Add(Me.CmdNuovo)
        Me.GroupBox1.Controls.Add(Me.CmdFine)
        Me.GroupBox1.Location = New System.Drawing.Point(741, 78)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(1052, 575)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        '
        'ListView1
        '
        Me.ListView1.AutoArrange = False
        Me.ListView1.Cursor = System.Windows.Forms.Cursors.Default
        Me.ListView1.FullRowSelect = True
        Me.ListView1.GridLines = True
        Me.ListView1.HideSelection = False
        Me.ListView1.Location = New System.Drawing.Point(6, 58)
        Me.ListView1.Name = "ListView1"
        Me.ListView1.Size = New System.Drawing.Size(514, 212)
        Me.ListView1.TabIndex = 8
        Me.ListView1.UseCompatibleStateImageBehavior = False
        Me.ListView1.View = System.Windows.Forms.View.Details
        '
        'CmdNuovo
        '
        Me.CmdNuovo.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.CmdNuovo.Image = CType(resources.GetObject("CmdNuovo.Image"), System.Drawing.Image)
        Me.CmdNuovo.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.CmdNuovo.Location = New System.Drawing.Point(90, 20)
        Me.CmdNuovo.Name = "CmdNuovo"
        Me.CmdNuovo.Size = New System.Drawing.Size(78, 32)
        Me.CmdNuovo.TabIndex = 7
        Me.CmdNuovo.Text = "&Nuovo"
        Me.CmdNuovo.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'CmdFine
        '
        Me.CmdFine.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.CmdFine.Image = CType(resources.GetObject("CmdFine.Image"), System.Drawing.Image)
        Me.CmdFine.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.CmdFine.Location = New System.Drawing.Point(6, 19)
        Me.CmdFine.Name = "CmdFine"
        Me.CmdFine.Size = New System.Drawing.Size(78, 33)
        Me.CmdFine.TabIndex = 6
        Me.CmdFine.Text = "&Fine"
        Me.CmdFine.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.TextBox2)
        Me.GroupBox2.Controls.Add(Me.Label2)
        Me.GroupBox2.Controls.Add(Me.TextBox1)
        Me.GroupBox2.Controls.Add(Me.Label1)
        Me.GroupBox2.Controls.Add(Me.CmdCancella)
        Me.GroupBox2.Controls.Add(Me.CmdRegistra)
        Me.GroupBox2.Controls.Add(Me.CmdRinuncia)
        Me.GroupBox2.Location = New System.Drawing.Point(45, 12)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(674, 552)
        Me.GroupBox2.TabIndex = 1
        Me.GroupBox2.TabStop = False
        '
        'TextBox2
        '
        Me.TextBox2.Font = New System.Drawing.Font("Lucida Console", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextBox2.Location = New System.Drawing.Point(110, 76)
        Me.TextBox2.Name = "TextBox2"
        Me.TextBox2.Size = New System.Drawing.Size(547, 18)
        Me.TextBox2.TabIndex = 91
        Me.TextBox2.Text = "2"
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(18, 77)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(115, 18)
        Me.Label2.TabIndex = 92
        Me.Label2.Text = "Descrizione .............."
        '
        'TextBox1
        '
        Me.TextBox1.Font = New System.Drawing.Font("Lucida Console", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextBox1.Location = New System.Drawing.Point(112, 26)
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.Size = New System.Drawing.Size(86, 18)
        Me.TextBox1.TabIndex = 89
        Me.TextBox1.Text = "1"
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(20, 27)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(115, 18)
        Me.Label1.TabIndex = 90
        Me.Label1.Text = "Codice ....................."
        '
        'CmdCancella
        '
        Me.CmdCancella.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.CmdCancella.Image = CType(resources.GetObject("CmdCancella.Image"), System.Drawing.Image)
        Me.CmdCancella.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.CmdCancella.Location = New System.Drawing.Point(22, 115)
        Me.CmdCancella.Name = "CmdCancella"
        Me.CmdCancella.Size = New System.Drawing.Size(105, 41)
        Me.CmdCancella.TabIndex = 88
        Me.CmdCancella.TabStop = False
        Me.CmdCancella.Text = "&Cancella"
        Me.CmdCancella.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'CmdRegistra
        '
        Me.CmdRegistra.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.CmdRegistra.Image = CType(resources.GetObject("CmdRegistra.Image"), System.Drawing.Image)
        Me.CmdRegistra.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.CmdRegistra.Location = New System.Drawing.Point(482, 115)
        Me.CmdRegistra.Name = "CmdRegistra"
        Me.CmdRegistra.Size = New System.Drawing.Size(89, 41)
        Me.CmdRegistra.TabIndex = 22
        Me.CmdRegistra.Text = "&Registra"
        Me.CmdRegistra.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'CmdRinuncia
        '
        Me.CmdRinuncia.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.CmdRinuncia.Image = CType(resources.GetObject("CmdRinuncia.Image"), System.Drawing.Image)
        Me.CmdRinuncia.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.CmdRinuncia.Location = New System.Drawing.Point(577, 115)
        Me.CmdRinuncia.Name = "CmdRinuncia"
        Me.CmdRinuncia.Size = New System.Drawing.Size(79, 41)
        Me.CmdRinuncia.TabIndex = 23
        Me.CmdRinuncia.Text = "Rin&uncia"
        Me.CmdRinuncia.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.DataGridView1)
        Me.GroupBox3.Controls.Add(Me.CmdRinunciaLista)
        Me.GroupBox3.Enabled = False
        Me.GroupBox3.Location = New System.Drawing.Point(1131, 25)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(549, 552)
        Me.GroupBox3.TabIndex = 2
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Visible = False
        '
        'DataGridView1
        '
        Me.DataGridView1.AllowUserToOrderColumns = True
        DataGridViewCellStyle3.BackColor = System.Drawing.Color.WhiteSmoke
        Me.DataGridView1.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle3
        Me.DataGridView1.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.AllCells
        Me.DataGridView1.CellBorderStyle = System.Windows.Forms.DataGridViewCellBorderStyle.Raised
        Me.DataGridView1.ClipboardCopyMode = System.Windows.Forms.DataGridViewClipboardCopyMode.EnableWithoutHeaderText
        Me.DataGridView1.ColumnHeadersHeight = 60
        DataGridViewCellStyle4.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle4.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle4.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle4.NullValue = Nothing
        DataGridViewCellStyle4.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle4.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle4.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DataGridView1.DefaultCellStyle = DataGridViewCellStyle4
        Me.DataGridView1.Location = New System.Drawing.Point(12, 17)
        Me.DataGridView1.MultiSelect = False
        Me.DataGridView1.Name = "DataGridView1"
        Me.DataGridView1.ReadOnly = True
        Me.DataGridView1.RowHeadersWidth = 20
        Me.DataGridView1.RowTemplate.Height = 18
        Me.DataGridView1.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.DataGridView1.Size = New System.Drawing.Size(508, 488)
        Me.DataGridView1.StandardTab = True
        Me.DataGridView1.TabIndex = 59
        '
        'CmdRinunciaLista
        '
        Me.CmdRinunciaLista.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.CmdRinunciaLista.Image = CType(resources.GetObject("CmdRinunciaLista.Image"), System.Drawing.Image)
        Me.CmdRinunciaLista.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.CmdRinunciaLista.Location = New System.Drawing.Point(441, 511)
        Me.CmdRinunciaLista.Name = "CmdRinunciaLista"
        Me.CmdRinunciaLista.Size = New System.Drawing.Size(79, 41)
        Me.CmdRinunciaLista.TabIndex = 24
        Me.CmdRinunciaLista.Text = "Ri&nuncia"
        Me.CmdRinunciaLista.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'StatusBar1
        '
        Me.StatusBar1.Location = New System.Drawing.Point(0, 583)
        Me.StatusBar1.Name = "StatusBar1"
        Me.StatusBar1.Panels.AddRange(New System.Windows.Forms.StatusBarPanel() {Me.Logica, Me.Vuoto, Me.INS})
        Me.StatusBar1.ShowPanels = True
        Me.StatusBar1.Size = New System.Drawing.Size(1377, 16)
        Me.StatusBar1.TabIndex = 12
        Me.StatusBar1.Text = "StatusBar1"
        '
        'Logica
        '
        Me.Logica.MinWidth = 120
        Me.Logica.Name = "Logica"
        Me.Logica.Text = "© www.esempio-software.example"
        Me.Logica.Width = 250
        '
        'Vuoto
        '
        Me.Vuoto.Name = "Vuoto"
        Me.Vuoto.Width = 80
        '
        'INS
        '
        Me.INS.Alignment = System.Windows.Forms.HorizontalAlignment.Center
        Me.INS.MinWidth = 50
        Me.INS.Name = "INS"
        Me.INS.Width = 50
        '
        'Frm_Utenti
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1377, 599)
        Me.Controls.Add(Me.StatusBar1)
        Me.Controls.Add(Me.GroupBox3)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBox1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "Frm_Utenti"
        Me.Text = "Gestione utenti"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Logica, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Vuoto, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.INS, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents CmdFine As System.Windows.Forms.Button
    Friend WithEvents CmdNuovo As System.Windows.Forms.Button
    Public WithEvents ListView1 As System.Windows.Forms.ListView
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents CmdRegistra As System.Windows.Forms.Button
    Friend WithEvents CmdRinuncia As System.Windows.Forms.Button
    Friend WithEvents CmdCancella As System.Windows.Forms.Button
    Friend WithEvents TextBox2 As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents CmdRinunciaLista As System.Windows.Forms.Button
    Friend WithEvents StatusBar1 As System.Windows.Forms.StatusBar
    Friend WithEvents Logica As System.Windows.Forms.StatusBarPanel
    Friend WithEvents Vuoto As System.Windows.Forms.StatusBarPanel
    Friend WithEvents INS As System.Windows.Forms.StatusBarPanel
    Friend WithEvents DataGridView1 As System.Windows.Forms.DataGridView

End Class
