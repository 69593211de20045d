' Creates sale documents in the MA_SaleDoc tables from two staging tables: one header per row of
' XX_DDT_Clienti and, under each header, one detail line for every row of XX_DDT_Articoli.
' Document keys continue from the LastId kept in MA_IDNumbers, and the last key used is written
' back at the end. Everything runs in one transaction on Db. A document is finished (its LastSubId
' and its MA_SaleDocShipping record with summed weights) only when the next customer row starts or
' after the loop, so the key, the line count, the destination and the weight totals are carried
' across iterations. Items without a department are listed in Messaggi.txt.
Partial Public Class FrmMDI
    Inherits Form

    Private Sub CreazioneDDTInMAGOToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CreazioneDDTInMAGOToolStripMenuItem.Click

        ' The default button is No, so pressing Enter cancels before the message file or the
        ' database is touched.
        If MsgBox("Si é sicuri di voler avviare la procedura di creazione DDT in MAGO.Net?", vbQuestion + vbYesNo + vbDefaultButton2, "Creazione DDT") = MsgBoxResult.No Then
            Exit Sub
        End If

        Cursor.Current = Cursors.WaitCursor

        ' RecApp serves first for the server clock, then for the counter row, then for the
        ' customer rows it walks for the rest of the run. RecDoc is reopened for every lookup and
        ' insert. RecArticoli holds the item rows and is read again for each customer.
        Dim RecApp As New ADODB.Recordset
        Dim RecDoc As New ADODB.Recordset
        Dim RecArticoli As New ADODB.Recordset




        ' Numbers the detail lines of the current document from 1. Its value when the next
        ' customer starts is stored as that document's LastSubId.
        Dim Countprog As Integer = 0

        ' Stays True until the first customer row is done. It decides whether a previous document
        ' must be finished before a new one starts.
        Dim FlPrimoOrdine As Boolean = True
        Dim TaxCode As String = ""
        Dim Offset As String = ""

        Dim Perc As Double = 0

        Dim SalesPrice, NetPrice As Double

        Dim DestReale As String = ""
        ' The Tmp totals add up the whole current document. PesoNetto and PesoLordo hold one
        ' item's unit weights.
        Dim PesoNettoTmp As Double = 0
        Dim PesoLordoTmp As Double = 0
        Dim PesoNetto As Double = 0
        Dim PesoLordo As Double = 0

        Dim CodArticolo As String = ""

        Dim Sconto1 As Double = 0
        Dim WDiscount As Double = 0

        Dim FlErrore As Boolean

        Dim Cliente_Prec As String = ""
        Dim Destinazione_Prec As String = ""


        Dim FlTuttiIVA22 As Boolean = True


        Dim Reparto As String = ""

        Dim RifOrdNum As String = ""
        Dim IDOrdine As String = ""


        Dim ChiaveDDT, ChiaveCliente As Long
        Dim DataGenDD As Date
        Dim Annosede As Integer = 0

        Dim DescrArticolo As String = ""
        Dim CommessaCli As String = ""
        Dim SupplierRef As String = ""
        Dim FlRegistroIVA As Boolean = False


        Dim fn As Integer = 2
        Dim Messaggio As String
        Dim FileName As String = "Messaggi.txt"

        Try
            ' Output mode creates the file in the current directory or empties it, so each run
            ' starts a new message list. If the file can't be opened, nothing is written to the
            ' database.
            FileOpen(fn, FileName, OpenMode.Output)
        Catch ex As Exception
            MsgBox("Impossibile accedere a """ & FileName & """", MsgBoxStyle.Critical, "Errore")
            Exit Sub
        End Try

        ' Recordsets opened on this connection take the client-side cursor location set here.
        Db.CursorLocation = ADODB.CursorLocationEnum.adUseClient
        ' All inserts and the counter update share this one transaction. It is committed only
        ' after the message file is closed.
        Db.BeginTrans()

        ' Any error below undoes every document of this run, closes the message file and shows
        ' the error.
        Try

            ' The creation stamp comes from the server clock. Style 103 gives dd/mm/yyyy and 108
            ' gives hh:mi:ss. CDate parses the joined text with the PC's regional settings, so the
            ' day is read as the day only under a day-first locale.
            RecApp.Open("SELECT Today=convert(varchar, GETDATE(), 103), Time=convert(varchar, GETDATE(), 108)", Db, 3, 1)
            DataGenDD = CDate(RecApp.Fields("Today").Value & " " & RecApp.Fields("Time").Value)


            Annosede = Year(DataGenDD)


            RecApp.Close()


            ' The last key used for sale documents. If the row is missing, reading the field on an
            ' empty recordset raises an error, and the run is rolled back.
            RecApp.Open("Select * from MA_IDNumbers where CodeType = 3801088", Db, 3, 1, 1)
            ChiaveDDT = RecApp.Fields("LastId").Value


            RecApp.Close()


            ' Each staged row becomes one document. Ordering by Cliente only sets the order of the
            ' keys, because two rows for the same customer still give two documents.
            RecApp.Open("Select * from XX_DDT_Clienti order by Cliente", Db, 3, 1, 1)
            Do While Not RecApp.EOF

                DestReale = ""

                ' Finishes the previous row's document first. Its line count and shipping record
                ' must be written while ChiaveDDT still holds that document's key, since the key
                ' is advanced further down.
                If Not FlPrimoOrdine Then
                    DestReale = Destinazione_Prec


                    If Not FlPrimoOrdine Then
                        ' Records how many lines the previous document got. For example, 7 staged
                        ' items give LastSubId 7.
                        Db.Execute("Update MA_SaleDoc set LastSubId = " & Countprog & " where SaleDocId = " & ChiaveDDT)
                    End If

                    ' The SaleDocId = 0 filter only provides an updatable recordset (forward-only,
                    ' optimistic lock) to call AddNew on. Only the added row is changed.
                    RecDoc.Open("Select * from MA_SaleDocShipping where SaleDocId = 0", Db, 0, 3)
                    RecDoc.AddNew()
                    RecDoc.Fields("Port").Value = "PF"


                    RecDoc.Fields("Shipping").Value = "Vettore"

                    RecDoc.Fields("Package").Value = "SC"

                    RecDoc.Fields("Appearance").Value = "SCATOLA"

                    RecDoc.Fields("NoOfPacks").Value = 1


                    ' These totals are summed over the previous document's lines. They are reset
                    ' only after this record is saved.
                    RecDoc.Fields("NetWeight").Value = PesoNettoTmp

                    RecDoc.Fields("GrossWeight").Value = PesoLordoTmp
                    RecDoc.Fields("GrossVolume").Value = 0


                    RecDoc.Fields("Carrier1").Value = "SDA"

                    RecDoc.Fields("Carrier2").Value = ""
                    RecDoc.Fields("Carrier3").Value = ""

                    RecDoc.Fields("ShipToAddress").Value = DestReale


                    RecDoc.Fields("SaleDocId").Value = ChiaveDDT
                    RecDoc.Fields("Transport").Value = "ECO"


                    FlRegistroIVA = False
                    RecDoc.Fields("NoOfPacksIsAuto").Value = 0
                    RecDoc.Fields("NetWeightIsAuto").Value = 1
                    RecDoc.Fields("GrossWeightIsAuto").Value = 1
                    RecDoc.Fields("GrossVolumeIsAuto").Value = 1
                    RecDoc.Fields("PortAuto").Value = 1

                    ' The departure date and time come from the PC clock at the moment of insert,
                    ' unlike TBCreated, which uses the server time read at the start.
                    RecDoc.Fields("DepartureDate").Value = Format(Now, "dd/MM/yyyy")
                    RecDoc.Fields("DepartureHr").Value = Format(Now, "HH")
                    RecDoc.Fields("DepartureMn").Value = Format(Now, "mm")


                    RecDoc.Update()
                    RecDoc.Close()

                End If


                FlTuttiIVA22 = True

                ' Totals restart from zero for the document about to be written.
                PesoNettoTmp = 0
                PesoLordoTmp = 0

                RifOrdNum = ""
                SupplierRef = ""
                CommessaCli = ""


                ' ---------------------------------------------------------------------------------------------------------
                '  Scrivo testata Bolla di consegna
                ' ---------------------------------------------------------------------------------------------------------

                RecDoc.Open("Select * from MA_SaleDoc where SaleDocId = 0", Db, 0, 3)

                ' The key is advanced only now, after the previous document was finished with the
                ' old value. The new value is then used for the header, every detail line and this
                ' document's shipping record.
                ChiaveDDT = ChiaveDDT + 1
                Countprog = 0
                ChiaveCliente = ChiaveCliente + 1

                RecDoc.AddNew()
                RecDoc.Fields("DocumentDate").Value = Format(Now, "dd/MM/yyyy")
                RecDoc.Fields("CustSupp").Value = RecApp.Fields("Cliente").Value
                RecDoc.Fields("OurReference").Value = ""
                ' SupplierRef was just emptied, so YourReference is always blank.
                RecDoc.Fields("YourReference").Value = SupplierRef
                RecDoc.Fields("SendDocumentsTo").Value = ""
                RecDoc.Fields("PaymentAddress").Value = ""
                RecDoc.Fields("SaleDocId").Value = ChiaveDDT
                RecDoc.Fields("DocumentType").Value = "3407873"
                RecDoc.Fields("CustSuppType").Value = "3211264"
                RecDoc.Fields("Language").Value = ""
                RecDoc.Fields("InstallmStartDate").Value = "31/12/1799"
                RecDoc.Fields("InstallmStartDateIsAuto").Value = 1
                RecDoc.Fields("PriceList").Value = ""
                RecDoc.Fields("PostingDate").Value = "31/12/1799"
                RecDoc.Fields("NetOfTax").Value = 0
                RecDoc.Fields("Summarized").Value = 0
                RecDoc.Fields("InvoiceFollows").Value = 1
                RecDoc.Fields("Printed").Value = 0
                RecDoc.Fields("SentByEMail").Value = 0
                RecDoc.Fields("InvoicingAccTpl").Value = "FE"
                RecDoc.Fields("InvoicingTaxJournal").Value = "VEN4"
                RecDoc.Fields("Currency").Value = "Euro"
                RecDoc.Fields("FixingDate").Value = "31/12/1799"
                RecDoc.Fields("FixingIsManual").Value = 0
                RecDoc.Fields("Fixing").Value = 0
                RecDoc.Fields("Area").Value = ""
                ' This later assignment replaces the empty PriceList set above, so 1 is what gets
                ' saved.
                RecDoc.Fields("PriceList").Value = 1
                RecDoc.Fields("CompanyBank").Value = ""
                RecDoc.Fields("AccTpl").Value = ""
                RecDoc.Fields("TaxJournal").Value = ""
                RecDoc.Fields("InvRsn").Value = "OMAG-C/D"
                RecDoc.Fields("StubBook").Value = "PR"
                RecDoc.Fields("StoragePhase1").Value = "MAGA"
                RecDoc.Fields("SpecificatorPhase1").Value = ""
                RecDoc.Fields("StoragePhase2").Value = ""
                RecDoc.Fields("SpecificatorPhase2").Value = ""
                RecDoc.Fields("Delivered").Value = 0
                RecDoc.Fields("Printed").Value = 0
                RecDoc.Fields("SentByEMail").Value = 0
                RecDoc.Fields("SaleDocId").Value = ChiaveDDT
                RecDoc.Fields("Job").Value = ""
                RecDoc.Fields("CostCenter").Value = ""
                RecDoc.Fields("ProductLine").Value = ""
                RecDoc.Fields("CompanyCA").Value = ""
                RecDoc.Fields("Presentation").Value = 1376256
                RecDoc.Fields("LastSubId").Value = 0
                ' The shipping record written later for this document uses the same destination,
                ' through Destinazione_Prec.
                RecDoc.Fields("InvoicingCustomer").Value = RecApp.Fields("Cliente").Value
                RecDoc.Fields("ShipToAddress").Value = RecApp.Fields("Destinazione").Value
                RecDoc.Fields("BankAuthorization").Value = ""
                RecDoc.Fields("InvoiceFollows").Value = 1
                RecDoc.Fields("InstallmStartDateIsAuto").Value = 1
                RecDoc.Fields("SalespersonCommTot").Value = 0
                RecDoc.Fields("AreaManagerCommTot").Value = 0
                RecDoc.Fields("BaseSalesperson").Value = 0
                RecDoc.Fields("BaseAreaManager").Value = 0
                RecDoc.Fields("SalespersonCommPerc").Value = 0
                RecDoc.Fields("AreaManagerCommPerc").Value = 0
                RecDoc.Fields("SalespersonCommAuto").Value = 0
                RecDoc.Fields("AreaManagerCommAuto").Value = 0
                RecDoc.Fields("SalespersonCommPercAuto").Value = 0
                RecDoc.Fields("AreaManagerCommPercAuto").Value = 0
                RecDoc.Fields("SalespersonPolicy").Value = ""
                RecDoc.Fields("AreaManagerPolicy").Value = ""
                RecDoc.Fields("CustSuppType").Value = 3211264
                RecDoc.Fields("Specificator1Type").Value = 6750211
                RecDoc.Fields("Specificator2Type").Value = 6750211
                RecDoc.Fields("ShippingReason").Value = ""
                ' Every header and line of one run gets the same creation and change stamp: the
                ' server time read once at the start.
                RecDoc.Fields("TBCreated").Value = DataGenDD
                RecDoc.Fields("TBModified").Value = DataGenDD
                RecDoc.Update()
                RecDoc.Close()


                Countprog = 0

                ' Every staged item goes onto every document. The item table is not filtered by
                ' customer, and each line takes its quantity from the customer row's Qta, not from
                ' the item row.
                RecArticoli.Open("Select * from XX_DDT_Articoli order by Articolo", Db, 3, 1)
                Do While Not RecArticoli.EOF

                    Countprog = Countprog + 1

                    ' Spaces are removed anywhere in the code, not only at the ends. The result is
                    ' used both for the lookup and as the stored Item.
                    CodArticolo = Replace(RecArticoli.Fields("Articolo").Value, " ", "")

                    ' Quotes are doubled so the code can sit inside the SQL literal. Because of
                    ' the left joins, an item with no tax code, goods data or price list still
                    ' returns a row. If the price-list join returns several rows, only the first
                    ' is read.
                    RecDoc.Open("Select MA_Items.TaxCode, MA_Items.Description, SaleOffSet, Perc, NetWeight, GrossWeight, DepartMent, Price from (MA_Items left join MA_TaxCodes on MA_Items.TaxCode = MA_TaxCodes.TaxCode) left join MA_ItemsGoodsData on MA_Items.Item = MA_ItemsGoodsData.Item Left Join MA_ItemsPriceLists on MA_Items.Item = MA_ItemsPriceLists.Item where MA_Items.Item ='" & Replace(CodArticolo, "'", "''") & "'", Db, 3, 1)
                    ' When the item is not found, the line below is written with its code alone: no
                    ' description, price, tax code, department or weight.
                    If Not RecDoc.EOF Then
                        ' The header totals add the unit weight times the quantity, as the line
                        ' weights further down do.
                        PesoNettoTmp = PesoNettoTmp + RecDoc.Fields("NetWeight").Value * RecApp.Fields("Qta").Value
                        PesoLordoTmp = PesoLordoTmp + RecDoc.Fields("GrossWeight").Value * RecApp.Fields("Qta").Value

                        ' Unit weights, multiplied by Qty when the line is written.
                        PesoNetto = RecDoc.Fields("NetWeight").Value
                        PesoLordo = RecDoc.Fields("GrossWeight").Value

                        TaxCode = RecDoc.Fields("TaxCode").Value
                        Offset = RecDoc.Fields("SaleOffSet").Value
                        DescrArticolo = RecDoc.Fields("Description").Value
                        Perc = RecDoc.Fields("Perc").Value

                        Reparto = RecDoc.Fields("DepartMent").Value
                        ' A missing department does not stop the run. The line is still written
                        ' with an empty department, and a note naming the order ID from the
                        ' customer row goes to the message file.
                        If Reparto = "" Then
                            Messaggio = "Reparto mancante per Ord.WEB N." & RecApp.Fields("IDOrdine").Value & " - Articolo " & CodArticolo
                            PrintLine(fn, Messaggio)
                            FlErrore = True
                        End If

                        ' The price is treated as including tax. TaxableAmount below divides it by
                        ' 1 + Perc/100.
                        SalesPrice = RecDoc.Fields("Price").Value
                        NetPrice = RecDoc.Fields("Price").Value / (1 + Perc / 100) * 1

                        Sconto1 = 0
                        WDiscount = 0
                    Else
                        PesoNetto = 0
                        PesoLordo = 0
                        TaxCode = ""
                        Offset = ""
                        DescrArticolo = ""
                        Perc = 0
                        Reparto = ""
                        SalesPrice = 0
                    End If

                    If Perc <> 0 Then FlTuttiIVA22 = False

                    ' RecDoc must be closed before its next Open, because Open raises an error on
                    ' a recordset that is still open.
                    RecDoc.Close()


                    RecDoc.Open("Select * from MA_SaleDocDetail where SaleDocId = 0", Db, 0, 3)
                    RecDoc.AddNew()
                    ' Line and SubId both take the 1-based position of the item in the staged
                    ' list, ordered by Articolo.
                    RecDoc.Fields("Line").Value = Countprog
                    RecDoc.Fields("LineType").Value = 3538947
                    RecDoc.Fields("Description").Value = DescrArticolo
                    RecDoc.Fields("NoPrint").Value = 0
                    RecDoc.Fields("NoInvoice").Value = 0
                    RecDoc.Fields("Item").Value = CodArticolo
                    RecDoc.Fields("Variant").Value = ""
                    RecDoc.Fields("Drawing").Value = ""
                    RecDoc.Fields("Department").Value = Reparto
                    RecDoc.Fields("UoM").Value = "NR"
                    RecDoc.Fields("Qty").Value = RecApp.Fields("Qta").Value
                    RecDoc.Fields("AdditionalQty1").Value = 0
                    RecDoc.Fields("AdditionalQty2").Value = 0
                    RecDoc.Fields("AdditionalQty3").Value = 0
                    RecDoc.Fields("UnitValue").Value = SalesPrice
                    ' Example: a price of 12.20 with Perc 22 gives 12.20 / 1.22 = 10.00 taxable,
                    ' while TotalAmount keeps the tax-inclusive 12.20 rounded to cents. Both are
                    ' per unit, not multiplied by Qty. TaxableAmount is not rounded. WDiscount is
                    ' always 0 here.
                    RecDoc.Fields("TaxableAmount").Value = (SalesPrice - WDiscount) * 1 / (1 + Perc / 100)
                    RecDoc.Fields("TaxCode").Value = TaxCode
                    RecDoc.Fields("TotalAmount").Value = Math.Round((SalesPrice - WDiscount) * 1, 2, MidpointRounding.AwayFromZero)
                    RecDoc.Fields("Discount1").Value = Sconto1
                    RecDoc.Fields("Discount2").Value = 0
                    If Sconto1 <> 0 Then
                        RecDoc.Fields("DiscountFormula").Value = Sconto1
                    Else
                        RecDoc.Fields("DiscountFormula").Value = ""
                    End If
                    ' WDiscount and Sconto1 are both 0 on every path, so this amount is 0 and
                    ' DiscountFormula is the empty string.
                    RecDoc.Fields("DiscountAmount").Value = Math.Round(WDiscount * RecDoc.Fields("Qty").Value, 3, MidpointRounding.AwayFromZero)
                    RecDoc.Fields("DeliveredQty").Value = 0
                    RecDoc.Fields("InvoicedQty").Value = 0
                    RecDoc.Fields("SaleType").Value = 3670020
                    RecDoc.Fields("NoOfPacks").Value = 0
                    RecDoc.Fields("PacksUoM").Value = "NR"
                    ' Line weight is unit weight times quantity. For example, a net unit weight of
                    ' 0.5 with Qty 4 gives 2, the same amount added to the document's net total.
                    RecDoc.Fields("GrossWeight").Value = PesoLordo * RecDoc.Fields("Qty").Value
                    RecDoc.Fields("NetWeight").Value = PesoNetto * RecDoc.Fields("Qty").Value
                    RecDoc.Fields("GrossVolume").Value = 0
                    RecDoc.Fields("Delivered").Value = 0
                    RecDoc.Fields("Invoiced").Value = 0
                    RecDoc.Fields("SaleDocId").Value = ChiaveDDT
                    RecDoc.Fields("KitNo").Value = 0
                    RecDoc.Fields("KitQty").Value = 0
                    RecDoc.Fields("Job").Value = ""
                    RecDoc.Fields("CostCenter").Value = ""
                    RecDoc.Fields("ProductLine").Value = ""
                    RecDoc.Fields("CommPerc").Value = 0
                    RecDoc.Fields("AreaManagerCommPerc").Value = 0
                    RecDoc.Fields("SalespersonDiscount").Value = 0
                    RecDoc.Fields("CommissionCtg").Value = ""
                    RecDoc.Fields("Offset").Value = Offset
                    RecDoc.Fields("SalespersonComm").Value = 0
                    RecDoc.Fields("SubId").Value = Countprog
                    RecDoc.Fields("StoragePhase1").Value = ""
                    RecDoc.Fields("StoragePhase2").Value = ""
                    RecDoc.Fields("SpecificatorPhase1").Value = ""
                    RecDoc.Fields("SpecificatorPhase2").Value = ""
                    RecDoc.Fields("ExternalLineReference").Value = 0
                    RecDoc.Fields("ReferenceDocId").Value = 0
                    RecDoc.Fields("ReferenceDocNo").Value = ""
                    RecDoc.Fields("Notes").Value = ""
                    RecDoc.Fields("BaseSalesperson").Value = 0
                    RecDoc.Fields("BaseAreaManager").Value = 0
                    RecDoc.Fields("AreaManagerComm").Value = 0
                    RecDoc.Fields("AreaManagerCommCtg").Value = ""
                    RecDoc.Fields("CommPercAuto").Value = 0
                    RecDoc.Fields("AreaManagerCommPercAuto").Value = 1
                    RecDoc.Fields("SalespersonCommAuto").Value = 0
                    RecDoc.Fields("AreaManagerCommAuto").Value = 1
                    RecDoc.Fields("SalespersonCommCtgAuto").Value = 0
                    RecDoc.Fields("AreaManagerCommCtgAuto").Value = 1
                    RecDoc.Fields("PriceList").Value = ""
                    RecDoc.Fields("TBCreated").Value = DataGenDD
                    RecDoc.Fields("TBModified").Value = DataGenDD
                    RecDoc.Update()
                    RecDoc.Close()

                    RecArticoli.MoveNext()
                Loop
                RecArticoli.Close()


                Cliente_Prec = RecApp.Fields("Cliente").Value
                ' Becomes the ShipToAddress of this document's shipping record, written when the
                ' next row starts or after the loop.
                Destinazione_Prec = RecApp.Fields("Destinazione").Value

                FlPrimoOrdine = False

                RecApp.MoveNext()


            Loop


            ' If no customers are staged, the loop never runs and there is no last document to close.
            If Not FlPrimoOrdine Then
                DestReale = Destinazione_Prec


                ' Finishes the last document the same way as inside the loop. Countprog, the
                ' weight totals and ChiaveDDT still hold its values.
                Db.Execute("Update MA_SaleDoc set LastSubId = " & Countprog & " where SaleDocId = " & ChiaveDDT)


                RecDoc.Open("Select * from MA_SaleDocShipping where SaleDocId = 0", Db, 0, 3)
                RecDoc.AddNew()

                RecDoc.Fields("Port").Value = "PF"

                RecDoc.Fields("Shipping").Value = "Vettore"

                RecDoc.Fields("Package").Value = "SC"

                RecDoc.Fields("Appearance").Value = "SCATOLA"

                RecDoc.Fields("NoOfPacks").Value = 1


                RecDoc.Fields("NetWeight").Value = PesoNettoTmp

                RecDoc.Fields("GrossWeight").Value = PesoLordoTmp

                RecDoc.Fields("GrossVolume").Value = 0


                RecDoc.Fields("Carrier1").Value = "SDA"
                RecDoc.Fields("Carrier2").Value = ""
                RecDoc.Fields("Carrier3").Value = ""


                RecDoc.Fields("ShipToAddress").Value = DestReale


                RecDoc.Fields("SaleDocId").Value = ChiaveDDT
                RecDoc.Fields("Transport").Value = "ECO"

                FlRegistroIVA = False
                RecDoc.Fields("NoOfPacksIsAuto").Value = 0
                RecDoc.Fields("NetWeightIsAuto").Value = 1
                RecDoc.Fields("GrossWeightIsAuto").Value = 1
                RecDoc.Fields("GrossVolumeIsAuto").Value = 1
                RecDoc.Fields("PortAuto").Value = 1

                RecDoc.Fields("DepartureDate").Value = Format(Now, "dd/MM/yyyy")
                RecDoc.Fields("DepartureHr").Value = Format(Now, "HH")
                RecDoc.Fields("DepartureMn").Value = Format(Now, "mm")


                RecDoc.Update()
                RecDoc.Close()
            End If

            ' Writes back the last key used. For example, LastId 120 with three customer rows
            ' gives documents 121 to 123 and LastId 123. With no rows, the value written is the
            ' one read.
            Db.Execute("Update MA_IDNumbers set LastId = " & ChiaveDDT & " where CodeType = 3801088")

            RecApp.Close()

            ' The file is closed before commit. A commit that fails still reaches the handler,
            ' which rolls everything back.
            FileClose(fn)

            Db.CommitTrans()
        Catch ex As Exception
            ' The rollback also undoes the LastId update, so a failed run leaves the key counter
            ' where it was. The message file keeps whatever lines were written before the error.
            FileClose(fn)
            Db.RollbackTrans()
            Cursor.Current = Cursors.Default
            MsgBox(ErrorToString, MsgBoxStyle.Critical, "Errore")
            Exit Sub
        End Try

        Cursor.Current = Cursors.Default

        MsgBox("Fine elaborazione")

    End Sub
End Class
