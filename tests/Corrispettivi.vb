Imports BaiqiSoft.GridControl

Public Class Corrispettivi
    Inherits Prova

    ''' <summary>
    ''' This is Monday of the current week. Weekday counts from 1 on Monday, so a Thursday (4) gives
    ''' Today minus 3.
    ''' </summary>
    Private Shared ReadOnly Lunedì As Date = Today.AddDays(1 - Weekday(Today, FirstDayOfWeek.Monday))

    <SetUp>
    Public Sub Negozi()
        Esegui("INSERT INTO ValroMex.tblNegozi VALUES (1, 'Milano'), (2, 'Roma')")
    End Sub

    <Test>
    Public Sub GliImportiDellaSettimanaRestanoESiSommano()
        Dim Mdi = ApriMdi()
        Dim Riletti As New List(Of String)
        Dim Totali As New List(Of String)
        Azioni.Enqueue(Sub(f)
                           Dim Grd = Ctl(Of MstGrid)(f, "Grd")
                           Assert.That(Grd.Cell(1, 0).Text, [Is].EqualTo(Lunedì.ToString("dd/MM/yyyy")))
                           ' Index 1 selects the store that is saved below as Negozio 2.
                           Ctl(Of ComboBox)(f, "ComboBox1").SelectedIndex = 1
                           Digita(Grd, 1, 1, "500")
                           Digita(Grd, 1, 3, "50")
                           Digita(Grd, 1, 4, "100")
                           Digita(Grd, 1, 5, "150.5")
                           Digita(Grd, 3, 1, "80")
                           ' Cash in column 2 is the total less columns 3 to 5: 500 − 50 − 100 −
                           ' 150.5 = 199.5. Column 6 is 100 + 150.5 = 250.5.
                           Riletti.Add(Grd.Cell(1, 2).Text & " " & Grd.Cell(1, 6).Text & " " & Grd.Cell(3, 2).Text)
                           Ctl(Of Button)(f, "Button2").PerformClick()
                           ' Saving clears the grid, so Monday's total reads 0,00.
                           Riletti.Add(Grd.Cell(1, 1).Text)
                           Ctl(Of Button)(f, "Button10").PerformClick()
                           ' Reloading brings back the saved values, shown unformatted as 500 and
                           ' 199,5.
                           Riletti.Add(Grd.Cell(1, 1).Text & " " & Grd.Cell(1, 2).Text & " " & Grd.Cell(3, 1).Text)
                           Totali.Add(Ctl(Of Label)(f, "Label2").Text)
                           Ctl(Of DateTimePicker)(f, "DateTimePicker1").Value = Lunedì
                           Ctl(Of DateTimePicker)(f, "DateTimePicker2").Value = Lunedì.AddDays(2)
                           Ctl(Of Button)(f, "Button3").PerformClick()
                           Totali.Add(Ctl(Of Label)(f, "Label11").Text)
                           Ctl(Of Button)(f, "CmdFine").PerformClick()
                       End Sub)
        Mdi.IncassoCorrispettiviToolStripMenuItem.PerformClick()

        Assert.That(Riletti, [Is].EqualTo({"199,50 250,50 80,00", "0,00", "500 199,5 80"}))
        ' The month total includes Wednesday's 80 only when Monday and Wednesday fall in the same
        ' month: 580, otherwise 500.
        Dim Mese = If(Lunedì.AddDays(2).Month = Lunedì.Month, 580, 500)
        ' The Monday–Wednesday range totals the cash: 199.5 + 80 = 279.50.
        Assert.That(Totali, [Is].EqualTo({Mese.ToString("#,##0.00"), "279,50"}))
        Assert.That(Righe("SELECT Negozio, TotIncasso, Contanti, VerificaPOS FROM XX_IncassiNegozi WHERE TotIncasso <> 0 ORDER BY Data").Select(Function(r) String.Join(" ", r)),
                    [Is].EqualTo({"2 500 199,5 250,5", "2 80 80 0"}))
        ' Seven rows are stored, one per day of the week, and five of them have zero takings.
        Assert.That(Valore("SELECT COUNT(*) FROM XX_IncassiNegozi"), [Is].EqualTo(7))
    End Sub

    <Test>
    Public Sub UnImportoNonNumericoAnnullaLaSettimana()
        ' Monday already holds 300 for store 1, and the failed save must keep it.
        Esegui("INSERT INTO XX_IncassiNegozi (Negozio, Data, TotIncasso, Contanti) VALUES (1, ?, 300, 300)", Lunedì)
        Dim Mdi = ApriMdi()
        Dim Rimasti As String = ""
        Azioni.Enqueue(Sub(f)
                           Dim Grd = Ctl(Of MstGrid)(f, "Grd")
                           Digita(Grd, 1, 1, "400")
                           Digita(Grd, 2, 4, "dieci")
                           Ctl(Of Button)(f, "Button2").PerformClick()
                           ' Il salvataggio fallito lascia la settimana e quanto digitato.
                           Rimasti = Grd.Cell(1, 0).Text & " " & Grd.Cell(1, 1).Text & " " & Grd.Cell(2, 4).Text
                           f.Close()
                       End Sub)
        Mdi.IncassoCorrispettiviToolStripMenuItem.PerformClick()

        Assert.That(Messaggi.Count, [Is].EqualTo(3))
        Assert.That(Rimasti, [Is].EqualTo(Lunedì.ToString("dd/MM/yyyy") & " 400 dieci"))
        ' The valid 400 on Monday is not written either, so one bad cell rejects the whole week.
        Assert.That(Righe("SELECT TotIncasso FROM XX_IncassiNegozi").Select(Function(r) r(0)), [Is].EqualTo({300}))
    End Sub

    <Test>
    Public Sub UnUtenteDelNegozioVedeSoloIlSuoOgniImportoAlSuoGiorno()
        ' A store user, type 3, tied to Rome.
        Esegui("INSERT INTO XX_Users (Codice, Nome, PassWord, TipoUtente, CodContabilità) VALUES ('ROMA', 'Cassa Roma', ?, 3, 'Roma')", getMd5Hash("romaroma"))
        ' Roma ha solo il mercoledì: lunedì e martedì restano a zero.
        Esegui("INSERT INTO XX_IncassiNegozi (Negozio, Data, TotIncasso) VALUES (1, ?, 300), (2, ?, 700)", Lunedì, Lunedì.AddDays(2))
        Dim Mdi = ApriMdi("ROMA", "romaroma")
        Azioni.Enqueue(Sub(f)
                           Assert.That(Ctl(Of ComboBox)(f, "ComboBox1").Enabled, [Is].False)
                           Dim Grd = Ctl(Of MstGrid)(f, "Grd")
                           ' Only Rome's 700 shows, on Wednesday. Milan's 300 on Monday stays
                           ' hidden.
                           Assert.That({1, 2, 3}.Select(Function(r) Grd.Cell(r, 1).Text), [Is].EqualTo({"0,00", "0,00", "700"}))
                           f.Close()
                       End Sub)
        Mdi.IncassoCorrispettiviToolStripMenuItem.PerformClick()
        Assert.That(TipoUtente, [Is].EqualTo(3))
    End Sub
End Class
