' Stand-in for the ADO COM library (ADODB), which can't be had here: only the members that the
' program calls, handing on to System.Data.Odbc and the MariaDB server that stubs/database.sh
' starts in place of SQL Server. A Recordset reads the rows of its query at Open and writes
' AddNew, Update and Delete back to the query's one table by its key.
Imports System.Data.Odbc
Imports System.Globalization
Imports System.Text.RegularExpressions

Namespace ADODB

    Public Enum CursorTypeEnum
        adOpenUnspecified = -1
        adOpenForwardOnly = 0
        adOpenKeyset = 1
        adOpenDynamic = 2
        adOpenStatic = 3
    End Enum

    Public Enum LockTypeEnum
        adLockUnspecified = -1
        adLockReadOnly = 1
        adLockPessimistic = 2
        adLockOptimistic = 3
        adLockBatchOptimistic = 4
    End Enum

    Public Enum CursorLocationEnum
        adUseServer = 2
        adUseClient = 3
    End Enum

    Public Enum CommandTypeEnum
        adCmdUnspecified = -1
        adCmdText = 1
        adCmdTable = 2
        adCmdStoredProc = 4
        adCmdUnknown = 8
    End Enum

    Public Enum ParameterDirectionEnum
        adParamInput = 1
    End Enum

    Public Enum DataTypeEnum
        adEmpty = 0
        adTinyInt = 16
        adSmallInt = 2
        adInteger = 3
        adBigInt = 20
        adUnsignedTinyInt = 17
        adSingle = 4
        adDouble = 5
        adCurrency = 6
        adDecimal = 14
        adNumeric = 131
        adBoolean = 11
        adDate = 7
        adDBDate = 133
        adDBTimeStamp = 135
        adChar = 129
        adVarChar = 200
        adLongVarChar = 201
        adWChar = 130
        adVarWChar = 202
        adLongVarWChar = 203
        adBinary = 128
    End Enum

    Public Class Connection
        ''' <summary>
        ''' CursorLocation is only held and nothing reads it, whereas in ADO it chooses a client or
        ''' a server cursor.
        ''' </summary>
        Public CursorLocation As CursorLocationEnum = CursorLocationEnum.adUseServer
        Public ConnectionTimeout As Integer = 15
        Public CommandTimeout As Integer = 30
        Friend Conn As OdbcConnection
        Friend Transazione As OdbcTransaction

        Public Sub Open(ByVal ConnectionString As String)
            Conn = New OdbcConnection(ConnectionString)
            Conn.ConnectionTimeout = ConnectionTimeout
            Conn.Open()
        End Sub

        Public Sub Close()
            If Conn Is Nothing Then Throw New InvalidOperationException("Connessione non aperta")
            Conn.Close()
            Conn = Nothing
            Transazione = Nothing
        End Sub

        ''' <summary>
        ''' Runs the text as a non-query and always returns Nothing, ignoring Options. ADO returns a
        ''' Recordset instead, so the rows of a SELECT passed here are never read.
        ''' </summary>
        Public Function Execute(ByVal CommandText As String, Optional ByRef RecordsAffected As Object = Nothing, Optional ByVal Options As Integer = -1) As Recordset
            Using cmd = Comando(CommandText)
                RecordsAffected = cmd.ExecuteNonQuery()
            End Using
            Return Nothing
        End Function

        Public Sub BeginTrans()
            Transazione = Conn.BeginTransaction()
        End Sub

        Public Sub CommitTrans()
            Transazione.Commit()
            Transazione = Nothing
        End Sub

        Public Sub RollbackTrans()
            Transazione.Rollback()
            Transazione = Nothing
        End Sub

        ' Every command runs in the open transaction, with the SQL Server forms rewritten.
        Friend Function Comando(ByVal Sql As String, Optional ByVal Valori As IEnumerable(Of Object) = Nothing) As OdbcCommand
            If Conn Is Nothing Then Throw New InvalidOperationException("Connessione non aperta")
            Dim cmd As New OdbcCommand(Traduci(Sql), Conn, Transazione)
            cmd.CommandTimeout = CommandTimeout
            If Valori IsNot Nothing Then
                For Each v In Valori
                    cmd.Parameters.Add(New OdbcParameter With {.Value = If(v, DBNull.Value)})
                Next
            End If
            Return cmd
        End Function

        ' The SQL Server forms that MariaDB refuses, and nothing else.
        Public Shared Function Traduci(ByVal Sql As String) As String
            ' Each rewrite is applied in turn to the whole text. For example, "x=5and y=1" becomes
            ' "x=5 and y=1", and "db.dbo.t" becomes "db.t".
            Sql = Regex.Replace(Sql, "(\b\d+)(and|or)\b", "$1 $2", RegexOptions.IgnoreCase)
            Sql = Regex.Replace(Sql, "\b(\w+)\.dbo\.", "$1.", RegexOptions.IgnoreCase)
            Sql = Regex.Replace(Sql, "\bISNULL\s*\(", "IFNULL(", RegexOptions.IgnoreCase)
            Sql = Regex.Replace(Sql, "\b(\w+)\s*=\s*convert\s*\(\s*varchar\s*,\s*GETDATE\(\)\s*,\s*(103|108)\s*\)",
                                Function(m) "DATE_FORMAT(NOW(), '" & If(m.Groups(2).Value = "103", "%d/%m/%Y", "%H:%i:%s") & "') AS " & m.Groups(1).Value,
                                RegexOptions.IgnoreCase)
            ' A HAVING on the grouped columns, which MariaDB can't resolve, becomes part of the WHERE.
            Dim Having = Regex.Match(Sql, "\s*Group\s+By\s+(.+?)\s+having\s+(.+)$", RegexOptions.IgnoreCase Or RegexOptions.Singleline)
            If Having.Success AndAlso Not Regex.IsMatch(Having.Groups(2).Value, "\b(sum|count|avg|min|max)\s*\(", RegexOptions.IgnoreCase) Then
                Dim Prima = Sql.Substring(0, Having.Index)
                Prima &= If(Regex.IsMatch(Prima, "\bwhere\b", RegexOptions.IgnoreCase), " and ", " where ")
                Sql = Prima & Having.Groups(2).Value & " Group By " & Having.Groups(1).Value
            End If
            Dim Top = Regex.Match(Sql, "^\s*select\s+top\s+(\d+)\s+", RegexOptions.IgnoreCase)
            ' For example, "select top 10 a from t order by a" loses its first "select top 10 "
            ' and becomes "Select a from t order by a LIMIT 10".
            If Top.Success Then Sql = "Select " & Sql.Substring(Top.Length) & " LIMIT " & Top.Groups(1).Value
            Return Sql
        End Function
    End Class

    Public Class Parameter
        Public Name As String
        Public Type As DataTypeEnum
        Public Value As Object
    End Class

    Public Class Parameters
        Friend Elenco As New List(Of Parameter)
        Public Sub Append(ByVal p As Parameter)
            Elenco.Add(p)
        End Sub
    End Class

    Public Class Command
        Public ActiveConnection As Connection
        Public CommandText As String
        Public CommandType As CommandTypeEnum = CommandTypeEnum.adCmdText
        Public ReadOnly Parameters As New Parameters

        ''' <summary>
        ''' Direction and Size are dropped, and Comando binds only Value, so the Type kept here
        ''' never reaches the driver. ADO sends each parameter with its declared type and size.
        ''' </summary>
        Public Function CreateParameter(ByVal Name As String, ByVal Type As DataTypeEnum, ByVal Direction As ParameterDirectionEnum, ByVal Size As Integer, ByVal Value As Object) As Parameter
            Return New Parameter With {.Name = Name, .Type = Type, .Value = Value}
        End Function
    End Class

    Public Class Field
        Private ReadOnly rs As Recordset
        Private ReadOnly indice As Integer
        Public ReadOnly Name As String

        Friend Sub New(ByVal Recordset As Recordset, ByVal Colonna As Integer, ByVal Nome As String)
            rs = Recordset
            indice = Colonna
            Name = Nome
        End Sub

        Public ReadOnly Property Type As DataTypeEnum
            Get
                Return rs.TipoAdo(indice)
            End Get
        End Property

        Public Property Value As Object
            Get
                Return rs.Leggi(indice)
            End Get
            Set(ByVal v As Object)
                rs.Scrivi(indice, v)
            End Set
        End Property
    End Class

    Public Class Fields
        Private ReadOnly rs As Recordset
        Friend Sub New(ByVal Recordset As Recordset)
            rs = Recordset
        End Sub

        Public ReadOnly Property Count As Integer
            Get
                Return rs.Colonne.Count
            End Get
        End Property

        Default Public ReadOnly Property Item(ByVal Index As Object) As Field
            Get
                Dim i = rs.Indice(Index)
                Return New Field(rs, i, rs.Colonne(i).ColumnName)
            End Get
        End Property
    End Class

    Public Class Recordset
        Friend Colonne As New List(Of DataColumn)
        Private Righe As New List(Of Object())
        Private Originali As New List(Of Object())
        Private Posizione As Integer
        Private Modificate As New HashSet(Of Integer)
        Private Nuova As Boolean
        Private Tabella As String
        Private Chiavi As New List(Of Integer)
        Private Conn As Connection
        Private Aperto As Boolean

        Public ReadOnly Property Fields As Fields
            Get
                Return New Fields(Me)
            End Get
        End Property

        Default Public Property Item(ByVal Index As Object) As Object
            Get
                Return Fields(Index).Value
            End Get
            Set(ByVal v As Object)
                Fields(Index).Value = v
            End Set
        End Property

        ''' <summary>
        ''' CursorType and Options are ignored, and LockType only decides whether the recordset can
        ''' be written. Every row is read into memory here, so any cursor behaves like a static one
        ''' and later changes by others are not seen.
        ''' </summary>
        Public Sub Open(ByVal Source As Object, Optional ByVal ActiveConnection As Object = Nothing, Optional ByVal CursorType As CursorTypeEnum = CursorTypeEnum.adOpenUnspecified, Optional ByVal LockType As LockTypeEnum = LockTypeEnum.adLockUnspecified, Optional ByVal Options As Integer = -1)
            If Aperto Then Throw New InvalidOperationException("Operazione non consentita se l'oggetto è aperto")
            Dim Sql As String, Valori As New List(Of Object)
            If TypeOf Source Is Command Then
                Sql = Source.CommandText
                Conn = If(ActiveConnection, Source.ActiveConnection)
                For Each p In CType(Source, Command).Parameters.Elenco
                    Valori.Add(p.Value)
                Next
            Else
                Sql = Source
                Conn = ActiveConnection
            End If
            Colonne.Clear() : Righe.Clear() : Originali.Clear() : Chiavi.Clear() : Modificate.Clear()
            Tabella = Nothing : Nuova = False : Posizione = 0
            ' Only an updatable recordset asks for the table and its key, as a read-only one needs
            ' neither. A grouped query has no one row to write back, and the driver crashes when
            ' asked for its key: it is read-only, whatever the lock.
            Dim Aggiornabile = (LockType = LockTypeEnum.adLockOptimistic OrElse LockType = LockTypeEnum.adLockPessimistic OrElse LockType = LockTypeEnum.adLockBatchOptimistic) AndAlso
                Not Regex.IsMatch(Sql, "\bGROUP\s+BY\b", RegexOptions.IgnoreCase)
            Using cmd = Conn.Comando(Sql, Valori), lettore = cmd.ExecuteReader(If(Aggiornabile, CommandBehavior.KeyInfo, CommandBehavior.Default))
                Dim schema = If(Aggiornabile, lettore.GetSchemaTable(), Nothing)
                For i = 0 To lettore.FieldCount - 1
                    Colonne.Add(New DataColumn(lettore.GetName(i), lettore.GetFieldType(i)))
                    If Not Aggiornabile Then Continue For
                    Dim riga = schema.Rows(i)
                    If i = 0 AndAlso Not IsDBNull(riga("BaseTableName")) Then Tabella = riga("BaseTableName")
                    If Not IsDBNull(riga("IsKey")) AndAlso riga("IsKey") Then Chiavi.Add(i)
                Next
                While lettore.Read()
                    Dim valoriRiga(lettore.FieldCount - 1) As Object
                    For i = 0 To lettore.FieldCount - 1
                        valoriRiga(i) = lettore.GetValue(i)
                    Next
                    Righe.Add(valoriRiga)
                    Originali.Add(valoriRiga.Clone())
                End While
            End Using
            Aperto = True
        End Sub

        Public Sub Close()
            If Not Aperto Then Throw New InvalidOperationException("Operazione non consentita se l'oggetto è chiuso")
            ' Only the flag changes. The rows stay, and Fields still reads them after Close,
            ' whereas ADO raises an error on field access to a closed Recordset.
            Aperto = False
        End Sub

        ' 1 (adStateOpen) while open, 0 (adStateClosed) otherwise.
        Public ReadOnly Property State As Integer
            Get
                Return If(Aperto, 1, 0)
            End Get
        End Property

        Public ReadOnly Property EOF As Boolean
            Get
                Return Posizione >= Righe.Count
            End Get
        End Property

        ' Moving off a new or edited row saves it, as ADO does (Update does nothing otherwise).
        Public Sub MoveFirst()
            Update()
            Posizione = 0
        End Sub

        Public Sub MoveNext()
            Update()
            ' At EOF this does nothing, unlike ADO, which raises an error when MoveNext is called
            ' with EOF already True.
            If Posizione < Righe.Count Then Posizione += 1
        End Sub

        Public Sub AddNew()
            Update()
            Dim riga(Colonne.Count - 1) As Object
            For i = 0 To riga.Length - 1
                riga(i) = DBNull.Value
            Next
            Righe.Add(riga)
            Originali.Add(riga.Clone())
            Posizione = Righe.Count - 1
            Nuova = True
        End Sub

        Public Sub CancelUpdate()
            If Nuova Then
                Righe.RemoveAt(Posizione)
                Originali.RemoveAt(Posizione)
                Posizione = Righe.Count
            ElseIf Posizione < Righe.Count Then
                Righe(Posizione) = Originali(Posizione).Clone()
            End If
            Nuova = False
            Modificate.Clear()
        End Sub

        ' INSERT of a new row, or UPDATE of the changed fields by the table's key.
        Public Sub Update()
            If Not Nuova AndAlso Modificate.Count = 0 Then Exit Sub
            Dim riga = Righe(Posizione)
            Dim Valori As New List(Of Object)
            Dim Sql As String
            Dim campi = Modificate.OrderBy(Function(i) i).ToList()
            If Nuova Then
                Sql = "INSERT INTO " & Tabella & " (" & String.Join(", ", campi.Select(Function(i) "`" & Colonne(i).ColumnName & "`")) &
                      ") VALUES (" & String.Join(", ", campi.Select(Function(i) "?")) & ")"
                Valori.AddRange(campi.Select(Function(i) riga(i)))
            Else
                Sql = "UPDATE " & Tabella & " SET " & String.Join(", ", campi.Select(Function(i) "`" & Colonne(i).ColumnName & "` = ?")) & Dove()
                Valori.AddRange(campi.Select(Function(i) riga(i)))
                Valori.AddRange(Chiavi.Select(Function(i) Originali(Posizione)(i)))
            End If
            Using cmd = Conn.Comando(Sql, Valori)
                cmd.ExecuteNonQuery()
            End Using
            Originali(Posizione) = riga.Clone()
            Nuova = False
            Modificate.Clear()
        End Sub

        ''' <summary>
        ''' AffectRecords is ignored. The row leaves the list at once, so the next row becomes
        ''' current without a move. In ADO the deleted record stays current until the cursor moves.
        ''' Here a MoveNext right after Delete therefore skips a row.
        ''' </summary>
        Public Sub Delete(Optional ByVal AffectRecords As Integer = 1)
            Using cmd = Conn.Comando("DELETE FROM " & Tabella & Dove(), Chiavi.Select(Function(i) Originali(Posizione)(i)))
                cmd.ExecuteNonQuery()
            End Using
            Righe.RemoveAt(Posizione)
            Originali.RemoveAt(Posizione)
            Modificate.Clear()
        End Sub

        Private Function Dove() As String
            If Chiavi.Count = 0 Then Throw New InvalidOperationException("La tabella " & Tabella & " non ha chiave")
            Return " WHERE " & String.Join(" AND ", Chiavi.Select(Function(i) "`" & Colonne(i).ColumnName & "` = ?"))
        End Function

        Friend Function Indice(ByVal Index As Object) As Integer
            If TypeOf Index Is String Then
                For i = 0 To Colonne.Count - 1
                    If String.Equals(Colonne(i).ColumnName, Index, StringComparison.OrdinalIgnoreCase) Then Return i
                Next
                Throw New IndexOutOfRangeException("Elemento non trovato nell'insieme: " & Index)
            End If
            Return CInt(Index)
        End Function

        Friend Function Leggi(ByVal i As Integer) As Object
            If EOF Then Throw New InvalidOperationException("BOF o EOF è True oppure il record corrente è stato eliminato")
            Return Righe(Posizione)(i)
        End Function

        ' The value is converted to the column's type with the current culture, as ADO does.
        Friend Sub Scrivi(ByVal i As Integer, ByVal v As Object)
            If EOF Then Throw New InvalidOperationException("BOF o EOF è True oppure il record corrente è stato eliminato")
            If v Is Nothing OrElse IsDBNull(v) Then
                v = DBNull.Value
            ElseIf Colonne(i).DataType Is GetType(DateTime) AndAlso TypeOf v Is String Then
                v = DateTime.Parse(v, CultureInfo.CurrentCulture)
            ElseIf Colonne(i).DataType Is GetType(Boolean) AndAlso TypeOf v Is String Then
                v = CBool(v)
            Else
                v = Convert.ChangeType(v, Colonne(i).DataType, CultureInfo.CurrentCulture)
            End If
            Righe(Posizione)(i) = v
            Modificate.Add(i)
        End Sub

        ' The DataTypeEnum the column would have on SQL Server.
        Friend Function TipoAdo(ByVal i As Integer) As DataTypeEnum
            Select Case Type.GetTypeCode(Colonne(i).DataType)
                Case TypeCode.String : Return DataTypeEnum.adVarWChar
                Case TypeCode.Int32 : Return DataTypeEnum.adInteger
                Case TypeCode.Int16 : Return DataTypeEnum.adSmallInt
                Case TypeCode.Byte, TypeCode.SByte : Return DataTypeEnum.adUnsignedTinyInt
                Case TypeCode.Int64 : Return DataTypeEnum.adBigInt
                Case TypeCode.Double : Return DataTypeEnum.adDouble
                Case TypeCode.Single : Return DataTypeEnum.adSingle
                Case TypeCode.Decimal : Return DataTypeEnum.adNumeric
                Case TypeCode.DateTime : Return DataTypeEnum.adDBTimeStamp
                Case TypeCode.Boolean : Return DataTypeEnum.adBoolean
                ' Any type without its own case comes out as adBinary, a Guid column included,
                ' where ADO would report the column's own type.
                Case Else : Return DataTypeEnum.adBinary
            End Select
        End Function
    End Class

End Namespace
