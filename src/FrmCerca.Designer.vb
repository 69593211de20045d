<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmCerca
    Inherits System.Windows.Forms.Form

    'Form esegue l'override del metodo Dispose per pulire l'elenco dei componenti.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Richiesto da Progettazione Windows Form
    Private components As System.ComponentModel.IContainer

    Friend WithEvents Combo As System.Windows.Forms.PictureBox
    Public WithEvents TextBoxN As System.Windows.Forms.TextBox
    Friend WithEvents Button4 As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents ButtonCerca As System.Windows.Forms.Button
    Friend WithEvents ComboCampo As System.Windows.Forms.ComboBox
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents ComboTipo As System.Windows.Forms.ComboBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    'NOTA: la procedura che segue è richiesta da Progettazione Windows Form
    'Può essere modificata in Progettazione Windows Form.  
    'Non modificarla mediante l'editor del codice.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmCerca))
        Me.Combo = New System.Windows.Forms.PictureBox()
        Me.TextBoxN = New System.Windows.Forms.TextBox()
        Me.Button4 = New System.Windows.Forms.Button()
        Me.ButtonCerca = New System.Windows.Forms.Button()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.ComboCampo = New System.Windows.Forms.ComboBox()
        Me.TextBox1 = New System.Windows.Forms.TextBox()
        Me.ComboTipo = New System.Windows.Forms.ComboBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        CType(Me.Combo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        'Combo
        Me.Combo.Image = CType(resources.GetObject("Combo.Image"), System.Drawing.Image)
        Me.Combo.Location = New System.Drawing.Point(464, 64)
        Me.Combo.Name = "Combo"
        Me.Combo.Size = New System.Drawing.Size(16, 16)
        Me.Combo.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.Combo.TabIndex = 6
        Me.Combo.TabStop = False
        Me.Combo.Visible = False
        'TextBoxN
        Me.TextBoxN.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextBoxN.Location = New System.Drawing.Point(260, 92)
        Me.TextBoxN.Name = "TextBoxN"
        Me.TextBoxN.Size = New System.Drawing.Size(40, 20)
        Me.TextBoxN.TabIndex = 5
        Me.TextBoxN.Text = "5000"
        Me.TextBoxN.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        'Button4
        Me.Button4.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Button4.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.Button4.Location = New System.Drawing.Point(172, 157)
        Me.Button4.Name = "Button4"
        Me.Button4.Size = New System.Drawing.Size(128, 24)
        Me.Button4.TabIndex = 2
        Me.Button4.Text = "Rinuncia (F7)"
        Me.Button4.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        'ButtonCerca
        Me.ButtonCerca.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ButtonCerca.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.ButtonCerca.Location = New System.Drawing.Point(172, 134)
        Me.ButtonCerca.Name = "ButtonCerca"
        Me.ButtonCerca.Size = New System.Drawing.Size(128, 24)
        Me.ButtonCerca.TabIndex = 1
        Me.ButtonCerca.Text = "Cerca     (F4)"
        Me.ButtonCerca.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        'Label1
        Me.Label1.Location = New System.Drawing.Point(11, 84)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(266, 24)
        Me.Label1.TabIndex = 11
        Me.Label1.Text = "N. Max Records visualizzabili ..................................."
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.BottomLeft
        'ComboCampo
        Me.ComboCampo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboCampo.FormattingEnabled = True
        Me.ComboCampo.Location = New System.Drawing.Point(118, 12)
        Me.ComboCampo.Name = "ComboCampo"
        Me.ComboCampo.Size = New System.Drawing.Size(182, 21)
        Me.ComboCampo.TabIndex = 3
        'TextBox1
        Me.TextBox1.Location = New System.Drawing.Point(8, 39)
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.Size = New System.Drawing.Size(292, 20)
        Me.TextBox1.TabIndex = 0
        'ComboTipo
        Me.ComboTipo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboTipo.FormattingEnabled = True
        Me.ComboTipo.Location = New System.Drawing.Point(118, 65)
        Me.ComboTipo.Name = "ComboTipo"
        Me.ComboTipo.Size = New System.Drawing.Size(182, 21)
        Me.ComboTipo.TabIndex = 4
        'Label2
        Me.Label2.Location = New System.Drawing.Point(12, 16)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(124, 23)
        Me.Label2.TabIndex = 15
        Me.Label2.Text = "Campo ..........................."
        'Label3
        Me.Label3.Location = New System.Drawing.Point(12, 68)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(124, 23)
        Me.Label3.TabIndex = 16
        Me.Label3.Text = "Tipo ricerca .................."
        'PictureBox1
        Me.PictureBox1.Image = CType(resources.GetObject("PictureBox1.Image"), System.Drawing.Image)
        Me.PictureBox1.Location = New System.Drawing.Point(15, 134)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(100, 50)
        Me.PictureBox1.TabIndex = 17
        Me.PictureBox1.TabStop = False
        'FrmCerca
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(309, 220)
        Me.Controls.Add(Me.PictureBox1)
        Me.Controls.Add(Me.ComboTipo)
        Me.Controls.Add(Me.TextBox1)
        Me.Controls.Add(Me.ComboCampo)
        Me.Controls.Add(Me.Button4)
        Me.Controls.Add(Me.ButtonCerca)
        Me.Controls.Add(Me.TextBoxN)
        Me.Controls.Add(Me.Combo)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label3)
        Me.KeyPreview = True
        Me.Name = "FrmCerca"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Cerca"
        CType(Me.Combo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
