<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Frm_ControlloReparti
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

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.ComboBox1 = New System.Windows.Forms.ComboBox()
        Me.DateTimePicker1 = New System.Windows.Forms.DateTimePicker()
        Me.Grd = New BaiqiSoft.GridControl.MstGrid()
        Me.Grd3 = New BaiqiSoft.GridControl.MstGrid()
        Me.LabelDataImportazione = New System.Windows.Forms.Label()
        Me.Button3 = New System.Windows.Forms.Button()
        Me.Button4 = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'ComboBox1
        '
        Me.ComboBox1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBox1.Location = New System.Drawing.Point(12, 12)
        Me.ComboBox1.Name = "ComboBox1"
        Me.ComboBox1.Size = New System.Drawing.Size(250, 21)
        Me.ComboBox1.TabIndex = 0
        '
        'DateTimePicker1
        '
        Me.DateTimePicker1.Format = System.Windows.Forms.DateTimePickerFormat.Short
        Me.DateTimePicker1.Location = New System.Drawing.Point(280, 12)
        Me.DateTimePicker1.Name = "DateTimePicker1"
        Me.DateTimePicker1.Size = New System.Drawing.Size(110, 20)
        Me.DateTimePicker1.TabIndex = 1
        '
        'Grd
        '
        Me.Grd.ColCount = 8
        Me.Grd.RowCount = 11
        Me.Grd.Location = New System.Drawing.Point(12, 45)
        Me.Grd.Name = "Grd"
        Me.Grd.Size = New System.Drawing.Size(860, 260)
        Me.Grd.TabIndex = 2
        '
        'Grd3
        '
        Me.Grd3.ColCount = 8
        Me.Grd3.RowCount = 4
        Me.Grd3.Location = New System.Drawing.Point(12, 315)
        Me.Grd3.Name = "Grd3"
        Me.Grd3.Size = New System.Drawing.Size(860, 100)
        Me.Grd3.TabIndex = 3
        '
        'LabelDataImportazione
        '
        Me.LabelDataImportazione.Location = New System.Drawing.Point(410, 15)
        Me.LabelDataImportazione.Name = "LabelDataImportazione"
        Me.LabelDataImportazione.Size = New System.Drawing.Size(150, 18)
        Me.LabelDataImportazione.TabIndex = 4
        '
        'Button3
        '
        Me.Button3.Location = New System.Drawing.Point(580, 10)
        Me.Button3.Name = "Button3"
        Me.Button3.Size = New System.Drawing.Size(140, 25)
        Me.Button3.TabIndex = 5
        Me.Button3.Text = "Riepilogo mensile"
        '
        'Button4
        '
        Me.Button4.Location = New System.Drawing.Point(730, 10)
        Me.Button4.Name = "Button4"
        Me.Button4.Size = New System.Drawing.Size(140, 25)
        Me.Button4.TabIndex = 6
        Me.Button4.Text = "Registra in MAGO"
        '
        'Frm_ControlloReparti
        '
        Me.ClientSize = New System.Drawing.Size(884, 427)
        Me.Controls.Add(Me.ComboBox1)
        Me.Controls.Add(Me.DateTimePicker1)
        Me.Controls.Add(Me.Grd)
        Me.Controls.Add(Me.Grd3)
        Me.Controls.Add(Me.LabelDataImportazione)
        Me.Controls.Add(Me.Button3)
        Me.Controls.Add(Me.Button4)
        Me.Name = "Frm_ControlloReparti"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Controllo reparti"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents ComboBox1 As System.Windows.Forms.ComboBox
    Friend WithEvents Grd As BaiqiSoft.GridControl.MstGrid
    Friend WithEvents Grd3 As BaiqiSoft.GridControl.MstGrid
    Friend WithEvents LabelDataImportazione As System.Windows.Forms.Label
    Friend WithEvents Button3 As System.Windows.Forms.Button
    Friend WithEvents Button4 As System.Windows.Forms.Button
End Class
