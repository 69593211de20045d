' Holds application-wide state as public module members: grid and search settings, the two ADODB
' connections, connection and user settings, and shared form instances. Code anywhere in the
' program reads and writes these members directly. ActivatePrevInstance looks for a running window
' with a given title, brings it to the front and ends this process. GeneraPrimanota posts a
' two-line journal entry through Db. It takes the next entry and document numbers, updates the
' monthly debit and credit totals of both accounts, and stores the new numbers last. It relies on
' the caller's open transaction to hold its row locks.
Imports ADODB
Module ModVariabili

    ''' <summary>
    ''' OpenIcon restores a minimized window and SetForegroundWindow activates it; both take the
    ''' handle as a 32-bit Integer.
    ''' </summary>
    Declare Function OpenIcon Lib "user32" (ByVal hwnd As Integer) As Integer
    Declare Function SetForegroundWindow Lib "user32" (ByVal hwnd As Integer) As Integer
    ''' <summary>
    ''' A VB array declared with (10) has indexes 0 to 10, so these hold 11 and 101 elements.
    ''' </summary>
    Public Cliente(10) As String
    Public Assicurata(100) As Long

    Public Versione As String = "1.0.14"

    Public frm_Main_attivo As Boolean = False
    Public fileini As String = "CreaWEB.ini"
    '-------------------------------
    'Tipogriglia() = Tipo della Griglia (0 singola colonna, editabile, OPTIONBOX, 1 doppia colonnaora, 2 tripla colonnaora)
    Public Tipogriglia(50) As String
    '   coldata() = larghezza della colonna  (Valore in Twips)
    Public coldata(50) As Integer
    '   tipoDatoGriglia() = Tipo del dato colonna (1 numerico, 2 data, 4 alfanumerico, 5 checkBox 6 OptionBox
    Public tipoDatoGriglia(10) As Integer
    '---------------------------------------------
    '   CERCA
    Public cerca_descrizione(10) As String
    Public cerca_campi(10) As String
    Public cerca_parametriQuery As String
    Public cerca_NparametriQuery As Integer
    Public cerca_ncampi As Byte
    Public cerca_grdrow As Integer
    Public cerca_cercato As Boolean = True
    Public cerca_NRecords As Integer
    '-------------------------------------
    Public QryElenco As String
    Public VoceElenco(200) As String
    Public tipoColonnaListView(200) As Integer

    Public conDataTable As String
    ''' <summary>
    ''' Db is created here but must be opened elsewhere before GeneraPrimanota runs, since every
    ''' query there goes through it.
    ''' </summary>
    Public RSElenco As New Recordset
    Public Db As New Connection       'primo database utilizzato

    Public coloreCampiObbligatori As Color
    Public colore As Color

    Public DbCreaWEB As New Connection       'secondo database utilizzato

    Public ErroreRegistrazione As Long
    Public TipoDataBase As String

    '----------------------
    Public ServerXXX As String
    Public DataBaseXXX As String
    Public UserXXX As String
    Public PasswordXXX As String
    Public DriverXXX As String

    Public TipoStampa As Integer

    Public QueryGlobale As String

    Public Const MsgWarning As String = " A T T E N Z I O N E !!!"

    Public CreaPreparazione As Integer
    Public AnalisiPreparazione As Integer
    Public PreparazioneMassiva As Integer
    Public PreparazioneOrdini As Integer
    Public TipoOperazione As Integer
    Public DaSito As String
    Public NonDaSito As String
    Public AnnoDefault As Integer

    Public StampaDtaDal As Date
    Public StampaDtaAl As Date
    Public NPrep As Integer
    Public StampanteEtichette As String
    Public QtaLettura As Long
    Public Magazzino As String
    Public EtiRiga As Integer
    Public EtiColonna As Integer
    Public PwAccesso As String
    Public NomeUtente As String

    Public TipoUtente As Integer
    Public Negozio As String
    Public UserPGM As String
    Public PasswordPGM As String
    Public TipoDDT As Integer
    Public NPreparazione As Long
    Public StartupPath As String
    Public TipoDisattiva As Integer
    Public TipoPianificazione As Integer
    ''' <summary>
    ''' Year(Now) is converted to text once, when the module initializes, so the value stays the
    ''' same for the life of the process.
    ''' </summary>
    Public AnnoCorrente As String = Year(Now)
    Public Vettore As String
    ''' <summary>
    ''' One shared form of each kind is created when the module initializes and is reused wherever
    ''' these members are referenced.
    ''' </summary>
    Public Frm_Logo As New FrmLogo
    Public Frm_Elenco As New Frmelenco
    Public frm_Synolio_attivo As Boolean
    Public PercorsoCoop As String
    Public OutputOrdini As String
    Public Frm_PreparaDDT_Attivo As Boolean
    Public TipoGestioneArticoli As Integer
    Public CorreggiInventario As Boolean

    ''' <summary>
    ''' The title match compares upper-cased text, so letter case does not matter. The loop stops at
    ''' the first process whose main window title matches.
    ''' </summary>
    Sub ActivatePrevInstance(ByVal argStrAppToFind As String)
        Dim StrWinTitle As String
        Dim lHwnd As Long
        Dim PrevInstance As New Process
        Dim PrevInstances() As Process
        Dim lRet As Long

        lHwnd = 0
        PrevInstances = Process.GetProcesses
        For Each PrevInstance In PrevInstances

            StrWinTitle = UCase(PrevInstance.MainWindowTitle)
            If StrWinTitle = UCase(argStrAppToFind) Then
                MsgBox("Un'altra istanza di " & argStrAppToFind & " è già in esecuzione. Non puoi eseguire DUE istanze contemporaneamente.")
                ' The handle is narrowed to Int32 to fit the Integer parameters of the user32
                ' declarations.
                lHwnd = PrevInstance.MainWindowHandle.ToInt32
                Exit For
            End If
        Next

        ' With no match the caller's start-up simply continues. After a match the other window is
        ' restored and activated, and End then stops this process at once.
        If lHwnd = 0 Then Exit Sub

        ' Restore the program.
        lRet = OpenIcon(lHwnd)

        ' Activate the application.
        lRet = SetForegroundWindow(lHwnd)

        ' End the application.
        End
    End Sub

    ''' <summary>
    ''' DtaReg must read as day/month/year with two-digit day and month and a four-digit year; dots
    ''' are accepted as separators. Importo is debited to ContoDare and credited to ContoAvere, and
    ''' the reference number written to RefNo is returned.
    ''' </summary>
    Function GeneraPrimanota(ByVal Causale As String, ByVal DtaReg As String, ByVal Importo As Double, ByVal ContoDare As String, ByVal ContoAvere As String) As String

        Dim RS As New Recordset
        Dim RS1 As New Recordset
        Dim RSBalance As New Recordset
        Dim PrimaNota As String
        Dim JournalEntryId As Long
        Dim NrDocumNC As Long

        ' The substrings below depend on fixed positions: characters 4–5 give the month, 7–10 the
        ' year and 9–10 the two-digit year.
        DtaReg = DtaReg.Replace(".", "/")

        ' Touching both counters first locks their rows until the caller's transaction ends, so
        ' a posting made at the same time waits here and cannot read the same numbers.
        Db.Execute("Update MA_IDNumbers set LastId = LastId where CodeType = 3801095")
        Db.Execute("Update MA_NonFiscalNumbers set LastDocNo = LastDocNo where CodeType = 3735558")
        RS.Open("Select * from MA_IDNumbers where CodeType = 3801095", Db, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockReadOnly, CommandTypeEnum.adCmdText)
        JournalEntryId = RS!LastId
        RS.Close()
        ' The document counter is kept per year. A row for DtaReg's year must already exist,
        ' because none is created here.
        RS.Open("Select * from MA_NonFiscalNumbers where CodeType = 3735558 and BalanceYear = " & CInt(DtaReg.Substring(6, 4)), Db, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockReadOnly, CommandTypeEnum.adCmdText)

        NrDocumNC = RS!LastDocNo

        RS.Close()

        ' The incremented numbers are written back only at the end, so the locks taken above keep
        ' them reserved while the rows are inserted.
        JournalEntryId = JournalEntryId + 1
        NrDocumNC = NrDocumNC + 1

        ' The filter only serves to open an updatable recordset on the table so that AddNew can
        ' insert into it.
        RS1.Open("Select * From MA_JournalEntries where JournalEntryId = 0", Db, CursorTypeEnum.adOpenForwardOnly, LockTypeEnum.adLockOptimistic)
        RS1.AddNew()
        RS1("AccTpl") = Causale
        RS1("PostingDate") = DtaReg
        ' The two-digit year, a dash and the counter padded to five digits: a last number of 41
        ' becomes 42 and gives yy-00042.
        RS1("RefNo") = DtaReg.Substring(8, 2) & "-" & NrDocumNC.ToString("00000")
        RS1("DocumentDate") = DtaReg
        RS1("DocNo") = ""
        RS1("TotalAmount") = Importo
        RS1("JournalEntryId") = JournalEntryId
        RS1("AccrualDate") = DtaReg
        RS1("CodeType") = 5177344
        RS1("Currency") = "EUR"
        RS1("ValueDate") = DtaReg
        RS1("TransactionType") = 6225920
        RS1("Nature") = 9306112
        RS1("Posted") = 1
        RS1("TBCreated") = Now
        RS1("TbModified") = Now
        RS1("TBCreatedID") = 0
        RS1("TbModifiedID") = 0
        RS1("LastSubID") = 2          '1=0 Preparazione GDO   2= Invio al Cliente
        RS1("DocumentStatus") = 544342016
        RS1("AdjCustSuppType") = 3211264
        RS1("CRRefType") = 27066368
        ' Built in the same way as RefNo, so the returned value matches the stored reference.
        PrimaNota = DtaReg.Substring(8, 2) & "-" & NrDocumNC.ToString("00000")
        RS1.Update()
        RS1.Close()
        RS1.Open("Select * From MA_JournalEntriesGLDetail where JournalEntryId = 0", Db, CursorTypeEnum.adOpenForwardOnly, LockTypeEnum.adLockOptimistic)
        RS1.AddNew()
        RS1("JournalEntryId") = JournalEntryId
        RS1("AccRsn") = Causale
        RS1("Line") = 1
        RS1("PostingDate") = DtaReg
        RS1("AccrualDate") = DtaReg
        RS1("CodeType") = 5177344
        RS1("Account") = ContoDare
        RS1("AmountType") = 6356992
        RS1("CustSuppType") = 3211264
        RS1("CustSupp") = ""
        RS1("DebitCreditSign") = 4980736
        RS1("Amount") = Importo
        RS1("Nature") = 9306112
        RS1("Currency") = "EUR"
        RS1("FiscalAmount") = Importo
        RS1("ValueDate") = DtaReg
        RS1("Posted") = 1
        RS1("TBCreated") = Now
        RS1("TbModified") = Now
        RS1("TBCreatedID") = 0
        RS1("TbModifiedID") = 0
        RS1("SubId") = 1

        RS1.Update()

        ' One balance row per account, fiscal year and month. Doubling apostrophes keeps an
        ' account code that contains a quote from ending the SQL literal.
        RSBalance.Open("Select * from MA_ChartOfAccountsBalances where Account = '" & ContoDare.Replace("'", "''") &
      "' and FiscalYear = " & CInt(DtaReg.Substring(6, 4)) & " and BalanceMonth = " & CInt(DtaReg.Substring(3, 2)) &
      " and BalanceType = 3145730 and Nature = 9306112", Db, CursorTypeEnum.adOpenForwardOnly, LockTypeEnum.adLockOptimistic)
        ' With no row yet for that month, a new one starts from zero debit and credit, so the
        ' addition below works the same in both cases.
        If RSBalance.EOF Then
            RSBalance.AddNew()
            RSBalance!Account = ContoDare
            RSBalance!FiscalYear = DtaReg.Substring(6, 4)
            RSBalance!BalanceYear = DtaReg.Substring(6, 4)
            RSBalance!BalanceType = 3145730
            RSBalance!BalanceMonth = DtaReg.Substring(3, 2)
            RSBalance!Debit = 0
            RSBalance!Credit = 0
            RSBalance!Nature = 9306112
            RSBalance!Currency = "EUR"
            RSBalance!TBCreated = Now
            RSBalance!TbModified = Now
            RSBalance!TBCreatedID = 0
            RSBalance!TbModifiedID = 0
        End If

        ' Adds to whatever total the row already had, so repeated postings in a month add up.
        RSBalance!Debit += Importo
        RSBalance!TbModified = Now
        RSBalance!TbModifiedID = 0
        RSBalance.Update()
        RSBalance.Close()

        RS1.AddNew()

        RS1("JournalEntryId") = JournalEntryId
        RS1("AccRsn") = Causale
        RS1("Line") = 2
        RS1("PostingDate") = DtaReg
        RS1("AccrualDate") = DtaReg
        RS1("CodeType") = 5177344
        RS1("Account") = ContoAvere
        RS1("AmountType") = 6356992
        RS1("CustSuppType") = 3211264
        RS1("CustSupp") = ""
        RS1("DebitCreditSign") = 4980737
        RS1("Amount") = Importo
        RS1("Nature") = 9306112
        RS1("Currency") = "EUR"
        RS1("FiscalAmount") = Importo
        RS1("ValueDate") = DtaReg
        RS1("Posted") = 1
        RS1("TBCreated") = Now
        RS1("TbModified") = Now
        RS1("TBCreatedID") = 0
        RS1("TbModifiedID") = 0
        RS1("SubId") = 2

        RS1.Update()
        RS1.Close()

        ' Same lookup-or-create as for the debit account, this time for ContoAvere.
        RSBalance.Open("Select * from MA_ChartOfAccountsBalances where Account = '" & ContoAvere.Replace("'", "''") &
      "' and FiscalYear = " & CInt(DtaReg.Substring(6, 4)) & " and BalanceMonth = " & CInt(DtaReg.Substring(3, 2)) &
      " and BalanceType = 3145730 and Nature = 9306112", Db, CursorTypeEnum.adOpenForwardOnly, LockTypeEnum.adLockOptimistic)
        If RSBalance.EOF Then
            RSBalance.AddNew()
            RSBalance!Account = ContoAvere
            RSBalance!FiscalYear = DtaReg.Substring(6, 4)
            RSBalance!BalanceYear = DtaReg.Substring(6, 4)
            RSBalance!BalanceType = 3145730
            RSBalance!BalanceMonth = DtaReg.Substring(3, 2)
            RSBalance!Debit = 0
            RSBalance!Credit = 0
            RSBalance!Nature = 9306112
            RSBalance!Currency = "EUR"
            RSBalance!TBCreated = Now
            RSBalance!TbModified = Now
            RSBalance!TBCreatedID = 0
            RSBalance!TbModifiedID = 0
        End If

        ' Only Credit changes here; Debit keeps its existing or zero value.
        RSBalance!Credit += Importo
        RSBalance!TbModified = Now
        RSBalance!TbModifiedID = 0
        RSBalance.Update()
        RSBalance.Close()

        ' Stores the new last entry id only after every row has been written. It is reopened with
        ' an optimistic lock because the first read was read-only.
        RS.Open("Select * from MA_IDNumbers where CodeType = 3801095", Db, CursorTypeEnum.adOpenForwardOnly, LockTypeEnum.adLockOptimistic)

        RS!LastId = JournalEntryId
        RS.Update()
        RS.Close()

        ' Stores the new last document number in the row for DtaReg's year.
        RS.Open("Select * from MA_NonFiscalNumbers where CodeType = 3735558 and BalanceYear = " & CInt(DtaReg.Substring(6, 4)), Db, CursorTypeEnum.adOpenForwardOnly, LockTypeEnum.adLockOptimistic)

        RS!LastDocNo = NrDocumNC
        RS.Update()
        RS.Close()

        Return PrimaNota

    End Function

End Module
