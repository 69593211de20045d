Imports System.IO

Public Class DDTOmaggi
    Inherits Prova

    <SetUp>
    Public Sub Dati()
        ' The document counter starts at 100, so the two documents get ids 101 and 102.
        Esegui("INSERT INTO MA_IDNumbers VALUES (3801088, 100)")
        Esegui("INSERT INTO MA_TaxCodes VALUES ('22', 22), ('04', 4)")
        Esegui("INSERT INTO MA_Items (Item, Description, TaxCode, SaleOffSet, DepartMent) VALUES ('A001', 'Agenda', '22', '4010', 'CARTA'), ('B002', 'Borsa', '22', '4020', 'BORSE'), ('L003', 'Libro', '04', '4030', '')")
        Esegui("INSERT INTO MA_ItemsGoodsData VALUES ('A001', 0.5, 0.6), ('B002', 1, 1.25), ('L003', 0.25, 0.3)")
        Esegui("INSERT INTO MA_ItemsPriceLists VALUES ('A001', 1, 12.2), ('B002', 1, 24.4), ('L003', 1, 10.4)")
        ' 'B 002' carries a space, yet the document line reads B002 with the Borsa data.
        Esegui("INSERT INTO XX_DDT_Articoli VALUES ('A001'), ('B 002'), ('L003')")
        ' Each customer has a destination, a quantity (2 and 3) and an order reference used in the
        ' log.
        Esegui("INSERT INTO XX_DDT_Clienti VALUES ('C0001', 'DEST1', 2, 'W1'), ('C0002', '', 3, 'W2')")
    End Sub

    <Test>
    Public Sub UnDocumentoPerClienteConUnaRigaPerArticolo()
        Dim Mdi = ApriMdi()
        Risposte.Enqueue("Yes")
        Mdi.CreazioneDDTInMAGOToolStripMenuItem.PerformClick()

        Assert.That(Messaggi.Last(), [Is].EqualTo("Fine elaborazione"))
        ' LastSubId 3 is the number of lines, one per listed item. C0002's empty destination stays
        ' empty.
        Assert.That(Righe("SELECT SaleDocId, CustSupp, ShipToAddress, LastSubId, DocumentType, InvRsn FROM MA_SaleDoc ORDER BY SaleDocId").Select(Function(r) String.Join(" ", r)),
                    [Is].EqualTo({"101 C0001 DEST1 3 3407873 OMAG-C/D", "102 C0002  3 3407873 OMAG-C/D"}))
        ' The taxable amount is the price without tax: 12.2 / 1.22 = 10, 24.4 / 1.22 = 20 and 10.4
        ' / 1.04 = 10. Weights are the unit weights times 3, e.g. 0.5 × 3 = 1.5.
        Assert.That(Righe("SELECT SaleDocId, Line, Item, Qty, UnitValue, ROUND(TaxableAmount, 2), TotalAmount, TaxCode, `Offset`, Department, NetWeight, GrossWeight FROM MA_SaleDocDetail WHERE SaleDocId = 102 ORDER BY Line").Select(Function(r) String.Join(" ", r)),
                    [Is].EqualTo({"102 1 A001 3 12,2 10 12,2 22 4010 CARTA 1,5 1,8", "102 2 B002 3 24,4 20 24,4 22 4020 BORSE 3 3,75", "102 3 L003 3 10,4 10 10,4 04 4030  0,75 0,9"}))
        ' Customer C0001's document has all three lines at quantity 2.
        Assert.That(Valore("SELECT COUNT(*) FROM MA_SaleDocDetail WHERE SaleDocId = 101 AND Qty = 2"), [Is].EqualTo(3))
        ' Shipping weights sum the lines. For 102 that is 1.5 + 3 + 0.75 = 5.25 net and 1.8 + 3.75
        ' + 0.9 = 6.45 gross. For 101, at quantity 2, it is 3.5 and 4.3.
        Assert.That(Righe("SELECT SaleDocId, ShipToAddress, NetWeight, GrossWeight, Carrier1 FROM MA_SaleDocShipping ORDER BY SaleDocId").Select(Function(r) String.Join(" ", r)),
                    [Is].EqualTo({"101 DEST1 3,5 4,3 SDA", "102  5,25 6,45 SDA"}))
        Assert.That(Valore("SELECT LastId FROM MA_IDNumbers WHERE CodeType = 3801088"), [Is].EqualTo(102))
        ' L003 has an empty department, so one warning is logged per document.
        Assert.That(File.ReadAllLines("Messaggi.txt"), [Is].EqualTo({"Reparto mancante per Ord.WEB N.W1 - Articolo L003", "Reparto mancante per Ord.WEB N.W2 - Articolo L003"}))
    End Sub

    <Test>
    Public Sub RispondendoNoNonCambiaNulla()
        Dim Mdi = ApriMdi()
        Risposte.Enqueue("No")
        Mdi.CreazioneDDTInMAGOToolStripMenuItem.PerformClick()

        Assert.That(Valore("SELECT COUNT(*) FROM MA_SaleDoc"), [Is].EqualTo(0))
        Assert.That(Valore("SELECT LastId FROM MA_IDNumbers WHERE CodeType = 3801088"), [Is].EqualTo(100))
    End Sub
    <Test>
    Public Sub UnArticoloSenzaAnagraficaNonPrendeIDatiDelPrecedente()
        Esegui("DELETE FROM XX_DDT_Clienti WHERE Cliente = 'C0002'")
        Esegui("DELETE FROM XX_DDT_Articoli WHERE Articolo <> 'A001'")
        Esegui("INSERT INTO XX_DDT_Articoli VALUES ('Z999')")
        Dim Mdi = ApriMdi()
        Risposte.Enqueue("Yes")
        Mdi.CreazioneDDTInMAGOToolStripMenuItem.PerformClick()

        ' Z999 has no item record, so its fields stay empty or zero instead of carrying A001's
        ' values. A001 weighs 0.5 × 2 = 1.
        Assert.That(Righe("SELECT Line, Item, Description, UnitValue, TaxCode, Department, NetWeight FROM MA_SaleDocDetail ORDER BY Line").Select(Function(r) String.Join(" ", r)),
                    [Is].EqualTo({"1 A001 Agenda 12,2 22 CARTA 1", "2 Z999  0   0"}))
    End Sub

    <Test>
    Public Sub UnErroreAnnullaIDocumentiEIlGiroDopoRiesce()
        ' Un articolo senza dati di peso: il suo peso nullo ferma a metà il primo documento.
        Esegui("DELETE FROM MA_ItemsGoodsData WHERE Item = 'L003'")
        Dim Mdi = ApriMdi()
        Risposte.Enqueue("Yes")
        Mdi.CreazioneDDTInMAGOToolStripMenuItem.PerformClick()
        Assert.That(Messaggi.Last(), [Is].Not.EqualTo("Fine elaborazione"))
        ' Neither headers nor lines remain, so the failure undoes the whole run.
        Assert.That(Valore("SELECT COUNT(*) FROM MA_SaleDoc"), [Is].EqualTo(0))
        Assert.That(Valore("SELECT COUNT(*) FROM MA_SaleDocDetail"), [Is].EqualTo(0))

        Esegui("INSERT INTO MA_ItemsGoodsData VALUES ('L003', 0.25, 0.3)")
        Risposte.Enqueue("Yes")
        ' With the data restored, the same window runs again and creates both documents.
        Mdi.CreazioneDDTInMAGOToolStripMenuItem.PerformClick()
        Assert.That(Messaggi.Last(), [Is].EqualTo("Fine elaborazione"))
        Assert.That(Valore("SELECT COUNT(*) FROM MA_SaleDoc"), [Is].EqualTo(2))
    End Sub

    <Test>
    Public Sub SenzaClientiIlDocumentoPrecedenteResta()
        Esegui("DELETE FROM XX_DDT_Clienti")
        Esegui("INSERT INTO MA_SaleDoc (SaleDocId, CustSupp, LastSubId) VALUES (100, 'C0009', 4)")
        Dim Mdi = ApriMdi()
        Risposte.Enqueue("Yes")
        Mdi.CreazioneDDTInMAGOToolStripMenuItem.PerformClick()

        ' With no customers the run creates nothing, and the existing document 100 keeps LastSubId
        ' 4.
        Assert.That(Valore("SELECT LastSubId FROM MA_SaleDoc WHERE SaleDocId = 100"), [Is].EqualTo(4))
        Assert.That(Valore("SELECT COUNT(*) FROM MA_SaleDocShipping"), [Is].EqualTo(0))
    End Sub
End Class
