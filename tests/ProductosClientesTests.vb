Public Class ProductosClientesTests

    Const Productos As String = "SELECT IdProducto, NombreProducto, Tamano, IdUnidadDeMedida, IdRubro, IdSubRubro FROM Productos ORDER BY 1"
    Const Sucursales As String = "SELECT IdProducto, IdSucursal, PrecioCosto, Stock FROM ProductosSucursales ORDER BY 1"
    Const Precios As String = "SELECT IdProducto, IdSucursal, IdListaPrecios, CAST(PrecioVenta AS TEXT) FROM ProductosSucursalesPrecios ORDER BY 1"

    <Fact>
    Public Sub TodoMigraProductosCostoStockYPrecio()
        Dim carpeta As String = NuevaCarpeta()
        MigrarSinDialogo(carpeta, Function(f) f.tbpProductos)
        Assert.Equal({"P1|Martillo|0.5|KG|1|10", "P2|Tornillo D'Angelo|||2|11"}, Filas(Siga(carpeta), Productos))
        Assert.Equal({"P1|1|150.5|12", "P2|1|3|400"}, Filas(Siga(carpeta), Sucursales))
        Assert.Equal({"P1|1|1|250", "P2|1|1|5.25"}, Filas(Siga(carpeta), Precios))
    End Sub

    <Fact>
    Public Sub SoloProductosNoMigraCostoNiPrecio()
        Dim carpeta As String = NuevaCarpeta()
        MigrarSinDialogo(carpeta, Function(f)
                                      f.rdbProductos.Checked = True
                                      Return f.tbpProductos
                                  End Function)
        Assert.Equal({"P1|Martillo|0.5|KG|1|10", "P2|Tornillo D'Angelo|||2|11"}, Filas(Siga(carpeta), Productos))
        Assert.Empty(Filas(Siga(carpeta), Sucursales))
        Assert.Empty(Filas(Siga(carpeta), Precios))
    End Sub

    <Fact>
    Public Sub SoloTamanioCambiaLosProductosQueYaEstan()
        Dim carpeta As String = NuevaCarpeta()
        Ejecutar(Siga(carpeta), "INSERT INTO Productos (IdProducto, NombreProducto, IdRubro) VALUES ('P1', 'Martillo viejo', 7)")
        MigrarSinDialogo(carpeta, Function(f)
                                      f.rdbProductosSoloTamaniosKG.Checked = True
                                      Return f.tbpProductos
                                  End Function)
        Assert.Equal({"P1|Martillo viejo|0.5|KG|7|"}, Filas(Siga(carpeta), Productos))
    End Sub

    <Fact>
    Public Sub LasOpcionesDeProductosSeVenEnSuSolapa()
        Using f As Migrador = Abrir(NuevaCarpeta())
            f.tbcPrincipal.SelectedTab = f.tbpProductos
            For Each opcion As Control In {f.lblProductos, f.rdbProductosYRelacionados, f.rdbProductos, f.rdbProductosSoloTamaniosKG}
                Assert.True(f.tbpProductos.DisplayRectangle.Contains(opcion.Bounds), opcion.Name)
                Assert.False(opcion.Bounds.IntersectsWith(f.dgvProductos.Bounds) OrElse opcion.Bounds.IntersectsWith(f.stsEstadoProductos.Bounds), opcion.Name)
            Next
        End Using
    End Sub

    <Fact>
    Public Sub MigraClientesConLaLocalidadDeSuCiudad()
        Dim carpeta As String = NuevaCarpeta()
        MigrarSinDialogo(carpeta, Function(f) f.tbpClientes)
        Assert.Equal({"100|Juan O'Brien|San Martín 123|341|341-555|20-1", "101|Ana||342||"},
                     Filas(Siga(carpeta), "SELECT IdCliente, NombreCliente, Direccion, IdLocalidad, Telefono, Cuit FROM Clientes ORDER BY 1"))
    End Sub

    <Fact>
    Public Sub MigraProveedoresConLaLocalidadDeSuCiudad()
        Dim carpeta As String = NuevaCarpeta()
        MigrarSinDialogo(carpeta, Function(f) f.tbpProveedores)
        Assert.Equal({"200|Bulonera D'Alessio|Ruta 9|342|341-9|30-2"},
                     Filas(Siga(carpeta), "SELECT IdProveedor, NombreProveedor, DireccionProveedor, IdLocalidadProveedor, TelefonoProveedor, CuitProveedor FROM Proveedores"))
    End Sub

End Class
