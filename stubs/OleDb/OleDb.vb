' Stand-in for System.Data.OleDb and the Jet database: Mono does not implement OleDb and no Jet
' engine exists here. Compiled into the program, these classes take the place of Mono's and hand
' the work on to SQLite (Mono.Data.Sqlite). The Data Source of the connection string is the
' database file; SQLite has no Jet password, so the password is ignored.
Imports Mono.Data.Sqlite

Namespace Global.System.Data.OleDb

    Public Class OleDbConnection
        Implements IDisposable

        Friend Inner As SqliteConnection
        Public Property ConnectionString As String

        Public ReadOnly Property State As ConnectionState
            Get
                Return If(Inner Is Nothing, ConnectionState.Closed, Inner.State)
            End Get
        End Property

        Public Sub Open()
            Dim builder As New Common.DbConnectionStringBuilder With {.ConnectionString = ConnectionString}
            Dim path As String = CStr(builder("Data Source")).Replace("\"c, IO.Path.DirectorySeparatorChar)
            Dim isNew As Boolean = Not IO.File.Exists(path)
            Inner = New SqliteConnection("Data Source=" & path)
            Inner.Open()
            If isNew Then
                ' A missing database is made from the schema script shipped beside it.
                Using cmd As New SqliteCommand(IO.File.ReadAllText(IO.Path.ChangeExtension(path, ".sql")), Inner)
                    cmd.ExecuteNonQuery()
                End Using
            End If
        End Sub

        Public Function BeginTransaction() As OleDbTransaction
            Return New OleDbTransaction With {.Inner = Inner.BeginTransaction()}
        End Function

        Public Sub Close()
            Inner.Close()
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
            If Inner IsNot Nothing Then Inner.Dispose()
        End Sub
    End Class

    Public Class OleDbTransaction
        Implements IDisposable

        Friend Inner As SqliteTransaction

        Public Sub Commit()
            Inner.Commit()
        End Sub

        Public Sub Rollback()
            Inner.Rollback()
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
            Inner.Dispose()
        End Sub
    End Class

    Public Class OleDbCommand
        Implements IDisposable

        Public Property Connection As OleDbConnection
        Public Property CommandText As String
        Public Property Transaction As OleDbTransaction

        Public Sub New()
        End Sub

        Public Sub New(ByVal sql As String, ByVal conn As OleDbConnection)
            CommandText = sql
            Connection = conn
        End Sub

        ''' <summary>
        ''' A SQLite command for this text; Jet's @@Identity is SQLite's last_insert_rowid().
        ''' </summary>
        Friend Function CreateInner() As SqliteCommand
            Dim sql As String = Text.RegularExpressions.Regex.Replace(CommandText, "@@Identity", "last_insert_rowid()", Text.RegularExpressions.RegexOptions.IgnoreCase)
            Dim cmd As New SqliteCommand(sql, Connection.Inner)
            If Transaction IsNot Nothing Then cmd.Transaction = Transaction.Inner
            Return cmd
        End Function

        Public Function ExecuteScalar() As Object
            Using cmd As SqliteCommand = CreateInner()
                Return cmd.ExecuteScalar()
            End Using
        End Function

        Public Function ExecuteNonQuery() As Integer
            Using cmd As SqliteCommand = CreateInner()
                Return cmd.ExecuteNonQuery()
            End Using
        End Function

        ''' <summary>
        ''' The reader owns its SQLite command and disposes it when closed.
        ''' </summary>
        Public Function ExecuteReader() As OleDbDataReader
            Dim cmd As SqliteCommand = CreateInner()
            Return New OleDbDataReader With {.Command = cmd, .Inner = cmd.ExecuteReader()}
        End Function

        Public Sub Dispose() Implements IDisposable.Dispose
        End Sub
    End Class

    Public Class OleDbDataReader
        Friend Command As SqliteCommand
        Friend Inner As SqliteDataReader

        Default Public ReadOnly Property Item(ByVal i As Integer) As Object
            Get
                Return Inner(i)
            End Get
        End Property

        Default Public ReadOnly Property Item(ByVal name As String) As Object
            Get
                Return Inner(name)
            End Get
        End Property

        Public Function Read() As Boolean
            Return Inner.Read()
        End Function

        Public Sub Close()
            Inner.Close()
            Command.Dispose()
        End Sub
    End Class

    Public Class OleDbDataAdapter
        Implements IDisposable

        Private ReadOnly _command As OleDbCommand

        Public Sub New(ByVal cmd As OleDbCommand)
            _command = cmd
        End Sub

        Public Function Fill(ByVal dt As DataTable) As Integer
            Using cmd As SqliteCommand = _command.CreateInner(), da As New SqliteDataAdapter(cmd)
                Return da.Fill(dt)
            End Using
        End Function

        Public Sub Dispose() Implements IDisposable.Dispose
        End Sub
    End Class

End Namespace
