' Opens a recordset over the chosen columns of a table only to read its field metadata, then fills
' the combo box with one caption per column. It also records each column's ADO type code in
' Tipogriglia and a numeric, text or date category in tipoDatoGriglia, and stores the table name
' in the combo's Tag.
Option Explicit On 

Module Mod_Cerca
    Public Sub caricaGriglia(ByRef grd As ComboBox, tabella As String, NCampi As Integer, campi As String(), descrizioneCampi As String())
        ' A missing key or an unreadable file gives an empty text, which counts as False.
        Dim Opzione As String = LeggiINI(fileini, "OPZIONI", "CercaSvuotaCampi")
        Dim cs As Boolean = Opzione <> "" AndAlso CBool(Opzione)
        grd.Tag = tabella
        Dim Sql As String = "select "
        Dim i As Integer, TotaleCampi As Integer
        ' Joins the names with commas, e.g. NCampi 2 with campi a, b and table t gives "select a,
        ' b from t".
        For i = 0 To NCampi - 1
            Sql = Sql & campi(i)
            If i < NCampi - 1 Then
                Sql = Sql & ", "
            End If
        Next i
        Sql = Sql + " from " + tabella
        RSElenco.Open(Sql, Db, 3, 1)
        TotaleCampi = RSElenco.Fields.Count + 1
        For i = 0 To RSElenco.Fields.Count - 1
            ' An empty caption falls back to the database field name.
            If descrizioneCampi(i) = "" Then
                grd.Items.Add(RSElenco.Fields(i).Name)
            Else
                grd.Items.Add(descrizioneCampi(i))
            End If
            ' Tipogriglia is shifted by one, so column 0 is stored at index 1.
            Tipogriglia(i + 1) = CStr(CInt(RSElenco.Fields(i).Type))
            ' assegna variabili per pulitura 
            Select Case RSElenco.Fields(i).Type
                Case ADODB.DataTypeEnum.adSmallInt, ADODB.DataTypeEnum.adInteger, ADODB.DataTypeEnum.adSingle, ADODB.DataTypeEnum.adDouble, ADODB.DataTypeEnum.adCurrency, ADODB.DataTypeEnum.adUnsignedTinyInt
                    tipoDatoGriglia(i) = 0

                Case ADODB.DataTypeEnum.adBoolean, ADODB.DataTypeEnum.adVarChar, ADODB.DataTypeEnum.adVarWChar, ADODB.DataTypeEnum.adLongVarWChar
                    tipoDatoGriglia(i) = 1

                Case ADODB.DataTypeEnum.adDate, ADODB.DataTypeEnum.adDBDate, ADODB.DataTypeEnum.adDBTimeStamp
                    tipoDatoGriglia(i) = 2

            End Select
        Next i
        ' ADO refuses to open a recordset that is already open, so closing it lets the next call
        ' reuse RSElenco.
        RSElenco.Close()

    End Sub

End Module
