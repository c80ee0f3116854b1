' Stand-in for the Access engine behind System.Data.OleDb (Mono's OleDb provider throws). It holds
' only the OleDb types and members AutoFabPanel (006) uses, in their own namespace, and is compiled
' into AutoFabPanel, so its types win over System.Data's. Each hands on to Mono.Data.Sqlite (Mono's
' GAC): the "Access database" is an SQLite file, made from the schema 006 ships (DBB/autopanel.sql).
' "?" parameters bind by position, as OLE DB binds them; the parameter names are not used.
Imports System.Collections
Imports System.Collections.Generic
Imports System.Data.Common
Imports System.IO
Imports Mono.Data.Sqlite

Namespace Global.System.Data.OleDb

    ''' <summary>Provider, Data Source and the other keys; ToString gives the connection string.</summary>
    Public NotInheritable Class OleDbConnectionStringBuilder
        Inherits DbConnectionStringBuilder

        Public Property Provider As String
            Get
                Return If(ContainsKey("Provider"), CStr(Me("Provider")), "")
            End Get
            Set(value As String)
                Me("Provider") = value
            End Set
        End Property

        Public Property DataSource As String
            Get
                Return If(ContainsKey("Data Source"), CStr(Me("Data Source")), "")
            End Get
            Set(value As String)
                Me("Data Source") = value
            End Set
        End Property

        Public Property PersistSecurityInfo As Boolean
            Get
                Return ContainsKey("Persist Security Info") AndAlso CBool(Me("Persist Security Info"))
            End Get
            Set(value As Boolean)
                Me("Persist Security Info") = value
            End Set
        End Property
    End Class

    ''' <summary>
    ''' A connection to the database file named by Data Source (the provider, user and password
    ''' keys are not used). Opening a missing file fails, as with Access. Dispose only closes it, so
    ''' the same object can be opened again, as 006 does.
    ''' </summary>
    Public NotInheritable Class OleDbConnection
        Implements IDisposable

        Private _cn As SqliteConnection

        Public Sub New()
        End Sub

        Public Sub New(connectionString As String)
            Me.ConnectionString = connectionString
        End Sub

        Public Property ConnectionString As String = ""

        Public ReadOnly Property State As ConnectionState
            Get
                Return If(_cn Is Nothing, ConnectionState.Closed, _cn.State)
            End Get
        End Property

        Public ReadOnly Property DataSource As String
            Get
                Dim csb As New OleDbConnectionStringBuilder()
                csb.ConnectionString = ConnectionString
                ' The code builds its paths with "\"; the file system here uses "/".
                Return csb.DataSource.Replace("\"c, Path.DirectorySeparatorChar)
            End Get
        End Property

        Public Sub Open()
            If State = ConnectionState.Open Then Throw New InvalidOperationException("The connection is already open.")
            Dim sfile As String = DataSource
            ' A missing file raises FileNotFoundException here, where the Access provider raises
            ' an OleDbException.
            If Not File.Exists(sfile) Then Throw New FileNotFoundException("Could not find file '" & sfile & "'.", sfile)
            _cn = New SqliteConnection("Data Source=" & sfile & ";Version=3;FailIfMissing=True")
            _cn.Open()
        End Sub

        Public Sub Close()
            If _cn IsNot Nothing Then
                _cn.Close()
                _cn.Dispose()
                _cn = Nothing
            End If
        End Sub

        Public Function BeginTransaction() As OleDbTransaction
            Return New OleDbTransaction(Me, Inner.BeginTransaction())
        End Function

        Friend ReadOnly Property Inner As SqliteConnection
            Get
                If _cn Is Nothing Then Throw New InvalidOperationException("The connection is not open.")
                Return _cn
            End Get
        End Property

        Public Sub Dispose() Implements IDisposable.Dispose
            Close()
        End Sub
    End Class

    Public NotInheritable Class OleDbTransaction
        Implements IDisposable

        Private ReadOnly _tr As SqliteTransaction

        Friend Sub New(connection As OleDbConnection, tr As SqliteTransaction)
            Me.Connection = connection
            _tr = tr
        End Sub

        Public ReadOnly Property Connection As OleDbConnection

        Friend ReadOnly Property Inner As SqliteTransaction
            Get
                Return _tr
            End Get
        End Property

        Public Sub Commit()
            _tr.Commit()
        End Sub

        Public Sub Rollback()
            _tr.Rollback()
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
            _tr.Dispose()
        End Sub
    End Class

    Public NotInheritable Class OleDbParameter
        Public Sub New(name As String, value As Object)
            ParameterName = name
            Me.Value = value
        End Sub

        Public Property ParameterName As String
        Public Property Value As Object
    End Class

    ''' <summary>The command's parameters, bound to the "?" markers in the order they were added.</summary>
    Public NotInheritable Class OleDbParameterCollection
        Implements IEnumerable

        Private ReadOnly _items As New List(Of OleDbParameter)

        Public Function AddWithValue(parameterName As String, value As Object) As OleDbParameter
            Dim p As New OleDbParameter(parameterName, value)
            _items.Add(p)
            Return p
        End Function

        Public Sub Clear()
            _items.Clear()
        End Sub

        Public ReadOnly Property Count As Integer
            Get
                Return _items.Count
            End Get
        End Property

        Default Public ReadOnly Property Item(index As Integer) As OleDbParameter
            Get
                Return _items(index)
            End Get
        End Property

        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Return _items.GetEnumerator()
        End Function
    End Class

    Public NotInheritable Class OleDbCommand
        Implements IDisposable

        Public Sub New()
        End Sub

        Public Sub New(cmdText As String, connection As OleDbConnection)
            CommandText = cmdText
            Me.Connection = connection
        End Sub

        Public Property CommandText As String = ""
        Public Property Connection As OleDbConnection
        Public Property Transaction As OleDbTransaction
        Public ReadOnly Property Parameters As New OleDbParameterCollection

        Private Function Build() As SqliteCommand
            If Connection Is Nothing Then Throw New InvalidOperationException("ExecuteReader: Connection property has not been initialized.")
            Dim cmd As SqliteCommand = Connection.Inner.CreateCommand()
            cmd.CommandText = CommandText
            ' A command that leaves Transaction unset is not checked against a pending transaction
            ' on its connection; the OleDb provider throws InvalidOperationException in that case.
            If Transaction IsNot Nothing Then cmd.Transaction = Transaction.Inner
            For Each p As OleDbParameter In Parameters
                ' Nothing goes to SQLite as NULL, whereas with the OleDb provider a parameter
                ' whose Value is Nothing counts as not supplied and the command fails.
                cmd.Parameters.Add(New SqliteParameter() With {.Value = If(p.Value, DBNull.Value)})
            Next
            Return cmd
        End Function

        Public Function ExecuteReader() As OleDbDataReader
            Dim cmd As SqliteCommand = Build()
            Return New OleDbDataReader(cmd, cmd.ExecuteReader())
        End Function

        Public Function ExecuteNonQuery() As Integer
            Using cmd As SqliteCommand = Build()
                ' SQLite runs every statement in the text, so a script of many statements works
                ' here; the Access engine takes only one statement per command.
                Return cmd.ExecuteNonQuery()
            End Using
        End Function

        ''' <summary>
        ''' Nothing is released here, because each Execute call makes its own SQLite command, which
        ''' ExecuteNonQuery disposes and the reader disposes on Close.
        ''' </summary>
        Public Sub Dispose() Implements IDisposable.Dispose
        End Sub
    End Class

    ''' <summary>The rows of a query, also as IDataReader; hands each call on to SQLite's reader.</summary>
    Public NotInheritable Class OleDbDataReader
        Inherits DbDataReader

        Private ReadOnly _cmd As SqliteCommand
        Private ReadOnly _rd As SqliteDataReader

        Friend Sub New(cmd As SqliteCommand, rd As SqliteDataReader)
            _cmd = cmd
            _rd = rd
        End Sub

        Public Overrides Sub Close()
            _rd.Close()
            _cmd.Dispose()
        End Sub

        Protected Overrides Sub Dispose(disposing As Boolean)
            If disposing AndAlso Not _rd.IsClosed Then Close()
            MyBase.Dispose(disposing)
        End Sub

        Public Overrides Function Read() As Boolean
            Return _rd.Read()
        End Function

        Public Overrides Function NextResult() As Boolean
            Return _rd.NextResult()
        End Function

        Default Public Overrides ReadOnly Property Item(ordinal As Integer) As Object
            Get
                Return _rd.GetValue(ordinal)
            End Get
        End Property

        Default Public Overrides ReadOnly Property Item(name As String) As Object
            Get
                Return _rd.GetValue(_rd.GetOrdinal(name))
            End Get
        End Property

        Public Overrides ReadOnly Property Depth As Integer
            Get
                Return _rd.Depth
            End Get
        End Property

        Public Overrides ReadOnly Property FieldCount As Integer
            Get
                Return _rd.FieldCount
            End Get
        End Property

        Public Overrides ReadOnly Property HasRows As Boolean
            Get
                Return _rd.HasRows
            End Get
        End Property

        Public Overrides ReadOnly Property IsClosed As Boolean
            Get
                Return _rd.IsClosed
            End Get
        End Property

        Public Overrides ReadOnly Property RecordsAffected As Integer
            Get
                Return _rd.RecordsAffected
            End Get
        End Property

        Public Overrides Function GetBoolean(ordinal As Integer) As Boolean
            Return _rd.GetBoolean(ordinal)
        End Function

        Public Overrides Function GetByte(ordinal As Integer) As Byte
            Return _rd.GetByte(ordinal)
        End Function

        Public Overrides Function GetBytes(ordinal As Integer, dataOffset As Long, buffer() As Byte, bufferOffset As Integer, length As Integer) As Long
            Return _rd.GetBytes(ordinal, dataOffset, buffer, bufferOffset, length)
        End Function

        Public Overrides Function GetChar(ordinal As Integer) As Char
            Return _rd.GetChar(ordinal)
        End Function

        Public Overrides Function GetChars(ordinal As Integer, dataOffset As Long, buffer() As Char, bufferOffset As Integer, length As Integer) As Long
            Return _rd.GetChars(ordinal, dataOffset, buffer, bufferOffset, length)
        End Function

        Public Overrides Function GetDataTypeName(ordinal As Integer) As String
            Return _rd.GetDataTypeName(ordinal)
        End Function

        Public Overrides Function GetDateTime(ordinal As Integer) As Date
            Return _rd.GetDateTime(ordinal)
        End Function

        Public Overrides Function GetDecimal(ordinal As Integer) As Decimal
            Return _rd.GetDecimal(ordinal)
        End Function

        Public Overrides Function GetDouble(ordinal As Integer) As Double
            Return _rd.GetDouble(ordinal)
        End Function

        Public Overrides Function GetEnumerator() As IEnumerator
            Return New DbEnumerator(Me, False)
        End Function

        Public Overrides Function GetFieldType(ordinal As Integer) As Type
            Return _rd.GetFieldType(ordinal)
        End Function

        Public Overrides Function GetFloat(ordinal As Integer) As Single
            Return _rd.GetFloat(ordinal)
        End Function

        Public Overrides Function GetGuid(ordinal As Integer) As Guid
            Return _rd.GetGuid(ordinal)
        End Function

        Public Overrides Function GetInt16(ordinal As Integer) As Short
            Return _rd.GetInt16(ordinal)
        End Function

        Public Overrides Function GetInt32(ordinal As Integer) As Integer
            Return _rd.GetInt32(ordinal)
        End Function

        Public Overrides Function GetInt64(ordinal As Integer) As Long
            Return _rd.GetInt64(ordinal)
        End Function

        Public Overrides Function GetName(ordinal As Integer) As String
            Return _rd.GetName(ordinal)
        End Function

        Public Overrides Function GetOrdinal(name As String) As Integer
            Return _rd.GetOrdinal(name)
        End Function

        Public Overrides Function GetSchemaTable() As DataTable
            Return _rd.GetSchemaTable()
        End Function

        Public Overrides Function GetString(ordinal As Integer) As String
            Return _rd.GetString(ordinal)
        End Function

        Public Overrides Function GetValue(ordinal As Integer) As Object
            Return _rd.GetValue(ordinal)
        End Function

        Public Overrides Function GetValues(values() As Object) As Integer
            Return _rd.GetValues(values)
        End Function

        Public Overrides Function IsDBNull(ordinal As Integer) As Boolean
            Return _rd.IsDBNull(ordinal)
        End Function
    End Class

End Namespace
