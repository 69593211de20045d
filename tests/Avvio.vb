Public Class Avvio
    Inherits Prova

    <Test>
    Public Sub LoginAccettatoMostraIMenuDeiLavori()
        Risposte.Enqueue("ADMIN") : Risposte.Enqueue("admin")
        NomeUtente = "" : TipoUtente = 0
        Dim Mdi As New FrmMDI
        Mdi.Show()
        Assert.That(Mdi.IsDisposed, [Is].False)
        Assert.That(NomeUtente, [Is].EqualTo("ADMIN"))
        Assert.That(TipoUtente, [Is].EqualTo(1))
        Assert.That(Mdi.CreaWEBToolStripMenuItem13.Available, [Is].True)
        Assert.That(Mdi.ToolStripMenuItem15.Available, [Is].True)
        Assert.That(Mdi.MnuUtenti.Available, [Is].True)
        Mdi.FineToolStripMenuItem.PerformClick()
        Assert.That(Mdi.IsDisposed, [Is].True)
    End Sub

    <Test>
    Public Sub PasswordErrataNonEntra()
        Risposte.Enqueue("ADMIN") : Risposte.Enqueue("sbagliata")
        NomeUtente = ""
        Dim Mdi As New FrmMDI
        Mdi.Show()
        Application.DoEvents()
        Assert.That(NomeUtente, [Is].EqualTo(""))
        Assert.That(Messaggi, Has.Some.Contains("Utente o password errati"))
        Assert.That(Mdi.IsDisposed OrElse Not Mdi.Visible, [Is].True)
    End Sub
End Class
