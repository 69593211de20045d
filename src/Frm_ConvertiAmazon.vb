''' <summary>
''' Shows active items with their Amazon codes in a grid, saves any edited code to XX_Items_Amazon,
''' and can filter the list by description or export it. Load sets up the columns and fills the
''' grid; the radio buttons refill it in a new order, and the search button reruns the same query
''' with a description filter. Every fill uses the shared RSElenco recordset and Db connection, and
''' stores its final SQL in QryElenco.
''' </summary>
Public Class Frm_ConvertiAmazon

#Region " Function "

    Private Sub Frm_ConvertiAmazon_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        '--------------------------------------
        '  Form Load
        '--------------------------------------

        '-----> Formatta la griglia 
        '
        Grd.RowCount = 10
        ' Column indexes matter: Grd_AfterEdit reads the item code from column 0 and the Amazon
        ' code from column 2, so moving columns breaks saving.
        Call GrdColSet(Grd, 0, True, "Articolo", 13, "S", 3, 0) 'codice art.
        Call GrdColSet(Grd, 1, True, "Descrizione prodotto", 64, "S", 1, 0) 'descrizione art.
        Call GrdColSet(Grd, 2, False, "Codice AMAZON", 12, "D", 0, 0)
        '-----> Distruzione y cursore 
        '
        Grd.RowCount = 1

        Call ListaArticoli()

    End Sub

    Private Sub ListaArticoli()

        Cursor.Current = Cursors.WaitCursor

        Dim Query As String
        ' The left join keeps items that have no Amazon row, and ISNULL turns their missing code
        ' into an empty string, so the cell never gets a null. This filter is repeated in
        ' Button3_Click and CmdSalvaElaborazione_Click, so a change must be made in all three.
        Query = "Select X.Item, X.Description, ISNULL(B.Amazon, '') as Amazon FROM MA_Items as X left Join XX_Items_Amazon as B on X.Item = B.Item " & _
                "where Disabled = 0 and X.Item not like '2000041%' and X.Item not like '2000017%' and X.Item not like '2000040%' and X.Item not like 'GIFT%' and Left(X.Description, 3) <> '***' and CommodityCtg <> 'PEISG' "


        ' The query text ends with a space, so the appended Order By needs no separator: item code
        ' order when RadioButton1 is checked, otherwise description order.
        If RadioButton1.Checked = True Then

            Query = Query & "Order By X.Item"

        Else

            Query = Query & "Order By X.Description"

        End If

        ' The & _ continuation adds no line breaks, so here QryElenco is the same as Query.
        QryElenco = Replace(Query, vbCrLf, " ")

        With Grd

            '-----> Valorizza le celle 
            '
            .RowCount = 1

            ' Cursor type 3 and lock type 1 open a static, read-only recordset; rows are only
            ' read.
            Call RSElenco.Open(Query, Db, 3, 1)

            Do While Not RSElenco.EOF
                ' Row 0 is kept, and each record adds one row, filled at index RowCount - 1. The
                ' first record raises RowCount to 2 and fills row 1.
                .RowCount = .RowCount + 1
                .Cell((.RowCount - 1), 0).Text = RSElenco.Fields("Item").Value
                .Cell((.RowCount - 1), 1).Text = RSElenco.Fields("Description").Value
                .Cell((.RowCount - 1), 2).Text = RSElenco.Fields("Amazon").Value
                RSElenco.MoveNext()
            Loop

            ' Closing is required because the next refresh reopens the same shared recordset.
            Call RSElenco.Close()
            '
        End With

        Cursor.Current = Cursors.Default

    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        '--------------------------------------
        '  pulsante CHIUDI
        '--------------------------------------
        Me.Close()

    End Sub

    Private Sub Grd_AfterEdit(ByVal sender As Object, ByVal e As BaiqiSoft.GridControl.CellEventArgs) Handles Grd.AfterEdit
        Dim RsTab As New ADODB.Recordset
        Dim Query As String

        ' Doubling quotes keeps an item code that contains an apostrophe from breaking the SQL
        ' string.
        Query = " Select * from XX_Items_Amazon where Item = '" & Replace(Grd.Cell(Grd.CurrentRowIndex, 0).Text, "'", "''") & "'"

        ' A forward-only cursor (0) with optimistic locking (3) allows AddNew, Update and Delete
        ' on the result.
        Call RsTab.Open(Query, Db, 0, 3)

        ' A non-empty item code inserts or updates its Amazon code, even an empty one. An empty
        ' item code instead deletes any existing row found for it.
        If Grd.Cell(Grd.CurrentRowIndex, 0).Text <> "" Then

            If RsTab.EOF = True Then

                Call RsTab.AddNew()

            End If

            RsTab.Fields("Item").Value = Grd.Cell(Grd.CurrentRowIndex, 0).Text
            RsTab.Fields("Amazon").Value = Grd.Cell(Grd.CurrentRowIndex, 2).Text

            Call RsTab.Update()

        Else

            If RsTab.EOF = False Then

                ' Argument 1 deletes only the current record.
                Call RsTab.Delete(1)

            End If

        End If

        Call RsTab.Close()

    End Sub

    Private Sub RadioButton1_CheckedChanged(sender As Object, e As EventArgs) Handles RadioButton1.CheckedChanged

    End Sub

    ''' <summary>
    ''' Both radio buttons reload the whole list in the chosen order, which drops any description
    ''' filter applied by Button3_Click.
    ''' </summary>
    Private Sub RadioButton1_Click(sender As Object, e As EventArgs) Handles RadioButton1.Click, RadioButton2.Click

        Call ListaArticoli()

    End Sub

    Private Sub Button3_Click(sender As Object, e As EventArgs) Handles Button3.Click

        Cursor.Current = Cursors.WaitCursor

        Dim Query As String
        Query = "Select X.Item, X.Description, ISNULL(B.Amazon, '') as Amazon FROM MA_Items as X left Join XX_Items_Amazon as B on X.Item = B.Item " & _
                "where Disabled = 0 and X.Item not like '2000041%' and X.Item not like '2000017%' and X.Item not like '2000040%' and X.Item not like 'GIFT%' and Left(X.Description, 3) <> '***' and CommodityCtg <> 'PEISG' "

        ' An empty box adds no filter. Otherwise the text is wrapped in % for a substring match,
        ' and its quotes are doubled.
        If TextBox1.Text <> "" Then
            Query = Query & " and X.Description like '%" & Replace(TextBox1.Text, "'", "''") & "%' "
        End If

        If RadioButton1.Checked = True Then

            Query = Query & "Order By X.Item"

        Else

            Query = Query & "Order By X.Description"

        End If

        QryElenco = Replace(Query, vbCrLf, " ")

        With Grd

            '-----> Valorizza le celle 
            '
            .RowCount = 1

            Call RSElenco.Open(Query, Db, 3, 1)

            Do While Not RSElenco.EOF
                .RowCount = .RowCount + 1
                .Cell((.RowCount - 1), 0).Text = RSElenco.Fields("Item").Value
                .Cell((.RowCount - 1), 1).Text = RSElenco.Fields("Description").Value
                .Cell((.RowCount - 1), 2).Text = RSElenco.Fields("Amazon").Value
                RSElenco.MoveNext()
            Loop

            Call RSElenco.Close()
            '
        End With

        Cursor.Current = Cursors.Default

    End Sub

    Private Sub CmdSalvaElaborazione_Click(sender As Object, e As EventArgs) Handles CmdSalvaElaborazione.Click


        Cursor.Current = Cursors.WaitCursor

        '-----> CREA LA QUERY    
        Dim Query As String
        Query = "Select X.Item, X.Description, ISNULL(B.Amazon, '') as Amazon FROM MA_Items as X left Join XX_Items_Amazon as B on X.Item = B.Item " & _
                "where Disabled = 0 and X.Item not like '2000041%' and X.Item not like '2000017%' and X.Item not like '2000040%' and X.Item not like 'GIFT%' and Left(X.Description, 3) <> '***' and CommodityCtg <> 'PEISG' "


        If RadioButton1.Checked = True Then

            Query = Query & "Order By X.Item"

        Else

            Query = Query & "Order By X.Description"

        End If

        QryElenco = Replace(Query, vbCrLf, " ")

        ' The export uses the unfiltered query in the current sort order, so the search text is
        ' not applied.
        Call esporta_Query_xls(QryElenco, Db)

        Cursor.Current = Cursors.Default


    End Sub

#End Region

End Class
