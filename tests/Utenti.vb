Imports System.Drawing

''' <summary>
''' Exercises the user maintenance form opened by MnuUtenti, whose menu click returns only when the
''' modal form closes. Each test queues one action that drives the form through the helpers: adding
''' with CmdNuovo and F9, loading with a double-click, saving with CmdRegistra, deleting with F3 and
''' closing with F10. The action records what it sees so the test can assert on it afterwards.
''' Dialog texts land in Messaggi after the two answered at login, which is why the assertions skip
''' them.
''' </summary>
Public Class Utenti
    Inherits Prova

    ''' <summary>Un tasto funzione premuto nella finestra (KeyPreview la fa passare prima delle caselle).</summary>
    Private Shared Sub Tasto(ByVal f As Form, ByVal k As Keys)
        Solleva(f, "OnKeyDown", New KeyEventArgs(k))
    End Sub

    Private Shared Function Codici(ByVal f As Form) As String()
        ' Column 1 of ListView1 holds the user code, so the result is the list of codes in display
        ' order.
        Return Ctl(Of ListView)(f, "ListView1").Items.Cast(Of ListViewItem).Select(Function(i) i.SubItems(1).Text).ToArray()
    End Function

    ''' <summary>Un utente nuovo registrato con F9.</summary>
    Private Shared Sub Aggiungi(ByVal f As Form, ByVal Codice As String, ByVal Nome As String)
        Ctl(Of Button)(f, "CmdNuovo").PerformClick()
        Ctl(Of TextBox)(f, "TextBox1").Text = Codice
        Ctl(Of TextBox)(f, "TextBox2").Text = Nome
        Tasto(f, Keys.F9)
    End Sub

    Private Shared Sub Apri(ByVal f As Form, ByVal Codice As String)
        Dim Elenco = Ctl(Of ListView)(f, "ListView1")
        ' Clearing first keeps the double-click on a single selected item.
        Elenco.SelectedItems.Clear()
        ' First throws if the code is not listed, which fails the test inside the action; Prova
        ' rethrows that error at teardown.
        Elenco.Items.Cast(Of ListViewItem).First(Function(i) i.SubItems(1).Text = Codice).Selected = True
        ' After this the form's fields hold that user, as the test reads from TextBox2.
        Solleva(Elenco, "OnDoubleClick", EventArgs.Empty)
    End Sub

    <Test>
    Public Sub UnUtenteAggiuntoRinominatoECancellato()
        Dim Mdi = ApriMdi()
        Dim Passi As New List(Of String)
        ' This is queued after ApriMdi so that the login code and password are consumed first; the
        ' Yes answers the delete confirmation raised by F3.
        Risposte.Enqueue("Yes")
        Azioni.Enqueue(Sub(f)
                           Passi.Add(String.Join(",", Codici(f)))
                           Aggiungi(f, "ROSSI", "Mario Rossi")
                           Passi.Add(String.Join(",", Codici(f)) & " " & Valore("SELECT Nome FROM XX_Users WHERE Codice = 'ROSSI'"))
                           Apri(f, "ROSSI")
                           Passi.Add(Ctl(Of TextBox)(f, "TextBox2").Text)
                           Ctl(Of TextBox)(f, "TextBox2").Text = "Mario Bianchi"
                           Ctl(Of Button)(f, "CmdRegistra").PerformClick()
                           Passi.Add(Valore("SELECT Nome FROM XX_Users WHERE Codice = 'ROSSI'"))
                           Apri(f, "ROSSI")
                           Tasto(f, Keys.F3)
                           ' The expected ADMIN 0 means the code is gone from both the list and
                           ' XX_Users.
                           Passi.Add(String.Join(",", Codici(f)) & " " & Valore("SELECT COUNT(*) FROM XX_Users WHERE Codice = 'ROSSI'"))
                           ' F10 closes the form, which lets the menu click return.
                           Tasto(f, Keys.F10)
                       End Sub)
        Mdi.MnuUtenti.PerformClick()

        Assert.That(Passi, [Is].EqualTo({"ADMIN", "ADMIN,ROSSI Mario Rossi", "Mario Rossi", "Mario Bianchi", "ADMIN 0"}))
        Assert.That(Messaggi.Skip(2), [Is].EqualTo({"Si é sicuri di voler cancellare il record corrente?"}))
    End Sub

    <Test>
    Public Sub CodiceVuotoODoppioRifiutato()
        Dim Mdi = ApriMdi()
        Dim Colore As Color
        Azioni.Enqueue(Sub(f)
                           Ctl(Of Button)(f, "CmdNuovo").PerformClick()
                           Ctl(Of TextBox)(f, "TextBox2").Text = "Senza codice"
                           ' With an empty code the save is refused with a message, and TextBox1
                           ' is expected to turn yellow.
                           Ctl(Of Button)(f, "CmdRegistra").PerformClick()
                           Colore = Ctl(Of TextBox)(f, "TextBox1").BackColor
                           Ctl(Of TextBox)(f, "TextBox1").Text = "ADMIN"
                           ' ADMIN already exists, so this save is refused as a duplicate.
                           Ctl(Of Button)(f, "CmdRegistra").PerformClick()
                           Tasto(f, Keys.F7)
                           Assert.That(Ctl(Of GroupBox)(f, "GroupBox1").Visible, [Is].True)
                           f.Close()
                       End Sub)
        Mdi.MnuUtenti.PerformClick()

        Assert.That(Colore, [Is].EqualTo(Color.Yellow))
        Assert.That(Messaggi.Skip(2), [Is].EqualTo({"I campi obbligatori devono essere riempiti", "Questo codice è già presente nella tabella!"}))
        ' Neither refused save may reach the table.
        Assert.That(Righe("SELECT Codice, Nome FROM XX_Users").Select(Function(r) r(0) & " " & r(1)), [Is].EqualTo({"ADMIN Amministratore"}))
    End Sub

    <Test>
    Public Sub UnUtenteAggiuntoEntraConLaPasswordVuotaESeNeDaUna()
        Dim Mdi = ApriMdi()
        Azioni.Enqueue(Sub(f)
                           Aggiungi(f, "ROSSI", "Mario Rossi")
                           Tasto(f, Keys.F10)
                       End Sub)
        Mdi.MnuUtenti.PerformClick()
        Mdi.Dispose()

        ' Cleared so the assertion below proves the new login set it.
        NomeUtente = ""
        ' The newly added user logs in with an empty password.
        Mdi = ApriMdi("ROSSI", "")
        Assert.That(NomeUtente, [Is].EqualTo("ROSSI"))
        Azioni.Enqueue(Sub(f) CambioPassword.Compila(f, "", "passwordrossi", "passwordrossi"))
        Mdi.CambiaPasswordToolStripMenuItem.PerformClick()
        ' The password is stored as the MD5 hash from getMd5Hash, not as typed.
        Assert.That(Valore("SELECT PassWord FROM XX_Users WHERE Codice = 'ROSSI'"), [Is].EqualTo(getMd5Hash("passwordrossi")))
    End Sub

    <Test>
    Public Sub UnSalvataggioRifiutatoDalDatabaseNonBloccaIlSuccessivo()
        ' Il database rifiuta VERDI, come quando un altro utente registra lo stesso codice.
        Process.Start(New ProcessStartInfo("mariadb", "--no-defaults -S " & If(Environment.GetEnvironmentVariable("DALVOTOR_DB"), "/tmp/dalvotor-db") & "/mariadb.sock -u root --delimiter=// DalvoTor -e ""CREATE TRIGGER NoVerdi BEFORE INSERT ON XX_Users FOR EACH ROW BEGIN IF NEW.Codice = 'VERDI' THEN SIGNAL SQLSTATE '45000' SET MESSAGE_TEXT = 'codice rifiutato'; END IF; END""") With {.UseShellExecute = False}).WaitForExit()
        Dim Mdi = ApriMdi()
        Azioni.Enqueue(Sub(f)
                           Aggiungi(f, "VERDI", "Luigi Verdi")
                           ' Added right after the refused insert; the final rows show it is still
                           ' saved.
                           Aggiungi(f, "NERI", "Anna Neri")
                           Tasto(f, Keys.F10)
                       End Sub)
        Mdi.MnuUtenti.PerformClick()

        ' The database's error text reaches the user in the last dialog.
        Assert.That(Messaggi.Last(), [Does].EndWith("codice rifiutato"))
        Assert.That(Righe("SELECT Codice FROM XX_Users ORDER BY Codice").Select(Function(r) r(0)), [Is].EqualTo({"ADMIN", "NERI"}))
    End Sub
End Class
