Imports System.Data.SqlClient
Imports MstClientFTP
Imports System.DirectoryServices
Imports System.Drawing.Drawing2D
Imports System.Net.Mail
Imports PdfSharp.Pdf
Imports PdfSharp.Drawing

Partial Public Class FrmMDI
    Inherits System.Windows.Forms.Form

#Region " Codice generato da Progettazione Windows Form "

    Friend WithEvents SynolioToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
#End Region



    Private Sub FrmMDI_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Accesso runs its query through Db, so the settings must be read and Connettidb called
        ' before it.
        ActivatePrevInstance(Me.Text)

        ServerXXX = LeggiINI(fileini, "DATABASE", "Server")
        DataBaseXXX = LeggiINI(fileini, "DATABASE", "DataBase")
        UserXXX = LeggiINI(fileini, "DATABASE", "User")
        PasswordXXX = LeggiINI(fileini, "DATABASE", "Password")
        DriverXXX = LeggiINI(fileini, "DATABASE", "Driver")
        PercorsoCoop = LeggiINI(fileini, "PERCORSI", "PercorsoCoop")
        Connettidb()

        ' Chi non entra chiude il programma, appena finito il Load.
        If Not Accesso() Then
            ' Closing is posted to run after Load returns. Exit Sub skips the menu setup below, so
            ' a failed login leaves those items as the designer set them.
            Me.BeginInvoke(New MethodInvoker(AddressOf Me.Close))
            Exit Sub
        End If

        ' Le voci dei lavori che il programma svolge.
        CreaWEBToolStripMenuItem13.Visible = True
        ToolStripMenuItem15.Visible = True
        GenerazioneDDTRientroMerceInSedeToolStripMenuItem.Visible = True
        ToolStripMenuItem18.Visible = True
        MnuUtenti.Visible = True
    End Sub

    ''' <summary>
    ''' Chiede codice e password dell'utente e li confronta con XX_Users; se vanno bene imposta
    ''' NomeUtente, PwAccesso e TipoUtente.
    ''' </summary>
    Private Function Accesso() As Boolean
        Dim Codice As String = InputBox("Codice utente", "Accesso a " & Me.Text)
        ' Cancel also returns an empty string, so it ends here without touching the database.
        If Codice = "" Then Return False
        ' An empty or cancelled password is not rejected here; it is hashed and compared like any
        ' other.
        Dim Password As String = InputBox("Password dell'utente " & Codice, "Accesso a " & Me.Text)

        Dim Cmd As New ADODB.Command
        Dim Utenti As New ADODB.Recordset
        Cmd.ActiveConnection = Db
        ' The ? is bound by position to the parameter appended below, so the typed code never
        ' enters the SQL text.
        Cmd.CommandText = "Select * from XX_Users where Codice = ?"
        Cmd.CommandType = ADODB.CommandTypeEnum.adCmdText
        Cmd.Parameters.Append(Cmd.CreateParameter("Codice", ADODB.DataTypeEnum.adVarWChar, ADODB.ParameterDirectionEnum.adParamInput, 255, Codice))
        Utenti.Open(Cmd, , ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockReadOnly)
        If Utenti.EOF Then
            Utenti.Close()
            MsgBox("Utente o password errati", MsgBoxStyle.Critical, MsgWarning)
            Return False
        End If
        ' Appending "" turns a null stored password into an empty string so the comparison cannot
        ' fail on DBNull. An unknown code and a wrong password give the same message, and only the
        ' first matching row is checked.
        If Utenti.Fields("PassWord").Value & "" <> getMd5Hash(Password) Then
            Utenti.Close()
            MsgBox("Utente o password errati", MsgBoxStyle.Critical, MsgWarning)
            Return False
        End If
        NomeUtente = Codice
        PwAccesso = Password
        ' TipoUtente is read before Close, because the fields cannot be read once the recordset is
        ' closed.
        TipoUtente = Utenti.Fields("TipoUtente").Value
        Utenti.Close()
        Return True
    End Function

    Private Sub FineToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles FineToolStripMenuItem.Click
        Me.Close()
    End Sub

    Private Sub ToolBar1_ButtonClick(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolBarButtonClickEventArgs) Handles ToolBar1.ButtonClick
        ' Only ToolBarButton1 is handled; clicks on other buttons do nothing here.
        If e.Button Is ToolBarButton1 Then Me.Close()
    End Sub
End Class
