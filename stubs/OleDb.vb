' Stand-in for OLE DB and the Access engine, which Mono does not have: compiled into the program
' off Windows only (see README). Here Xevra.mdb is an SQLite file, and the SQL that DBF builds is
' handed on to SQLite through Mono.Data.Sqlite as it is written.
Imports Mono.Data.Sqlite

Namespace Global.System.Data.OleDb

    Public Class OleDbConnection
        Implements IDisposable

        Private ReadOnly _archivo As String

        Public Sub New(ByVal connectionString As String)
            Dim builder As New Common.DbConnectionStringBuilder()
            builder.ConnectionString = connectionString
            _archivo = CStr(builder("Data Source")).Replace("\"c, IO.Path.DirectorySeparatorChar)
        End Sub

        Public Function CreateCommand() As OleDbCommand
            Return New OleDbCommand(Me)
        End Function

        ' Opens the database file; like Access, a file that is not there is an error.
        Friend Function OpenSqlite() As SqliteConnection
            If Not IO.File.Exists(_archivo) Then
                Throw New IO.FileNotFoundException("Could not find file '" & _archivo & "'.", _archivo)
            End If
            Dim builder As New SqliteConnectionStringBuilder()
            builder.DataSource = _archivo
            builder.FailIfMissing = True
            Dim connection As New SqliteConnection(builder.ConnectionString)
            connection.Open()
            Return connection
        End Function

        Public Sub Dispose() Implements IDisposable.Dispose
        End Sub

    End Class

    Public Class OleDbCommand

        Friend ReadOnly Connection As OleDbConnection

        Public Property CommandText As String

        Friend Sub New(ByVal connection As OleDbConnection)
            Me.Connection = connection
        End Sub

    End Class

    Public Class OleDbDataAdapter

        Private ReadOnly _command As OleDbCommand

        Public Sub New(ByVal selectCommand As OleDbCommand)
            _command = selectCommand
        End Sub

        Public Function Fill(ByVal dataTable As DataTable) As Integer
            Using connection As SqliteConnection = _command.Connection.OpenSqlite()
                Using command As New SqliteCommand(_command.CommandText, connection)
                    Using adapter As New SqliteDataAdapter(command)
                        Return adapter.Fill(dataTable)
                    End Using
                End Using
            End Using
        End Function

    End Class

End Namespace
