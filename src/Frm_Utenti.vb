''' <summary>
''' Lets the user browse, add, edit and delete rows of the XX_Users table, each keyed by Codice and
''' carrying a Nome. The form switches between a list panel (GroupBox1 with ListView1) and an edit
''' panel (GroupBox2 with the text boxes, beside GroupBox3 with the grid). Load sizes the panels,
''' runs Inizializza to set the field tags and the list query, and then fills the list through
''' Visualizza. Double-clicking a list row opens that row for update, while the Nuovo button or F5
''' opens an empty form; a completed save or delete and Rinuncia return to the list through
''' ChiudiInput, which reloads it. The current mode is carried by CmdRegistra's caption, which
''' Registra reads, and by the NuovoRecord flag, which Cancella reads.
''' </summary>
Public Class Frm_Utenti
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Shared recordset: Registra, Cancella and ListView1_DoubleClick each open it and close it
    ''' again before they return.
    ''' </summary>
    Dim Rs As New ADODB.Recordset
    ''' <summary>
    ''' Index of the list item last opened for editing; Rinuncia reselects it after the list is
    ''' reloaded.
    ''' </summary>
    Dim LIndex As Integer
    ''' <summary>
    ''' True while the edit panel holds a record being entered, which blocks Cancella; Riempi_campi
    ''' sets it back to False.
    ''' </summary>
    Dim NuovoRecord As Boolean
    ''' <summary>
    ''' List query built by Inizializza; Load and ChiudiInput pass it to Visualizza, so Inizializza
    ''' must run first.
    ''' </summary>
    Dim SqlVisualizza As String
    Dim Tabella As String


    Private Sub MixedControls_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox2.GotFocus, TextBox1.GotFocus
        WindowsApplication1.Text.GotF(sender, StatusBar1)
    End Sub

    Private Sub MixedControls_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox2.KeyPress, TextBox1.KeyPress
        WindowsApplication1.Text.KeyP(sender, e)
    End Sub

    Private Sub MixedControls_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox2.Leave, TextBox1.Leave
        Dim Tags() As String

        ' A tag such as "3,10,0,S,Codice,true" splits into six fields, and Tags(2) is the third
        ' field, "0".
        Tags = Split(sender.Tag(), ",")
        ' Val reads only the leading number of the whole tag, so Val("3,10,0,S,Codice,true") gives
        ' 3.
        WindowsApplication1.Text.LostF(sender, Val(sender.Tag), StatusBar1, Val(Tags(2)))
    End Sub

    Private Sub MixedControls_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox2.KeyUp, TextBox1.KeyUp
        WindowsApplication1.Text.KeyU(sender, e, StatusBar1)
    End Sub

    Private Sub TextBox3_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        CercaInGriglia(sender.Text)
    End Sub

    Private Sub Registra()
        Dim Pos As Integer
        ' One slot per text box in GroupBox2, for up to 101 of them.
        Dim controllo(100) As Boolean

        'controllo che i campi obbligatori siano riempiti

        For Pos = 0 To 100
            ' Every slot starts as True, so slots with no text box behind them never block the
            ' save.
            controllo(Pos) = True
        Next

        ' Starting at -1 makes the first text box land in slot 0.
        Pos = -1
        For Each c As Control In Me.GroupBox2.Controls
            If TypeOf c Is TextBox Then
                Pos += 1
                controllo(Pos) = WindowsApplication1.Text.controlloCampiObbligatori(c)
            End If
        Next

        For Pos = 0 To 100
            If controllo(Pos) = False Then
                MsgBox("I campi obbligatori devono essere riempiti")
                Exit Sub
            End If
        Next

        ' The transaction opens before the key lookup, so each exit below must close Rs and roll
        ' back before it leaves.
        Db.BeginTrans()
        ' Quotes in the code are doubled to keep the SQL literal intact; for example d'A becomes
        ' d''A. ADO cursor type 0 with lock type 3 gives a forward-only recordset with optimistic
        ' locking that can be updated.
        Rs.Open("Select * from XX_Users where Codice = '" & Replace(TextBox1.Text, "'", "''") & "'", Db, 0, 3)
        ' The caption "&Aggiorna" is set only by ListView1_DoubleClick, so it marks update mode;
        ' any other caption is treated as an insert.
        If CmdRegistra.Text = "&Aggiorna" Then
            If Rs.EOF Then
                Rs.Close()
                Db.RollbackTrans()
                If MsgBox("Questo codice non è più presente nella tabella! Si vuole inserirlo?", MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2 + MsgBoxStyle.Question, "A T T E N Z I O N E !!!") = MsgBoxResult.Yes Then
                    ' Changing the caption switches the next press of the button to the insert
                    ' branch.
                    CmdRegistra.Text = "&Registra"
                    TextBox1.Focus()
                    MsgBox("Premere il tasto " & Chr(34) & "Registra" & Chr(34))
                    Exit Sub
                Else
                    ChiudiInput()
                    Exit Sub
                End If
            End If
        Else
            ' In insert mode an existing row with this code is refused; otherwise AddNew starts a
            ' new row that Update writes.
            If Not Rs.EOF Then
                Rs.Close()
                Db.RollbackTrans()
                MsgBox("Questo codice è già presente nella tabella!")
                TextBox1.Focus()
                Exit Sub
            Else
                ' codice inserito 
                Rs.AddNew()
            End If
        End If
        'si copiano tutti i dati nel record
        Rs.Fields("Codice").Value = TextBox1.Text
        Rs.Fields("Nome").Value = TextBox2.Text
        ' A save refused by the database rolls back and closes Rs, as the early exits above do.
        Try
            Rs.Update()
        Catch ex As Exception
            Rs.CancelUpdate()
            Rs.Close()
            Db.RollbackTrans()
            MsgBox(ErrorToString)
            Exit Sub
        End Try
        ' The commit comes only after Update succeeds and Rs is closed.
        Rs.Close()
        Db.CommitTrans()

        ' On success the form returns to the list, which ChiudiInput reloads so the saved row
        ' appears.
        ChiudiInput()

        Exit Sub

    End Sub
    Public Sub Inizializza()
        Dim c As Control

        Me.Text = "Form input test"
        Tabella = "XX_Users"
        TextBox1.Tag = "3,10,0,S,Codice,true"

        ' The tag fields are comma-separated and read by position, so their order matters to the
        ' Leave handler.
        TextBox2.Tag = "1,30,0,S,Nome,true"

        ' Only text boxes inside GroupBox2 are aligned; controls elsewhere on the form are left
        ' unchanged.
        For Each c In Me.GroupBox2.Controls
            If TypeOf c Is TextBox Then
                WindowsApplication1.Text.AllineaCampi(c)
            End If
        Next

        SqlVisualizza = "Select Codice, Nome from " & Tabella & " order by Codice"

    End Sub
    Private Sub Riempi_campi()
        Dim c As Control

        For Each c In Me.GroupBox2.Controls
            ' The caller must have Rs open on a current row; ListView1_DoubleClick checks EOF
            ' before it calls this.
            If TypeOf c Is TextBox Then Riempio_Campo(c, Rs)
        Next

        NuovoRecord = False
        Exit Sub
    End Sub

    Private Sub Cancella()
        Dim Chiave As String
        Dim Sql As String
        ' Deleting is allowed only for a record that was loaded, not for one still being entered.
        If Not NuovoRecord Then
            If MsgBox("Si é sicuri di voler cancellare il record corrente?", MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2 + MsgBoxStyle.Critical, " A T T E N Z I O N E !!!") = MsgBoxResult.Yes Then
                Chiave = "Codice = '" & Replace(TextBox1.Text, "'", "''") & "'"
                Sql = "Select * from XX_Users where " & Chiave
                ' ADO cursor type 3 with lock type 1 gives a static, read-only recordset; it is
                ' used here only to check that the row exists, and the delete itself runs as a
                ' separate statement through Db.Execute.
                Rs.Open(Sql, Db, 3, 1)
                If Not Rs.EOF Then
                    Db.Execute("Delete from XX_Users where " & Chiave)
                End If
                Rs.Close()
            Else
                Exit Sub
            End If
            ' Rinuncia returns to the reloaded list and tries to reselect the old index.
            Rinuncia()
        Else
            MsgBox("Funzione non disponibile durante l'inserimento di un nuovo record!", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, " A T T E N Z I O N E !!!")
        End If
    End Sub

    Private Sub ListView1_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles ListView1.DoubleClick
        Dim Sql As String
        ' The code is taken from the second column (SubItems(1)) of the first selected item, so an
        ' item must be selected.
        Sql = "Select * from XX_Users where Codice = '" & Replace(ListView1.SelectedItems(0).SubItems(1).Text, "'", "''") & "'"
        ' Rinuncia reselects this item when the edit ends.
        LIndex = ListView1.SelectedItems(0).Index
        Rs.Open(Sql, Db, 3, 1)
        If Not Rs.EOF Then Riempi_campi()
        Rs.Close()
        GroupBox1.Visible = False
        GroupBox2.Visible = True
        GroupBox3.Visible = True
        CmdRegistra.Text = "&Aggiorna"
        CmdCancella.Visible = True
        ' The key is locked while editing, so Registra updates the same row it loaded.
        TextBox1.Enabled = False
        StatusBar1.Panels(0).Text = "F3 = Cancella   -   F7 = Rinuncia   -   F9 = Registra"

        Exit Sub
    End Sub

    Private Sub Riempio_Elenco_DG(ByVal Com As String)

        Dim strConn As String
        ' The connection string is built from shared settings, with PasswordXXX passed through
        ' DECRIPTA.
        strConn = "server=" & ServerXXX & ";uid=" & _
                            UserXXX & ";pwd=" & DECRIPTA(PasswordXXX) & ";DATABASE=" & _
                            DataBaseXXX
        Dim MyConnection As New SqlClient.SqlConnection(strConn)
        Dim DBAdapter As SqlClient.SqlDataAdapter
        Dim PosColonna As Integer
        Dim ex As Exception

        DBAdapter = New SqlClient.SqlDataAdapter(Com, MyConnection)
        Try
            ' Mapping the default "Table" name to "Inquiry" is what lets DataMember below find the
            ' filled table; errors from Add are ignored.
            DBAdapter.TableMappings.Add("Table", "Inquiry")
        Catch ex
        End Try

        Dim ds As New DataSet()

        DBAdapter.Fill(ds)
        DataGridView1.DataSource = ds
        DataGridView1.DataMember = "Inquiry"
        ' Lets the grid finish binding before its rows are read below.
        System.Windows.Forms.Application.DoEvents()

        'colonne di tipo stringa o data allineate a sinistra, tutte le altre verso destra
        For PosColonna = 0 To Me.DataGridView1.ColumnCount - 1
            ' The type is read from the second row (index 1), so the grid needs at least two rows
            ' at this point.
            Select Case UCase(Me.DataGridView1.Rows(1).Cells(PosColonna).ValueType.ToString)
                Case "SYSTEM.STRING", "SYSTEM.DATETIME", "SYSTEM.SMALLDATETIME"
                    Me.DataGridView1.Columns.Item(PosColonna).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
                Case Else
                    Me.DataGridView1.Columns.Item(PosColonna).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            End Select
        Next

    End Sub
    Private Sub CercaInGriglia(ByVal Testo As String)
        Dim r As Integer
        Dim rPos As Integer
        ' Finds the first row whose first-column value sorts after Testo and selects the row
        ' before it. For example, with Testo "B" and values "A", "AB", "C", it stops at r = 2 and
        ' selects row 1 ("AB").
        For r = 0 To DataGridView1.RowCount - 1
            rPos = r
            ' From the fourth row on, the view scrolls so the match sits two rows below the top.
            If r > 2 Then rPos = r - 2
            If DataGridView1.Item(0, r).Value > Testo Then
                Try
                    ' When the first row already sorts after Testo, r - 1 is -1 and this throws,
                    ' so the handler selects row 0. If no row sorts after Testo, nothing is
                    ' selected.
                    DataGridView1.Rows(r - 1).Selected = True
                    DataGridView1.FirstDisplayedScrollingRowIndex = rPos
                Catch ex As Exception
                    DataGridView1.Rows(r).Selected = True
                    DataGridView1.FirstDisplayedScrollingRowIndex = rPos
                End Try
                Exit For
            End If
        Next

    End Sub

    Private Sub DataGridView1_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles DataGridView1.DoubleClick

        SelezionaRigaGriglia()

    End Sub

    Private Sub DataGridView1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles DataGridView1.KeyPress
        Dim iKey As Integer

        iKey = Asc(e.KeyChar)
        ' Asc of the Enter character is 13, the same value as Keys.Enter.
        If iKey = Keys.Enter Then
            SelezionaRigaGriglia()
        End If

    End Sub
    Public Sub Visualizza(ByVal Sql As String)

        ' RSElenco is open only for the duration of the riempio_elenco call, which fills
        ' ListView1.
        RSElenco.Open(Sql, Db, 3, 1)
        riempio_elenco(Me, "", ListView1, "", 0, 0, False, Nothing, 0, True, False, False)
        RSElenco.Close()


    End Sub


    Private Sub CmdFine_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdFine.Click
        Me.Close()
    End Sub

    Private Sub CmdRinunciaLista_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdRinunciaLista.Click
        CmdRinunciaLista.Visible = False
    End Sub

    Private Sub CmdRinuncia_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdRinuncia.Click
        Rinuncia()
    End Sub

    Private Sub Frm_Utenti_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' KeyPreview sends function keys to the form's KeyDown even when a child control has
        ' focus.
        Me.KeyPreview = True
        Me.GroupBox1.Visible = True
        Me.GroupBox2.Visible = False
        Me.GroupBox3.Visible = False
        ' The form and its panels are sized relative to FrmMDI, and GroupBox3 takes the width left
        ' over beside GroupBox2.
        Me.Height = FrmMDI.Height - 120
        Me.Width = FrmMDI.Width - 50

        Me.GroupBox1.Height = Me.Height - 50
        Me.GroupBox1.Width = Me.Width - 50

        Me.GroupBox2.Height = Me.Height - 70
        Me.GroupBox3.Height = Me.Height - 70
        Me.GroupBox3.Width = Me.Width - 50 - Me.GroupBox2.Width

        Me.ListView1.Height = Me.Height - 200
        Me.ListView1.Width = Me.GroupBox1.Width - 50

        Me.DataGridView1.Height = Me.GroupBox3.Height - 85
        Me.DataGridView1.Width = Me.GroupBox3.Width - 20

        Me.Left = FrmMDI.Left + 15
        Me.Top = FrmMDI.Top + 70

        Me.StatusBar1.Panels(0).Text = "F10 = Uscita     -     F5 = Nuovo"

        Me.GroupBox1.Top = 1
        Me.GroupBox1.Left = 1
        Me.GroupBox2.Top = 1
        Me.GroupBox2.Left = 1

        Me.GroupBox3.Top = 1
        ' GroupBox3 is placed 5 pixels to the right of GroupBox2.
        Me.GroupBox3.Left = Me.GroupBox2.Left + Me.GroupBox2.Width + 5
        Me.CmdRinunciaLista.Top = Me.DataGridView1.Top + Me.DataGridView1.Height + 5
        Me.CmdRinunciaLista.Left = Me.DataGridView1.Left + Me.DataGridView1.Width - Me.CmdRinunciaLista.Width
        Me.CmdRinunciaLista.Visible = False

        Inizializza()
        Visualizza(SqlVisualizza)
    End Sub

    Private Sub Frm_Utenti_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        ' Each shortcut works only while its button is visible, so the keys follow the same screen
        ' state as the buttons.
        If Me.CmdFine.Visible = True And e.KeyCode = Keys.F10 Then
            Me.Close()
        End If

        If Me.CmdNuovo.Visible = True And e.KeyCode = Keys.F5 Then
            ' F5 goes through Nuovo, whereas the Nuovo button calls Inserisci; Nuovo does not show
            ' GroupBox3 or change CmdRegistra's caption.
            NuovoRecord = True
            Nuovo()
        End If

        If Me.CmdCancella.Visible = True And e.KeyCode = Keys.F3 Then
            Cancella()
        End If

        If Me.CmdRinuncia.Visible = True And e.KeyCode = Keys.F7 Then
            Rinuncia()
        End If

        If Me.CmdRegistra.Visible = True And e.KeyCode = Keys.F9 Then
            Registra()
        End If
    End Sub

    Public Sub Inserisci()
        Me.GroupBox1.Visible = False
        Me.GroupBox2.Visible = True
        Me.GroupBox3.Visible = True
        Vuoto_Campi()
        TextBox1.Enabled = True
        TextBox1.Focus()
        CmdCancella.Visible = False
        ' Any caption other than "&Aggiorna" makes Registra take its insert branch.
        CmdRegistra.Text = "&Aggiungi"
    End Sub
    Private Sub ChiudiInput()
        Me.GroupBox1.Visible = True
        Me.GroupBox2.Visible = False
        Me.GroupBox3.Visible = False
        ' Resetting the caption and re-enabling TextBox1 clears update mode before the next record
        ' is opened.
        CmdRegistra.Text = "&Registra"
        CmdCancella.Visible = True
        TextBox1.Enabled = True
        ' The reload makes saved or deleted rows show up in the list.
        Me.Visualizza(SqlVisualizza)
    End Sub
    Private Sub SelezionaRigaGriglia()


        Dim RigaS As Integer
        Dim Codice As String
        Dim Nome As String

        ' SelectedCells(0) requires at least one selected cell; its row supplies the code from
        ' column 0 and the name from column 1.
        RigaS = DataGridView1.SelectedCells(0).RowIndex
        Codice = DataGridView1.Item(0, RigaS).Value
        Nome = DataGridView1.Item(1, RigaS).Value

    End Sub


    Private Sub CmdRegistra_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdRegistra.Click
        Registra()
    End Sub
    Private Sub CmdCancella_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdCancella.Click
        Cancella()
    End Sub
    Private Sub CmdNuovo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdNuovo.Click
        Inserisci()
    End Sub
    Private Function Riempi_Record() As String
        Dim c As Control
        Dim record As Boolean

        For Each c In Me.GroupBox2.Controls
            ' Each text box is copied into the current row of Rs, which must already be
            ' positioned.
            If TypeOf c Is TextBox Then Call Riempio_Record(c, Rs)
        Next
        'valorizzazione del record
        record = record_update(Rs)
        ' The Boolean from record_update is returned as its text, "True" or "False".
        Riempi_Record = record
    End Function


    Private Sub Vuoto_Campi()
        Dim c As Control

        For Each c In Me.GroupBox2.Controls
            ' Labels pass the outer test, but only text boxes are cleared.
            If TypeOf c Is TextBox Or TypeOf c Is Label Then
                If TypeOf c Is TextBox Then c.Text = ""
            End If
        Next
    End Sub

    Private Sub Nuovo()
        StatusBar1.Panels(0).Text = "F3 = Cancella   -   F7 = Rinuncia   -   F9 = Registra"

        Vuoto_Campi()
        GroupBox2.Visible = True
        GroupBox1.Visible = False
        NuovoRecord = True
        TextBox1.Focus()
        Exit Sub
    End Sub

    Private Sub Rinuncia()
        TextBox1.Enabled = False
        For Each c As Control In Me.GroupBox2.Controls
            If TypeOf c Is TextBox Then

                ' Text-box background colours are reset to white before the panel closes.
                c.BackColor = Color.White
            End If
        Next
        StatusBar1.Panels(2).Text = ""
        StatusBar1.Panels(0).Text = "F10 = Uscita     -     F5 = Nuovo"
        Me.KeyPreview = True
        ChiudiInput()

        ' The reloaded list may be shorter than before, for example after a delete, so a stale
        ' LIndex must not stop the method.
        On Error Resume Next

        ListView1.Items(LIndex).Selected = True
        ListView1.Items(LIndex).EnsureVisible()

        On Error GoTo 0

        ListView1.Focus()
    End Sub

    Private Sub CmdFine_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmdRegistra.GotFocus, CmdNuovo.GotFocus, CmdRinuncia.GotFocus, CmdFine.GotFocus, CmdCancella.GotFocus
        ' The grid is hidden whenever any of the five command buttons receives focus.
        DataGridView1.Visible = False
    End Sub


End Class
