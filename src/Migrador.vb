''' <summary>
''' Windows form that reads old DBF tables from a chosen folder into the DSMigrador dataset, shows
''' each table in its own grid tab, and sends the table of the selected tab to a target database
''' through SQLDestino. The buttons are meant to be used in order: picking a folder enables loading,
''' and a successful load enables migrating. Every migration builds a connection string from the
''' server, database, user and password boxes. The lower helpers share myConnection, myTransaction
''' and myCommand: LoadParameter queues parameters on myCommand, Execute runs that command and then
''' drops it, and GetDataTable replaces it with a new query command.
''' </summary>
Public Class Migrador

    Private myConnection As Common.DbConnection
    Private myProvider As Common.DbProviderFactory
    Private myTransaction As Common.DbTransaction
    ''' <summary>
    ''' Command shared by LoadParameter, Execute and GetDataTable, so the order of calls decides
    ''' which parameters reach which statement.
    ''' </summary>
    Private myCommand As Common.DbCommand
    Private myCommandSQL As Common.DbCommand
    Private myCommandODBC As Common.DbCommand

    Private Sub Migrador_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Me.Text &= " - Version: " & My.Application.Info.Version.ToString

        ' The current culture can be read-only, so a clone gives a copy that can be changed.
        Dim culture As Globalization.CultureInfo = _
        Globalization.CultureInfo.CurrentCulture.Clone()
        ' Passing False ignores the user's own regional overrides, so the separators below start
        ' from the culture's defaults before they are replaced.
        Dim numFormat As Globalization.NumberFormatInfo = _
         New Globalization.CultureInfo(System.Globalization.CultureInfo.CurrentCulture.ToString, False).NumberFormat
        numFormat.NumberDecimalSeparator = "."
        numFormat.NumberGroupSeparator = ","
        numFormat.NumberDecimalDigits = 2
        numFormat.CurrencyDecimalDigits = 2
        numFormat.CurrencyDecimalSeparator = "."
        numFormat.CurrencyGroupSeparator = ","
        culture.NumberFormat = numFormat
        culture.DateTimeFormat.DateSeparator = "/"
        culture.DateTimeFormat.ShortDatePattern = "dd/MM/yyyy"
        culture.DateTimeFormat.ShortTimePattern = "HH:mm:ss"
        ' Only this thread takes the new formats: with these settings 1234.5 formatted as "N"
        ' gives "1,234.50", and short dates use day/month/year with slashes.
        System.Threading.Thread.CurrentThread.CurrentCulture = culture



        ' The splash is painted once by Refresh and then closed at once, so it appears only while
        ' the form loads.
        My.Forms.SplashScreen1.Show()
        My.Forms.SplashScreen1.Refresh()
        My.Forms.SplashScreen1.Close()

    End Sub

    ''' <summary>
    ''' Only the table of the selected tab is migrated. Any other tab does nothing, and errors are
    ''' shown as a message instead of being raised.
    ''' </summary>
    Private Sub btnMigrarDatos_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnMigrarDatos.Click

        Try

            If tbcPrincipal.SelectedTab Is tbpRubros Then

                'Rubros
                MigrarRubros()

            ElseIf tbcPrincipal.SelectedTab Is tbpSubRubro Then
                'SubRubros
                MigrarSubRubros()

            ElseIf tbcPrincipal.SelectedTab Is tbpProductos Then

                'Productos
                MigrarProductos()

            ElseIf tbcPrincipal.SelectedTab Is tbpLocalidades Then

                'Localidades
                MigrarLocalidades()

            ElseIf tbcPrincipal.SelectedTab Is tbpClientes Then

                'Clientes
                MigrarClientes()

            ElseIf tbcPrincipal.SelectedTab Is tbpProveedores Then

                'Proveedores
                MigrarProveedores()

            End If

        Catch ex As Exception
            MessageBox.Show(ex.Message, Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Try

    End Sub

    ''' <summary>
    ''' A confirmed, non-empty path enables loading. Cancelling clears the box but leaves
    ''' btnCargarInfo in the state it already had.
    ''' </summary>
    Private Sub btnBuscarCarpeta_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBuscarCarpeta.Click

        Try

            If fbdCarpeta.ShowDialog = DialogResult.OK Then

                If Not String.IsNullOrEmpty(fbdCarpeta.SelectedPath) Then
                    txtCarpeta.Text = fbdCarpeta.SelectedPath

                    btnCargarInfo.Enabled = True

                Else
                    txtCarpeta.Text = String.Empty
                End If

            Else
                txtCarpeta.Text = String.Empty
            End If

        Catch ex As Exception
            MessageBox.Show(ex.Message, Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Try

    End Sub

    Private Sub btnCargarInfo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCargarInfo.Click


        Try

            Cursor = Cursors.WaitCursor
            ' The exit is inside the Try, so the Finally still puts back the default cursor.
            If String.IsNullOrEmpty(txtCarpeta.Text) Then Exit Sub

            'Cargar los Rubros
            DSMigrador.Merge((New DBF(txtCarpeta.Text)).GetInfo("Rubro"))

            'Cargar los SubRubros
            DSMigrador.Merge((New DBF(txtCarpeta.Text)).GetInfo("Subrubro"))

            'Cargar los Productos
            DSMigrador.Merge((New DBF(txtCarpeta.Text)).GetInfo("Producto"))

            'Cargar las Localidades
            DSMigrador.Merge((New DBF(txtCarpeta.Text)).GetInfo("Ciudad"))

            'Cargar los Clientes
            DSMigrador.Merge((New DBF(txtCarpeta.Text)).GetClientes("Clientes"))

            'Cargar los Proveedores
            DSMigrador.Merge((New DBF(txtCarpeta.Text)).GetProveedores("Proveedores"))


            dgvRubros.DataSource = DSMigrador.Tables("Rubro")
            dgvSubRubros.DataSource = DSMigrador.Tables("Subrubro")
            dgvProductos.DataSource = DSMigrador.Tables("Producto")
            dgvLocalidades.DataSource = DSMigrador.Tables("Ciudad")
            dgvClientes.DataSource = DSMigrador.Tables("Clientes")
            dgvProveedores.DataSource = DSMigrador.Tables("Proveedores")

            ' One is taken off for the grid's blank new-row line. For example, 10 data rows give
            ' RowCount 11 and the label "10 Registros".
            tssRegistrosRubros.Text = (dgvRubros.RowCount - 1).ToString & " Registros"
            tssRegistrosSubRubros.Text = (dgvSubRubros.RowCount - 1).ToString & " Registros"
            tssRegistrosProductos.Text = (dgvProductos.RowCount - 1).ToString & " Registros"
            tssRegistrosLocalidades.Text = (dgvLocalidades.RowCount - 1).ToString & " Registros"
            tssRegistrosClientes.Text = (dgvClientes.RowCount - 1).ToString & " Registros"
            tssRegistrosProveedores.Text = (dgvProveedores.RowCount - 1).ToString & " Registros"

            ' This is reached only if every load and binding above succeeded, because an exception
            ' jumps straight to the Catch.
            btnMigrarDatos.Enabled = True

        Catch ex As Exception
            MessageBox.Show(ex.Message, Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Information)
        Finally
            Cursor = Cursors.Default
        End Try

    End Sub

    ''' <summary>
    ''' Opens the connection if needed but leaves it open, and enlists the command in myTransaction
    ''' when one is set.
    ''' </summary>
    Sub Execute(ByVal sp As String, ByVal type As System.Data.CommandType)

        Try
            If myConnection.State <> ConnectionState.Open Then
                myConnection.Open()
            End If

            ' Runs the command that LoadParameter filled, so its parameters go with it; each call
            ' leaves no command behind, and the next one starts anew.
            If myCommand Is Nothing Then myCommand = myProvider.CreateCommand()

            myCommand.Connection = myConnection
            If myTransaction IsNot Nothing Then myCommand.Transaction = myTransaction

            myCommand.CommandType = type
            myCommand.CommandText = sp

            myCommand.ExecuteNonQuery()

        Catch ex As Exception
            Throw ex
        Finally
            myCommand = Nothing
        End Try

    End Sub

    ''' <summary>
    ''' Parameters build up on myCommand until Execute runs and clears it, so call this once for
    ''' each parameter before calling Execute.
    ''' </summary>
    Public Sub LoadParameter(ByVal name As String, ByVal direction As ParameterDirection, ByVal type As DbType, ByVal value As Object)
        Dim myParameter As Common.DbParameter


        myParameter = myProvider.CreateParameter

        myParameter.ParameterName = name
        myParameter.Direction = direction
        myParameter.DbType = type

        ' A DBNull value is sent as an empty string, not as a database null.
        If value Is DBNull.Value Then value = ""
        myParameter.Value = value


        If myCommand Is Nothing Then myCommand = myProvider.CreateCommand()
        myCommand.Parameters.Add(myParameter)
    End Sub

    ''' <summary>
    ''' Returns only the first table the adapter fills, and always closes the connection in the
    ''' Finally.
    ''' </summary>
    Function GetDataTable(ByVal query As String) As DataTable
        Try

            If myConnection.State <> ConnectionState.Open Then myConnection.Open()

            Dim myDataAdapter As Common.DbDataAdapter
            Dim myDataSet As DataSet
            myDataAdapter = myProvider.CreateDataAdapter()
            ' This replaces myCommand, so any parameters queued by LoadParameter are dropped and
            ' not sent with this query.
            myCommand = myProvider.CreateCommand()
            myDataSet = New DataSet
            myCommand.Connection = myConnection
            If Not myTransaction Is Nothing Then
                myCommand.Transaction = myTransaction
            End If
            myCommand.CommandText = query

            myDataAdapter.SelectCommand = myCommand
            myDataAdapter.Fill(myDataSet)

            Return myDataSet.Tables(0)

        Catch ex As Exception
            Throw ex
        Finally
            myConnection.Close()
        End Try
    End Function
    'Migración real

    Sub MigrarMarcas()

        Dim sqlDest As New SQLDestino(GetCadenaFinal, pgb, Me)


    End Sub

    Private Function GetCadenaFinal() As String

        ' Uses user and password sign-in, not Windows sign-in, with every value taken directly
        ' from the text boxes.
        Return "Data Source=" & Me.txtServidor.Text & ";Initial Catalog=" & Me.txtBaseFinal.Text & ";Integrated Security=False;User Id=" & Me.txtUsuario.Text & "; Password=" & Me.txtClave.Text


    End Function

    ''' <summary>
    ''' Each migration creates its own SQLDestino with the connection string, the progress bar pgb
    ''' and this form, and passes it the table bound to the matching grid.
    ''' </summary>
    Sub MigrarRubros()

        Dim sqlDest As New SQLDestino(GetCadenaFinal, pgb, Me)
        sqlDest.MigrarRubros(DirectCast(dgvRubros.DataSource, DataTable))

    End Sub

    Sub MigrarSubRubros()

        Dim sqlDest As New SQLDestino(GetCadenaFinal, pgb, Me)
        sqlDest.MigrarSubRubros(DirectCast(dgvSubRubros.DataSource, DataTable))

    End Sub

    Sub MigrarCategorias()

        Dim sqlDest As New SQLDestino(GetCadenaFinal, pgb, Me)
        ' Categories are built from the same table as the Rubros grid.
        sqlDest.MigrarCategorias(DirectCast(dgvRubros.DataSource, DataTable))

    End Sub

    Private Function GetIdRubro(ByVal codigoRubro As String) As Integer

        ' Single quotes are doubled before the code goes into the literal, so the code A'1 becomes
        ' 'A''1' in the WHERE clause.
        Dim result As DataTable = GetDataTable(String.Format("SELECT idRubro FROM Rubros WHERE IdRubroAnterior = '{0}'",
                                                             Replace(codigoRubro, "'", "''")))
        If result.Rows.Count > 0 Then Return Integer.Parse(result.Rows(0)("idRubro").ToString)

        ' When no row matches the old code, the id 1 is returned.
        Return 1

    End Function

    Sub MigrarProductos()

        Dim sqlDest As New SQLDestino(GetCadenaFinal, pgb, Me)
        sqlDest.MigrarProductos(DirectCast(dgvProductos.DataSource, DataTable))

    End Sub

    Sub MigrarProductosProveedores()

    End Sub

    Sub MigrarLocalidades()

        Dim sqlDest As New SQLDestino(GetCadenaFinal, pgb, Me)
        sqlDest.MigrarLocalidades(DirectCast(dgvLocalidades.DataSource, DataTable))

    End Sub

    Sub MigrarEmpleados()

        Dim sqlDest As New SQLDestino(GetCadenaFinal, pgb, Me)

    End Sub

    Sub MigrarClientes()

        Dim sqlDest As New SQLDestino(GetCadenaFinal, pgb, Me)
        sqlDest.MigrarCliente(DirectCast(dgvClientes.DataSource, DataTable))

    End Sub

    Sub MigrarProveedores()

        Dim sqlDest As New SQLDestino(GetCadenaFinal, pgb, Me)
        sqlDest.MigrarProveedores(DirectCast(dgvProveedores.DataSource, DataTable))

    End Sub

End Class
