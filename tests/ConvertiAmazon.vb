Imports BaiqiSoft.GridControl
Imports ClosedXML.Excel
Imports System.IO

Public Class ConvertiAmazon
    Inherits Prova

    <Test>
    Public Sub ElencaRegistraFiltraEdEsportaICodici()
        ' C003 is disabled, and RowCount 3 (header plus two rows) shows that only A001 and B002
        ' are listed.
        Esegui("INSERT INTO MA_Items (Item, Description, Disabled) VALUES ('A001', 'Agenda blu', 0), ('B002', 'Borsa rossa', 0), ('C003', 'Calendario', 1), ('GIFT01', 'Buono regalo', 0)")
        Esegui("INSERT INTO XX_Items_Amazon VALUES ('B002', 'AMZ-B')")
        Dim Mdi = ApriMdi()
        Dim Elenco As New List(Of String)
        Dim Bloccate As String = ""
        Azioni.Enqueue(Sub(f)
                           Dim Grd = Ctl(Of MstGrid)(f, "Grd")
                           Assert.That(Grd.RowCount, [Is].EqualTo(3))
                           Assert.That(Grd.Cell(0, 2).Text, [Is].EqualTo("Codice AMAZON"))
                           ' Typing into the code and description columns must leave both
                           ' unchanged.
                           Digita(Grd, 1, 0, "Z999")
                           Digita(Grd, 1, 1, "Agenda rossa")
                           ' The table still has one row, so those edits created nothing.
                           Bloccate = Grd.Cell(1, 0).Text & " " & Grd.Cell(1, 1).Text & " " & Valore("SELECT COUNT(*) FROM XX_Items_Amazon")
                           Digita(Grd, 1, 2, "AMZ-A")
                           Digita(Grd, 2, 2, "AMZ-B2")
                           Ctl(Of TextBox)(f, "TextBox1").Text = "borsa"
                           ' The filter "borsa" matches "Borsa rossa" regardless of case, leaving
                           ' only B002 in the grid.
                           Ctl(Of Button)(f, "Button3").PerformClick()
                           For r = 1 To Grd.RowCount - 1
                               Elenco.Add(Grd.Cell(r, 0).Text & "=" & Grd.Cell(r, 2).Text)
                           Next
                           Ctl(Of Button)(f, "CmdSalvaElaborazione").PerformClick()
                           Ctl(Of Button)(f, "Button1").PerformClick()
                       End Sub)
        Mdi.GestioneTabellaConversioneArticoliToolStripMenuItem.PerformClick()

        Assert.That(Bloccate, [Is].EqualTo("A001 Agenda blu 1"))
        Assert.That(Elenco, [Is].EqualTo({"B002=AMZ-B2"}))
        ' The existing AMZ-B row is replaced rather than duplicated, and A001 gets a new row.
        Assert.That(Righe("SELECT Item, Amazon FROM XX_Items_Amazon ORDER BY Item").Select(Function(r) r(0) & "=" & r(1)), [Is].EqualTo({"A001=AMZ-A", "B002=AMZ-B2"}))
        ' The export holds both items although the grid is filtered. Row 4 is empty, so nothing
        ' else was written.
        Using Libro As New XLWorkbook(Directory.GetFiles(".", "Cartel*.xlsx").Single())
            Dim Foglio = Libro.Worksheet(1)
            Assert.That(Foglio.Row(1).Cells(1, 3).Select(Function(c) c.GetString()), [Is].EqualTo({"Item", "Description", "Amazon"}))
            Assert.That(Foglio.Row(2).Cells(1, 3).Select(Function(c) c.GetString()), [Is].EqualTo({"A001", "Agenda blu", "AMZ-A"}))
            Assert.That(Foglio.Row(3).Cells(1, 3).Select(Function(c) c.GetString()), [Is].EqualTo({"B002", "Borsa rossa", "AMZ-B2"}))
            Assert.That(Foglio.Row(4).IsEmpty(), [Is].True)
        End Using
    End Sub
End Class
