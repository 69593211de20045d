''' <summary>
''' L'elenco di ricercaVeloce, listarecords e ricercaDescrizione: riempio_elenco lo riempie con
''' RSElenco; la riga scelta (doppio clic o Invio) mette i suoi campi in VoceElenco(0), (1), ...
''' </summary>
Public Class Frmelenco
    Inherits System.Windows.Forms.Form

    Friend WithEvents ListView1 As New System.Windows.Forms.ListView

    Public Sub New()
        Name = "FrmElenco"
        StartPosition = FormStartPosition.CenterScreen
        KeyPreview = True
        ListView1.Dock = DockStyle.Fill
        ListView1.View = View.Details
        ListView1.FullRowSelect = True
        Controls.Add(ListView1)
    End Sub

    Private Sub Scegli()
        If ListView1.SelectedItems.Count = 0 Then Exit Sub
        ' La colonna 0 è lo spaziatore: il campo i sta nella colonna i + 1.
        With ListView1.SelectedItems(0)
            For i As Integer = 1 To .SubItems.Count - 1
                VoceElenco(i - 1) = Trim(.SubItems(i).Text)
            Next
        End With
        Me.Close()
    End Sub

    Private Sub ListView1_DoubleClick(sender As Object, e As EventArgs) Handles ListView1.DoubleClick
        Scegli()
    End Sub

    Private Sub Frmelenco_KeyDown(sender As Object, e As KeyEventArgs) Handles MyBase.KeyDown
        If e.KeyCode = Keys.Enter Then Scegli()
        If e.KeyCode = Keys.Escape Then Me.Close()
    End Sub
End Class
