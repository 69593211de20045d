Imports System.Data.Odbc
Imports System.IO
Imports System.Reflection

''' <summary>
''' Base dei test: il database di prova rifatto dallo schema prima di ogni test, la connessione
''' del programma riaperta con Connettidb, e le finestre di dialogo (MsgBox, InputBox) a cui
''' risponde un timer con le risposte in coda.
''' </summary>
<Apartment(Threading.ApartmentState.STA)>
Public MustInherit Class Prova
    Private Shared ReadOnly Cartella As String = If(Environment.GetEnvironmentVariable("DALVOTOR_DB"), "/tmp/dalvotor-db")
    Private Shared ReadOnly Schema As String = Path.Combine(TestContext.CurrentContext.TestDirectory, "..", "..", "..", "..", "src", "Schema.sql")
    Private WithEvents Timer As New Timer With {.Interval = 50}
    Protected Risposte As New Queue(Of String)
    Protected Messaggi As New List(Of String)

    <SetUp>
    Public Sub Prepara()
        Directory.SetCurrentDirectory(TestContext.CurrentContext.TestDirectory)
        ' Le cartelle di lavoro che lo stand-in di Excel ha salvato nei test precedenti.
        For Each f In Directory.GetFiles(".", "Cartel*.xlsx")
            File.Delete(f)
        Next
        Dim p = Process.Start(New ProcessStartInfo("mariadb", "--no-defaults -S " & Cartella & "/mariadb.sock -u root --default-character-set=utf8mb4 -e ""DROP DATABASE IF EXISTS DalvoTor; DROP DATABASE IF EXISTS CreaWEB; DROP DATABASE IF EXISTS ValroMex; SOURCE " & Path.GetFullPath(Schema) & ";""") With {.UseShellExecute = False})
        p.WaitForExit()
        Assert.That(p.ExitCode, [Is].EqualTo(0), "schema")
        ServerXXX = "127.0.0.1" : DataBaseXXX = "DalvoTor" : UserXXX = "dalvotor" : PasswordXXX = "dalvotor" : DriverXXX = "{MariaDB Unicode}"
        Connettidb()
        NomeUtente = "ADMIN" : TipoUtente = 1
        ' Una sola istanza della classe per tutti i suoi test, e le finestre predefinite (My.Forms) restano.
        Risposte.Clear() : Messaggi.Clear() : Azioni.Clear() : Gestite.Clear() : Viste.Clear() : ErroreAzione = Nothing
        Timer.Start()
    End Sub

    <TearDown>
    Public Sub Chiudi()
        Timer.Stop()
        ' I testi delle finestre di dialogo, nel registro del test.
        Console.WriteLine("Messaggi: " & String.Join(" | ", Messaggi))
        For Each f In Application.OpenForms.Cast(Of Form).ToList()
            f.Dispose()
        Next
        If ErroreAzione IsNot Nothing Then Throw New Exception("Azione nella finestra", ErroreAzione)
    End Sub

    ''' <summary>Un comando SQL sul database di prova (DalvoTor, CreaWEB o ValroMex).</summary>
    Protected Sub Esegui(ByVal Sql As String, ParamArray Valori() As Object)
        Using c = Connessione(), cmd As New OdbcCommand(Sql, c)
            For Each v In Valori
                cmd.Parameters.Add(New OdbcParameter With {.Value = v})
            Next
            cmd.ExecuteNonQuery()
        End Using
    End Sub

    ''' <summary>Le righe di una query, ciascuna come array di valori.</summary>
    Protected Function Righe(ByVal Sql As String) As List(Of Object())
        Dim Elenco As New List(Of Object())
        Using c = Connessione(), cmd As New OdbcCommand(Sql, c), r = cmd.ExecuteReader()
            While r.Read()
                Dim v(r.FieldCount - 1) As Object
                For i = 0 To r.FieldCount - 1
                    v(i) = r.GetValue(i)
                Next
                Elenco.Add(v)
            End While
        End Using
        Return Elenco
    End Function

    Protected Function Valore(ByVal Sql As String) As Object
        Dim r = Righe(Sql)
        Return If(r.Count = 0, Nothing, r(0)(0))
    End Function

    Private Function Connessione() As OdbcConnection
        Dim c As New OdbcConnection("server=127.0.0.1;driver={MariaDB Unicode};uid=dalvotor;pwd=dalvotor;DATABASE=DalvoTor")
        c.Open()
        Return c
    End Function

    ''' <summary>Ciò che il test fa in una finestra del programma quando si apre in modo modale.</summary>
    Protected Azioni As New Queue(Of Action(Of Form))
    Private Gestite As New HashSet(Of Form)
    Private Viste As New HashSet(Of Form)
    Private ErroreAzione As Exception

    ''' <summary>La finestra principale, aperta con il login dell'utente (ADMIN se non è detto).</summary>
    Protected Function ApriMdi(Optional ByVal Codice As String = "ADMIN", Optional ByVal Password As String = "admin") As FrmMDI
        Risposte.Enqueue(Codice) : Risposte.Enqueue(Password)
        Dim Mdi As New FrmMDI
        Mdi.Show()
        Return Mdi
    End Function

    ''' <summary>Un evento del controllo come lo solleva l'utente, dal suo metodo On... (OnClick, OnKeyDown, ...).</summary>
    Protected Shared Sub Solleva(ByVal c As Control, ByVal Metodo As String, ByVal e As EventArgs)
        GetType(Control).GetMethod(Metodo, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(c, {e})
    End Sub

    ''' <summary>Il controllo della finestra con quel nome.</summary>
    Protected Shared Function Ctl(Of T As Control)(ByVal f As Form, ByVal Nome As String) As T
        Return CType(f.Controls.Find(Nome, True)(0), T)
    End Function

    ' Una finestra del programma aperta in modo modale riceve l'azione in coda; le finestre di
    ' dialogo (MsgBox, InputBox) ricevono la risposta in coda: a un InputBox il testo, a un MsgBox il
    ' tasto ("Yes", "No", "OK"), OK se la coda è vuota.
    Private Sub Timer_Tick(sender As Object, e As EventArgs) Handles Timer.Tick
        For Each f In Application.OpenForms.Cast(Of Form).ToList()
            If Not f.Modal OrElse Not f.Visible OrElse Gestite.Contains(f) Then Continue For
            If f.GetType().Assembly Is GetType(FrmMDI).Assembly Then
                ' Al primo passaggio la finestra può essere ancora nel suo Load o GotFocus (un DoEvents).
                If Azioni.Count = 0 OrElse Viste.Add(f) Then Continue For
                Gestite.Add(f)
                ' Fuori dal Tick: sotto Mono il timer non scatta finché il suo Tick è in corso, e
                ' l'azione può aprire altre finestre di dialogo.
                Dim Azione = Azioni.Dequeue()
                f.BeginInvoke(Sub()
                                  Try
                                      Azione(f)
                                  Catch ex As Exception
                                      ' Rilanciato alla fine del test: qui finirebbe nel ciclo dei messaggi.
                                      ErroreAzione = ex
                                      f.Close()
                                  End Try
                              End Sub)
                Exit For
            End If
            Gestite.Add(f)
            Messaggi.Add(TestoDi(f))
            Dim Risposta = If(Risposte.Count > 0, Risposte.Dequeue(), "OK")
            Dim Casella = Controlli(f).OfType(Of TextBox).FirstOrDefault()
            Dim Tasti = Controlli(f).OfType(Of Button).ToList()
            If Casella IsNot Nothing Then
                Casella.Text = Risposta
                Tasti.First(Function(b) b.DialogResult = DialogResult.OK OrElse b.Text.Replace("&", "") = "OK").PerformClick()
            Else
                Dim Scelta = CType([Enum].Parse(GetType(DialogResult), Risposta), DialogResult)
                Dim Tasto = Tasti.FirstOrDefault(Function(b) b.DialogResult = Scelta)
                If Tasto IsNot Nothing Then Tasto.PerformClick() Else f.DialogResult = Scelta
            End If
            Exit For
        Next
    End Sub

    Private Shared Function Controlli(ByVal c As Control) As IEnumerable(Of Control)
        Return c.Controls.Cast(Of Control).SelectMany(Function(x) {x}.Concat(Controlli(x)))
    End Function

    Private Shared Function TestoDi(ByVal f As Form) As String
        Dim Campo = f.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance)
        If Campo IsNot Nothing Then Return CStr(Campo.GetValue(f))
        Return String.Join(" ", Controlli(f).OfType(Of Label).Select(Function(l) l.Text))
    End Function
End Class
