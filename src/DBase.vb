' Connects the program to its SQL Server databases and gives forms shared helpers for moving
' values between tagged text boxes and ADO recordsets, for pick-lists, and for exporting query
' results to Excel or to semicolon-separated text. Connettidb must run first: it opens the ADO
' connections Db and DbCreaWEB and builds conDataTable, which CreaDataTable later passes to
' SqlClient. Several routines share the single recordset RSElenco and the VoceElenco array.
' RSElenco must therefore be closed before one of them opens it again, and the list dialog's
' choice is read back from VoceElenco. Text boxes describe their binding in a comma-separated Tag,
' which Riempio_Campo, Riempio_Record and Vuoto_Campo read with the same layout.
Imports System.Data.SqlClient
Imports ADODB
Imports System.IO

Module DBase
    ''' <summary>
    ''' Builds one connection string per target from the same server, user and password. It may be
    ''' called again to reconnect, and it ends the whole application if either connection cannot be
    ''' opened.
    ''' </summary>
    Public Sub Connettidb()
        Dim conDB As String
        ' ADO string for Db; the password passes through DECRIPTA before use.
        conDB = "server=" & ServerXXX & ";driver=" & DriverXXX & ";uid=" & UserXXX & ";pwd=" & DECRIPTA(PasswordXXX) & ";DATABASE=" & DataBaseXXX
        ' conDataTable leaves out the driver keyword because CreaDataTable hands it to SqlClient,
        ' whose connection strings do not accept that keyword.
        conDataTable = "server=" & ServerXXX & ";uid=" & UserXXX & ";pwd=" & DECRIPTA(PasswordXXX) & ";DATABASE=" & DataBaseXXX
        ' Closing first lets this routine be called again. The error raised when Db is not open is
        ' ignored; both connections are opened together, so DbCreaWEB is open whenever Db is.
        Try
            Db.Close()
            DbCreaWEB.Close()
        Catch ex As Exception
        End Try
        Try
            ' Client-side cursors let the static recordsets opened elsewhere on Db be scrolled and
            ' counted locally.
            Db.CursorLocation = CursorLocationEnum.adUseClient
            Db.ConnectionTimeout = 30    ' Safe default.
            'Apre la connessione tramite SQL serve.
            Db.Open(conDB)
            ' Commands on Db may run for up to 180 seconds before ADO gives up.
            Db.CommandTimeout = 180    ' 0 = nessun limite
            '*********************************************************
            conDB = "server=" & ServerXXX & ";driver=" & DriverXXX & ";uid=" & UserXXX & ";pwd=" & DECRIPTA(PasswordXXX) & ";DATABASE=" & "CreaWEB"
            DbCreaWEB.CursorLocation = CursorLocationEnum.adUseClient
            DbCreaWEB.ConnectionTimeout = 30    ' Safe default.
            'Apre la connessione tramite SQL serve.
            DbCreaWEB.Open(conDB)
            DbCreaWEB.CommandTimeout = 180    ' 0 = nessun limite

        Catch Err As Exception
            ' After the message, End stops the program, so callers never continue without both
            ' connections open.
            MsgBox("Impossibile Connettersi al database." & vbCr & Err.Message, MsgBoxStyle.Critical, "Attenzione")
            End
        End Try

    End Sub
    ''' <summary>
    ''' Shows one recordset field in a text box. The Tag is split on commas: element 0 is the type
    ''' code, 1 is the digit width for type 10, 2 is the decimals for type 0, and 4 is the field
    ''' name; element 3 is not read here. A field name of XXX, in any case, marks an unbound box and
    ''' leaves it untouched.
    ''' </summary>
    Public Sub Riempio_Campo(ByVal txt As TextBox, ByVal xrs As Recordset)
        Dim Testo As String, Parti As Object, NomeCampo As String
        Testo = txt.Tag
        Parti = Testo.Split(",")
        ' The Tag must have at least five comma-separated parts, or indexing Parti(4) fails.
        NomeCampo = Parti(4)
        If UCase(NomeCampo) = "XXX" Then Exit Sub
        '_____________________________________________________________________________________
        Select Case Parti(0)
            '_____________________________________________________________________________________
            Case "0" 'Campo di tipo numerico
                ' DBNull.ToString gives an empty string, so Null fields take the Else branch and
                ' clear the box.
                If xrs.Fields(NomeCampo).Value.ToString <> "" Then
                    If Parti(2) = 0 Then
                        txt.Text = xrs.Fields(NomeCampo).Value
                    Else
                        ' Builds a fixed-decimal mask: decimals 2 give "0." & "00" = "0.00", so
                        ' 12.5 shows as 12.50 with the culture's separator. Mid caps the mask at
                        ' ten decimals.
                        Testo = "0." & Mid("0000000000", 1, Parti(2))
                        txt.Text = Format(xrs.Fields(NomeCampo).Value, Testo)
                    End If
                Else
                    txt.Text = ""
                End If
                '_____________________________________________________________________________________
            Case "1" 'Campo di tipo stringa
                If xrs.Fields(NomeCampo).Value.ToString <> "" Then
                    ' Trim removes the padding that fixed-width char columns return.
                    txt.Text = Trim(xrs.Fields(NomeCampo).Value)
                Else
                    txt.Text = ""
                End If
                '________________________________________________________________________________
            Case "2" 'Campo Data
                If xrs.Fields(NomeCampo).Value.ToString <> "" Then
                    ' Day/month/year display; Riempio_Record writes this text back as it stands.
                    txt.Text = Format(xrs.Fields(NomeCampo).Value, "dd/MM/yyyy")
                Else
                    txt.Text = ""
                End If
                '_______________________________________________________________________________
            Case "3" 'Campo Boolean
                If xrs.Fields(NomeCampo).Value.ToString <> "" Then
                    txt.Text = Trim(xrs.Fields(NomeCampo).Value)
                Else
                    txt.Text = ""
                End If
                '________________________________________________________________________________
            Case "4" 'campo Ora
                If xrs.Fields(NomeCampo).Value.ToString <> "" Then
                    ' Only hours and minutes in 24-hour form are shown; seconds are dropped.
                    txt.Text = Format(xrs.Fields(NomeCampo).Value, "HH:mm")
                Else
                    txt.Text = ""
                End If
                '________________________________________________________________________________
            Case "10" 'campo intero
                If xrs.Fields(NomeCampo).Value.ToString <> "" Then
                    ' Zero-padding mask of Parti(1) digits: width 5 gives "00000", so 42 shows as
                    ' 00042. Val keeps only the leading number of the stored value.
                    Testo = Mid("000000000000000000000000000000", 1, Parti(1))
                    txt.Text = Format(Val(xrs.Fields(NomeCampo).Value), Testo)
                Else
                    txt.Text = ""
                End If

        End Select
    End Sub
    ''' <summary>
    ''' Inverse of Riempio_Campo for the same Tag: it copies the box text into the field of the
    ''' current record but does not call Update, which is left to the caller, for example through
    ''' record_update. An empty box leaves the field as it was rather than clearing it.
    ''' </summary>
    Public Sub Riempio_Record(ByVal txt As TextBox, ByVal xrs As Recordset)
        Dim Testo As String, Parti As Object, NomeCampo As String
        Testo = txt.Tag
        Parti = Testo.Split(",")
        NomeCampo = Parti(4)
        If UCase(NomeCampo) = "XXX" Then Exit Sub
        If txt.Text <> "" Then
            If Parti(0) = "0" Then
                ' Type 0 goes through CDbl, which reads the text with the current culture's
                ' decimal separator; text that is not a number raises here.
                xrs.Fields(NomeCampo).Value = CDbl(txt.Text)
            Else
                ' Every other type reaches ADO as text and is converted to the field's type by the
                ' provider, so dates must be in a form it accepts.
                xrs.Fields(NomeCampo).Value = txt.Text
            End If
        End If

    End Sub
    ''' <summary>
    ''' Resets a tagged box: numeric types show a formatted zero and all others an empty string.
    ''' Unlike the two routines above, it ignores the XXX field name and needs only three Tag parts.
    ''' </summary>
    Public Sub Vuoto_Campo(ByVal txt As TextBox)

        Dim Parti As Object, Testo As String

        Testo = txt.Tag
        Parti = Testo.Split(",")
        ' Val turns the type code into a number, so the string case "10" below is matched
        ' numerically.
        Select Case Val(Parti(0))
            Case 0
                If Parti(2) = 0 Then
                    txt.Text = "0"
                Else
                    Testo = "0." & Mid("0000000000", 1, Parti(2))
                    ' Same mask as in Riempio_Campo: two decimals give 0.00.
                    txt.Text = Format(0, Testo)
                End If

            Case "10"
                ' Width 4 gives "0000", which is what zero shows as.
                Testo = Mid("000000000000000000000000000000", 1, Parti(1))
                txt.Text = Format(0, Testo)
            Case Else
                txt.Text = ""

        End Select

    End Sub
    ''' <summary>
    ''' Drives a running Excel instance through late binding: the field names go in row 1, each
    ''' record fills the next row with one cell per field, and Excel is left open and visible for
    ''' the user. The Db parameter, not the module connection of the same name, is the one queried.
    ''' No Excel is started when the query returns no rows.
    ''' </summary>
    Public Sub esporta_Query_xls(ByVal Query As String, ByVal Db As Connection)
        If Query = "" Then Exit Sub
        Dim app As Object, rs As Recordset, rsCols As Recordset
        Dim FoglioCorr, i As Integer
        Cursor.Current = Cursors.WaitCursor
        rs = New Recordset
        rsCols = New Recordset
        rs.Open(Query, Db, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockReadOnly)
        If rs.EOF Then
            rs.Close()
            Exit Sub
        End If
        ' CreateObject binds at run time, so Excel must be installed on the machine and every app
        ' call is late-bound.
        app = CreateObject("Excel.application") 'avvio Excel
        app.Workbooks.Add()
        rs.MoveFirst()
        FoglioCorr = 1 'il foglio da reperire dovrà essere compilata dalla cella A1
        For i = 0 To rs.Fields.Count - 1 'ricavo i nomi delle colonne dalla tabella i nomi della tabella
            ' Row 1 holds the field names; data starts at row 2 because FoglioCorr is raised
            ' before each record.
            app.cells(FoglioCorr, i + 1).Formula = rs.Fields(i).Name 'vado nella prima cella e scrivo i nomi delle colonne ricavate
        Next i
        While Not rs.EOF
            FoglioCorr = FoglioCorr + 1 ' incremento il numero della cella per ogni iterazione che mi sposta per ogni riga
            'può anche essere scritto Cell.Column.value che stà ad indicare n°colonna
            'Cell.row.value che stà a scrivere n°riga

            For i = 0 To rs.Fields.Count - 1 'aggiungo il contenuto delle tabelle alle celle man mano che le scorro alle varie colonne
                Select Case rs.Fields(i).Type
                    Case DataTypeEnum.adSmallInt, DataTypeEnum.adInteger, DataTypeEnum.adDouble, DataTypeEnum.adCurrency, DataTypeEnum.adBoolean, DataTypeEnum.adDecimal, DataTypeEnum.adTinyInt, DataTypeEnum.adBigInt, DataTypeEnum.adBinary, DataTypeEnum.adNumeric
                        ' Numeric and boolean values are written unchanged, so Excel stores them
                        ' as numbers.
                        app.cells(FoglioCorr, i + 1).Formula = rs.Fields(i).Value
                    Case DataTypeEnum.adChar, DataTypeEnum.adVarChar, DataTypeEnum.adLongVarChar, DataTypeEnum.adWChar, DataTypeEnum.adVarWChar
                        ' The leading apostrophe makes Excel keep the value as text and so
                        ' preserves leading zeros. The & "" turns a Null into an empty string
                        ' before Trim.
                        app.cells(FoglioCorr, i + 1).Formula = "'" & Trim(rs.Fields(i).Value & "")
                    Case DataTypeEnum.adDate, DataTypeEnum.adDBTimeStamp
                        ' Null dates are skipped, which leaves the cell empty.
                        If IsDBNull(rs.Fields(i).Value) = False Then app.cells(FoglioCorr, i + 1).Formula = rs.Fields(i).Value
                    Case Else
                        ' Any other field type shows this message once per record, with the
                        ' one-based column number, and leaves the cell empty.
                        MsgBox("errore ! dato non riconosciuto" & CStr(i + 1))
                End Select
            Next i
            rs.MoveNext()
            ' Lets the window repaint during long exports.
            Application.DoEvents()
        End While
        app.Visible = True
        ' Only the reference is released; Excel keeps running with the workbook for the user.
        app = Nothing
        rs.Close()
        Cursor.Current = Cursors.Default
    End Sub
    ''' <summary>
    ''' Same Excel export as esporta_Query_xls, but it always queries the module connection Db, goes
    ''' through the shared RSElenco and advances progress bar T by one per record. The caller must
    ''' set T.Maximum to at least the record count, since a ProgressBar rejects a Value above its
    ''' Maximum.
    ''' </summary>
    Public Sub esporta_Query_xls_ProgBar(ByVal Query As String, ByRef T As ProgressBar)
        If Query = "" Then Exit Sub
        Dim app As Object, rsCols As Recordset
        Dim FoglioCorr, i As Integer
        Cursor.Current = Cursors.WaitCursor
        RSElenco = New Recordset
        rsCols = New Recordset
        RSElenco.Open(Query, Db, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockReadOnly)
        If RSElenco.EOF Then
            RSElenco.Close()
            Exit Sub
        End If
        app = CreateObject("Excel.application") 'avvio Excel
        app.Workbooks.Add()
        RSElenco.MoveFirst()
        FoglioCorr = 1 'il foglio da reperire dovrà essere compilata dalla cella A1
        For i = 0 To RSElenco.Fields.Count - 1 'ricavo i nomi delle colonne dalla tabella i nomi della tabella
            app.cells(FoglioCorr, i + 1).Formula = RSElenco.Fields(i).Name  'vado nella prima cella e scrivo i nomi delle colonne ricavate
        Next i
        ' Resetting lets a second export start the bar from empty.
        T.Value = 0
        While Not RSElenco.EOF
            T.Value = T.Value + 1
            FoglioCorr = FoglioCorr + 1 ' incremento il numero della cella per ogni iterazione che mi sposta per ogni riga
            'può anche essere scritto Cell.Column.value che stà ad indicare n°colonna
            'Cell.row.value che stà a scrivere n°riga

            For i = 0 To RSElenco.Fields.Count - 1 'aggiungo il contenuto delle tabelle alle celle man mano che le scorro alle varie colonne
                Select Case RSElenco.Fields(i).Type
                    Case DataTypeEnum.adSmallInt, DataTypeEnum.adInteger, DataTypeEnum.adDouble, DataTypeEnum.adCurrency, DataTypeEnum.adBoolean, DataTypeEnum.adDecimal, DataTypeEnum.adTinyInt, DataTypeEnum.adBigInt, DataTypeEnum.adBinary, DataTypeEnum.adNumeric
                        app.cells(FoglioCorr, i + 1).Formula = RSElenco.Fields(i).Value
                    Case DataTypeEnum.adChar, DataTypeEnum.adVarChar, DataTypeEnum.adLongVarChar, DataTypeEnum.adWChar, DataTypeEnum.adVarWChar
                        app.cells(FoglioCorr, i + 1).Formula = "'" & Trim(RSElenco.Fields(i).Value & "")
                    Case DataTypeEnum.adDate, DataTypeEnum.adDBTimeStamp
                        If IsDBNull(RSElenco.Fields(i).Value) = False Then app.cells(FoglioCorr, i + 1).Formula = RSElenco.Fields(i).Value
                    Case Else
                        MsgBox("errore ! dato non riconosciuto" & CStr(i + 1))
                End Select
            Next i
            RSElenco.MoveNext()
            Application.DoEvents()
        End While
        app.Visible = True
        app = Nothing
        RSElenco.Close()
        Cursor.Current = Cursors.Default
    End Sub
    ''' <summary>
    ''' Writes the query result to a fixed CSV path with the field names as the first line, then one
    ''' line per record, with every field followed by a semicolon, and advances T by one per record.
    ''' Values are written with no quoting, so a value that contains a semicolon or a line break
    ''' shifts the columns of its line.
    ''' </summary>
    Public Sub Esporta_Query_CSV_ProgBar(ByVal Query As String, ByRef T As ProgressBar)
        If Query = "" Then Exit Sub
        Cursor.Current = Cursors.WaitCursor
        RSElenco = New Recordset
        Dim rsCols As Recordset
        Dim FoglioCorr As Integer
        rsCols = New Recordset
        RSElenco.Open(Query, Db, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockReadOnly)
        If RSElenco.EOF Then
            RSElenco.Close()
            Exit Sub
        End If
        Dim NomeFile As String, FFile As Integer, Stringa As String, Rigo As Integer
        ' Fixed output path; OpenMode.Output replaces any existing file.
        NomeFile = "P:\Cyleria\Cydenex.csv"
        ' File number 1 is used directly rather than one from FreeFile, so no other file may be
        ' open under number 1 at the same time.
        FFile = 1
        Stringa = ""
        Rigo = 0

        'crea il file
        Try
            FileOpen(FFile, NomeFile, OpenMode.Output)
        Catch Err As Exception
            MsgBox("Impossibile accedere a """ & NomeFile & """", MsgBoxStyle.Critical, "Errore")
            Exit Sub
        End Try
        ' The file is closed even when a row fails, so file number 1 is free for the next export.
        Try
            RSElenco.MoveFirst()
            T.Value = 0
            While Not RSElenco.EOF
                T.Value = T.Value + 1
                ' FoglioCorr starts at 0, so it equals 1 only on the first record: the header line
                ' is written exactly once, just before the first data line.
                FoglioCorr = FoglioCorr + 1 ' incremento il numero della cella per ogni iterazione che mi sposta per ogni riga
                Stringa = ""
                If FoglioCorr = 1 Then
                    For Rigo = 0 To RSElenco.Fields.Count - 1
                        ' Every name, the last included, is followed by a semicolon: fields Code
                        ' and Name give "Code;Name;".
                        Stringa &= RSElenco.Fields(Rigo).Name & ";"
                    Next
                    PrintLine(FFile, Stringa)
                    Stringa = ""
                End If
                For Rigo = 0 To RSElenco.Fields.Count - 1
                    ' The & operator turns a Null value into an empty string, and dates and
                    ' numbers take the current culture's text form.
                    Stringa &= RSElenco.Fields(Rigo).Value & ";"
                Next
                PrintLine(FFile, Stringa)
                RSElenco.MoveNext()
                Application.DoEvents()
            End While
        Finally
            FileClose(FFile)
        End Try
        ' Reached only when every row was written; an exception in the loop leaves the routine
        ' once the Finally block has closed the file.
        RSElenco.Close()
        Cursor.Current = Cursors.Default
    End Sub
    ''' <summary>
    ''' Same semicolon format as Esporta_Query_CSV_ProgBar, but it writes to the caller's NomeFile,
    ''' queries Db through a private recordset and has no progress bar. NomeFile is passed ByRef but
    ''' only read.
    ''' </summary>
    Public Sub Esporta_Query_CSV(ByVal Query As String, ByRef NomeFile As String)
        Dim FoglioCorr, i As Integer
        If Query = "" Then Exit Sub
        Cursor.Current = Cursors.WaitCursor
        Dim rs As Recordset, rsCols As Recordset
        rs = New Recordset
        rsCols = New Recordset
        rs.Open(Query, Db, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockReadOnly)
        If rs.EOF Then
            rs.Close()
            Exit Sub
        End If
        Dim FFile As Integer, Stringa As String, Rigo As Integer
        Stringa = ""
        Rigo = 0
        FFile = 1
        'crea il file
        Try
            ' Output mode creates the file or truncates an existing one.
            FileOpen(FFile, NomeFile, OpenMode.Output)
        Catch Err As Exception
            MsgBox("Impossibile accedere a """ & NomeFile & """", MsgBoxStyle.Critical, "Errore")
            Exit Sub
        End Try
        rs.MoveFirst()
        While Not rs.EOF
            FoglioCorr = FoglioCorr + 1 ' incremento il numero della cella per ogni iterazione che mi sposta per ogni riga
            Stringa = ""
            ' True only on the first record, since FoglioCorr starts at 0, so the header is
            ' written once.
            If FoglioCorr = 1 Then
                For i = 0 To rs.Fields.Count - 1
                    Stringa &= rs.Fields(i).Name & ";"
                Next
                PrintLine(FFile, Stringa)
                Stringa = ""
            End If
            For i = 0 To rs.Fields.Count - 1
                Stringa &= rs.Fields(i).Value & ";"
            Next
            PrintLine(FFile, Stringa)
            rs.MoveNext()
            Application.DoEvents()
        End While
        ' File number 1 is released here, after the last line.
        FileClose(FFile)
        rs.Close()
        Cursor.Current = Cursors.Default
    End Sub
    ''' <summary>
    ''' Saves pending changes on RS, such as those made by Riempio_Record. The result is True
    ''' whenever Update returns; a failing Update raises to the caller instead of returning False.
    ''' </summary>
    Public Function record_update(ByVal RS As Recordset) As Boolean
        record_update = True

        RS.Update()

        Exit Function

    End Function
    ''' <summary>
    ''' Lets the user pick from a list built from Query and puts column campo of the choice into
    ''' txt. Every VoceElenco entry from 0 to 50 is cleared first, so the array needs at least 51
    ''' slots and campo must be at most 50. RSElenco must be closed on entry, since it is opened
    ''' here and closed on exit.
    ''' </summary>
    Public Sub ricercaVeloce(ByRef txt As TextBox, ByVal Query As String, ByVal campo As Byte)
        Dim I As Integer
        For I = 0 To 50
            VoceElenco(I) = ""
        Next

        RSElenco.Open(Query, Db, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockReadOnly)
        If RSElenco.EOF = False Then
            'Chiedo le Modifiche
            VoceElenco(campo) = ""
            ' Reuses the existing Frm_Elenco instance instead of creating one, so that form must
            ' already exist.
            Call riempio_elenco(Frm_Elenco, "", Frm_Elenco.ListView1, "", 800, 0, False, Nothing, 0, True, False, False)
            Frm_Elenco.ShowDialog()
            ' If the slot is still empty after the dialog, as when nothing was chosen, txt keeps
            ' its text.
            If VoceElenco(campo) <> "" Then
                txt.Text = VoceElenco(campo)
            End If
        Else
            MsgBox("Nessun record......")
        End If
        RSElenco.Close()

    End Sub
    ''' <summary>
    ''' Shows the query result in a new list dialog and copies VoceElenco(0) into txt after it
    ''' closes. Any error before the dialog, such as a bad query, jumps to Err_Lista, and the
    ''' routine returns without a message.
    ''' </summary>
    Public Sub listarecords(ByVal query As String, Optional ByRef txt As TextBox = Nothing)
        On Error GoTo Err_Lista
        RSElenco.Open(query, Db, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockReadOnly)
        If RSElenco.EOF = False Then
            'chiede le modifiche
            Frm_Elenco = New Frmelenco
            VoceElenco(0) = ""

            Call riempio_elenco(Frm_Elenco, "", Frm_Elenco.ListView1, "", 0, 0, False, Nothing, 0, True, False, False)
            Frm_Elenco.ShowDialog()
            ' txt is optional: when it is Nothing the assignment fails and Resume Next skips it,
            ' so the call only displays the list.
            On Error Resume Next
            txt.Text = VoceElenco(0)
            ' Error handling is switched off again, so a failure after this point raises to the
            ' caller instead of jumping to Err_Lista.
            On Error GoTo 0
        Else
            MsgBox("Nessun record......")
        End If
        RSElenco.Close()
        Exit Sub
Err_Lista:
    End Sub
    ''' <summary>
    ''' Lets the user choose a row of Tab_Descrizioni and spreads slots 0 to 5 of VoceElenco over
    ''' six boxes: slot 0 into txt and slots 1 to 5 into txt1 to txt5. There is no EOF check, so the
    ''' dialog is shown even for an empty table.
    ''' </summary>
    Public Sub ricercaDescrizione(ByRef txt As TextBox, ByRef txt1 As TextBox, ByRef txt2 As TextBox, _
                                  ByRef txt3 As TextBox, ByRef txt4 As TextBox, ByRef txt5 As TextBox)
        Dim query As String
        query = "SELECT * FROM Tab_Descrizioni"
        RSElenco.Open(query, Db, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockReadOnly)


        VoceElenco(0) = ""
        Call riempio_elenco(Frm_Elenco, "", Frm_Elenco.ListView1, "", 800, 0, False, Nothing, 0, True, False, False)
        Frm_Elenco.ShowDialog()
        ' The boxes change only when slot 0 is filled; otherwise all six keep their text.
        If VoceElenco(0) <> "" Then
            txt1.Text = VoceElenco(1)
            txt2.Text = VoceElenco(2)
            txt3.Text = VoceElenco(3)
            txt4.Text = VoceElenco(4)
            txt5.Text = VoceElenco(5)
            txt.Text = VoceElenco(0)
        End If
        RSElenco.Close()
    End Sub
    ''' <summary>
    ''' Shows a save error from the code stored in ErroreRegistrazione. The two codes listed get a
    ''' fixed message about a duplicate record or zero-length fields; any other code shows the
    ''' description held by the current Err object, so the routine must be called before Err is
    ''' cleared.
    ''' </summary>
    Public Sub ErrRegistrazione()
        If ErroreRegistrazione = -2147217887 Or ErroreRegistrazione = -2147467259 Then
            MsgBox("Attenzione! Record già esistente oppure campi a lunghezza zero non consentiti", MsgBoxStyle.Exclamation, "ATTENZIONE!")
        Else
            MsgBox(Err.Description, MsgBoxStyle.Exclamation, "ATTENZIONE!")
        End If
    End Sub
    ''' <summary>
    ''' Exports through ADO and ADOX instead of Excel automation. The ACE provider opens
    ''' NomeFileExcel as a database, a table named Foglio1 with one column per source field becomes
    ''' the sheet, each source record is added as a row, and T advances by one per record. Text
    ''' longer than 255 characters is cut to its first 255. A row whose short value cannot be stored
    ''' is cancelled and skipped, and the export goes on.
    ''' </summary>
    Public Sub esporta_Query_xls_ado_ProgBar(ByVal query As String, ByVal NomeFileExcel As String, ByRef T As ProgressBar)
        Dim i, j, RigoExcel As Integer
        Dim Conn As Object, Catalog As Object, Tabella As Object, Column As Object, Rs As Object, ConnStr As String
        RSElenco = New Recordset
        RSElenco.Open(query, Db, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockReadOnly)
        If RSElenco.EOF Then
            RSElenco.Close()
            Exit Sub
        End If
        On Error Resume Next
        ' The old file is deleted first; if it does not exist or cannot be deleted, the error is
        ' ignored and the export continues.
        Kill(NomeFileExcel)
        On Error GoTo 0
        RigoExcel = 0
        i = 0
        Conn = CreateObject("ADODB.Connection")
        ConnStr = "Provider=Microsoft.ACE.OLEDB.12.0;" & _
        "Extended Properties=Excel 8.0;Data Source=" & _
        NomeFileExcel
        ' Excel 8.0 in Extended Properties makes the ACE provider use the older binary workbook
        ' format.
        Conn.Open(ConnStr)

        Catalog = CreateObject("ADOX.Catalog")
        Catalog.ActiveConnection = Conn
        Tabella = CreateObject("ADOX.Table")
        Tabella.Name = "Foglio1"

        RSElenco.MoveFirst()
        RigoExcel = 1
        For i = 0 To RSElenco.Fields.Count - 1
            Column = CreateObject("ADOX.Column")
            ' Maps source field types to sheet column types; a type not listed keeps the ADOX
            ' column default.
            Select Case RSElenco.Fields(i).Type
                Case 11
                    Column.Type = vbBoolean
                Case 2, 3, 4, 5, 6, 17, 131
                    Column.Type = 2
                Case 7, 133, 135
                    Column.Type = vbDate
            End Select
            Column.Name = RSElenco.Fields(i).Name
            Tabella.Columns.Append(Column)    ' add jotted column to table
            Column = Nothing
        Next
        ' When the catalog lists exactly two tables, the table with this name is dropped before
        ' the new one is appended; with any other count Append runs directly.
        If Catalog.Tables.Count = 2 Then
            Catalog.Tables.Delete(Tabella.Name)
        End If
        Catalog.Tables.Append(Tabella)    ' add table to catalog (creates table in database)
        Rs = CreateObject("ADODB.Recordset")
        ' Opens the new sheet for writing, so the AddNew and Update calls below add rows to the
        ' workbook.
        Rs.Open("Select * from " & Tabella.Name, Conn, 1, 3)
        T.Value = 0
        While Not RSElenco.EOF
            ' Resume Next covers the start of each row, including the progress bar and AddNew. The
            ' first value short enough to assign switches handling to bb and then off for the rest
            ' of the row.
            On Error Resume Next
            T.Value = T.Value + 1
            RigoExcel = RigoExcel + 1
            Rs.AddNew()
            For j = 0 To RSElenco.Fields.Count - 1
                If IsDBNull(RSElenco.Fields(j).Value) = False Then
                    ' A 300-character note is written as its first 255 characters; shorter values
                    ' are assigned whole.
                    If Len(RSElenco.Fields(j).Value) <= 255 Then
                        ' If this assignment fails, bb cancels the pending new row and execution
                        ' resumes at RigaAnnullata, with the next source record.
                        On Error GoTo bb
                        Rs.Fields(j).Value = RSElenco.Fields(j).Value
                        On Error GoTo 0
                    Else
                        Rs.Fields(j).Value = Mid(RSElenco.Fields(j).Value, 1, 255)
                    End If
                End If
            Next

            ' Skipped for a cancelled row, because bb resumes at RigaAnnullata, which lies after
            ' Update.
            Rs.Update()
RigaAnnullata:
            RSElenco.MoveNext()
        End While
        RSElenco.Close()
cc:
        ' Errors are ignored during cleanup, so a recordset or connection that failed to open does
        ' not stop the release of the others.
        On Error Resume Next
        Rs.Close()
        Conn.Close()
        Catalog = Nothing
        Conn = Nothing
        Tabella = Nothing
        Column = Nothing
        Rs = Nothing
        Exit Sub
bb:
        ' Discards the partly filled new row, so the recordset is not still in add mode at the
        ' next AddNew.
        Rs.CancelUpdate()
        Resume RigaAnnullata
    End Sub
    ''' <summary>
    ''' Same ADO export as esporta_Query_xls_ado_ProgBar, but it writes the newer XML workbook
    ''' format into a table named SaleDoc, has no progress bar, and converts each value to text
    ''' before writing it.
    ''' </summary>
    Public Sub esporta_Query_xls_ado(ByVal query As String, ByVal NomeFileExcel As String)
        Dim i, j, RigoExcel As Integer
        Dim Conn As Object, Catalog As Object, Tabella As Object, Column As Object, Rs As Object, ConnStr As String
        RSElenco = New Recordset
        RSElenco.Open(query, Db, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockReadOnly)
        If RSElenco.EOF Then
            RSElenco.Close()
            Exit Sub
        End If
        On Error Resume Next
        Kill(NomeFileExcel)
        On Error GoTo 0
        RigoExcel = 0
        i = 0
        Conn = CreateObject("ADODB.Connection")
        ConnStr = "Provider=Microsoft.ACE.OLEDB.12.0;" & _
        "Extended Properties=Excel 12.0 Xml;Data Source=" & _
        NomeFileExcel
        ' The Excel 12.0 Xml property selects the .xlsx workbook format.
        Conn.Open(ConnStr)

        Catalog = CreateObject("ADOX.Catalog")
        Catalog.ActiveConnection = Conn
        Tabella = CreateObject("ADOX.Table")
        Tabella.Name = "SaleDoc"

        RSElenco.MoveFirst()
        RigoExcel = 1
        For i = 0 To RSElenco.Fields.Count - 1
            Column = CreateObject("ADOX.Column")
            Select Case RSElenco.Fields(i).Type
                Case 11
                    Column.Type = vbBoolean
                Case 2, 3, 4, 5, 6, 17, 131
                    Column.Type = 2
                Case 7, 133, 135
                    Column.Type = vbDate
            End Select
            Column.Name = RSElenco.Fields(i).Name
            Tabella.Columns.Append(Column)    ' add jotted column to table
            Column = Nothing
        Next
        If Catalog.Tables.Count = 2 Then
            Catalog.Tables.Delete(Tabella.Name)
        End If
        Catalog.Tables.Append(Tabella)    ' add table to catalog (creates table in database)

        Rs = CreateObject("ADODB.Recordset")
        Rs.Open("Select * from " & Tabella.Name, Conn, 0, 3)
        While Not RSElenco.EOF
            RigoExcel = RigoExcel + 1
            Rs.AddNew()
            For j = 0 To RSElenco.Fields.Count - 1
                If IsDBNull(RSElenco.Fields(j).Value) = False Then
                    Dim Valore As String
                    ' Assigning to a String turns numbers and dates into their current-culture
                    ' text, so every column receives text.
                    Valore = RSElenco.Fields(j).Value
                    ' A leading apostrophe is removed: "'00123" is stored as "00123".
                    If Mid(Valore, 1, 1) = "'" Then Valore = Mid(Valore, 2)
                    If Len(Valore) <= 255 Then
                        ' Only the assignment of a short value is covered by bb; no handler is
                        ' active elsewhere in the loop, so other errors raise to the caller.
                        On Error GoTo bb
                        Rs.Fields(j).Value = Valore
                        On Error GoTo 0
                    Else
                        Rs.Fields(j).Value = Mid(Valore, 1, 255)
                    End If
                End If
            Next

            Rs.Update()
RigaAnnullata:
            RSElenco.MoveNext()
        End While
        RSElenco.Close()
cc:
        On Error Resume Next
        Rs.Close()
        Conn.Close()
        Catalog = Nothing
        Conn = Nothing
        Tabella = Nothing
        Column = Nothing
        Rs = Nothing
        Exit Sub
bb:
        Rs.CancelUpdate()
        Resume RigaAnnullata
    End Sub
    ''' <summary>
    ''' Same as esporta_Query_xls_ado_ProgBar without the progress bar, and it reads from the
    ''' connection XX passed in instead of Db. The workbook format, the Foglio1 name and the
    ''' 255-character cut are unchanged.
    ''' </summary>
    Public Sub esporta_Query_xls_ado_Elocont(ByVal query As String, ByVal NomeFileExcel As String, ByVal XX As Connection)
        Dim i, j, RigoExcel As Integer
        Dim Conn As Object, Catalog As Object, Tabella As Object, Column As Object, Rs As Object, ConnStr As String
        RSElenco = New Recordset
        RSElenco.Open(query, XX, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockReadOnly)
        If RSElenco.EOF Then
            RSElenco.Close()
            Exit Sub
        End If
        On Error Resume Next
        Kill(NomeFileExcel)
        On Error GoTo 0
        RigoExcel = 0
        i = 0
        Conn = CreateObject("ADODB.Connection")
        ConnStr = "Provider=Microsoft.ACE.OLEDB.12.0;" & _
        "Extended Properties=Excel 8.0;Data Source=" & _
        NomeFileExcel
        Conn.Open(ConnStr)

        Catalog = CreateObject("ADOX.Catalog")
        Catalog.ActiveConnection = Conn
        Tabella = CreateObject("ADOX.Table")
        Tabella.Name = "Foglio1"

        RSElenco.MoveFirst()
        RigoExcel = 1
        For i = 0 To RSElenco.Fields.Count - 1
            Column = CreateObject("ADOX.Column")
            Select Case RSElenco.Fields(i).Type
                Case 11
                    Column.Type = vbBoolean
                Case 2, 3, 4, 5, 6, 17, 131
                    Column.Type = 2
                Case 7, 133, 135
                    Column.Type = vbDate
            End Select
            Column.Name = RSElenco.Fields(i).Name
            Tabella.Columns.Append(Column)    ' add jotted column to table
            Column = Nothing
        Next
        If Catalog.Tables.Count = 2 Then
            Catalog.Tables.Delete(Tabella.Name)
        End If
        Catalog.Tables.Append(Tabella)    ' add table to catalog (creates table in database)
        Rs = CreateObject("ADODB.Recordset")
        Rs.Open("Select * from " & Tabella.Name, Conn, 1, 3)
        While Not RSElenco.EOF
            ' As in the ProgBar variant, Resume Next covers each row until the first short value
            ' is assigned.
            On Error Resume Next
            RigoExcel = RigoExcel + 1
            Rs.AddNew()
            For j = 0 To RSElenco.Fields.Count - 1
                If IsDBNull(RSElenco.Fields(j).Value) = False Then
                    If Len(RSElenco.Fields(j).Value) <= 255 Then
                        On Error GoTo bb
                        Rs.Fields(j).Value = RSElenco.Fields(j).Value
                        On Error GoTo 0
                    Else
                        Rs.Fields(j).Value = Mid(RSElenco.Fields(j).Value, 1, 255)
                    End If
                End If
            Next

            Rs.Update()
RigaAnnullata:
            RSElenco.MoveNext()
        End While
        RSElenco.Close()
cc:
        On Error Resume Next
        Rs.Close()
        Conn.Close()
        Catalog = Nothing
        Conn = Nothing
        Tabella = Nothing
        Column = Nothing
        Rs = Nothing
        Exit Sub
bb:
        Rs.CancelUpdate()
        Resume RigaAnnullata
    End Sub
    ''' <summary>
    ''' Adds a sheet named NomeFoglio to the workbook NomeFileExcel and deletes the file first only
    ''' when CancellaFile is True, so calls with different sheet names can fill one workbook.
    ''' Progress is shown by widening label T from 0 to 200 pixels in proportion to N, which must be
    ''' the positive number of records the query returns.
    ''' </summary>
    Public Sub Esporta_Query_Excel(ByVal Query As String, ByVal NomeFileExcel As String, ByVal NomeFoglio As String, ByVal CancellaFile As Boolean, ByVal N As Long, ByRef T As Label)
        ' la variabile n rappresenta il rsconttaore pe le barre e percio repsenta il numero di elementi della query
        Dim i, j, RigoExcel, NumeroBarre As Integer
        Dim Conn As Object, Catalog As Object, Tabella As Object, Column As Object, Rs As Object, ConnStr As String
        RSElenco = New Recordset
        RSElenco.Open(Query, Db, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockReadOnly)
        If RSElenco.EOF Then
            RSElenco.Close()
            Exit Sub
        End If
        If CancellaFile Then
            On Error Resume Next
            Kill(NomeFileExcel)
            On Error GoTo 0
        End If
        RigoExcel = 0
        i = 0
        NumeroBarre = 0
        ' The bar starts empty before the first record.
        T.Width = 0
        Conn = CreateObject("ADODB.Connection")
        ConnStr = "Provider=Microsoft.ACE.OLEDB.12.0;" & _
        "Extended Properties='Excel 12.0 Xml';" & _
        "Data Source=" & NomeFileExcel
        Conn.Open(ConnStr)

        Catalog = CreateObject("ADOX.Catalog")
        Catalog.ActiveConnection = Conn
        Tabella = CreateObject("ADOX.Table")
        Tabella.Name = NomeFoglio

        RSElenco.MoveFirst()
        RigoExcel = 1
        For i = 0 To RSElenco.Fields.Count - 1
            Column = CreateObject("ADOX.Column")
            Select Case RSElenco.Fields(i).Type
                Case 11
                    Column.Type = vbBoolean
                Case 2, 3, 4, 5, 6, 17, 131
                    Column.Type = 2
                Case 7, 133, 135
                    Column.Type = vbDate
            End Select
            Column.Name = RSElenco.Fields(i).Name
            Tabella.Columns.Append(Column)    ' add jotted column to table
            Column = Nothing
        Next
        ' Unlike the other ADO exports, this one deletes no existing table of the same name first.
        Catalog.Tables.Append(Tabella)    ' add table to catalog (creates table in database)

        Rs = CreateObject("ADODB.Recordset")
        Rs.Open("Select * from " & Tabella.Name, Conn, 0, 3)
        While Not RSElenco.EOF
            RigoExcel = RigoExcel + 1
            ' Width follows the rows done. With N = 400, the first record gives 200*1/400 = 0.5,
            ' which rounds to 0 when assigned to Integer, and the last record gives 200*400/400 =
            ' 200.
            NumeroBarre = 200 * (RigoExcel - 1) / N
            T.Width = NumeroBarre
            ' Repaints the label before the row is written.
            Application.DoEvents()
            Rs.AddNew()
            For j = 0 To RSElenco.Fields.Count - 1
                If IsDBNull(RSElenco.Fields(j).Value) = False Then
                    Dim Valore As String
                    Valore = RSElenco.Fields(j).Value
                    ' "'00123" becomes "00123"; all other values pass through unchanged.
                    If Mid(Valore, 1, 1) = "'" Then Valore = Mid(Valore, 2)
                    If Len(Valore) <= 255 Then
                        On Error GoTo bb
                        Rs.Fields(j).Value = Valore
                        On Error GoTo 0
                    Else
                        Rs.Fields(j).Value = Mid(Valore, 1, 255)
                    End If
                End If
            Next

            Rs.Update()
RigaAnnullata:
            RSElenco.MoveNext()
        End While
        RSElenco.Close()
cc:
        On Error Resume Next
        Rs.Close()
        Conn.Close()
        Catalog = Nothing
        Conn = Nothing
        Tabella = Nothing
        Column = Nothing
        Rs = Nothing
        Exit Sub
bb:
        Rs.CancelUpdate()
        Resume RigaAnnullata
    End Sub
    ''' <summary>
    ''' Runs Sql through SqlClient with conDataTable, so Connettidb must have run first, and returns
    ''' the first result table, named RFTabella by the mapping. The adapter opens and closes its own
    ''' connection, separate from the ADO connections. A query with no rows still returns a table
    ''' with its columns.
    ''' </summary>
    Public Function CreaDataTable(ByVal Sql As String) As DataTable
        'Utilizzo libreria SqlClient
        Dim ds As DataSet
        ds = New DataSet
        Dim da As New SqlDataAdapter(Sql, conDataTable)
        da.TableMappings.Add("Table", "RFTabella")
        ' Allows the same 180 seconds as the ADO command timeout.
        da.SelectCommand.CommandTimeout = 180
        da.Fill(ds)
        CreaDataTable = ds.Tables(0)
    End Function
    ''' <summary>
    ''' Fills a new Excel workbook from CreaDataTable(Query), with the column names in row 1 and the
    ''' data from row 2, then autofits the columns and saves the workbook to a fixed path, replacing
    ''' any existing file. Only the first 50 data rows are written.
    ''' </summary>
    Public Sub Esporta_DataTable_Excel(ByVal Query As String)
        Dim dt As DataTable = CreaDataTable(Query)
        Dim xcl As New Microsoft.Office.Interop.Excel.ApplicationClass
        Dim xls As Microsoft.Office.Interop.Excel.Workbook = xcl.Workbooks.Add
        Dim Sheet1 As Microsoft.Office.Interop.Excel.Worksheet = xls.ActiveSheet
        'intestazione
        Dim NumeroColonna As Integer = 0
        For Each col As DataColumn In dt.Columns
            NumeroColonna += 1
            ' xcl.Cells addresses the active sheet, which in the new workbook is Sheet1.
            xcl.Cells(1, NumeroColonna) = col.ColumnName
        Next
        'corpo
        Dim NumeroRigo As Integer = 0
        For Each row As DataRow In dt.Rows
            NumeroRigo += 1
            NumeroColonna = 0
            For Each col As DataColumn In dt.Columns
                NumeroColonna += 1
                ' The branch follows each value's runtime type, so a Null value, whose type is
                ' DBNull, takes the last branch.
                Select Case row.Item(col.ColumnName).GetType().Name
                    Case "DateTime", "Guid"
                        ' Dates and GUIDs are written as their ToString text, not as Excel values.
                        xcl.Cells(NumeroRigo + 1, NumeroColonna) = row.Item(col.ColumnName).ToString()
                    Case "String", "Char"
                        ' The whole column is set to text before writing, so numeric-looking
                        ' strings such as codes with leading zeros stay as typed.
                        xcl.Columns.EntireColumn(NumeroColonna).NumberFormat = "@"
                        xcl.Cells(NumeroRigo + 1, NumeroColonna) = row.Item(col.ColumnName).ToString()
                    Case Else
                        xcl.Cells(NumeroRigo + 1, NumeroColonna) = row.Item(col.ColumnName)
                End Select
            Next
            ' Stops after the 50th data row, so a 120-row table fills sheet rows 2 to 51.
            If NumeroRigo >= 50 Then Exit For
        Next
        'lavoro finito
        Sheet1.Columns.AutoFit()
        Dim NomeFile As String = "C:\CAT\datatable.xlsx"
        ' Any earlier file is removed first, so the saved workbook holds only this export.
        If System.IO.File.Exists(NomeFile) Then System.IO.File.Delete(NomeFile)
        ' Excel is closed and quit even when SaveAs fails, so no hidden Excel is left running.
        Try
            xls.SaveAs(NomeFile)
        Finally
            xls.Close()
            xcl.Quit()
        End Try
    End Sub
    ''' <summary>
    ''' La password dell'ini passa com'è: qui non c'è il decodificatore del programma, e l'ini del
    ''' database di prova la tiene in chiaro.
    ''' </summary>
    Public Function DECRIPTA(ByVal Testo As String) As String
        Return Testo
    End Function
    ''' <summary>
    ''' L'MD5 del testo in esadecimale minuscolo, come XX_Users.PassWord lo tiene.
    ''' </summary>
    Public Function getMd5Hash(ByVal Testo As String) As String
        ' Hashes the UTF-8 bytes of Testo; "x2" turns each of the 16 hash bytes into two lowercase
        ' hex digits, which gives a 32-character string.
        Using md5 As System.Security.Cryptography.MD5 = System.Security.Cryptography.MD5.Create()
            Dim Hash() As Byte = md5.ComputeHash(System.Text.Encoding.UTF8.GetBytes(Testo))
            Return String.Concat(Hash.Select(Function(b) b.ToString("x2")))
        End Using
    End Function
End Module
