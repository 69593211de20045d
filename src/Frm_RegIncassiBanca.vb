''' <summary>
''' Lists the import dates of POS receipts, shows the rows of a chosen date, and posts checked rows
''' that have no reference yet. Each listing puts its query in the shared QryElenco, opens the
''' shared RSElenco on Db, passes it to riempio_elenco while it is open, then closes it. Posting
''' sends all checked rows through GeneraPrimanota in one transaction. Each returned reference is
''' written back to the table row and to sub-item 7 of the shown list.
''' </summary>
Public Class Frm_RegIncassiBanca

    Private Sub Frm_RegIncassiBanca_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        QryElenco = "Select DataImportazione from XX_IncassiPOS Group By DataImportazione Order By DataImportazione Desc"
        RSElenco.Open(QryElenco, Db, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockReadOnly)

        ' With no imported rows, the date list stays unfilled.
        If RSElenco.EOF Then
            RSElenco.Close()
            Exit Sub
        End If

        Call riempio_elenco(Me, "", ListView1, "", 0, 0, False, Nothing, 0, True, False, False)

        RSElenco.Close()
    End Sub

    Private Sub Button8_Click(sender As System.Object, e As System.EventArgs) Handles Button8.Click
        Dim x As Integer
        For x = 0 To ListView2.Items.Count - 1
            ' Only rows with a blank sub-item 7 get checked, meaning rows with no reference yet;
            ' rows that already have one are left as they are.
            If ListView2.Items(x).SubItems.Item(7).Text = "" Then ListView2.Items(x).Checked = True
        Next
    End Sub

    Private Sub Button7_Click(sender As System.Object, e As System.EventArgs) Handles Button7.Click
        Dim x As Integer
        For x = 0 To ListView2.Items.Count - 1
            ListView2.Items(x).Checked = False
        Next
    End Sub

    Private Sub CmdFine_Click(sender As System.Object, e As System.EventArgs) Handles CmdFine.Click
        Me.Close()
    End Sub

    Private Sub ListView1_Click(sender As Object, e As EventArgs) Handles ListView1.Click
        ' Sub-item 1 of the chosen row holds the import date, which DataXSql turns into SQL form.
        Dim DataImportazione As String = ListView1.SelectedItems.Item(0).SubItems.Item(1).Text
        QryElenco = "Select Id, Dare, Avere, Left(Descrizione,50) as Descrizione, POS, Causale, nRifMAGO, DataRegistrazione, ContoDare, ContoAvere  from XX_IncassiPOS where DataImportazione = " & DataXSql(DataImportazione) & " order by DataRegistrazione"
        RSElenco.Open(QryElenco, Db, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockReadOnly)

        ' A date with no rows leaves ListView2 showing what it held before.
        If RSElenco.EOF Then
            RSElenco.Close()
            Exit Sub
        End If

        Call riempio_elenco(Me, "", ListView2, "", 0, 0, True, Nothing, 0, True, False, False)

        RSElenco.Close()
    End Sub

    Private Sub Button1_Click(sender As System.Object, e As System.EventArgs) Handles Button1.Click
        Dim x As Integer
        Dim RSMod As New ADODB.Recordset
        ' The loop reads the shown list, so the date list and this button wait until it ends.
        ListView1.Enabled = False
        Button1.Enabled = False
        Try
            Db.BeginTrans()

            For x = 0 To ListView2.Items.Count - 1
                ' Checked rows that already hold a reference are passed over, so they are not
                ' posted again.
                If ListView2.Items(x).SubItems.Item(7).Text = "" And ListView2.Items(x).Checked = True Then
                    ' Sub-item 1 holds the row Id; text CLng cannot convert raises an error, and
                    ' the Catch then rolls back every row posted so far.
                    QryElenco = "Select *  from XX_IncassiPOS where Id = " & CLng(ListView2.Items(x).SubItems.Item(1).Text)
                    RSMod.Open(QryElenco, Db, ADODB.CursorTypeEnum.adOpenForwardOnly, ADODB.LockTypeEnum.adLockOptimistic)

                    Dim Causale As String = RSMod.Fields("Causale").Value
                    Dim DataRegistrazione As String = Format(RSMod.Fields("DataRegistrazione").Value, "dd/MM/yyyy")
                    Dim ImportoAvere As Double = RSMod.Fields("Avere").Value
                    Dim ContoDare As String = RSMod.Fields("ContoDare").Value
                    Dim ContoAvere As String = RSMod.Fields("ContoAvere").Value

                    Dim nRif As String = GeneraPrimanota(Causale, DataRegistrazione, ImportoAvere, ContoDare, ContoAvere)

                    ' Update writes the reference inside the open transaction, so a later failure
                    ' undoes it too.
                    RSMod.Fields("nRifMAGO").Value = nRif

                    RSMod.Update()
                    RSMod.Close()
                    ' Showing the reference in the list lets Button8 and later runs of this loop
                    ' skip the row without reloading.
                    ListView2.Items(x).SubItems.Item(7).Text = nRif
                    Application.DoEvents()
                End If
            Next
            Db.CommitTrans()
        Catch Err As Exception
            ' A failure partway through a row can leave RSMod open; closing it lets the next click
            ' open it again.
            If RSMod.State = 1 Then RSMod.Close()
            Db.RollbackTrans()
            MsgBox(ErrorToString())
            ' Nothing was saved: the list is read again, so no row keeps a reference shown here.
            ListView1_Click(ListView1, EventArgs.Empty)
        End Try
        ListView1.Enabled = True
        Button1.Enabled = True

    End Sub
End Class
