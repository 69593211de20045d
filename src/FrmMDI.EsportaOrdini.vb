' Exports pending web orders into the sales tables reached through Db, in four passes inside one
' transaction on each of Db and DbCreaWEB. The first pass reads the unexported order lines with
' IDProduct = 0, sorted by order. At each new IdOrdine it writes a document header and any notes,
' then one detail row per line, and it finishes each document with a shipping row and its line
' count when the next order starts or the rows run out. The second and third passes create or
' refresh customers and ship-to branches from the rows with IdProduct <> 0. The last pass writes
' the exported lines to Temp.txt, flags them and commits both connections, while an exception in
' the main block rolls both back. Items with no department are logged to Messaggi.txt, which opens
' in Notepad at the end.
Imports MstGrid
Imports Microsoft.Office.Interop.Excel
Imports System.Runtime.InteropServices.Marshal
Imports Chilkat
Imports System.Security.Cryptography

Partial Public Class FrmMDI
    Inherits Form

    ''' <summary>
    ''' Menu handler that runs the whole export in one call. State such as the running weights, the
    ''' carrier flags and the last order id lives in locals, so nothing carries over between runs
    ''' except the MA_IDNumbers counter and the Esportato flags.
    ''' </summary>
    Private Sub EsportaAFattureODDTPerSynolioOCOOPMAGOnetToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles EsportaAFattureODDTPerFeltrinelliOCOOPMAGOnetToolStripMenuItem.Click

        If MsgBox("Si é sicuri di voler avviare la procedura di esportazione dei dati (FATTURE o DDT) verso MAGO.Net?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, "Esportazione dati") = vbNo Then Exit Sub

        Dim mysrl As Integer = 0
        Dim mycoop As Boolean = False

        ' The InputBox text is converted to Integer. Entering 1 sets mycoop, and any other number
        ' leaves it False.
        mysrl = InputBox("Synolio (0) o Coop (1)", "Scelta stampa", 0)

        If mysrl = 1 Then
            mycoop = True

        End If


        Cursor.Current = Cursors.WaitCursor

        Dim rsEsp As New ADODB.Recordset
        Dim rs1 As New ADODB.Recordset
        Dim rs2 As New ADODB.Recordset

        Dim i As String
        Const TotColonne As Integer = 39
        Dim p As Integer
        Dim Paym As String = ""
        Dim FinalDoc As Boolean = True
        Dim BancaAzienda As String = ""
        Dim CodOffset As String = ""
        Dim PrezzoNetto As Double
        Dim Pes_netto As Double = 0
        Dim Pes_lordo As Double = 0
        Dim NetWeight As Double = 0
        Dim GrossWeight As Double = 0
        Dim SC As String = ""
        Dim TaxCode As String = ""
        Dim NumArt As String = ""
        Dim Aliquota As Double
        Dim Banca As String = ""
        Dim Cin2 As String = ""
        Dim Sconto As Double
        Dim ScontoIP As Double = 0
        Dim Listino As Double
        Dim CodArt As String
        Dim CodOff As String = ""
        Dim NrDocInt As Long = 0
        Dim FirstDoc As Boolean = True
        Dim CCl As String = "IMM"
        Dim FileMac As String = ""
        Dim FileDir As String = ""
        Dim Filtro As String
        Dim OutputOrdini As String = Format(Now, "yyyyMMdd_HHmmss") & ".txt"
        Dim fIn As Integer = 1

        Dim Numeratore As Long
        Dim NumeratoreRighe As Integer = 0
        Dim OraOrdine As Date
        Dim tmpCin1 As String = ""
        Dim tmpCin2 As String = ""
        Dim tmpIdOrdine As Long = 0
        Dim SalesPerson As String = ""
        Dim Carriere As Boolean = False
        Dim Espresso As Boolean = False
        Dim Reparto As String = ""


        Dim IsoCustSupp As Long = 7733248
        Dim IsoStato As String
        Dim ErroreDipartimento As Boolean = False

        Dim OutputFile As String = "Messaggi.txt"
        Dim fFile As Integer = 2

        Dim Msg As String

        Try
            FileOpen(fFile, OutputFile, OpenMode.Output)
        Catch ex As Exception
            MsgBox("Impossibile accedere a """ & OutputFile & """", MsgBoxStyle.Critical, "Errore")
            Exit Sub
        End Try

        ' SQL Server style 103 gives dd/mm/yyyy and style 108 gives hh:mm:ss. The two are joined
        ' with a space and converted to the Date OraOrdine.
        rsEsp.Open("SELECT Today=convert(varchar, GETDATE(), 103), Time=convert(varchar, GETDATE(), 108)", Db, 3, 1)

        OraOrdine = rsEsp.Fields("Today").Value & " " & rsEsp.Fields("Time").Value


        rsEsp.Close()

INSDATA:

        ' Cancel returns an empty string, which fails IsDate, so the prompt repeats until a valid
        ' date is typed. The accepted text becomes DocumentDate on every header written in this
        ' run.
        Dim InpBox As String = InputBox("Anno documenti.....", "Importazione ordini", Format(Now, "dd/MM/yyyy"))

        If Not IsDate(InpBox) Then GoTo INSDATA

        ' Client-side cursors apply to every recordset opened on Db from here on.
        Db.CursorLocation = ADODB.CursorLocationEnum.adUseClient
        Db.BeginTrans()
        DbCreaWEB.BeginTrans()
        ' Any error below rolls back both databases, closes both files and shows the error.
        Try

            ' LastId is the last document id used. Each new header takes LastId + 1, LastId + 2
            ' and so on, and the final value is written back only after the first pass, inside the
            ' same transaction.
            rsEsp.Open("Select * from MA_IDNumbers where CodeType = 3801088", Db, 3, 1, 1)

            Numeratore = rsEsp.Fields("LastId").Value

            rsEsp.Close()

            ' Sorting by IdOrdine keeps every line of an order together. The loop relies on this,
            ' because it opens a new header whenever IdOrdine differs from the previous row's.
            rsEsp.Open("Select * from OrdiniWEB where Esportato = 0 and Cancellato = 0 and ClientCode <> '' and IDProduct = 0 order by IdOrdine, Articolo", DbCreaWEB, 3, 1, 1)

            Dim DocTrovati As Boolean

            ' DocTrovati decides whether the last open document is closed after the loop and
            ' whether the counter is saved.
            If Not rsEsp.EOF Then
                DocTrovati = True
            End If


            Dim RubricaCode As String

            Do While Not rsEsp.EOF

                ' Finds the Dta of the order's highest-Id row. OraOrdine becomes that day at
                ' midnight and is reused for the header's OurReference and the lines' TBCreated
                ' and TBModified.
                RSElenco.Open("Select Top 1 Dta from OrdiniWeb where IdOrdine = " & rsEsp.Fields("IdOrdine").Value & " order by Id Desc", DbCreaWEB, 3, 1)
                OraOrdine = Format(RSElenco.Fields("Dta").Value, "dd-MM-yyyy") & " 00:00:00"

                RSElenco.Close()
                RubricaCode = ""

                'Se cambio ordine inserisco la testata
                If rsEsp.Fields("IdOrdine").Value <> tmpIdOrdine Then

                    'Chiudo il precedente documento
                    RubricaCode = tmpCin2

                    ' Nothing is open before the first order, so the close step runs only from the
                    ' second order on. It uses the previous order's line count, weights, carrier
                    ' flags and RubricaCode, which is why it comes before those values are reset
                    ' below.
                    If FirstDoc = False Then
                        Db.Execute("Update MA_SaleDoc set LastSubId = " & NumeratoreRighe & ", SendDocumentsTo = '" & CtrlSQL(RubricaCode) & "' where SaleDocId = " & Numeratore)


                        ' The SaleDocId = 0 filter opens an updatable recordset on the table only
                        ' to AddNew into it. The same pattern is used for the header, notes,
                        ' detail and customer-options inserts.
                        rs1.Open("Select * from MA_SaleDocShipping where SaleDocId = 0", Db, 0, 3)

                        rs1.AddNew()
                        rs1.Fields("Port").Value = "PF"
                        rs1.Fields("Shipping").Value = "Vettore"
                        rs1.Fields("Package").Value = "SC"
                        rs1.Fields("Appearance").Value = ""
                        rs1.Fields("NoOfPacks").Value = 1
                        rs1.Fields("NetWeight").Value = Pes_netto
                        rs1.Fields("GrossWeight").Value = Pes_lordo
                        rs1.Fields("GrossVolume").Value = 0
                        ' Carriere and Espresso were set when this document's header was opened.
                        ' They are cleared here so the next document starts from TNT and ECO.
                        If Carriere Then
                            rs1.Fields("Carrier1").Value = "MI08"
                        Else
                            rs1.Fields("Carrier1").Value = "TNT"
                        End If
                        Carriere = False
                        rs1.Fields("Carrier2").Value = ""
                        rs1.Fields("Carrier3").Value = ""
                        rs1.Fields("ShipToAddress").Value = RubricaCode
                        rs1.Fields("SaleDocId").Value = Numeratore

                        rs1.Fields("Transport").Value = "ECO"

                        ' Express shipping overrides both fields. Transport becomes EXP and
                        ' Carrier1 becomes MI08 even when no call before delivery was asked for.
                        If Espresso = True Then
                            rs1.Fields("Transport").Value = "EXP"
                            rs1.Fields("Carrier1").Value = "MI08"
                        End If

                        Espresso = False

                        rs1.Fields("NoOfPacksIsAuto").Value = 0
                        rs1.Fields("NetWeightIsAuto").Value = 1
                        rs1.Fields("GrossWeightIsAuto").Value = 1
                        rs1.Fields("GrossVolumeIsAuto").Value = 1
                        rs1.Fields("PortAuto").Value = 1

                        rs1.Update()

                        rs1.Close()

                    End If

                    'Apro un nuovo documento
                    FinalDoc = True

                    ' The weight totals restart for the new document. They grow with each of its
                    ' lines and are written out when it is closed.
                    Pes_netto = 0
                    Pes_lordo = 0

                    BancaAzienda = ""

                    ' Maps the web payment method, compared in upper case, to a payment code. An
                    ' unknown method gives an empty Payment.
                    Select Case UCase(rsEsp.Fields("MetodoPagam").Value)
                        Case "PAYPAL", "PAY PAL"
                            Paym = "PAYPAL"
                            CCl = "ACC"
                        Case "CARTA DI CREDITO"
                            Paym = "CC"
                            CCl = "ACC"
                        Case "CONTRASSEGNO"
                            Paym = "0004"
                            CCl = "IMM"
                        Case "BONIFICO BANCARIO"
                            Paym = "BB"
                            CCl = "ACC"
                        Case "BB90"
                            Paym = "BB90"
                            CCl = "ACC"
                        Case Else
                            Paym = ""
                            CCl = "ACC"
                    End Select

                    'Cerco il modo pagamento e la banca di appoggio del cliente
                    If Mid(rsEsp.Fields("ClientCode").Value, 3, 2) = "LB" Or Mid(rsEsp.Fields("ClientCode").Value, 3, 2) = "ER" Then
                        rs1.Open("Select Payment, CustSuppBank from MA_CustSupp where CustSuppType = 3211264 and CustSupp = '" & Replace(rsEsp.Fields("ClientCode").Value & "", "'", "''") & "'", Db, 3, 1)
                        If Not rs1.EOF Then
                            Paym = rs1.Fields("Payment").Value
                            If Not IsDBNull(rs1.Fields("CustSuppBank").Value) Then
                                BancaAzienda = rs1.Fields("CustSuppBank").Value
                            End If
                            If Paym = "0004" Then CCl = "IMM"

                        End If
                        rs1.Close()
                    End If

                    ' Order 1009901 gets the fixed reference "Ord.WEB N.CD01". Every other order
                    ' gets "Ord.WEB N." followed by its IdOrdine.
                    If rsEsp.Fields("IDOrdine").Value <> 1009901 Then
                        CodOff = "Ord.WEB N." & rsEsp.Fields("IDOrdine").Value
                    Else
                        CodOff = "Ord.WEB N.CD01"
                    End If

                    Cin2 = ""
                    ' Builds the note text. Both flags give "Telefonare prima della consegna-
                    ' Spedizione espressa", and only express gives "- Spedizione espressa". Each
                    ' flag also sets the carrier choice used at close.
                    If rsEsp.Fields("CallBeforeDelivery").Value <> 0 Then
                        Cin2 = "Telefonare prima della consegna"
                        Carriere = True
                    End If

                    If rsEsp.Fields("SpeseCorriereEspresso").Value <> 0 Then
                        Cin2 = Cin2 & "- Spedizione espressa"
                        Espresso = True
                    End If


                    Cin2 = Mid(Cin2, 1, 251)

                    'Creo Testata
                    rs1.Open("Select * from MA_SaleDoc where SaleDocId = 0", Db, 0, 3)

                    ' The document id is incremented before AddNew, and the line counter restarts,
                    ' so line numbers run 1..n within each document.
                    Numeratore = Numeratore + 1
                    NumeratoreRighe = 0

                    NrDocInt = NrDocInt + 1

                    rs1.AddNew()
                    rs1.Fields("DocumentDate").Value = InpBox

                    rs1.Fields("CustSupp").Value = rsEsp.Fields("ClientCode").Value
                    rs1.Fields("OurReference").Value = Mid(OraOrdine, 1, 10)
                    rs1.Fields("YourReference").Value = CodOff
                    rs1.Fields("Payment").Value = Paym
                    rs1.Fields("CustomerBank").Value = BancaAzienda
                    rs1.Fields("PaymentAddress").Value = ""
                    rs1.Fields("SaleDocId").Value = Numeratore
                    rs1.Fields("CustSuppType").Value = "3211264"
                    rs1.Fields("Language").Value = ""
                    rs1.Fields("InstallmStartDate").Value = "31/12/1799"
                    rs1.Fields("InstallmStartDateIsAuto").Value = 1
                    rs1.Fields("PriceList").Value = ""
                    rs1.Fields("PostingDate").Value = "31/12/1799"
                    rs1.Fields("NetOfTax").Value = 0
                    rs1.Fields("Summarized").Value = 0
                    rs1.Fields("InvoiceFollows").Value = 0
                    rs1.Fields("Printed").Value = 0
                    rs1.Fields("SentByEMail").Value = 0
                    rs1.Fields("InvoicingAccTpl").Value = ""
                    rs1.Fields("Currency").Value = "EUR"
                    rs1.Fields("FixingDate").Value = "31/12/1799"
                    rs1.Fields("FixingIsManual").Value = 0
                    rs1.Fields("Fixing").Value = 0
                    rs1.Fields("Area").Value = ""
                    ' Fields set twice before Update keep the later value. PriceList ends as 1,
                    ' InvoicingAccTpl as FE-ABB, and InvoiceFollows as 1 at a later line.
                    rs1.Fields("PriceList").Value = 1
                    rs1.Fields("CompanyBank").Value = ""
                    rs1.Fields("DocumentType").Value = "3407873"
                    rs1.Fields("AccTpl").Value = "FE-ABB"
                    rs1.Fields("TaxJournal").Value = "VEN4"
                    rs1.Fields("InvRsn").Value = "VEN02"
                    rs1.Fields("StubBook").Value = "PR02"
                    rs1.Fields("InvoicingAccTpl").Value = "FE-ABB"
                    rs1.Fields("InvoicingTaxJournal").Value = "VEN4"

                    'Controllo se stato UE
                    rs2.Open("Select * from MA_ISOCountryCodes where Description = '" & Replace(rsEsp.Fields("Nazione").Value & "", "'", "''") & "'", Db, 3, 1)
                    If Not rs2.EOF Then
                        If rs2.Fields("EUCountry").Value = 1 Then
                            rs1.Fields("AccTpl").Value = "FECEE"
                        End If
                    End If
                    rs2.Close()

                    If rs1.Fields("AccTpl").Value = "FECEE" Then
                        rs1.Fields("TaxJournal").Value = "VENCEE"
                    End If

                    rs1.Fields("StoragePhase1").Value = "MAGA"
                    rs1.Fields("SpecificatorPhase1").Value = ""
                    rs1.Fields("StoragePhase2").Value = ""
                    rs1.Fields("SpecificatorPhase2").Value = ""

                    rs1.Fields("Delivered").Value = 0
                    rs1.Fields("Printed").Value = 0
                    rs1.Fields("SentByEMail").Value = 0
                    rs1.Fields("SaleDocId").Value = Numeratore
                    rs1.Fields("Job").Value = ""
                    rs1.Fields("CostCenter").Value = ""
                    rs1.Fields("ProductLine").Value = ""
                    rs1.Fields("CompanyCA").Value = ""
                    rs1.Fields("Presentation").Value = 1376256
                    rs1.Fields("LastSubId").Value = 0
                    rs1.Fields("InvoicingCustomer").Value = rsEsp.Fields("ClientCode").Value
                    ' The header's ship-to comes from this row's RubricaCode. SendDocumentsTo is
                    ' filled only when the document is closed.
                    rs1.Fields("ShipToAddress").Value = rsEsp.Fields("RubricaCode").Value
                    rs1.Fields("BankAuthorization").Value = ""
                    rs1.Fields("InvoiceFollows").Value = 1
                    rs1.Fields("InstallmStartDateIsAuto").Value = 1
                    rs1.Fields("SalespersonCommTot").Value = 0
                    rs1.Fields("AreaManagerCommTot").Value = 0
                    rs1.Fields("BaseSalesperson").Value = 0
                    rs1.Fields("BaseAreaManager").Value = 0
                    rs1.Fields("SalespersonCommPerc").Value = 0
                    rs1.Fields("AreaManagerCommPerc").Value = 0
                    rs1.Fields("SalespersonCommAuto").Value = 0
                    rs1.Fields("AreaManagerCommAuto").Value = 0
                    rs1.Fields("SalespersonCommPercAuto").Value = 0
                    rs1.Fields("AreaManagerCommPercAuto").Value = 0
                    rs1.Fields("SalespersonPolicy").Value = ""
                    rs1.Fields("AreaManagerPolicy").Value = ""
                    rs1.Fields("CustSuppType").Value = 3211264
                    rs1.Fields("Specificator1Type").Value = 6750211
                    rs1.Fields("Specificator2Type").Value = 6750211
                    rs1.Fields("ShippingReason").Value = ""
                    rs1.Fields("TBCreated").Value = Format(Now, "dd/MM/yyyy")
                    rs1.Fields("TBModified").Value = Format(Now, "dd/MM/yyyy")

                    rs1.Update()

                    rs1.Close()

                    'Traccio le note
                    If Cin2 <> "" Then
                        ' A notes row is written only when a call-before-delivery or express flag
                        ' produced text.
                        rs1.Open("Select * from MA_SaleDocNotes where SaleDocId = 0", Db, 0, 3)
                        rs1.AddNew()
                        rs1.Fields("Notes").Value = Cin2
                        rs1.Fields("SaleDocId").Value = Numeratore
                        rs1.Update()
                        rs1.Close()
                    End If

                End If

                'Inserisco righe di dettaglio
                'Inserisco la riga trovata

                NumeratoreRighe = NumeratoreRighe + 1

                ' Spaces are removed from the item code before the lookup, so "AB 123" is searched
                ' as "AB123".
                NumArt = Replace(rsEsp.Fields("Articolo").Value, " ", "", 1)

                ' If the item is not found, TaxCode, CodOffset, CodArt, Aliquota, the weights and
                ' Reparto are emptied, and the weight totals are not increased.
                rs1.Open("Select MA_Items.TaxCode, MA_Items.Description, SaleOffSet, Perc, NetWeight, GrossWeight, DepartMent from (MA_Items left join MA_TaxCodes on MA_Items.TaxCode = MA_TaxCodes.TaxCode) left join MA_ItemsGoodsData on MA_Items.Item = MA_ItemsGoodsData.Item where MA_Items.Item ='" & Replace(NumArt, "'", "''") & "'", Db, 3, 1)

                If Not rs1.EOF Then
                    ' Weights are per unit in the item data and are multiplied by the ordered
                    ' quantity. Two units of an item weighing 0.5 add 1.0 to the document total.
                    Pes_netto = Pes_netto + rs1.Fields("NetWeight").Value * rsEsp.Fields("Qty").Value
                    Pes_lordo = Pes_lordo + rs1.Fields("GrossWeight").Value * rsEsp.Fields("Qty").Value
                    NetWeight = rs1.Fields("NetWeight").Value
                    GrossWeight = rs1.Fields("GrossWeight").Value
                    TaxCode = rs1.Fields("TaxCode").Value
                    ' For San Marino, tax code ES74 is swapped for ES71 before it is stored on the
                    ' line.
                    If TaxCode = "ES74" And rsEsp.Fields("Nazione").Value = "SAN MARINO" Then
                        TaxCode = "ES71"
                    End If
                    CodOffset = rs1.Fields("SaleOffSet").Value
                    CodArt = rs1.Fields("Description").Value
                    ' Offsets beginning 4004 are moved to 4006, so 40040002 becomes 40060002. That
                    ' result then matches the 30% discount rule below, and 28190004 becomes
                    ' 28190006.
                    If Mid(CodOffset, 1, 4) = "4004" Then CodOffset = "4006" & Mid(CodOffset, 5)
                    If Mid(CodOffset, 1, 8) = "28190004" Then CodOffset = "28190006"
                    Aliquota = rs1.Fields("Perc").Value


                    Reparto = rs1.Fields("DepartMent").Value

                    ' A blank department does not stop the export. The line is still written with
                    ' an empty Department, the case is logged, and ErroreDipartimento later opens
                    ' the log.
                    If Reparto = "" Then
                        Msg = "Reparto mancante per Ord.WEB N." & rsEsp.Fields("IDOrdine").Value & " - Articolo " & NumArt
                        PrintLine(fFile, Msg)
                        ErroreDipartimento = True
                    End If

                Else
                    NetWeight = 0
                    GrossWeight = 0
                    TaxCode = ""
                    CodOffset = ""
                    CodArt = ""
                    Aliquota = 0
                    Reparto = ""
                End If

                If Aliquota <> 0 Then FinalDoc = False

                rs1.Close()

                ' Listino is treated as a price including tax, because each taxable value below
                ' divides by 1 + Aliquota/100.
                Listino = rsEsp.Fields("Listino").Value
                PrezzoNetto = (rsEsp.Fields("Listino").Value / (1 + Aliquota / 100)) * rsEsp.Fields("Qty").Value

                Sconto = rsEsp.Fields("Sconto").Value

                ' Descriptions containing "CALENDARIO" in any case, and the listed offsets, always
                ' get a 30% discount that replaces the web order's discount.
                If InStr(UCase(CodArt), "CALENDARIO") <> 0 Then
                    Sconto = 30
                End If

                If CodOffset = "40060001" Or CodOffset = "40060002" Or CodOffset = "40060003" Or CodOffset = "40060003" Then
                    Sconto = 30
                End If

                ' The discount per unit is rounded to 3 decimals. For Listino 10 and Sconto 30,
                ' ScontoIP is 3.000.
                ScontoIP = Math.Round(Listino * (Sconto / 100), 3, MidpointRounding.AwayFromZero)

                rs1.Open("Select * from MA_SaleDocDetail where SaleDocId = 0", Db, 0, 3)

                rs1.AddNew()
                rs1.Fields("Line").Value = NumeratoreRighe
                rs1.Fields("LineType").Value = 3538947
                ' The item description and the Bundle text are joined, cut to 128 characters and
                ' trimmed. An unknown item gives only the Bundle text.
                rs1.Fields("Description").Value = Trim(Mid(CodArt & " " & rsEsp.Fields("Bundle").Value, 1, 128))
                rs1.Fields("NoPrint").Value = 0
                rs1.Fields("NoInvoice").Value = 0
                rs1.Fields("Item").Value = NumArt
                rs1.Fields("Variant").Value = ""
                rs1.Fields("Drawing").Value = ""
                rs1.Fields("Department").Value = Reparto
                rs1.Fields("UoM").Value = "NR"
                rs1.Fields("Qty").Value = rsEsp.Fields("Qty").Value
                rs1.Fields("AdditionalQty1").Value = 0
                rs1.Fields("AdditionalQty2").Value = 0
                rs1.Fields("AdditionalQty3").Value = 0
                rs1.Fields("UnitValue").Value = Listino
                ' With Listino 10, ScontoIP 3, Qty 2 and Aliquota 22, this gives TaxableAmount 14
                ' / 1.22 ≈ 11.475, unrounded. TotalAmount below is 14.00 and DiscountAmount is
                ' 6.000.
                rs1.Fields("TaxableAmount").Value = ((Listino - ScontoIP) * rsEsp.Fields("Qty").Value) / (1 + Aliquota / 100)

                rs1.Fields("TaxCode").Value = TaxCode
                rs1.Fields("TotalAmount").Value = Math.Round((Listino - ScontoIP) * rsEsp.Fields("Qty").Value, 2, MidpointRounding.AwayFromZero)
                rs1.Fields("Discount1").Value = Sconto

                rs1.Fields("Discount2").Value = 0

                If Sconto <> 0 Then
                    ' DiscountFormula holds the percentage itself, such as 30, or an empty string
                    ' when there is no discount.
                    rs1.Fields("DiscountFormula").Value = Sconto
                Else
                    rs1.Fields("DiscountFormula").Value = ""
                End If

                rs1.Fields("DiscountAmount").Value = Math.Round(ScontoIP * rsEsp.Fields("Qty").Value, 3, MidpointRounding.AwayFromZero)
                rs1.Fields("DeliveredQty").Value = 0
                rs1.Fields("InvoicedQty").Value = 0
                rs1.Fields("SaleType").Value = 3670020
                rs1.Fields("NoOfPacks").Value = 0
                rs1.Fields("PacksUoM").Value = "NR"
                rs1.Fields("GrossWeight").Value = GrossWeight * rsEsp.Fields("Qty").Value
                rs1.Fields("NetWeight").Value = NetWeight * rsEsp.Fields("Qty").Value
                rs1.Fields("GrossVolume").Value = 0
                rs1.Fields("Delivered").Value = 0
                rs1.Fields("Invoiced").Value = 0
                rs1.Fields("SaleDocId").Value = Numeratore
                rs1.Fields("KitNo").Value = 0
                rs1.Fields("KitQty").Value = 0
                rs1.Fields("Job").Value = ""
                rs1.Fields("CostCenter").Value = ""
                rs1.Fields("ProductLine").Value = ""
                rs1.Fields("CommPerc").Value = 0
                rs1.Fields("AreaManagerCommPerc").Value = 0
                rs1.Fields("SalespersonDiscount").Value = 0
                rs1.Fields("CommissionCtg").Value = ""
                rs1.Fields("Offset").Value = CodOffset
                rs1.Fields("SalespersonComm").Value = 0
                ' SubId equals Line. The header's LastSubId is later set to the final counter,
                ' which is the number of lines in the document.
                rs1.Fields("SubId").Value = NumeratoreRighe
                rs1.Fields("StoragePhase1").Value = ""
                rs1.Fields("StoragePhase2").Value = ""
                rs1.Fields("SpecificatorPhase1").Value = ""
                rs1.Fields("SpecificatorPhase2").Value = ""
                rs1.Fields("ExternalLineReference").Value = 0
                rs1.Fields("ReferenceDocId").Value = 0
                rs1.Fields("ReferenceDocNo").Value = ""
                rs1.Fields("Notes").Value = rsEsp.Fields("Note").Value
                rs1.Fields("BaseSalesperson").Value = 0
                rs1.Fields("BaseAreaManager").Value = 0
                rs1.Fields("AreaManagerComm").Value = 0
                rs1.Fields("AreaManagerCommCtg").Value = ""
                rs1.Fields("CommPercAuto").Value = 0
                rs1.Fields("AreaManagerCommPercAuto").Value = 1
                rs1.Fields("SalespersonCommAuto").Value = 0
                rs1.Fields("AreaManagerCommAuto").Value = 1
                rs1.Fields("SalespersonCommCtgAuto").Value = 0
                rs1.Fields("AreaManagerCommCtgAuto").Value = 1
                rs1.Fields("PriceList").Value = ""
                rs1.Fields("TBCreated").Value = OraOrdine
                rs1.Fields("TBModified").Value = OraOrdine
                ' ExternalIdNo takes the note text from its 10th character on.
                rs1.Fields("ExternalIdNo").Value = Mid(rsEsp.Fields("Note").Value, 10)

                rs1.Update()

                rs1.Close()

                If TaxCode = "ES74" And rsEsp.Fields("Nazione").Value = "SAN MARINO" Then
                    TaxCode = "ES71"
                End If

                'Ultimi dati utilizzati
                tmpCin1 = rsEsp.Fields("ClientCode").Value
                ' These values let the close step, which runs at the next order change or after
                ' the loop, finish this order's document. tmpIdOrdine starts at 0, so the first
                ' row opens a header unless its IdOrdine is 0.
                tmpCin2 = rsEsp.Fields("RubricaCode").Value
                tmpIdOrdine = rsEsp.Fields("Idordine").Value

                FirstDoc = False
                rsEsp.MoveNext()

            Loop

            ' This closes the last document in the same way as the in-loop close, then saves the
            ' counter. With no pending rows, neither MA_SaleDoc nor MA_IDNumbers is touched.
            If DocTrovati Then

                RubricaCode = tmpCin2

                rs1.Open("Select * from MA_SaleDocShipping where SaleDocId = 0", Db, 0, 3)

                rs1.AddNew()
                rs1.Fields("Port").Value = "PF"
                rs1.Fields("Shipping").Value = "Vettore"
                rs1.Fields("Package").Value = "SC"
                rs1.Fields("Appearance").Value = ""
                rs1.Fields("NoOfPacks").Value = 1
                rs1.Fields("NetWeight").Value = Pes_netto
                rs1.Fields("GrossWeight").Value = Pes_lordo
                rs1.Fields("GrossVolume").Value = 0
                If Carriere Then
                    rs1.Fields("Carrier1").Value = "MI08"
                Else
                    rs1.Fields("Carrier1").Value = "TNT"
                End If
                Carriere = False

                rs1.Fields("Carrier2").Value = ""
                rs1.Fields("Carrier3").Value = ""
                rs1.Fields("ShipToAddress").Value = RubricaCode
                rs1.Fields("SaleDocId").Value = Numeratore
                rs1.Fields("Transport").Value = "ECO"

                If Espresso Then
                    rs1.Fields("Transport").Value = "EXP"
                    rs1.Fields("Carrier1").Value = "MI08"
                End If

                Espresso = False

                rs1.Fields("NoOfPacksIsAuto").Value = 0
                rs1.Fields("NetWeightIsAuto").Value = 1
                rs1.Fields("GrossWeightIsAuto").Value = 1
                rs1.Fields("GrossVolumeIsAuto").Value = 1
                rs1.Fields("PortAuto").Value = 1
                rs1.Update()
                rs1.Close()

                Db.Execute("Update MA_SaleDoc set LastSubId = " & NumeratoreRighe & ", SendDocumentsTo = '" & Replace(RubricaCode, "'", "''") & "' where SaleDocId = " & Numeratore)

                Db.Execute("Update MA_IDNumbers set LastId = " & Numeratore & " where CodeType = 3801088")

            End If

            rsEsp.Close()

            Dim CodCliente As String = ""

            ' Customer data comes from the rows with IdProduct <> 0. GROUP BY gives one row per
            ' distinct order and customer data, so a customer appearing in two orders is processed
            ' twice and the second pass overwrites the first.
            Filtro = "SELECT IdOrdine, ClientCode, Nome, Cognome, RagioneSociale, IVA, CF, Indirizzo, CAP, Localita, Provincia, EMail, Telefono, Cellulare, Mastro, PrefissoCellulare, NumeroCellulare, MetodoPagam, Nazione FROM  OrdiniWEB  WHERE Esportato = 0 and Cancellato = 0 and ClientCode <> '' and IdProduct <> 0 "
            Filtro &= " GROUP BY IdOrdine, ClientCode, Nome, Cognome, RagioneSociale, IVA, CF, Indirizzo, CAP, Localita, Provincia, EMail, Telefono, Cellulare, Mastro, PrefissoCellulare, NumeroCellulare, MetodoPagam, Nazione "

            rsEsp.Open(Filtro, DbCreaWEB, 0, 3)

            Do While Not rsEsp.EOF

                CodCliente = rsEsp.Fields("ClientCode").Value

                ' The keyset cursor with optimistic locking lets the same recordset either edit
                ' the existing customer or AddNew one. The fields set after the If apply in both
                ' cases.
                rs1.Open("Select * from MA_CustSupp where CustSuppType = 3211264 and CustSupp = '" & Replace(CodCliente, "'", "''") & "'", Db, 1, 3)

                If rs1.EOF Then

                    rs1.AddNew()

                    rs1.Fields("CustSuppType").Value = 3211264
                    rs1.Fields("CustSupp").Value = rsEsp.Fields("ClientCode").Value
                    rs1.Fields("Country").Value = "ITALIA"
                    rs1.Fields("ISOCountryCode").Value = "IT"
                    rs1.Fields("PriceList").Value = "1"

                    ' This mapping has no BB90 case, so BB90 gives an empty Payment for a new
                    ' customer.
                    Select Case UCase(rsEsp.Fields("MetodoPagam").Value)
                        Case "PAYPAL", "PAY PAL"
                            Paym = "PAYPAL"
                        Case "CARTA DI CREDITO"
                            Paym = "CC"
                        Case "CONTRASSEGNO"
                            Paym = "0004"
                        Case "BONIFICO BANCARIO"
                            Paym = "BB"
                        Case Else
                            Paym = ""
                    End Select

                    rs1.Fields("Payment").Value = Paym

                    ' The customer-options row is written only for new customers and is saved
                    ' before the customer row itself, whose AddNew stays pending until the Update
                    ' below.
                    rs2.Open("Select * from MA_CustSuppCustomerOptions where Customer = ''", Db, 0, 3)
                    rs2.AddNew()

                    rs2.Fields("CustSuppType").Value = "3211264"
                    rs2.Fields("Customer").Value = rsEsp.Fields("ClientCode").Value

                    ' When Mastro has LB or ER as its characters 3 and 4, the category is
                    ' characters 3 and 4 of ClientCode. Otherwise it is VC.
                    Select Case Mid(rsEsp.Fields("Mastro").Value, 3, 2)
                        Case "LB", "ER"
                            rs2.Fields("Category").Value = Mid(rsEsp.Fields("ClientCode").Value, 3, 2)
                        Case Else
                            rs2.Fields("Category").Value = "VC"
                    End Select


                    rs2.Fields("CommissionCtg").Value = ""
                    rs2.Fields("Area").Value = ""
                    rs2.Fields("Salesperson").Value = ""
                    rs2.Fields("AreaManager").Value = ""
                    rs2.Fields("IsAPrivatePerson").Value = "0"
                    rs2.Fields("SuspendedTax").Value = "0"
                    rs2.Fields("ExemptFromTax").Value = "0"
                    rs2.Fields("TaxCode").Value = ""
                    rs2.Fields("GoodsOffset").Value = ""
                    rs2.Fields("ServicesOffset").Value = ""
                    rs2.Fields("Blocked").Value = "0"
                    rs2.Fields("OpenedAdmCases").Value = "0"
                    rs2.Fields("OpenedAdmCasesAmount").Value = 0
                    rs2.Fields("DebitFreeSamplesTaxAmount").Value = 3276801

                    rs2.Fields("Port").Value = "PF"
                    rs2.Fields("Carrier1").Value = "TNT"
                    rs2.Fields("Carrier2").Value = ""
                    rs2.Fields("Carrier3").Value = ""
                    rs2.Fields("MaxOrderValue").Value = 0
                    rs2.Fields("MaxOrderedValue").Value = 0
                    rs2.Fields("MaximumCredit").Value = 0

                    rs2.Fields("LastDocNo").Value = "0"
                    rs2.Fields("LastDocDate").Value = "31/12/1799"
                    rs2.Fields("LastDocTotal").Value = 0
                    rs2.Fields("LastPaymentTerm").Value = ""
                    rs2.Fields("DeclarationOfIntentNo").Value = "0"
                    rs2.Fields("DeclarationOfIntentDate").Value = "31/12/1799"
                    rs2.Fields("DeclarationOfIntentOurNo").Value = 0

                    rs2.Fields("InvoicingGroup").Value = ""
                    rs2.Fields("FreeOfChargeLevel").Value = 0
                    rs2.Fields("CashOnDeliveryLevel").Value = 0
                    rs2.Fields("NoCarrierCharges").Value = "0"
                    rs2.Fields("PackCharges").Value = 0
                    rs2.Fields("ShippingCharges").Value = 0
                    rs2.Fields("ChargesPercOnTotAmt").Value = 0
                    rs2.Fields("ShowPricesOnDN").Value = "0"
                    rs2.Fields("OneInvoicePerDN").Value = "0"
                    rs2.Fields("GroupItems").Value = "0"
                    rs2.Fields("GroupBills").Value = "0"
                    rs2.Fields("Package").Value = "SC"
                    rs2.Fields("Transport").Value = ""
                    rs2.Fields("ReferencesPrintType").Value = 524291
                    rs2.Fields("CashOrderCharges").Value = 0
                    rs2.Fields("DebitStampCharges").Value = "0"
                    rs2.Fields("DebitCollectionCharges").Value = "0"
                    rs2.Fields("GroupOrders").Value = "0"

                    rs2.Fields("LotSelection").Value = 8454147
                    rs2.Fields("LotOverbook").Value = "0"
                    rs2.Fields("GroupCostAccounting").Value = "0"
                    rs2.Fields("ReqForPymtThreshold").Value = 0
                    rs2.Fields("ReqForPymtLastLevel").Value = 0
                    rs2.Fields("ReqForPymtLastDate").Value = "31/12/1799"
                    rs2.Fields("NoOfMaxLevelReqForPymt").Value = 0
                    rs2.Fields("UseReqForPymt").Value = "0"
                    rs2.Fields("NoPrintDueDate").Value = "1"
                    rs2.Fields("Priority").Value = 0
                    rs2.Fields("Variant").Value = ""
                    rs2.Fields("OneInvoicePerOrder").Value = "0"
                    rs2.Fields("Shipping").Value = "Vettore"

                    rs2.Update()

                    rs2.Close()

                End If


                ' Uses the company name when given. Otherwise it uses surname and first name,
                ' separated by a space.
                If rsEsp.Fields("RagioneSociale").Value <> "" Then
                    rs1.Fields("CompanyName").Value = rsEsp.Fields("RagioneSociale").Value
                Else
                    rs1.Fields("CompanyName").Value = rsEsp.Fields("Cognome").Value & " " & rsEsp.Fields("Nome").Value
                End If

                rs1.Fields("TaxIdNumber").Value = Mid(rsEsp.Fields("IVA").Value, 1, 11)
                rs1.Fields("FiscalCode").Value = rsEsp.Fields("CF").Value
                rs1.Fields("Account").Value = rsEsp.Fields("Mastro").Value
                ' Account 07EE is stored as 07ES, and any other Mastro value is copied as it is.
                If rs1.Fields("Account").Value = "07EE" Then
                    rs1.Fields("Account").Value = "07ES"
                End If
                rs1.Fields("Address").Value = rsEsp.Fields("Indirizzo").Value
                rs1.Fields("ZIPCode").Value = rsEsp.Fields("CAP").Value
                rs1.Fields("City").Value = Mid(rsEsp.Fields("Localita").Value, 1, 32)
                rs1.Fields("County").Value = Mid(rsEsp.Fields("Provincia").Value, 1, 3)
                rs1.Fields("Telephone1").Value = rsEsp.Fields("Telefono").Value
                rs1.Fields("Telephone2").Value = rsEsp.Fields("PrefissoCellulare").Value
                rs1.Fields("Telex").Value = rsEsp.Fields("NumeroCellulare").Value
                rs1.Fields("EMail").Value = rsEsp.Fields("EMail").Value

                ' The sending types are set only when an e-mail is present. With an empty e-mail,
                ' a new row keeps its defaults and an existing row keeps its old values.
                If rsEsp.Fields("EMail").Value <> "" Then
                    rs1.Fields("DocumentSendingType").Value = 11337729
                    rs1.Fields("MailSendingType").Value = 12451841
                End If

                rs1.Fields("WorkingTime").Value = rsEsp.Fields("PrefissoCellulare").Value
                rs1.Fields("ContactPerson").Value = rsEsp.Fields("NumeroCellulare").Value
                rs1.Fields("Disabled").Value = "0"
                rs1.Fields("InTaxLists").Value = "1"

                ' The mobile number of the last customer row read; the branch pass takes each order's
                ' own customer mobile from its query.
                FileMac = rsEsp.Fields("NumeroCellulare").Value
                FileDir = rsEsp.Fields("EMail").Value

                rs2.Open("Select * from MA_ISOCountryCodes where Description = '" & Replace(rsEsp.Fields("Nazione").Value & "", "'", "''") & "'", Db, 3, 1)

                ' An unknown country aborts the whole run. The pending customer edit is cancelled,
                ' the log is closed, and both transactions are rolled back, discarding the
                ' documents written in the first pass.
                If rs2.EOF Then
                    IsoStato = rsEsp.Fields("Nazione").Value
                    rs2.Close()
                    rs1.CancelUpdate()
                    rs1.Close()
                    rsEsp.Close()
                    FileClose(fFile)
                    Db.RollbackTrans()
                    DbCreaWEB.RollbackTrans()
                    MsgBox("Attenzione, manca ISO Stato per " & IsoStato)
                    Exit Sub
                End If

                rs1.Fields("Country").Value = rs2.Fields("Description").Value
                rs1.Fields("ISOCountryCode").Value = rs2.Fields("ISOCountryCode").Value
                Banca = rs2.Fields("ISOCountryCode").Value
                ' The kind is reset for each customer. IT gives 7733248, another EU country gives
                ' 7733249, and a row with EUCountry = 0 gives 7733250. Foreign customers also get
                ' the ISO code in County in place of the province.
                IsoCustSupp = 7733248
                If Banca <> "IT" Then
                    IsoCustSupp = 7733249
                    If rs2.Fields("EUCountry").Value = 0 Then IsoCustSupp = 7733250
                    rs1.Fields("County").Value = Banca
                End If
                rs1.Fields("CustSuppKind").Value = IsoCustSupp
                rs2.Close()

                rs1.Update()
                rs1.Close()
                rsEsp.MoveNext()

            Loop

            rsEsp.Close()

            ' Only rows with a RubricaCode produce a branch, one per distinct combination of
            ' client, branch code and destination data.
            Filtro = "SELECT IdOrdine, ClientCode, RubricaCode, NomeDest, CognomeDest, IndirizzoDest, CAPDest, LocalitaDest, ProvinciaDest, EMailDest, TelefonoDest, CellulareDest, Presso, EMail, NumeroCellulare FROM  OrdiniWEB  WHERE Esportato = 0 and Cancellato = 0 and ClientCode <> '' and RubricaCode <> '' and IdProduct <> 0 "
            Filtro &= " GROUP BY IdOrdine, ClientCode, RubricaCode, NomeDest, CognomeDest, IndirizzoDest, CAPDest, LocalitaDest, ProvinciaDest, EMailDest, TelefonoDest, CellulareDest, Presso, EMail, NumeroCellulare"

            rsEsp.Open(Filtro, DbCreaWEB, 0, 3)

            Do While Not rsEsp.EOF

                ' As with customers, the branch is edited in place when found or added when
                ' missing, and the address fields are overwritten either way.
                rs1.Open("Select * from MA_CustSuppBranches where CustSuppType = 3211264 and CustSupp = '" & Replace(rsEsp.Fields("ClientCode").Value & "", "'", "''") & "' and Branch = '" & Replace(rsEsp.Fields("RubricaCode").Value & "", "'", "''") & "'", Db, 1, 3)


                If rs1.EOF Then

                    rs1.AddNew()
                    rs1.Fields("CustSuppType").Value = 3211264
                    rs1.Fields("CustSupp").Value = rsEsp.Fields("ClientCode").Value
                    rs1.Fields("Branch").Value = rsEsp.Fields("RubricaCode").Value

                End If

                ' Gives "Surname Name", plus " C/O " and the Presso text when that is not empty,
                ' cut to 64 characters.
                SC = rsEsp.Fields("CognomeDest").Value & " " & rsEsp.Fields("NomeDest").Value
                If rsEsp.Fields("Presso").Value <> "" Then SC = SC & " C/O " & rsEsp.Fields("Presso").Value

                rs1.Fields("CompanyName").Value = Mid(SC, 1, 64)
                rs1.Fields("Address").Value = rsEsp.Fields("IndirizzoDest").Value
                rs1.Fields("ZipCode").Value = rsEsp.Fields("CAPDest").Value
                rs1.Fields("City").Value = Mid(rsEsp.Fields("LocalitaDest").Value, 1, 32)
                rs1.Fields("County").Value = Mid(rsEsp.Fields("ProvinciaDest").Value, 1, 3)

                ' Cin2 now holds a phone number: the mobile, else the landline, else the mobile of
                ' this order's customer.
                Cin2 = rsEsp.Fields("CellulareDest").Value
                If Cin2 = "" Then Cin2 = rsEsp.Fields("TelefonoDest").Value
                If Cin2 = "" Then Cin2 = rsEsp.Fields("NumeroCellulare").Value

                rs1.Fields("EMail").Value = rsEsp.Fields("EMailDest").Value

                If rs1.Fields("EMail").Value = "" Then rs1.Fields("EMail").Value = rsEsp.Fields("EMail").Value

                ' The phone is split by position. "3331234567" gives Telephone1 "333" and Telex
                ' "1234567", and characters past the 19th are dropped.
                rs1.Fields("Telephone1").Value = Mid(Cin2, 1, 3)
                rs1.Fields("Telex").Value = Mid(Cin2, 4, 16)
                rs1.Fields("Disabled").Value = "0"

                rs1.Update()
                rs1.Close()
                rsEsp.MoveNext()

            Loop

            rsEsp.Close()

            ' Messaggi.txt is closed before any web order is flagged. Db is committed only with
            ' DbCreaWEB, after the flags, so documents are never stored without their orders flagged.
            FileClose(fFile)

            Try
                ' Temp.txt is written again on each run. If it cannot be opened, both transactions
                ' roll back.
                FileOpen(fIn, "Temp.txt", OpenMode.Output)
            Catch ex As Exception
                Db.RollbackTrans()
                DbCreaWEB.RollbackTrans()
                MsgBox("Impossibile accedere a """ & ModVariabili.OutputOrdini & """", MsgBoxStyle.Critical, "Errore")
                Exit Sub
            End Try

            ' This uses the same filter as the first pass but opens the rows for update, so the
            ' rows flagged here are the rows turned into documents, assuming nothing changed in
            ' between.
            rsEsp.Open("Select * from OrdiniWEB where Esportato = 0 and Cancellato = 0 and ClientCode <> '' and IDProduct = 0 order by IdOrdine", DbCreaWEB, 1, 3, 1)

            Do While Not rsEsp.EOF

                i = ""
                p = 1
                Do
                    ' Joins fields 1 to 39, skipping field 0, with "||" after each one, so every
                    ' output line ends in "||".
                    i = i & rsEsp.Fields(p).Value & "||"
                    p = p + 1
                Loop Until p > TotColonne

                PrintLine(fIn, i)

                ' The edit is saved by ADO when MoveNext leaves the row. The date is stored as
                ' dd/MM/yyyy text.
                rsEsp.Fields("Esportato").Value = 1
                rsEsp.Fields("DtaEstrazione").Value = Format(Now, "dd/MM/yyyy")
                rsEsp.MoveNext()

            Loop

            rsEsp.Close()

            FileClose(fIn)

            ' Db is committed first and DbCreaWEB second.
            Db.CommitTrans()
            DbCreaWEB.CommitTrans()
        Catch ex As Exception
            ' Both file numbers are closed and both connections rolled back. ErrorToString shows
            ' the last error's message.
            FileClose(fFile, fIn)
            Db.RollbackTrans()
            DbCreaWEB.RollbackTrans()
            Cursor.Current = Cursors.Default
            MsgBox(ErrorToString, MsgBoxStyle.Critical, "Errore")
            Exit Sub
        End Try

        Cursor.Current = Cursors.Default

        ' Wait is True, so the message box below appears only after Notepad is closed.
        If ErroreDipartimento Then Shell("NotePad Messaggi.txt", vbNormalFocus, True)

        MsgBox("Fine elaborazione")

    End Sub

End Class
