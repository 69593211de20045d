Imports System.IO ' libreria che consente la gestione dei files
Module Mod_INI

    ''' <summary>
    ''' Section and key names match case-insensitively, and the trimmed text after the key's "=" is
    ''' returned.
    ''' </summary>
    Function LeggiINI(ByVal FileName As String, ByVal sezione As String, ByVal campo As String) As String

        Dim esito As String = ""

        Dim riga() As String ' stringa di file da leggere

        ' Fixed file number 1, and 2 in scriviINI, so these cannot run while another open file
        ' holds those numbers.
        Dim canale_i As Integer = 1

        Try
            ' apre il canale in input (lettura)
            FileOpen(canale_i, FileName, OpenMode.Input)
        Catch ex As Exception
            ' An unreadable file returns the same empty result as a missing key, after the message
            ' box.
            MsgBox("Impossibile accedere a " & Chr(34) & FileName & Chr(34), MsgBoxStyle.Critical, "Errore")
            Return esito
        End Try

        ' dimensiona l'array: 1 elemento per la chiave e 1 per il campo
        ReDim riga(2)
        ' mette tra parentesi quadre e maiuscole la sezione
        sezione = "[" & UCase(sezione) & "]"
        ' mette in minuscolo il nome del campo
        campo = LCase(campo)

        ' cicla fino a che non trova la sezione richiesta
        Do Until EOF(canale_i)
            ' legge una linea
            riga(0) = LineInput(canale_i)
            ' A header line has no "=", so the whole line stays in riga(0) for the section test.
            riga = Split(riga(0), "=")
            If UCase(Trim(riga(0))) = sezione Then
                ' ha trovato la sezione, inizia a leggere dentro
                Do Until EOF(canale_i)
                    ' legge il primo campo della sezione e lo compara con il campo richiesto
                    riga(0) = LineInput(canale_i)
                    ' The next section header ends the requested section.
                    If Left(Trim(riga(0)), 1) = "[" Then Exit Do
                    riga = Split(riga(0), "=")
                    If LCase(Trim(riga(0))) = campo Then
                        ' primo campo del tracciato trovato, popola l'array
                        esito = Trim(riga(1))
                        FileClose(canale_i)
                        Return esito
                    End If
                Loop
            End If
        Loop
        ' Reaching EOF without a match returns an empty string.
        esito = ""
        FileClose(canale_i)
        Return esito

    End Function

    ''' <summary>
    ''' Rewrites the file into FileName &amp; ".tmp" and copies that back over FileName, so app.ini
    ''' goes through app.ini.tmp. The .tmp file is left on disk, and a key not already in the file
    ''' is not added.
    ''' </summary>
    Function scriviINI(ByVal FileName As String, ByVal sezione As String, ByVal campo As String, ByVal valore As String) As String
        Dim esito As String = ""

        Dim riga(), riga_ch As String ' stringa di file da leggere

        Dim canale_i As Integer = 1
        Dim canale_o As Integer = 2
        Dim ok As Boolean

        Try
            ' apre il canale in input (lettura)
            FileOpen(canale_i, FileName, OpenMode.Input)
        Catch ex As Exception
            MsgBox("Impossibile accedere a " & Chr(34) & FileName & Chr(34), MsgBoxStyle.Critical, "Errore")
            Return esito
        End Try

        ' Both files are closed whatever fails in between, so numbers 1 and 2 stay free.
        Try
            FileOpen(canale_o, FileName & ".tmp", OpenMode.Output)

            ' dimensiona l'array: 1 elemento per la chiave e 1 per il campo
            ReDim riga(2)
            ok = False

            ' mette tra parentesi quadre e maiuscole la sezione
            sezione = "[" & UCase(sezione) & "]"
            ' mette in minuscolo il nome del campo
            campo = LCase(campo)

            ' cicla fino a che non trova la sezione richiesta
            Do Until EOF(canale_i)
                ' legge una linea
                riga_ch = LineInput(canale_i)
                'se la riga e` vuota la scrive senza leggerla
                If Not Trim(riga_ch) = "" Then

                    ' The first character classifies the line: "[" is a section header and ";" a
                    ' comment, and both are copied unchanged.
                    Select Case riga_ch.Chars(0)


                        ' The header is compared untrimmed against the upper-cased "[NAME]", so it
                        ' must be written in upper case in the file.
                        Case "["
                            'carica la riga se ha trovato la sezione corretta, inizia a leggere dentro
                            ' Any other header ends it, so only the key inside the section changes.
                            ok = (riga_ch = sezione)
                            PrintLine(canale_o, riga_ch)
                        Case ";"
                            PrintLine(canale_o, riga_ch)
                        Case Else

                            riga = Split(riga_ch, "=")

                            ' The matched line is rewritten as "key = value" with the key in lower
                            ' case, dropping its original spacing and case.
                            If ok And Trim(LCase(riga(0))) = campo Then
                                ' primo campo del tracciato trovato, popola l'array
                                PrintLine(canale_o, campo & " = " & valore)
                            Else
                                PrintLine(canale_o, riga_ch)
                            End If

                    End Select

                Else
                    ' Blank or whitespace-only lines are kept as empty lines.
                    PrintLine(canale_o, "")
                End If


            Loop
            FileClose(canale_i)
            FileClose(canale_o)

            ' The original is overwritten only after the whole .tmp copy has been written.
            FileOpen(canale_i, FileName & ".tmp", OpenMode.Input)
            FileOpen(canale_o, FileName, OpenMode.Output)
            While Not EOF(canale_i)
                PrintLine(canale_o, LineInput(canale_i))
            End While

        Finally
            FileClose(canale_i)
            FileClose(canale_o)
        End Try
        Return esito

    End Function


    Public Sub cambiaPW(ByVal usr As String)
        ' The username is fixed beforehand so only that user's password can be changed.
        Frm_ChgPW.UsernameTextBox.Text = usr
        Frm_ChgPW.UsernameTextBox.Enabled = False
        Frm_ChgPW.UsernameTextBox.Enabled = False

        ' Modal, so this returns only when the dialog closes.
        Frm_ChgPW.ShowDialog()

    End Sub

End Module

Module Mod_Inserimento

    ''' <summary>
    ''' frm is late-bound and must expose TextBox2 and TabControl1, and nomitab and
    ''' numeroCampiPerTab need at least numeroTab entries.
    ''' </summary>
    Public Sub InizializzaInserimento(ByVal frm As Object, ByVal numeroTab As Integer, ByVal numeroCampiPerTab() As Integer, ByVal nomitab() As String, ByVal NomiCampiPerTab()() As String, ByVal descrizione As Boolean)

        'Nel caso ci sia il campo Descrizione visualizzo la textbox relativa
        If descrizione = True Then
            frm.TextBox2.Visible = True
        Else
            frm.TextBox2.Visible = False
        End If

        Dim cont As Integer = 0
        For Each tp As Control In frm.TabControl1.Controls
            ' Pages beyond numeroTab lose their caption, but the loop exits right after the first
            ' of them, so later pages keep theirs.
            If cont < numeroTab Then
                tp.Text = nomitab(cont)
            Else
                tp.Text = ""
            End If

            If cont < numeroTab Then
                Dim cont2 As Integer = 0
                For Each ctl As Control In tp.Controls
                    ' Controls tagged "#" are labels that take the name at index cont2, and cont2
                    ' advances only on the other controls, so each label must come before its
                    ' field. With 2 fields the order is label0, field, label1, field, and the next
                    ' control ends the loop.
                    If cont2 < numeroCampiPerTab(cont) Then
                        'Compilazione etichette
                        If ctl.Tag = "#" Then
                            ctl.Text = NomiCampiPerTab(cont)(cont2)
                        Else
                            cont2 = cont2 + 1
                        End If
                        ' Controls after the last field keep their designer visibility.
                        ctl.Visible = True
                    Else
                        Exit For
                    End If
                Next
            Else
                Exit For
            End If
            cont = cont + 1
        Next


    End Sub


End Module
