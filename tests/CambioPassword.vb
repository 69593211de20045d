''' <summary>
''' Exercises the password-change dialog opened from the main window's menu. Compila fills the
''' dialog's three boxes and presses Ok. The action queued in Azioni runs these attempts against the
''' dialog once the menu click opens it, and the messages each attempt raises are then read from
''' Messaggi in order. One test checks that after a change only the new password logs in. The other
''' checks that every kind of refusal leaves the stored hash unchanged.
''' </summary>
Public Class CambioPassword
    Inherits Prova

    ''' <summary>
    ''' Each call is one attempt on the same open dialog, so several calls in one action test
    ''' successive tries.
    ''' </summary>
    Friend Shared Sub Compila(ByVal f As Form, ByVal Vecchia As String, ByVal Nuova As String, ByVal Ridigitata As String)
        Ctl(Of TextBox)(f, "PasswordTextBox").Text = Vecchia
        Ctl(Of TextBox)(f, "TextBox1").Text = Nuova
        Ctl(Of TextBox)(f, "TextBox2").Text = Ridigitata
        Ctl(Of Button)(f, "Ok").PerformClick()
    End Sub

    <Test>
    Public Sub IlLoginSuccessivoPrendeLaNuovaPassword()
        Dim Mdi = ApriMdi()
        Dim Utente As String = ""
        Azioni.Enqueue(Sub(f)
                           ' The dialog arrives with the logged-in user's code already filled in.
                           Utente = Ctl(Of TextBox)(f, "UsernameTextBox").Text
                           Compila(f, "admin", "nuovapassword", "nuovapassword")
                       End Sub)
        Mdi.CambiaPasswordToolStripMenuItem.PerformClick()
        Assert.That(Utente, [Is].EqualTo("ADMIN"))
        Assert.That(Messaggi.Last(), Does.Contain("Password modificata con successo"))
        Mdi.Dispose()

        NomeUtente = ""
        ' The old password admin must now be refused, which leaves NomeUtente empty.
        ApriMdi("ADMIN", "admin")
        Application.DoEvents()
        Assert.That(NomeUtente, [Is].EqualTo(""))
        ApriMdi("ADMIN", "nuovapassword")
        Assert.That(NomeUtente, [Is].EqualTo("ADMIN"))
    End Sub

    <Test>
    Public Sub OgniRifiutoLasciaLaPassword()
        Dim Mdi = ApriMdi()
        Azioni.Enqueue(Sub(f)
                           ' "corta" has five characters, below the minimum of 8. The next
                           ' password has 17 characters, above the maximum of 16.
                           Compila(f, "admin", "corta", "corta")
                           Compila(f, "admin", "moltotroppolunga1", "moltotroppolunga1")
                           Compila(f, "admin", "nuovapassword", "nuovapasword")
                           Compila(f, "sbagliata", "nuovapassword", "nuovapassword")
                           Ctl(Of TextBox)(f, "PasswordTextBox").Text = "admin1234"
                           ' The stored hash is changed behind the dialog so that the old password
                           ' is right and equal to the new one. That is the only refusal left to
                           ' trigger.
                           Esegui("UPDATE XX_Users SET PassWord = ? WHERE Codice = 'ADMIN'", getMd5Hash("admin1234"))
                           Compila(f, "admin1234", "admin1234", "admin1234")
                           f.Close()
                       End Sub)
        Mdi.CambiaPasswordToolStripMenuItem.PerformClick()
        ' The first two messages come before the dialog, so only the five refusals are compared,
        ' in order.
        Assert.That(Messaggi.Skip(2), [Is].EqualTo({"La password deve essere lunga almeno 8 caratteri", "La password deve essere lunga al massimo 16 caratteri",
                                                    "Ridigitata nuova password in maniera errata", "Vecchia password errata", "La nuova password deve essere diversa dalla precedente"}))
        Assert.That(Valore("SELECT PassWord FROM XX_Users WHERE Codice = 'ADMIN'"), [Is].EqualTo(getMd5Hash("admin1234")))
    End Sub
End Class
