' This form imports store order spreadsheets from the PercorsoCoop folder into the OrdiniCOOP
' table. On load it lists the folder's files. On CmdNuovo it opens each listed file through Excel
' automation and reads the order number and store from cells B2 and B3. It takes the date from the
' file name and writes one row per item line, all inside a single DbCreaWEB transaction. Item
' codes are remapped through XX_ItemsCambioCodice, which is read through Db. After the commit the
' files are copied to the Importati subfolder and deleted, then Excel quits and the form closes.
Imports System.IO
Imports Microsoft.Office.Interop

Public Class Frm_ImportaCoop 

    Private Sub CmdFine_Click(sender As Object, e As EventArgs) Handles CmdFine.Click
        Me.Close()
    End Sub


    ''' <summary>
    ''' Every file in List1 is imported, not only the selected one. SelectedIndex is moved so that
    ''' .Text yields each file name in turn.
    ''' </summary>
    Private Sub CmdNuovo_Click(sender As Object, e As EventArgs) Handles CmdNuovo.Click
        Dim DataOrdine As String
        Dim Negozio As String
        Dim NOrdine As String

        Dim m_Rs As New ADODB.Recordset
        Dim Rs1 As New ADODB.Recordset 'XX_ItemsCambioCodice

        Dim Appx As Object
        Dim svBook As Excel.Workbook
        Dim Prova
        Dim I As Integer

        Dim Foglio As Excel.Worksheet
        Dim Riga As Integer = 1
        Dim Carattere As Integer
        Dim Trovato As Integer
        Dim Rng As Excel.Range
        Dim Flag As Boolean
        Dim Codice
        Dim Messaggio As String

        'apro excel
        Appx = CreateObject("Excel.Application")

        svBook = Appx.ActiveWorkbook

        Cursor.Current = Cursors.WaitCursor

        With List1
            Try
                'inizio la transazione
                ' The order rows go to OrdiniCOOP through DbCreaWEB, so that is the connection
                ' whose transaction holds them.
                DbCreaWEB.BeginTrans()

                For I = 0 To (.Items.Count - 1)
                    .SelectedIndex = I
                    Messaggio = .Text
                    Appx.Workbooks.Open(PercorsoCoop & "\" & .Text)
                    Foglio = Appx.Worksheets(1)
                    Rng = Foglio.UsedRange
                    Prova = Rng.Cells(10000, 64).Value
                    Trovato = 0
                    'uso il nome del file per l'estrazione dei dati
                    Carattere = Len(Messaggio)
                    For Riga = 1 To Carattere
                        If Mid(Messaggio, Riga, 1) = "_" Then
                            Trovato = Trovato + 1
                            If Trovato = 4 Then
                                Exit For
                            End If
                        End If
                    Next
                    ' The date is the eight digits after the fourth underscore. For
                    ' "A_B_C_D_25122023.xlsx" the loop stops at Riga = 8, giving "25/12/2023".
                    ' With fewer than four underscores Riga ends past the name, every Mid returns
                    ' "" and DataOrdine becomes "//".
                    DataOrdine = Mid(Messaggio, Riga + 1, 2) & "/" & Mid(Messaggio, Riga + 3, 2) & "/" & Mid(Messaggio, Riga + 5, 4)
                    NOrdine = Rng.Cells(2, 2).Value
                    Negozio = Rng.Cells(3, 2).Value

                    'inserisco la riga di ordine li nel db
                    m_Rs.Open("Select * from OrdiniCOOP where NOrdine = '" & Replace(NOrdine, "'", "''") & "' and Negozio = '" & Replace(Negozio, "'", "''") & "'", DbCreaWEB, ADODB.CursorTypeEnum.adOpenForwardOnly, ADODB.LockTypeEnum.adLockOptimistic)
                    ' Item lines are read from row 8 through row 100. Rows with an empty code in
                    ' column C are skipped rather than ending the scan.
                    Riga = 8


                    Do
                        ' The code is compared as text, as a numeric code cell holds a number.
                        If Rng.Cells(Riga, 3).Value & "" <> "" Then
                            Codice = Rng.Cells(Riga, 3).Value
                            ' This lookup goes through Db, not DbCreaWEB, so it is not part of the
                            ' import transaction.
                            Rs1.Open("Select NuovoCodice From XX_ItemsCambioCodice where VecchioCodice = '" & Replace(Codice, "'", "''") & "'", Db, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockReadOnly) 'serve a me

                            ' If there is no mapping row, or NuovoCodice is null, the spreadsheet
                            ' code is kept.
                            If Not Rs1.EOF Then
                                If Not IsDBNull(Rs1.Fields("NuovoCodice").Value) Then
                                    Codice = Rs1.Fields("NuovoCodice").Value 'cerco il codice nella tabella XX_ItemsCambioCodice
                                End If
                            End If

                            ' Rs1 is closed on every row so it can be reopened for the next code.
                            Rs1.Close()

                            m_Rs.AddNew()
                            m_Rs.Fields("NOrdine").Value = NOrdine
                            ' "//" means the file name held no date, so the import time is used
                            ' instead.
                            If DataOrdine = "//" Then
                                m_Rs.Fields("DtaOrdine").Value = Now
                            Else
                                m_Rs.Fields("DtaOrdine").Value = DataOrdine
                            End If
                            m_Rs.Fields("Negozio").Value = Negozio
                            m_Rs.Fields("Articolo").Value = Codice
                            ' The quantity is read from column A of the same row.
                            m_Rs.Fields("Qta").Value = Rng.Cells(Riga, 1).Value
                            m_Rs.Fields("ArticoloSpedito").Value = Codice
                            ' The import date is stored as dd/MM/yyyy text rather than as a date
                            ' value.
                            m_Rs.Fields("DtaImportazione").Value = Format(Now, "dd/MM/yyyy")

                            m_Rs.Update()
                        End If
                        Riga = Riga + 1
                    Loop Until Riga > 100

                    m_Rs.Close()
                    ' Each workbook is closed before the next file is opened, so Worksheets(1)
                    ' always refers to the current file.
                    Appx.Workbooks.Close()
                Next I

                'faccio il commit
                DbCreaWEB.CommitTrans()
                ' From here the rows are stored: a failed copy or delete has nothing to roll back.
                Flag = True


                'copio i files nella cartella importati
                With List1
                    ' All copies are made before any delete. If a copy fails, no source file has
                    ' been removed yet.
                    For Riga = 0 To (.Items.Count - 1)
                        .SelectedIndex = Riga
                        FileCopy(PercorsoCoop & "\" & .Text,
                                 PercorsoCoop & "\Importati\" & .Text)
                    Next Riga

                    'cancello i files
                    For Riga = 0 To (.Items.Count - 1)
                        .SelectedIndex = Riga
                        Kill(PercorsoCoop & "\" & .Text)
                    Next Riga

                End With
            Catch myerror As Exception
                ' Flag is set only after the commit, so a rollback is attempted only while the
                ' transaction is still open.
                If Not Flag Then DbCreaWEB.RollbackTrans()
                MsgBox(ErrorToString)
            End Try
        End With

        ' This runs after both success and error, so Excel is shut down either way.
        Appx.Workbooks.Close()
        Appx.Quit()
        Appx = Nothing

        Application.DoEvents()
        Cursor.Current = Cursors.Default
        Me.Close() 'primo tab

    End Sub

    Private Sub Frm_ImportaCoop_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Dim Appoggio As String
        With My.Computer.FileSystem

            For Each foundFile As String In .GetFiles(PercorsoCoop)
                Appoggio = Path.GetFileName(foundFile)
                'scarta il file se inizia con
                If Appoggio.Substring(0, 2) <> "~$" Then
                    List1.Items.Add(Appoggio)
                End If
            Next
        End With

    End Sub


End Class
