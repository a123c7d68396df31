' Stand-in for SQL Server Compact's System.Data.SqlServerCe, which is a Windows-native engine that
' no registry here serves. It keeps the members that JallaVo calls and hands the work to SQLite
' through Mono.Data.Sqlite: the .sdf files are SQLite databases and the program's SQL runs as it is.
Imports System.Data.Common
Imports Mono.Data.Sqlite

''' <summary>
''' A connection to one .sdf file. It ends the commands and readers made on it when it closes,
''' so SQLite commits what they wrote.
''' </summary>
Public Class SqlCeConnection
    Implements IDisposable

    Friend ReadOnly Inner As SqliteConnection
    Friend ReadOnly Opened As New List(Of IDisposable)

    Shared Sub New()
        SqliteFunction.RegisterFunction(GetType(NewIdFunction))
    End Sub

    ''' <summary>
    ''' Takes "Data Source=path;" with the path written with "\", as SQL Server Compact does, and
    ''' refuses a file that is not there, as SQL Server Compact does.
    ''' </summary>
    Public Sub New(ByVal connectionString As String)
        Dim builder As New DbConnectionStringBuilder()
        builder.ConnectionString = connectionString
        Dim source As String = CStr(builder("Data Source")).Replace("\", "/")
        Inner = New SqliteConnection("Data Source=" & source & ";FailIfMissing=True")
    End Sub

    Public Sub Open()
        Inner.Open()
    End Sub

    Public Sub Close()
        For Each item As IDisposable In Opened
            item.Dispose()
        Next
        Opened.Clear()
        Inner.Close()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Close()
    End Sub
End Class

Public Class SqlCeCommand
    Implements IDisposable

    Private ReadOnly Inner As SqliteCommand
    Private ReadOnly Connection As SqlCeConnection
    Public ReadOnly Property Parameters As SqlCeParameterCollection

    Public Sub New(ByVal commandText As String, ByVal connection As SqlCeConnection)
        Me.Connection = connection
        Inner = New SqliteCommand(commandText, connection.Inner)
        Parameters = New SqlCeParameterCollection(Inner)
        connection.Opened.Add(Me)
    End Sub

    Public Function ExecuteReader() As SqlCeDataReader
        Dim reader As New SqlCeDataReader(Inner.ExecuteReader())
        Connection.Opened.Insert(0, reader)
        Return reader
    End Function

    Public Function ExecuteScalar() As Object
        Return Inner.ExecuteScalar()
    End Function

    Public Function ExecuteNonQuery() As Integer
        Return Inner.ExecuteNonQuery()
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        Inner.Dispose()
    End Sub
End Class

Public Class SqlCeParameterCollection
    Private ReadOnly Command As SqliteCommand

    Friend Sub New(ByVal command As SqliteCommand)
        Me.Command = command
    End Sub

    Public Function AddWithValue(ByVal parameterName As String, ByVal value As Object) As DbParameter
        Return Command.Parameters.AddWithValue(parameterName, value)
    End Function
End Class

Public Class SqlCeDataReader
    Implements IDisposable

    Private ReadOnly Inner As SqliteDataReader

    Friend Sub New(ByVal reader As SqliteDataReader)
        Inner = reader
    End Sub

    Public Function Read() As Boolean
        Return Inner.Read()
    End Function

    Default Public ReadOnly Property Item(ByVal name As String) As Object
        Get
            Return Inner(name)
        End Get
    End Property

    Public Sub Dispose() Implements IDisposable.Dispose
        Inner.Dispose()
    End Sub
End Class

''' <summary>
''' NEWID() for SQLite: a new random GUID for each call, which the program orders by to pick a
''' random row.
''' </summary>
<SqliteFunction(Name:="NEWID", Arguments:=0, FuncType:=FunctionType.Scalar)>
Friend Class NewIdFunction
    Inherits SqliteFunction

    Public Overrides Function Invoke(ByVal args() As Object) As Object
        Return Guid.NewGuid().ToString()
    End Function
End Class
