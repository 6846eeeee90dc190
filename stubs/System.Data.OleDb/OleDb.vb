' Stand-in for System.Data.OleDb and the SQL Server provider behind it (neither is here: Mono's
' OleDb throws on construction). Only the members the page and the portal's classes call, handing
' the work on to SQLite through Mono.Data.Sqlite. The connection string's Data Source names the
' SQLite file; its Provider part is left out. SQLite takes the portal's SQL as it is: [bracketed]
' table names and positional ? parameters.
Imports Mono.Data.Sqlite

Namespace System.Data.OleDb

    Public Class OleDbConnection
        Implements IDisposable

        Friend Connection As SqliteConnection

        Public Sub New(ByVal connectionString As String)
            Connection = New SqliteConnection(Text.RegularExpressions.Regex.Replace(connectionString, "Provider=[^;]*;", ""))
        End Sub

        Public Sub Open()
            Connection.Open()
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
            Connection.Dispose()
        End Sub

    End Class

    Public Class OleDbCommand
        Implements IDisposable

        Friend Command As SqliteCommand
        Public Parameters As OleDbParameterCollection

        Public Sub New(ByVal sql As String, ByVal connection As OleDbConnection)
            Command = New SqliteCommand(sql, connection.Connection)
            Parameters = New OleDbParameterCollection(Command)
        End Sub

        Public Function ExecuteReader() As OleDbDataReader
            Return New OleDbDataReader(Command.ExecuteReader())
        End Function

        Public Sub Dispose() Implements IDisposable.Dispose
            Command.Dispose()
        End Sub

    End Class

    Public Class OleDbParameterCollection

        Private Command As SqliteCommand

        Friend Sub New(ByVal command As SqliteCommand)
            Me.Command = command
        End Sub

        ' As with OleDb, parameters are bound by position and the name is not used.
        Public Sub AddWithValue(ByVal parameterName As String, ByVal value As Object)
            Dim Parameter As New SqliteParameter
            Parameter.Value = value
            Command.Parameters.Add(Parameter)
        End Sub

    End Class

    Public Class OleDbDataReader
        Implements IDisposable

        Private Reader As SqliteDataReader

        Friend Sub New(ByVal reader As SqliteDataReader)
            Me.Reader = reader
        End Sub

        Public ReadOnly Property HasRows As Boolean
            Get
                Return Reader.HasRows
            End Get
        End Property

        Default Public ReadOnly Property Item(ByVal name As String) As Object
            Get
                Return Reader(name)
            End Get
        End Property

        Public Function Read() As Boolean
            Return Reader.Read()
        End Function

        Public Sub Dispose() Implements IDisposable.Dispose
            Reader.Dispose()
        End Sub

    End Class

    Public Class OleDbDataAdapter
        Implements IDisposable

        Private Adapter As SqliteDataAdapter

        Public Sub New(ByVal command As OleDbCommand)
            Adapter = New SqliteDataAdapter(command.Command)
        End Sub

        Public Function Fill(ByVal dataTable As DataTable) As Integer
            Return Adapter.Fill(dataTable)
        End Function

        Public Sub Dispose() Implements IDisposable.Dispose
            Adapter.Dispose()
        End Sub

    End Class

End Namespace
