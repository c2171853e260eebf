Imports System.Data.Common
Imports System.Data.SqlClient
Imports System.Data.SqlServerCe

''' <summary>
''' The database layer. Each member works on config.ServerType: SQLCE through cn_SQLCE on the
''' database file config.SQLCE_DBPath, DBENGINE through cn_SQL on a SQL Server database.
''' </summary>
Public Module DBStuff
    ''' <summary>
    ''' Shared by all members and left open between calls; OpenDB replaces it only when it is closed
    ''' or its connection string differs from the one the current configuration gives, so a changed
    ''' setting takes effect on the next call.
    ''' </summary>
    Public cn_SQLCE As SqlCeConnection
    Public cn_SQL As SqlConnection

    ' Table, unique code column, column definitions. A missing table is created with its unique
    ' index, a missing column is added to an older database.
    Private ReadOnly Schema(,) As String = { _
        {"Operators", "OperatorCode", "IDX nvarchar(50) NOT NULL PRIMARY KEY,OperatorCode nvarchar(50) NOT NULL,Description nvarchar(100)"}, _
        {"Locations", "LocationCode", "IDX nvarchar(50) NOT NULL PRIMARY KEY,LocationCode nvarchar(50) NOT NULL,Description nvarchar(100)"}, _
        {"Items", "ItemCode", "IDX nvarchar(50) NOT NULL PRIMARY KEY,ItemCode nvarchar(50) NOT NULL,Description nvarchar(100),AF1 nvarchar(50),AF2 nvarchar(50),AF3 nvarchar(50),AF4 nvarchar(50)"}, _
        {"Status", "StatusCode", "IDX nvarchar(50) NOT NULL PRIMARY KEY,StatusCode nvarchar(50) NOT NULL,Description nvarchar(100)"}, _
        {"Transactions", "", "IDX nvarchar(50) NOT NULL PRIMARY KEY,recIDX nvarchar(50),OperatorCode nvarchar(50),SerialNo nvarchar(50),Ref nvarchar(50),LocationCode nvarchar(50),ItemCode nvarchar(50),StatusCode nvarchar(50),DTS datetime,ManualEntry int NOT NULL DEFAULT 0,ManualEdit int NOT NULL DEFAULT 0"}}

    ''' <summary>
    ''' E.g. file C:\Data\track.sdf with SQLCE_Max_DB_Size 512 gives "Data
    ''' Source=C:\Data\track.sdf;Max Database Size=512", a size SQL Server Compact reads in
    ''' megabytes.
    ''' </summary>
    Private Function ConnectionString_SQLCE(ByVal file As String) As String
        Return "Data Source=" & file & ";Max Database Size=" & config.SQLCE_Max_DB_Size.ToString
    End Function

    Private Function ConnectionString_SQL() As String
        ' E.g. server SRV, database Track and timeout 30 give "Data Source=SRV;Initial
        ' Catalog=Track;Connect Timeout=30"; the timeout is in seconds.
        Dim cs As String = "Data Source=" & config.DBE_ServerName & ";Initial Catalog=" & config.DBE_DatabaseName & ";Connect Timeout=" & config.DBE_Connection_Timeout.ToString
        ' An empty user name selects Windows authentication; otherwise the password kept encrypted
        ' in config is decrypted each time the string is built.
        If config.DBE_Username = "" Then Return cs & ";Integrated Security=True"
        Return cs & ";User ID=" & config.DBE_Username & ";Password=" & Crypto.decrypt(config.DBE_Password)
    End Function

    ''' <summary>
    ''' Opens the connection of the configured server type, or keeps it open. A configured
    ''' SQLCE file that does not exist yet is created with the schema.
    ''' </summary>
    Public Function OpenDB() As Boolean
        Try
            Select Case config.ServerType
                Case ServerTypes.SQLCE
                    Dim cs As String = ConnectionString_SQLCE(config.SQLCE_DBPath)
                    ' Reuse only when open and built from the same settings; the comparison is
                    ' exact, so any change in path or size opens a new connection.
                    If cn_SQLCE IsNot Nothing AndAlso cn_SQLCE.State = ConnectionState.Open AndAlso cn_SQLCE.ConnectionString = cs Then Return True
                    ' Closes both connections, so switching ServerType never leaves the other kind
                    ' open.
                    CloseDB()
                    ' Checked here because CreateDB_SQLCE refuses a file that exists; a new file
                    ' gets the full schema before it is opened.
                    If Not IO.File.Exists(config.SQLCE_DBPath) Then
                        If Not CreateDB_SQLCE(config.SQLCE_DBPath) Then Return False
                    End If
                    ' A new connection object each time, so its ConnectionString matches cs for
                    ' the check above on later calls.
                    cn_SQLCE = New SqlCeConnection(cs)
                    cn_SQLCE.Open()
                Case ServerTypes.DBENGINE
                    Dim cs As String = ConnectionString_SQL()
                    If cn_SQL IsNot Nothing AndAlso cn_SQL.State = ConnectionState.Open AndAlso cn_SQL.ConnectionString = cs Then Return True
                    CloseDB()
                    cn_SQL = New SqlConnection(cs)
                    cn_SQL.Open()
            End Select
            Return True
        Catch ex As Exception
            ' The reason is shown to the user only; callers get just False.
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Cannot open database")
            Return False
        End Try
    End Function

    Public Sub CloseDB()
        ' Errors are ignored so a failing Close on one connection does not keep the other from
        ' closing; the objects stay in place and OpenDB later replaces them.
        On Error Resume Next
        If cn_SQLCE IsNot Nothing Then cn_SQLCE.Close()
        If cn_SQL IsNot Nothing Then cn_SQL.Close()
    End Sub

    Private Function Connection() As DbConnection
        ' This only picks the field, so callers run OpenDB first; every ServerType other than
        ' DBENGINE maps to the SQLCE connection.
        If config.ServerType = ServerTypes.DBENGINE Then Return cn_SQL
        Return cn_SQLCE
    End Function

    ' A command on cn whose values travel as @P0, @P1, ...
    Private Function NewCommand(ByVal cn As DbConnection, ByVal sql As String, ByVal ParamArray values() As Object) As DbCommand
        Dim cmd As DbCommand = cn.CreateCommand
        cmd.CommandText = sql
        ' Only SQL Server commands get the configured execution timeout; SQLCE commands keep their
        ' default.
        If TypeOf cn Is SqlConnection Then cmd.CommandTimeout = config.DBE_Execution_Timeout
        For i As Integer = 0 To values.Length - 1
            Dim p As DbParameter = cmd.CreateParameter
            ' Names are positional: the i-th value becomes @Pi, so each SQL text numbers its
            ' placeholders in the order of its arguments, e.g. UpdateOperator passes IDX first
            ' because its WHERE uses @P0.
            p.ParameterName = "@P" & i.ToString
            ' Nothing becomes DBNull.Value so the column is stored as NULL; any other value is
            ' passed as it is.
            p.Value = IIf(values(i) Is Nothing, DBNull.Value, values(i))
            cmd.Parameters.Add(p)
        Next
        Return cmd
    End Function

    ' Runs the statement on the open database; the rows changed, or -1 after a message.
    Private Function Run(ByVal sql As String, ByVal ParamArray values() As Object) As Integer
        ' OpenDB has already shown its own message on failure.
        If Not OpenDB() Then Return -1
        Try
            Using cmd As DbCommand = NewCommand(Connection, sql, values)
                ' The count of affected rows; 0, when no row matched, still counts as success for
                ' callers that test only for -1.
                Return cmd.ExecuteNonQuery
            End Using
        Catch ex As SqlCeException When ex.Errors.Count > 0 AndAlso ex.Errors(0).NativeError = 25016
            MsgBox("This code is already in the database!" & vbCrLf & vbCrLf & ex.Message, MsgBoxStyle.Exclamation, "Duplicate entry")
        Catch ex As SqlException When ex.Number = 2601 OrElse ex.Number = 2627
            MsgBox("This code is already in the database!" & vbCrLf & vbCrLf & ex.Message, MsgBoxStyle.Exclamation, "Duplicate entry")
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Database error")
        End Try
        ' Reached by every caught error, after its message.
        Return -1
    End Function

    ' Inserts a row under a new IDX, which is handed back through IDX.
    Private Function Insert(ByRef IDX As String, ByVal sql As String, ByVal ParamArray values() As Object) As Boolean
        ' Copied into a list so the new key can go in front of the caller's values.
        Dim all As New List(Of Object)(values)
        ' At index 0 the key becomes @P0, which is why every insert statement lists [IDX] first
        ' and numbers the caller's values from @P1.
        all.Insert(0, Guid.NewGuid.ToString)
        If Run(sql, all.ToArray) = -1 Then Return False
        ' Handed back only after success; on failure the caller's IDX keeps its old value.
        IDX = all(0)
        Return True
    End Function

    Public Function ClearTable(ByVal table As String) As Boolean
        ' Table names cannot be parameters, so the name is joined into the text; an already empty
        ' table still gives True.
        Return Run("DELETE FROM " & table) <> -1
    End Function

    Public Function DeleteIDX(ByVal IDX As String, ByVal table As String) As Boolean
        ' True also when no row has this IDX, as Run then returns 0.
        Return Run("DELETE FROM " & table & " WHERE [IDX] = @P0", IDX) <> -1
    End Function

    Public Function DeleteQuery(ByVal sql As String) As Integer
        ' Runs any statement as given and passes Run's result on: rows affected, or -1 after a
        ' message.
        Return Run(sql)
    End Function

    ''' <summary>
    ''' Fills the combo with the sorted distinct non-empty values of the column that its name
    ''' stands for, from table, or where table is "" from the column's own table.
    ''' </summary>
    Public Sub LoadCombo(ByVal combo As ComboBox, ByVal text As String, ByVal table As String)
        Dim column As String = ""
        ' Default for CBITEM and the CBAF combos, whose columns live in Items.
        Dim own As String = "Items"
        ' Compared upper-cased, so the case of the control's name does not matter; an unmatched
        ' name leaves column empty, the SELECT then fails and the error message below is shown.
        Select Case combo.Name.ToUpper
            Case "CBOPID" : column = "OperatorCode" : own = "Operators"
            Case "CBSERIALNO" : column = "SerialNo" : own = "Transactions"
            Case "CBREF" : column = "Ref" : own = "Transactions"
            Case "CBLOCATION" : column = "LocationCode" : own = "Locations"
            Case "CBITEM" : column = "ItemCode"
            ' Substring(2) drops the two-letter prefix: a combo named cbAF3 reads column AF3.
            Case "CBAF1", "CBAF2", "CBAF3", "CBAF4" : column = combo.Name.Substring(2).ToUpper
            Case "CBSTATUS" : column = "StatusCode" : own = "Status"
        End Select
        ' A caller-given table, e.g. Transactions, lists only the codes used there instead of all
        ' defined ones.
        If table = "" Then table = own
        ' Cleared before the query, so after a failure the list stays empty.
        combo.Items.Clear()
        Try
            If OpenDB() Then
                ' <> '' drops empty strings and also NULLs, since a comparison with NULL is never
                ' true; DISTINCT and ORDER BY give a sorted list without repeats.
                Using cmd As DbCommand = NewCommand(Connection, "SELECT DISTINCT " & column & " FROM " & table & " WHERE " & column & " <> '' ORDER BY " & column)
                    Using rd As DbDataReader = cmd.ExecuteReader
                        While rd.Read
                            combo.Items.Add(rd.GetValue(0).ToString)
                        End While
                    End Using
                End Using
            End If
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Database error")
        End Try
        ' Set after filling, so the combo shows the given text even when it is not among the
        ' loaded values.
        combo.Text = text
    End Sub

    Public Function AddOperator(ByRef IDX As String, ByVal OperatorCode As String, ByVal Description As String) As Boolean
        ' The new GUID comes back through IDX; a code already in use fails on the unique index and
        ' shows the duplicate-entry message.
        Return Insert(IDX, "INSERT INTO Operators ([IDX],OperatorCode,Description) VALUES (@P0,@P1,@P2)", OperatorCode, Description)
    End Function

    Public Function UpdateOperator(ByVal IDX As String, ByVal OperatorCode As String, ByVal Description As String) As Boolean
        ' IDX is passed first to fill @P0 in the WHERE; an unknown IDX changes no row and still
        ' returns True.
        Return Run("UPDATE Operators SET OperatorCode = @P1, Description = @P2 WHERE [IDX] = @P0", IDX, OperatorCode, Description) <> -1
    End Function

    Public Function AddLocation(ByRef IDX As String, ByVal LocationCode As String, ByVal Description As String) As Boolean
        Return Insert(IDX, "INSERT INTO Locations ([IDX],LocationCode,Description) VALUES (@P0,@P1,@P2)", LocationCode, Description)
    End Function

    Public Function UpdateLocation(ByVal IDX As String, ByVal LocationCode As String, ByVal Description As String) As Boolean
        Return Run("UPDATE Locations SET LocationCode = @P1, Description = @P2 WHERE [IDX] = @P0", IDX, LocationCode, Description) <> -1
    End Function

    Public Function AddStatus(ByRef IDX As String, ByVal StatusCode As String, ByVal Description As String) As Boolean
        Return Insert(IDX, "INSERT INTO Status ([IDX],StatusCode,Description) VALUES (@P0,@P1,@P2)", StatusCode, Description)
    End Function

    Public Function UpdateStatus(ByVal IDX As String, ByVal StatusCode As String, ByVal Description As String) As Boolean
        Return Run("UPDATE Status SET StatusCode = @P1, Description = @P2 WHERE [IDX] = @P0", IDX, StatusCode, Description) <> -1
    End Function

    Public Function AddItem(ByRef IDX As String, ByVal ItemCode As String, ByVal Description As String, ByVal AF1 As String, ByVal AF2 As String, ByVal AF3 As String, ByVal AF4 As String) As Boolean
        ' AF1 to AF4 map straight onto the four free columns of Items; Nothing in any of them
        ' stores NULL.
        Return Insert(IDX, "INSERT INTO Items ([IDX],ItemCode,Description,AF1,AF2,AF3,AF4) VALUES (@P0,@P1,@P2,@P3,@P4,@P5,@P6)", ItemCode, Description, AF1, AF2, AF3, AF4)
    End Function

    Public Function UpdateItem(ByVal IDX As String, ByVal ItemCode As String, ByVal Description As String, ByVal AF1 As String, ByVal AF2 As String, ByVal AF3 As String, ByVal AF4 As String) As Boolean
        Return Run("UPDATE Items SET ItemCode = @P1, Description = @P2, AF1 = @P3, AF2 = @P4, AF3 = @P5, AF4 = @P6 WHERE [IDX] = @P0", IDX, ItemCode, Description, AF1, AF2, AF3, AF4) <> -1
    End Function

    ' A DTS of Date.MinValue is stored as NULL.
    Private Function DTSValue(ByVal DTS As Date) As Object
        ' A Date cannot hold Nothing, so its default, Date.MinValue, stands for a missing time and
        ' is stored as NULL.
        If DTS = Date.MinValue Then Return DBNull.Value
        Return DTS
    End Function

    Public Function AddTransaction(ByRef IDX As String, ByVal recIDX As String, ByVal OpID As String, ByVal SerialNo As String, ByVal Ref As String, ByVal LocationCode As String, ByVal ItemCode As String, ByVal StatusCode As String, ByVal DTS As Date) As Boolean
        ' Rows entered by hand get ManualEntry = 1; both flags are literals in the SQL, so the
        ' placeholders stop at @P8.
        Return Insert(IDX, "INSERT INTO Transactions ([IDX],recIDX,OperatorCode,SerialNo,Ref,LocationCode,ItemCode,StatusCode,DTS,ManualEntry,ManualEdit) VALUES (@P0,@P1,@P2,@P3,@P4,@P5,@P6,@P7,@P8,1,0)", _
            recIDX, OpID, SerialNo, Ref, LocationCode, ItemCode, StatusCode, DTSValue(DTS))
    End Function

    Public Function UpdateTransaction(ByVal IDX As String, ByVal OpID As String, ByVal SerialNo As String, ByVal Ref As String, ByVal LocationCode As String, ByVal ItemCode As String, ByVal StatusCode As String, ByVal DTS As Date) As Boolean
        ' ManualEdit is set to 1 on every edit so changed rows can be told apart; recIDX and
        ' ManualEntry are left as they were.
        Return Run("UPDATE Transactions SET OperatorCode = @P1, SerialNo = @P2, Ref = @P3, LocationCode = @P4, ItemCode = @P5, StatusCode = @P6, DTS = @P7, ManualEdit = 1 WHERE [IDX] = @P0", _
            IDX, OpID, SerialNo, Ref, LocationCode, ItemCode, StatusCode, DTSValue(DTS)) <> -1
    End Function

    ''' <summary>
    ''' Stores one downloaded scan as a Transactions row.
    ''' </summary>
    Friend Function StoreTRX(ByVal DL As VALVONIAComms.DLStructure) As Boolean
        ' The generated key is not needed here and is dropped; ManualEntry = 0 marks the row as
        ' downloaded rather than typed in.
        Dim IDX As String = ""
        Return Insert(IDX, "INSERT INTO Transactions ([IDX],recIDX,OperatorCode,SerialNo,Ref,LocationCode,ItemCode,StatusCode,DTS,ManualEntry,ManualEdit) VALUES (@P0,@P1,@P2,@P3,@P4,@P5,@P6,@P7,@P8,0,0)", _
            DL.recIDX, DL.OperatorCode, DL.SerialNo, DL.Reference, DL.LocationCode, DL.ItemCode, DL.StatusCode, DTSValue(DL.DTS))
    End Function

    ' Creates the missing tables and adds the missing columns on an open connection.
    Private Sub UpdateStructure(ByVal cn As DbConnection)
        For t As Integer = 0 To Schema.GetUpperBound(0)
            Dim table As String = Schema(t, 0)
            Dim existing As New List(Of String)
            Try
                ' WHERE 1 = 0 returns no rows but still the column names; any DbException here is
                ' taken to mean the table does not exist.
                Using rd As DbDataReader = NewCommand(cn, "SELECT * FROM " & table & " WHERE 1 = 0").ExecuteReader
                    For i As Integer = 0 To rd.FieldCount - 1
                        existing.Add(rd.GetName(i).ToUpper)
                    Next
                End Using
            Catch ex As DbException
                ' A new table gets every column at once and a unique index named e.g.
                ' UQ_Items_ItemCode; Transactions, with an empty code column, gets none, and
                ' Continue skips the column check below.
                NewCommand(cn, "CREATE TABLE " & table & " (" & Schema(t, 2) & ")").ExecuteNonQuery()
                If Schema(t, 1) <> "" Then NewCommand(cn, "CREATE UNIQUE INDEX UQ_" & table & "_" & Schema(t, 1) & " ON " & table & " (" & Schema(t, 1) & ")").ExecuteNonQuery()
                Continue For
            End Try
            ' Splitting at commas works because no column definition contains one; the first word
            ' is the column name, e.g. "DTS datetime" gives DTS, compared upper-cased with the
            ' existing names.
            For Each column As String In Schema(t, 2).Split(","c)
                If Not existing.Contains(column.Split(" "c)(0).ToUpper) Then
                    ' Only missing columns are added; existing ones keep their type. Errors from
                    ' CREATE or ALTER are not caught here and reach the caller's handler.
                    NewCommand(cn, "ALTER TABLE " & table & " ADD " & column).ExecuteNonQuery()
                End If
            Next
        Next
    End Sub

    Public Function UpdateDBStructure() As Boolean
        Try
            If Not OpenDB() Then Return False
            ' Works on cn_SQL only; SQLCE files are updated through UpdateDBStructure_SQLCE, which
            ' opens its own connection.
            UpdateStructure(cn_SQL)
            Return True
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Update database error")
            Return False
        End Try
    End Function

    Public Function UpdateDBStructure_SQLCE(ByVal file As String) As Boolean
        Try
            ' A connection of its own, closed by Using, so any file can be updated without
            ' touching cn_SQLCE.
            Using cn As New SqlCeConnection(ConnectionString_SQLCE(file))
                cn.Open()
                UpdateStructure(cn)
            End Using
            Return True
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Update database error")
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Creates a new database file with the schema; a file that exists already is refused.
    ''' </summary>
    Public Function CreateDB_SQLCE(ByVal file As String) As Boolean
        Try
            If IO.File.Exists(file) Then
                MsgBox("Database already exists at specified location!", MsgBoxStyle.Exclamation, "Create database error")
                Return False
            End If
            Using engine As New SqlCeEngine(ConnectionString_SQLCE(file))
                ' Creates the empty file with the Max Database Size from the connection string;
                ' the schema is added next.
                engine.CreateDatabase()
            End Using
            Return UpdateDBStructure_SQLCE(file)
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Create database error")
            Return False
        End Try
    End Function

    Public Function RepairDB_SQLCE(ByVal file As String) As Boolean
        Try
            ' The engine works on the file itself, so this program's own connection is closed
            ' first.
            CloseDB()
            Using engine As New SqlCeEngine(ConnectionString_SQLCE(file))
                ' RecoverCorruptedRows asks the engine to keep the rows it can still read from
                ' damaged pages.
                engine.Repair(Nothing, RepairOption.RecoverCorruptedRows)
            End Using
            Return True
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Repair database error")
            Return False
        End Try
    End Function

    Public Function ShrinkDB_SQLCE(ByVal file As String) As Boolean
        Try
            CloseDB()
            Using engine As New SqlCeEngine(ConnectionString_SQLCE(file))
                ' Reclaims unused pages inside the file, making it smaller.
                engine.Shrink()
            End Using
            Return True
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Shrink database error")
            Return False
        End Try
    End Function
End Module
