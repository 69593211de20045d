Imports ClosedXML.Excel
Imports System.IO

''' <summary>
''' Drives the import of order workbooks from the main menu: each test rebuilds the order folder,
''' with or without its Importati subfolder, writes files through Ordine, opens the main window and
''' queues an action for the modal import form before the menu click. Assertions then check
''' OrdiniCOOP rows, dialog counts and which files stayed or moved.
''' </summary>
Public Class ImportaCoop
    Inherits Prova

    ''' <summary>Un file d'ordine come lo manda Coop: titolo in A1, ordine in B2, negozio in B3, righe dalla 8 (quantità in A, articolo in C).</summary>
    Private Shared Sub Ordine(ByVal Nome As String, ByVal NOrdine As String, ByVal Negozio As String, ParamArray Righe()() As Object)
        Using Libro As New XLWorkbook
            Dim Foglio = Libro.AddWorksheet("Ordine")
            Foglio.Cell(1, 1).Value = "Ordine fornitore"
            Foglio.Cell(2, 2).Value = NOrdine
            Foglio.Cell(3, 2).Value = Negozio
            ' Each Righe entry is quantity then article; entry r goes to sheet row 8 + r.
            For r = 0 To Righe.Length - 1
                Foglio.Cell(8 + r, 1).Value = Righe(r)(0)
                Foglio.Cell(8 + r, 3).Value = Righe(r)(1)
            Next
            ' The path is relative to the test directory that SetUp selects, so the folder must
            ' exist beforehand.
            Libro.SaveAs(Path.Combine("Coop", Nome))
        End Using
    End Sub

    Private Sub Importa()
        Dim Mdi = ApriMdi()
        ' The menu click returns only once the modal form closes, so the action is queued first.
        Azioni.Enqueue(Sub(f) Ctl(Of Button)(f, "CmdNuovo").PerformClick())
        Mdi.CoopToolStripMenuItem.PerformClick()
    End Sub

    <Test>
    Public Sub IFileDiOrdineFinisconoInOrdiniCOOPEInImportati()
        If Directory.Exists("Coop") Then Directory.Delete("Coop", True)
        Directory.CreateDirectory("Coop/Importati")
        ' The expected dates show 15/03/2024 taken from this file name and today's date for the
        ' second file; VECCHIO becomes NUOVO, while B002, mapped to NULL, and the numeric 12345
        ' stay as they are.
        Ordine("COOP_ORD_7_MI_15032024.xlsx", "7001", "MI01", {3, "A001"}, {5, "VECCHIO"}, {4, 12345})
        Ordine("ORDINE_COOP.xlsx", "7002", "RM02", {2, "B002"})
        ' A ~$ file must be neither listed nor moved.
        File.WriteAllText("Coop/~$ORDINE_COOP.xlsx", "")
        Esegui("INSERT INTO XX_ItemsCambioCodice VALUES ('VECCHIO', 'NUOVO'), ('B002', NULL)")
        Dim Mdi = ApriMdi()
        Dim Elenco As New List(Of String)
        Azioni.Enqueue(Sub(f)
                           Elenco.AddRange(Ctl(Of ListBox)(f, "List1").Items.Cast(Of String))
                           Ctl(Of Button)(f, "CmdNuovo").PerformClick()
                       End Sub)
        Mdi.CoopToolStripMenuItem.PerformClick()

        Assert.That(Elenco, [Is].EquivalentTo({"COOP_ORD_7_MI_15032024.xlsx", "ORDINE_COOP.xlsx"}))
        ' Messaggi also holds the two login dialogs, so the import itself showed none.
        Assert.That(Messaggi.Count, [Is].EqualTo(2))
        Assert.That(Righe("SELECT NOrdine, Negozio, Articolo, Qta, ArticoloSpedito, DATE_FORMAT(DtaOrdine, '%d/%m/%Y') FROM CreaWEB.OrdiniCOOP ORDER BY Id").Select(Function(r) String.Join(" ", r)),
                    [Is].EqualTo({"7001 MI01 A001 3 A001 15/03/2024", "7001 MI01 NUOVO 5 NUOVO 15/03/2024", "7001 MI01 12345 4 12345 15/03/2024", "7002 RM02 B002 2 B002 " & Today.ToString("dd/MM/yyyy")}))
        Assert.That(Directory.GetFiles("Coop").Select(Function(f) Path.GetFileName(f)), [Is].EqualTo({"~$ORDINE_COOP.xlsx"}))
        Assert.That(Directory.GetFiles("Coop/Importati").Select(Function(f) Path.GetFileName(f)), [Is].EquivalentTo({"COOP_ORD_7_MI_15032024.xlsx", "ORDINE_COOP.xlsx"}))
    End Sub

    <Test>
    Public Sub UnErroreNelSecondoFileNonLasciaLeRigheDelPrimo()
        If Directory.Exists("Coop") Then Directory.Delete("Coop", True)
        Directory.CreateDirectory("Coop/Importati")
        Ordine("A_ORDINE.xlsx", "7001", "MI01", {3, "A001"})
        ' The non-numeric quantity makes this file fail; nothing from the first file may remain
        ' and both files stay in place.
        Ordine("B_ORDINE.xlsx", "7002", "RM02", {"tre", "B002"})
        Importa()

        Assert.That(Valore("SELECT COUNT(*) FROM CreaWEB.OrdiniCOOP"), [Is].EqualTo(0))
        Assert.That(Directory.GetFiles("Coop").Length, [Is].EqualTo(2))
    End Sub

    <Test>
    Public Sub SenzaCartellaImportatiLeRigheRestanoEdExcelSiChiude()
        If Directory.Exists("Coop") Then Directory.Delete("Coop", True)
        Directory.CreateDirectory("Coop")
        Ordine("A_ORDINE.xlsx", "7001", "MI01", {3, "A001"})
        Importa()

        Assert.That(Messaggi.Count, [Is].EqualTo(3))
        Assert.That(Valore("SELECT COUNT(*) FROM CreaWEB.OrdiniCOOP"), [Is].EqualTo(1))
        Assert.That(Directory.GetFiles("Coop").Length, [Is].EqualTo(1))
    End Sub
End Class
