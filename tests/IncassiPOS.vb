''' <summary>
''' Checks the registration of POS receipts from XX_IncassiPOS into the journal tables. Each test
''' seeds the two counters and some receipt rows, then queues an action that picks the first date,
''' checks rows with Button8, registers with Button1 and closes with CmdFine. It then reads back
''' entries, balances, counters and stored references. One test registers twice to show that rows
''' already numbered are skipped; the other forces a failure on a year with no counter.
''' </summary>
Public Class IncassiPOS
    Inherits Prova

    <Test>
    Public Sub RegistraLeRigheSenzaRiferimentoUnaSolaVolta()
        ' The counters start at 10 and 41; the assertions read them back as LastId and LastDocNo
        ' and expect 12 and 43 after two new entries.
        Esegui("INSERT INTO MA_IDNumbers VALUES (3801095, 10)")
        Esegui("INSERT INTO MA_NonFiscalNumbers VALUES (3735558, 2024, 41)")
        ' CDbl reads the amounts in the current culture, and the expected 200.5 total assumes the
        ' comma is its decimal separator; the third row already has a reference.
        For Each r In {({"120,50", ""}), ({"80", ""}), ({"30", "24-00007"})}
            Esegui("INSERT INTO XX_IncassiPOS (DataImportazione, DataRegistrazione, Avere, Causale, nRifMAGO, ContoDare, ContoAvere) VALUES ('2024-03-15 09:30:00', '2024-03-14', ?, 'INCPOS', ?, '18010001', '18020002')", CDbl(r(0)), r(1))
        Next
        Dim Riferimenti As New List(Of String)
        Dim Mdi = ApriMdi()
        Azioni.Enqueue(Sub(f)
                           Dim Date1 = Ctl(Of ListView)(f, "ListView1")
                           Date1.Items(0).Selected = True
                           ' Selecting an item raises no Click, so OnClick is invoked by
                           ' reflection before ListView2 is read.
                           Solleva(Date1, "OnClick", EventArgs.Empty)
                           Dim Righe2 = Ctl(Of ListView)(f, "ListView2")
                           Ctl(Of Button)(f, "Button8").PerformClick()
                           ' Button8 is expected to check only the rows without a reference.
                           Assert.That(Righe2.Items.Cast(Of ListViewItem).Select(Function(i) i.Checked), [Is].EqualTo({True, True, False}))
                           Ctl(Of Button)(f, "Button1").PerformClick()
                           ' The second click must register nothing more: two entries and LastId
                           ' 12 prove each row went in once.
                           Ctl(Of Button)(f, "Button1").PerformClick()
                           Riferimenti.AddRange(Righe2.Items.Cast(Of ListViewItem).Select(Function(i) i.SubItems(7).Text))
                           Ctl(Of Button)(f, "CmdFine").PerformClick()
                       End Sub)
        Mdi.RegistrazioneInMAGODegliIncassiPOSToolStripMenuItem.PerformClick()

        ' 41 + 1 and 41 + 2 give the two new numbers, and the existing 24-00007 stays.
        Assert.That(Riferimenti, [Is].EquivalentTo({"24-00042", "24-00043", "24-00007"}))
        Assert.That(Valore("SELECT COUNT(*) FROM MA_JournalEntries"), [Is].EqualTo(2))
        Assert.That(Valore("SELECT SUM(CASE DebitCreditSign WHEN 4980736 THEN Amount ELSE -Amount END) FROM MA_JournalEntriesGLDetail"), [Is].EqualTo(0))
        ' 120.50 + 80 = 200.50 on both accounts in month 3, with the already referenced 30 left
        ' out.
        Assert.That(Valore("SELECT Debit FROM MA_ChartOfAccountsBalances WHERE Account = '18010001' AND BalanceMonth = 3"), [Is].EqualTo(200.5))
        Assert.That(Valore("SELECT Credit FROM MA_ChartOfAccountsBalances WHERE Account = '18020002' AND BalanceMonth = 3"), [Is].EqualTo(200.5))
        Assert.That(Valore("SELECT LastId FROM MA_IDNumbers"), [Is].EqualTo(12))
        Assert.That(Valore("SELECT LastDocNo FROM MA_NonFiscalNumbers"), [Is].EqualTo(43))
        Assert.That(Valore("SELECT COUNT(*) FROM XX_IncassiPOS WHERE nRifMAGO = ''"), [Is].EqualTo(0))
    End Sub

    <Test>
    Public Sub UnErroreAnnullaTuttaLaRegistrazioneENonLasciaRiferimentiInElenco()
        ' Nessun contatore dei documenti per il 2025: la seconda riga fallisce, la prima torna
        ' senza riferimento (nulla è stato salvato) e si registra da sola al secondo tentativo.
        Esegui("INSERT INTO MA_IDNumbers VALUES (3801095, 10)")
        Esegui("INSERT INTO MA_NonFiscalNumbers VALUES (3735558, 2024, 41)")
        For Each Giorno In {"2024-03-14", "2025-03-14"}
            Esegui("INSERT INTO XX_IncassiPOS (DataImportazione, DataRegistrazione, Avere, Causale, nRifMAGO, ContoDare, ContoAvere) VALUES ('2024-03-15 09:30:00', ?, 10, 'INCPOS', '', '18010001', '18020002')", Giorno)
        Next
        Dim DopoErrore As New List(Of String)
        Dim Mdi = ApriMdi()
        Azioni.Enqueue(Sub(f)
                           Dim Date1 = Ctl(Of ListView)(f, "ListView1")
                           Date1.Items(0).Selected = True
                           Solleva(Date1, "OnClick", EventArgs.Empty)
                           Dim Righe2 = Ctl(Of ListView)(f, "ListView2")
                           Ctl(Of Button)(f, "Button8").PerformClick()
                           ' The 2025 row fails; with no answer queued, the timer answers any
                           ' error dialog with OK.
                           Ctl(Of Button)(f, "Button1").PerformClick()
                           DopoErrore.AddRange(Righe2.Items.Cast(Of ListViewItem).Select(Function(i) i.SubItems(7).Text))
                           ' Only the first row is checked for the retry, so the 2025 row stays
                           ' unregistered.
                           Righe2.Items(0).Checked = True
                           Ctl(Of Button)(f, "Button1").PerformClick()
                           Ctl(Of Button)(f, "CmdFine").PerformClick()
                       End Sub)
        Mdi.RegistrazioneInMAGODegliIncassiPOSToolStripMenuItem.PerformClick()

        Assert.That(DopoErrore, [Is].EqualTo({"", ""}))
        Assert.That(Righe("SELECT DATE_FORMAT(DataRegistrazione, '%Y'), nRifMAGO FROM XX_IncassiPOS ORDER BY DataRegistrazione").Select(Function(r) String.Join(" ", r)),
                    [Is].EqualTo({"2024 24-00042", "2025 "}))
        ' One entry and LastId 11: the failed attempt left no id, entry or reference behind.
        Assert.That(Valore("SELECT COUNT(*) FROM MA_JournalEntries"), [Is].EqualTo(1))
        Assert.That(Valore("SELECT LastId FROM MA_IDNumbers"), [Is].EqualTo(11))
    End Sub
End Class
