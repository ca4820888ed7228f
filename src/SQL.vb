Imports System.Data.Odbc
Public Class SQL

    Protected _connectionString As String 'Cadena de conexión

    Dim _pgb As ProgressBar 'Barra de progreso

    Sub New(ByVal connectionString As String, pgb As ProgressBar)
        _connectionString = connectionString
        _pgb = pgb
    End Sub

    'Genera un datatable con el nombre indicado
    Function GetDataTable(ByVal consulta As String, ByVal tableName As String) As DataTable
        Dim dt As DataTable = GetDataTable(consulta)
        If dt IsNot Nothing Then
            dt.TableName = tableName
        End If
        Return dt
    End Function

    'Genera un datatable a partir de una tabla
    Public Function GetDataTable(ByVal consulta As String) As DataTable
        Dim da As New DataAccess(_connectionString)
        Try
            da.OpenConection()

            Return GetDataTable(da, consulta)
        Catch
            Throw

        Finally
            da.CloseConection()
        End Try
    End Function

    ''' <summary>
    ''' Opens the connection only if it is closed and closes only what it opened, so a caller's open
    ''' connection stays open.
    ''' </summary>
    Public Function GetDataTable(ByVal da As DataAccess, consulta As String) As DataTable
        Dim lClosed As Boolean
        Try
            lClosed = da.Connection.State <> ConnectionState.Open

            If lClosed Then
                da.OpenConection()
            End If

            Return da.GetDataTable(consulta)

        Catch
            Throw

        Finally

            If lClosed Then
                da.CloseConection()
            End If
        End Try

    End Function

    'Inicializa la barra de avance
    Protected Sub InitializeProgressBar(ByVal dt As DataTable)
        _pgb.Value = 0
        ' Adds one extra step: 10 rows give Maximum 11, so the bar fills only at
        ' FinalizeProgressBar; an empty table gives 1.
        _pgb.Maximum = dt.Rows.Count + 1
    End Sub

    'Inicializa la barra de progreso
    Protected Sub InitializeProgressBar(ByVal dt() As DataRow)
        _pgb.Value = 0
        _pgb.Maximum = dt.Length + 1
    End Sub

    'Aumenta en 1 la barra de progreso
    Protected Sub AccumProgressBar()
        ' Throws if Value would pass Maximum, so call it at most once per row.
        SetValueProgressBar(_pgb.Value + 1)
    End Sub

    'Completa la barra de progreso
    Protected Sub FinalizeProgressBar()
        SetValueProgressBar(_pgb.Maximum)
    End Sub

    'Colocar el valor de la barra de progreso
    Protected Sub SetValueProgressBar(ByVal value As Integer)
        _pgb.Value = value
        ' Lets the form repaint the bar during long loops on the UI thread.
        Application.DoEvents()
    End Sub

End Class
