Imports System.ComponentModel
Imports Microsoft.VisualBasic.PowerPacks
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Frm_ConvertiAmazon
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
    'Non modificarla qui nell'editor del codice.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()

        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Frm_ConvertiAmazon))
        Me.Grd = New BaiqiSoft.GridControl.MstGrid()
        Me.RadioButton2 = New System.Windows.Forms.RadioButton()
        Me.RadioButton1 = New System.Windows.Forms.RadioButton()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.TextBox1 = New System.Windows.Forms.TextBox()
        Me.Button3 = New System.Windows.Forms.Button()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.CmdSalvaElaborazione = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'Grd
        '
        Me.Grd.AutoRedraw = True
        Me.Grd.BackColorFrozen = System.Drawing.Color.WhiteSmoke
        Me.Grd.BackColorSel = System.Drawing.Color.PapayaWhip
        Me.Grd.ColCount = 3
        Me.Grd.CurrentColIndex = 2
        Me.Grd.CurrentRowIndex = 1
        Me.Grd.DefaultRowHeight = 18
        Me.Grd.EditSelectedText = Nothing
        Me.Grd.EditSelectionLength = 0
        Me.Grd.EditSelectionStart = 0
        Me.Grd.EditText = Nothing
        Me.Grd.FixedCols = 0
        Me.Grd.FixedRows = 0
        Me.Grd.Font = New System.Drawing.Font("Lucida Console", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Grd.ForeColorSel = System.Drawing.Color.Black
        Me.Grd.FormatProvider = New System.Globalization.CultureInfo("it-IT")
        Me.Grd.FrozenCols = 2
        Me.Grd.FrozenRows = 1
        Me.Grd.HighlightHeaders = False
        Me.Grd.LanguageConfig = Nothing
        Me.Grd.LeftCol = 2
        Me.Grd.LicenseKey = "<MSTGRID-LICENSE-KEY>"
        Me.Grd.Location = New System.Drawing.Point(12, 12)
        Me.Grd.Name = "Grd"
        Me.Grd.SelectionMode = BaiqiSoft.GridControl.SelectionMode.Cells
        Me.Grd.Size = New System.Drawing.Size(955, 375)
        Me.Grd.TabIndex = 35
        Me.Grd.ThemeCustomColorFrom = System.Drawing.Color.FromArgb(CType(CType(244, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(251, Byte), Integer))
        Me.Grd.ThemeCustomColorTo = System.Drawing.Color.FromArgb(CType(CType(191, Byte), Integer), CType(CType(204, Byte), Integer), CType(CType(221, Byte), Integer))
        Me.Grd.ThemeStyle = BaiqiSoft.GridControl.ThemeStyle.Custom
        Me.Grd.TopRow = 1
        '
        'RadioButton2
        '
        Me.RadioButton2.AutoSize = True
        Me.RadioButton2.Location = New System.Drawing.Point(17, 414)
        Me.RadioButton2.Name = "RadioButton2"
        Me.RadioButton2.Size = New System.Drawing.Size(138, 17)
        Me.RadioButton2.TabIndex = 141
        Me.RadioButton2.Text = "Riordina per descrizione"
        Me.RadioButton2.UseVisualStyleBackColor = True
        '
        'RadioButton1
        '
        Me.RadioButton1.AutoSize = True
        Me.RadioButton1.Checked = True
        Me.RadioButton1.Location = New System.Drawing.Point(17, 395)
        Me.RadioButton1.Name = "RadioButton1"
        Me.RadioButton1.Size = New System.Drawing.Size(117, 17)
        Me.RadioButton1.TabIndex = 140
        Me.RadioButton1.TabStop = True
        Me.RadioButton1.Text = "Riordina per codice"
        Me.RadioButton1.UseVisualStyleBackColor = True
        '
        'Button1
        '
        Me.Button1.Image = CType(resources.GetObject("Button1.Image"), System.Drawing.Image)
        Me.Button1.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Button1.Location = New System.Drawing.Point(895, 395)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(70, 44)
        Me.Button1.TabIndex = 139
        Me.Button1.Text = "Fine"
        Me.Button1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Button1.UseVisualStyleBackColor = True
        '
        'TextBox1
        '
        Me.TextBox1.Location = New System.Drawing.Point(263, 411)
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.Size = New System.Drawing.Size(180, 20)
        Me.TextBox1.TabIndex = 142
        '
        'Button3
        '
        Me.Button3.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Button3.Image = CType(resources.GetObject("Button3.Image"), System.Drawing.Image)
        Me.Button3.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Button3.Location = New System.Drawing.Point(443, 411)
        Me.Button3.Name = "Button3"
        Me.Button3.Size = New System.Drawing.Size(40, 20)
        Me.Button3.TabIndex = 144
        Me.Button3.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(219, 415)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(56, 13)
        Me.Label1.TabIndex = 143
        Me.Label1.Text = "Filtra ........"
        '
        'CmdSalvaElaborazione
        '
        Me.CmdSalvaElaborazione.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.CmdSalvaElaborazione.Image = CType(resources.GetObject("CmdSalvaElaborazione.Image"), System.Drawing.Image)
        Me.CmdSalvaElaborazione.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.CmdSalvaElaborazione.Location = New System.Drawing.Point(728, 396)
        Me.CmdSalvaElaborazione.Name = "CmdSalvaElaborazione"
        Me.CmdSalvaElaborazione.Size = New System.Drawing.Size(161, 42)
        Me.CmdSalvaElaborazione.TabIndex = 145
        Me.CmdSalvaElaborazione.Text = "Esporta tabella in Excel"
        Me.CmdSalvaElaborazione.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Frm_ConvertiAmazon
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(977, 447)
        Me.Controls.Add(Me.CmdSalvaElaborazione)
        Me.Controls.Add(Me.TextBox1)
        Me.Controls.Add(Me.Button3)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.RadioButton2)
        Me.Controls.Add(Me.RadioButton1)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.Grd)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "Frm_ConvertiAmazon"
        Me.Text = "Conversione codici Mago --> Amazon"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents Grd As BaiqiSoft.GridControl.MstGrid
    Friend WithEvents RadioButton2 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton1 As System.Windows.Forms.RadioButton
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents TextBox1 As TextBox
    Friend WithEvents Button3 As Button
    Friend WithEvents Label1 As Label
    Friend WithEvents CmdSalvaElaborazione As Button
End Class
