Imports BaiqiSoft.GridControl
Imports ClosedXML.Excel
Imports System.IO

Public Class ControlloReparti
    Inherits Prova

    ''' <summary>
    ''' Every fixture and check is tied to this Wednesday, 13/03/2024.
    ''' </summary>
    Private Shared ReadOnly Giorno As New Date(2024, 3, 13)

    <SetUp>
    Public Sub Dati()
        Esegui("INSERT INTO ValroMex.tblNegozi VALUES (1, 'Milano'), (2, 'Roma')")
        Esegui("INSERT INTO MA_IDNumbers VALUES (3801095, 10)")
        Esegui("INSERT INTO MA_NonFiscalNumbers VALUES (3735558, 2024, 41)")
        ' Milano, mercoledì 13/03/2024: Accessori esteri al 22%, Abbonamenti al 4%, Libri Crea fuori campo, le spese accessorie.
        For Each l In {({1, 100}), ({1, 22}), ({5, 104}), ({7, 50})}
            Esegui("INSERT INTO ValroMex.tblIncassi (Data, IdNegozio, IdLinea, Importo) VALUES (?, 1, ?, ?)", Giorno, l(0), l(1))
        Next
        ' A Rome row a week later, outside the chosen day. It appears only in the summary sheet,
        ' as C4 = 30.
        Esegui("INSERT INTO ValroMex.tblIncassi (Data, IdNegozio, IdLinea, Importo) VALUES ('2024-03-20', 2, 3, 30)")
        Esegui("INSERT INTO ValroMex.tblSpeseAccessorie (Data, Negozio, IdLinea, Importo) VALUES (?, 1, 0, 5), (?, 1, 1, 12.2)", Giorno, Giorno)
        ' The stored daily total of 293.2 is the 276 of takings plus the 5 and 12.2 of accessory
        ' expenses.
        Esegui("INSERT INTO XX_IncassiNegozi (Negozio, Data, TotIncasso) VALUES (1, ?, 293.2)", Giorno)
    End Sub

    <Test>
    Public Sub SettimanaRiepilogoERegistrazioneDelGiorno()
        Dim Mdi = ApriMdi()
        Dim Visti As New List(Of String)
        Risposte.Enqueue("Yes")
        Azioni.Enqueue(Sub(f)
                           Ctl(Of DateTimePicker)(f, "DateTimePicker1").Value = Giorno.AddDays(1)
                           Dim Grd = Ctl(Of MstGrid)(f, "Grd")
                           Dim Grd3 = Ctl(Of MstGrid)(f, "Grd3")
                           ' With the picker on Thursday 14/03, the grid starts at Monday 11/03
                           ' and column 4 is current.
                           Visti.Add(Grd.Cell(0, 1).Text & " " & Grd.CurrentColIndex & " " & Ctl(Of Label)(f, "LabelDataImportazione").Text)
                           ' Il giorno da registrare scelto con un clic sulla sua colonna.
                           Dim Cella = Grd3.GetCellDisplayRectangle(3, 0, False)
                           Dim Clic As New MouseEventArgs(MouseButtons.Left, 1, Cella.X + 5, Cella.Y + 5, 0)
                           ' The grid is driven through its protected handlers (press, release and
                           ' click over column 3), so it runs the same code as a real mouse click.
                           Solleva(Grd3, "OnMouseDown", Clic)
                           Solleva(Grd3, "OnMouseUp", Clic)
                           Solleva(Grd3, "OnClick", EventArgs.Empty)
                           Visti.Add(Grd.CurrentColIndex & " " & Ctl(Of Label)(f, "LabelDataImportazione").Text)
                           ' Column 3 lists the ten lines of 13/03. The 226 in row 6 is 122 + 104.
                           Visti.Add(String.Join(" ", Enumerable.Range(1, 10).Select(Function(r) Grd.Cell(r, 3).Text)))
                           Visti.Add(String.Join(" ", {0, 1, 3}.Select(Function(r) Grd3.Cell(r, 3).Text)))
                           Ctl(Of Button)(f, "Button3").PerformClick()
                           Ctl(Of Button)(f, "Button4").PerformClick()
                           ' The second registration of the same day must be refused rather than
                           ' posted twice.
                           Ctl(Of Button)(f, "Button4").PerformClick()
                           f.Close()
                       End Sub)
        Mdi.IncassiNegoziToolStripMenuItem.PerformClick()

        ' After the click, the current column becomes 3 and the label shows 13/03/2024.
        Assert.That(Visti, [Is].EqualTo({"11/03/2024 4 14/03/2024", "3 13/03/2024", "122,00 0,00 0,00 0,00 104,00 226,00 0,00 50,00 0,00 0,00", "5,00 12,20 293,20"}))
        Using Libro As New XLWorkbook(Directory.GetFiles(".", "Cartel*.xlsx").Single())
            Dim Riepilogo = Libro.Worksheet("Riepilogo mensile")
            ' B13 = 276 is B7 (226) plus B9 (50). C4 holds Rome's 30.
            Assert.That({"B1", "C1", "B2", "B6", "B7", "B9", "B12", "B13", "C4", "B16", "B17"}.Select(Function(c) Riepilogo.Cell(c).Value.ToString()), [Is].EqualTo({"Milano", "Roma", "122", "104", "226", "50", "50", "276", "30", "5", "12,2"}))
            Assert.That(Libro.Worksheet("Milano").Cell(2, 14).Value.ToString(), [Is].EqualTo("122"))
        End Using
        Assert.That(Messaggi.Skip(3), [Is].EqualTo({"Operazione completata con successo", "I corrispettivi di questa giornata sono già stati registrati"}))
        ' The first line of 293.2 balances the other six: 100 + 100 + 50 + 5 + 10 + 28.2.
        Assert.That(Righe("SELECT Account, DebitCreditSign, Amount FROM MA_JournalEntriesGLDetail ORDER BY Line").Select(Function(r) String.Join(" ", r)),
                    [Is].EqualTo({"00CORESP 4980736 293,2", "40040002 4980737 100", "40040006 4980737 100", "40040005 4980737 50", "28110001 4980737 5", "41010001 4980737 10", "28170015 4980737 28,2"}))
        ' The tax of 24.2 is 22% of 110, and 4 is 4% of 100. Together they give the 28.2 on the
        ' tax header below.
        Assert.That(Righe("SELECT TaxCode, TaxableAmount, TaxAmount FROM MA_JournalEntriesTaxDetail ORDER BY Line").Select(Function(r) String.Join(" ", r)),
                    [Is].EqualTo({"0022 110 24,2", "0004 100 4", "ES74 50 0", "F.C. 5 0"}))
        ' Document number 42 follows the 41 inserted in Dati, and the counter also moves to 42
        ' below.
        Assert.That(Righe("SELECT RefNo, DocNo, TaxableAmount, TaxAmount FROM MA_JournalEntriesTax").Select(Function(r) String.Join(" ", r)), [Is].EqualTo({"24-00042 1 260 28,2"}))
        Assert.That(Righe("SELECT TaxCode, TaxableAmount FROM MA_TaxJournalSummaries WHERE BalanceMonth = 3 ORDER BY TaxCode").Select(Function(r) String.Join(" ", r)),
                    [Is].EqualTo({"0004 100", "0022 110", "ES74 50", "F.C. 5"}))
        ' One entry takes one id, moving the counter from 10 to 11.
        Assert.That(Valore("SELECT LastId FROM MA_IDNumbers"), [Is].EqualTo(11))
        Assert.That(Valore("SELECT LastDocNo FROM MA_NonFiscalNumbers"), [Is].EqualTo(42))
        Assert.That(Valore("SELECT COUNT(*) FROM MA_JournalEntries"), [Is].EqualTo(1))
        Assert.That(Valore("SELECT PostingDate FROM MA_JournalEntries"), [Is].EqualTo(Giorno))
        Assert.That(Valore("SELECT DataRegistrazione FROM XX_RegistrazioneCorrispettiviIxbetix"), [Is].EqualTo(Giorno))
    End Sub

    <Test>
    Public Sub UnRepartoSenzaContoAnnullaLaRegistrazione()
        ' A line-4 row named 'Video' has no account, which must abort the whole registration.
        Esegui("INSERT INTO ValroMex.tblIncassi (Data, IdNegozio, IdLinea, Importo) VALUES (?, 1, 4, 15)", Giorno)
        Dim Mdi = ApriMdi()
        Risposte.Enqueue("Yes")
        Azioni.Enqueue(Sub(f)
                           Ctl(Of DateTimePicker)(f, "DateTimePicker1").Value = Giorno
                           Ctl(Of Button)(f, "Button4").PerformClick()
                           f.Close()
                       End Sub)
        Mdi.RegistrazioneCorrispettiviInMAGOToolStripMenuItem.PerformClick()

        Assert.That(Messaggi.Last(), [Is].EqualTo("Attenzione, conto mancante per la riga 'Video'. Elaborazione annullata."))
        ' Every table the registration writes stays empty and the id counter keeps 10, so nothing
        ' was half written.
        For Each Tabella In {"MA_JournalEntries", "MA_JournalEntriesGLDetail", "MA_ChartOfAccountsBalances", "MA_TaxJournalNumbers", "XX_RegistrazioneCorrispettiviIxbetix"}
            Assert.That(Valore("SELECT COUNT(*) FROM " & Tabella), [Is].EqualTo(0), Tabella)
        Next
        Assert.That(Valore("SELECT LastId FROM MA_IDNumbers"), [Is].EqualTo(10))
    End Sub
End Class
