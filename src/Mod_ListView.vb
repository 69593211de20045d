''' <summary>
''' Loads the shared recordset RSElenco into a ListView, with one column per field and one row per
''' record, and then sizes the columns and, for the form named FRMELENCO, the form itself. Both fill
''' routines rebuild the grid from scratch and disable it while loading. They lay it out as a
''' leading blank column, the field columns, a 1000-wide filler and a final 100-wide column. Each
''' ends by calling adatta_ListView, which relies on that layout and on RSElenco still holding the
''' same query, and which re-enables the grid. colora_ListView is applied separately once the rows
''' exist.
''' </summary>
Module Mod_ListView
    ''' <summary>
    ''' Win32 ListView message values: 0x1000 + 30 is the set-column-width message, and -2 as its
    ''' width asks the control to fit the wider of the header and the contents.
    ''' </summary>
    Public Const LVM_FIRST As Long = &H1000
    Public Const LVM_SETCOLUMNWIDTH As Long = (LVM_FIRST + 30)
    Public Const LVSCW_AUTOSIZE_USEHEADER As Integer = -2
    ''' <summary>
    ''' Set by riempio_elenco from its TastoAggiorna argument, so the list form can read it after
    ''' the grid is filled.
    ''' </summary>
    Public FrmElencoTastoAggiorna As Boolean
    Public FrmElencoTastoElabora As Boolean

    ''' <summary>
    ''' adatta_ListView sends the column index as wParam and the sizing mode as lParam.
    ''' </summary>
    Public Declare Function SendMessage Lib "user32" Alias "SendMessageA" (ByVal hwnd As IntPtr, ByVal wMsg As Integer, ByVal wParam As Integer, ByVal lParam As Integer) As Integer

    ''' <summary>
    ''' Older fill variant: it switches to report view before adding columns, gives each row image
    ''' index cont, reads each field's type once per row, and refreshes the wait counter on every
    ''' record.
    ''' </summary>
    Public Sub riempio_elenco_XX(ByVal Frm As Form, ByVal campo As String, ByVal griglia As ListView, ByVal titolo As String, ByVal larg As Long, ByVal alt As Long, ByVal checkbox As Boolean, Optional ByVal ProgressBar As ProgressBar = Nothing, Optional ByVal FontSize As Integer = 0, Optional ByVal Attesa As Boolean = True)
        If Attesa = True Then
            Frm_Attesa.Show()
        End If
        Application.DoEvents()
        Cursor.Current = Cursors.WaitCursor

        ' A non-empty QryElenco adds the F5 export hint to the title.
        If QryElenco <> "" Then
            titolo = titolo & " - F5: Esporta a Excel"
        End If
        ' The name test ignores case, so only the form named FRMELENCO takes the title.
        If UCase(Frm.Name) = "FRMELENCO" Then
            Frm.Text = titolo
        End If
        Dim contpb As Long = 0
        griglia.Enabled = False
        griglia.Items.Clear()
        griglia.Columns.Clear()
        ' 0 means no sorting, so rows keep the recordset order.
        griglia.Sorting = 0
        griglia.CheckBoxes = checkbox
        If FontSize = 0 Then
            FontSize = griglia.Font.Size
        End If
        With griglia
            .Visible = False
            .View = View.Details

            ' The leading column holds the check box (22 wide), or is hidden at width 0; because
            ' of it, field i appears in column i + 1.
            If checkbox = True Then
                .Columns.Add("", 22, HorizontalAlignment.Center)
            Else
                .Columns.Add("", 0, HorizontalAlignment.Center)
            End If

            For i As Integer = 0 To RSElenco.Fields.Count - 1
                Dim Allineamento As Object = HorizontalAlignment.Left
                If RSElenco.Fields(i).Type = ADODB.DataTypeEnum.adDouble Or RSElenco.Fields(i).Type = ADODB.DataTypeEnum.adNumeric Or RSElenco.Fields(i).Type = ADODB.DataTypeEnum.adInteger Or RSElenco.Fields(i).Type = ADODB.DataTypeEnum.adSmallInt Then
                    Allineamento = HorizontalAlignment.Right
                End If

                ' Stored at i + 1 so the type array index matches the ListView column index.
                tipoColonnaListView(i + 1) = RSElenco.Fields(i).Type
                .Columns.Add(RSElenco.Fields(i).Name, 100, Allineamento)
            Next i
            .Columns.Add(" ", 1000, HorizontalAlignment.Center)
            Dim cont As Integer = 0
            Do Until RSElenco.EOF
                cont = cont + 1
                If Attesa = True Then
                    Frm_Attesa.Label1.Text = cont
                    Application.DoEvents()
                End If
                Dim listRow As ListViewItem
                listRow = .Items.Add("", cont)
                For i As Integer = 0 To RSElenco.Fields.Count - 1
                    Dim VoceRiga As String
                    If IsDBNull(RSElenco.Fields(i).Value) Then
                        VoceRiga = " "
                    Else
                        Select Case RSElenco.Fields(i).Type
                            Case ADODB.DataTypeEnum.adNumeric
                                VoceRiga = Format(RSElenco.Fields(i).Value, "")
                            Case Else
                                VoceRiga = Trim(RSElenco.Fields(i).Value)
                        End Select
                    End If
                    listRow.SubItems.Add(VoceRiga)
                Next i
                ' Value rises by one per record, so the caller must set Maximum to at least the
                ' record count, or the ProgressBar throws.
                If ProgressBar Is Nothing = False Then
                    contpb = contpb + 1
                    ProgressBar.Value = contpb
                End If
                RSElenco.MoveNext()
            Loop
            .Columns.Add(" ", 100, HorizontalAlignment.Center)
            adatta_ListView(griglia, Frm)
            .Visible = True
        End With
        With griglia
            .Focus()
        End With
        Cursor.Current = Cursors.Default
        If Attesa = True Then
            Frm_Attesa.Close()
        End If
    End Sub

    ''' <summary>
    ''' Main fill routine: it caches the field types before reading rows, updates the wait label
    ''' every fifth record, and can show numeric fields with thousands separators.
    ''' </summary>
    Public Sub riempio_elenco(ByVal Frm As Form, ByVal campo As String, ByVal griglia As ListView, ByVal titolo As String, ByVal larg As Long, ByVal alt As Long, ByVal checkbox As Boolean, Optional ByVal ProgressBar As ProgressBar = Nothing, Optional ByVal FontSize As Integer = 0, Optional ByVal Attesa As Boolean = True, Optional ByVal Migliaia As Boolean = False, Optional ByVal TastoAggiorna As Boolean = False)

        If Attesa = True Then
            Frm_Attesa.Show()
            Application.DoEvents()
        End If

        FrmElencoTastoAggiorna = TastoAggiorna

        Cursor.Current = Cursors.WaitCursor

        If QryElenco <> "" Then
            titolo = titolo & " - F5: Esporta a Excel"
        End If

        If UCase(Frm.Name) = "FRMELENCO" Then
            Frm.Text = titolo
        End If

        Dim contpb As Long = 0

        griglia.Enabled = False
        griglia.Items.Clear()
        griglia.Columns.Clear()
        griglia.Sorting = 0
        griglia.CheckBoxes = checkbox


        If FontSize = 0 Then
            FontSize = griglia.Font.Size
        End If

        With griglia
            .Visible = False

            If checkbox = True Then
                .Columns.Add("", 22, HorizontalAlignment.Center)
            Else
                .Columns.Add("", 0, HorizontalAlignment.Center)
            End If

            For i As Integer = 0 To RSElenco.Fields.Count - 1
                Dim Allineamento As Object = HorizontalAlignment.Left
                If RSElenco.Fields(i).Type = ADODB.DataTypeEnum.adDouble Or RSElenco.Fields(i).Type = ADODB.DataTypeEnum.adNumeric Or RSElenco.Fields(i).Type = ADODB.DataTypeEnum.adInteger Or RSElenco.Fields(i).Type = ADODB.DataTypeEnum.adSmallInt Then
                    Allineamento = HorizontalAlignment.Right
                End If

                tipoColonnaListView(i + 1) = RSElenco.Fields(i).Type
                .Columns.Add(RSElenco.Fields(i).Name, 100, Allineamento)
            Next i
            .Columns.Add(" ", 1000, HorizontalAlignment.Center)
            Dim cont As Integer = 0
            Dim CountCampi As Integer
            CountCampi = RSElenco.Fields.Count
            ' Field types are read once here and not again for every record.
            Dim TipoCampo(CountCampi - 1) As Integer
            For i As Integer = 0 To CountCampi - 1
                TipoCampo(i) = RSElenco.Fields(i).Type
            Next


            Do Until RSElenco.EOF
                cont = cont + 1
                If Attesa = True Then
                    ' True only on multiples of 5: cont 10 gives Int(2) * 5 = 10 and updates the
                    ' label, while cont 12 gives 10, not 12, and is skipped.
                    If Int(cont / 5) * 5 = cont Then
                        Frm_Attesa.Label1.Text = cont
                        Application.DoEvents()
                    End If
                End If

                Dim listRow As ListViewItem


                ' The item's own text fills the blank leading column, and each SubItems.Add
                ' appends the next column, so field i lands in column i + 1.
                listRow = .Items.Add("", -1)
                For i As Integer = 0 To CountCampi - 1
                    Dim VoceRiga As String
                    If IsDBNull(RSElenco.Fields(i).Value) Then
                        VoceRiga = " "
                    Else
                        Select Case TipoCampo(i)
                            Case ADODB.DataTypeEnum.adNumeric
                                If Migliaia = False Then
                                    VoceRiga = Format(RSElenco.Fields(i).Value, "")
                                Else
                                    ' Two decimals with group separators from the current culture;
                                    ' for example, 1234.5 shows as 1,234.50 under an English
                                    ' culture.
                                    VoceRiga = Format(RSElenco.Fields(i).Value, "#,##0.00")
                                End If
                            Case Else
                                VoceRiga = Trim(RSElenco.Fields(i).Value)
                        End Select
                    End If
                    listRow.SubItems.Add(VoceRiga)
                Next i


                If ProgressBar Is Nothing = False Then
                    contpb = contpb + 1
                    ProgressBar.Value = contpb
                    ' Pumping messages on every record lets the bar repaint during long loads.
                    Application.DoEvents()
                End If


                RSElenco.MoveNext()
            Loop


            If Attesa = True Then
                ' Writes the exact final count, since the loop shows only multiples of 5.
                Frm_Attesa.Label1.Text = cont
                Application.DoEvents()
            End If


            ' adatta_ListView autosizes only up to Count - 2, so this last column keeps its width
            ' of 100.
            .Columns.Add(" ", 100, HorizontalAlignment.Center)
            ' The list is in report view before adatta_ListView sizes its columns, as the sizing
            ' works only there. adatta_ListView reads RSElenco.Fields.Count, so RSElenco must still
            ' hold the query just loaded.
            .View = View.Details
            adatta_ListView(griglia, Frm)
            .Visible = True
        End With
        With griglia
            .Focus()
        End With
        Cursor.Current = Cursors.Default
        If Attesa = True Then
            Frm_Attesa.Close()
        End If
    End Sub

    ''' <summary>
    ''' Odd indexes (the second row, the fourth row, and so on) are light gray and the rest take the
    ''' grid's background; only rows already present are colored.
    ''' </summary>
    Public Sub colora_ListView(ByVal griglia As ListView)
        For cont As Integer = 0 To griglia.Items.Count - 1
            If cont Mod 2 <> 0 Then
                griglia.Items(cont).BackColor = Color.LightGray
            Else
                griglia.Items(cont).BackColor = griglia.BackColor
            End If
        Next
    End Sub

    Public Sub adatta_ListView(ByVal griglia As ListView, ByVal frm As Form)
        Cursor.Current = Cursors.WaitCursor
        Dim i As Integer
        Dim larghezza As Long
        With griglia
            ' With 3 fields there are 6 columns (blank, 3 fields, 1000 filler, 100 column), so
            ' columns 1 to 4 are autosized.
            For i = 1 To griglia.Columns.Count - 2
                larghezza = i
                SendMessage(.Handle, LVM_SETCOLUMNWIDTH, larghezza, LVSCW_AUTOSIZE_USEHEADER)
            Next
        End With
        Cursor.Current = Cursors.Default
        griglia.Enabled = True
        Dim larghezza_tot As Integer = 0
        Dim i2 As Integer = 0
        ' Runs from 0 to Fields.Count, covering the blank column and the field columns but not the
        ' two trailing ones. Each field column is widened by 10, and then each column adds its
        ' width plus 10 to the total: a field column of 80 becomes 90 and adds 100.
        While i2 <= RSElenco.Fields.Count
            If i2 <> 0 Then
                griglia.Columns(i2).Width = griglia.Columns(i2).Width + 10
            End If
            larghezza_tot = larghezza_tot + griglia.Columns(i2).Width + 10
            i2 = i2 + 1
        End While
        ' Extra margin of 15 for the form border.
        larghezza_tot = larghezza_tot + 15
        Dim ScrollBar3 As Integer = 0
        With frm
            If UCase(frm.Name) = "FRMELENCO" Then
                ' 22 per row plus 40: 30 rows give 700. With a working area 1040 high the cap is
                ' 990, so 50 rows (1140) are cut to 990 and the width gains 16 for the vertical
                ' scroll bar.
                .Height = (griglia.Items.Count * 22) + ScrollBar3 + 40
                Dim a As Integer = Screen.PrimaryScreen.WorkingArea.Height ' ;Mostra altezza area lavoro ridotta
                If .Height > a - 50 Then
                    .Height = a - 50
                    larghezza_tot = larghezza_tot + 16 'Per barra verticale
                End If
                Dim l As Integer = Screen.PrimaryScreen.WorkingArea.Width
                ' If the total is wider than the screen's working area, the form is set to that
                ' width minus 80.
                If larghezza_tot > l Then
                    larghezza_tot = l - 80
                    ScrollBar3 = 20 'barra orizzontale
                End If
                .Width = larghezza_tot
            End If

        End With
    End Sub
End Module
