' Stand-in for the Access OLE DB provider, which Mono lacks: the System.Data.OleDb members that the
' pages call, handed on to SQLite through Mono.Data.Sqlite. A reader takes its rows at once and
' releases the statement, so a page that leaves it open does not lock out the writes that follow,
' as Access allowed.
Namespace Global.System.Data.OleDb

    Public Class OleDbConnection
        Implements IDisposable

        Friend ReadOnly Inner As Global.Mono.Data.Sqlite.SqliteConnection
        Friend ReadOnly Commands As New List(Of Global.Mono.Data.Sqlite.SqliteCommand)

        Public Sub New(connectionString As String)
            Inner = New Global.Mono.Data.Sqlite.SqliteConnection(connectionString)
        End Sub

        Public Sub Open()
            Inner.Open()
        End Sub

        ' OLE DB releases a closed connection whatever commands were made on it, while SQLite keeps
        ' the file open until their statements end, so they are ended first.
        Public Sub Close()
            Commands.ForEach(Sub(command) command.Dispose())
            Commands.Clear()
            Inner.Close()
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
            Inner.Dispose()
        End Sub
    End Class

    Public Class OleDbCommand
        Implements IDisposable

        Friend ReadOnly Inner As Global.Mono.Data.Sqlite.SqliteCommand

        Public Sub New(commandText As String, connection As OleDbConnection)
            Inner = New Global.Mono.Data.Sqlite.SqliteCommand(commandText, connection.Inner)
            connection.Commands.Add(Inner)
        End Sub

        Public Property CommandType As CommandType
            Get
                Return Inner.CommandType
            End Get
            Set(value As CommandType)
                Inner.CommandType = value
            End Set
        End Property

        Public ReadOnly Property Parameters As Global.Mono.Data.Sqlite.SqliteParameterCollection
            Get
                Return Inner.Parameters
            End Get
        End Property

        Public Function ExecuteNonQuery() As Integer
            Return Inner.ExecuteNonQuery()
        End Function

        Public Function ExecuteReader() As OleDbDataReader
            Using reader = Inner.ExecuteReader()
                Return New OleDbDataReader(reader)
            End Using
        End Function

        Public Sub Dispose() Implements IDisposable.Dispose
            Inner.Dispose()
        End Sub
    End Class

    Public Class OleDbDataReader
        Private ReadOnly Names As New List(Of String)
        Private ReadOnly Rows As New List(Of Object())
        Private Row As Integer = -1

        Friend Sub New(reader As IDataReader)
            For i = 0 To reader.FieldCount - 1
                Names.Add(reader.GetName(i))
            Next
            While reader.Read()
                Dim values(reader.FieldCount - 1) As Object
                reader.GetValues(values)
                Rows.Add(values)
            End While
        End Sub

        Public ReadOnly Property HasRows As Boolean
            Get
                Return Rows.Count > 0
            End Get
        End Property

        Public Function Read() As Boolean
            Row += 1
            Return Row < Rows.Count
        End Function

        Default Public ReadOnly Property Item(name As String) As Object
            Get
                Return Rows(Row)(Names.FindIndex(Function(n) String.Equals(n, name, StringComparison.OrdinalIgnoreCase)))
            End Get
        End Property

        ' The rows were taken when the reader was made: nothing is left open.
        Public Sub Close()
        End Sub
    End Class

    Public Class OleDbDataAdapter
        Private ReadOnly SelectCommand As OleDbCommand

        Public Sub New(selectCommand As OleDbCommand)
            Me.SelectCommand = selectCommand
        End Sub

        Public Function Fill(dataTable As DataTable) As Integer
            Return New Global.Mono.Data.Sqlite.SqliteDataAdapter(SelectCommand.Inner).Fill(dataTable)
        End Function
    End Class

End Namespace
