Imports System.Data.SqlClient

''' <summary>
''' Connection to the destination database on SQL Server, with at most one transaction open on it.
''' </summary>
Public Class DataAccess

    Dim _connection As SqlConnection
    Dim _transaction As SqlTransaction

    Sub New(ByVal connectionString As String)
        _connection = New SqlConnection(connectionString)
    End Sub

    Public ReadOnly Property Connection() As SqlConnection
        Get
            Return _connection
        End Get
    End Property

    Public Sub OpenConection()
        _connection.Open()
    End Sub

    Public Sub CloseConection()
        _transaction = Nothing
        _connection.Close()
    End Sub

    Public Sub BeginTransaction()
        _transaction = _connection.BeginTransaction()
    End Sub

    Public Sub CommitTransaction()
        _transaction.Commit()
        _transaction = Nothing
    End Sub

    Public Sub RollbackTransaction()
        _transaction.Rollback()
        _transaction = Nothing
    End Sub

    'Ejecuta una sentencia; los valores van como parámetros @p0, @p1, ...
    Public Function Execute(ByVal consulta As String, ByVal ParamArray valores() As Object) As Integer
        Dim cmd As New SqlCommand(consulta, _connection, _transaction)
        For i As Integer = 0 To valores.Length - 1
            cmd.Parameters.AddWithValue("@p" & i, valores(i))
        Next
        Return cmd.ExecuteNonQuery()
    End Function

    Public Function GetDataTable(ByVal consulta As String) As DataTable
        Dim dt As New DataTable
        Dim da As New SqlDataAdapter(New SqlCommand(consulta, _connection, _transaction))
        da.Fill(dt)
        Return dt
    End Function

End Class
