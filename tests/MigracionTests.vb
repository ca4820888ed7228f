Public Class MigracionTests

    Const RubrosMigrados As String = "SELECT IdRubro, NombreRubro FROM Rubros ORDER BY IdRubro"
    Const LocalidadesMigradas As String = "SELECT IdLocalidad, NombreLocalidad FROM Localidades ORDER BY 1"

    <Fact>
    Public Sub MigraRubros()
        Dim carpeta As String = NuevaCarpeta()
        MigrarSinDialogo(carpeta, Function(f) f.tbpRubros)
        Assert.Equal({"1|Herramientas", "2|Bulonería"}, Filas(Siga(carpeta), RubrosMigrados))
    End Sub

    <Fact>
    Public Sub MigraSubRubrosConSuRubro()
        Dim carpeta As String = NuevaCarpeta()
        MigrarSinDialogo(carpeta, Function(f) f.tbpSubRubro)
        Assert.Equal({"10|Martillos|1", "11|Tornillos|2"}, Filas(Siga(carpeta), "SELECT IdSubRubro, NombreSubRubro, IdRubro FROM SubRubros ORDER BY 1"))
    End Sub

    <Fact>
    Public Sub MigraLocalidadesConElCodigoDeArea()
        Dim carpeta As String = NuevaCarpeta()
        MigrarSinDialogo(carpeta, Function(f) f.tbpLocalidades)
        Assert.Equal({"341|Rosario", "342|Santa Fe"}, Filas(Siga(carpeta), LocalidadesMigradas))
    End Sub

    ' Rubro 1 is already in the destination, so its row fails and ConfirmCommit asks.
    <Theory>
    <InlineData("Aceptar", New String() {"1|Viejo", "2|Bulonería"})>
    <InlineData("Cancelar", New String() {"1|Viejo"})>
    Public Sub UnIdRepetidoPreguntaSiSeConfirmanLosDemas(ByVal respuesta As String, ByVal esperado As String())
        Dim carpeta As String = NuevaCarpeta()
        Ejecutar(Siga(carpeta), "INSERT INTO Rubros (IdRubro, NombreRubro) VALUES (1, 'Viejo')")
        Using f As Migrador = Abrir(carpeta)
            Cargar(f, carpeta)
            Dim dialogo As ConfirmCommit = Migrar(f, f.tbpRubros, respuesta)

            Assert.Equal("No se han migraron 1 registros de Rubros", dialogo.lblErrorMessage.Text)
            Assert.Contains("IdRubro", dialogo.txtErrorMessage.Text)
        End Using
        Assert.Equal(esperado, Filas(Siga(carpeta), RubrosMigrados))
    End Sub

    <Fact>
    Public Sub SiFallanTodasSoloInformaYDeshace()
        Dim carpeta As String = NuevaCarpeta()
        Ejecutar(Siga(carpeta), "INSERT INTO Localidades (IdLocalidad, NombreLocalidad) VALUES (341, 'Vieja'), (342, 'Vieja')")
        Using f As Migrador = Abrir(carpeta)
            Cargar(f, carpeta)
            Dim dialogo As ConfirmCommit = Migrar(f, f.tbpLocalidades, "Aceptar")

            Assert.False(dialogo.Cancel_Button.Visible)
        End Using
        Assert.Equal({"341|Vieja", "342|Vieja"}, Filas(Siga(carpeta), LocalidadesMigradas))
    End Sub

    <Fact>
    Public Sub UnaBaseQueNoExisteMuestraElError()
        Dim carpeta As String = NuevaCarpeta()
        Using f As Migrador = Abrir(carpeta)
            Cargar(f, carpeta)
            f.txtBaseFinal.Text = "NoExiste"
            Dim dialogo As Form = Migrar(f, f.tbpRubros)
            Assert.NotNull(dialogo)
            Assert.IsNotType(Of ConfirmCommit)(dialogo)
        End Using
        Assert.False(IO.File.Exists(IO.Path.Combine(carpeta, "SQLEXPRESS", "NoExiste.db")))
    End Sub

End Class
