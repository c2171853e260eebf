' Stand-in/replacement for System.Data.SqlServerCe (SQL Server Compact): hands the work on to
' SQLite through Mono.Data.Sqlite. The database file named by "Data Source=" is an SQLite file;
' other connection string parts are ignored. A datetime column holds the text form that
' Mono.Data.Sqlite writes for Date parameters (DateFormat below), and quoted date-time literals
' in the SQL text are rewritten to that form, so both compare by value. As in SQL Server Compact,
' text compares without regard to case: each nvarchar column of a CREATE TABLE or ALTER TABLE
' statement is handed to SQLite with COLLATE NOCASE, so unique indexes, =, GROUP BY, DISTINCT
' and ORDER BY on it ignore case.
Imports System.Data
Imports System.Data.Common
Imports System.Globalization
Imports System.Text.RegularExpressions
Imports Mono.Data.Sqlite

Namespace System.Data.SqlServerCe

    Public Class SqlCeConnection
        Inherits DbConnection

        Friend Sqlite As SqliteConnection

        Public Sub New()
        End Sub

        Public Sub New(ByVal connectionString As String)
            Me.ConnectionString = connectionString
        End Sub

        Public Overrides Property ConnectionString As String = ""

        ' The file of "Data Source=..."; on Unix a Windows path's backslashes become slashes, as
        ' MONO_IOMAP does for the program's own file calls.
        Friend Shared Function FileOf(ByVal connectionString As String) As String
            Dim file As String = ""
            For Each part As String In (connectionString & "").Split(";"c)
                Dim kv() As String = part.Split(New Char() {"="c}, 2)
                If kv.Length = 2 AndAlso kv(0).Replace(" ", "").ToLower = "datasource" Then file = kv(1).Trim.Trim(""""c, "'"c)
            Next
            If IO.Path.DirectorySeparatorChar = "/"c Then file = file.Replace("\"c, "/"c)
            Return file
        End Function

        Public Overrides Sub Open()
            Dim file As String = FileOf(ConnectionString)
            If Not IO.File.Exists(file) Then
                Throw New SqlCeException("The database file cannot be found. Check the path to the database. [ Data Source = " & file & " ]", 25046, Nothing)
            End If
            Close()
            Try
                Sqlite = New SqliteConnection("Data Source=" & file)
                Sqlite.Open()
            Catch ex As SqliteException
                Sqlite = Nothing
                Throw SqlCeException.FromSqlite(ex)
            End Try
        End Sub

        Public Overrides Sub Close()
            If Sqlite IsNot Nothing Then
                Sqlite.Dispose()
                Sqlite = Nothing
            End If
        End Sub

        Public Overrides ReadOnly Property State As ConnectionState
            Get
                If Sqlite Is Nothing Then Return ConnectionState.Closed
                Return Sqlite.State
            End Get
        End Property

        Public Overrides ReadOnly Property DataSource As String
            Get
                Return FileOf(ConnectionString)
            End Get
        End Property

        Public Overrides ReadOnly Property Database As String
            Get
                Return ""
            End Get
        End Property

        Public Overrides ReadOnly Property ServerVersion As String
            Get
                ' This gives the SQLite library's version, unlike SQL Server Compact, which
                ' reports the version of its own engine.
                Return SqliteConnection.SQLiteVersion
            End Get
        End Property

        Public Overrides Sub ChangeDatabase(ByVal databaseName As String)
            Throw New NotSupportedException()
        End Sub

        ''' <summary>
        ''' The isolation level is ignored and the transaction handed back is SQLite's own, not an
        ''' SqlCeTransaction, unlike SQL Server Compact, which runs the transaction at the level
        ''' asked for among those it supports.
        ''' </summary>
        Protected Overrides Function BeginDbTransaction(ByVal isolationLevel As IsolationLevel) As DbTransaction
            Return Sqlite.BeginTransaction()
        End Function

        Protected Overrides Function CreateDbCommand() As DbCommand
            Return New SqlCeCommand("", Me)
        End Function

        Protected Overrides Sub Dispose(ByVal disposing As Boolean)
            If disposing Then Close()
            MyBase.Dispose(disposing)
        End Sub
    End Class

    Public Class SqlCeCommand
        Inherits DbCommand

        ' The text form Mono.Data.Sqlite gives a Date parameter; date literals are made the same.
        Friend Const DateFormat As String = "yyyy-MM-dd HH:mm:ss.FFFFFFF"

        Private Shared ReadOnly LiteralFormats() As String = { _
            "yyyy-M-d", "yyyy-M-d H:mm", "yyyy-M-d H:mm:ss", "yyyy-M-d H:mm:ss.FFFFFFF", _
            "yyyy-M-d h:mm tt", "yyyy-M-d h:mm:ss tt", _
            "d/M/yyyy", "d/M/yyyy H:mm", "d/M/yyyy H:mm:ss", "d/M/yyyy h:mm tt", "d/M/yyyy h:mm:ss tt"}

        Private Shared ReadOnly Definition As New Regex("^\s*(CREATE|ALTER)\s+TABLE\b", RegexOptions.IgnoreCase)
        Private Shared ReadOnly TextColumn As New Regex("\bnvarchar\b(\s*\(\s*\d+\s*\))?", RegexOptions.IgnoreCase)

        Private cmd As New SqliteCommand

        Public Sub New()
            Parameters = New SqlCeParameterCollection(cmd.Parameters)
        End Sub

        Public Sub New(ByVal commandText As String)
            Me.New()
            Me.CommandText = commandText
        End Sub

        Public Sub New(ByVal commandText As String, ByVal connection As SqlCeConnection)
            Me.New(commandText)
            Me.Connection = connection
        End Sub

        Public Overrides Property CommandText As String = ""
        ''' <summary>
        ''' CommandType is kept but never read, so TableDirect runs CommandText as plain SQL in this
        ''' stub, unlike SQL Server Compact, which opens the named table directly.
        ''' </summary>
        Public Overrides Property CommandType As System.Data.CommandType = System.Data.CommandType.Text
        Public Overrides Property DesignTimeVisible As Boolean
        Public Overrides Property UpdatedRowSource As UpdateRowSource
        Public Shadows Property Connection As SqlCeConnection
        Public Shadows ReadOnly Property Parameters As SqlCeParameterCollection

        Public Overrides Property CommandTimeout As Integer
            Get
                Return cmd.CommandTimeout
            End Get
            Set(ByVal value As Integer)
                cmd.CommandTimeout = value
            End Set
        End Property

        Protected Overrides Property DbConnection As DbConnection
            Get
                Return Connection
            End Get
            Set(ByVal value As DbConnection)
                Connection = value
            End Set
        End Property

        Protected Overrides ReadOnly Property DbParameterCollection As DbParameterCollection
            Get
                Return cmd.Parameters
            End Get
        End Property

        Protected Overrides Property DbTransaction As DbTransaction
            Get
                Return cmd.Transaction
            End Get
            Set(ByVal value As DbTransaction)
                cmd.Transaction = value
            End Set
        End Property

        Public Overrides Sub Cancel()
            cmd.Cancel()
        End Sub

        ''' <summary>
        ''' The body is empty in this stub, unlike SQL Server Compact, which builds a prepared
        ''' version of the command on the data source.
        ''' </summary>
        Public Overrides Sub Prepare()
        End Sub

        Protected Overrides Function CreateDbParameter() As DbParameter
            Return cmd.CreateParameter()
        End Function

        Private Sub Ready()
            cmd.Connection = If(Connection Is Nothing, Nothing, Connection.Sqlite)
            Dim sql As String = FixDates(CommandText)
            If sql IsNot Nothing AndAlso Definition.IsMatch(sql) Then sql = TextColumn.Replace(sql, "$0 COLLATE NOCASE")
            cmd.CommandText = sql
        End Sub

        Public Overrides Function ExecuteNonQuery() As Integer
            Ready()
            Try
                Return cmd.ExecuteNonQuery()
            Catch ex As SqliteException
                Throw SqlCeException.FromSqlite(ex)
            End Try
        End Function

        Public Overrides Function ExecuteScalar() As Object
            Ready()
            Try
                Return cmd.ExecuteScalar()
            Catch ex As SqliteException
                Throw SqlCeException.FromSqlite(ex)
            End Try
        End Function

        Protected Overrides Function ExecuteDbDataReader(ByVal behavior As CommandBehavior) As DbDataReader
            Ready()
            Try
                Return cmd.ExecuteReader(behavior)
            Catch ex As SqliteException
                Throw SqlCeException.FromSqlite(ex)
            End Try
        End Function

        Protected Overrides Sub Dispose(ByVal disposing As Boolean)
            If disposing Then cmd.Dispose()
            MyBase.Dispose(disposing)
        End Sub

        ' The program formats its AM/PM literals with the current culture.
        Private Shared Function ParseLiteral(ByVal text As String, ByRef d As Date) As Boolean
            Return Date.TryParseExact(text, LiteralFormats, CultureInfo.InvariantCulture, DateTimeStyles.AllowWhiteSpaces, d) OrElse _
                   Date.TryParseExact(text, LiteralFormats, CultureInfo.CurrentCulture, DateTimeStyles.AllowWhiteSpaces, d)
        End Function

        ' Rewrites every quoted literal that is a date-time (one of LiteralFormats) into DateFormat.
        ' Bracketed and double-quoted names are skipped whole, so a quote inside them is no literal;
        ' a bracketed name holding an escaped "]]" is handed on in double quotes.
        Friend Shared Function FixDates(ByVal sql As String) As String
            If sql Is Nothing Then Return Nothing
            Dim sb As New Text.StringBuilder
            Dim i As Integer = 0
            Do While i < sql.Length
                Dim c As Char = sql(i)
                Dim closing As Char = If(c = "["c, "]"c, c)
                If c <> "'"c AndAlso c <> "["c AndAlso c <> """"c Then
                    sb.Append(c)
                    i += 1
                    Continue Do
                End If
                Dim j As Integer = i + 1
                Do While j < sql.Length
                    If sql(j) = closing Then
                        If j + 1 < sql.Length AndAlso sql(j + 1) = closing Then
                            j += 2
                            Continue Do
                        End If
                        Exit Do
                    End If
                    j += 1
                Loop
                Dim token As String = sql.Substring(i, Math.Min(j + 1, sql.Length) - i)
                Dim d As Date
                If c = "'"c AndAlso j < sql.Length AndAlso ParseLiteral(token.Substring(1, token.Length - 2).Replace("''", "'"), d) Then
                    token = "'" & d.ToString(DateFormat, CultureInfo.InvariantCulture) & "'"
                ElseIf c = "["c AndAlso token.Contains("]]") Then
                    ' SQLite's [name] cannot hold "]"; the same name in double quotes can.
                    token = """" & token.Substring(1, token.Length - 2).Replace("]]", "]").Replace("""", """""") & """"
                End If
                sb.Append(token)
                i = j + 1
            Loop
            Return sb.ToString
        End Function
    End Class

    Public Class SqlCeParameterCollection
        Private list As SqliteParameterCollection

        Friend Sub New(ByVal parameters As SqliteParameterCollection)
            list = parameters
        End Sub

        Public Function AddWithValue(ByVal parameterName As String, ByVal value As Object) As DbParameter
            Return list.AddWithValue(parameterName, value)
        End Function

        Public ReadOnly Property Count As Integer
            Get
                Return list.Count
            End Get
        End Property

        Default Public ReadOnly Property Item(ByVal index As Integer) As DbParameter
            Get
                Return list(index)
            End Get
        End Property

        Public Sub Clear()
            list.Clear()
        End Sub
    End Class

    Public Class SqlCeDataAdapter
        Inherits DbDataAdapter

        Public Sub New(ByVal selectCommand As SqlCeCommand)
            MyBase.SelectCommand = selectCommand
        End Sub

        Public Sub New(ByVal selectCommandText As String, ByVal selectConnection As SqlCeConnection)
            Me.New(New SqlCeCommand(selectCommandText, selectConnection))
        End Sub

        Public Shadows Property SelectCommand As SqlCeCommand
            Get
                Return CType(MyBase.SelectCommand, SqlCeCommand)
            End Get
            Set(ByVal value As SqlCeCommand)
                MyBase.SelectCommand = value
            End Set
        End Property

        ' Errors met while the rows are read come from SQLite too.
        Protected Overrides Function Fill(ByVal dataSet As DataSet, ByVal startRecord As Integer, ByVal maxRecords As Integer, ByVal srcTable As String, ByVal command As IDbCommand, ByVal behavior As CommandBehavior) As Integer
            Try
                Return MyBase.Fill(dataSet, startRecord, maxRecords, srcTable, command, behavior)
            Catch ex As SqliteException
                Throw SqlCeException.FromSqlite(ex)
            End Try
        End Function

        Protected Overrides Function Fill(ByVal dataTables() As DataTable, ByVal startRecord As Integer, ByVal maxRecords As Integer, ByVal command As IDbCommand, ByVal behavior As CommandBehavior) As Integer
            Try
                Return MyBase.Fill(dataTables, startRecord, maxRecords, command, behavior)
            Catch ex As SqliteException
                Throw SqlCeException.FromSqlite(ex)
            End Try
        End Function
    End Class

    Public Class SqlCeError
        Public ReadOnly Property NativeError As Integer
        Public ReadOnly Property Message As String

        Friend Sub New(ByVal nativeError As Integer, ByVal message As String)
            Me.NativeError = nativeError
            Me.Message = message
        End Sub

        Public Overrides Function ToString() As String
            Return Message
        End Function
    End Class

    Public Class SqlCeErrorCollection
        Inherits Collections.ObjectModel.ReadOnlyCollection(Of SqlCeError)

        Friend Sub New(ByVal err As SqlCeError)
            MyBase.New(New Collections.Generic.List(Of SqlCeError)(New SqlCeError() {err}))
        End Sub
    End Class

    Public Class SqlCeException
        Inherits DbException

        Public ReadOnly Property Errors As SqlCeErrorCollection

        Friend Sub New(ByVal message As String, ByVal nativeError As Integer, ByVal inner As Exception)
            MyBase.New(message, inner)
            Errors = New SqlCeErrorCollection(New SqlCeError(nativeError, message))
        End Sub

        Public ReadOnly Property NativeError As Integer
            Get
                Return Errors(0).NativeError
            End Get
        End Property

        ' A unique index or primary key violation gets SQL Server Compact's 25016; any other error
        ' keeps SQLite's result code.
        Friend Shared Function FromSqlite(ByVal ex As SqliteException) As SqlCeException
            Dim code As Integer = CInt(ex.ErrorCode)
            Dim lines() As String = ex.Message.Split(New Char() {ControlChars.Lf}, StringSplitOptions.RemoveEmptyEntries)
            Dim detail As String = If(lines.Length = 0, "", lines(lines.Length - 1).Trim)
            If code = 19 AndAlso (detail.ToUpper.Contains("UNIQUE") OrElse detail.ToUpper.Contains("PRIMARY KEY")) Then
                Return New SqlCeException("A duplicate value cannot be inserted into a unique index. [ " & detail & " ]", 25016, ex)
            End If
            Return New SqlCeException(ex.Message, code, ex)
        End Function
    End Class

    Public Enum RepairOption
        DeleteCorruptedRows = 0
        RecoverCorruptedRows = 1
    End Enum

    Public Class SqlCeEngine
        Implements IDisposable

        Public Property LocalConnectionString As String

        Public Sub New(ByVal connectionString As String)
            LocalConnectionString = connectionString
        End Sub

        ' An empty file is an empty SQLite database.
        Public Sub CreateDatabase()
            Dim file As String = SqlCeConnection.FileOf(LocalConnectionString)
            If IO.File.Exists(file) Then
                Throw New SqlCeException("File already exists. Try using a different database name. [ File name = " & file & " ]", 25114, Nothing)
            End If
            Try
                SqliteConnection.CreateFile(file)
            Catch ex As Exception
                Throw New SqlCeException("The path is not valid. Check the directory for the database. [ Path = " & file & " ]", 25009, ex)
            End Try
        End Sub

        ' Repairs in place: SQLite rebuilds the indexes and checks the file; what it cannot
        ' mend is reported. The options make no difference.
        Public Sub Repair(ByVal connectionString As String, ByVal options As RepairOption)
            Using cn As New SqlCeConnection(LocalConnectionString), cmd As New SqlCeCommand("REINDEX", cn)
                cn.Open()
                cmd.ExecuteNonQuery()
                cmd.CommandText = "PRAGMA integrity_check"
                Dim result As String = CStr(cmd.ExecuteScalar())
                If result <> "ok" Then Throw New SqlCeException("The database file is corrupted. [ " & result & " ]", 25017, Nothing)
            End Using
        End Sub

        Public Sub Shrink()
            Using cn As New SqlCeConnection(LocalConnectionString), cmd As New SqlCeCommand("VACUUM", cn)
                cn.Open()
                cmd.ExecuteNonQuery()
            End Using
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
        End Sub
    End Class

End Namespace
