''' <summary>
''' Module1's builders with values that no job passes them, run on the destination database where it
''' takes them.
''' </summary>
Public Class SentenciasTests

    <Fact>
    Public Sub UnaComillaEnElProductoSoloCambiaEseProducto()
        Dim carpeta As String = NuevaCarpeta()
        Ejecutar(Siga(carpeta), "INSERT INTO Productos (IdProducto, NombreProducto) VALUES ('P''1', 'Llave'), ('P2', 'Tornillo')")
        Ejecutar(Siga(carpeta), Sentencia("Productos_U", New Dictionary(Of String, Object) From {{"idProducto", "P'1"}, {"nombreProducto", "Llave D'Angelo"}}))
        Assert.Equal({"P'1|Llave D'Angelo", "P2|Tornillo"}, Filas(Siga(carpeta), "SELECT IdProducto, NombreProducto FROM Productos ORDER BY 1"))
    End Sub

    ' The stand-in's SQLite takes no number run into WHERE, as Empleados_U writes it; the text is read.
    <Fact>
    Public Sub UnaComillaEnElEmpleadoQuedaEnSuTexto()
        Dim sql As String = Sentencia("Empleados_U", New Dictionary(Of String, Object) From {{"nombreEmpleado", "D'Angelo"}, {"nroDocEmpleado", "20'1"}})
        Assert.Contains("NombreEmpleado = 'D''Angelo'", sql)
        Assert.Contains("NroDocEmpleado = '20''1'", sql)
    End Sub

    ' Flags with no value and no birth date go as NULL, when the client is added and when it changes.
    <Fact>
    Public Sub UnClienteSinFechaDeNacimientoNiOpcionesQuedaConNulos()
        Dim carpeta As String = NuevaCarpeta()
        Dim cliente As New Dictionary(Of String, Object) From {{"IdCliente", 1L}, {"nombreCliente", "Ana"}}
        Ejecutar(Siga(carpeta), Sentencia("Clientes_I", cliente))
        Ejecutar(Siga(carpeta), "UPDATE Clientes SET FechaNacimiento = '20000101 00:00:00', BackupAutoConfig = 1")
        Ejecutar(Siga(carpeta), Sentencia("Clientes_U", cliente))
        Assert.Equal({"Ana|||"}, Filas(Siga(carpeta), "SELECT NombreCliente, FechaNacimiento, BackupAutoConfig, TieneServidorDedicado FROM Clientes"))
    End Sub

End Class
