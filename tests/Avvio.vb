Imports System.IO

Public Class Avvio
    Inherits Prova

    <Test>
    Public Sub LoginAccettatoMostraIMenuDeiLavori()
        ' Both globals are cleared first, so the asserts below pass only if the login itself set
        ' ADMIN and user type 1.
        NomeUtente = "" : TipoUtente = 0
        Dim Mdi = ApriMdi()
        Assert.That(Mdi.IsDisposed, [Is].False)
        Assert.That(NomeUtente, [Is].EqualTo("ADMIN"))
        Assert.That(TipoUtente, [Is].EqualTo(1))
        Assert.That(Mdi.CreaWEBToolStripMenuItem13.Available, [Is].True)
        Assert.That(Mdi.ToolStripMenuItem15.Available, [Is].True)
        Assert.That(Mdi.MnuUtenti.Available, [Is].True)
        ' The exit item must dispose the main window, not merely hide it.
        Mdi.FineToolStripMenuItem.PerformClick()
        Assert.That(Mdi.IsDisposed, [Is].True)
    End Sub

    <Test>
    Public Sub PasswordErrataNonEntra()
        NomeUtente = ""
        Dim Mdi = ApriMdi("ADMIN", "sbagliata")
        ' Pending window messages are processed first, so the refusal has already been shown when
        ' the checks run.
        Application.DoEvents()
        Assert.That(NomeUtente, [Is].EqualTo(""))
        Assert.That(Messaggi, Has.Some.Contains("Utente o password errati"))
        Assert.That(Mdi.IsDisposed OrElse Not Mdi.Visible, [Is].True)
    End Sub

    <Test>
    Public Sub LIniScriveSoloNellaSezioneChiesta()
        File.WriteAllLines("Prova.ini", {"[DATABASE]", "Server = db1", "[PERCORSI]", "Server = altro"})
        ' The key Server sits in two sections. Only the PERCORSI value may change, while DATABASE
        ' keeps db1.
        scriviINI("Prova.ini", "PERCORSI", "Server", "nuovo")
        Assert.That(LeggiINI("Prova.ini", "DATABASE", "Server"), [Is].EqualTo("db1"))
        Assert.That(LeggiINI("Prova.ini", "PERCORSI", "Server"), [Is].EqualTo("nuovo"))
    End Sub
End Class
