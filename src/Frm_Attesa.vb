''' <summary>
''' La finestra di attesa che riempio_elenco mostra mentre carica l'elenco: Label1 conta le righe.
''' </summary>
Public Class Frm_Attesa
    Inherits System.Windows.Forms.Form

    Friend WithEvents Label1 As New System.Windows.Forms.Label

    Public Sub New()
        Text = "Attendere..."
        FormBorderStyle = Windows.Forms.FormBorderStyle.FixedDialog
        StartPosition = FormStartPosition.CenterScreen
        ControlBox = False
        ShowInTaskbar = False
        Size = New Size(240, 90)
        Label1.Dock = DockStyle.Fill
        Label1.TextAlign = ContentAlignment.MiddleCenter
        Controls.Add(Label1)
    End Sub
End Class
