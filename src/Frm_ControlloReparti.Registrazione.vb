' Posts one day's department takings as a single accounting entry when the user asks for it,
' inside one database transaction on the shared connection Db. It reads gross amounts from the
' current column of the grid Grd and from the Grd3 totals, and splits the taxable rows into net
' and VAT. It writes an entry header, one general-ledger line per non-zero amount and the VAT
' header and detail lines. It also updates the monthly account balances, the VAT journal summaries
' and the number counters. A marker row for the date is written as the last step, so the same day
' cannot be posted twice.
Partial Public Class Frm_ControlloReparti
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Runs in a fixed order: date check, duplicate check and user confirmation, all before any
    ''' transaction. Then, inside the transaction, come the counters, the entry header, the cash
    ''' debit line, the credit lines, the VAT rows, the summaries and the marker row, followed by
    ''' the commit. Each table row is built by opening a recordset, calling AddNew, setting fields
    ''' and calling Update. Balance and summary rows are created with zero totals when missing and
    ''' then increased. Grd.CurrentColIndex picks the column read from both Grd and Grd3, so the
    ''' selected column decides which values are posted.
    ''' </summary>
    Private Sub Button4_Click(sender As Object, e As EventArgs) Handles Button4.Click
        ' The date text is later cut with Substring(0, 10) and read at fixed character positions
        ' (3-4 for the month, 6-9 for the year, 8-9 for the last two year digits). It must
        ' therefore be a day/month/year string of at least ten characters; IsDate alone does not
        ' guarantee that layout.
        If Not IsDate(LabelDataImportazione.Text) Then
            MsgBox("Scegliere una data valida")
            Exit Sub

        End If

        Dim Rs As ADODB.Recordset
        Dim RsTmp As ADODB.Recordset
        Dim RsTmpDett As ADODB.Recordset

        Rs = New ADODB.Recordset
        ' The marker table gets a row for each posted date at the end of this method, so any row
        ' for this date means the day was already posted. Opened static and read-only (3, 1),
        ' since it is only tested for EOF. The check runs before BeginTrans, so refusing here
        ' needs no rollback.
        Rs.Open("Select * from XX_RegistrazioneCorrispettiviIxbetix where DataRegistrazione = " + DataXSql(LabelDataImportazione.Text.Substring(0, 10)), Db, 3, 1)
        If Not Rs.EOF Then
            Rs.Close()
            MsgBox("I corrispettivi di questa giornata sono già stati registrati", MsgBoxStyle.Exclamation, "Registrazione corrispettivi Ixbetix")
            Exit Sub
        End If
        Rs.Close()
        ' DefaultButton2 makes No the default button, so pressing Enter on the question cancels.
        ' Answering No exits before the transaction starts, and nothing has been written yet.
        If MsgBox("Procedo con la generazione della scrittura Integer primanota della giornata del " + LabelDataImportazione.Text.Substring(0, 10), MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, "Creazione scrittura primanota") = MsgBoxResult.No Then
            MsgBox("Operazione annullata", MsgBoxStyle.Information, "Creazione scrittura primanota")
            Exit Sub

        End If

        ' Everything between BeginTrans and CommitTrans forms one unit of work. A thrown error
        ' ends in the Catch rollback, and the one planned early exit (missing account) rolls back
        ' by itself, because Exit Sub does not pass through Catch.
        Try
            '=== INIZIO TRANSAZIONE
            Db.BeginTrans()

            ' Both recordset objects are created only here, inside Try. If an error is raised
            ' before this line, they are still Nothing, which is why the Catch block tests them
            ' for Nothing before reading State.
            RsTmp = New ADODB.Recordset
            RsTmpDett = New ADODB.Recordset


            Dim ImportoTotDare As Double

            Dim DataScrittura As String
            Dim CodiceCausalePrimanota As String

            Dim NumeroScrittura As Long
            Dim NumeroDocumento As Long


            Dim r As Integer
            Dim tot As Double
            Dim ImportoRiga As Double
            Dim IdUltimaRigaDett As Integer

            Dim NomeContoIVA As String

            'Per la riga iva
            Dim ImponibileAliquota22 As Double
            Dim IvaAliquota22 As Double
            Dim ImponibileAliquota4 As Double
            Dim IvaAliquota4 As Double
            Dim FuoriCampoIvaAliquotaF_C As Double

            Dim ScontrinoConFatturaIntegrataQ104 As Double

            ScontrinoConFatturaIntegrataQ104 = 0

            ' Fixed ten-character date string, reused everywhere below. Substring(6, 4) is the
            ' year, Substring(3, 2) the month and Substring(8, 2) the last two year digits.
            DataScrittura = LabelDataImportazione.Text.Substring(0, 10)
            CodiceCausalePrimanota = "CORESPER"
            ' Val reads a dot as the decimal separator whatever the culture, so the comma typed in
            ' the grid is turned into a dot first: "1250,40" becomes 1250.4. Text that does not
            ' start with a number gives 0. Row 3 of Grd3 in the current column is the day's total.
            ' It becomes the entry's TotalAmount and the single debit line.
            ImportoTotDare = Val(Grd3.Cell(3, Grd.CurrentColIndex).Text.Replace(",", "."))

            r = 0
            ImportoRiga = 0
            tot = 0


            Dim importoRiga28100001 As Double


            NomeContoIVA = ""


            'SVUOTA TABELLA ParziariIVA
            '------------------------------------------------------------
            Db.Execute("Delete from XX_ScratchIVA")


            '=== LEGGI ULTIMA PRIMANOTA ID NUMBER
            '------------------------------------------------------------
            ' Touching both counters first locks their rows until commit or rollback, so a posting
            ' made at the same time waits here and cannot read the same numbers.
            Db.Execute("Update MA_IDNumbers set LastId = LastId where CodeType = 3801095")
            ' Both counter rows are now locked (see the comment above). The entry id is read once
            ' here, increased in memory a few lines below and written back only after every row of
            ' the entry exists, so the stored counter never points to an entry that was not
            ' written.
            Db.Execute("Update MA_NonFiscalNumbers set LastDocNo = LastDocNo where CodeType = 3735558")
            Rs.Open("Select * from MA_IDNumbers where CodeType = 3801095", Db, 3, 1, 1)
            NumeroScrittura = Rs.Fields("LastId").Value
            Rs.Close()


            '=== LEGGI ULTIMO NUMERO DOCUMENTO PRIMANOTA
            '------------------------------------------------------------
            Rs.Open("Select * from MA_NonFiscalNumbers where CodeType = 3735558 and BalanceYear = " + DataScrittura.Substring(6, 4), Db, 3, 1, 1)
            ' Unlike the locking update above, this read filters by year. If no counter row exists
            ' for the posting year, reading Fields on an empty recordset raises an error, which
            ' lands in Catch and rolls everything back.
            NumeroDocumento = Rs.Fields("LastDocNo").Value
            Rs.Close()

            '=== AGGIORNA ULTIMO NUMERO DOCUMENTO REGISTRO IVA
            '------------------------------------------------------------
            Rs.Open("Select * from MA_TaxJournalNumbers where TaxJournal = 'CORESP' and BalanceYear = " + DataScrittura.Substring(6, 4), Db, 0, 3, 1)
            ' Opened forward-only with optimistic locking (0, 3), so the row can be changed in
            ' place. A missing VAT-journal counter for the year is created starting from zero,
            ' which makes the first posting of a year get document number 1.
            If Rs.EOF Then
                Rs.AddNew()
                Rs.Fields("BalanceYear").Value = DataScrittura.Substring(6, 4)
                Rs.Fields("TaxJournal").Value = "CORESP"
                Rs.Fields("LastDocDate").Value = DataScrittura
                Rs.Fields("LastDocNo").Value = 0
                Rs.Fields("TBCreated").Value = Now
                Rs.Fields("TBModified").Value = Now
                Rs.Fields("LastDocDate").Value = DataScrittura
                Rs.Fields("LastDocDate").Value = DataScrittura
                Rs.Fields("LastDocDate").Value = DataScrittura
                Rs.Fields("LastDocDate").Value = DataScrittura
            End If

            Rs.Fields("TBModified").Value = Now
            Dim NumeroDocumentoPIVA As String
            ' The VAT document number is the stored value plus one, kept as a String: a stored 41
            ' gives "42". It is saved to the counter row right away, still inside the transaction,
            ' and is used as DocNo in both the entry header and the VAT header.
            NumeroDocumentoPIVA = Rs.Fields("LastDocNo").Value + 1
            Rs.Fields("LastDocDate").Value = DataScrittura
            Rs.Fields("LastDocNo").Value = NumeroDocumentoPIVA
            Rs.Update()
            Rs.Close()

            '---------------------------------------------------------------

            NumeroScrittura = NumeroScrittura + 1
            ' Both numbers are taken as last-used plus one. With LastId 1500 and LastDocNo 41,
            ' this entry gets id 1501 and document number 42.
            NumeroDocumento = NumeroDocumento + 1


            '=== SCRITTURA PRIMANOTA INTESTAZIONE
            '------------------------------------------------------------
            RsTmp.Open("Select * From MA_JournalEntries where JournalEntryId = 0", Db, 0, 3, -1)
            ' The query on JournalEntryId = 0 serves only to obtain an updatable recordset with
            ' the table's columns for AddNew. The rows it matches are never read. The same trick
            ' is used for the GL detail, VAT header and VAT detail tables.
            RsTmp.AddNew()

            RsTmp.Fields("AccTpl").Value = CodiceCausalePrimanota
            RsTmp.Fields("PostingDate").Value = DataScrittura
            ' RefNo is the two-digit year, a dash and the document number padded to five digits.
            ' Document number 42 in a year ending in 24 gives "24-00042". The VAT header below
            ' builds the same text.
            RsTmp.Fields("RefNo").Value = DataScrittura.Substring(8, 2) + "-" + NumeroDocumento.ToString("00000")
            RsTmp.Fields("DocumentDate").Value = DataScrittura
            RsTmp.Fields("DocNo").Value = NumeroDocumentoPIVA
            ' The header total equals the single cash debit written below. The credit lines come
            ' from other grid cells, so they match it only if the grid figures agree with one
            ' another.
            RsTmp.Fields("TotalAmount").Value = ImportoTotDare
            RsTmp.Fields("JournalEntryId").Value = NumeroScrittura
            RsTmp.Fields("AccrualDate").Value = DataScrittura
            RsTmp.Fields("CodeType").Value = 5177344
            RsTmp.Fields("Currency").Value = "EUR"
            RsTmp.Fields("ValueDate").Value = DataScrittura
            RsTmp.Fields("TransactionType").Value = 6225920
            RsTmp.Fields("Nature").Value = 9306112
            RsTmp.Fields("Posted").Value = 1
            RsTmp.Fields("TBCreated").Value = Now
            RsTmp.Fields("TbModified").Value = Now
            RsTmp.Fields("TBCreatedID").Value = 0
            RsTmp.Fields("TbModifiedID").Value = 0
            ' Zero is a placeholder. After all GL lines are written, LastSubId is set to r, the
            ' number of the last detail line.
            RsTmp.Fields("LastSubID").Value = 0
            RsTmp.Fields("DocumentStatus").Value = 544342016
            RsTmp.Fields("AdjCustSuppType").Value = 3211264
            RsTmp.Fields("CRRefType").Value = 27066368
            RsTmp.Update()
            RsTmp.Close()


            '=== SCRITTURA DETTAGLIO DARE CASSA
            '------------------------------------------------------------
            r = 1
            ' RsTmp stays open from here through the loop and the lines after it, up to the VAT
            ' lines. Every journal line of the entry is appended through it.
            RsTmp.Open("Select * From MA_JournalEntriesGLDetail where JournalEntryId = 0", Db, 0, 3, -1)
            RsTmp.AddNew()
            RsTmp.Fields("JournalEntryId").Value = NumeroScrittura
            RsTmp.Fields("AccRsn").Value = CodiceCausalePrimanota
            RsTmp.Fields("Line").Value = 1
            RsTmp.Fields("PostingDate").Value = DataScrittura
            RsTmp.Fields("AccrualDate").Value = DataScrittura
            RsTmp.Fields("CodeType").Value = 5177344
            RsTmp.Fields("Account").Value = "00CORESP"
            RsTmp.Fields("AmountType").Value = 6356992
            RsTmp.Fields("CustSuppType").Value = 3211264
            RsTmp.Fields("CustSupp").Value = ""
            RsTmp.Fields("DebitCreditSign").Value = 4980736
            RsTmp.Fields("Amount").Value = ImportoTotDare
            RsTmp.Fields("Nature").Value = 9306112
            RsTmp.Fields("Currency").Value = "EUR"
            RsTmp.Fields("FiscalAmount").Value = ImportoTotDare
            RsTmp.Fields("ValueDate").Value = DataScrittura
            RsTmp.Fields("Posted").Value = 1
            RsTmp.Fields("TBCreated").Value = Now
            RsTmp.Fields("TbModified").Value = Now
            RsTmp.Fields("TBCreatedID").Value = 0
            RsTmp.Fields("TbModifiedID").Value = 0
            RsTmp.Fields("SubId").Value = 1
            RsTmp.Update()


            'AGGIORNA SALDI
            '-----------------------------------------
            Rs.Open("Select * from MA_ChartOfAccountsBalances where Account = '00CORESP' and FiscalYear = " + DataScrittura.Substring(6, 4) + " and BalanceMonth = " + DataScrittura.Substring(3, 2) + " and BalanceType = 3145730 and Nature = 9306112", Db, 0, 3, -1)
            ' The monthly balance row is keyed by account, fiscal year, month, BalanceType and
            ' Nature. When it is missing, it is created with zero Debit and Credit so that the +=
            ' below has a number to add to. The same find-or-create block repeats after every GL
            ' line.
            If Rs.EOF = True Then
                Rs.AddNew()
                Rs.Fields("Account").Value = "00CORESP"
                Rs.Fields("FiscalYear").Value = DataScrittura.Substring(6, 4)
                Rs.Fields("BalanceYear").Value = DataScrittura.Substring(6, 4)
                Rs.Fields("BalanceType").Value = 3145730
                Rs.Fields("BalanceMonth").Value = DataScrittura.Substring(3, 2)
                Rs.Fields("Debit").Value = 0
                Rs.Fields("Credit").Value = 0
                Rs.Fields("Nature").Value = 9306112
                Rs.Fields("Currency").Value = "EUR"
                Rs.Fields("TBCreated").Value = Now
                Rs.Fields("TbModified").Value = Now
                Rs.Fields("TBCreatedID").Value = 0
                Rs.Fields("TbModifiedID").Value = 0
            End If

            ' The cash account grows on the Debit side. Every other account in this method is
            ' added on Credit.
            Rs.Fields("Debit").Value += ImportoTotDare

            Rs.Fields("TbModified").Value = Now
            Rs.Fields("TbModifiedID").Value = 0

            Rs.Update()
            Rs.Close()

            ' Grid rows 1 to 10 of the current column are the department amounts, gross of VAT.
            ' Row 6 is never posted. Rows 1-4 are split at 22%, row 5 at 4%, and rows 7-10 are
            ' posted whole with no VAT. Zero rows write nothing.
            For riga As Integer = 1 To 10
                'LEGGI IMPORTO
                '-----------------------------------------------
                ImportoRiga = Val(Grd.Cell(riga, Grd.CurrentColIndex).Text.Replace(",", "."))

                ' VB's And evaluates both sides, which is harmless here because both are plain
                ' comparisons.
                If ImportoRiga <> 0 And riga <> 6 Then

                    If riga < 5 Then
                        ' Net is the gross divided by 1.22 and rounded to cents. VAT is gross
                        ' minus that rounded net, so net plus VAT always equals the gross. For
                        ' 122.00 the net is 100.00 and the VAT 22.00. For 10.00 the net is 8.1967,
                        ' rounded to 8.20, and the VAT 1.80. tot gathers the same VAT figures as
                        ' the two rate buckets and only decides whether a VAT line is written.
                        ImportoRiga = ImportoRiga / 1.22
                        ImportoRiga = Math.Round(ImportoRiga, 2)

                        tot = tot + (Val(Grd.Cell(riga, Grd.CurrentColIndex).Text.Replace(",", ".")) - ImportoRiga)
                        ImponibileAliquota22 += ImportoRiga

                        IvaAliquota22 = IvaAliquota22 + (Val(Grd.Cell(riga, Grd.CurrentColIndex).Text.Replace(",", ".")) - ImportoRiga)
                    ElseIf riga = 5 Then
                        ' Same split at 4%: 104.00 gives a net of 100.00 and VAT of 4.00; 10.00
                        ' gives 9.6154, rounded to 9.62, and VAT of 0.38.
                        ImportoRiga = ImportoRiga / 1.04
                        ImportoRiga = Math.Round(ImportoRiga, 2)

                        tot = tot + (Val(Grd.Cell(riga, Grd.CurrentColIndex).Text.Replace(",", ".")) - ImportoRiga)
                        ImponibileAliquota4 += ImportoRiga

                        IvaAliquota4 = IvaAliquota4 + (Val(Grd.Cell(riga, Grd.CurrentColIndex).Text.Replace(",", ".")) - ImportoRiga)
                    Else
                        ' Rows 7-10 keep their full amount. The FuoriCampoIvaAliquotaF_C bucket
                        ' later becomes the ES74 VAT detail and summary lines, with zero tax.
                        FuoriCampoIvaAliquotaF_C += ImportoRiga
                    End If


                    '=== Determina il conto in base alla riga del documento
                    '-------------------------------------------------------------
                    NomeContoIVA = ""
                    ' Account for each grid row. Rows 4 and 10 have no case here, so a non-zero
                    ' amount in either leaves the name empty and triggers the abort below.
                    Select Case riga
                        Case 1
                            NomeContoIVA = "40040002"
                        Case 2
                            NomeContoIVA = "40040001"
                        Case 3
                            NomeContoIVA = "40040003"
                        Case 5
                            NomeContoIVA = "40040006"
                        Case 7
                            NomeContoIVA = "40040004"
                        Case 8
                            NomeContoIVA = "40040005"
                        Case 9
                            NomeContoIVA = "28190004"
                    End Select

                    ' A non-zero row with no account cancels the whole posting. RsTmp is the only
                    ' recordset open at this point (Rs is closed at the end of each iteration), so
                    ' it alone is closed before the rollback. The message shows the row's caption
                    ' from column 0.
                    If NomeContoIVA = "" Then
                        RsTmp.Close()
                        Db.RollbackTrans()
                        MsgBox("Attenzione, conto mancante per la riga '" & Grd.Cell(riga, 0).Text & "'. Elaborazione annullata.")
                        Exit Sub
                    End If


                    r = r + 1
                    RsTmp.AddNew()
                    RsTmp.Fields("JournalEntryId").Value = NumeroScrittura
                    RsTmp.Fields("AccRsn").Value = CodiceCausalePrimanota
                    RsTmp.Fields("Line").Value = r
                    RsTmp.Fields("PostingDate").Value = DataScrittura
                    RsTmp.Fields("AccrualDate").Value = DataScrittura
                    RsTmp.Fields("CodeType").Value = 5177344
                    RsTmp.Fields("Account").Value = NomeContoIVA
                    RsTmp.Fields("AmountType").Value = 6356992
                    RsTmp.Fields("CustSuppType").Value = 3211264
                    RsTmp.Fields("CustSupp").Value = ""
                    RsTmp.Fields("DebitCreditSign").Value = 4980737
                    ' For rows 1-5 this is the rounded net; the VAT part is posted once, as a
                    ' total, on the VAT line further down. For rows 7-9 it is the full amount.
                    RsTmp.Fields("Amount").Value = ImportoRiga
                    RsTmp.Fields("Nature").Value = 9306112
                    RsTmp.Fields("Currency").Value = "EUR"
                    RsTmp.Fields("FiscalAmount").Value = ImportoRiga
                    RsTmp.Fields("ValueDate").Value = DataScrittura
                    RsTmp.Fields("Posted").Value = 1
                    RsTmp.Fields("TBCreated").Value = Now
                    RsTmp.Fields("TbModified").Value = Now
                    RsTmp.Fields("TBCreatedID").Value = 0
                    RsTmp.Fields("TbModifiedID").Value = 0
                    RsTmp.Fields("SubId").Value = r
                    RsTmp.Update()


                    'AGGIORNA SALDI
                    '-----------------------------------------
                    Rs.Open("Select * from MA_ChartOfAccountsBalances where Account = '" + NomeContoIVA + "' and FiscalYear = " + DataScrittura.Substring(6, 4) + " and BalanceMonth = " + DataScrittura.Substring(3, 2) + " and BalanceType = 3145730 and Nature = 9306112", Db, 0, 3, -1)
                    ' Same find-or-create of the monthly balance row as for the cash account, here
                    ' for the row's own account.
                    If Rs.EOF = True Then
                        Rs.AddNew()
                        Rs.Fields("Account").Value = NomeContoIVA
                        Rs.Fields("FiscalYear").Value = DataScrittura.Substring(6, 4)
                        Rs.Fields("BalanceYear").Value = DataScrittura.Substring(6, 4)
                        Rs.Fields("BalanceType").Value = 3145730
                        Rs.Fields("BalanceMonth").Value = DataScrittura.Substring(3, 2)
                        Rs.Fields("Debit").Value = 0
                        Rs.Fields("Credit").Value = 0
                        Rs.Fields("Nature").Value = 9306112
                        Rs.Fields("Currency").Value = "EUR"
                        Rs.Fields("TBCreated").Value = Now
                        Rs.Fields("TbModified").Value = Now
                        Rs.Fields("TBCreatedID").Value = 0
                        Rs.Fields("TbModifiedID").Value = 0
                    End If

                    ' Revenue accounts grow on the Credit side by the same amount as the GL line
                    ' just written.
                    Rs.Fields("Credit").Value += ImportoRiga

                    Rs.Fields("TbModified").Value = Now
                    Rs.Fields("TbModifiedID").Value = 0

                    Rs.Update()
                    Rs.Close()

                End If
            Next

            ' Reaching this point means grid row 10 read as zero, since a non-zero row 10 aborts
            ' above. ImportoRiga therefore ends up equal to the Grd3 row 0 amount.
            ' importoRiga28100001 keeps a copy of it for the F.C. VAT detail and summary lines,
            ' because ImportoRiga is overwritten next.
            ImportoRiga += Val(Grd3.Cell(0, Grd.CurrentColIndex).Text.Replace(",", "."))
            importoRiga28100001 = Val(Grd3.Cell(0, Grd.CurrentColIndex).Text.Replace(",", "."))

            ' The Grd3 row 0 amount is credited whole to 28110001, without a VAT split. Zero
            ' writes neither the GL line nor the balance update.
            If ImportoRiga <> 0 Then
                r = r + 1
                NomeContoIVA = "28110001"

                RsTmp.AddNew()
                RsTmp.Fields("JournalEntryId").Value = NumeroScrittura
                RsTmp.Fields("AccRsn").Value = CodiceCausalePrimanota
                RsTmp.Fields("Line").Value = r
                RsTmp.Fields("PostingDate").Value = DataScrittura
                RsTmp.Fields("AccrualDate").Value = DataScrittura
                RsTmp.Fields("CodeType").Value = 5177344
                RsTmp.Fields("Account").Value = NomeContoIVA
                RsTmp.Fields("AmountType").Value = 6356992
                RsTmp.Fields("CustSuppType").Value = 3211264
                RsTmp.Fields("CustSupp").Value = ""
                RsTmp.Fields("DebitCreditSign").Value = 4980737
                RsTmp.Fields("Amount").Value = ImportoRiga
                RsTmp.Fields("Nature").Value = 9306112
                RsTmp.Fields("Currency").Value = "EUR"
                RsTmp.Fields("FiscalAmount").Value = ImportoRiga
                RsTmp.Fields("ValueDate").Value = DataScrittura
                RsTmp.Fields("Posted").Value = 1
                RsTmp.Fields("TBCreated").Value = Now
                RsTmp.Fields("TbModified").Value = Now
                RsTmp.Fields("TBCreatedID").Value = 0
                RsTmp.Fields("TbModifiedID").Value = 0
                RsTmp.Fields("SubId").Value = r
                RsTmp.Update()


                'AGGIORNA SALDI
                '-----------------------------------------
                Rs.Open("Select * from MA_ChartOfAccountsBalances where Account = '" + NomeContoIVA + "' and FiscalYear = " + DataScrittura.Substring(6, 4) + " and BalanceMonth = " + DataScrittura.Substring(3, 2) + " and BalanceType = 3145730 and Nature = 9306112", Db, 0, 3, -1)
                If Rs.EOF = True Then
                    Rs.AddNew()
                    Rs.Fields("Account").Value = NomeContoIVA
                    Rs.Fields("FiscalYear").Value = DataScrittura.Substring(6, 4)
                    Rs.Fields("BalanceYear").Value = DataScrittura.Substring(6, 4)
                    Rs.Fields("BalanceType").Value = 3145730
                    Rs.Fields("BalanceMonth").Value = DataScrittura.Substring(3, 2)
                    Rs.Fields("Debit").Value = 0
                    Rs.Fields("Credit").Value = 0
                    Rs.Fields("Nature").Value = 9306112
                    Rs.Fields("Currency").Value = "EUR"
                    Rs.Fields("TBCreated").Value = Now
                    Rs.Fields("TbModified").Value = Now
                    Rs.Fields("TBCreatedID").Value = 0
                    Rs.Fields("TbModifiedID").Value = 0
                End If
                ' Credit side, as for the revenue lines in the loop.
                Rs.Fields("Credit").Value += ImportoRiga
                Rs.Fields("TbModified").Value = Now
                Rs.Fields("TbModifiedID").Value = 0
                Rs.Update()
                Rs.Close()
            End If

            ' Grd3 row 1 is treated like grid rows 1-4: split at 22%, with its net and VAT added
            ' to the 22% buckets. The 0022 VAT detail and summary therefore include it.
            ImportoRiga = Val(Grd3.Cell(1, Grd.CurrentColIndex).Text.Replace(",", "."))
            ImportoRiga = ImportoRiga / 1.22
            ImportoRiga = Math.Round(ImportoRiga, 2)

            tot = tot + (Val(Grd3.Cell(1, Grd.CurrentColIndex).Text.Replace(",", ".")) - ImportoRiga)
            ImponibileAliquota22 += ImportoRiga

            IvaAliquota22 = IvaAliquota22 + (Val(Grd3.Cell(1, Grd.CurrentColIndex).Text.Replace(",", ".")) - ImportoRiga)

            ' The test uses the rounded net. The 22% totals and tot are updated above whatever the
            ' outcome, and with a zero net they gain nothing, since a zero gross gives a zero net
            ' and zero VAT.
            If ImportoRiga <> 0 Then
                r = r + 1
                NomeContoIVA = "41010001"

                RsTmp.AddNew()
                RsTmp.Fields("JournalEntryId").Value = NumeroScrittura
                RsTmp.Fields("AccRsn").Value = CodiceCausalePrimanota
                RsTmp.Fields("Line").Value = r
                RsTmp.Fields("PostingDate").Value = DataScrittura
                RsTmp.Fields("AccrualDate").Value = DataScrittura
                RsTmp.Fields("CodeType").Value = 5177344
                RsTmp.Fields("Account").Value = NomeContoIVA
                RsTmp.Fields("AmountType").Value = 6356992
                RsTmp.Fields("CustSuppType").Value = 3211264
                RsTmp.Fields("CustSupp").Value = ""
                RsTmp.Fields("DebitCreditSign").Value = 4980737
                RsTmp.Fields("Amount").Value = ImportoRiga
                RsTmp.Fields("Nature").Value = 9306112
                RsTmp.Fields("Currency").Value = "EUR"
                RsTmp.Fields("FiscalAmount").Value = ImportoRiga
                RsTmp.Fields("ValueDate").Value = DataScrittura
                RsTmp.Fields("Posted").Value = 1
                RsTmp.Fields("TBCreated").Value = Now
                RsTmp.Fields("TbModified").Value = Now
                RsTmp.Fields("TBCreatedID").Value = 0
                RsTmp.Fields("TbModifiedID").Value = 0
                RsTmp.Fields("SubId").Value = r
                RsTmp.Update()


                'AGGIORNA SALDI
                '-----------------------------------------
                Rs.Open("Select * from MA_ChartOfAccountsBalances where Account = '" + NomeContoIVA + "' and FiscalYear = " + DataScrittura.Substring(6, 4) + " and BalanceMonth = " + DataScrittura.Substring(3, 2) + " and BalanceType = 3145730 and Nature = 9306112", Db, 0, 3, -1)
                If Rs.EOF = True Then
                    Rs.AddNew()
                    Rs.Fields("Account").Value = NomeContoIVA
                    Rs.Fields("FiscalYear").Value = DataScrittura.Substring(6, 4)
                    Rs.Fields("BalanceYear").Value = DataScrittura.Substring(6, 4)
                    Rs.Fields("BalanceType").Value = 3145730
                    Rs.Fields("BalanceMonth").Value = DataScrittura.Substring(3, 2)
                    Rs.Fields("Debit").Value = 0
                    Rs.Fields("Credit").Value = 0
                    Rs.Fields("Nature").Value = 9306112
                    Rs.Fields("Currency").Value = "EUR"
                    Rs.Fields("TBCreated").Value = Now
                    Rs.Fields("TbModified").Value = Now
                    Rs.Fields("TBCreatedID").Value = 0
                    Rs.Fields("TbModifiedID").Value = 0
                End If
                Rs.Fields("Credit").Value += ImportoRiga

                Rs.Fields("TbModified").Value = Now
                Rs.Fields("TbModifiedID").Value = 0

                Rs.Update()
                Rs.Close()
            End If


            ' tot is non-zero only if some VAT arose at 22% or 4%.
            If tot <> 0 Then
                r = r + 1
                NomeContoIVA = "28170015"
                ' The VAT line amount is the two rate totals, each rounded to cents. For 22.00 at
                ' 22% and 4.00 at 4% it is 26.00, credited to 28170015 and to its monthly balance.
                ImportoRiga = Math.Round(IvaAliquota22, 2) + Math.Round(IvaAliquota4, 2)
                RsTmp.AddNew()
                RsTmp.Fields("JournalEntryId").Value = NumeroScrittura
                RsTmp.Fields("AccRsn").Value = CodiceCausalePrimanota
                RsTmp.Fields("Line").Value = r
                RsTmp.Fields("PostingDate").Value = DataScrittura
                RsTmp.Fields("AccrualDate").Value = DataScrittura
                RsTmp.Fields("CodeType").Value = 5177344
                RsTmp.Fields("Account").Value = NomeContoIVA
                RsTmp.Fields("AmountType").Value = 6356992
                RsTmp.Fields("CustSuppType").Value = 3211264
                RsTmp.Fields("CustSupp").Value = ""
                RsTmp.Fields("DebitCreditSign").Value = 4980737
                RsTmp.Fields("Amount").Value = ImportoRiga
                RsTmp.Fields("Nature").Value = 9306112
                RsTmp.Fields("Currency").Value = "EUR"
                RsTmp.Fields("FiscalAmount").Value = ImportoRiga
                RsTmp.Fields("ValueDate").Value = DataScrittura
                RsTmp.Fields("Posted").Value = 1
                RsTmp.Fields("TBCreated").Value = Now
                RsTmp.Fields("TbModified").Value = Now
                RsTmp.Fields("TBCreatedID").Value = 0
                RsTmp.Fields("TbModifiedID").Value = 0
                RsTmp.Fields("SubId").Value = r
                RsTmp.Update()


                'AGGIORNA SALDI
                '-----------------------------------------
                Rs.Open("Select * from MA_ChartOfAccountsBalances where Account = '" + NomeContoIVA + "' and FiscalYear = " + DataScrittura.Substring(6, 4) + " and BalanceMonth = " + DataScrittura.Substring(3, 2) + " and BalanceType = 3145730 and Nature = 9306112", Db, 0, 3, -1)
                If Rs.EOF = True Then
                    Rs.AddNew()
                    Rs.Fields("Account").Value = NomeContoIVA
                    Rs.Fields("FiscalYear").Value = DataScrittura.Substring(6, 4)
                    Rs.Fields("BalanceYear").Value = DataScrittura.Substring(6, 4)
                    Rs.Fields("BalanceType").Value = 3145730
                    Rs.Fields("BalanceMonth").Value = DataScrittura.Substring(3, 2)
                    Rs.Fields("Debit").Value = 0
                    Rs.Fields("Credit").Value = 0
                    Rs.Fields("Nature").Value = 9306112
                    Rs.Fields("Currency").Value = "EUR"
                    Rs.Fields("TBCreated").Value = Now
                    Rs.Fields("TbModified").Value = Now
                    Rs.Fields("TBCreatedID").Value = 0
                    Rs.Fields("TbModifiedID").Value = 0
                End If
                Rs.Fields("Credit").Value += ImportoRiga

                Rs.Fields("TbModified").Value = Now
                Rs.Fields("TbModifiedID").Value = 0

                Rs.Update()
                Rs.Close()
            End If
            ' This closes the recordset that has stayed open since the cash line. After this
            ' point, the abort path no longer needs to close it.
            RsTmp.Close()

            '=== SCRITTURE IVA ======================================================================
            '========================================================================================

            '=== SCRITTURA PRIMANOTA INTESTAZIONE IVA
            '------------------------------------------------------------
            RsTmpDett.Open("Select * From MA_JournalEntriesTax where JournalEntryId = 0", Db, 0, 3, -1)
            ' One VAT header for the entry, on the CORESP journal, sharing DocNo and RefNo with
            ' the GL header. Its taxable amount is the rounded 4%, 22% and ES74 buckets. The Grd3
            ' row 0 amount is not part of it, though it gets its own F.C. detail line below.
            RsTmpDett.AddNew()

            RsTmpDett.Fields("AccTpl").Value = CodiceCausalePrimanota
            RsTmpDett.Fields("PostingDate").Value = DataScrittura
            RsTmpDett.Fields("DocumentDate").Value = DataScrittura
            RsTmpDett.Fields("DocNo").Value = NumeroDocumentoPIVA
            RsTmpDett.Fields("RefNo").Value = DataScrittura.Substring(8, 2) + "-" + NumeroDocumento.ToString("00000")
            RsTmpDett.Fields("CustSuppType").Value = 3211264
            RsTmpDett.Fields("TaxJournal").Value = "CORESP"
            RsTmpDett.Fields("TaxableAmount").Value = Math.Round(ImponibileAliquota4, 2) + Math.Round(ImponibileAliquota22, 2) + Math.Round(FuoriCampoIvaAliquotaF_C, 2)
            ' The tax total is the sum of the two rounded rate totals, the same figure as the VAT
            ' GL line.
            RsTmpDett.Fields("TaxAmount").Value = Math.Round(IvaAliquota4, 2) + Math.Round(IvaAliquota22, 2)
            RsTmpDett.Fields("TaxAccrualDate").Value = DataScrittura
            RsTmpDett.Fields("TaxSign").Value = 327680
            RsTmpDett.Fields("JournalEntryId").Value = NumeroScrittura
            RsTmpDett.Fields("TransactionType").Value = 6225921
            RsTmpDett.Fields("Nature").Value = 9306112
            RsTmpDett.Fields("TBCreated").Value = Now
            RsTmpDett.Fields("TbModified").Value = Now
            RsTmpDett.Fields("PlafondAccrualDate").Value = DataScrittura
            RsTmpDett.Fields("DepartureDate").Value = DataScrittura
            RsTmpDett.Fields("TaxCommunicationOperation").Value = 28377088
            RsTmpDett.Fields("DocumentStatus").Value = 544342016
            RsTmpDett.Fields("TBCreatedID").Value = 0
            RsTmpDett.Fields("TbModifiedID").Value = 0
            RsTmpDett.Fields("D394ReceiptNo").Value = 1
            RsTmpDett.Update()
            RsTmpDett.Close()

            '=== SCRITTURA RIGHE IVA
            '------------------------------------------------------------

            IdUltimaRigaDett = 0

            RsTmpDett.Open("Select * From MA_JournalEntriesTaxDetail where JournalEntryId = 0", Db, 0, 3, -1)

            ' Every amount is rounded to cents before it is stored, and TotalAmount is the rounded
            ' net plus the rounded VAT, so each detail line adds up exactly.
            If ImponibileAliquota22 <> 0 Then
                IdUltimaRigaDett = IdUltimaRigaDett + 1
                RsTmpDett.AddNew()
                RsTmpDett.Fields("JournalEntryId").Value = NumeroScrittura
                RsTmpDett.Fields("Line").Value = IdUltimaRigaDett
                RsTmpDett.Fields("TaxCode").Value = "0022"
                RsTmpDett.Fields("TaxableAmount").Value = Math.Round(ImponibileAliquota22, 2)
                RsTmpDett.Fields("TaxAmount").Value = Math.Round(IvaAliquota22, 2)
                RsTmpDett.Fields("TotalAmount").Value = Math.Round(ImponibileAliquota22, 2) + Math.Round(IvaAliquota22, 2)
                RsTmpDett.Fields("FiscalTaxableAmt").Value = Math.Round(ImponibileAliquota22, 2)
                RsTmpDett.Fields("FiscalTaxAmt").Value = Math.Round(IvaAliquota22, 2)
                RsTmpDett.Fields("FiscalTotalAmt").Value = Math.Round(ImponibileAliquota22, 2) + Math.Round(IvaAliquota22, 2)
                RsTmpDett.Fields("TBCreated").Value = Now
                RsTmpDett.Fields("TbModified").Value = Now
                RsTmpDett.Fields("TBCreatedID").Value = 0
                RsTmpDett.Fields("TbModifiedID").Value = 0
                RsTmpDett.Update()
            End If

            If ImponibileAliquota4 <> 0 Then
                IdUltimaRigaDett = IdUltimaRigaDett + 1
                RsTmpDett.AddNew()
                RsTmpDett.Fields("JournalEntryId").Value = NumeroScrittura
                RsTmpDett.Fields("Line").Value = IdUltimaRigaDett
                RsTmpDett.Fields("TaxCode").Value = "0004"
                RsTmpDett.Fields("TaxableAmount").Value = Math.Round(ImponibileAliquota4, 2)
                RsTmpDett.Fields("TaxAmount").Value = Math.Round(IvaAliquota4, 2)
                RsTmpDett.Fields("TotalAmount").Value = Math.Round(ImponibileAliquota4, 2) + Math.Round(IvaAliquota4, 2)
                RsTmpDett.Fields("FiscalTaxableAmt").Value = Math.Round(ImponibileAliquota4, 2)
                RsTmpDett.Fields("FiscalTaxAmt").Value = Math.Round(IvaAliquota4, 2)
                RsTmpDett.Fields("FiscalTotalAmt").Value = Math.Round(ImponibileAliquota4, 2) + Math.Round(IvaAliquota4, 2)
                RsTmpDett.Fields("TBCreated").Value = Now
                RsTmpDett.Fields("TbModified").Value = Now
                RsTmpDett.Fields("TBCreatedID").Value = 0
                RsTmpDett.Fields("TbModifiedID").Value = 0
                RsTmpDett.Update()
            End If

            ' The rows 7-10 bucket is reported under tax code ES74 with zero tax and a total equal
            ' to the taxable amount.
            If FuoriCampoIvaAliquotaF_C <> 0 Then
                IdUltimaRigaDett = IdUltimaRigaDett + 1
                RsTmpDett.AddNew()
                RsTmpDett.Fields("JournalEntryId").Value = NumeroScrittura
                RsTmpDett.Fields("Line").Value = IdUltimaRigaDett
                RsTmpDett.Fields("TaxCode").Value = "ES74"
                RsTmpDett.Fields("TaxableAmount").Value = Math.Round(FuoriCampoIvaAliquotaF_C, 2)
                RsTmpDett.Fields("TaxAmount").Value = 0
                RsTmpDett.Fields("TotalAmount").Value = Math.Round(FuoriCampoIvaAliquotaF_C, 2)
                RsTmpDett.Fields("FiscalTaxableAmt").Value = Math.Round(FuoriCampoIvaAliquotaF_C, 2)
                RsTmpDett.Fields("FiscalTaxAmt").Value = 0
                RsTmpDett.Fields("FiscalTotalAmt").Value = Math.Round(FuoriCampoIvaAliquotaF_C, 2)
                RsTmpDett.Fields("TBCreated").Value = Now
                RsTmpDett.Fields("TbModified").Value = Now
                RsTmpDett.Fields("TBCreatedID").Value = 0
                RsTmpDett.Fields("TbModifiedID").Value = 0
                RsTmpDett.Update()
            End If

            ' The Grd3 row 0 amount is reported under tax code F.C., again with zero tax.
            If importoRiga28100001 <> 0 Then
                IdUltimaRigaDett = IdUltimaRigaDett + 1
                RsTmpDett.AddNew()
                RsTmpDett.Fields("JournalEntryId").Value = NumeroScrittura
                RsTmpDett.Fields("Line").Value = IdUltimaRigaDett
                RsTmpDett.Fields("TaxCode").Value = "F.C."
                RsTmpDett.Fields("TaxableAmount").Value = Math.Round(importoRiga28100001, 2)
                RsTmpDett.Fields("TaxAmount").Value = 0
                RsTmpDett.Fields("TotalAmount").Value = Math.Round(importoRiga28100001, 2)
                RsTmpDett.Fields("FiscalTaxableAmt").Value = Math.Round(importoRiga28100001, 2)
                RsTmpDett.Fields("FiscalTaxAmt").Value = 0
                RsTmpDett.Fields("FiscalTotalAmt").Value = Math.Round(importoRiga28100001, 2)
                RsTmpDett.Fields("TBCreated").Value = Now
                RsTmpDett.Fields("TbModified").Value = Now
                RsTmpDett.Fields("TBCreatedID").Value = 0
                RsTmpDett.Fields("TbModifiedID").Value = 0
                RsTmpDett.Update()
            End If

            RsTmpDett.Close()


            '=== SCRITTURA TOTALI IVA ===========================================================================================================
            '===================================================================================================================================


            '=== SCRITTURA PER SOMMARIO
            '------------------------------------------------------------

            '* PRIMA RIGA DI DETTAGLIO - AliquotaIva 22% - 
            '----------------------------------------------
            If ImponibileAliquota22 <> 0 Then
                ' The monthly VAT-journal summary is keyed by journal, year, tax code and month,
                ' and is created with zero totals when missing before the amounts are added. Year
                ' and Month here convert the date string using the current culture, while the
                ' other tables take year and month from fixed substrings, so both readings must
                ' agree for rows to land in the same month.
                RsTmpDett.Open("Select * From MA_TaxJournalSummaries where TaxJournal = 'CORESP' and BalanceYear = " & Year(DataScrittura) & " and TaxCode = '0022' and BalanceMonth = " & Month(DataScrittura), Db, 0, 3, -1)
                If RsTmpDett.EOF = True Then
                    RsTmpDett.AddNew()
                    RsTmpDett.Fields("TaxJournal").Value = "CORESP"
                    RsTmpDett.Fields("BalanceYear").Value = Year(DataScrittura)
                    RsTmpDett.Fields("TaxCode").Value = "0022"
                    RsTmpDett.Fields("BalanceMonth").Value = Month(DataScrittura)
                    RsTmpDett.Fields("TaxableAmount").Value = 0
                    RsTmpDett.Fields("TaxAmount").Value = 0
                    RsTmpDett.Fields("TotalAmount").Value = 0
                    RsTmpDett.Fields("IntrastatTax").Value = 0
                    RsTmpDett.Fields("TBCreated").Value = Now
                    RsTmpDett.Fields("TbModified").Value = Now
                    RsTmpDett.Fields("TBCreatedID").Value = 0
                    RsTmpDett.Fields("TbModifiedID").Value = 0
                    RsTmpDett.Fields("IsManual").Value = 0
                End If
                RsTmpDett.Fields("TaxableAmount").Value += Math.Round(ImponibileAliquota22, 2)
                RsTmpDett.Fields("TaxAmount").Value += Math.Round(IvaAliquota22, 2)
                RsTmpDett.Fields("TotalAmount").Value += Math.Round(ImponibileAliquota22, 2) + Math.Round(IvaAliquota22, 2)
                RsTmpDett.Update()
                RsTmpDett.Close()
            End If

            '* SECONDA RIGA DI DETTAGLIO - AliquotaIva 4% - 
            '----------------------------------------------
            If ImponibileAliquota4 <> 0 Then
                RsTmpDett.Open("Select * From MA_TaxJournalSummaries where TaxJournal = 'CORESP' and BalanceYear = " & Year(DataScrittura) & " and TaxCode = '0004' and BalanceMonth = " & Month(DataScrittura), Db, 0, 3, -1)
                If RsTmpDett.EOF = True Then
                    RsTmpDett.AddNew()
                    RsTmpDett.Fields("TaxJournal").Value = "CORESP"
                    RsTmpDett.Fields("BalanceYear").Value = Year(DataScrittura)
                    RsTmpDett.Fields("TaxCode").Value = "0004"
                    RsTmpDett.Fields("BalanceMonth").Value = Month(DataScrittura)
                    RsTmpDett.Fields("TaxableAmount").Value = 0
                    RsTmpDett.Fields("TaxAmount").Value = 0
                    RsTmpDett.Fields("TotalAmount").Value = 0
                    RsTmpDett.Fields("IntrastatTax").Value = 0
                    RsTmpDett.Fields("TBCreated").Value = Now
                    RsTmpDett.Fields("TbModified").Value = Now
                    RsTmpDett.Fields("TBCreatedID").Value = 0
                    RsTmpDett.Fields("TbModifiedID").Value = 0
                    RsTmpDett.Fields("IsManual").Value = 0
                End If
                RsTmpDett.Fields("TaxableAmount").Value += Math.Round(ImponibileAliquota4, 2)
                RsTmpDett.Fields("TaxAmount").Value += Math.Round(IvaAliquota4, 2)
                RsTmpDett.Fields("TotalAmount").Value += Math.Round(ImponibileAliquota4, 2) + Math.Round(IvaAliquota4, 2)
                RsTmpDett.Update()
                RsTmpDett.Close()
            End If

            '* TERZA RIGA DI DETTAGLIO - AliquotaIva ES74 - 
            '----------------------------------------------
            If FuoriCampoIvaAliquotaF_C <> 0 Then
                RsTmpDett.Open("Select * From MA_TaxJournalSummaries where TaxJournal = 'CORESP' and BalanceYear = " & Year(DataScrittura) & " and TaxCode = 'ES74' and BalanceMonth = " & Month(DataScrittura), Db, 0, 3, -1)
                If RsTmpDett.EOF = True Then
                    RsTmpDett.AddNew()
                    RsTmpDett.Fields("TaxJournal").Value = "CORESP"
                    RsTmpDett.Fields("BalanceYear").Value = Year(DataScrittura)
                    RsTmpDett.Fields("TaxCode").Value = "ES74"
                    RsTmpDett.Fields("BalanceMonth").Value = Month(DataScrittura)
                    RsTmpDett.Fields("TaxableAmount").Value = 0
                    RsTmpDett.Fields("TaxAmount").Value = 0
                    RsTmpDett.Fields("TotalAmount").Value = 0
                    RsTmpDett.Fields("IntrastatTax").Value = 0
                    RsTmpDett.Fields("TBCreated").Value = Now
                    RsTmpDett.Fields("TbModified").Value = Now
                    RsTmpDett.Fields("TBCreatedID").Value = 0
                    RsTmpDett.Fields("TbModifiedID").Value = 0
                    RsTmpDett.Fields("IsManual").Value = 0
                End If
                RsTmpDett.Fields("TaxableAmount").Value += Math.Round(FuoriCampoIvaAliquotaF_C, 2)
                ' Adding zero leaves the stored tax unchanged; out-of-scope amounts carry no tax.
                RsTmpDett.Fields("TaxAmount").Value += 0
                RsTmpDett.Fields("TotalAmount").Value += Math.Round(FuoriCampoIvaAliquotaF_C, 2)
                RsTmpDett.Update()
                RsTmpDett.Close()
            End If

            '* QUARTA RIGA DI DETTAGLIO - AliquotaIva F.C. - 
            '----------------------------------------------
            If importoRiga28100001 <> 0 Then
                RsTmpDett.Open("Select * From MA_TaxJournalSummaries where TaxJournal = 'CORESP' and BalanceYear = " & Year(DataScrittura) & " and TaxCode = 'F.C.' and BalanceMonth = " & Month(DataScrittura), Db, 0, 3, -1)
                If RsTmpDett.EOF = True Then
                    RsTmpDett.AddNew()
                    RsTmpDett.Fields("TaxJournal").Value = "CORESP"
                    RsTmpDett.Fields("BalanceYear").Value = Year(DataScrittura)
                    RsTmpDett.Fields("TaxCode").Value = "F.C."
                    RsTmpDett.Fields("BalanceMonth").Value = Month(DataScrittura)
                    RsTmpDett.Fields("TaxableAmount").Value = 0
                    RsTmpDett.Fields("TaxAmount").Value = 0
                    RsTmpDett.Fields("TotalAmount").Value = 0
                    RsTmpDett.Fields("IntrastatTax").Value = 0
                    RsTmpDett.Fields("TBCreated").Value = Now
                    RsTmpDett.Fields("TbModified").Value = Now
                    RsTmpDett.Fields("TBCreatedID").Value = 0
                    RsTmpDett.Fields("TbModifiedID").Value = 0
                    RsTmpDett.Fields("IsManual").Value = 0
                End If
                RsTmpDett.Fields("TaxableAmount").Value += Math.Round(importoRiga28100001, 2)
                RsTmpDett.Fields("TaxAmount").Value += 0
                RsTmpDett.Fields("TotalAmount").Value += Math.Round(importoRiga28100001, 2)
                RsTmpDett.Update()
                RsTmpDett.Close()
            End If

            '=== AGGIORNA ULTIMO ID PRIMANOTA
            '------------------------------------------------------------
            Db.Execute("Update MA_JournalEntries Set LastSubId = " & r & " where JournalEntryId = " & NumeroScrittura)
            ' The statement just above sets LastSubId to r, the last GL line number: with a cash
            ' line, two revenue lines and a VAT line, that is 4. The counters are then overwritten
            ' with the values used for this entry rather than increased, which is consistent only
            ' because their rows were locked at the start of the transaction.
            Db.Execute("Update MA_IDNumbers Set LastId = " & NumeroScrittura & " where CodeType = 3801095")

            '=== AGGIORNA ULTIMO NUMERO DOCUMENTO PRIMANOTA
            '------------------------------------------------------------
            Db.Execute("Update MA_NonFiscalNumbers Set LastDocNo = " & NumeroDocumento & " where CodeType = 3735558 and BalanceYear = " & DataScrittura.Substring(6, 4))

            ' Opened forward-only with pessimistic locking (0, 2) only to append. The marker row
            ' for the date is what makes the check at the top refuse a second run, and since it is
            ' written inside the transaction, a rollback removes it too.
            Rs.Open("Select * from XX_RegistrazioneCorrispettiviIxbetix where DataRegistrazione = " + DataXSql(LabelDataImportazione.Text.Substring(0, 10)), Db, 0, 2)
            Rs.AddNew()
            Rs.Fields("DataRegistrazione").Value = LabelDataImportazione.Text.Substring(0, 10)
            Rs.Update()
            Rs.Close()

            '=== COMMIT TRANSAZIONE
            Db.CommitTrans()

            ' Shown only after the commit has succeeded; any failure before it goes to Catch
            ' instead.
            MsgBox("Operazione completata con successo", MsgBoxStyle.Information, "Creazione scrittura primanota")
        Catch ex As Exception
            ' Any failure after BeginTrans undoes every insert and counter update of this posting.
            ' The recordsets still open are closed first.
            If Rs.State = 1 Then Rs.Close()
            ' Rs needs no Nothing check because it is created before Try. RsTmp and RsTmpDett may
            ' never have been created, and State = 1 means a recordset is still open.
            If RsTmp IsNot Nothing AndAlso RsTmp.State = 1 Then RsTmp.Close()
            If RsTmpDett IsNot Nothing AndAlso RsTmpDett.State = 1 Then RsTmpDett.Close()
            ' Undoes every insert, balance change and counter update of this run, including the
            ' VAT-journal counter already saved and the emptied scratch table.
            Db.RollbackTrans()   'ROLLBACK TRANSAZIONE
            ' ErrorToString returns the text of the last Visual Basic error, which is the only
            ' report the user gets; ex itself is not shown.
            MsgBox(ErrorToString())
        End Try
    End Sub

End Class
