' Stand-in for the Jet OLE DB provider (System.Data.OleDb), which Mono does not implement and which
' can't be had here. It hands the work on to SQLite through Mono.Data.Sqlite and runs the site's SQL
' as Jet would: parameters bound by position whatever their names, SELECT TOP n. It compiles into
' the site, where it wins over System.Data's own OleDb types. Only what the site calls is here.
Imports System.Data.Common
Imports System.Text.RegularExpressions
Imports Mono.Data.Sqlite

Namespace Global.System.Data.OleDb

    Public Class OleDbConnection
        Inherits DbConnection

        Friend ReadOnly Inner As New SqliteConnection()
        ' The last reader opened here: while it is open the connection serves it alone, as OLE DB's does.
        Friend Reader As OleDbDataReader

        Public Sub New()
        End Sub

        Public Sub New(connectionString As String)
            Me.ConnectionString = connectionString
        End Sub

        Public Overrides Property ConnectionString As String
            Get
                Return Inner.ConnectionString
            End Get
            Set(value As String)
                Inner.ConnectionString = value
            End Set
        End Property

        Public Overrides ReadOnly Property Database As String
            Get
                Return Inner.Database
            End Get
        End Property

        Public Overrides ReadOnly Property DataSource As String
            Get
                Return Inner.DataSource
            End Get
        End Property

        Public Overrides ReadOnly Property ServerVersion As String
            Get
                Return Inner.ServerVersion
            End Get
        End Property

        Public Overrides ReadOnly Property State As ConnectionState
            Get
                Return Inner.State
            End Get
        End Property

        ''' <summary>
        ''' A busy timeout lets a writer wait for another connection's write to end instead of
        ''' failing at once.
        ''' </summary>
        Public Overrides Sub Open()
            Inner.Open()
            Using pragma As New SqliteCommand("PRAGMA busy_timeout=5000", Inner)
                pragma.ExecuteNonQuery()
            End Using
        End Sub

        Public Overrides Sub Close()
            Inner.Close()
        End Sub

        Public Overrides Sub ChangeDatabase(databaseName As String)
            Inner.ChangeDatabase(databaseName)
        End Sub

        Protected Overrides Function BeginDbTransaction(isolationLevel As IsolationLevel) As DbTransaction
            ' The transaction returned is SQLite's own, not an OleDbTransaction as
            ' System.Data.OleDb's connection gives.
            Return Inner.BeginTransaction(isolationLevel)
        End Function

        Protected Overrides Function CreateDbCommand() As DbCommand
            Return New OleDbCommand("", Me)
        End Function

        Protected Overrides Sub Dispose(disposing As Boolean)
            If disposing Then Inner.Dispose()
            MyBase.Dispose(disposing)
        End Sub
    End Class

    Public Class OleDbCommand
        Inherits DbCommand

        ' Only holds the parameters as they are added; each execution runs a fresh SqliteCommand.
        Private ReadOnly holder As New SqliteCommand()
        Private conn As OleDbConnection

        Public Sub New()
        End Sub

        Public Sub New(commandText As String, connection As OleDbConnection)
            Me.CommandText = commandText
            conn = connection
        End Sub

        Public Overrides Property CommandText As String
        ''' <summary>
        ''' CommandTimeout starts at 0, and CommandType starts at 0, which is no CommandType member;
        ''' nothing here reads either. System.Data.OleDb's command starts them at 30 seconds and
        ''' Text.
        ''' </summary>
        Public Overrides Property CommandTimeout As Integer
        Public Overrides Property CommandType As CommandType
        Public Overrides Property UpdatedRowSource As UpdateRowSource
        Public Overrides Property DesignTimeVisible As Boolean
        Protected Overrides Property DbTransaction As DbTransaction

        Protected Overrides Property DbConnection As DbConnection
            Get
                Return conn
            End Get
            Set(value As DbConnection)
                conn = DirectCast(value, OleDbConnection)
            End Set
        End Property

        ''' <summary>
        ''' This is SQLite's collection, so Add and AddWithValue make SqliteParameter objects, not
        ''' OleDbParameter ones. Only each parameter's order and Value reach the query.
        ''' </summary>
        Public Shadows ReadOnly Property Parameters As SqliteParameterCollection
            Get
                Return holder.Parameters
            End Get
        End Property

        Protected Overrides ReadOnly Property DbParameterCollection As DbParameterCollection
            Get
                Return holder.Parameters
            End Get
        End Property

        Protected Overrides Function CreateDbParameter() As DbParameter
            Return New SqliteParameter()
        End Function

        ''' <summary>
        ''' Jet's SQL made SQLite's: each placeholder (? or @name, whatever the name) takes the next
        ''' parameter in the order they were added, and SELECT TOP n becomes LIMIT n.
        ''' </summary>
        Private Function Prepared() As SqliteCommand
            If conn.Reader IsNot Nothing AndAlso Not conn.Reader.IsClosed Then
                Throw New InvalidOperationException("The connection is busy with an open DataReader; close the reader first.")
            End If
            Dim index As Integer = 0
            Dim sql As String = Regex.Replace(CommandText, "@\w+|\?", Function(m As Match)
                                                                          index += 1
                                                                          Return "@p" & index
                                                                      End Function)
            sql = Regex.Replace(sql, "^\s*SELECT\s+(DISTINCT\s+)?TOP\s+(\d+)\s+(.*)$", "SELECT $1$3 LIMIT $2",
                                RegexOptions.IgnoreCase Or RegexOptions.Singleline)
            Dim run As New SqliteCommand(sql, conn.Inner)
            For i As Integer = 0 To holder.Parameters.Count - 1
                run.Parameters.AddWithValue("@p" & (i + 1), holder.Parameters(i).Value)
            Next
            Return run
        End Function

        Public Shadows Function ExecuteReader() As OleDbDataReader
            Return DirectCast(ExecuteDbDataReader(CommandBehavior.Default), OleDbDataReader)
        End Function

        ''' <summary>
        ''' Reads the whole result at once, so that no reader left open keeps the database file busy.
        ''' </summary>
        Protected Overrides Function ExecuteDbDataReader(behavior As CommandBehavior) As DbDataReader
            ' The behavior argument is ignored, so CloseConnection or SingleRow change nothing,
            ' unlike System.Data.OleDb. Every column is typed Object, so GetFieldType gives Object
            ' for each one.
            Dim table As New DataTable()
            Using run As SqliteCommand = Prepared(), reader As SqliteDataReader = run.ExecuteReader()
                For i As Integer = 0 To reader.FieldCount - 1
                    table.Columns.Add(reader.GetName(i), GetType(Object))
                Next
                While reader.Read()
                    Dim values(reader.FieldCount - 1) As Object
                    reader.GetValues(values)
                    table.Rows.Add(values)
                End While
            End Using
            conn.Reader = New OleDbDataReader(table)
            Return conn.Reader
        End Function

        Public Overrides Function ExecuteNonQuery() As Integer
            Using run As SqliteCommand = Prepared()
                Return run.ExecuteNonQuery()
            End Using
        End Function

        Public Overrides Function ExecuteScalar() As Object
            Using run As SqliteCommand = Prepared()
                Return run.ExecuteScalar()
            End Using
        End Function

        ''' <summary>
        ''' Prepare and Cancel do nothing here, where System.Data.OleDb's command prepares the
        ''' statement at the provider or tries to stop it.
        ''' </summary>
        Public Overrides Sub Prepare()
        End Sub

        Public Overrides Sub Cancel()
        End Sub
    End Class

    ''' <summary>The rows of one result, read whole, handed out as a DataTableReader does.</summary>
    Public Class OleDbDataReader
        Inherits DbDataReader

        Private ReadOnly rows As DataTableReader

        Friend Sub New(table As DataTable)
            rows = table.CreateDataReader()
        End Sub

        Public Overrides ReadOnly Property Depth As Integer
            Get
                Return rows.Depth
            End Get
        End Property

        Public Overrides ReadOnly Property FieldCount As Integer
            Get
                Return rows.FieldCount
            End Get
        End Property

        Public Overrides ReadOnly Property HasRows As Boolean
            Get
                Return rows.HasRows
            End Get
        End Property

        Public Overrides ReadOnly Property IsClosed As Boolean
            Get
                Return rows.IsClosed
            End Get
        End Property

        Public Overrides ReadOnly Property RecordsAffected As Integer
            Get
                Return rows.RecordsAffected
            End Get
        End Property

        Default Public Overrides ReadOnly Property Item(ordinal As Integer) As Object
            Get
                Return rows(ordinal)
            End Get
        End Property

        Default Public Overrides ReadOnly Property Item(name As String) As Object
            Get
                Return rows(name)
            End Get
        End Property

        Public Overrides Function Read() As Boolean
            Return rows.Read()
        End Function

        Public Overrides Function NextResult() As Boolean
            Return rows.NextResult()
        End Function

        Public Overrides Sub Close()
            rows.Close()
        End Sub

        Public Overrides Function GetSchemaTable() As DataTable
            Return rows.GetSchemaTable()
        End Function

        Public Overrides Function GetEnumerator() As IEnumerator
            Return rows.GetEnumerator()
        End Function

        Public Overrides Function GetName(ordinal As Integer) As String
            Return rows.GetName(ordinal)
        End Function

        Public Overrides Function GetOrdinal(name As String) As Integer
            Return rows.GetOrdinal(name)
        End Function

        Public Overrides Function GetDataTypeName(ordinal As Integer) As String
            Return rows.GetDataTypeName(ordinal)
        End Function

        Public Overrides Function GetFieldType(ordinal As Integer) As Type
            Return rows.GetFieldType(ordinal)
        End Function

        Public Overrides Function GetValue(ordinal As Integer) As Object
            Return rows.GetValue(ordinal)
        End Function

        Public Overrides Function GetValues(values() As Object) As Integer
            Return rows.GetValues(values)
        End Function

        Public Overrides Function IsDBNull(ordinal As Integer) As Boolean
            Return rows.IsDBNull(ordinal)
        End Function

        ''' <summary>
        ''' The typed getters convert the stored value with Convert, so a text "1" read by GetInt32
        ''' gives 1. System.Data.OleDb's reader does no conversion and throws InvalidCastException.
        ''' </summary>
        Public Overrides Function GetBoolean(ordinal As Integer) As Boolean
            Return Convert.ToBoolean(rows.GetValue(ordinal))
        End Function

        Public Overrides Function GetByte(ordinal As Integer) As Byte
            Return Convert.ToByte(rows.GetValue(ordinal))
        End Function

        Public Overrides Function GetBytes(ordinal As Integer, dataOffset As Long, buffer() As Byte, bufferOffset As Integer, length As Integer) As Long
            Return rows.GetBytes(ordinal, dataOffset, buffer, bufferOffset, length)
        End Function

        Public Overrides Function GetChar(ordinal As Integer) As Char
            Return Convert.ToChar(rows.GetValue(ordinal))
        End Function

        Public Overrides Function GetChars(ordinal As Integer, dataOffset As Long, buffer() As Char, bufferOffset As Integer, length As Integer) As Long
            Return rows.GetChars(ordinal, dataOffset, buffer, bufferOffset, length)
        End Function

        Public Overrides Function GetDateTime(ordinal As Integer) As Date
            Return Convert.ToDateTime(rows.GetValue(ordinal))
        End Function

        Public Overrides Function GetDecimal(ordinal As Integer) As Decimal
            Return Convert.ToDecimal(rows.GetValue(ordinal))
        End Function

        Public Overrides Function GetDouble(ordinal As Integer) As Double
            Return Convert.ToDouble(rows.GetValue(ordinal))
        End Function

        Public Overrides Function GetFloat(ordinal As Integer) As Single
            Return Convert.ToSingle(rows.GetValue(ordinal))
        End Function

        Public Overrides Function GetGuid(ordinal As Integer) As Guid
            Return rows.GetGuid(ordinal)
        End Function

        Public Overrides Function GetInt16(ordinal As Integer) As Short
            Return Convert.ToInt16(rows.GetValue(ordinal))
        End Function

        Public Overrides Function GetInt32(ordinal As Integer) As Integer
            Return Convert.ToInt32(rows.GetValue(ordinal))
        End Function

        Public Overrides Function GetInt64(ordinal As Integer) As Long
            Return Convert.ToInt64(rows.GetValue(ordinal))
        End Function

        Public Overrides Function GetString(ordinal As Integer) As String
            Return Convert.ToString(rows.GetValue(ordinal))
        End Function
    End Class

    ''' <summary>
    ''' Has only DbDataAdapter's own members: no constructor takes a SELECT command or text, unlike
    ''' System.Data.OleDb's adapter.
    ''' </summary>
    Public Class OleDbDataAdapter
        Inherits DbDataAdapter
    End Class

    ''' <summary>What SqlDataSource asks DbProviderFactories for; registered in Web.config.</summary>
    Public NotInheritable Class OleDbFactory
        Inherits DbProviderFactory

        Public Shared ReadOnly Instance As New OleDbFactory()

        Public Overrides Function CreateConnection() As DbConnection
            Return New OleDbConnection()
        End Function

        Public Overrides Function CreateCommand() As DbCommand
            Return New OleDbCommand()
        End Function

        ''' <summary>
        ''' Gives a SqliteParameter where System.Data.OleDb's factory gives an OleDbParameter.
        ''' </summary>
        Public Overrides Function CreateParameter() As DbParameter
            Return New SqliteParameter()
        End Function

        Public Overrides Function CreateDataAdapter() As DbDataAdapter
            Return New OleDbDataAdapter()
        End Function
    End Class

End Namespace
