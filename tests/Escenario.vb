Imports Mono.Data.Sqlite

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Makes a folder with a Xevra.mdb and a SQLEXPRESS/SIGA.db from the scripts in stubs/, and drives
''' the main form through its buttons as a user would.
''' </summary>
Friend Module Escenario

    Const FilasXevra As String = "
INSERT INTO Rubro VALUES (1, 'Herramientas'), (2, 'Bulonería');
INSERT INTO Subrubro VALUES (10, 'Martillos', 1), (11, 'Tornillos', 2);
INSERT INTO Producto VALUES ('P1', 'Martillo', 1, 10, 0.5, 'KG', 150.5, 250, 12), ('P2', 'Tornillo D''Angelo', 2, 11, NULL, NULL, 3, 5.25, 400);
INSERT INTO Ciudad VALUES (1, 'Rosario', 341), (2, 'Santa Fe', 342);
INSERT INTO Clientes VALUES (100, 'Juan O''Brien', 'San Martín 123', '341-555', '20-1', 1), (101, 'Ana', NULL, NULL, NULL, 2),
                            (102, 'Sin ciudad', 'x', 'y', 'z', 99);
INSERT INTO Proveedores VALUES (200, 'Bulonera D''Alessio', 'Ruta 9', '341-9', '30-2', 2), (201, 'Sin ciudad', 'a', 'b', 'c', 77);"

    Function NuevaCarpeta() As String
        Dim carpeta As String = IO.Path.Combine(IO.Path.GetTempPath(), "mellelix-" & Guid.NewGuid().ToString("N"))
        IO.Directory.CreateDirectory(IO.Path.Combine(carpeta, "SQLEXPRESS"))
        Ejecutar(IO.Path.Combine(carpeta, "Xevra.mdb"), Script("Xevra.sql") & FilasXevra)
        Ejecutar(Siga(carpeta), Script("SIGA.sql"))
        Return carpeta
    End Function

    Function Siga(ByVal carpeta As String) As String
        Return IO.Path.Combine(carpeta, "SQLEXPRESS", "SIGA.db")
    End Function

    Private Function Script(ByVal nombre As String) As String
        Return IO.File.ReadAllText(IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "stubs", nombre))
    End Function

    Sub Ejecutar(ByVal archivo As String, ByVal sql As String)
        Using cn As New SqliteConnection("Data Source=" & archivo)
            cn.Open()
            Using cmd As New SqliteCommand(sql, cn)
                cmd.ExecuteNonQuery()
            End Using
        End Using
    End Sub

    Function Consultar(ByVal archivo As String, ByVal sql As String) As DataTable
        Dim dt As New DataTable
        Using cn As New SqliteConnection("Data Source=" & archivo & ";FailIfMissing=True")
            Using da As New SqliteDataAdapter(sql, cn)
                da.Fill(dt)
            End Using
        End Using
        Return dt
    End Function

    ' Each row as its values joined by "|", to compare with what a test expects.
    Function Filas(ByVal archivo As String, ByVal sql As String) As String()
        Return Consultar(archivo, sql).Rows.Cast(Of DataRow).Select(Function(r) String.Join("|", r.ItemArray)).ToArray()
    End Function

    ' The SQL of a Module1 builder, with each argument at its type's default (an empty text, Nothing
    ' for a nullable) but those named in valores.
    Function Sentencia(ByVal builder As String, ByVal valores As Dictionary(Of String, Object)) As String
        Dim metodo As Reflection.MethodInfo = GetType(Migrador).Assembly.GetType("MelleLix.Module1").GetMethod(builder)
        Return CStr(metodo.Invoke(Nothing, metodo.GetParameters().Select(
            Function(p) If(valores.ContainsKey(p.Name), valores(p.Name),
                           If(p.ParameterType Is GetType(String), String.Empty,
                              If(Nullable.GetUnderlyingType(p.ParameterType) Is Nothing, Activator.CreateInstance(p.ParameterType), Nothing)))).ToArray()))
    End Function

    ' Opens the main form, with the destination server pointed at the folder's SQLEXPRESS.
    Function Abrir(ByVal carpeta As String) As Migrador
        Dim f As New Migrador()
        f.Show()
        f.txtServidor.Text = IO.Path.Combine(carpeta, "SQLEXPRESS")
        Return f
    End Function

    ' Buscar carpeta picks the folder in its dialog, then Cargar Información loads it; returns the
    ' dialog that the load opens, or Nothing.
    Function Cargar(ByVal f As Migrador, ByVal carpeta As String) As Form
        f.fbdCarpeta.SelectedPath = carpeta
        Responder("OK", Sub() f.btnBuscarCarpeta.PerformClick())
        Return Responder("OK", Sub() f.btnCargarInfo.PerformClick())
    End Function

    ' Migrar datos with the tab selected; answers the dialog that it opens with the button of that
    ' text, and returns the dialog, or Nothing.
    Function Migrar(ByVal f As Migrador, ByVal solapa As TabPage, Optional ByVal respuesta As String = "OK") As Form
        f.tbcPrincipal.SelectedTab = solapa
        Return Responder(respuesta, Sub() f.btnMigrarDatos.PerformClick())
    End Function

    ' Opens the form, loads the folder and migrates the tab that solapa picks, with no dialog.
    Sub MigrarSinDialogo(ByVal carpeta As String, ByVal solapa As Func(Of Migrador, TabPage))
        Using f As Migrador = Abrir(carpeta)
            Cargar(f, carpeta)
            Assert.Null(Migrar(f, solapa(f)))
            Assert.Equal(f.pgb.Maximum, f.pgb.Value)
        End Using
    End Sub

    ' Runs the action and clicks the button with that text on the modal dialog that it opens (a
    ' dialog without it is closed); returns the dialog, or Nothing when none opened.
    Function Responder(ByVal texto As String, ByVal accion As Action) As Form
        Dim dialogo As Form = Nothing
        Dim reloj As New Timer With {.Interval = 50}
        AddHandler reloj.Tick, Sub()
                                   For Each abierto As Form In Application.OpenForms
                                       If abierto.Modal Then dialogo = abierto
                                   Next
                                   If dialogo Is Nothing Then Return
                                   reloj.Stop()
                                   Dim boton As Button = Buscar(dialogo, texto)
                                   If boton Is Nothing Then dialogo.Close() Else boton.PerformClick()
                               End Sub
        reloj.Start()
        Try
            accion()
        Finally
            reloj.Dispose()
        End Try
        Return dialogo
    End Function

    Function Buscar(ByVal control As Control, ByVal texto As String) As Button
        For Each hijo As Control In control.Controls
            If TypeOf hijo Is Button AndAlso hijo.Text = texto AndAlso hijo.Visible Then Return DirectCast(hijo, Button)
            Dim boton As Button = Buscar(hijo, texto)
            If boton IsNot Nothing Then Return boton
        Next
        Return Nothing
    End Function

End Module
