Public Class CargaTests

    <Fact>
    Public Sub BuscarCarpetaYCargarLlenanLasSeisSolapas()
        Dim carpeta As String = NuevaCarpeta()
        Using f As Migrador = Abrir(carpeta)
            Assert.Null(Cargar(f, carpeta))

            Assert.Equal(carpeta, f.txtCarpeta.Text)
            Assert.True(f.btnMigrarDatos.Enabled)
            ' The client and the supplier whose city is not in Ciudad are left out by the join.
            Assert.Equal({"2 Registros", "2 Registros", "2 Registros", "2 Registros", "2 Registros", "1 Registros"},
                         {f.stsEstadoRubros, f.stsEstadoSubRubros, f.stsEstadoProductos, f.stsEstadoLocalidades,
                          f.stsEstadoClientes, f.stsEstadoProveedores}.Select(Function(s) s.Items(2).Text))
            Assert.Equal("Juan O'Brien", DirectCast(f.dgvClientes.DataSource, DataTable).Rows(0)("cli_RazonSocial"))
        End Using
    End Sub

    <Fact>
    Public Sub CancelarBuscarCarpetaVaciaLaRuta()
        Using f As Migrador = Abrir(NuevaCarpeta())
            Assert.NotNull(Responder("Cancel", Sub() f.btnBuscarCarpeta.PerformClick()))

            Assert.Equal(String.Empty, f.txtCarpeta.Text)
            Assert.False(f.btnCargarInfo.Enabled)
        End Using
    End Sub

    <Fact>
    Public Sub SinXevraMdbMuestraElErrorYNoHabilitaMigrar()
        Dim carpeta As String = NuevaCarpeta()
        Dim archivo As String = IO.Path.Combine(carpeta, "Xevra.mdb")
        IO.File.Delete(archivo)
        Using f As Migrador = Abrir(carpeta)
            Assert.NotNull(Cargar(f, carpeta))

            Assert.False(f.btnMigrarDatos.Enabled)
            Assert.False(IO.File.Exists(archivo))
        End Using
    End Sub

    <Fact>
    Public Sub LasProvinciasSeLeenDeXevraMdb()
        Dim carpeta As String = NuevaCarpeta()
        Ejecutar(IO.Path.Combine(carpeta, "Xevra.mdb"), "CREATE TABLE Provincia (prv_Nombre TEXT); INSERT INTO Provincia VALUES ('Santa Fe');")
        Dim provincias As DataTable = New DBF(carpeta).GetProvincias("Provincia")
        Assert.Equal("Provincias", provincias.TableName)
        Assert.Equal("Santa Fe", provincias.Rows(0)("prv_Nombre"))
    End Sub

End Class
