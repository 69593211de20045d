Imports System.IO

Public Class EsportaOrdini
    Inherits Prova

    <SetUp>
    Public Sub Dati()
        ' The counter is at 500, so the two documents become 501 and 502.
        Esegui("INSERT INTO MA_IDNumbers VALUES (3801088, 500)")
        Esegui("INSERT INTO MA_ISOCountryCodes VALUES ('IT', 'ITALIA', 0), ('FR', 'FRANCIA', 1)")
        Esegui("INSERT INTO MA_TaxCodes VALUES ('22', 22), ('04', 4)")
        Esegui("INSERT INTO MA_Items (Item, Description, TaxCode, SaleOffSet, DepartMent) VALUES ('A001', 'Agenda', '22', '40100001', 'CARTA'), ('B002', 'Borsa', '22', '40200001', 'BORSE'), ('L003', 'Libro', '04', '40300001', '')")
        Esegui("INSERT INTO MA_ItemsGoodsData VALUES ('A001', 0.5, 0.6), ('B002', 1, 1.25), ('L003', 0.25, 0.3)")
        ' WE000002 already exists with payment BB, while WE000001 does not.
        Esegui("INSERT INTO MA_CustSupp (CustSuppType, CustSupp, CompanyName, Payment) VALUES (3211264, 'WE000002', 'Vecchio nome', 'BB')")
        ' Le righe d'ordine (IDProduct = 0) e, per ogni ordine, la riga del cliente e della destinazione.
        Riga(1001, "WE000001", "D01", 0, "A001", 2, 12.2, 0, "ITALIA", 1, 0)
        Riga(1001, "WE000001", "D01", 0, "L 003", 1, 10.4, 0, "ITALIA", 1, 0)
        Riga(1001, "WE000001", "D01", 7, "", 0, 0, 0, "ITALIA", 1, 0)
        Riga(1002, "WE000002", "", 0, "B002", 1, 24.4, 10, "ITALIA", 0, 5)
        Riga(1002, "WE000002", "", 7, "", 0, 0, 0, "ITALIA", 0, 5)
    End Sub

    ''' <summary>
    ''' Inserts one order row. The surname is "Rossi " plus the customer code, so each customer's
    ''' name can be traced in the results.
    ''' </summary>
    Private Sub Riga(ByVal IdOrdine As Integer, ByVal Cliente As String, ByVal Rubrica As String, ByVal IdProduct As Integer, ByVal Articolo As String,
                     ByVal Qty As Double, ByVal Listino As Double, ByVal Sconto As Double, ByVal Nazione As String, ByVal Telefonare As Integer, ByVal Espresso As Double)
        Esegui("INSERT INTO CreaWEB.OrdiniWEB (IdOrdine, Dta, ClientCode, RubricaCode, IDProduct, Articolo, Qty, Listino, Sconto, Nome, Cognome, Indirizzo, CAP, Localita, Provincia, Nazione, EMail, Mastro, MetodoPagam, SpeseCorriereEspresso, CallBeforeDelivery, Note, NomeDest, CognomeDest, IndirizzoDest, CAPDest, LocalitaDest, ProvinciaDest, CellulareDest) " &
               "VALUES (?, '2024-03-15 10:20:00', ?, ?, ?, ?, ?, ?, ?, 'Anna', ?, 'Via Roma 1', '20100', 'Milano', 'MI', ?, 'anna@example.com', '07IT', 'PAYPAL', ?, ?, 'Nota', 'Luca', 'Bianchi', 'Via Po 2', '10100', 'Torino', 'TO', '3331234567')",
               IdOrdine, Cliente, Rubrica, IdProduct, Articolo, Qty, Listino, Sconto, "Rossi " & Cliente, Nazione, Espresso, Telefonare)
    End Sub

    <Test>
    Public Sub DueOrdiniDiventanoDueDocumentiConIClienti()
        ' Both files are deleted first, so their content can only come from this run.
        For Each f In {"Temp.txt", "Messaggi.txt"}
            File.Delete(f)
        Next
        Dim Mdi = ApriMdi()
        ' The three answers are consumed in order by the export's prompts, and the date becomes
        ' the document date below.
        Risposte.Enqueue("Yes") : Risposte.Enqueue("0") : Risposte.Enqueue("20/03/2024")
        Mdi.EsportaAFattureODDTPerFeltrinelliOCOOPMAGOnetToolStripMenuItem.PerformClick()

        Assert.That(Messaggi.Last(), [Is].EqualTo("Fine elaborazione"))
        ' YourReference carries the order number. ShipToAddress and SendDocumentsTo get D01 only
        ' for 1001. LastSubId counts the lines: 2 and 1.
        Assert.That(Righe("SELECT SaleDocId, CustSupp, DATE_FORMAT(DocumentDate, '%d/%m/%Y'), YourReference, Payment, ShipToAddress, SendDocumentsTo, LastSubId FROM MA_SaleDoc ORDER BY SaleDocId").Select(Function(r) String.Join(" ", r)),
                    [Is].EqualTo({"501 WE000001 20/03/2024 Ord.WEB N.1001 PAYPAL D01 D01 2", "502 WE000002 20/03/2024 Ord.WEB N.1002 PAYPAL   1"}))
        ' 2 × 12.2 = 24.4 gross and 20 net at 22%. 'L 003' is stored as L003, with 10.4 / 1.04 =
        ' 10. B002 less 10% is 24.4 − 2.44 = 21.96, and 21.96 / 1.22 = 18.
        Assert.That(Righe("SELECT SaleDocId, Line, Item, Qty, ROUND(TaxableAmount, 4), TotalAmount, Discount1, DiscountAmount, Department, NetWeight FROM MA_SaleDocDetail ORDER BY SaleDocId, Line").Select(Function(r) String.Join(" ", r)),
                    [Is].EqualTo({"501 1 A001 2 20 24,4 0 0 CARTA 1", "501 2 L003 1 10 10,4 0 0  0,25", "502 1 B002 1 18 21,96 10 2,44 BORSE 1"}))
        ' Net weight is 1 + 0.25 = 1.25 and gross is 1.2 + 0.3 = 1.5. The express charge makes
        ' 1002 EXP, and its absence makes 1001 ECO.
        Assert.That(Righe("SELECT SaleDocId, NetWeight, GrossWeight, Carrier1, Transport FROM MA_SaleDocShipping ORDER BY SaleDocId").Select(Function(r) String.Join(" ", r)),
                    [Is].EqualTo({"501 1,25 1,5 MI08 ECO", "502 1 1,25 MI08 EXP"}))
        ' The phone request and the express charge each produce their own note.
        Assert.That(Righe("SELECT SaleDocId, Notes FROM MA_SaleDocNotes ORDER BY SaleDocId").Select(Function(r) String.Join(" ", r)),
                    [Is].EqualTo({"501 Telefonare prima della consegna", "502 - Spedizione espressa"}))
        ' Both customers get the order's name and country, but the existing WE000002 keeps its BB
        ' payment.
        Assert.That(Righe("SELECT CustSupp, CompanyName, Payment, Country, CustSuppKind FROM MA_CustSupp ORDER BY CustSupp").Select(Function(r) String.Join(" ", r)),
                    [Is].EqualTo({"WE000001 Rossi WE000001 Anna PAYPAL ITALIA 7733248", "WE000002 Rossi WE000002 Anna BB ITALIA 7733248"}))
        ' Customer options are written only for the newly created customer.
        Assert.That(Righe("SELECT Customer FROM MA_CustSuppCustomerOptions").Select(Function(r) r(0)), [Is].EqualTo({"WE000001"}))
        ' The recipient's mobile number 3331234567 is split into 333 and 1234567.
        Assert.That(Righe("SELECT CustSupp, Branch, CompanyName, Telephone1, Telex FROM MA_CustSuppBranches").Select(Function(r) String.Join(" ", r)),
                    [Is].EqualTo({"WE000001 D01 Bianchi Luca 333 1234567"}))
        Assert.That(Valore("SELECT LastId FROM MA_IDNumbers"), [Is].EqualTo(502))
        ' Temp.txt has one line per order line, each starting with the order id before "||".
        Assert.That(File.ReadAllLines("Temp.txt").Select(Function(l) l.Substring(0, l.IndexOf("||"))), [Is].EqualTo({"1001", "1001", "1002"}))
        ' Only order lines (IDProduct 0) are marked exported with an extraction date. The rows
        ' with IDProduct 7 stay untouched.
        Assert.That(Righe("SELECT IDProduct, Esportato, DtaEstrazione IS NOT NULL FROM CreaWEB.OrdiniWEB ORDER BY Id").Select(Function(r) String.Join(" ", r)),
                    [Is].EqualTo({"0 1 1", "0 1 1", "7 0 0", "0 1 1", "7 0 0"}))
        Assert.That(File.ReadAllLines("Messaggi.txt"), [Is].EqualTo({"Reparto mancante per Ord.WEB N.1001 - Articolo L003"}))
    End Sub

    <Test>
    Public Sub UnPaeseSenzaCodiceISONonCambiaNulla()
        ' The unknown country is on the second order, yet the first order must not be written
        ' either.
        Esegui("UPDATE CreaWEB.OrdiniWEB SET Nazione = 'ATLANTIDE' WHERE IdOrdine = 1002")
        Dim Mdi = ApriMdi()
        Risposte.Enqueue("Yes") : Risposte.Enqueue("0") : Risposte.Enqueue("20/03/2024")
        Mdi.EsportaAFattureODDTPerFeltrinelliOCOOPMAGOnetToolStripMenuItem.PerformClick()

        Assert.That(Messaggi.Last(), [Is].EqualTo("Attenzione, manca ISO Stato per ATLANTIDE"))
        Assert.That(Valore("SELECT COUNT(*) FROM MA_SaleDoc"), [Is].EqualTo(0))
        ' Not even the first order's new customer is created, and the counter stays at 500.
        Assert.That(Valore("SELECT COUNT(*) FROM MA_CustSupp WHERE CustSupp = 'WE000001'"), [Is].EqualTo(0))
        Assert.That(Valore("SELECT LastId FROM MA_IDNumbers"), [Is].EqualTo(500))
        Assert.That(Valore("SELECT COUNT(*) FROM CreaWEB.OrdiniWEB WHERE Esportato = 1"), [Is].EqualTo(0))
    End Sub

    <Test>
    Public Sub UnErroreAnnullaEntrambiIDatabaseEIlGiroDopoRiesce()
        ' La borsa senza dati di peso: il suo peso nullo ferma il secondo ordine.
        Esegui("DELETE FROM MA_ItemsGoodsData WHERE Item = 'B002'")
        Dim Mdi = ApriMdi()
        Risposte.Enqueue("Yes") : Risposte.Enqueue("0") : Risposte.Enqueue("20/03/2024")
        Mdi.EsportaAFattureODDTPerFeltrinelliOCOOPMAGOnetToolStripMenuItem.PerformClick()
        ' The failure in order 1002 also undoes order 1001, both in the document tables and in the
        ' exported flags of CreaWEB.OrdiniWEB.
        Assert.That(Messaggi.Last(), [Is].Not.EqualTo("Fine elaborazione"))
        Assert.That(Valore("SELECT COUNT(*) FROM MA_SaleDoc"), [Is].EqualTo(0))
        Assert.That(Valore("SELECT COUNT(*) FROM CreaWEB.OrdiniWEB WHERE Esportato = 1"), [Is].EqualTo(0))

        Esegui("INSERT INTO MA_ItemsGoodsData VALUES ('B002', 1, 1.25)")
        Risposte.Enqueue("Yes") : Risposte.Enqueue("0") : Risposte.Enqueue("20/03/2024")
        ' With the weight restored, a second run from the same window succeeds with both
        ' documents.
        Mdi.EsportaAFattureODDTPerFeltrinelliOCOOPMAGOnetToolStripMenuItem.PerformClick()
        Assert.That(Messaggi.Last(), [Is].EqualTo("Fine elaborazione"))
        Assert.That(Valore("SELECT COUNT(*) FROM MA_SaleDoc"), [Is].EqualTo(2))
    End Sub

    <Test>
    Public Sub SenzaTempTxtNonRestanoDocumentiSenzaOrdiniSegnati()
        ' Una cartella con il nome del file: Temp.txt non si apre in scrittura.
        File.Delete("Temp.txt")
        Directory.CreateDirectory("Temp.txt")
        Try
            Dim Mdi = ApriMdi()
            Risposte.Enqueue("Yes") : Risposte.Enqueue("0") : Risposte.Enqueue("20/03/2024")
            Mdi.EsportaAFattureODDTPerFeltrinelliOCOOPMAGOnetToolStripMenuItem.PerformClick()
        Finally
            ' The directory is removed even if the run throws, so later tests can write Temp.txt
            ' again.
            Directory.Delete("Temp.txt")
        End Try

        ' The open failure is reported and leaves no document and no marked order, so documents
        ' never remain without their orders being marked.
        Assert.That(Messaggi.Last(), [Does].StartWith("Impossibile accedere"))
        Assert.That(Valore("SELECT COUNT(*) FROM MA_SaleDoc"), [Is].EqualTo(0))
        Assert.That(Valore("SELECT COUNT(*) FROM CreaWEB.OrdiniWEB WHERE Esportato = 1"), [Is].EqualTo(0))
    End Sub
End Class
