' Shows one store's takings for a Monday-to-Sunday week in two grids, with the week chosen by the
' date picker and the store by the combo box. Picking a date works out that week's Monday and
' stores it in Lunedì, which CompilaGriglia and ApriSettimana then use as the start of the week.
' CompilaGriglia clears both grids, reads three weekly queries through ApriSettimana and then
' selects the picked day's column. The PrimoGiro flag keeps CompilaGriglia from running until Load
' has filled the combo box and set the first week.
Imports System.Net.Mail
Imports MstGrid
Imports System.Security.Cryptography


Partial Public Class Frm_ControlloReparti
    Inherits System.Windows.Forms.Form

    Friend WithEvents DateTimePicker1 As System.Windows.Forms.DateTimePicker

    ''' <summary>
    ''' Monday of the shown week; the grids' day columns 1 to 7 are Lunedì plus 0 to 6 days.
    ''' </summary>
    Dim Lunedì As Date
    ''' <summary>
    ''' While True, CompilaGriglia returns at once; only the date handler clears it.
    ''' </summary>
    Dim PrimoGiro As Boolean
    Private Sub DateTimePicker1_ValueChanged(sender As Object, e As EventArgs) Handles DateTimePicker1.ValueChanged
        Dim d_inizio_lavorazione As String = DateTimePicker1.Value.ToString("dd/MM/yyyy")
        ' Weekday with vbMonday gives 1 for Monday up to 7 for Sunday, so for a Wednesday a is 3
        ' and the date below goes back 2 days.
        Dim a As Byte = Weekday(CDate(d_inizio_lavorazione), vbMonday)
        Lunedì = DateAdd("d", -a + 1, d_inizio_lavorazione)
        PrimoGiro = False
        CompilaGriglia()

    End Sub

    Private Sub Frm_ControlloReparti_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Dim Rec_Negozi As New ADODB.Recordset
        ' Set before choosing the first store, because setting SelectedIndex fires
        ' SelectedIndexChanged, and that would fill the grids before Lunedì is known.
        PrimoGiro = True
        Rec_Negozi.Open("Select * from ValroMex.dbo.tblNegozi", Db, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockReadOnly)
        Do While Not Rec_Negozi.EOF
            ComboBox1.Items.Add(Rec_Negozi.Fields("Negozio").Value)
            Rec_Negozi.MoveNext()
        Loop
        Rec_Negozi.Close()
        ComboBox1.SelectedIndex = 0
        ' Called by hand so that the first week is computed, PrimoGiro is cleared and the grids
        ' are filled once.
        DateTimePicker1_ValueChanged(DateTimePicker1, EventArgs.Empty)
    End Sub

    Private Sub ComboBox1_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ComboBox1.SelectedIndexChanged
        CompilaGriglia()
    End Sub

    ''' <summary>
    ''' Riempie le griglie della settimana da Lunedì per il negozio scelto: in Grd le righe 1-5 sono
    ''' le linee 1-5 di tblIncassi, la riga 6 il loro totale, le righe 7-10 le linee 6-9; in Grd3 le
    ''' righe 0 e 1 sono le spese accessorie delle linee 0 e 1, la riga 3 l'incasso del giorno. La
    ''' colonna del giorno scelto diventa quella corrente, e la sua data va in LabelDataImportazione.
    ''' </summary>
    Private Sub CompilaGriglia()
        If PrimoGiro = True Then Exit Sub
        Dim Titoli() As String = {"", "Accessori esteri", "Accessori italiani", "Indumenti", "Video", "Abbonamenti", "Totale IVA", "Libri Bompiani", "Libri Crea", "Periodici ISG", "Gongyo Crea"}
        Dim Rs As ADODB.Recordset
        Dim Riga As Integer, Giorno As Integer
        For Riga = 0 To 10
            Grd.Cell(Riga, 0).Text = Titoli(Riga)
        Next
        Grd3.Cell(0, 0).Text = "Sp.accessorie esenti"
        Grd3.Cell(1, 0).Text = "Sp.accessorie con IVA"
        Grd3.Cell(3, 0).Text = "Incasso giornaliero"
        For Giorno = 1 To 7
            Grd.Cell(0, Giorno).Text = DateAdd("d", Giorno - 1, Lunedì).ToString("dd/MM/yyyy")
            For Riga = 1 To 10
                Grd.Cell(Riga, Giorno).Text = "0,00"
            Next
            Grd3.Cell(0, Giorno).Text = "0,00"
            Grd3.Cell(1, Giorno).Text = "0,00"
            Grd3.Cell(3, Giorno).Text = "0,00"
        Next

        Rs = ApriSettimana("Select Data, IdLinea, Sum(Importo) as Importo from ValroMex.dbo.tblIncassi where IdNegozio = ? and Data >= ? and Data <= ? Group By Data, IdLinea")
        While Not Rs.EOF
            Riga = Rs.Fields("IdLinea").Value
            If Riga > 5 Then Riga = Riga + 1
            ' The query keeps dates from Monday to Sunday, so this gives columns 1 to 7.
            ' Wednesday, for example, gives 3.
            Giorno = DateDiff("d", Lunedì, Rs.Fields("Data").Value) + 1
            If Riga >= 1 And Riga <= 10 Then Grd.Cell(Riga, Giorno).Text = CDbl(Rs.Fields("Importo").Value).ToString("0.00")
            Rs.MoveNext()
        End While
        Rs.Close()
        For Giorno = 1 To 7
            Dim TotaleIVA As Double = 0
            For Riga = 1 To 5
                ' The total is read back from the cell text, so it adds up whatever the reset loop
                ' and the query loop wrote in rows 1 to 5.
                TotaleIVA += CDbl(Grd.Cell(Riga, Giorno).Text)
            Next
            Grd.Cell(6, Giorno).Text = TotaleIVA.ToString("0.00")
        Next

        Rs = ApriSettimana("Select Data, IdLinea, Sum(Importo) as Importo from ValroMex.dbo.tblSpeseAccessorie where Negozio = ? and Data >= ? and Data <= ? Group By Data, IdLinea")
        While Not Rs.EOF
            Giorno = DateDiff("d", Lunedì, Rs.Fields("Data").Value) + 1
            If Rs.Fields("IdLinea").Value <= 1 Then Grd3.Cell(Rs.Fields("IdLinea").Value, Giorno).Text = CDbl(Rs.Fields("Importo").Value).ToString("0.00")
            Rs.MoveNext()
        End While
        Rs.Close()

        Rs = ApriSettimana("Select Data, TotIncasso from XX_IncassiNegozi where Negozio = ? and Data >= ? and Data <= ?")
        While Not Rs.EOF
            Giorno = DateDiff("d", Lunedì, Rs.Fields("Data").Value) + 1
            Grd3.Cell(3, Giorno).Text = CDbl(Rs.Fields("TotIncasso").Value).ToString("0.00")
            Rs.MoveNext()
        End While
        Rs.Close()

        ' Lunedì comes from this same date, so its Monday-based weekday is its column.
        Giorno = Weekday(DateTimePicker1.Value, vbMonday)
        Grd.CurrentRowIndex = 1
        Grd.CurrentColIndex = Giorno
        Grd3.CurrentRowIndex = 3
        Grd3.CurrentColIndex = Giorno
        LabelDataImportazione.Text = DateTimePicker1.Value.ToString("dd/MM/yyyy")
    End Sub

    ''' <summary>
    ''' Un clic su una cella di Grd o di Grd3 fa della sua colonna quella corrente in entrambe le
    ''' griglie, e mette la data della colonna (riga 0 di Grd) in LabelDataImportazione.
    ''' </summary>
    Private Sub Grd_Click(sender As Object, e As EventArgs) Handles Grd.Click, Grd3.Click
        ' sender is late-bound; it works for either grid because both have CurrentColIndex.
        Dim Giorno As Integer = sender.CurrentColIndex
        Grd.CurrentColIndex = Giorno
        Grd3.CurrentColIndex = Giorno
        LabelDataImportazione.Text = Grd.Cell(0, Giorno).Text
    End Sub

    ''' <summary>
    ''' Apre la query con i parametri del negozio scelto e della settimana da Lunedì a domenica.
    ''' </summary>
    Private Function ApriSettimana(ByVal Sql As String) As ADODB.Recordset
        Dim Cmd As New ADODB.Command
        Dim Rs As New ADODB.Recordset
        Cmd.ActiveConnection = Db
        Cmd.CommandText = Sql
        Cmd.CommandType = ADODB.CommandTypeEnum.adCmdText
        ' The parameters bind by position to the three ? marks, so every query passed in must have
        ' store, start and end in that order. The store is sent as the combo position plus one, so
        ' the first store listed is sent as 1.
        Cmd.Parameters.Append(Cmd.CreateParameter("Negozio", ADODB.DataTypeEnum.adInteger, ADODB.ParameterDirectionEnum.adParamInput, 4, ComboBox1.SelectedIndex + 1))
        Cmd.Parameters.Append(Cmd.CreateParameter("Dal", ADODB.DataTypeEnum.adDBTimeStamp, ADODB.ParameterDirectionEnum.adParamInput, 8, Lunedì.Date))
        Cmd.Parameters.Append(Cmd.CreateParameter("Al", ADODB.DataTypeEnum.adDBTimeStamp, ADODB.ParameterDirectionEnum.adParamInput, 8, Lunedì.Date.AddDays(6)))
        Rs.Open(Cmd, , ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockReadOnly)
        ' The recordset is returned open, and the caller must close it, as each caller in
        ' CompilaGriglia does.
        Return Rs
    End Function
End Class
