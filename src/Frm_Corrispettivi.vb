' A weekly takings grid for one shop: each of seven rows is a day from Monday, with total, cash,
' Satispay, debit card, card, POS check and a MAGO reference. Lunedì and the shop's combo position
' drive CompilaGriglia, which fills the grid and the monthly totals. Editing sets Modifica and
' recalculates derived columns. Every navigation, shop change or close first calls AggiornaDati to
' save the shown week, and goes on only when the save clears Modifica. PrimoGiro keeps
' CompilaGriglia from running until the form has loaded.
Imports BaiqiSoft.GridControl

Public Class Frm_Corrispettivi

    Private Lunedì As Date
    Dim PrimoGiro As Boolean = True
    Dim Modifica As Boolean
    Dim IdNegozio As Integer

    Private Sub Frm_Corrispettivi_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Dim Rec_Clienti As New ADODB.Recordset
        ' The order of these rows sets the combo positions, and CompilaGriglia takes position plus
        ' one as the shop's Negozio value.
        Rec_Clienti.Open("Select * from ValroMex.dbo.tblNegozi", Db, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockReadOnly)
        Do While Not Rec_Clienti.EOF
            With ComboBox1
                .Items.Add(Rec_Clienti.Fields("Negozio").Value)
            End With
            Rec_Clienti.MoveNext()
        Loop
        Rec_Clienti.Close()
        ComboBox1.Text = ComboBox1.Items(0).ToString
        ' Users of type 3 are pinned to the shop named by their CodContabilità and cannot switch.
        If TipoUtente = 3 Then
            ComboBox1.Enabled = False
            Rec_Clienti.Open("Select * from XX_Users where Codice = '" & Replace(NomeUtente, "'", "''") & "'", Db, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockReadOnly)
            ComboBox1.Text = Rec_Clienti.Fields("CodContabilità").Value
            Rec_Clienti.Close()
        End If
        Grd.Column(0).Alignment = TextAlignment.MiddleCenter
        Dim i As Byte
        For i = 0 To 7
            Grd.Cell(0, i).FontSize = 10
        Next
        With Grd.Row(0)
            .Height += 5
        End With
        For i = 1 To 5
            Grd.Column(i).Width = 100
            Grd.Column(i).Alignment = TextAlignment.MiddleRight
        Next
        Grd.Column(6).Width = 108
        ' After the loop above finishes, i is 6, so this aligns the Verifica POS column.
        Grd.Column(i).Alignment = TextAlignment.MiddleRight
        Grd.Column(7).Width = 93
        Grd.Column(1).BackColor = Color.LightYellow
        Grd.Column(6).BackColor = Color.LightGray
        Grd.Column(0).Locked = True
        Grd.Column(2).Locked = True
        Grd.Column(6).Locked = True
        Grd.Column(7).Locked = True
        Grd.Cell(0, 0).Text = "Data"
        Grd.Cell(0, 1).Text = "Tot.Incasso"
        Grd.Cell(0, 2).Text = "Contanti"
        Grd.Cell(0, 3).Text = "Satispay"
        Grd.Cell(0, 4).Text = "Bancomat"
        Grd.Cell(0, 5).Text = "Carte"
        Grd.Cell(0, 6).Text = "Verifica POS"
        Grd.Cell(0, 7).Text = "Rif.MAGO"
        Dim Oggi As Date = Now
        Dim GgSettimana As Byte = Weekday(Oggi, 2)
        ' Weekday with 2 numbers Monday as 1, so subtracting one less than it lands on Monday: a
        ' Wednesday gives 3 and steps back 2 days.
        Lunedì = DateAdd("d", -GgSettimana + 1, Oggi)
        ' Setting the combo text above can fire SelectedIndexChanged; until this line
        ' CompilaGriglia returns at once, so the grid is filled only once, here.
        PrimoGiro = False
        CompilaGriglia()
        Label11.Text = ""
    End Sub

    Private Sub Grd_AfterEdit(sender As Object, e As CellEventArgs) Handles Grd.AfterEdit

        Modifica = True
        ' Typed points become decimal commas, so IsNumeric and CDbl below read the value as the
        ' grid's other figures are written.
        Grd.Cell(Grd.CurrentRowIndex, Grd.CurrentColIndex).Text = Replace(Grd.Cell(Grd.CurrentRowIndex, Grd.CurrentColIndex).Text, ".", ",")
        Dim TotGiorno As Double
        ' All seven rows are recomputed, not only the edited one; a non-numeric cell counts as
        ' zero.
        For i = 1 To 7
            TotGiorno = 0
            If IsNumeric(Grd.Cell(i, 1).Text) Then
                TotGiorno += CDbl(Grd.Cell(i, 1).Text)
            End If

            Dim TotSatispay As Double = 0
            ' Cash is the total less columns 3 to 5, and TotSatispay sums only columns 4 and 5:
            ' total 500, Satispay 50, debit 200, card 100 gives cash 150 and POS check 300.
            For k = 3 To 5
                If IsNumeric(Grd.Cell(i, k).Text) Then
                    TotGiorno -= CDbl(Grd.Cell(i, k).Text)
                    If k > 3 Then TotSatispay += CDbl(Grd.Cell(i, k).Text)
                End If
            Next
            Grd.Cell(i, 2).Text = TotGiorno.ToString("0.00")
            Grd.Cell(i, 6).Text = TotSatispay.ToString("0.00")
        Next
    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        Dim Oggi As Date = Now
        If Modifica = True Then
            AggiornaDati()
            ' A failed save leaves Modifica True: the edits stay on screen for another try.
            If Modifica = True Then Exit Sub
        End If
        Dim GgSettimana As Byte = Weekday(Oggi, 2)
        Lunedì = DateAdd("d", -GgSettimana + 1, Oggi)
        CompilaGriglia()

    End Sub

    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        If Modifica = True Then
            AggiornaDati()
            ' A failed save leaves Modifica True: the edits stay on screen for another try.
            If Modifica = True Then Exit Sub
        End If
        Lunedì = DateAdd("d", 7, Lunedì)
        CompilaGriglia()
    End Sub

    Private Sub Button10_Click(sender As Object, e As EventArgs) Handles Button10.Click
        If Modifica = True Then
            AggiornaDati()
            ' A failed save leaves Modifica True: the edits stay on screen for another try.
            If Modifica = True Then Exit Sub
        End If
        Lunedì = DateAdd("d", -7, Lunedì)
        CompilaGriglia()
    End Sub

    Private Sub CmdFine_Click(sender As Object, e As EventArgs) Handles CmdFine.Click
        If Modifica = True Then
            AggiornaDati()
            ' A failed save leaves Modifica True: the edits stay on screen for another try.
            If Modifica = True Then Exit Sub
        End If
        Me.Close()
    End Sub

    Private Sub ComboBox1_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ComboBox1.SelectedIndexChanged
        ' AggiornaDati still uses the IdNegozio of the shop shown before the change, since only
        ' CompilaGriglia updates it, so edits go to the shop they were typed for.
        If Modifica = True Then
            AggiornaDati()
            If Modifica = True Then Exit Sub
        End If
        CompilaGriglia()
    End Sub

    Private Sub AggiornaDati()

        Dim Rec_Clienti As New ADODB.Recordset
        Dim SqlCmd As String
        Dim Index As Integer
        Dim Colonne As Integer

        Try
            ' Deletes and inserts for all seven days share one transaction, so a failure on any
            ' day leaves the stored week as it was.
            Db.BeginTrans()

            For i = 1 To 7
                ' Deleting first makes the insert a replace: each shop keeps at most one row per
                ' day from this form.
                SqlCmd = "Delete from XX_IncassiNegozi where Negozio = " & IdNegozio & " and Data = '" & DateAdd("d", i - 1, Lunedì).ToString("yyyy-MM-dd") & "'"
                Db.Execute(SqlCmd)
                SqlCmd = "Insert INTO XX_IncassiNegozi Values (" & IdNegozio
                SqlCmd &= ", " & DataXSql(DateAdd("d", i - 1, Lunedì).ToString("dd/MM/yyyy"))
                For Colonne = 1 To 6
                    ' A cell that CDbl cannot read throws here, rolling back the week and leaving
                    ' Modifica True. Swapping commas for points makes the decimal separator fit
                    ' the SQL literal.
                    SqlCmd &= ", " & CDbl(Grd.Cell(i, Colonne).Text).ToString.Replace(",", ".")
                Next
                ' The loop leaves Colonne at 7, so this writes the MAGO reference as a quoted
                ' string with apostrophes doubled.
                SqlCmd &= ", '" & Replace(Grd.Cell(i, Colonne).Text & "", "'", "''") & "', 0, 0, 0, 0, 0, 0, 0, 0)"
                Db.Execute(SqlCmd, Index)
            Next
            Db.CommitTrans()
            Modifica = False
        Catch ex As Exception
            Db.RollbackTrans()
            MsgBox(ErrorToString)
        End Try

    End Sub

    Private Sub CompilaGriglia()

        Dim Rec_Clienti As New ADODB.Recordset
        If PrimoGiro = True Then Exit Sub
        ' The shop ID is taken as the combo position plus one, so it depends on the list order
        ' from the form load.
        IdNegozio = ComboBox1.SelectedIndex + 1
        Dim sqlCmd As String = "Select * from XX_IncassiNegozi where Negozio = " & IdNegozio & " and Data >= " & DataXSql(Lunedì.ToString("dd/MM/yyyy")) & " and " & "Data <= " & DataXSql(DateAdd("d", 6, Lunedì).ToString("dd/MM/yyyy")) & " order by Data"
        Rec_Clienti.Open(sqlCmd, Db, 3, 1)
        ' The recordset is ordered by date and walked in step with the seven days: with rows only
        ' for Tuesday and Thursday, Monday gets zeros, Tuesday consumes the first row, and
        ' Wednesday gets zeros while waiting for Thursday's.
        For i = 1 To 7
            Grd.Cell(i, 0).Text = DateAdd("d", i - 1, Lunedì).ToString("dd/MM/yyyy")
            ' A stored row fills only the row of its own date; a day with none shows zeros.
            If Not Rec_Clienti.EOF AndAlso CDate(Rec_Clienti.Fields("Data").Value).Date = DateAdd("d", i - 1, Lunedì).Date Then
                Grd.Cell(i, 1).Text = Rec_Clienti.Fields("TotIncasso").Value
                Grd.Cell(i, 2).Text = Rec_Clienti.Fields("Contanti").Value
                ' The Satispay column is stored in the Assegni field.
                Grd.Cell(i, 3).Text = Rec_Clienti.Fields("Assegni").Value
                Grd.Cell(i, 4).Text = Rec_Clienti.Fields("Bancomat").Value
                Grd.Cell(i, 5).Text = Rec_Clienti.Fields("Carte").Value
                Grd.Cell(i, 6).Text = Rec_Clienti.Fields("VerificaPOS").Value
                Grd.Cell(i, 7).Text = Rec_Clienti.Fields("RifMAGO").Value
                Rec_Clienti.MoveNext()
            Else
                Grd.Cell(i, 1).Text = "0,00"
                Grd.Cell(i, 2).Text = "0,00"
                Grd.Cell(i, 3).Text = "0,00"
                Grd.Cell(i, 4).Text = "0,00"
                Grd.Cell(i, 5).Text = "0,00"
                Grd.Cell(i, 6).Text = "0,00"
                Grd.Cell(i, 7).Text = ""
            End If
        Next
        Rec_Clienti.Close()

        sqlCmd = "Select Sum(TotIncasso) as TotIncasso, Sum(Contanti) as Contanti, Sum(Assegni) as Assegni, Sum(Bancomat) as Bancomat, Sum(Carte) as Carte from XX_IncassiNegozi "
        ' The totals cover the month and year of the Monday, so a week starting late in one month
        ' shows that month's figures even for days in the next.
        sqlCmd &= "Group By Negozio, Month(Data), Year(Data) having Negozio = " & IdNegozio & "and Month(Data) = " & Lunedì.Month & " and Year(Data) = " & Lunedì.Year

        Rec_Clienti.Open(sqlCmd, Db, 3, 1)
        ' A month with no stored rows gives no group, so the labels fall back to zeros.
        If Not Rec_Clienti.EOF Then
            Label2.Text = Convert.ToDouble(Rec_Clienti.Fields("TotIncasso").Value).ToString("#,##0.00")
            Label3.Text = Convert.ToDouble(Rec_Clienti.Fields("Contanti").Value).ToString("#,##0.00")
            Label4.Text = Convert.ToDouble(Rec_Clienti.Fields("Assegni").Value).ToString("#,##0.00")
            Label5.Text = Convert.ToDouble(Rec_Clienti.Fields("Bancomat").Value).ToString("#,##0.00")
            Label6.Text = Convert.ToDouble(Rec_Clienti.Fields("Carte").Value).ToString("#,##0.00")
        Else
            Label2.Text = "0,00"
            Label3.Text = "0,00"
            Label4.Text = "0,00"
            Label5.Text = "0,00"
            Label6.Text = "0,00"
        End If
        Rec_Clienti.Close()
    End Sub

    Private Sub Button3_Click(sender As Object, e As EventArgs) Handles Button3.Click
        Dim Rec_Clienti As New ADODB.Recordset
        Dim sqlCmd As String = "Select Sum(Contanti) as Contanti from XX_IncassiNegozi "
        ' The cash sum for the two picked dates uses the shop loaded by the last CompilaGriglia,
        ' not just the combo text.
        sqlCmd &= "Where Data >= " & DataXSql(DateTimePicker1.Value.ToString("dd/MM/yyyy")) & " and " & "Data <= " & DataXSql(DateTimePicker2.Value.ToString("dd/MM/yyyy")) & "Group By Negozio having Negozio = " & IdNegozio
        Rec_Clienti.Open(sqlCmd, Db, 3, 1)
        If Not Rec_Clienti.EOF Then
            Label11.Text = Convert.ToDouble(Rec_Clienti.Fields("Contanti").Value).ToString("#,##0.00")
        Else
            Label11.Text = "0,00"
        End If
        Rec_Clienti.Close()
    End Sub

    Private Sub Frm_Corrispettivi_Closing(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
    End Sub
End Class
