<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Frm_ImportaCoop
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
    'Non modificarla nell'editor del codice.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Frm_ImportaCoop))
        Me.Label1 = New System.Windows.Forms.Label()
        Me.CmdNuovo = New System.Windows.Forms.Button()
        Me.CmdFine = New System.Windows.Forms.Button()
        Me.List1 = New System.Windows.Forms.ListBox()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(10, 9)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(121, 13)
        Me.Label1.TabIndex = 5
        Me.Label1.Text = "Contenuto della cartella:"
        '
        'CmdNuovo
        '
        Me.CmdNuovo.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.CmdNuovo.Image = CType(resources.GetObject("CmdNuovo.Image"), System.Drawing.Image)
        Me.CmdNuovo.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.CmdNuovo.Location = New System.Drawing.Point(574, 334)
        Me.CmdNuovo.Name = "CmdNuovo"
        Me.CmdNuovo.Size = New System.Drawing.Size(78, 32)
        Me.CmdNuovo.TabIndex = 15
        Me.CmdNuovo.Text = "Importa"
        Me.CmdNuovo.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'CmdFine
        '
        Me.CmdFine.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.CmdFine.Image = CType(resources.GetObject("CmdFine.Image"), System.Drawing.Image)
        Me.CmdFine.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.CmdFine.Location = New System.Drawing.Point(658, 333)
        Me.CmdFine.Name = "CmdFine"
        Me.CmdFine.Size = New System.Drawing.Size(78, 33)
        Me.CmdFine.TabIndex = 16
        Me.CmdFine.Text = "&Esci"
        Me.CmdFine.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'List1
        '
        Me.List1.FormattingEnabled = True
        Me.List1.Location = New System.Drawing.Point(11, 25)
        Me.List1.Name = "List1"
        Me.List1.Size = New System.Drawing.Size(725, 303)
        Me.List1.TabIndex = 17
        '
        'Frm_ImportaCoop
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(748, 378)
        Me.Controls.Add(Me.List1)
        Me.Controls.Add(Me.CmdNuovo)
        Me.Controls.Add(Me.CmdFine)
        Me.Controls.Add(Me.Label1)
        Me.Name = "Frm_ImportaCoop"
        Me.Text = "Importazione ordini gruppo COOP"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents CmdNuovo As System.Windows.Forms.Button
    Friend WithEvents CmdFine As System.Windows.Forms.Button
    Friend WithEvents List1 As System.Windows.Forms.ListBox
End Class
