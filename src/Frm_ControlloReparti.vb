' Builds a monthly takings report in a new Excel workbook, driven through late-bound COM, for the
' year and month taken from Lunedì. The click handler reads ADODB recordsets over the shared
' connection Db. A first sheet holds per-store totals per product line, with Excel sum formulas.
' An added sheet per store splits the same lines by day of month. Rs is reused for each query and
' is closed before it is reopened, while Rs1 stays open over the store list during the per-store
' loop.
Imports ADODB
Partial Public Class Frm_ControlloReparti
    Inherits System.Windows.Forms.Form

    Private Sub Button3_Click(sender As Object, e As EventArgs) Handles Button3.Click
        Dim Rs As ADODB.Recordset
        Dim Rs1 As ADODB.Recordset
        Dim sSQL As String
        Dim AppExcel As Object
        Dim Row As Integer
        Dim col As Integer
        Dim NumeroNegozi As Integer
        Dim NumeroLinee As Integer

        Cursor.Current = Cursors.WaitCursor
        ' Excel is created late-bound, so every AppExcel member call is resolved at run time and
        ' is not checked at compile time.
        AppExcel = CreateObject("Excel.application")
        ' The new workbook becomes the active one, so the unqualified Cells calls below write to
        ' its first sheet until another sheet is activated.
        AppExcel.Workbooks.Add
        Rs = New Recordset
        Rs1 = New Recordset
        'Carico intestazione Negozi
        sSQL = "Select * from ValroMex.dbo.tblNegozi"
        Rs.Open(sSQL, Db, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockReadOnly)
        While Not Rs.EOF
            ' Each store gets column IdNegozio + 1, so store 1 lands in column 2 and column 1
            ' stays free for line labels.
            Col = Rs.Fields("IdNegozio").Value + 1
            AppExcel.cells(1, col).Formula = Rs.Fields("Negozio").Value
            Rs.MoveNext()
        End While
        Rs.Close()

        'Carico intestazione Linee
        NumeroNegozi = Col
        NumeroLinee = 11
        AppExcel.Cells(2, 1).Formula = "Accessori esteri"
        AppExcel.Cells(3, 1).Formula = "Accessori italiani"
        AppExcel.Cells(4, 1).Formula = "Indumenti"
        AppExcel.Cells(5, 1).Formula = "Video"
        AppExcel.Cells(6, 1).Formula = "Abbonamenti"
        AppExcel.Cells(8, 1).Formula = "Libri Bompiani"
        AppExcel.Cells(9, 1).Formula = "Libri Crea"
        AppExcel.Cells(10, 1).Formula = "Periodici ISG"
        AppExcel.Cells(11, 1).Formula = "Gongyo Crea"

        'carico le quantità 
        sSQL = "Select IdNegozio, IdLinea, Sum(Importo) as Importo 
from ValroMex.dbo.tblIncassi where Year(Data) = " & Lunedì.ToString("yyyy") & " and Month(Data) = " & Lunedì.ToString("MM") & " 
Group By IdNegozio, IdLinea
Order by IdNegozio, IdLinea"
        ' The multi-line literal carries line breaks, and this replacement turns the query into a
        ' single line.
        sSQL = sSQL.Replace(vbCrLf, " ")
        Rs.Open(sSQL, Db, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockReadOnly)
        While Not Rs.EOF
            Row = Rs.Fields("IdLinea").Value + 1
            ' Row 7 is reserved for the VAT subtotal, so lines from 6 up shift down by one. For
            ' example, IdLinea 5 goes to row 6 and IdLinea 6 goes to row 8.
            If Row > 6 Then Row = Row + 1
            Col = Rs.Fields("IdNegozio").Value + 1
            AppExcel.cells(Row, col).Formula = Rs.Fields("Importo").Value
            Rs.MoveNext()
            ' This lets the form process pending messages while the Excel cells are written one by
            ' one.
            Application.DoEvents()
        End While
        ' Columns 2 to 5 and then 6 to NumeroNegozi together cover every store column. Any cell in
        ' rows 2 to 11 that compares equal to 0 is written as "0". Row 7 gets this too, and is
        ' then overwritten by its formula.
        For col = 2 To 5
            For row = 2 To NumeroLinee
                If AppExcel.Cells(row, col).Value = 0 Then AppExcel.Cells(row, col).Value = "0"
            Next row
        Next Col
        For Col = 6 To NumeroNegozi
            For row = 2 To NumeroLinee
                If AppExcel.Cells(row, col).Value = 0 Then AppExcel.Cells(row, col).Value = "0"
            Next row
        Next Col
        AppExcel.Columns(1).ColumnWidth *= 2
        AppExcel.Cells(7, 1).Formula = "Totale IVA"
        AppExcel.Cells(12, 1).Formula = "Totale Es. Art. 74"
        AppExcel.Cells(13, 1).Formula = "Totale reparti"
        AppExcel.Cells(14, 1).Formula = "Incasso giornaliero"
        For col = 2 To NumeroNegozi
            ' The formulas use relative R1C1 references. From row 7, R[-5]C:R[-1]C sums rows 2 to
            ' 6. From row 12 the range is rows 8 to 11, and row 13 adds rows 7 and 12.
            AppExcel.Cells(7, col).Formula = "=Sum(R[-5]C:R[-1]C)"
            AppExcel.Cells(12, col).Formula = "=Sum(R[-4]C:R[-1]C)"
            AppExcel.Cells(13, col).Formula = "=R[-6]C+R[-1]C"
            AppExcel.Cells(14, col).Formula = "0"
        Next
        Rs.Close()
        ' spese accessorie
        sSQL = "Select Sum(Importo) as Importo from ValroMex.dbo.tblSpeseAccessorie where Year(Data) = " & Lunedì.ToString("yyyy") & " and Month(Data) = " & Lunedì.ToString("MM") & " and Negozio = " & ComboBox1.SelectedIndex + 1 & " Group By IdLinea order by IdLinea"
        Rs.Open(sSQL, Db, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockReadOnly)
        AppExcel.Cells(16, 1).Formula = "Spese accessorie"
        ' The chosen store's charges go in its own column, IdNegozio + 1, as above.
        If Not Rs.EOF Then
            ' The first group goes in row 16 and a second one, if present, goes in row 17. Any
            ' further groups are not read.
            AppExcel.Cells(16, ComboBox1.SelectedIndex + 2).Formula = Rs.Fields("Importo").Value
            Rs.MoveNext()
            If Not Rs.EOF Then AppExcel.Cells(17, ComboBox1.SelectedIndex + 2).Formula = Rs.Fields("Importo").Value
        End If
        Rs.Close()

        'Carico i giorni da 1 a 31
        ' riporto gli importi anche per giorni
        Dim NomeFoglio As String
        NomeFoglio = "Riepilogo mensile"
        AppExcel.Sheets(1).Name = NomeFoglio
        sSQL = "Select * from ValroMex.dbo.tblNegozi"
        Rs1.Open(sSQL, Db, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockReadOnly)
        While Not Rs1.EOF
            ' Excel activates the newly added sheet, so the Cells calls in this iteration fill the
            ' sheet named after this store.
            AppExcel.activeworkbook.Sheets.Add(after:=AppExcel.activeworkbook.Sheets(AppExcel.activeworkbook.Sheets.Count)).Name = Rs1.Fields("Negozio").Value
            AppExcel.Cells(2, 1).Formula = "Accessori esteri"
            AppExcel.Cells(3, 1).Formula = "Accessori italiani"
            AppExcel.Cells(4, 1).Formula = "Indumenti"
            AppExcel.Cells(5, 1).Formula = "Video"
            AppExcel.Cells(6, 1).Formula = "Abbonamenti"
            AppExcel.Cells(8, 1).Formula = "Libri Bompiani"
            AppExcel.Cells(9, 1).Formula = "Libri Crea"
            AppExcel.Cells(10, 1).Formula = "Periodici ISG"
            AppExcel.Cells(11, 1).Formula = "Gongyo Crea"
            AppExcel.Columns(1).ColumnWidth *= 2
            For col = 1 To 31
                ' Row 1 holds the days 1 to 31 in columns 2 to 32, so day d maps to column d + 1.
                AppExcel.Cells(1, col + 1).Formula = col
            Next
            sSQL = "Select Day(Data) as Giorno, IdNegozio, IdLinea, Sum(Importo) as Importo  from ValroMex.dbo.tblIncassi where Year(Data) = " & Lunedì.ToString("yyyy") & " and Month(Data) = " & Lunedì.ToString("MM") & " and IdNegozio = " & Rs1.Fields("IdNegozio").Value & " Group By Day(Data), IdNegozio, IdLinea Order by Day(Data), IdNegozio, IdLinea"
            Rs.Open(sSQL, Db, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockReadOnly)
            While Not Rs.EOF
                Row = Rs.Fields("IdLinea").Value + 1
                ' This uses the same line-to-row shift as the summary sheet, so both layouts line
                ' up.
                If Row > 6 Then Row = Row + 1
                col = Rs.Fields("Giorno").Value + 1
                AppExcel.cells(Row, col).Formula = Rs.Fields("Importo").Value
                Rs.MoveNext()
            End While
            Rs.Close()
            ' Only stores 5 and 10 get extra charge rows. Each record is placed at row IdLinea +
            ' 15, so IdLinea 0 goes to row 15 and IdLinea 1 goes to row 16. Records are written
            ' without summing, so a later record for the same day and line replaces an earlier
            ' one.
            If Rs1.Fields("IdNegozio").Value = 5 Then
                AppExcel.Cells(15, 1).Formula = "Sp.accessorie esenti"
                AppExcel.Cells(16, 1).Formula = "Sp.accessorie con IVA"
                sSQL = "Select Day(Data) as Giorno, Negozio, IdLinea, Importo  from ValroMex.dbo.tblSpeseAccessorie where Year(Data) = " & Lunedì.ToString("yyyy") & " and Month(Data) = " & Lunedì.ToString("MM") & " and Negozio = 5"
                Rs.Open(sSQL, Db, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockReadOnly)
                While Not Rs.EOF
                    Row = Rs.Fields("IdLinea").Value + 15
                    col = Rs.Fields("Giorno").Value + 1
                    AppExcel.cells(Row, col).Formula = Rs.Fields("Importo").Value
                    Rs.MoveNext()
                End While
                Rs.Close()
            End If
            If Rs1.Fields("IdNegozio").Value = 10 Then
                AppExcel.Cells(15, 1).Formula = "Gift card"
                AppExcel.Cells(16, 1).Formula = "Sp.accessorie con IVA"
                sSQL = "Select Day(Data) as Giorno, Negozio, IdLinea, Importo  from ValroMex.dbo.tblSpeseAccessorie where Year(Data) = " & Lunedì.ToString("yyyy") & " and Month(Data) = " & Lunedì.ToString("MM") & " and Negozio = 10"
                Rs.Open(sSQL, Db, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockReadOnly)
                While Not Rs.EOF
                    Row = Rs.Fields("IdLinea").Value + 15
                    col = Rs.Fields("Giorno").Value + 1
                    AppExcel.cells(Row, col).Formula = Rs.Fields("Importo").Value
                    Rs.MoveNext()
                End While
                Rs.Close()
            End If
            Rs1.MoveNext()
        End While
        Rs1.Close()

        ' The summary sheet is brought to the front before Excel is shown. Clearing the variable
        ' then leaves the visible Excel instance open for the user.
        AppExcel.Sheets("Riepilogo mensile").Activate
        AppExcel.visible = True
        AppExcel = Nothing
        Cursor.Current = Cursors.Default
    End Sub
End Class
