' Stand-in for SQL Server, which cannot run here: compiled into the program off Windows only (see
' README). Data Source names a folder (.\SQLEXPRESS is ./SQLEXPRESS) and Initial Catalog a
' database in it, kept as <folder>/<catalog>.db; the SQL is handed on to SQLite through
' Mono.Data.Sqlite. It has no logins: User Id and Password are not checked.
Imports Mono.Data.Sqlite

Namespace Global.System.Data.SqlClient

    Public Class SqlConnection

        Private ReadOnly _archivo As String
        Private ReadOnly _catalogo As String
        Private _sqlite As SqliteConnection

        Public Sub New(ByVal connectionString As String)
            Dim builder As New Common.DbConnectionStringBuilder()
            builder.ConnectionString = connectionString
            Dim carpeta As String = CStr(builder("Data Source")).Replace("\"c, IO.Path.DirectorySeparatorChar)
            _catalogo = CStr(builder("Initial Catalog"))
            _archivo = IO.Path.Combine(carpeta, _catalogo & ".db")
        End Sub

        Public ReadOnly Property State As ConnectionState
            Get
                If _sqlite Is Nothing Then Return ConnectionState.Closed
                Return _sqlite.State
            End Get
        End Property

        ' Like SQL Server, a database that is not there is refused; no empty file is made.
        Public Sub Open()
            If Not IO.File.Exists(_archivo) Then
                Throw New InvalidOperationException("Cannot open database """ & _catalogo & """: " & _archivo & " does not exist.")
            End If
            Dim builder As New SqliteConnectionStringBuilder()
            builder.DataSource = _archivo
            builder.FailIfMissing = True
            _sqlite = New SqliteConnection(builder.ConnectionString)
            _sqlite.Open()
        End Sub

        ' Closing with a transaction still open rolls it back.
        Public Sub Close()
            If _sqlite Is Nothing Then Return
            _sqlite.Dispose()
            _sqlite = Nothing
        End Sub

        Public Function BeginTransaction() As SqlTransaction
            Return New SqlTransaction(_sqlite.BeginTransaction())
        End Function

        Friend Function CreateSqliteCommand(ByVal commandText As String, ByVal transaction As SqlTransaction) As SqliteCommand
            Dim command As New SqliteCommand(commandText, _sqlite)
            If transaction IsNot Nothing Then command.Transaction = transaction.Sqlite
            Return command
        End Function

    End Class

    Public Class SqlTransaction

        Friend ReadOnly Sqlite As SqliteTransaction

        Friend Sub New(ByVal transaction As SqliteTransaction)
            Sqlite = transaction
        End Sub

        Public Sub Commit()
            Sqlite.Commit()
        End Sub

        Public Sub Rollback()
            Sqlite.Rollback()
        End Sub

    End Class

    Public Class SqlCommand

        Friend ReadOnly Sqlite As SqliteCommand

        Public Sub New(ByVal cmdText As String, ByVal connection As SqlConnection, ByVal transaction As SqlTransaction)
            Sqlite = connection.CreateSqliteCommand(cmdText, transaction)
        End Sub

        Public ReadOnly Property Parameters As SqliteParameterCollection
            Get
                Return Sqlite.Parameters
            End Get
        End Property

        Public Function ExecuteNonQuery() As Integer
            Return Sqlite.ExecuteNonQuery()
        End Function

    End Class

    Public Class SqlDataAdapter

        Private ReadOnly _command As SqlCommand

        Public Sub New(ByVal selectCommand As SqlCommand)
            _command = selectCommand
        End Sub

        Public Function Fill(ByVal dataTable As DataTable) As Integer
            Using adapter As New SqliteDataAdapter(_command.Sqlite)
                Return adapter.Fill(dataTable)
            End Using
        End Function

    End Class

End Namespace
