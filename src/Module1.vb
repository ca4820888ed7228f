''' <summary>
''' Builds the text of SQL INSERT and UPDATE statements for the tables of a sales, purchasing and
''' stock database, and checks CUIT numbers by their check digit. Each public builder takes the
''' values of one row as plain arguments, appends literal SQL to a new StringBuilder and returns the
''' finished string; it runs nothing and keeps no state between calls, so the builders can be called
''' in any order. Text values pass through DuplicarComillas and then go inside single quotes. Dates
''' go through ObtenerFecha or an explicit yyyyMMdd pattern, and flags go through
''' GetStringFromBoolean or Boolean.ToString. Many builders write the SQL keyword NULL instead of a
''' value when an argument is zero, negative, empty or missing, so the caller marks an absent link
''' with these values.
''' </summary>
Module Module1

    ''' <summary>
    ''' Returns a two-column INSERT for a province. Both the key and the name are text, so both are
    ''' quoted after DuplicarComillas doubles any apostrophe in them. For example, a name written as
    ''' A'B becomes 'A''B' in the SQL. Neither argument has a NULL branch, so a Nothing or empty
    ''' argument is stored as the empty text ''.
    ''' </summary>
    Public Function Provincias_I(ByVal idProvincia As String, _
                                   ByVal NombreProvincia As String) As String
        ' The builder starts empty. Each value is spliced into the SQL as a literal, so the
        ' returned string is a complete statement with no parameters left to bind.
        Dim c As New System.Text.StringBuilder("")
        With c
            .Append("INSERT INTO  ")
            .Append("Provincias  ")
            .Append("(IdProvincia, ")
            .Append("NombreProvincia)  ")

            .Append("VALUES(")
            .Append("'" & DuplicarComillas(idProvincia) & "', ")
            .Append("'" & DuplicarComillas(NombreProvincia) & "') ")
        End With

        ' The caller receives the finished statement text and runs it through its own connection;
        ' nothing is executed here.
        Return c.ToString()
    End Function
    ''' <summary>
    ''' Returns the INSERT for one locality. The numeric key is written as it is, the province key
    ''' is optional, and the name is quoted text.
    ''' </summary>
    Public Function Localidades_I(ByVal idLocalidad As Integer, _
                                   ByVal idProvincia As String, _
                                   ByVal nombreLocalidad As String) As String
        Dim c As New System.Text.StringBuilder("")
        With c
            .Append("INSERT INTO  ")
            .Append("Localidades  ")
            .Append("(IdLocalidad, ")
            .Append("IdProvincia, ")
            .Append("NombreLocalidad)  ")

            .Append("VALUES(")
            ' idLocalidad is an Integer, so the & operator turns it into its digits with no
            ' quotes. For example, 12 becomes "12, ". Negative values and zero are written as they
            ' are, because this column has no NULL branch.
            .Append(idLocalidad & ", ")
            ' Only Nothing produces NULL. An empty string fails the Is Nothing test and is written
            ' as the empty quoted value '', so a locality is stored without a province only when
            ' the caller passes Nothing.
            If idProvincia Is Nothing Then
                .Append("null, ")
            Else
                .Append("'" & DuplicarComillas(idProvincia) & "', ")
            End If
            ' The name closes the value list. The closing parenthesis is part of the same string,
            ' so no separate step is needed.
            .Append("'" & DuplicarComillas(nombreLocalidad) & "') ")
        End With

        Return c.ToString()
    End Function

    ''' <summary>
    ''' Returns the INSERT for one employee with sixteen columns. The column block and the value
    ''' block below list the columns in the same order, so a new column must be added at the same
    ''' position in both blocks or every later value shifts into the wrong column.
    ''' </summary>
    Public Function Empleados_I(ByVal tipoDocEmpleado As String, _
                                ByVal nroDocEmpleado As String, _
                                ByVal nombreEmpleado As String, _
                                ByVal telefonoEmpleado As String, _
                                ByVal celularEmpleado As String, _
                                ByVal esVendedor As Boolean, _
                                ByVal esComprador As Boolean, _
                                ByVal idUsuario As String, _
                                ByVal comisionPorVenta As Decimal, _
                                ByVal direccion As String, _
                                ByVal idLocalidad As Integer, _
                                ByVal geoLocalizacionLat As Double, _
                                ByVal geoLocalizacionLng As Double, _
                                ByVal idEmpleado As Integer, _
                                ByVal color As Integer?, _
                                ByVal nivelAutorizacion As Int16)
        ' The builder starts empty, which makes the result depend only on the arguments of this
        ' call.
        Dim c As New System.Text.StringBuilder()

        With c
            ' Append and AppendLine are mixed freely in this statement. The line breaks are only
            ' whitespace to the SQL parser, so they change the layout of the text but not which
            ' value goes into which column.
            .AppendLine("INSERT INTO Empleados  ")
            .AppendLine(" (TipoDocEmpleado, ")
            .AppendLine(" NroDocEmpleado, ")
            .AppendLine(" NombreEmpleado, ")
            .AppendLine(" TelefonoEmpleado, ")
            .AppendLine(" CelularEmpleado, ")
            .AppendLine(" EsVendedor, ")
            .AppendLine(" EsComprador, ")
            .AppendLine(" IdUsuario, ")
            .AppendLine(" ComisionPorVenta, ")
            .AppendLine(" Direccion, ")
            .AppendLine(" IdLocalidad, ")
            .AppendLine(" GeoLocalizacionLat,")
            .AppendLine(" GeoLocalizacionLng")
            .AppendLine(",IdEmpleado")
            .AppendLine(",Color")
            .AppendLine(",NivelAutorizacion")
            .AppendLine(" ) VALUES (")

            ' The five identity and contact texts are always written quoted. An empty or Nothing
            ' argument becomes '' rather than NULL, because the & operator treats Nothing as empty
            ' text.
            .AppendLine("'" & DuplicarComillas(tipoDocEmpleado) & "', ")
            .AppendLine("'" & DuplicarComillas(nroDocEmpleado) & "', ")
            .AppendLine("'" & DuplicarComillas(nombreEmpleado) & "', ")
            .AppendLine("'" & DuplicarComillas(telefonoEmpleado) & "', ")
            .AppendLine("'" & DuplicarComillas(celularEmpleado) & "', ")
            ' IIf returns an Object holding the boxed Integer 1 or 0, and ToString turns it into
            ' the text 1 or 0. True is written as 1 and False as 0, with no quotes.
            .AppendLine(IIf(esVendedor, 1, 0).ToString & ", ")
            .AppendLine(IIf(esComprador, 1, 0).ToString & ", ")
            ' A Nothing or empty user key stores NULL instead of an empty key. Any other value is
            ' escaped and quoted.
            If Not String.IsNullOrEmpty(idUsuario) Then
                .AppendLine("'" & DuplicarComillas(idUsuario) & "',")
            Else
                .AppendLine(" NULL,")
            End If
            ' The Decimal commission is written unquoted, using its default ToString text. Zero is
            ' written as 0, because this column has no NULL branch.
            .Append(comisionPorVenta.ToString & ", ")
            .Append("'" & DuplicarComillas(direccion) & "', ")

            ' The locality id is always written as a bare number, including 0.
            .Append(idLocalidad & ", ")

            ' A coordinate of exactly 0 means that no position is known and stores NULL. Any other
            ' value, including a negative one, is written as a number. Each coordinate is tested
            ' on its own, so latitude 0 with longitude -60.5 stores NULL for the latitude and
            ' -60.5 for the longitude.
            If geoLocalizacionLat <> 0 Then
                .Append(geoLocalizacionLat.ToString & ",")
            Else
                .AppendLine("NULL,")
            End If

            ' This is the same test for the longitude. The longitude branch writes no trailing
            ' comma, because the next value supplies its own leading comma.
            If geoLocalizacionLng <> 0 Then
                .Append(geoLocalizacionLng.ToString)
            Else
                .AppendLine("NULL")
            End If
            ' The employee number is written after a leading comma and is always present, even
            ' when it is 0.
            .AppendFormat(",{0}", idEmpleado).AppendLine()

            ' Color is nullable. With no value the column is NULL. With a value, any integer is
            ' written, 0 included, so here 0 is a real colour and not a sign of absence as it is
            ' for the coordinates.
            If color.HasValue Then
                .Append("," & color.Value.ToString)
            Else
                .AppendLine(",NULL")
            End If
            ' The Int16 authorization level is the last value. It is formatted without quotes
            ' through the {0} placeholder.
            .AppendFormat(",{0}", nivelAutorizacion)

            ' This parenthesis closes the VALUES list that opened with " ) VALUES (" above.
            .Append(")")
        End With
        Return c.ToString
    End Function
    ''' <summary>
    ''' Returns the UPDATE for one employee. The row is found by the pair TipoDocEmpleado and
    ''' NroDocEmpleado, and those two arguments appear only in the WHERE clause, so this statement
    ''' cannot change them. IdEmpleado is written in the SET list like any other column.
    ''' </summary>
    Public Function Empleados_U(ByVal tipoDocEmpleado As String, _
                                ByVal nroDocEmpleado As String, _
                                ByVal nombreEmpleado As String, _
                                ByVal telefonoEmpleado As String, _
                                ByVal celularEmpleado As String, _
                                ByVal esVendedor As Boolean, _
                                ByVal esComprador As Boolean, _
                                ByVal idUsuario As String, _
                                ByVal comisionPorVenta As Decimal, _
                                ByVal direccion As String, _
                                ByVal idLocalidad As Integer, _
                                ByVal geoLocalizacionLat As Double, _
                                ByVal geoLocalizacionLng As Double, _
                                ByVal idEmpleado As Integer, _
                                ByVal color As Integer?, _
                                ByVal nivelAutorizacion As Int16)
        Dim c As New System.Text.StringBuilder("")
        With c
            ' Setting Length to 0 on a builder that was just created empty leaves it as it is. The
            ' statement always starts from an empty buffer.
            .Length = 0
            .AppendLine("UPDATE Empleados SET ")
            ' Each text column is rewritten with its escaped and quoted value. An empty argument
            ' clears the stored text to '' and does not leave the old value in place.
            .AppendLine("NombreEmpleado = '" & DuplicarComillas(nombreEmpleado) & "', ")
            .AppendLine("TelefonoEmpleado = '" & DuplicarComillas(telefonoEmpleado) & "', ")
            .AppendLine("CelularEmpleado = '" & DuplicarComillas(celularEmpleado) & "', ")
            ' The flags use the same unquoted 1/0 encoding as Empleados_I, so a row written by
            ' either statement reads back the same way.
            .AppendLine("esVendedor = " & IIf(esVendedor, 1, 0).ToString & ", ")
            .AppendLine("esComprador = " & IIf(esComprador, 1, 0).ToString & ", ")
            ' This follows the insert rule: a Nothing or empty user key clears the column to NULL.
            If Not String.IsNullOrEmpty(idUsuario) Then
                .AppendLine("IdUsuario = '" & DuplicarComillas(idUsuario) & "',")
            Else
                .AppendLine("IdUsuario = NULL, ")
            End If
            ' The commission is always rewritten, and 0 is stored as 0.
            .Append(" ComisionPorVenta = " & comisionPorVenta.ToString & ", ")
            .AppendLine("Direccion = '" & DuplicarComillas(direccion) & "', ")
            ' IdLocalidad ends the unconditional part without a trailing comma. Each later item
            ' starts with its own comma, so the optional branches below can be appended without
            ' tracking whether a separator is still owed.
            .AppendLine("IdLocalidad = " & idLocalidad)
            ' A zero coordinate clears the stored position to NULL, which matches the insert rule.
            ' A non-zero value, negative included, replaces the stored one.
            If geoLocalizacionLat <> 0 Then
                .AppendLine(", GeoLocalizacionLat = " & geoLocalizacionLat.ToString)
            Else
                .AppendLine(", GeoLocalizacionLat = NULL ")
            End If
            If geoLocalizacionLng <> 0 Then
                .AppendLine(", GeoLocalizacionLng = " & geoLocalizacionLng.ToString)
            Else
                .AppendLine(", GeoLocalizacionLng = NULL ")
            End If
            ' IdEmpleado is rewritten, even with 0.
            .AppendFormat(", IdEmpleado = {0}", idEmpleado).AppendLine()

            ' With no colour value the column is cleared to NULL. Any integer, 0 included, is
            ' stored.
            If color.HasValue Then
                .AppendLine(", Color = " & color.Value.ToString())
            Else
                .AppendLine(", Color = NULL ")
            End If
            .AppendFormat(", NivelAutorizacion = {0}", nivelAutorizacion)

            ' The row is found by document type and number, both quoted and escaped. If no row
            ' matches, the statement runs without error and changes nothing.
            .AppendLine("WHERE TipoDocEmpleado = '" & DuplicarComillas(tipoDocEmpleado) & "'")
            .AppendLine("  AND NroDocEmpleado = '" & DuplicarComillas(nroDocEmpleado) & "'")
        End With
        Return c.ToString
    End Function


    ''' <summary>
    ''' Funci&oacute;n que devuelve el SQL de inserci&oacute;n de una nueva 
    ''' categor&iacute;a.
    ''' </summary>
    ''' <param name="requiereRevisionAdministrativa">Creaci&oacute;n: 20/01/2010</param>
    Public Function Categorias_I(ByVal idCategoria As Integer, _
                                 ByVal nombreCategoria As String, _
                                 ByVal idGrupoCategoria As String, _
                                 ByVal descuentoRecargo As Decimal, _
                                 ByVal IdCaja As Integer, _
                                 ByVal IdTipoComprobante As String, _
                                 ByVal IdCuenta As Long, _
                                 ByVal idInteres As Integer, _
                                 ByVal IdCuentaSecundaria As Long, _
                                 ByVal IdProducto As String, _
                                 ByVal idInteresCuotas As Integer, _
                                 ByVal requiereRevisionAdministrativa As Boolean)
        ' Builds the INSERT for one category with twelve columns. The id, the name, the group and
        ' the surcharge are always written. The cash box, voucher type, the two accounts, the two
        ' interest ids and the product link become NULL when a number is zero or less or a text is
        ' empty. The review flag closes the list.
        Dim c As New System.Text.StringBuilder
        With c
            ' Setting Length to 0 on a new builder has no effect, because the buffer is already
            ' empty.
            .Length = 0
            .AppendLine("INSERT INTO Categorias ")
            .AppendLine("   (IdCategoria")
            .AppendLine("   ,NombreCategoria")
            .AppendLine("   ,IdGrupoCategoria")
            .AppendLine("   ,DescuentoRecargo")
            .AppendLine("   ,IdCaja")
            .AppendLine("   ,IdTipoComprobante")
            .AppendLine("   ,IdCuenta")
            .AppendLine("   ,IdInteres")
            .AppendLine("   ,IdCuentaSecundaria")
            .AppendLine("   ,IdProducto")
            .AppendLine("   ,IdInteresCuotas")
            .AppendLine("   ,RequiereRevisionAdministrativa")
            .AppendLine("  ) VALUES (")
            ' The key opens the value list with no leading comma. Every value after it starts with
            ' a comma, which keeps the optional branches independent of one another.
            .AppendLine(idCategoria.ToString)
            .AppendLine("   ,'" & DuplicarComillas(nombreCategoria) & "'")
            .AppendLine("   ,'" & DuplicarComillas(idGrupoCategoria) & "'")
            ' The surcharge is written even when it is 0, because zero is a valid percentage and
            ' not a missing link.
            .AppendLine("   ," & descuentoRecargo.ToString)
            ' The link columns treat a value greater than 0 as present. An IdCaja of 0, or of -1,
            ' therefore stores NULL.
            If IdCaja > 0 Then
                .AppendLine(" ," & IdCaja.ToString)
            Else
                .AppendLine(" ,NULL")
            End If
            ' The voucher type is text, so its absence is tested with IsNullOrEmpty. Nothing and
            ' "" both give NULL, while a single space counts as present.
            If Not String.IsNullOrEmpty(IdTipoComprobante) Then
                .AppendLine("  ,'" & DuplicarComillas(IdTipoComprobante) & "'")
            Else
                .AppendLine(" ,NULL")
            End If
            ' The account ids are Long values and use the same rule, greater than 0 or NULL.
            If IdCuenta > 0 Then
                .AppendLine("  ," & IdCuenta.ToString & "")
            Else
                .AppendLine(" ,NULL")
            End If
            If idInteres > 0 Then
                .AppendLine("  ," & idInteres.ToString)
            Else
                .AppendLine(" ,NULL")
            End If
            If IdCuentaSecundaria > 0 Then
                .AppendLine("  ," & IdCuentaSecundaria.ToString & "")
            Else
                .AppendLine(" ,NULL")
            End If
            ' The product link is a text key. It is escaped and quoted when it is present, and
            ' NULL otherwise.
            If Not String.IsNullOrEmpty(IdProducto) Then
                .AppendLine("  ,'" & DuplicarComillas(IdProducto) & "'")
            Else
                .AppendLine(" ,NULL")
            End If
            If idInteresCuotas > 0 Then
                .AppendLine("  ," & idInteresCuotas.ToString())
            Else
                .AppendLine(" ,NULL")
            End If
            ' GetStringFromBoolean gives 1 or 0, and the format wraps the result in quotes, so the
            ' column receives the text '1' or '0'.
            .AppendFormat(" ,'{0}'", GetStringFromBoolean(requiereRevisionAdministrativa))
            ' The closing parenthesis goes on its own line after the flag. No trailing comma is
            ' written before it.
            .AppendLine(")")
        End With
        Return c.ToString
    End Function

    ''' <summary>
    ''' Funci&oacute;n que devuelve el SQL de actualizaci&oacute;n de un Categoria.
    ''' </summary>
    ''' <param name="requiereRevisionAdministrativa">Creaci&oacute;n: 20/01/2010</param>
    ''' <remarks>Modificado el 12/10/2010</remarks>
    Public Function Categorias_U(ByVal idCategoria As Integer, _
                                 ByVal nombreCategoria As String, _
                                 ByVal idGrupoCategoria As String, _
                                 ByVal descuentoRecargo As Decimal, _
                                 ByVal IdCaja As Integer, _
                                 ByVal IdTipoComprobante As String, _
                                 ByVal IdCuenta As Long, _
                                 ByVal idInteres As Integer, _
                                 ByVal IdCuentaSecundaria As Long, _
                                 ByVal IdProducto As String, _
                                 ByVal idInteresCuotas As Integer, _
                                 ByVal requiereRevisionAdministrativa As Boolean)
        ' Builds the UPDATE for one category, located by idCategoria in the WHERE clause. Every
        ' other column is rewritten, so a link passed as 0 or as empty text clears the stored link
        ' to NULL rather than leaving it unchanged.
        Dim c As New System.Text.StringBuilder
        With c
            .Length = 0
            .AppendLine("UPDATE Categorias SET ")

            ' The name and the group are always rewritten as quoted text.
            .AppendLine(" NombreCategoria = '" & DuplicarComillas(nombreCategoria) & "', ")
            .AppendLine(" IdGrupoCategoria = '" & DuplicarComillas(idGrupoCategoria) & "', ")
            ' DescuentoRecargo closes the unconditional part with no trailing comma. Each optional
            ' item below starts with its own comma.
            .AppendLine(" DescuentoRecargo = " & descuentoRecargo.ToString() & "")
            ' The same greater-than-0 rule as Categorias_I decides between the stored id and NULL.
            If IdCaja > 0 Then
                .AppendLine("     ,IdCaja = " & IdCaja.ToString)
            Else
                .AppendLine("     ,IdCaja = NULL")
            End If
            If Not String.IsNullOrEmpty(IdTipoComprobante) Then
                .AppendLine("      ,IdTipoComprobante = '" & DuplicarComillas(IdTipoComprobante.ToString) & "'")
            Else
                .AppendLine("      ,IdTipoComprobante = NULL")
            End If
            If IdCuenta > 0 Then
                .AppendLine("      ,IdCuenta = " & IdCuenta.ToString & "")
            Else
                .AppendLine("      ,IdCuenta = NULL")
            End If
            If idInteres > 0 Then
                .AppendLine("      ,IdInteres = " & idInteres.ToString())
            Else
                .AppendLine("      ,IdInteres = NULL")
            End If
            If IdCuentaSecundaria > 0 Then
                .AppendLine("      ,IdCuentaSecundaria = " & IdCuentaSecundaria.ToString & "")
            Else
                .AppendLine("      ,IdCuentaSecundaria = NULL")
            End If
            If Not String.IsNullOrEmpty(IdProducto) Then
                .AppendLine("      ,IdProducto = '" & DuplicarComillas(IdProducto.ToString) & "'")
            Else
                .AppendLine("      ,IdProducto = NULL")
            End If
            If idInteresCuotas > 0 Then
                .AppendLine("      ,IdInteresCuotas = " & idInteresCuotas.ToString())
            Else
                .AppendLine("      ,IdInteresCuotas = NULL")
            End If
            ' The review flag uses the same quoted 1/0 encoding as the insert.
            .AppendFormat(" ,RequiereRevisionAdministrativa = '{0}'", GetStringFromBoolean(requiereRevisionAdministrativa))
            ' The category id is an Integer and is written unquoted in the WHERE clause.
            .AppendLine("WHERE idCategoria = " & idCategoria.ToString)
        End With
        Return c.ToString
    End Function

    ''' <summary>
    ''' The function has no declared return type, so it returns an Object that holds the statement
    ''' string.
    ''' </summary>
    Public Function CategoriasProveedores_I(ByVal idCategoria As Integer, _
                                            ByVal nombreCategoria As String)
        ' Builds a two-column INSERT for a supplier category: the numeric id unquoted, then the
        ' escaped and quoted name.
        Dim c As New System.Text.StringBuilder("")
        With c
            .Length = 0
            .Append("INSERT INTO CategoriasProveedores (")
            .Append("   IdCategoria")
            .Append("  ,NombreCategoria")
            .Append(" ) VALUES (")
            ' The id is always written, 0 included.
            .Append("   " & idCategoria.ToString)
            .Append("  ,'" & DuplicarComillas(nombreCategoria) & "'")
            .Append(")")
        End With
        Return c.ToString
    End Function

    ''' <summary>
    ''' Returns the INSERT for one customer. The column list runs from IdCliente to
    ''' BackupNroVersion, and the value list follows it position by position, so any column that is
    ''' added, removed or moved must change at the same place in both halves. Optional links become
    ''' NULL when they are zero or less, optional texts when they are empty, and nullable dates and
    ''' flags when they have no value.
    ''' </summary>
    Public Function Clientes_I(ByVal IdCliente As Long, _
                               ByVal CodigoCliente As Long, _
                                ByVal nombreCliente As String, _
                                ByVal nombreDeFantasia As String, _
                                ByVal direccion As String, _
                                ByVal direccionAdicional As String, _
                                ByVal idLocalidad As Integer, _
                                ByVal telefono As String, _
                                ByVal fechaNacimiento As Date, _
                                ByVal nroOperacion As Integer, _
                                ByVal correoElectronico As String, _
                                ByVal celular As String, _
                                ByVal nombreTrabajo As String, _
                                ByVal direccionTrabajo As String, _
                                ByVal telefonoTrabajo As String, _
                                ByVal correoTrabajo As String, _
                                ByVal idLocalidadTrabajo As Integer, _
                                ByVal fechaIngresoTrabajo As Date, _
                                ByVal fechaAlta As Date, _
                                ByVal saldoPendiente As Double, _
                                ByVal IdClienteGarante As Long, _
                                ByVal idCategoria As Integer, _
                                ByVal idCategoriaFiscal As Int16, _
                                ByVal cuit As String, _
                                ByVal tipoDocVendedor As String, _
                                ByVal nrodocVendedor As String, _
                                ByVal observacion As String, _
                                ByVal idListaPrecios As Integer, _
                                ByVal IdZonaGeografica As String, _
                                ByVal limiteDeCredito As Double, _
                                ByVal idSucursalAsociada As Integer, _
                                ByVal descuentoRecargoPorc As Decimal, _
                                ByVal Activo As Boolean, _
                                ByVal IdTipoComprobante As String, _
                                ByVal IdFormasPago As Integer, _
                                ByVal IdTransportista As Integer, _
                                ByVal IngresosBrutos As String, _
                                ByVal InscriptoIBStaFe As Boolean, _
                                ByVal LocalIB As Boolean, _
                                ByVal ConvMultilateralIB As Boolean, _
                                ByVal NumeroLote As Long, _
                                ByVal IdCaja As Integer, _
                                ByVal GeoLocalizacionLat As Double, _
                                ByVal GeoLocalizacionLng As Double, _
                                ByVal IdTipoDeExension As Int16, _
                                ByVal AnioExension As Integer, _
                                ByVal NroCertExension As String, _
                                ByVal NroCertPropio As String, _
                                ByVal tipoDocCliente As String, _
                                ByVal nroDocCliente As Long, _
                                ByVal descuentoRecargoPorc2 As Decimal, _
                                ByVal IdClienteCtaCte As Long, _
                                ByVal paginaWeb As String, _
                                ByVal LimiteDiasVtoFactura As Integer, _
                                ByVal ModificarDatos As Boolean, _
                                ByVal EsResidente As Boolean, _
                                ByVal CorreoAdministrativo As String, _
                                ByVal IdEstadoCliente As Integer, _
                                ByVal IdCobrador As Integer, _
                                ByVal IdTipoCliente As Integer, _
                                ByVal HoraInicio As String, _
                                ByVal HoraFin As String, _
                                ByVal HoraInicio2 As String, _
                                ByVal HoraFin2 As String, _
                                ByVal HoraSabInicio As String, _
                                ByVal HoraSabFin As String, _
                                ByVal HoraSabInicio2 As String, _
                                ByVal HoraSabFin2 As String, _
                                ByVal HoraDomInicio As String, _
                                ByVal HoraDomFin As String, _
                                ByVal HoraDomInicio2 As String, _
                                ByVal HoraDomFin2 As String, _
                                ByVal HorarioCorrido As Boolean, _
                                ByVal HorarioCorridoSab As Boolean, _
                                ByVal HorarioCorridoDom As Boolean, _
                                ByVal NroVersion As String, _
                                ByVal FechaActualizacionVersion As Date?, _
                                ByVal FechaInicio As Date?, _
                                ByVal FechaInicioReal As Date?, _
                                ByVal VencimientoLicencia As Date?, _
                                ByVal BackupAutoCuenta As String, _
                                ByVal BackupAutoConfig As Boolean?, _
                                ByVal TienePreciosConIVA As Boolean?, _
                                ByVal ConsultaPreciosConIVA As Boolean?, _
                                ByVal TieneServidorDedicado As Boolean?, _
                                ByVal MotorBaseDatos As String, _
                                ByVal CantidadDePCs As Integer, _
                                ByVal HorasCapacitacionPactadas As Integer, _
                                ByVal HorasCapacitacionRealizadas As Integer, _
                                ByVal CBU As String, _
                                ByVal IdBanco As Integer, _
                                ByVal IdCuentaBancariaClase As Integer, _
                                ByVal NumeroCuentaBancaria As String, _
                                ByVal CuitCtaBancaria As String, _
                                ByVal usaArchivoAImprimir2 As Boolean, _
                                ByVal cantidadVisitas As Integer, _
                                ByVal BackupNroVersion As String)
        ' The builder starts empty, so the statement contains only what this call appends.
        Dim c As New System.Text.StringBuilder("")
        With c
            ' AppendFormat with no arguments appends its text unchanged, so here it acts like
            ' Append. Its text must stay free of braces, because a brace would be read as a format
            ' placeholder and throw a FormatException.
            .AppendFormat("INSERT INTO Clientes ")
            .AppendFormat("(IdCliente,")
            .AppendFormat("CodigoCliente,")
            .AppendFormat("NombreCliente, ")
            .Append("NombreDeFantasia, ")
            .Append("Direccion, ")
            .AppendLine("DireccionAdicional,")
            .Append("IdLocalidad, ")
            .Append("Telefono, ")
            .Append("FechaNacimiento, ")
            .Append("NroOperacion, ")
            .Append("CorreoElectronico, ")
            .Append("Celular, ")
            .Append("NombreTrabajo, ")
            .Append("DireccionTrabajo, ")
            .Append("TelefonoTrabajo, ")
            .Append("CorreoTrabajo, ")
            .Append("IdLocalidadTrabajo, ")
            .Append("FechaIngresoTrabajo, ")
            .Append("FechaAlta, ")
            .Append("SaldoPendiente, ")
            .AppendFormat("IdClienteGarante,")
            .Append("IdCategoria,  ")
            .Append("IdCategoriaFiscal, ")
            .Append("Cuit, ")
            .Append("TipoDocVendedor, ")
            .Append("NroDocVendedor, ")
            .Append("Observacion, ")
            .Append("idListaPrecios, ")
            .Append("IdZonaGeografica, ")
            .Append("LimiteDeCredito, ")
            .Append("IdSucursalAsociada, ")
            .Append("DescuentoRecargoPorc, ")
            .Append("Activo, ")
            .Append("IdTipoComprobante, ")
            .Append("IdFormasPago, ")
            .Append("IdTransportista,")
            .Append("IngresosBrutos,")
            .Append("InscriptoIBStaFe,")
            .Append("LocalIB,")
            .Append("ConvMultilateralIB,")
            .Append("NumeroLote,")
            .Append("IdCaja,")
            .Append("GeoLocalizacionLat,")
            .Append("GeoLocalizacionLng,")
            .Append("IdTipoDeExension,")
            .Append("AnioExension,")
            .Append("NroCertExension,")
            .Append("NroCertPropio,")
            .AppendFormat(" TipoDocCliente,")
            .AppendFormat(" NroDocCliente,")

            .Append(" DescuentoRecargoPorc2, ")
            .AppendFormat(" IdClienteCtaCte,")

            .Append(" PaginaWeb,")
            .Append(" LimiteDiasVtoFactura,")
            .Append(" ModificarDatos,")
            .Append(" EsResidente,")
            .Append(" CorreoAdministrativo")
            ' The column is named IdEstado, and its value comes from the IdEstadoCliente argument
            ' further down.
            .Append(" ,IdEstado")
            .Append(" ,IdCobrador")
            .Append(" ,IdTipoCliente")
            .Append(" ,HoraInicio")
            .Append(" ,HoraFin")
            .Append(" ,HoraInicio2")
            .Append(" ,HoraFin2")
            .Append(" ,HoraSabInicio")
            .Append(" ,HoraSabFin")
            .Append(" ,HoraSabInicio2")
            .Append(" ,HoraSabFin2")
            .Append(" ,HoraDomInicio")
            .Append(" ,HoraDomFin")
            .Append(" ,HoraDomInicio2")
            .Append(" ,HoraDomFin2")
            .Append(" ,HorarioCorrido")
            .Append(" ,HorarioCorridoSab")
            .Append(" ,HorarioCorridoDom")

            ' The version, licence and backup columns are followed by hardware and training
            ' counts. Their values appear in the same order after the opening-hours values.
            .Append(" ,NroVersion")
            .Append(" ,FechaActualizacionVersion")
            .Append(" ,FechaInicio")
            .Append(" ,FechaInicioReal")
            .Append(" ,VencimientoLicencia")
            .Append(" ,BackupAutoCuenta")
            .Append(" ,BackupAutoConfig")
            .Append(" ,TienePreciosConIVA")
            .Append(" ,ConsultaPreciosConIVA")
            .Append(" ,TieneServidorDedicado")
            .Append(" ,MotorBaseDatos")
            .Append(" ,CantidadDePCs")
            .Append(" ,HorasCapacitacionPactadas")
            .Append(" ,HorasCapacitacionRealizadas")

            ' The bank columns and the last three columns close the list. AppendLine only adds
            ' line breaks between them.
            .AppendLine("           ,CBU")
            .AppendLine("           ,IdBanco")
            .AppendLine("           ,IdCuentaBancariaClase")
            .AppendLine("           ,NumeroCuentaBancaria")
            .AppendLine("           ,CuitCtaBancaria")
            .AppendLine("           ,UsaArchivoAImprimir2")
            .AppendLine("           ,CantidadVisitas")
            .AppendLine("           ,BackupNroVersion")

            ' From here the values follow the column list one by one, each separated by a comma.
            .Append(") VALUES (")
            ' IdCliente and CodigoCliente are Long values, written unquoted and always present.
            .Append(IdCliente.ToString() & ", ")
            .Append(CodigoCliente.ToString() & ", ")
            .Append("'" & DuplicarComillas(nombreCliente) & "', ")
            .Append("'" & DuplicarComillas(nombreDeFantasia) & "', ")
            .Append("'" & DuplicarComillas(direccion) & "', ")
            ' direccionAdicional goes through the {0} placeholder. String formatting turns a
            ' Nothing argument into empty text, so the column receives '' in that case.
            .AppendFormat("'{0}',", DuplicarComillas(direccionAdicional))
            .Append(idLocalidad & ", ")
            .Append("'" & DuplicarComillas(telefono) & "', ")
            ' The literal #12:00:00 AM# has no date part, so it equals the default value of Date.
            ' An unset birth date therefore becomes NULL, and any other date is written at
            ' 00:00:00 because ObtenerFecha receives False.
            If fechaNacimiento = #12:00:00 AM# Then
                .Append("null, ")
            Else
                .Append("'" & ObtenerFecha(fechaNacimiento, False) & "', ")
            End If

            ' nroOperacion is an Integer but is written inside quotes, so the number is sent as
            ' text. For example, 15 becomes '15'.
            .Append("'" & nroOperacion & "', ")
            .Append("'" & DuplicarComillas(correoElectronico) & "', ")
            .Append("'" & DuplicarComillas(celular) & "', ")
            .Append("'" & DuplicarComillas(nombreTrabajo) & "', ")
            .Append("'" & DuplicarComillas(direccionTrabajo) & "', ")
            .Append("'" & DuplicarComillas(telefonoTrabajo) & "', ")
            .Append("'" & DuplicarComillas(correoTrabajo) & "', ")
            ' A work locality of 0 or less stores NULL. The AppendLine in that branch adds only
            ' whitespace.
            If idLocalidadTrabajo > 0 Then
                .Append(idLocalidadTrabajo.ToString() & ", ")
            Else
                .AppendLine("NULL, ")
            End If

            ' The work start date has no NULL branch. An unset value is formatted as the default
            ' date, giving 00010101 00:00:00. The registration date keeps its real time of day
            ' because ObtenerFecha is called with True.
            .Append("'" & ObtenerFecha(fechaIngresoTrabajo, False) & "', ")
            .Append("'" & ObtenerFecha(fechaAlta, True) & "', ")
            ' saldoPendiente is a Double written unquoted with its default text. Zero is stored as
            ' 0.
            .Append("" & saldoPendiente.ToString() & ", ")
            ' A guarantor id of 0 or less means there is no guarantor and stores NULL.
            If IdClienteGarante > 0 Then
                .Append("" & IdClienteGarante & ", ")
            Else
                .Append("null, ")
            End If
            ' The category and the fiscal category are always written as bare numbers. Neither has
            ' a NULL branch.
            .Append(" " & idCategoria & ", ")
            .Append(" " & idCategoriaFiscal & ", ")
            ' The CUIT, the seller document pair and the observation are always quoted. An empty
            ' argument is stored as '' and not as NULL.
            .Append(" '" & DuplicarComillas(cuit) & "', ")
            .Append(" '" & DuplicarComillas(tipoDocVendedor) & "', ")
            .Append(" '" & DuplicarComillas(nrodocVendedor) & "', ")
            .Append(" '" & DuplicarComillas(observacion) & "', ")
            .Append(idListaPrecios.ToString & ",")
            .Append(" '" & DuplicarComillas(IdZonaGeografica) & "', ")
            ' The credit limit is written even when it is 0, so 0 is stored as a limit of zero.
            .Append(limiteDeCredito.ToString & ", ")
            ' A branch id of 0 or less stores NULL. Any positive id is written with a trailing
            ' comma.
            If idSucursalAsociada > 0 Then
                .Append(idSucursalAsociada.ToString & ", ")
            Else
                .AppendLine("NULL, ")
            End If
            .Append(descuentoRecargoPorc.ToString & ", ")
            ' Boolean.ToString gives True or False, so Activo is stored from the quoted text
            ' 'True' or 'False'. This differs from the flags written further down through
            ' GetStringFromBoolean.
            .Append(" '" & Activo.ToString & "',")
            ' The voucher type, payment form, carrier and gross-income number become NULL when
            ' they are empty or not greater than 0.
            If Not String.IsNullOrEmpty(IdTipoComprobante) Then
                .Append(" '" & DuplicarComillas(IdTipoComprobante.ToString) & "', ")
            Else
                .AppendLine("NULL, ")
            End If
            If IdFormasPago > 0 Then
                .Append(IdFormasPago.ToString & ", ")
            Else
                .AppendLine("NULL, ")
            End If
            If IdTransportista > 0 Then
                .Append(IdTransportista.ToString & ", ")
            Else
                .AppendLine("NULL, ")
            End If
            If Not String.IsNullOrEmpty(IngresosBrutos) Then
                .Append(" '" & DuplicarComillas(IngresosBrutos.ToString) & "', ")
            Else
                .AppendLine("NULL, ")
            End If
            ' When InscriptoIBStaFe is False, the two dependent flags are forced to 'False'
            ' whatever LocalIB and ConvMultilateralIB hold. The first of the three still comes
            ' from the argument, so in that branch it also reads 'False'.
            If InscriptoIBStaFe Then
                .Append(" '" & InscriptoIBStaFe.ToString & "',")
                .Append(" '" & LocalIB.ToString & "',")
                .Append(" '" & ConvMultilateralIB.ToString & "',")
            Else
                .Append(" '" & InscriptoIBStaFe.ToString & "',")
                .Append(" 'False',")
                .Append(" 'False',")
            End If

            ' A batch number, cash box or coordinate that is absent gives NULL. The coordinates
            ' treat exactly 0 as absent, while the two ids treat 0 or less as absent.
            If NumeroLote > 0 Then
                .Append(NumeroLote.ToString & ",")
            Else
                .AppendLine("NULL, ")
            End If

            If IdCaja > 0 Then
                .Append(IdCaja.ToString & ",")
            Else
                .AppendLine("NULL,")
            End If
            If GeoLocalizacionLat <> 0 Then
                .Append(GeoLocalizacionLat.ToString & ",")
            Else
                .AppendLine("NULL,")
            End If
            If GeoLocalizacionLng <> 0 Then
                .Append(GeoLocalizacionLng.ToString & ",")
            Else
                .AppendLine("NULL,")
            End If
            ' IdTipoDeExension uses >= 0, so 0 is a stored value and only a negative number such
            ' as -1 becomes NULL. AnioExension, which follows, already treats 0 as absent.
            If IdTipoDeExension >= 0 Then
                .Append(IdTipoDeExension.ToString & ",")
            Else
                .AppendLine("NULL,")
            End If
            If AnioExension > 0 Then
                .Append(AnioExension.ToString & ",")
            Else
                .AppendLine("NULL,")
            End If
            ' The exemption and own-certificate numbers are escaped and quoted when they are
            ' present, and NULL when they are Nothing or empty.
            If Not String.IsNullOrEmpty(NroCertExension) Then
                .Append(" '" & DuplicarComillas(NroCertExension.ToString) & "', ")
            Else
                .AppendLine("NULL, ")
            End If
            If Not String.IsNullOrEmpty(NroCertPropio) Then
                .Append(" '" & DuplicarComillas(NroCertPropio.ToString) & "', ")
            Else
                .AppendLine("NULL, ")
            End If

            ' The customer document is kept as a pair. Only a document number greater than 0
            ' writes both the quoted type and the number. Otherwise both columns get NULL, even
            ' when tipoDocCliente holds text.
            If nroDocCliente > 0 Then
                .Append("'" & DuplicarComillas(tipoDocCliente) & "',")
                .Append("" & nroDocCliente.ToString & ",")
            Else
                .Append("null, ")
                .Append("null, ")
            End If
            ' The second discount is always written, 0 included.
            .Append(descuentoRecargoPorc2.ToString & ",")
            ' A current-account customer id of 0 or less stores NULL.
            If IdClienteCtaCte > 0 Then
                .Append(IdClienteCtaCte & ",")
            Else
                .Append("null, ")
            End If

            ' The web page is always quoted. An empty value is stored as ''.
            .Append("'" & DuplicarComillas(paginaWeb) & "',")
            .Append(LimiteDiasVtoFactura.ToString & ",")
            ' Joining a Boolean with & converts it to True or False, so ModificarDatos and
            ' EsResidente are stored as quoted text, the same way as Activo.
            .Append("'" & ModificarDatos & "',")
            .Append("'" & EsResidente & "', ")
            .Append("'" & DuplicarComillas(CorreoAdministrativo) & "'")
            ' The state id has no NULL branch, so 0 is written as 0. Its value fills the IdEstado
            ' column.
            .Append("," & IdEstadoCliente.ToString())

            ' The collector and customer-type ids are always written as bare numbers through {0}.
            .AppendFormat(", {0}", IdCobrador)
            .AppendFormat(", {0}", IdTipoCliente)
            ' The twelve opening-hour texts are quoted as given, after their quotes are doubled.
            ' An empty or Nothing hour becomes ''.
            .AppendFormat(", '{0}'", DuplicarComillas(HoraInicio))
            .AppendFormat(", '{0}'", DuplicarComillas(HoraFin))
            .AppendFormat(", '{0}'", DuplicarComillas(HoraInicio2))
            .AppendFormat(", '{0}'", DuplicarComillas(HoraFin2))
            .AppendFormat(", '{0}'", DuplicarComillas(HoraSabInicio))
            .AppendFormat(", '{0}'", DuplicarComillas(HoraSabFin))
            .AppendFormat(", '{0}'", DuplicarComillas(HoraSabInicio2))
            .AppendFormat(", '{0}'", DuplicarComillas(HoraSabFin2))
            .AppendFormat(", '{0}'", DuplicarComillas(HoraDomInicio))
            .AppendFormat(", '{0}'", DuplicarComillas(HoraDomFin))
            .AppendFormat(", '{0}'", DuplicarComillas(HoraDomInicio2))
            .AppendFormat(", '{0}'", DuplicarComillas(HoraDomFin2))
            ' The three continuous-hours flags are plain Booleans, so they are written as the
            ' quoted text '1' or '0'.
            .AppendFormat(", '{0}'", GetStringFromBoolean(HorarioCorrido))
            .AppendFormat(", '{0}'", GetStringFromBoolean(HorarioCorridoSab))
            .AppendFormat(", '{0}'", GetStringFromBoolean(HorarioCorridoDom))
            ' The version number is always quoted, even when it is empty.
            .AppendFormat(", '{0}'", DuplicarComillas(NroVersion))
            ' Each nullable date becomes NULL when it has no value. When it has one, it is written
            ' with its time in the pattern yyyyMMdd HH:mm:ss, where HH is the 24-hour clock, so
            ' 9:05:03 in the evening appears as 21:05:03.
            If FechaActualizacionVersion.HasValue Then
                .AppendFormat(", '{0}'", FechaActualizacionVersion.Value.ToString("yyyyMMdd HH:mm:ss"))
            Else
                .AppendFormat(", null")
            End If
            If FechaInicio.HasValue Then
                .AppendFormat(", '{0}'", FechaInicio.Value.ToString("yyyyMMdd HH:mm:ss"))
            Else
                .AppendFormat(", null")
            End If
            If FechaInicioReal.HasValue Then
                .AppendFormat(", '{0}'", FechaInicioReal.Value.ToString("yyyyMMdd HH:mm:ss"))
            Else
                .AppendFormat(", null")
            End If
            If VencimientoLicencia.HasValue Then
                .AppendFormat(", '{0}'", VencimientoLicencia.Value.ToString("yyyyMMdd HH:mm:ss"))
            Else
                .AppendFormat(", null")
            End If
            ' The backup account is always quoted text.
            .AppendFormat(", '{0}'", DuplicarComillas(BackupAutoCuenta))
            ' The nullable flags use the Boolean? overload of GetStringFromBoolean and are left
            ' unquoted, so a missing value becomes the keyword NULL and a set value becomes 1 or
            ' 0. Quoting them would store the text 'NULL' instead of a null.
            .AppendFormat(", {0}", GetStringFromBoolean(BackupAutoConfig))
            .AppendFormat(", {0}", GetStringFromBoolean(TienePreciosConIVA))
            .AppendFormat(", {0}", GetStringFromBoolean(ConsultaPreciosConIVA))
            .AppendFormat(", {0}", GetStringFromBoolean(TieneServidorDedicado))
            ' The database engine name is quoted text. The three counts after it are bare numbers
            ' and are always written.
            .AppendFormat(", '{0}'", DuplicarComillas(MotorBaseDatos))
            .AppendFormat(", {0}", CantidadDePCs)
            .AppendFormat(", {0}", HorasCapacitacionPactadas)
            .AppendFormat(", {0}", HorasCapacitacionRealizadas)

            ' Among the bank fields, an empty CBU, account number or account CUIT stores null, and
            ' so does a bank or account-class id of 0 or less.
            If Not String.IsNullOrEmpty(CBU) Then
                .AppendFormat("           ,'{0}'", DuplicarComillas(CBU))
            Else
                .AppendFormat("           ,null")
            End If
            If IdBanco > 0 Then
                .AppendFormat("           ,{0}", IdBanco)
            Else
                .AppendFormat("           ,null")
            End If
            If IdCuentaBancariaClase > 0 Then
                .AppendFormat("           ,{0}", IdCuentaBancariaClase)
            Else
                .AppendFormat("           ,null")
            End If
            If Not String.IsNullOrEmpty(NumeroCuentaBancaria) Then
                .AppendFormat("           ,'{0}'", DuplicarComillas(NumeroCuentaBancaria))
            Else
                .AppendFormat("           ,null")
            End If
            If Not String.IsNullOrEmpty(CuitCtaBancaria) Then
                .AppendFormat("           ,'{0}'", DuplicarComillas(CuitCtaBancaria))
            Else
                .AppendFormat("           ,null")
            End If
            ' usaArchivoAImprimir2 is a plain Boolean, so it is always written as 1 or 0,
            ' unquoted.
            .AppendFormat("           ,{0}", GetStringFromBoolean(usaArchivoAImprimir2))
            .AppendFormat("           ,{0}", cantidadVisitas).AppendLine()
            ' BackupNroVersion is the last value, matching the last column, and it is always
            ' quoted.
            .AppendFormat("           ,'{0}'", DuplicarComillas(BackupNroVersion)).AppendLine()
            .Append(")")
        End With
        ' The returned string holds the whole statement, with the closing parenthesis appended
        ' just before.
        Return c.ToString
    End Function

    ''' <summary>
    ''' Returns the UPDATE for one customer, located by IdCliente in the final WHERE clause. It
    ''' takes the same argument list as Clientes_I and applies the same NULL rules to the same
    ''' columns, with the differences noted below. IdCliente appears only in the WHERE clause, so it
    ''' cannot be changed through this statement.
    ''' </summary>
    Public Function Clientes_U(ByVal IdCliente As Long, _
                               ByVal CodigoCliente As Long, _
                               ByVal nombreCliente As String, _
                               ByVal nombreDeFantasia As String, _
                               ByVal direccion As String, _
                               ByVal direccionAdicional As String, _
                               ByVal idLocalidad As Integer, _
                               ByVal telefono As String, _
                               ByVal fechaNacimiento As Date, _
                               ByVal nroOperacion As Integer, _
                               ByVal correoElectronico As String, _
                               ByVal celular As String, _
                               ByVal nombreTrabajo As String, _
                               ByVal direccionTrabajo As String, _
                               ByVal telefonoTrabajo As String, _
                               ByVal correoTrabajo As String, _
                               ByVal idLocalidadTrabajo As Integer, _
                               ByVal fechaIngresoTrabajo As Date, _
                               ByVal fechaAlta As Date, _
                               ByVal saldoPendiente As Double, _
                               ByVal IdClienteGarante As Long, _
                               ByVal idCategoria As Integer, _
                               ByVal idCategoriaFiscal As Int16, _
                               ByVal cuit As String, _
                               ByVal tipoDocVendedor As String, _
                               ByVal nrodocVendedor As String, _
                               ByVal observacion As String, _
                               ByVal idListaPrecios As Integer, _
                               ByVal IdZonaGeografica As String, _
                               ByVal limiteDeCredito As Double, _
                               ByVal idSucursalAsociada As Integer, _
                               ByVal descuentoRecargoPorc As Decimal, _
                               ByVal Activo As Boolean, _
                               ByVal IdTipoComprobante As String, _
                               ByVal IdFormasPago As Integer, _
                               ByVal IdTransportista As Integer, _
                               ByVal IngresosBrutos As String, _
                               ByVal InscriptoIBStaFe As Boolean, _
                               ByVal LocalIB As Boolean, _
                               ByVal ConvMultilateralIB As Boolean, _
                               ByVal NumeroLote As Long, _
                               ByVal IdCaja As Integer, _
                               ByVal GeoLocalizacionLat As Double, _
                               ByVal GeoLocalizacionLng As Double, _
                               ByVal IdTipoDeExension As Int16, _
                               ByVal AnioExension As Integer, _
                               ByVal NroCertExension As String, _
                               ByVal NroCertPropio As String, _
                               ByVal tipoDocCliente As String, _
                               ByVal nroDocCliente As Long, _
                               ByVal descuentoRecargoPorc2 As Decimal, _
                               ByVal IdClienteCtaCte As Long, _
                               ByVal paginaWeb As String, _
                               ByVal LimiteDiasVtoFactura As Integer, _
                               ByVal ModificarDatos As Boolean, _
                               ByVal EsResidente As Boolean, _
                               ByVal CorreoAdministrativo As String, _
                               ByVal IdEstadoCliente As Integer, _
                               ByVal IdCobrador As Integer, _
                               ByVal IdTipoCliente As Integer, _
                               ByVal HoraInicio As String, _
                               ByVal HoraFin As String, _
                               ByVal HoraInicio2 As String, _
                               ByVal HoraFin2 As String, _
                               ByVal HoraSabInicio As String, _
                               ByVal HoraSabFin As String, _
                               ByVal HoraSabInicio2 As String, _
                               ByVal HoraSabFin2 As String, _
                               ByVal HoraDomInicio As String, _
                               ByVal HoraDomFin As String, _
                               ByVal HoraDomInicio2 As String, _
                               ByVal HoraDomFin2 As String, _
                               ByVal HorarioCorrido As Boolean, _
                               ByVal HorarioCorridoSab As Boolean, _
                               ByVal HorarioCorridoDom As Boolean, _
                               ByVal NroVersion As String, _
                               ByVal FechaActualizacionVersion As Date?, _
                               ByVal FechaInicio As Date?, _
                               ByVal FechaInicioReal As Date?, _
                               ByVal VencimientoLicencia As Date?, _
                               ByVal BackupAutoCuenta As String, _
                               ByVal BackupAutoConfig As Boolean?, _
                               ByVal TienePreciosConIVA As Boolean?, _
                               ByVal ConsultaPreciosConIVA As Boolean?, _
                               ByVal TieneServidorDedicado As Boolean?, _
                               ByVal MotorBaseDatos As String, _
                               ByVal CantidadDePCs As Integer, _
                               ByVal HorasCapacitacionPactadas As Integer, _
                               ByVal HorasCapacitacionRealizadas As Integer, _
                               ByVal CBU As String, _
                               ByVal IdBanco As Integer, _
                               ByVal IdCuentaBancariaClase As Integer, _
                               ByVal NumeroCuentaBancaria As String, _
                               ByVal CuitCtaBancaria As String, _
                               ByVal usaArchivoAImprimir2 As Boolean, _
                               ByVal cantidadVisitas As Integer, _
                               ByVal BackupNroVersion As String)
        ' Setting Length to 0 on a new builder leaves it empty. The statement is built only from
        ' this call's arguments.
        Dim c As New System.Text.StringBuilder("")
        With c
            .Length = 0
            .AppendFormat("UPDATE Clientes ")
            ' The first SET item has no leading comma. Every later item starts with one, so any
            ' branch can be appended without tracking a pending separator.
            .AppendFormat("   SET  NombreCliente = '{0}'", DuplicarComillas(nombreCliente)).AppendLine()
            .AppendLine("     , NombreDeFantasia = '" & DuplicarComillas(nombreDeFantasia) & "'")
            .AppendLine("     , Direccion = '" & DuplicarComillas(direccion) & "'")
            ' direccionAdicional goes through {0}, so a Nothing value is written as ''.
            .AppendFormat("     ,DireccionAdicional = '{0}'", DuplicarComillas(direccionAdicional))
            .AppendLine("     , IdLocalidad = " & idLocalidad & "")
            .AppendLine("     , Telefono = '" & DuplicarComillas(telefono) & "'")
            ' This is the same default-date test as in the insert: an unset birth date clears the
            ' column to NULL.
            If fechaNacimiento = #12:00:00 AM# Then
                .AppendLine("     , FechaNacimiento = null")
            Else
                .AppendLine("     , FechaNacimiento = '" & ObtenerFecha(fechaNacimiento, False) & "'")
            End If
            ' In this statement the operation number is written unquoted, as digits.
            .AppendLine("     , NroOperacion = " & nroOperacion.ToString())
            .AppendLine("     , CorreoElectronico = '" & DuplicarComillas(correoElectronico) & "'")
            .AppendLine("     , Celular = '" & DuplicarComillas(celular) & "'")
            .AppendLine("     , NombreTrabajo = '" & DuplicarComillas(nombreTrabajo) & "'")
            .AppendLine("     , DireccionTrabajo = '" & DuplicarComillas(direccionTrabajo) & "'")
            .AppendLine("     , TelefonoTrabajo = '" & DuplicarComillas(telefonoTrabajo) & "'")
            .AppendLine("     , CorreoTrabajo = '" & DuplicarComillas(correoTrabajo) & "'")
            If idLocalidadTrabajo > 0 Then
                .AppendLine("     , IdLocalidadTrabajo = " & idLocalidadTrabajo.ToString)
            Else
                .AppendLine("     , IdLocalidadTrabajo = NULL")
            End If
            ' The work start date has no NULL branch here either. An unset value is written as
            ' 00010101 00:00:00.
            .AppendLine("     , FechaIngresoTrabajo = '" & ObtenerFecha(fechaIngresoTrabajo, False) & "'")
            .AppendLine("     , FechaAlta = '" & ObtenerFecha(fechaAlta, True) & "'")
            .AppendLine("     , SaldoPendiente = " & saldoPendiente.ToString())

            ' A guarantor of 0 or less clears the link to NULL.
            If IdClienteGarante > 0 Then
                .AppendFormat(", IdClienteGarante = {0}", IdClienteGarante).AppendLine()
            Else
                .AppendFormat(", IdClienteGarante = NULL ")
            End If

            .AppendLine(", IdCategoria = " & idCategoria.ToString)
            .AppendLine(", IdCategoriaFiscal = " & idCategoriaFiscal.ToString)
            ' cuit is trimmed before its length is tested, so a value of only spaces clears the
            ' column to NULL, while the stored value itself is not trimmed. cuit must not be
            ' Nothing, because calling Trim on Nothing throws a NullReferenceException.
            If cuit.Trim.Length > 0 Then
                .AppendLine(", Cuit = '" & DuplicarComillas(cuit) & "' ")
            Else
                .AppendLine(", Cuit = NULL ")
            End If
            .AppendLine(", TipoDocVendedor = '" & DuplicarComillas(tipoDocVendedor) & "' ")
            .AppendLine(", NroDocVendedor = '" & DuplicarComillas(nrodocVendedor) & "' ")
            ' observacion follows the same trim rule as cuit. It must not be Nothing for the same
            ' reason.
            If observacion.Trim.Length > 0 Then
                .AppendLine(", Observacion = '" & DuplicarComillas(observacion) & "' ")
            Else
                .AppendLine(", Observacion = NULL ")
            End If
            .AppendLine(", idListaPrecios = " & idListaPrecios.ToString())
            .AppendLine(", IdZonaGeografica = '" & DuplicarComillas(IdZonaGeografica) & "'")
            .AppendLine(", LimiteDeCredito = " & limiteDeCredito.ToString())
            ' A branch id of 0 or less clears the associated branch.
            If idSucursalAsociada > 0 Then
                .AppendLine(", idSucursalAsociada = " & idSucursalAsociada.ToString)
            Else
                .AppendLine(", idSucursalAsociada = NULL ")
            End If
            .AppendLine(", DescuentoRecargoPorc = " & descuentoRecargoPorc.ToString)
            ' Activo is stored from the quoted text 'True' or 'False', matching the insert.
            .AppendLine(", Activo = '" & Activo.ToString & "'")
            If Not String.IsNullOrEmpty(IdTipoComprobante) Then
                .AppendLine(", IdTipoComprobante = '" & DuplicarComillas(IdTipoComprobante) & "'")
            Else
                .AppendLine(", IdTipoComprobante = NULL ")
            End If
            If IdFormasPago > 0 Then
                .AppendLine(", idFormasPago = " & IdFormasPago.ToString)
            Else
                .AppendLine(", idFormasPago = NULL ")
            End If
            If IdTransportista > 0 Then
                .AppendLine(", IdTransportista = " & IdTransportista.ToString)
            Else
                .AppendLine(", IdTransportista = NULL ")
            End If
            If Not String.IsNullOrEmpty(IngresosBrutos) Then
                .AppendLine(", IngresosBrutos = '" & DuplicarComillas(IngresosBrutos) & "'")
            Else
                .AppendLine(", IngresosBrutos = NULL ")
            End If
            ' The dependent gross-income flags are forced to 'False' whenever InscriptoIBStaFe is
            ' False, the same as in Clientes_I.
            If InscriptoIBStaFe Then
                .AppendLine(", InscriptoIBStaFe = '" & InscriptoIBStaFe.ToString & "'")
                .AppendLine(", LocalIB = '" & LocalIB.ToString & "'")
                .AppendLine(", ConvMultilateralIB = '" & ConvMultilateralIB.ToString & "'")
            Else
                .AppendLine(", InscriptoIBStaFe = '" & InscriptoIBStaFe.ToString & "'")
                .AppendLine(", LocalIB = 'False'")
                .AppendLine(", ConvMultilateralIB = 'False'")
            End If
            If NumeroLote > 0 Then
                .AppendLine(", NumeroLote = " & NumeroLote.ToString())
            Else
                .AppendLine(", NumeroLote = NULL ")
            End If
            If IdCaja > 0 Then
                .AppendLine(", IdCaja = " & IdCaja.ToString())
            Else
                .AppendLine(", IdCaja = NULL ")
            End If
            If GeoLocalizacionLat <> 0 Then
                .AppendLine(", GeoLocalizacionLat = " & GeoLocalizacionLat.ToString)
            Else
                .AppendLine(", GeoLocalizacionLat = NULL ")
            End If
            If GeoLocalizacionLng <> 0 Then
                .AppendLine(", GeoLocalizacionLng = " & GeoLocalizacionLng.ToString)
            Else
                .AppendLine(", GeoLocalizacionLng = NULL ")
            End If
            ' Here too only a negative exemption type clears the column, and 0 is kept as a value.
            If IdTipoDeExension >= 0 Then
                .AppendLine(", IdTipoDeExension = " & IdTipoDeExension.ToString)
            Else
                .AppendLine(", IdTipoDeExension = NULL ")
            End If
            ' The three exemption columns are kept only while InscriptoIBStaFe is True, so turning
            ' that flag off clears all three to NULL. Any non-zero year, including a negative one,
            ' is kept. And evaluates both sides, which does nothing harmful here because both are
            ' plain tests without side effects.
            If AnioExension <> 0 And InscriptoIBStaFe Then
                .AppendLine(", AnioExension = " & AnioExension.ToString)
            Else
                .AppendLine(", AnioExension = NULL ")
            End If
            If Not String.IsNullOrEmpty(NroCertExension) And InscriptoIBStaFe Then
                .AppendLine(", NroCertExension = '" & DuplicarComillas(NroCertExension) & "'")
            Else
                .AppendLine(", NroCertExension = NULL ")
            End If
            If Not String.IsNullOrEmpty(NroCertPropio) And InscriptoIBStaFe Then
                .AppendLine(", NroCertPropio = '" & DuplicarComillas(NroCertPropio) & "'")
            Else
                .AppendLine(", NroCertPropio = NULL ")
            End If
            ' This follows the document-pair rule of the insert: a document number of 0 or less
            ' clears both the type and the number.
            If nroDocCliente > 0 Then
                .AppendFormat(" ,TipoDocCliente = '{0}'", DuplicarComillas(tipoDocCliente)).AppendLine()
                .AppendFormat(" ,NroDocCliente = {0}", nroDocCliente.ToString).AppendLine()
            Else
                .AppendFormat(", TipoDocCliente = NULL ")
                .AppendFormat(", NroDocCliente = NULL ")
            End If

            ' The second discount is always rewritten.
            .AppendLine(", DescuentoRecargoPorc2 = " & descuentoRecargoPorc2.ToString)
            ' A current-account customer id of 0 or less clears the link.
            If IdClienteCtaCte > 0 Then
                .AppendFormat(" ,IdClienteCtaCte = {0}", IdClienteCtaCte).AppendLine()
            Else
                .AppendFormat(", IdClienteCtaCte = NULL ")
            End If

            .AppendLine(", paginaWeb = '" & DuplicarComillas(paginaWeb) & "'")
            .AppendLine(", LimiteDiasVtoFactura = " & LimiteDiasVtoFactura.ToString)
            ' ModificarDatos and EsResidente are written as the quoted text 'True' or 'False'.
            .AppendLine(", ModificarDatos = '" & ModificarDatos.ToString() & "'")
            .AppendLine(", EsResidente = '" & EsResidente.ToString() & "'")
            .AppendLine(", CorreoAdministrativo = '" & DuplicarComillas(CorreoAdministrativo) & "'")
            ' The state column is IdEstado. Its value comes from IdEstadoCliente and is always
            ' written.
            .AppendLine(", IdEstado = " & IdEstadoCliente.ToString())

            ' The opening-hour and flag items reuse the formatting of the insert: escaped quoted
            ' texts and quoted '1' or '0' flags.
            .AppendFormat(", IdCobrador = {0}", IdCobrador)
            .AppendFormat(", IdTipoCliente = {0}", IdTipoCliente)
            .AppendFormat(", HoraInicio = '{0}'", DuplicarComillas(HoraInicio))
            .AppendFormat(", HoraFin = '{0}'", DuplicarComillas(HoraFin))
            .AppendFormat(", HoraInicio2 = '{0}'", DuplicarComillas(HoraInicio2))
            .AppendFormat(", HoraFin2 = '{0}'", DuplicarComillas(HoraFin2))
            .AppendFormat(", HoraSabInicio = '{0}'", DuplicarComillas(HoraSabInicio))
            .AppendFormat(", HoraSabFin = '{0}'", DuplicarComillas(HoraSabFin))
            .AppendFormat(", HoraSabInicio2 = '{0}'", DuplicarComillas(HoraSabInicio2))
            .AppendFormat(", HoraSabFin2 = '{0}'", DuplicarComillas(HoraSabFin2))
            .AppendFormat(", HoraDomInicio = '{0}'", DuplicarComillas(HoraDomInicio))
            .AppendFormat(", HoraDomFin = '{0}'", DuplicarComillas(HoraDomFin))
            .AppendFormat(", HoraDomInicio2 = '{0}'", DuplicarComillas(HoraDomInicio2))
            .AppendFormat(", HoraDomFin2 = '{0}'", DuplicarComillas(HoraDomFin2))
            .AppendFormat(", HorarioCorrido = '{0}'", GetStringFromBoolean(HorarioCorrido))
            .AppendFormat(", HorarioCorridoSab = '{0}'", GetStringFromBoolean(HorarioCorridoSab))
            .AppendFormat(", HorarioCorridoDom = '{0}'", GetStringFromBoolean(HorarioCorridoDom))
            .AppendFormat(", NroVersion = '{0}'", DuplicarComillas(NroVersion))
            ' A nullable date without a value clears the column. A date with a value is written
            ' with its time of day.
            If FechaActualizacionVersion.HasValue Then
                .AppendFormat(", FechaActualizacionVersion = '{0}'", FechaActualizacionVersion.Value.ToString("yyyyMMdd HH:mm:ss"))
            Else
                .AppendFormat(", FechaActualizacionVersion = null")
            End If
            If FechaInicio.HasValue Then
                .AppendFormat(", FechaInicio = '{0}'", FechaInicio.Value.ToString("yyyyMMdd HH:mm:ss"))
            Else
                .AppendFormat(",  FechaInicio = null")
            End If
            If FechaInicioReal.HasValue Then
                .AppendFormat(", FechaInicioReal = '{0}'", FechaInicioReal.Value.ToString("yyyyMMdd HH:mm:ss"))
            Else
                .AppendFormat(", FechaInicioReal = null")
            End If
            If VencimientoLicencia.HasValue Then
                .AppendFormat(", VencimientoLicencia = '{0}'", VencimientoLicencia.Value.ToString("yyyyMMdd HH:mm:ss"))
            Else
                .AppendFormat(", VencimientoLicencia = null")
            End If
            .AppendFormat(", BackupAutoCuenta = '{0}'", DuplicarComillas(BackupAutoCuenta))
            ' The nullable flags stay unquoted, so a missing value sets the column to NULL.
            .AppendFormat(", BackupAutoConfig = {0}", GetStringFromBoolean(BackupAutoConfig))

            ' BackupNroVersion is rewritten here, between the backup configuration and the price
            ' flags. The position inside SET does not matter to SQL.
            .AppendFormat(", BackupNroVersion = '{0}'", DuplicarComillas(BackupNroVersion))
            .AppendFormat(", TienePreciosConIVA = {0}", GetStringFromBoolean(TienePreciosConIVA))
            .AppendFormat(", ConsultaPreciosConIVA = {0}", GetStringFromBoolean(ConsultaPreciosConIVA))
            .AppendFormat(", TieneServidorDedicado = {0}", GetStringFromBoolean(TieneServidorDedicado))
            .AppendFormat(", MotorBaseDatos = '{0}'", DuplicarComillas(MotorBaseDatos))
            .AppendFormat(", CantidadDePCs = {0}", CantidadDePCs)
            .AppendFormat(", HorasCapacitacionPactadas = {0}", HorasCapacitacionPactadas)
            .AppendFormat(", HorasCapacitacionRealizadas = {0}", HorasCapacitacionRealizadas)

            ' The bank fields clear to NULL under the same empty or not-greater-than-0 rules as
            ' the insert.
            If Not String.IsNullOrEmpty(CBU) Then
                .AppendFormat("     ,CBU = '{0}'", DuplicarComillas(CBU))
            Else
                .AppendFormat("     ,CBU = NULL")
            End If

            If IdBanco > 0 Then
                .AppendFormat("     ,IdBanco = {0}", IdBanco)
            Else
                .AppendFormat("     ,IdBanco = NULL")
            End If

            If IdCuentaBancariaClase > 0 Then
                .AppendFormat("     ,IdCuentaBancariaClase = {0}", IdCuentaBancariaClase)
            Else
                .AppendFormat("     ,IdCuentaBancariaClase = NULL")
            End If

            If Not String.IsNullOrEmpty(NumeroCuentaBancaria) Then
                .AppendFormat("     ,NumeroCuentaBancaria = '{0}'", DuplicarComillas(NumeroCuentaBancaria))
            Else
                .AppendFormat("     ,NumeroCuentaBancaria = NULL")
            End If

            If Not String.IsNullOrEmpty(CuitCtaBancaria) Then
                .AppendFormat(" ,CuitCtaBancaria = '{0}'", DuplicarComillas(CuitCtaBancaria))
            Else
                .AppendFormat(",CuitCtaBancaria = NULL ")
            End If

            ' This plain flag is always written as 1 or 0.
            .AppendFormat(" ,UsaArchivoAImprimir2 = {0}", GetStringFromBoolean(usaArchivoAImprimir2))
            .AppendFormat(" ,CantidadVisitas = {0}", cantidadVisitas).ToString()
            ' The WHERE clause uses IdCliente, a Long written unquoted. An id that matches no row
            ' makes the statement change nothing.
            .AppendFormat(" WHERE IdCliente = {0}", IdCliente.ToString).AppendLine()
        End With
        Return c.ToString
    End Function

    ''' <summary>
    ''' Función que devuelve un SQL de inserción en la tabla de proveedores.
    ''' </summary>
    ''' <param name="idTipoComprobante">IdTipoComprobante defautl de un proveedor extraído de Facturas de Compra</param>
    ''' <param name="descuentoRecargoPorc">Descuento/Recargo por cliente extraído de Facturas de Compra</param>
    ''' <remarks>Modificado el 3/10/2010</remarks>
    Public Function Proveedores_I(ByVal idProveedor As Long, _
                                 ByVal codigoProveedor As Long, _
                                 ByVal tipoDocProveedor As String, _
                                 ByVal nroDocProveedor As Long, _
                                 ByVal nombreProveedor As String, _
                                 ByVal direccionProveedor As String, _
                                 ByVal idLocalidad As Integer, _
                                 ByVal cuitProveedor As String, _
                                 ByVal telefonoProveedor As String, _
                                 ByVal faxProveedor As String, _
                                 ByVal idCategoriaFiscal As Integer, _
                                 ByVal ingresosBrutos As String, _
                                 ByVal correoElectronico As String, _
                                 ByVal observacion As String, _
                                 ByVal idCategoria As Integer, _
                                 ByVal idRubroCompra As Integer, _
                                 ByVal idCuentaCaja As Integer, _
                                 ByVal activo As Boolean, _
                                 ByVal esPasibleRetencion As Boolean, _
                                 ByVal idRegimen As Integer, _
                                 ByVal idTipoComprobante As String, _
                                 ByVal descuentoRecargoPorc As Decimal, _
                                 ByVal idFormasPago As Integer, _
                                 ByVal porCtaOrden As Boolean, _
                                 ByVal fechaHigSeg As Date?, _
                                 ByVal fechaRes559 As Date?, _
                                 ByVal fechaIndiceInc As Date?, _
                                 ByVal esPasibleRetencionIVA As Boolean, _
                                 ByVal idRegimenIVA As Integer, _
                                 ByVal esPasibleRetencionIIBB As Boolean, _
                                 ByVal idRegimenIIBB As Integer, _
                                 ByVal idRegimenGan As Integer, _
                                 ByVal idCuentaContable As Long?, _
                                 ByVal nombreDeFantasia As String, _
                                 ByVal idCuentaBanco As Integer, _
                                 ByVal nivelAutorizacion As Int16, _
                                 ByVal fechaIndemnidad As Date?) As Object


        ' Builds the INSERT for one supplier and returns it as an Object that holds the string.
        ' The column list puts IdRegimenGan right after IdRegimen, and the value list follows that
        ' same order, even though the parameter list declares idRegimenGan much later. Any edit
        ' must keep the two lists aligned by position.
        Dim c As New System.Text.StringBuilder()
        With c
            .AppendLine("INSERT INTO Proveedores (")
            .AppendLine("  IdProveedor")
            .AppendLine("  ,CodigoProveedor")
            .AppendLine("  ,TipoDocProveedor")
            .AppendLine("  ,NroDocProveedor")
            .AppendLine("  ,NombreProveedor")
            .AppendLine("  ,DireccionProveedor")
            .AppendLine("  ,IdLocalidadProveedor")
            .AppendLine("  ,CuitProveedor")
            .AppendLine("  ,TelefonoProveedor")
            .AppendLine("  ,FaxProveedor")
            .AppendLine("  ,IdCategoriaFiscal")
            .AppendLine("  ,IngresosBrutos")
            .AppendLine("  ,CorreoElectronico")
            .AppendLine("  ,Observacion")
            .AppendLine("  ,IdCategoria")
            .AppendLine("  ,IdRubroCompra")
            .AppendLine("  ,idCuentaCaja")
            .AppendLine("  ,Activo ")
            .AppendLine("  ,EsPasibleRetencion ")
            .AppendLine("  ,IdRegimen ")
            .AppendLine("  ,IdRegimenGan ")
            .AppendLine("  ,IdTipoComprobante ")
            .AppendLine("  ,descuentoRecargoPorc ")
            .AppendLine("  ,IdFormasPago ")
            .AppendLine("  ,PorCtaOrden")
            ' The column names appended with AppendFormat contain no placeholders, so they go in
            ' as they are. They run together on one line, separated by their leading commas.
            .AppendFormat("  ,FechaHigSeg")
            .AppendFormat("  ,FechaRes559")
            .AppendFormat("  ,FechaIndiceInc")
            .AppendFormat("  ,EsPasibleRetencionIVA")
            .AppendFormat("  ,IdRegimenIVA")
            .AppendFormat("  ,EsPasibleRetencionIIBB")
            .AppendFormat("  ,IdRegimenIIBB")
            .AppendFormat("  ,IdCuentaContable")
            .AppendLine("  ,NombreDeFantasia")
            .AppendLine("  ,IdCuentaBanco")
            .AppendLine("  ,NivelAutorizacion")
            .AppendFormat("  ,FechaIndemnidad")
            .AppendLine(" ) VALUES (")
            .AppendLine("  " & idProveedor.ToString)
            .AppendLine("  ," & codigoProveedor.ToString)
            ' The supplier document is kept as a pair. Only a number greater than 0 writes both
            ' the quoted type and the number, and otherwise both columns get null.
            If nroDocProveedor > 0 Then
                .AppendLine("  ,'" & DuplicarComillas(tipoDocProveedor) & "'")
                .AppendLine("  ," & nroDocProveedor.ToString)
            Else
                .Append("  ,null")
                .Append("  ,null")
            End If
            ' The name, address, CUIT, phone and fax are always quoted. Empty arguments are stored
            ' as ''.
            .AppendLine("  ,'" & DuplicarComillas(nombreProveedor) & "'")
            .AppendLine("  ,'" & DuplicarComillas(direccionProveedor) & "'")
            ' The locality, fiscal category, category, purchase rubro and cash account are bare
            ' numbers and are always written, 0 included.
            .AppendLine("  ," & idLocalidad.ToString)
            .AppendLine("  ,'" & DuplicarComillas(cuitProveedor) & "'")
            .AppendLine("  ,'" & DuplicarComillas(telefonoProveedor) & "'")
            .AppendLine("  ,'" & DuplicarComillas(faxProveedor) & "'")
            .AppendLine("  ," & idCategoriaFiscal.ToString)
            .AppendLine("  ,'" & DuplicarComillas(ingresosBrutos) & "'")
            .AppendLine("  ,'" & DuplicarComillas(correoElectronico) & "'")
            .AppendLine("  ,'" & DuplicarComillas(observacion) & "'")
            .AppendLine("  ," & idCategoria.ToString)
            .AppendLine("  ," & idRubroCompra.ToString)
            .AppendLine("  ," & idCuentaCaja.ToString)
            ' The active flag is stored from the quoted text 'True' or 'False'.
            .AppendLine("  ,'" & activo.ToString & "'")
            ' The retention flags are written unquoted as 1 or 0.
            .AppendFormat("  ,{0}", GetStringFromBoolean(esPasibleRetencion))
            ' A regime id of 0 or less stores null. The same rule applies to the income-tax regime
            ' right after it.
            If idRegimen > 0 Then
                .AppendFormat("  ,{0}", idRegimen)
            Else
                .Append("  ,null")
            End If
            If idRegimenGan > 0 Then
                .AppendFormat("  ,{0}", idRegimenGan)
            Else
                .Append("  ,null")
            End If
            ' An empty or Nothing voucher type stores NULL. Any other value is escaped and quoted.
            If Not String.IsNullOrEmpty(idTipoComprobante) Then
                .Append(" ,'" & DuplicarComillas(idTipoComprobante.ToString) & "'")
            Else
                .AppendLine(",NULL ")
            End If
            ' The discount is always written, 0 included.
            .AppendLine("  ," & descuentoRecargoPorc.ToString)
            If (idFormasPago > 0) Then
                .AppendLine("  ," & idFormasPago.ToString)
            Else
                .AppendLine(",NULL ")
            End If
            .AppendFormat("  ,{0}", GetStringFromBoolean(porCtaOrden))
            ' For a nullable Date, IsNot Nothing is true only when it holds a value. The date is
            ' written as yyyyMMdd with no time, so month 11, day 3 ends in 1103.
            If fechaHigSeg IsNot Nothing Then
                .AppendFormat("  ,'{0}'", fechaHigSeg.Value.ToString("yyyyMMdd"))
            Else
                .AppendLine(",NULL ")
            End If
            If fechaRes559 IsNot Nothing Then
                .AppendFormat("  ,'{0}'", fechaRes559.Value.ToString("yyyyMMdd"))
            Else
                .AppendLine(",NULL ")
            End If
            If fechaIndiceInc IsNot Nothing Then
                .AppendFormat("  ,'{0}'", fechaIndiceInc.Value.ToString("yyyyMMdd"))
            Else
                .AppendLine(",NULL ")
            End If
            ' Each retention flag comes before its regime id, and a regime id of 0 or less stores
            ' NULL.
            .AppendFormat("  ,{0}", GetStringFromBoolean(esPasibleRetencionIVA))
            If idRegimenIVA > 0 Then
                .AppendFormat("  ,{0}", idRegimenIVA)
            Else
                .Append("  ,NULL")
            End If
            .AppendFormat("  ,{0}", GetStringFromBoolean(esPasibleRetencionIIBB))
            If idRegimenIIBB > 0 Then
                .AppendFormat("  ,{0}", idRegimenIIBB)
            Else
                .Append("  ,NULL")
            End If
            ' Only a missing accounting account gives NULL. A value of 0 is written as 0, unlike
            ' the integer links above, where 0 already means absent.
            If idCuentaContable IsNot Nothing Then
                .AppendFormat("  ,{0}", idCuentaContable.Value)
            Else
                .Append("  ,NULL")
            End If
            ' The trade name, bank account id and authorization level are always written.
            ' idCuentaBanco has no NULL branch, so 0 is stored as 0.
            .AppendFormat("  ,'{0}'", DuplicarComillas(nombreDeFantasia)).AppendLine()
            .AppendFormat("  ,{0}", idCuentaBanco).AppendLine()
            .AppendFormat("  ,{0}", nivelAutorizacion)
            ' An indemnity date without a value stores NULL. A date with a value is written as
            ' yyyyMMdd.
            If fechaIndemnidad IsNot Nothing Then
                .AppendFormat("  ,'{0}'", fechaIndemnidad.Value.ToString("yyyyMMdd"))
            Else
                .AppendLine(",NULL ")
            End If
            .AppendLine(")")
        End With
        Return c.ToString
    End Function

    ''' <summary>
    ''' Returns the UPDATE for one supplier, found by idProveedor in the WHERE clause, as an Object
    ''' that holds the string. Every column it writes follows the same presence rule as
    ''' Proveedores_I, so a zero link or a missing date clears the stored value instead of keeping
    ''' it.
    ''' </summary>
    Public Function Proveedores_U(ByVal idProveedor As Long, _
                                 ByVal codigoProveedor As Long, _
                                 ByVal tipoDocProveedor As String, _
                                 ByVal nroDocProveedor As Long, _
                                 ByVal nombreProveedor As String, _
                                 ByVal direccionProveedor As String, _
                                 ByVal idLocalidad As Integer, _
                                 ByVal cuitProveedor As String, _
                                 ByVal telefonoProveedor As String, _
                                 ByVal faxProveedor As String, _
                                 ByVal idCategoriaFiscal As Integer, _
                                 ByVal ingresosBrutos As String, _
                                 ByVal correoElectronico As String, _
                                 ByVal observacion As String, _
                                 ByVal idCategoria As Integer, _
                                 ByVal idRubroCompra As Integer, _
                                 ByVal idCuentaCaja As Integer, _
                                 ByVal activo As Boolean, _
                                 ByVal esPasibleRetencion As Boolean, _
                                 ByVal idRegimen As Integer, _
                                 ByVal idTipoComprobante As String, _
                                 ByVal descuentoRecargoPorc As Decimal, _
                                  ByVal idFormasPago As Integer, _
                                  ByVal porCtaOrden As Boolean, _
                                 ByVal fechaHigSeg As Date?, _
                                 ByVal fechaRes559 As Date?, _
                                 ByVal fechaIndiceInc As Date?, _
                                 ByVal esPasibleRetencionIVA As Boolean, _
                                 ByVal idRegimenIVA As Integer, _
                                 ByVal esPasibleRetencionIIBB As Boolean, _
                                 ByVal idRegimenIIBB As Integer, _
                                 ByVal idRegimenGan As Integer, _
                                 ByVal idCuentaContable As Long?, _
                                 ByVal nombreDeFantasia As String, _
                                 ByVal idCuentaBanco As Integer, _
                                 ByVal nivelAutorizacion As Int16, _
                                 ByVal fechaIndemnidad As Date?) As Object

        Dim c As New System.Text.StringBuilder()
        With c
            .AppendLine("UPDATE Proveedores")
            ' CodigoProveedor opens the SET list without a leading comma. Every item after it
            ' starts with its own comma.
            .AppendLine("   SET CodigoProveedor = " & codigoProveedor.ToString)
            .AppendLine("     ,nombreProveedor = '" & DuplicarComillas(nombreProveedor) & "'")
            .AppendLine("     ,direccionProveedor = '" & DuplicarComillas(direccionProveedor) & "'")
            .AppendLine("     ,idLocalidadProveedor = " & idLocalidad.ToString)
            .AppendLine("     ,cuitProveedor = '" & DuplicarComillas(cuitProveedor) & "'")
            ' A document number of 0 or less clears both the document type and the number.
            If nroDocProveedor > 0 Then
                .AppendLine("  ,tipoDocProveedor = '" & DuplicarComillas(tipoDocProveedor) & "'")
                .AppendLine("  ,nroDocProveedor = " & nroDocProveedor.ToString)
            Else
                .Append("  ,tipoDocProveedor = null")
                .Append("  ,nroDocProveedor = null")
            End If
            .AppendLine("     ,telefonoProveedor = '" & DuplicarComillas(telefonoProveedor) & "'")
            .AppendLine("     ,faxProveedor = '" & DuplicarComillas(faxProveedor) & "'")
            .AppendLine("     ,idCategoriaFiscal = " & idCategoriaFiscal.ToString)
            .AppendLine("     ,IngresosBrutos = '" & DuplicarComillas(ingresosBrutos) & "'")
            .AppendLine("     ,CorreoElectronico = '" & DuplicarComillas(correoElectronico) & "'")
            .AppendLine("     ,observacion = '" & DuplicarComillas(observacion) & "'")
            .AppendLine("     ,idCategoria = " & idCategoria.ToString)
            .AppendLine("     ,IdRubroCompra = " & idRubroCompra.ToString)
            .AppendLine("     ,idCuentaCaja = " & idCuentaCaja.ToString)
            ' The active flag is the quoted text 'True' or 'False'. The retention flags that
            ' follow are unquoted 1 or 0.
            .AppendLine("     ,activo = '" & activo.ToString & "'")
            .AppendFormat("     ,EsPasibleRetencion = {0}", GetStringFromBoolean(esPasibleRetencion))
            ' A regime id of 0 or less clears the link.
            If idRegimen > 0 Then
                .AppendFormat("     ,IdRegimen = {0}", idRegimen)
            Else
                .Append("     ,IdRegimen = null")
            End If
            If idRegimenGan > 0 Then
                .AppendFormat("     ,IdRegimenGan = {0}", idRegimenGan)
            Else
                .Append("     ,IdRegimenGan = null")
            End If
            If Not String.IsNullOrEmpty(idTipoComprobante) Then
                .AppendFormat("     ,IdTipoComprobante = '" & DuplicarComillas(idTipoComprobante) & "'")
            Else
                .Append("     ,IdTipoComprobante = null")
            End If
            ' The discount is always rewritten.
            .AppendLine("     ,descuentoRecargoPorc = " & descuentoRecargoPorc.ToString)
            If (idFormasPago > 0) Then
                .AppendLine("     ,IdFormasPago = " & idFormasPago.ToString)
            Else
                .AppendLine("     ,IdFormasPago = NULL")
            End If
            .AppendFormat("     ,PorCtaOrden = {0}", GetStringFromBoolean(porCtaOrden))
            ' A missing date clears the column. A date with a value is written as yyyyMMdd with no
            ' time.
            If fechaHigSeg IsNot Nothing Then
                .AppendFormat("   ,FechaHigSeg = '{0}'", fechaHigSeg.Value.ToString("yyyyMMdd"))
            Else
                .AppendLine("   ,FechaHigSeg = NULL")
            End If
            If fechaRes559 IsNot Nothing Then
                .AppendFormat("   ,FechaRes559 = '{0}'", fechaRes559.Value.ToString("yyyyMMdd"))
            Else
                .AppendLine("   ,FechaRes559 = NULL")
            End If
            If fechaIndiceInc IsNot Nothing Then
                .AppendFormat("   ,FechaIndiceInc = '{0}'", fechaIndiceInc.Value.ToString("yyyyMMdd"))
            Else
                .AppendLine("   ,FechaIndiceInc = NULL")
            End If
            .AppendFormat("     ,EsPasibleRetencionIVA = {0}", GetStringFromBoolean(esPasibleRetencionIVA))
            If idRegimenIVA > 0 Then
                .AppendFormat("     ,IdRegimenIVA = {0}", idRegimenIVA)
            Else
                .Append("     ,IdRegimenIVA = NULL")
            End If
            .AppendFormat("     ,EsPasibleRetencionIIBB = {0}", GetStringFromBoolean(esPasibleRetencionIIBB))
            If idRegimenIIBB > 0 Then
                .AppendFormat("     ,IdRegimenIIBB = {0}", idRegimenIIBB)
            Else
                .Append("     ,IdRegimenIIBB = NULL")
            End If
            ' Only a missing accounting account clears the column, and 0 is stored as 0.
            If idCuentaContable IsNot Nothing Then
                .AppendFormat("     ,IdCuentaContable = {0}", idCuentaContable.Value)
            Else
                .Append("     ,IdCuentaContable = NULL")
            End If
            .AppendFormat("    ,NombreDeFantasia = '{0}'", DuplicarComillas(nombreDeFantasia)).AppendLine()
            .AppendFormat("    ,IdCuentaBanco = {0}", idCuentaBanco).AppendLine()
            .AppendFormat("    ,NivelAutorizacion = {0}", nivelAutorizacion)
            If fechaIndemnidad IsNot Nothing Then
                .AppendFormat("   ,FechaIndemnidad = '{0}'", fechaIndemnidad.Value.ToString("yyyyMMdd"))
            Else
                .AppendLine("   ,FechaIndemnidad = NULL")
            End If
            ' The supplier id is a Long and is written unquoted. The WHERE clause matches exactly
            ' one key value.
            .Append(" WHERE IdProveedor = " & idProveedor.ToString)

        End With
        Return c.ToString
    End Function

    ''' <summary>
    ''' Returns a three-column INSERT for a brand: the id, the quoted name and the commission, all
    ''' written unconditionally.
    ''' </summary>
    Public Function Marcas_I(ByVal idMarca As Integer, _
                           ByVal nombreMarca As String, _
                           ByVal comisionPorVenta As Decimal) As String
        Dim c As New System.Text.StringBuilder("")
        With c
            .Append("INSERT INTO  ")
            .Append("Marcas  ")
            .Append("(IdMarca, ")
            .Append("NombreMarca, ")
            .Append("ComisionPorVenta ")
            .Append(") VALUES (")
            .Append(idMarca & ", ")
            .Append("'" & DuplicarComillas(nombreMarca) & "', ")
            ' The commission is a Decimal written with its default text. The closing parenthesis
            ' follows in the same string.
            .Append(comisionPorVenta.ToString & ") ")

        End With
        Return c.ToString
    End Function

    ''' <summary>
    ''' Returns the UPDATE that renames a brand and sets its commission, located by idMarca.
    ''' </summary>
    Public Function Marcas_U(ByVal idMarca As Integer, _
                              ByVal nombreMarca As String, _
                              ByVal comisionPorVenta As Decimal) As String
        Dim c As New System.Text.StringBuilder("")
        With c
            .Append("UPDATE  ")
            .Append("Marcas  ")
            .Append("SET  ")
            .Append("nombreMarca = '" & DuplicarComillas(nombreMarca) & "', ")
            .Append("ComisionPorVenta = " & comisionPorVenta.ToString)
            .Append(" WHERE ")
            ' The Integer id is joined with &, which writes its digits unquoted.
            .Append("idMarca = " & idMarca)

        End With
        Return c.ToString
    End Function

    ''' <summary>
    ''' Returns the INSERT for one rubro as an Object that holds the string. It writes fifteen
    ''' columns: id, name, the province and activity pair, the commission, and five quantity
    ''' thresholds with their five percentages.
    ''' </summary>
    Public Function Rubros_I(ByVal idRubro As Integer, _
                           ByVal nombreRubro As String, _
                           ByVal idProvincia As String, _
                           ByVal idActividad As Integer, _
                           ByVal comisionPorVenta As Decimal, _
                           ByVal UnidHasta1 As Decimal, _
                           ByVal UnidHasta2 As Decimal, _
                           ByVal UnidHasta3 As Decimal, _
                           ByVal UnidHasta4 As Decimal, _
                           ByVal UnidHasta5 As Decimal, _
                           ByVal UHPorc1 As Decimal, _
                           ByVal UHPorc2 As Decimal, _
                           ByVal UHPorc3 As Decimal, _
                           ByVal UHPorc4 As Decimal, _
                           ByVal UHPorc5 As Decimal) As Object
        Dim c As New System.Text.StringBuilder("")
        With c
            .Append("INSERT INTO Rubros ")
            .Append("(IdRubro,")
            .Append(" NombreRubro,")
            .Append(" IdProvincia,")
            .Append(" IdActividad,")
            .Append(" ComisionPorVenta,")
            .Append(" UnidHasta1,")
            .Append(" UnidHasta2,")
            .Append(" UnidHasta3,")
            .Append(" UnidHasta4,")
            .Append(" UnidHasta5,")
            .Append(" UHPorc1,")
            .Append(" UHPorc2,")
            .Append(" UHPorc3,")
            .Append(" UHPorc4,")
            .Append(" UHPorc5")
            .Append(") VALUES (")
            .Append(idRubro & ", ")
            .Append("'" & DuplicarComillas(nombreRubro) & "', ")
            ' An idActividad of 0 means there is no activity. In that case both IdProvincia and
            ' IdActividad are written as null and idProvincia is ignored. Any other value, even a
            ' negative one, writes the quoted province followed by the number.
            If idActividad = 0 Then
                .Append("null, ")
                .Append("null,")
            Else
                .Append("'" & DuplicarComillas(idProvincia) & "', ")
                .Append(idActividad & ", ")
            End If
            .Append(comisionPorVenta.ToString & ",")
            ' The five UnidHasta thresholds and the five UHPorc percentages are written in order,
            ' always, including 0. Only UHPorc5 lacks a trailing comma, because it is the last
            ' value.
            .Append(UnidHasta1.ToString & ",")
            .Append(UnidHasta2.ToString & ",")
            .Append(UnidHasta3.ToString & ",")
            .Append(UnidHasta4.ToString & ",")
            .Append(UnidHasta5.ToString & ",")
            .Append(UHPorc1.ToString & ",")
            .Append(UHPorc2.ToString & ",")
            .Append(UHPorc3.ToString & ",")
            .Append(UHPorc4.ToString & ",")
            .Append(UHPorc5.ToString)
            .Append(")")

        End With
        Return c.ToString
    End Function

    ''' <summary>
    ''' Returns an UPDATE that changes only the name of a rubro. Every other column keeps its stored
    ''' value.
    ''' </summary>
    Public Function Rubros_U(ByVal idRubro As Integer, _
                              ByVal nombreRubro As String) As String
        Dim c As New System.Text.StringBuilder("")
        With c
            .Append("UPDATE Rubros ")
            .Append("   SET nombreRubro = '" & DuplicarComillas(nombreRubro) & "'")
            .Append(" WHERE idRubro = " & idRubro)
        End With
        Return c.ToString
    End Function

    ''' <summary>
    ''' Returns an UPDATE that changes only the name of a subrubro, found by idSubRubro.
    ''' </summary>
    Public Function SubRubros_U(ByVal idSubRubro As Integer, _
                              ByVal nombreSubRubro As String) As String
        Dim c As New System.Text.StringBuilder("")
        With c
            .Append("UPDATE SubRubros ")
            .Append("   SET nombreSubRubro = '" & DuplicarComillas(nombreSubRubro) & "'")
            .Append(" WHERE idSubRubro = " & idSubRubro)
        End With
        Return c.ToString
    End Function

    ''' <summary>
    ''' This function has no declared return type, so it returns an Object that holds the INSERT
    ''' string for a subrubro.
    ''' </summary>
    Public Function SubRubros_I(ByVal idSubRubro As Integer, _
                                ByVal nombreSubRubro As String, _
                                ByVal descuentoRecargo As Decimal, _
                                ByVal idRubro As Integer)
        Dim c As New System.Text.StringBuilder("")
        With c
            .Append("INSERT INTO SubRubros (IdSubRubro, NombreSubRubro, DescuentoRecargo, IdRubro)").AppendLine()
            ' A single AppendFormat fills the four values in one step: the bare id, the quoted and
            ' escaped name, the surcharge, and the parent rubro id, each written with its default
            ' text.
            .AppendFormat("         VALUES ({0}, '{1}', {2}, {3})", idSubRubro, DuplicarComillas(nombreSubRubro), descuentoRecargo, idRubro)
        End With
        Return c.ToString
    End Function

    ''' <summary>
    ''' Funci&oacute;n que retorna la sentencia de inserci&oacute;n para Rubros de Productos
    ''' </summary>
    Public Function RubrosCompras_I(ByVal idRubro As Integer, ByVal nombreRubro As String)
        ' Builds a two-column INSERT for a purchase rubro and returns it as an Object that holds
        ' the string.
        Dim c As New System.Text.StringBuilder("")
        With c
            .Length = 0
            .Append("INSERT INTO RubrosCompras")
            .Append(" (IdRubro")
            .Append(" ,NombreRubro")
            .Append(" ) VALUES ( ")
            .Append(idRubro.ToString)
            .Append(" ,'" & DuplicarComillas(nombreRubro) & "'")
            .Append(" )")
        End With
        Return c.ToString
    End Function

    ''' <summary>
    ''' Returns the INSERT for one product as an Object that holds the string. The column block runs
    ''' from IdProducto to DescRecProducto, and the value block follows it position by position.
    ''' Each optional value therefore writes either its value or NULL, but never skips its slot.
    ''' </summary>
    Public Function Productos_I(ByVal idProducto As String, _
                                 ByVal nombreProducto As String, _
                                 ByVal tamano As Decimal, _
                                 ByVal idUnidadDeMedida As String, _
                                 ByVal idMarca As Integer, _
                                 ByVal idModelo As Integer, _
                                 ByVal idRubro As Integer, _
                                 ByVal idSubRubro As Integer, _
                                 ByVal mesesGarantia As Integer, _
                                 ByVal idTipoImpuesto As String, _
                                 ByVal alicuota As Decimal, _
                                 ByVal alicuota2 As Decimal, _
                                 ByVal afectaStock As Boolean, _
                                 ByVal activo As Boolean, _
                                 ByVal lote As Boolean, _
                                 ByVal nroSerie As Boolean, _
                                 ByVal codigoDeBarras As String, _
                                 ByVal esServicio As Boolean, _
                                 ByVal publicarEnWeb As Boolean, _
                                 ByVal observacion As String, _
                                 ByVal esCompuesto As Boolean, _
                                 ByVal descStockComp As Boolean, _
                                 ByVal esDeCompras As Boolean, _
                                 ByVal esDeVentas As Boolean, _
                                 ByVal idMoneda As Int32, _
                                 ByVal CodigoDeBarrasConPrecio As Boolean, _
                                 ByVal permiteModificarDescripcion As Boolean, _
                                 ByVal esAlquilable As Boolean, _
                                 ByVal EquipoMarca As String, _
                                 ByVal EquipoModelo As String, _
                                 ByVal caractSII As String, _
                                 ByVal numeroSerie As String, _
                                 ByVal anio As Integer, _
                                 ByVal pagaIngresosBrutos As Boolean, _
                                 ByVal embalaje As Integer, _
                                 ByVal kilos As Decimal, _
                                 ByVal idFormula As Integer, _
                                 ByVal idProductoMercosur As String, _
                                 ByVal idProductoSecretaria As String, _
                                  ByVal publicarListaDePreciosClientes As Boolean, _
                                  ByVal facturacionCantidadNegativa As Boolean, _
                                  ByVal solicitaEnvase As Boolean, _
                                  ByVal alertaDeCaja As Boolean, _
                                  ByVal nombreCorto As String, _
                                  ByVal esRetornable As Boolean, _
                                  ByVal orden As Integer, _
                                  ByVal IdProveedor As Long, _
                                  ByVal CodigoLargoProducto As String, _
                                  ByVal ModalidadCodigoDeBarras As String, _
                                  ByVal EsObservacion As Boolean, _
                                  ByVal UnidHasta1 As Decimal, _
                                  ByVal UnidHasta2 As Decimal, _
                                  ByVal UnidHasta3 As Decimal, _
                                  ByVal UnidHasta4 As Decimal, _
                                  ByVal UnidHasta5 As Decimal, _
                                  ByVal UHPorc1 As Decimal, _
                                  ByVal UHPorc2 As Decimal, _
                                  ByVal UHPorc3 As Decimal, _
                                  ByVal UHPorc4 As Decimal, _
                                  ByVal UHPorc5 As Decimal, _
                                  ByVal PrecioPorEmbalaje As Boolean, _
                                  ByVal IdCuentaCompras As Long?, _
                                  ByVal IdCuentaVentas As Long?, _
                                  ByVal ImporteImpuestoInterno As Decimal, _
                                  ByVal EsOferta As String, _
                                  ByVal IdCuentaComprasSecundaria As Long?, _
                                  ByVal IncluirExpensas As Boolean, _
                                  ByVal idCentroCosto As Integer?, _
                                  ByVal observacionCompras As String, _
                                  ByVal solicitaPrecioVentaPorTamano As Boolean, _
                                  ByVal espmm As Decimal, _
                                  ByVal espPulgadas As String, _
                                  ByVal codigoSAE As Integer, _
                                  ByVal idProduccionProceso As Integer, _
                                  ByVal idProduccionForma As Integer, _
                                  ByVal calculaPreciosSegunFormula As Boolean, _
                                  ByVal IdSubSubRubro As Integer, _
                                  ByVal porcImpuestoInterno As Decimal, _
                                  ByVal origenPorcImpInt As String, _
                                  ByVal esCambiable As Boolean, _
                                  ByVal esBonificable As Boolean, _
                                  ByVal Alto As Decimal, _
                                  ByVal Ancho As Decimal, _
                                  ByVal Largo As Decimal, _
                                  ByVal descRecProducto As Decimal) As Object
        Dim c As New System.Text.StringBuilder("")
        With c
            ' Setting Length to 0 on a builder created empty leaves the buffer empty.
            .Length = 0
            .AppendLine("INSERT INTO Productos (")
            .AppendLine("   IdProducto")
            .AppendLine("  ,NombreProducto")
            .AppendLine("  ,Tamano")
            .AppendLine("  ,IdUnidadDeMedida")
            .AppendLine("  ,IdMarca")
            .AppendLine("  ,IdModelo")
            .AppendLine("  ,IdRubro")
            .AppendLine("  ,IdSubRubro")
            .AppendLine("  ,MesesGarantia")
            .AppendLine("  ,IdTipoImpuesto")
            .AppendLine("  ,Alicuota")
            .AppendLine("  ,Alicuota2")
            .AppendLine("  ,AfectaStock")
            .AppendLine("  ,Activo")
            .AppendLine("  ,Lote")
            .AppendLine("  ,NroSerie")
            .AppendLine("  ,CodigoDeBarras")
            .AppendLine("  ,EsServicio")
            .AppendLine("  ,PublicarEnWeb")
            .AppendLine("  ,Observacion")
            .AppendLine("  ,EsCompuesto")
            .AppendLine("  ,DescontarStockComponentes")
            .AppendLine("  ,EsDeCompras")
            .AppendLine("  ,EsDeVentas")
            .AppendLine("  ,IdMoneda")
            .AppendLine("  ,CodigoDeBarrasConPrecio")
            .AppendLine("  ,PermiteModificarDescripcion")
            .AppendLine("  ,EsAlquilable")
            .AppendLine("  ,EquipoMarca")
            .AppendLine("  ,EquipoModelo")
            .AppendLine("  ,CaractSII")
            .AppendLine("  ,NumeroSerie")
            .AppendLine("  ,Anio")
            .AppendLine("  ,PagaIngresosBrutos")
            .AppendLine("  ,Embalaje")
            .AppendLine("  ,Kilos")
            .AppendLine("  ,IdFormula")
            .AppendLine("  ,IdProductoMercosur")
            .AppendLine("  ,IdProductoSecretaria")
            .AppendLine("  ,publicarListaDePreciosClientes")
            .AppendLine("  ,facturacionCantidadNegativa")
            .AppendLine("  ,solicitaEnvase")
            .AppendLine("  ,alertaDeCaja")
            .AppendLine("  ,nombreCorto")
            .AppendLine("  ,EsRetornable")
            .AppendLine("  ,Orden")
            .AppendLine("  ,IdProveedor")
            .AppendLine("  ,CodigoLargoProducto")
            .AppendLine("  ,ModalidadCodigoDeBarras")
            .AppendLine("  ,EsObservacion")
            .AppendLine(" ,UnidHasta1")
            .AppendLine(" ,UnidHasta2")
            .AppendLine(" ,UnidHasta3")
            .AppendLine(" ,UnidHasta4")
            .AppendLine(" ,UnidHasta5")
            .AppendLine(" ,UHPorc1")
            .AppendLine(" ,UHPorc2")
            .AppendLine(" ,UHPorc3")
            .AppendLine(" ,UHPorc4")
            .AppendLine(" ,UHPorc5")
            .AppendLine(" ,PrecioPorEmbalaje")
            .AppendLine(" ,IdCuentaCompras")
            .AppendLine(" ,IdCuentaVentas")
            .AppendLine(" ,ImporteImpuestoInterno")
            .AppendLine(" ,EsOferta")
            .AppendLine(" ,IdCuentaComprasSecundaria")
            .AppendLine(" ,IncluirExpensas")
            .AppendLine(" ,IdCentroCosto")
            .AppendLine(" ,ObservacionCompras")
            .AppendLine(" ,SolicitaPrecioVentaPorTamano")
            .AppendLine(" ,Espmm")
            .AppendLine(" ,EspPulgadas")
            .AppendLine(" ,CodigoSAE")
            .AppendLine(" ,IdProduccionProceso")
            .AppendLine(" ,IdProduccionForma")
            .AppendLine(" ,CalculaPreciosSegunFormula")
            .AppendLine(" ,IdSubSubRubro")
            .AppendLine(" ,PorcImpuestoInterno")
            .AppendLine(" ,OrigenPorcImpInt")
            .AppendLine(" ,EsCambiable")
            .AppendLine(" ,EsBonificable")
            .AppendLine(" ,ALto")
            .AppendLine(" ,Ancho")
            .AppendLine(" ,Largo")
            .AppendLine(" ,DescRecProducto")
            .AppendLine(") VALUES (")
            ' The product key is text, so it is escaped and quoted. It has no NULL branch.
            .AppendLine("  '" & DuplicarComillas(idProducto) & "'")
            .AppendLine("  ,'" & DuplicarComillas(nombreProducto) & "'")
            ' The size and the unit are stored as a pair. Both are written only when tamano is
            ' greater than 0 and the unit text is not empty. For example, tamano 0.5 with unit KG
            ' writes both, while tamano 0.5 with an empty unit, or tamano 0 with KG, writes NULL
            ' for both. And evaluates both sides, which does nothing harmful since neither side
            ' has effects.
            If tamano > 0 And Not String.IsNullOrEmpty(idUnidadDeMedida) Then
                .AppendLine("  ," & tamano.ToString & "")
                .AppendLine("  ,'" & DuplicarComillas(idUnidadDeMedida) & "'")
            Else
                .AppendLine("  ,null")
                .AppendLine("  ,null")
            End If
            .AppendLine("  ," & idMarca.ToString & "")
            ' An idModelo of 0 means there is no model. Any other value, even a negative one, is
            ' written.
            If idModelo = 0 Then
                .AppendLine("  ,null")
            Else
                .AppendLine("  ," & idModelo.ToString & "")
            End If
            .AppendLine("  ," & idRubro.ToString & "")
            ' An idSubRubro of 0 stores null, while the rubro above is always written.
            If idSubRubro = 0 Then
                .AppendLine("  ,null")
            Else
                .AppendLine("  ," & idSubRubro.ToString)
            End If
            .AppendLine(", " & mesesGarantia.ToString)
            ' idTipoImpuesto must not be Nothing, because calling ToString on Nothing throws a
            ' NullReferenceException.
            .AppendLine(", '" & DuplicarComillas(idTipoImpuesto.ToString) & "'")
            .AppendLine(", " & alicuota.ToString)
            ' A second rate is kept only when it is not negative and differs from the first. With
            ' alicuota 21, alicuota2 10.5 writes 10.5, while alicuota2 21 or -1 writes NULL.
            ' AndAlso skips the comparison once the rate is known to be negative.
            If Not alicuota2 < 0 AndAlso alicuota2 <> alicuota Then
                .AppendLine(", " & alicuota2.ToString)
            Else
                .AppendLine(", NULL")
            End If
            ' These four flags are written as the quoted text 'True' or 'False' by
            ' Boolean.ToString. The flags that go through GetStringFromBoolean below are written
            ' as unquoted 1 or 0.
            .AppendLine(", '" & afectaStock.ToString & "'")
            .AppendLine(", '" & activo.ToString & "'")
            .AppendLine(", '" & lote.ToString & "'")
            .AppendLine(", '" & nroSerie.ToString & "'")
            ' An empty or Nothing barcode stores NULL. Any other value is escaped and quoted.
            If String.IsNullOrEmpty(codigoDeBarras) Then
                .AppendLine("  , NULL")
            Else
                .AppendLine("  ,'" & DuplicarComillas(codigoDeBarras) & "'")
            End If
            ' The flags appended through AppendFormat add no line break. The leading comma
            ' separates them, and the missing newline does not matter to SQL.
            .AppendFormat(", {0}", GetStringFromBoolean(esServicio))
            .AppendFormat(", {0}", GetStringFromBoolean(publicarEnWeb))

            ' The observation is always quoted, so an empty value is stored as ''.
            .AppendLine(", '" & DuplicarComillas(observacion) & "'")
            .AppendFormat(", {0}", GetStringFromBoolean(esCompuesto))
            .AppendFormat(", {0}", GetStringFromBoolean(descStockComp))
            .AppendFormat(", {0}", GetStringFromBoolean(esDeCompras))
            .AppendFormat(", {0}", GetStringFromBoolean(esDeVentas))
            .AppendLine(", " & idMoneda.ToString)
            .AppendFormat(", {0}", GetStringFromBoolean(CodigoDeBarrasConPrecio))
            .AppendFormat(", {0}", GetStringFromBoolean(permiteModificarDescripcion))
            .AppendFormat(", {0}", GetStringFromBoolean(esAlquilable))
            ' The equipment brand, equipment model, SII feature and serial number each store NULL
            ' when they are empty or Nothing.
            If String.IsNullOrEmpty(EquipoMarca) Then
                .AppendLine("  , NULL")
            Else
                .AppendLine("  ,'" & DuplicarComillas(EquipoMarca) & "'")
            End If
            If String.IsNullOrEmpty(EquipoModelo) Then
                .AppendLine("  , NULL")
            Else
                .AppendLine("  ,'" & DuplicarComillas(EquipoModelo) & "'")
            End If
            If String.IsNullOrEmpty(caractSII) Then
                .AppendLine("  , NULL")
            Else
                .AppendLine("  ,'" & DuplicarComillas(caractSII) & "'")
            End If
            If String.IsNullOrEmpty(numeroSerie) Then
                .AppendLine("  , NULL")
            Else
                .AppendLine("  ,'" & DuplicarComillas(numeroSerie) & "'")
            End If
            ' A year of 0 stores NULL. Any other value is written as a number.
            If anio = 0 Then
                .AppendLine("  , NULL")
            Else
                .AppendLine("  ," & anio.ToString)
            End If
            .AppendFormat(", {0}", GetStringFromBoolean(pagaIngresosBrutos))
            ' The packaging and weight values are always written, 0 included.
            .AppendLine(", " & embalaje.ToString)
            .AppendLine(", " & kilos.ToString)
            ' The formula id is kept only for a compound product. For any other product IdFormula
            ' is NULL, whatever idFormula holds.
            If esCompuesto Then
                .AppendLine("  ," & idFormula)
            Else
                .AppendLine("  ,NULL")
            End If
            ' The Mercosur and secretariat codes store NULL when they are empty or Nothing.
            If String.IsNullOrEmpty(idProductoMercosur) Then
                .AppendLine("  , NULL")
            Else
                .AppendLine("  ,'" & DuplicarComillas(idProductoMercosur) & "'")
            End If
            If String.IsNullOrEmpty(idProductoSecretaria) Then
                .AppendLine("  , NULL")
            Else
                .AppendLine("  ,'" & DuplicarComillas(idProductoSecretaria) & "'")
            End If
            ' These flags are joined with & to the text returned by GetStringFromBoolean, so they
            ' go in as unquoted 1 or 0.
            .AppendLine("  ," & GetStringFromBoolean(publicarListaDePreciosClientes))
            .AppendLine("  ," & GetStringFromBoolean(facturacionCantidadNegativa))
            .AppendLine("  ," & GetStringFromBoolean(solicitaEnvase))
            .AppendLine("  ," & GetStringFromBoolean(alertaDeCaja))
            ' nombreCorto is always written quoted, even when it is empty.
            .AppendLine("  ,'" & DuplicarComillas(nombreCorto) & "'")
            .AppendLine("  ," & GetStringFromBoolean(esRetornable))
            .AppendLine(", " & orden.ToString)
            ' A supplier id of 0 or less stores NULL.
            If IdProveedor > 0 Then
                .AppendLine(", " & IdProveedor.ToString)
            Else
                .AppendLine(", NULL ")
            End If
            ' The long code has no NULL branch and is stored as '' when it is empty.
            .AppendLine(", '" & DuplicarComillas(CodigoLargoProducto) & "'")


            ' The barcode mode is stored only when CodigoDeBarrasConPrecio is True and the mode
            ' text is not empty; otherwise the column gets NULL. Or evaluates both sides, which is
            ' harmless here because IsNullOrEmpty accepts Nothing.
            If String.IsNullOrEmpty(ModalidadCodigoDeBarras) Or CodigoDeBarrasConPrecio = False Then
                .AppendLine(", NULL ")
            Else
                .AppendLine(", '" & DuplicarComillas(ModalidadCodigoDeBarras) & "'")
            End If

            ' The flag ends with a comma in the same string, because the ten tier values that
            ' follow carry trailing commas and no leading ones.
            .AppendLine(" ," & GetStringFromBoolean(EsObservacion) & ",")
            .Append(UnidHasta1.ToString & ",")
            .Append(UnidHasta2.ToString & ",")
            .Append(UnidHasta3.ToString & ",")
            .Append(UnidHasta4.ToString & ",")
            .Append(UnidHasta5.ToString & ",")
            .Append(UHPorc1.ToString & ",")
            .Append(UHPorc2.ToString & ",")
            .Append(UHPorc3.ToString & ",")
            .Append(UHPorc4.ToString & ",")
            .Append(UHPorc5.ToString & ",")
            ' PrecioPorEmbalaje closes the tier run without a trailing comma. The account ids that
            ' follow supply their own leading commas.
            .AppendLine(GetStringFromBoolean(PrecioPorEmbalaje))
            ' A nullable account id becomes NULL when it has no value or when the value is 0 or
            ' less. AndAlso keeps Value from being read when HasValue is False, which would throw
            ' an InvalidOperationException.
            If IdCuentaCompras.HasValue AndAlso IdCuentaCompras.Value > 0 Then
                .AppendLine(" , " & IdCuentaCompras.Value.ToString)
            Else
                .AppendLine(" , NULL")
            End If
            If IdCuentaVentas.HasValue AndAlso IdCuentaVentas.Value > 0 Then
                .AppendLine(" , " & IdCuentaVentas.Value.ToString)
            Else
                .AppendLine(" , NULL")
            End If
            .AppendLine(" ," & ImporteImpuestoInterno.ToString)
            ' EsOferta is a String, so calling ToString on it requires a value other than Nothing.
            .AppendLine(" ,'" & DuplicarComillas(EsOferta.ToString) & "'")
            If IdCuentaComprasSecundaria.HasValue AndAlso IdCuentaComprasSecundaria.Value > 0 Then
                .AppendLine(" , " & IdCuentaComprasSecundaria.Value.ToString)
            Else
                .AppendLine(" , NULL")
            End If
            .AppendLine(" ," & GetStringFromBoolean(IncluirExpensas))
            ' Because HasValue has already been checked, ToString on the nullable cost centre
            ' returns the digits of its value.
            If idCentroCosto.HasValue AndAlso idCentroCosto.Value > 0 Then
                .AppendLine("  ," & idCentroCosto.ToString)
            Else
                .AppendLine(" , NULL")
            End If
            ' The purchase observation, the size-pricing flag, the millimetres value, the inch
            ' text and the SAE code are always written.
            .AppendFormat(" ,'{0}'", DuplicarComillas(observacionCompras)).AppendLine()
            .AppendFormat(" ,{0}", GetStringFromBoolean(solicitaPrecioVentaPorTamano)).AppendLine()
            .AppendFormat(" ,{0}", espmm).AppendLine()
            .AppendFormat(" ,'{0}'", DuplicarComillas(espPulgadas)).AppendLine()
            .AppendFormat(" ,{0}", codigoSAE).AppendLine()

            ' A production process or form id of 0 or less stores NULL.
            If idProduccionProceso > 0 Then
                .AppendFormat(" ,{0}", idProduccionProceso).AppendLine()
            Else
                .AppendFormat(" ,NULL").AppendLine()
            End If

            If idProduccionForma > 0 Then
                .AppendFormat(" ,{0}", idProduccionForma).AppendLine()
            Else
                .AppendFormat(" ,NULL").AppendLine()
            End If

            .AppendFormat(" ,{0}", GetStringFromBoolean(calculaPreciosSegunFormula)).AppendLine()
            ' A sub-subrubro id of 0 or less stores NULL.
            If IdSubSubRubro > 0 Then
                .AppendFormat(" ,{0}", IdSubSubRubro).AppendLine()
            Else
                .AppendFormat(" ,NULL").AppendLine()
            End If

            ' porcImpuestoInterno is a Decimal, but it is placed inside quotes, so it goes into
            ' the SQL as text.
            .AppendFormat(" ,'{0}'", porcImpuestoInterno.ToString).AppendLine()
            ' origenPorcImpInt must not be Nothing, because ToString is called on it before the
            ' quotes are doubled.
            .AppendFormat(",'{0}'", DuplicarComillas(origenPorcImpInt.ToString)).AppendLine()

            .AppendFormat(" ,{0}", GetStringFromBoolean(esCambiable)).AppendLine()
            .AppendFormat(" ,{0}", GetStringFromBoolean(esBonificable)).AppendLine()
            ' The three dimensions are always written as bare numbers, 0 included.
            .AppendLine(", " & Alto.ToString)
            .AppendLine(", " & Ancho.ToString)
            .AppendLine(", " & Largo.ToString)
            ' The product discount or surcharge is the last value. The closing parenthesis follows
            ' on its own line.
            .AppendFormat(" ,{0}", descRecProducto).AppendLine()
            .AppendLine(") ")
        End With
        Return c.ToString
    End Function

    ''' <summary>
    ''' Returns the UPDATE for one product, found by idProducto, as an Object that holds the string.
    ''' Size, model, subrubro, second rate, barcode, formula, supplier, account ids and production
    ''' ids follow the same presence rules as Productos_I. The key appears only in the WHERE clause.
    ''' </summary>
    Public Function Productos_U(ByVal idProducto As String, _
                                 ByVal nombreProducto As String, _
                                 ByVal tamano As Decimal, _
                                 ByVal idUnidadDeMedida As String, _
                                 ByVal idMarca As Integer, _
                                 ByVal idModelo As Integer, _
                                 ByVal idRubro As Integer, _
                                 ByVal idSubRubro As Integer, _
                                 ByVal mesesGarantia As Integer, _
                                 ByVal idTipoImpuesto As String, _
                                 ByVal alicuota As Decimal, _
                                 ByVal alicuota2 As Decimal, _
                                 ByVal afectaStock As Boolean, _
                                 ByVal activo As Boolean, _
                                 ByVal lote As Boolean, _
                                 ByVal nroSerie As Boolean, _
                                 ByVal codigoDeBarras As String, _
                                 ByVal esServicio As Boolean, _
                                 ByVal publicarEnWeb As Boolean, _
                                 ByVal observacion As String, _
                                 ByVal esCompuesto As Boolean, _
                                 ByVal descStockComp As Boolean, _
                                 ByVal esDeCompras As Boolean, _
                                 ByVal esDeVentas As Boolean, _
                                 ByVal idMoneda As Int32, _
                                 ByVal CodigoDeBarrasConPrecio As Boolean, _
                                 ByVal permiteModificarDescripcion As Boolean, _
                                 ByVal esAlquilable As Boolean, _
                                 ByVal EquipoMarca As String, _
                                 ByVal EquipoModelo As String, _
                                 ByVal caractSII As String, _
                                 ByVal numeroSerie As String, _
                                 ByVal anio As Integer, _
                                 ByVal pagaIngresosBrutos As Boolean, _
                                 ByVal embalaje As Integer, _
                                 ByVal kilos As Decimal, _
                                 ByVal idFormula As Integer, _
                                 ByVal idProductoMercosur As String, _
                                 ByVal idProductoSecretaria As String, _
                                  ByVal publicarListaDePreciosClientes As Boolean, _
                                  ByVal facturacionCantidadNegativa As Boolean, _
                                  ByVal solicitaEnvase As Boolean, _
                                  ByVal alertaDeCaja As Boolean, _
                                  ByVal nombreCorto As String, _
                                  ByVal esRetornable As Boolean, _
                                  ByVal orden As Integer, _
                                  ByVal idProveedor As Long, _
                                  ByVal CodigoLargoProducto As String, _
                                  ByVal ModalidadCodigoDeBarras As String, _
                                  ByVal EsObservacion As Boolean, _
                                  ByVal UnidHasta1 As Decimal, _
                                  ByVal UnidHasta2 As Decimal, _
                                  ByVal UnidHasta3 As Decimal, _
                                  ByVal UnidHasta4 As Decimal, _
                                  ByVal UnidHasta5 As Decimal, _
                                  ByVal UHPorc1 As Decimal, _
                                  ByVal UHPorc2 As Decimal, _
                                  ByVal UHPorc3 As Decimal, _
                                  ByVal UHPorc4 As Decimal, _
                                  ByVal UHPorc5 As Decimal, _
                                  ByVal PrecioPorEmbalaje As Boolean, _
                                  ByVal IdCuentaCompras As Long?, _
                                  ByVal IdCuentaVentas As Long?, _
                                  ByVal ImporteImpuestoInterno As Decimal, _
                                  ByVal EsOferta As String, _
                                  ByVal IdCuentaComprasSecundaria As Long?, _
                                  ByVal IncluirExpensas As Boolean, _
                                  ByVal idCentroCosto As Integer?, _
                                  ByVal observacionCompras As String, _
                                  ByVal solicitaPrecioVentaPorTamano As Boolean, _
                                  ByVal espmm As Decimal, _
                                  ByVal espPulgadas As String, _
                                  ByVal codigoSAE As Integer, _
                                  ByVal idProduccionProceso As Integer, _
                                  ByVal idProduccionForma As Integer, _
                                  ByVal calculaPreciosSegunFormula As Boolean, _
                                  ByVal IdSubSubRubro As Integer, _
                                  ByVal porcImpuestoInterno As Decimal, _
                                  ByVal origenPorcImpInt As String, _
                                  ByVal esCambiable As Boolean, _
                                  ByVal esBonificable As Boolean, _
                                  ByVal Alto As Decimal, _
                                  ByVal Ancho As Decimal, _
                                  ByVal Largo As Decimal, _
                                  ByVal descRecProducto As Decimal) As Object
        Dim c As New System.Text.StringBuilder("")
        With c
            .Length = 0
            .AppendLine("UPDATE Productos SET ")

            ' The name opens the SET list. The short name is set right after it, rather than at
            ' the position it has in the insert.
            .AppendLine("  NombreProducto = '" & DuplicarComillas(nombreProducto) & "'")
            .AppendLine(" , Nombrecorto = '" & DuplicarComillas(nombreCorto) & "'")
            ' Size and unit are written together, or both cleared, under the same rule as the
            ' insert.
            If tamano > 0 And Not String.IsNullOrEmpty(idUnidadDeMedida) Then
                .AppendLine("  ,Tamano = " & tamano.ToString)
                .AppendLine("  ,IdUnidadDeMedida = '" & DuplicarComillas(idUnidadDeMedida) & "'")
            Else
                .AppendLine("  ,Tamano = NULL")
                .AppendLine("  ,IdUnidadDeMedida = null")
            End If
            .AppendLine("  ,IdMarca = " & idMarca.ToString)
            If idModelo = 0 Then
                .AppendLine("  ,idModelo = null")
            Else
                .AppendLine("  ,idModelo = " & idModelo.ToString)
            End If
            .AppendLine("  ,IdRubro = " & idRubro.ToString)
            If idSubRubro = 0 Then
                .AppendLine("  ,idSubRubro = null")
            Else
                .AppendLine("  ,idSubRubro = " & idSubRubro.ToString)
            End If
            .AppendLine(", MesesGarantia = " & mesesGarantia.ToString)
            ' idTipoImpuesto must not be Nothing, because ToString is called on it.
            .AppendLine(", IdTipoImpuesto = '" & DuplicarComillas(idTipoImpuesto.ToString) & "'")
            .AppendLine(", Alicuota = " & alicuota.ToString)
            ' This uses the same second-rate rule as the insert. The extra AppendLine only adds an
            ' empty line.
            If Not alicuota2 < 0 AndAlso alicuota2 <> alicuota Then
                .AppendLine("  ,Alicuota2 = " & alicuota2.ToString).AppendLine()
            Else
                .AppendLine("  ,Alicuota2 = NULL")
            End If

            ' These four flags are stored from the quoted text 'True' or 'False'. The flags joined
            ' with GetStringFromBoolean are unquoted 1 or 0.
            .AppendLine(", AfectaStock = '" & afectaStock.ToString & "'")
            .AppendLine(", Activo = '" & activo.ToString & "'")
            .AppendLine("  ,Lote = '" & lote.ToString & "'")
            .AppendLine("  ,NroSerie = '" & nroSerie.ToString & "'")
            If String.IsNullOrEmpty(codigoDeBarras) Then
                .AppendLine("  ,CodigoDeBarras = null")
            Else
                .AppendLine("  ,CodigoDeBarras = '" & DuplicarComillas(codigoDeBarras) & "'")
            End If
            .AppendLine("  ,EsServicio = " & GetStringFromBoolean(esServicio))
            .AppendLine("  ,PublicarEnWeb = " & GetStringFromBoolean(publicarEnWeb))
            .AppendLine("  ,Observacion = '" & DuplicarComillas(observacion) & "'")
            .AppendLine("  ,EsCompuesto = " & GetStringFromBoolean(esCompuesto))
            .AppendLine("  ,DescontarStockComponentes = " & GetStringFromBoolean(descStockComp))
            .AppendLine("  ,EsDeCompras = " & GetStringFromBoolean(esDeCompras))
            .AppendLine("  ,EsDeVentas = " & GetStringFromBoolean(esDeVentas))
            .AppendLine(", IdMoneda = " & idMoneda.ToString)

            .AppendLine("  ,CodigoDeBarrasConPrecio = " & GetStringFromBoolean(CodigoDeBarrasConPrecio))
            .AppendLine("  ,PermiteModificarDescripcion = " & GetStringFromBoolean(permiteModificarDescripcion))
            .AppendLine("  ,esAlquilable = " & GetStringFromBoolean(esAlquilable))

            ' The equipment and serial texts clear to null when they are empty, and the year
            ' clears when it is 0.
            If String.IsNullOrEmpty(EquipoMarca) Then
                .AppendLine("  ,EquipoMarca = null")
            Else
                .AppendLine("  ,EquipoMarca = '" & DuplicarComillas(EquipoMarca) & "'")
            End If
            If String.IsNullOrEmpty(EquipoModelo) Then
                .AppendLine("  ,EquipoModelo = null")
            Else
                .AppendLine("  ,EquipoModelo = '" & DuplicarComillas(EquipoModelo) & "'")
            End If
            If String.IsNullOrEmpty(caractSII) Then
                .AppendLine("  ,caractSII = null")
            Else
                .AppendLine("  ,caractSII = '" & DuplicarComillas(caractSII) & "'")
            End If
            If String.IsNullOrEmpty(numeroSerie) Then
                .AppendLine("  ,numeroSerie = null")
            Else
                .AppendLine("  ,numeroSerie = '" & DuplicarComillas(numeroSerie) & "'")
            End If
            If anio = 0 Then
                .AppendLine("  ,anio = null")
            Else
                .AppendLine("  ,anio = " & anio.ToString)
            End If
            .AppendLine("  ,PagaIngresosBrutos = " & GetStringFromBoolean(pagaIngresosBrutos))
            .AppendLine("  ,Embalaje = " & embalaje.ToString)
            .AppendLine("  ,Kilos = " & kilos.ToString)
            ' IdFormula is kept only for a compound product. Turning esCompuesto off clears it.
            If esCompuesto Then
                .AppendLine("  ,IdFormula = " & idFormula)
            Else
                .AppendLine("  ,IdFormula = null ")
            End If
            ' Unlike the insert, these two codes have no NULL branch here. An empty or Nothing
            ' value is written as ''.
            .AppendFormat("  ,IdProductoMercosur = '{0}'", DuplicarComillas(idProductoMercosur)).AppendLine()
            .AppendFormat("  ,IdProductoSecretaria = '{0}'", DuplicarComillas(idProductoSecretaria)).AppendLine()
            .AppendLine("  ,publicarListaDePreciosClientes = " & GetStringFromBoolean(publicarListaDePreciosClientes))
            .AppendLine("  ,facturacionCantidadNegativa = " & GetStringFromBoolean(facturacionCantidadNegativa))
            .AppendLine("  ,solicitaEnvase = " & GetStringFromBoolean(solicitaEnvase))
            .AppendLine("  ,alertaDeCaja = " & GetStringFromBoolean(alertaDeCaja))
            .AppendLine("  ,esRetornable = " & GetStringFromBoolean(esRetornable))
            .AppendLine("  ,Orden = " & orden.ToString)

            ' A supplier id of 0 or less clears the link.
            If idProveedor > 0 Then
                .AppendLine("  ,IdProveedor = " & idProveedor.ToString)
            Else
                .AppendLine("  ,IdProveedor = NULL")
            End If
            .AppendLine("  ,CodigoLargoProducto = '" & DuplicarComillas(CodigoLargoProducto) & "'")
            ' The barcode mode is cleared whenever barcode pricing is off or the mode text is
            ' empty.
            If String.IsNullOrEmpty(ModalidadCodigoDeBarras) Or CodigoDeBarrasConPrecio = False Then
                .AppendLine("  ,ModalidadCodigoDeBarras = NULL")
            Else
                .AppendLine("  ,ModalidadCodigoDeBarras = '" & DuplicarComillas(ModalidadCodigoDeBarras) & "'")
            End If
            ' The trailing comma in this string separates the flag from the first tier column,
            ' because the tier lines carry trailing commas instead of leading ones.
            .AppendLine("  ,EsObservacion = " & GetStringFromBoolean(EsObservacion) & ",")
            .AppendLine("  UnidHasta1 = " & UnidHasta1.ToString & ", ")
            .AppendLine("  UnidHasta2 = " & UnidHasta2.ToString & ", ")
            .AppendLine("  UnidHasta3 = " & UnidHasta3.ToString & ", ")
            .AppendLine("  UnidHasta4 = " & UnidHasta4.ToString & ", ")
            .AppendLine("  UnidHasta5 = " & UnidHasta5.ToString & ", ")
            .AppendLine("  UHPorc1 = " & UHPorc1.ToString & ", ")
            .AppendLine("  UHPorc2 = " & UHPorc2.ToString & ", ")
            .AppendLine("  UHPorc3 = " & UHPorc3.ToString & ", ")
            .AppendLine("  UHPorc4 = " & UHPorc4.ToString & ", ")
            .AppendLine("  UHPorc5 = " & UHPorc5.ToString & ", ")
            ' PrecioPorEmbalaje ends the tier run without a comma. Every item after it starts with
            ' one.
            .AppendLine("  PrecioPorEmbalaje = " & GetStringFromBoolean(PrecioPorEmbalaje))
            ' A missing account, or one of 0 or less, clears the column. AndAlso prevents reading
            ' Value when there is none.
            If IdCuentaCompras.HasValue AndAlso IdCuentaCompras.Value > 0 Then
                .AppendLine("  ,IdCuentaCompras = " & IdCuentaCompras.Value.ToString)
            Else
                .AppendLine("  ,IdCuentaCompras = NULL")
            End If
            If IdCuentaVentas.HasValue AndAlso IdCuentaVentas.Value > 0 Then
                .AppendLine("  ,IdCuentaVentas = " & IdCuentaVentas.Value.ToString)
            Else
                .AppendLine("  ,IdCuentaVentas = NULL")
            End If
            .AppendLine("  ,ImporteImpuestoInterno = " & ImporteImpuestoInterno.ToString)
            ' EsOferta goes through AppendFormat without ToString, so a Nothing value is formatted
            ' as ''.
            .AppendFormat("  ,EsOferta = '{0}'", DuplicarComillas(EsOferta))
            If IdCuentaComprasSecundaria.HasValue AndAlso IdCuentaComprasSecundaria.Value > 0 Then
                .AppendLine("  ,IdCuentaComprasSecundaria = " & IdCuentaComprasSecundaria.Value.ToString)
            Else
                .AppendLine("  ,IdCuentaComprasSecundaria = NULL")
            End If
            .AppendLine(" ,IncluirExpensas = " & GetStringFromBoolean(IncluirExpensas))
            ' With a value present, ToString on the nullable cost centre gives its digits.
            If idCentroCosto.HasValue AndAlso idCentroCosto.Value > 0 Then
                .AppendLine("  ,idCentroCosto = " & idCentroCosto.ToString)
            Else
                .AppendLine("  ,idCentroCosto = NULL")
            End If
            .AppendFormat("  ,ObservacionCompras = '{0}'", DuplicarComillas(observacionCompras)).AppendLine()
            .AppendFormat("  ,SolicitaPrecioVentaPorTamano = {0}", GetStringFromBoolean(solicitaPrecioVentaPorTamano)).AppendLine()
            .AppendFormat("  ,Espmm = {0}", espmm).AppendLine()
            .AppendFormat("  ,EspPulgadas = '{0}'", DuplicarComillas(espPulgadas)).AppendLine()
            .AppendFormat("  ,CodigoSAE = {0}", codigoSAE).AppendLine()
            If idProduccionProceso > 0 Then
                .AppendFormat("  ,IdProduccionProceso = {0}", idProduccionProceso).AppendLine()
            Else
                .AppendFormat("  ,IdProduccionProceso = NULL").AppendLine()
            End If

            If idProduccionForma > 0 Then
                .AppendFormat("  ,IdProduccionForma = {0}", idProduccionForma).AppendLine()
            Else
                .AppendFormat("  ,IdProduccionForma = NULL").AppendLine()
            End If

            .AppendFormat("  ,CalculaPreciosSegunFormula = {0}", GetStringFromBoolean(calculaPreciosSegunFormula)).AppendLine()
            If IdSubSubRubro > 0 Then
                .AppendLine("  ,IdSubSubRubro = " & IdSubSubRubro.ToString)
            Else
                .AppendLine("  ,IdSubSubRubro = NULL")
            End If
            ' The internal-tax percentage is written inside quotes, as in the insert.
            .AppendFormat("  ,PorcImpuestoInterno = '{0}'", porcImpuestoInterno.ToString).AppendLine()
            .AppendFormat("  ,OrigenPorcImpInt = '{0}'", DuplicarComillas(origenPorcImpInt.ToString)).AppendLine()
            .AppendFormat("  ,EsCambiable = {0}", GetStringFromBoolean(esCambiable)).AppendLine()
            .AppendFormat("  ,EsBonificable = {0}", GetStringFromBoolean(esBonificable)).AppendLine()

            .AppendLine("  ,Alto = " & Alto.ToString)
            .AppendLine("  ,Ancho = " & Ancho.ToString)
            .AppendLine("  ,Largo = " & Largo.ToString)
            .AppendFormat("  ,DescRecProducto = {0}", descRecProducto).AppendLine()

            ' The product key is escaped and quoted in the WHERE clause. A key that matches no row
            ' makes the statement change nothing.
            .AppendFormat(" WHERE IdProducto = '{0}'", DuplicarComillas(idProducto))
        End With
        Return c.ToString
    End Function
    ''' <summary>
    ''' Devuelve un SQL de carga de un producto para con un determinado proveedor o fabricante.
    ''' </summary>
    ''' <param name="IdProducto">Identificador del producto</param>
    ''' <param name="IdProveedor">Identificador del proveedor o fabricante</param>
    ''' <param name="CodigoProductoProveedor">Código de producto asignado por el proveedor o fabricante</param>
    ''' <remarks>Creaci&oacute;n: 12/02/2011</remarks>
    Public Function ProductosProveedores_I(ByVal IdProducto As String, _
                                           ByVal IdProveedor As Long, _
                                           ByVal CodigoProductoProveedor As String, _
                                           ByVal PrecioFabrica As Decimal, _
                                           ByVal DescuentoRecargoPorc1 As Decimal, _
                                           ByVal DescuentoRecargoPorc2 As Decimal, _
                                           ByVal DescuentoRecargoPorc3 As Decimal, _
                                           ByVal DescuentoRecargoPorc4 As Decimal, _
                                           ByVal DescuentoRecargoPorc5 As Decimal, _
                                           ByVal DescuentoRecargoPorc6 As Decimal) As String
        ' Builds the INSERT that links a product to a supplier, with the supplier's own code, the
        ' factory price and six discount or surcharge percentages.
        Dim c As New System.Text.StringBuilder("")
        With c
            .Length = 0

            .AppendLine("INSERT INTO ProductosProveedores")
            .AppendLine("           (IdProducto")
            .AppendLine("           ,IdProveedor")
            .AppendLine("           ,CodigoProductoProveedor")
            .AppendLine("           ,UltimoPrecioFabrica")
            .AppendLine("           ,DescuentoRecargoPorc1")
            .AppendLine("           ,DescuentoRecargoPorc2")
            .AppendLine("           ,DescuentoRecargoPorc3")
            .AppendLine("           ,DescuentoRecargoPorc4")
            .AppendLine("           ,DescuentoRecargoPorc5")
            .AppendLine("           ,DescuentoRecargoPorc6)")
            ' One AppendFormat fills the ten values by index. {0} and {2} are quoted texts, and
            ' the rest are bare numbers written with their default text. The factory price fills
            ' the column UltimoPrecioFabrica.
            .AppendFormat("  VALUES ('{0}', {1}, '{2}', {3}, {4}, {5}, {6}, {7}, {8}, {9})", _
                DuplicarComillas(IdProducto), IdProveedor, DuplicarComillas(CodigoProductoProveedor), PrecioFabrica, _
                DescuentoRecargoPorc1, DescuentoRecargoPorc2, DescuentoRecargoPorc3, _
                DescuentoRecargoPorc4, DescuentoRecargoPorc5, DescuentoRecargoPorc6)
        End With

        Return c.ToString
    End Function

    ''' <summary>
    ''' Devuelve un SQL de actualizaci&oacute;n de la relaci&oacute;n producto-proveedor.
    ''' </summary>
    ''' <param name="IdProducto">Identificador del producto</param>
    ''' <param name="IdProveedor">Identificador del proveedor o fabricante</param>
    ''' <param name="CodigoProductoProveedor">Código de producto asignado por el proveedor o fabricante</param>
    ''' <remarks>Creaci&oacute;n: 12/02/2011</remarks>
    Public Function ProductosProveedores_U(ByVal IdProducto As String, _
                                           ByVal IdProveedor As Long, _
                                           ByVal CodigoProductoProveedor As String, _
                                           ByVal PrecioFabrica As Decimal, _
                                           ByVal DescuentoRecargoPorc1 As Decimal, _
                                           ByVal DescuentoRecargoPorc2 As Decimal, _
                                           ByVal DescuentoRecargoPorc3 As Decimal, _
                                           ByVal DescuentoRecargoPorc4 As Decimal, _
                                           ByVal DescuentoRecargoPorc5 As Decimal, _
                                           ByVal DescuentoRecargoPorc6 As Decimal) As String
        ' Builds the UPDATE of a product-supplier link. The row is found by the pair IdProducto
        ' and IdProveedor, so neither part of the key can be changed here.
        Dim c As New System.Text.StringBuilder("")
        With c
            .Length = 0

            .AppendLine("UPDATE ProductosProveedores SET")
            .AppendFormat("     CodigoProductoProveedor = '{0}'", DuplicarComillas(CodigoProductoProveedor)).AppendLine()
            .AppendFormat("    ,UltimoPrecioFabrica = {0}", PrecioFabrica).AppendLine()
            .AppendFormat("    ,DescuentoRecargoPorc1 = {0}", DescuentoRecargoPorc1).AppendLine()
            .AppendFormat("    ,DescuentoRecargoPorc2 = {0}", DescuentoRecargoPorc2).AppendLine()
            .AppendFormat("    ,DescuentoRecargoPorc3 = {0}", DescuentoRecargoPorc3).AppendLine()
            .AppendFormat("    ,DescuentoRecargoPorc4 = {0}", DescuentoRecargoPorc4).AppendLine()
            .AppendFormat("    ,DescuentoRecargoPorc5 = {0}", DescuentoRecargoPorc5).AppendLine()
            .AppendFormat("    ,DescuentoRecargoPorc6 = {0}", DescuentoRecargoPorc6).AppendLine()
            ' Both parts of the key must match. The product id is quoted, and the supplier id is a
            ' bare Long.
            .AppendFormat(" WHERE IdProducto = '{0}'", DuplicarComillas(IdProducto)).AppendLine()
            .AppendFormat("   AND IdProveedor = {0}", IdProveedor).AppendLine()
        End With

        Return c.ToString
    End Function


    ''' <summary>
    ''' Returns the INSERT of one product's stock and prices at one branch, as an Object that holds
    ''' the string.
    ''' </summary>
    Public Function ProductosSucursales_I(ByVal idProducto As String, _
                                        ByVal idSucursal As Integer, _
                                        ByVal precioFabrica As Decimal, _
                                        ByVal precioCosto As Decimal, _
                                        ByVal stock As Decimal, _
                                        ByVal puntoDePedido As Decimal, _
                                        ByVal stockMinimo As Decimal, _
                                        ByVal stockMaximo As Decimal, _
                                        ByVal usuario As String, _
                                        ByVal ubicacion As String, _
                                        ByVal stockReservado As Decimal, _
                                        ByVal stockDefectuoso As Decimal, _
                                        ByVal stockFuturo As Decimal, _
                                        ByVal stockFuturoReservado As Decimal) As Object
        Dim c As New System.Text.StringBuilder("")
        With c
            .Length = 0
            .AppendLine("INSERT INTO ProductosSucursales")
            .AppendLine("   (IdProducto, ")
            .AppendLine("   IdSucursal, ")
            .AppendLine("   PrecioFabrica, ")
            .AppendLine("   PrecioCosto, ")
            .AppendLine("   Stock, ")
            .AppendLine("   StockInicial, ")
            .AppendLine("   PuntoDePedido, ")
            .AppendLine("   StockMinimo, ")
            .AppendLine("   StockMaximo, ")
            .AppendLine("   Usuario, ")
            .AppendLine("   FechaActualizacion, ")
            .AppendLine("   Ubicacion")
            .AppendLine("  ,StockReservado ")
            .AppendLine("  ,StockDefectuoso ")
            .AppendLine("  ,StockFuturo ")
            .AppendLine("  ,StockFuturoReservado ")
            .AppendLine("   ) ")
            .AppendLine("   VALUES(")
            .AppendLine("   '" & DuplicarComillas(idProducto) & "'")
            .AppendLine("   ," & idSucursal.ToString())
            .AppendLine("   ," & precioFabrica.ToString)
            .AppendLine("   ," & precioCosto.ToString)
            ' stock is written twice, to Stock and to StockInicial, so a new branch row starts
            ' with both equal. For example, a stock of 40 stores 40 in each.
            .AppendLine("   ," & stock.ToString)
            .AppendLine("   ," & stock.ToString)
            .AppendLine("   ," & puntoDePedido.ToString)
            .AppendLine("   ," & stockMinimo.ToString)
            .AppendLine("   ," & stockMaximo.ToString)
            ' The user and location are quoted texts and are always written.
            .AppendLine("   ,'" & DuplicarComillas(usuario) & "'")
            ' FechaActualizacion is taken from the local clock when the statement is built, not
            ' when it runs, and it keeps its real time of day because ObtenerFecha receives True.
            .AppendLine("   ,'" & ObtenerFecha(Date.Now, True) & "'")
            .AppendLine("   ,'" & DuplicarComillas(ubicacion) & "'")
            .AppendLine("   ," & stockReservado.ToString)
            .AppendLine("   ," & stockDefectuoso.ToString)
            .AppendLine("   ," & stockFuturo.ToString)
            .AppendLine("   ," & stockFuturoReservado.ToString)
            .AppendLine("   )")
        End With
        Return c.ToString
    End Function

    ''' <summary>
    ''' Returns the UPDATE of one product's stock and prices at one branch, as an Object that holds
    ''' the string. StockInicial is not in the SET list, so the initial stock written by the insert
    ''' survives every update.
    ''' </summary>
    Public Function ProductosSucursales_U(ByVal idProducto As String, _
                                            ByVal idSucursal As Integer, _
                                            ByVal precioFabrica As Decimal, _
                                            ByVal precioCosto As Decimal, _
                                            ByVal stock As Decimal, _
                                            ByVal puntoDePedido As Decimal, _
                                            ByVal stockMinimo As Decimal, _
                                            ByVal stockMaximo As Decimal, _
                                            ByVal usuario As String, _
                                            ByVal ubicacion As String, _
                                            ByVal stockReservado As Decimal, _
                                            ByVal stockDefectuoso As Decimal, _
                                            ByVal stockFuturo As Decimal, _
                                            ByVal stockFuturoReservado As Decimal) As Object
        Dim c As New System.Text.StringBuilder("")
        With c
            .Length = 0
            .AppendLine("UPDATE ProductosSucursales SET ")

            .AppendLine("   PrecioFabrica = " & precioFabrica.ToString)
            .AppendLine("   ,PrecioCosto = " & precioCosto.ToString)
            .AppendLine("   ,Stock = " & stock.ToString)
            .AppendLine("   ,PuntoDePedido = " & puntoDePedido.ToString)
            .AppendLine("   ,StockMinimo = " & stockMinimo.ToString)
            .AppendLine("   ,StockMaximo = " & stockMaximo.ToString)
            .AppendLine("   ,Usuario = '" & DuplicarComillas(usuario) & "'")
            ' The update time is the local clock at build time, with hours, minutes and seconds.
            .AppendLine("   ,FechaActualizacion = '" & ObtenerFecha(Date.Now, True) & "'")
            .AppendLine("   ,Ubicacion = '" & DuplicarComillas(ubicacion) & "'")
            .AppendLine("   ,StockReservado = " & stockReservado.ToString)
            .AppendLine("   ,StockDefectuoso = " & stockDefectuoso.ToString)
            .AppendLine("   ,StockFuturo = " & stockFuturo.ToString)
            .AppendLine("   ,StockFuturoReservado = " & stockFuturoReservado.ToString)
            ' The row is found by the pair of product id and branch id. The product id is quoted
            ' and the branch id is bare.
            .AppendLine(" WHERE IdProducto = '" & DuplicarComillas(idProducto) & "'")
            .AppendLine("   AND IdSucursal = " & idSucursal)
        End With
        Return c.ToString
    End Function

    ''' <summary>
    ''' Inserta un precio para un producto en una sucursal y en una lista de precio
    ''' </summary>
    ''' <param name="idProducto">Identificador del producto</param>
    ''' <param name="idSucursal">Identificador de sucursal</param>
    ''' <param name="idListaPrecios">Identificador de lista de precios</param>
    ''' <param name="precioVenta">Precio de venta</param>
    ''' <param name="fechaActualizacion">Fecha a partir de la cual rige la modificación del precio</param>
    ''' <param name="usuario">Identificador de usuario operador</param>
    ''' <remarks>Creaci&oacute;n: 19/07/2010</remarks>
    Public Function ProductosSucursalesPrecios_I(ByVal idProducto As String, _
                                                 ByVal idSucursal As Integer, _
                                                 ByVal idListaPrecios As Integer, _
                                                 ByVal precioVenta As Decimal, _
                                                 ByVal fechaActualizacion As Date, _
                                                 ByVal usuario As String) As String
        ' Builds the INSERT of one sale price for a product, branch and price list. The effective
        ' date comes from the caller, not from the clock.
        Dim c As New System.Text.StringBuilder("")
        With c
            .Append("INSERT INTO ProductosSucursalesPrecios")
            .Append("           (IdProducto")
            .Append("           ,IdSucursal")
            .Append("           ,IdListaPrecios")
            .Append("           ,PrecioVenta")
            .Append("           ,FechaActualizacion")
            .Append("           ,Usuario)")
            .Append("     VALUES (")
            .AppendFormat("           '{0}'", DuplicarComillas(idProducto))
            .AppendFormat("           ,{0}", idSucursal)
            .AppendFormat("           ,{0}", idListaPrecios)
            ' The Decimal price is formatted through {0} with its default text and no quotes.
            .AppendFormat("           ,{0}", precioVenta)
            ' The effective date keeps its time of day because ObtenerFecha receives True.
            .AppendFormat("           ,'{0}'", ObtenerFecha(fechaActualizacion, True))
            .AppendFormat("           ,'{0}'", DuplicarComillas(usuario))
            .Append(")")
        End With
        Return c.ToString
    End Function

    ''' <summary>
    ''' Modifica un precio para un producto en una sucursal y en una lista de precio
    ''' </summary>
    ''' <param name="idProducto">Identificador del producto</param>
    ''' <param name="idSucursal">Identificador de sucursal</param>
    ''' <param name="idListaPrecios">Identificador de lista de precios</param>
    ''' <param name="precioVenta">Precio de venta</param>
    ''' <param name="fechaActualizacion">Fecha a partir de la cual rige la modificación del precio</param>
    ''' <param name="usuario">Identificador de usuario operador</param>
    ''' <remarks>Creaci&oacute;n: 19/07/2010</remarks>
    Public Function ProductosSucursalesPrecios_U(ByVal idProducto As String, _
                                                 ByVal idSucursal As Integer, _
                                                 ByVal idListaPrecios As Integer, _
                                                 ByVal precioVenta As Decimal, _
                                                 ByVal fechaActualizacion As Date, _
                                                 ByVal usuario As String) As String
        ' Builds the UPDATE of one sale price. It changes only the price, the effective date and
        ' the user, for the row found by product, branch and price list.
        Dim c As New System.Text.StringBuilder("")
        With c
            .Append("UPDATE ProductosSucursalesPrecios")
            .Append("   SET ")
            .AppendFormat("      PrecioVenta = {0}", precioVenta)
            .AppendFormat("      ,FechaActualizacion = '{0}'", ObtenerFecha(fechaActualizacion, True))
            .AppendFormat("      ,Usuario = '{0}'", DuplicarComillas(usuario))
            ' All three key parts must match. A combination that has no row makes the statement
            ' change nothing.
            .AppendFormat(" WHERE IdProducto = '{0}'", DuplicarComillas(idProducto))
            .AppendFormat("   AND IdSucursal = {0}", idSucursal)
            .AppendFormat("   AND IdListaPrecios = {0}", idListaPrecios)

        End With
        Return c.ToString
    End Function

    ''' <summary>
    ''' Builds an INSERT ... SELECT that copies the listed columns of every row in Clientes into
    ''' AuditoriaClientes in one statement. There is no WHERE clause, so each run adds one audit row
    ''' per customer. The SELECT list must keep the same order as the column list, because the
    ''' values are matched by position.
    ''' </summary>
    Public Function AuditoriasClientes_I() As String
        Dim c As New System.Text.StringBuilder("")
        With c
            .Length = 0
            .Append("INSERT INTO AuditoriaClientes")
            .Append("     (FechaAuditoria")
            .Append("     ,OperacionAuditoria")
            .Append("     ,UsuarioAuditoria")
            .Append(",TipoDocumento, ")
            .Append("NroDocumento, ")
            .Append("NombreCliente, ")
            .Append("NombreDeFantasia, ")
            .Append("Direccion, ")
            .Append("IdLocalidad, ")
            .Append("Telefono, ")
            .Append("FechaNacimiento, ")
            .Append("NroOperacion, ")
            .Append("CorreoElectronico, ")
            .Append("Celular, ")
            .Append("NombreTrabajo, ")
            .Append("DireccionTrabajo, ")
            .Append("TelefonoTrabajo, ")
            .Append("CorreoTrabajo, ")
            .Append("IdLocalidadTrabajo, ")
            .Append("FechaIngresoTrabajo, ")
            .Append("FechaAlta, ")
            .Append("SaldoPendiente, ")
            .Append("TipoDocumentoGarante, ")
            .Append("NroDocumentoGarante, ")
            .Append("IdCategoria,  ")
            .Append("IdCategoriaFiscal, ")
            .Append("Cuit, ")
            .Append("TipoDocVendedor, ")
            .Append("NroDocVendedor, ")
            .Append("Observacion, ")
            .Append("idListaPrecios, ")
            .Append("IdZonaGeografica, ")
            .Append("LimiteDeCredito, ")
            .Append("IdSucursalAsociada, ")
            .Append("DescuentoRecargoPorc, ")
            .Append("Activo, ")
            .Append("IdTipoComprobante, ")
            .Append("IdFormasPago, ")
            .Append("IdTransportista,")
            .Append("IngresosBrutos,")
            .Append("InscriptoIBStaFe,")
            .Append("LocalIB,")
            .Append("ConvMultilateralIB")
            .Append(")")
            ' GETDATE() is SQL Server's current date and time and is evaluated by the database
            ' when the statement runs. The operation is the constant 'A' and the user is the
            ' constant 'Admin' for every copied row.
            .Append("SELECT GETDATE() AS FechaAuditoria")
            .Append("     ,'A' AS OperacionAuditoria")
            .Append("     ,'Admin' AS UsuarioAuditoria")
            .Append(",TipoDocumento, ")
            .Append("NroDocumento, ")
            .Append("NombreCliente, ")
            .Append("NombreDeFantasia, ")
            .Append("Direccion, ")
            .Append("IdLocalidad, ")
            .Append("Telefono, ")
            .Append("FechaNacimiento, ")
            .Append("NroOperacion, ")
            .Append("CorreoElectronico, ")
            .Append("Celular, ")
            .Append("NombreTrabajo, ")
            .Append("DireccionTrabajo, ")
            .Append("TelefonoTrabajo, ")
            .Append("CorreoTrabajo, ")
            .Append("IdLocalidadTrabajo, ")
            .Append("FechaIngresoTrabajo, ")
            .Append("FechaAlta, ")
            .Append("SaldoPendiente, ")
            .Append("TipoDocumentoGarante, ")
            .Append("NroDocumentoGarante, ")
            .Append("IdCategoria,  ")
            .Append("IdCategoriaFiscal, ")
            .Append("Cuit, ")
            .Append("TipoDocVendedor, ")
            .Append("NroDocVendedor, ")
            .Append("Observacion, ")
            .Append("idListaPrecios, ")
            .Append("IdZonaGeografica, ")
            .Append("LimiteDeCredito, ")
            .Append("IdSucursalAsociada, ")
            .Append("DescuentoRecargoPorc, ")
            .Append("Activo, ")
            .Append("IdTipoComprobante, ")
            .Append("IdFormasPago, ")
            .Append("IdTransportista,")
            .Append("IngresosBrutos,")
            .Append("InscriptoIBStaFe,")
            .Append("LocalIB,")
            .Append("ConvMultilateralIB")
            ' FROM Clientes is appended right after the last selected column. Its leading space
            ' keeps the column name and the keyword apart.
            .Append(" FROM Clientes")

        End With
        Return c.ToString
    End Function

    ''' <summary>
    ''' Returns an Object that holds the INSERT for one carrier, with eight columns written
    ''' unconditionally. Texts are escaped and quoted, and numbers are bare.
    ''' </summary>
    Public Function Transportistas_I(ByVal idTransportista As Integer, _
                               ByVal nombreTransportista As String, _
                               ByVal direccionTransportista As String, _
                               ByVal idLocalidad As Integer, _
                               ByVal cuit As String, _
                               ByVal telefono As String, _
                               ByVal idCategoriaFiscal As Int16, _
                               ByVal observacion As String)
        Dim c As New System.Text.StringBuilder("")
        With c
            .Length = 0
            .Append("INSERT INTO  ")
            .Append("Transportistas  ")
            .Append("(idTransportista, ")
            .Append(" Nombretransportista, ")
            .Append(" DireccionTransportista, ")
            .Append(" IdLocalidadTransportista, ")
            .Append(" CuitTransportista, ")
            .Append(" TelefonoTransportista, ")
            .Append(" IdCategoriaFiscalTransportista, ")
            .Append(" Observacion ")

            .Append(") VALUES (")

            .Append(idTransportista.ToString & ", ")
            .Append("'" & DuplicarComillas(nombreTransportista) & "', ")
            .Append("'" & DuplicarComillas(direccionTransportista) & "', ")
            .Append(idLocalidad.ToString & ", ")
            .Append("'" & DuplicarComillas(cuit) & "', ")
            .Append("'" & DuplicarComillas(telefono) & "', ")
            ' The Int16 fiscal category is written as a bare number, 0 included.
            .Append(idCategoriaFiscal.ToString & ", ")
            .Append("'" & DuplicarComillas(observacion) & "') ")


        End With
        Return c.ToString
    End Function

    ''' <summary>
    ''' Returns an Object that holds the UPDATE for one carrier, found by idTransportista. All seven
    ''' other columns are rewritten, so an empty text clears the stored one to ''.
    ''' </summary>
    Public Function Transportistas_U(ByVal idTransportista As Integer, _
                               ByVal nombre As String, _
                               ByVal direccion As String, _
                               ByVal idLocalidad As Integer, _
                               ByVal cuit As String, _
                               ByVal telefono As String, _
                               ByVal idCategoriaFiscal As Int16, _
                               ByVal observacion As String)
        Dim c As New System.Text.StringBuilder("")
        With c
            .Length = 0
            .Append("UPDATE Transportistas SET ")

            .Append("nombreTransportista = '" & DuplicarComillas(nombre) & "', ")
            .Append("direccionTransportista = '" & DuplicarComillas(direccion) & "', ")
            .Append("idLocalidadTransportista = " & idLocalidad.ToString & ", ")
            .Append("cuitTransportista = '" & DuplicarComillas(cuit) & "', ")
            .Append("telefonoTransportista = '" & DuplicarComillas(telefono) & "', ")
            .Append("idCategoriaFiscalTransportista = " & idCategoriaFiscal.ToString() & ", ")
            .Append("observacion = '" & DuplicarComillas(observacion) & "'")

            ' The carrier id is written unquoted, with its digits.
            .Append("WHERE idTransportista = " & idTransportista.ToString)
        End With
        Return c.ToString
    End Function

    ''' <summary>
    ''' Returns an Object that holds the INSERT for a geographic zone. Its key is text and is quoted
    ''' like the name.
    ''' </summary>
    Public Function ZonaGeografica_I(ByVal IdZonaGeografica As String, ByVal NombreZonaGeografica As String)
        Dim c As New System.Text.StringBuilder("")
        With c
            .Append("INSERT INTO  ")
            .Append("ZonasGeograficas ")

            .Append("(IdZonaGeografica, ")
            .Append("NombreZonaGeografica ")
            .Append(") VALUES (")

            .Append("'" & DuplicarComillas(IdZonaGeografica) & "', ")
            .Append("'" & DuplicarComillas(NombreZonaGeografica) & "')")

        End With
        Return c.ToString
    End Function

    ''' <summary>
    ''' Returns an Object that holds the UPDATE renaming a geographic zone. The text key is quoted
    ''' in the WHERE clause.
    ''' </summary>
    Public Function ZonaGeografica_U(ByVal IdZonaGeografica As String, ByVal NombreZonaGeografica As String)
        Dim c As New System.Text.StringBuilder("")
        With c
            .Append("UPDATE  ")
            .Append("ZonasGeograficas ")
            .Append("SET  ")
            .Append("NombreZonaGeografica = '" & DuplicarComillas(NombreZonaGeografica) & "'")
            .Append("WHERE ")
            .Append("IdZonaGeografica = '" & DuplicarComillas(IdZonaGeografica) & "'")
        End With
        Return c.ToString
    End Function

    ''' <summary>
    ''' Returns an Object that holds the INSERT for one price list, with eight columns. The
    ''' statement is built only from the id, name, effective date, discount, order, active flag,
    ''' short name and payment form.
    ''' </summary>
    Public Function ListasDePrecios_I(ByVal idListaPrecios As Integer, _
                                       ByVal nombreListaPrecios As String, _
                                       ByVal fechaVigencia As Date, _
                                       ByVal usuario As String, _
                                       ByVal ListaACopiar As Integer, _
                                       ByVal DescRecarPorc As Decimal, _
                                       ByVal Orden As Integer, _
                                       ByVal Activa As Boolean, _
                                       ByVal nombreCortoListaPrecios As String, _
                                       ByVal idFormasPago As Integer)

        Dim c As New System.Text.StringBuilder

        With c
            .Append("INSERT INTO ListasDePrecios")
            .Append("           (IdListaPrecios")
            .Append("           ,NombreListaPrecios")
            .Append("           ,FechaVigencia")
            .Append("           ,DescuentoRecargoPorc")
            .Append("           ,Orden")
            .Append("           ,Activa")
            .Append("           ,NombreCortoListaPrecios")
            .Append("           ,IdFormasPago")
            .Append(")")
            .Append("     VALUES (")
            .AppendFormat("           {0}", idListaPrecios)
            .AppendFormat("           ,'{0}'", DuplicarComillas(nombreListaPrecios))
            ' The effective date is written with its time of day through ObtenerFecha with True.
            .AppendFormat("           ,'{0}'", ObtenerFecha(fechaVigencia, True))
            .AppendFormat("           ,{0}", DescRecarPorc)
            .AppendFormat("           ,{0}", Orden)
            ' A Boolean formatted through {0} gives True or False, so Activa is stored from the
            ' quoted text 'True' or 'False'.
            .AppendFormat("           ,'{0}'", Activa)
            .AppendFormat("           ,'{0}'", DuplicarComillas(nombreCortoListaPrecios))
            ' A payment form of 0 or less stores NULL.
            If idFormasPago > 0 Then
                .AppendFormat("           ,{0}", idFormasPago)
            Else
                .AppendFormat("           ,NULL")
            End If

            .Append(")")

        End With
        Return c.ToString
    End Function


    ''' <summary>
    ''' Returns an Object that holds the UPDATE for one price list, found by idListaPrecios. Every
    ''' other listed column is rewritten.
    ''' </summary>
    Public Function ListasDePrecios_U(ByVal idListaPrecios As Integer, _
                                       ByVal nombreListaPrecios As String, _
                                       ByVal fechaVigencia As Date, _
                                       ByVal DescRecarPorc As Decimal, _
                                       ByVal Orden As Integer, _
                                       ByVal Activa As Boolean, _
                                       ByVal nombreCortoListaPrecios As String, _
                                       ByVal idFormasPago As Integer)

        Dim c As New System.Text.StringBuilder("")
        With c
            .Append("UPDATE ListasDePrecios SET ")

            .AppendFormat("      NombreListaPrecios = '{0}'", DuplicarComillas(nombreListaPrecios))
            .AppendFormat("      ,FechaVigencia = '{0}'", ObtenerFecha(fechaVigencia, True))
            .AppendFormat("      ,DescuentoRecargoPorc = {0}", DescRecarPorc)
            .AppendFormat("      ,Orden = {0}", Orden)
            .AppendFormat("      ,Activa = '{0}'", Activa)
            .AppendFormat("      ,NombreCortoListaPrecios = '{0}'", DuplicarComillas(nombreCortoListaPrecios))

            ' A payment form of 0 or less clears the link.
            If idFormasPago > 0 Then
                .AppendFormat("      ,IdFormasPago = {0}", idFormasPago)
            Else
                .AppendFormat("      ,IdFormasPago = NULL")
            End If

            ' The list id is written unquoted and is the only key.
            .AppendFormat(" WHERE IdListaPrecios = {0}", idListaPrecios)

        End With
        Return c.ToString
    End Function

    ''' <summary>
    ''' Checks an eleven-digit CUIT by its check digit and returns True only when every character is
    ''' a digit and the weighted sum of the digits divides evenly by 11.
    ''' </summary>
    Public Function EsCuitValido(ByVal CUIT As String) As Boolean


        ' Exactly eleven characters are required, with no separators, so a value written with
        ' dashes, which is 13 characters long, fails here. A Nothing argument throws a
        ' NullReferenceException when Length is read; it does not return False.
        If CUIT.Length <> 11 Then
            Return False
        End If

        ' Declaring resulValidacion as Decimal makes the division by 11 below keep its fraction,
        ' which the later comparison with Int depends on.
        Dim resulValidacion As Decimal = 0
        Dim c As Integer
        ' caracCuit(10) declares indexes 0 to 10, which holds the eleven digits.
        Dim caracCuit(10) As Integer

        ' Each character is tested on its own, and the first one that is not numeric ends the
        ' check with False.
        For c = 0 To 10
            ' Salir si algún caracter del CUIT no es numérico 
            If Not IsNumeric(CUIT.Substring(c, 1)) Then
                Return False
            End If
        Next

        ' Each position is parsed into its own slot. The loop above has already rejected
        ' non-numeric characters before these parses run.
        caracCuit(0) = Integer.Parse(CUIT.Substring(0, 1))
        caracCuit(1) = Integer.Parse(CUIT.Substring(1, 1))
        caracCuit(2) = Integer.Parse(CUIT.Substring(2, 1))
        caracCuit(3) = Integer.Parse(CUIT.Substring(3, 1))
        caracCuit(4) = Integer.Parse(CUIT.Substring(4, 1))
        caracCuit(5) = Integer.Parse(CUIT.Substring(5, 1))
        caracCuit(6) = Integer.Parse(CUIT.Substring(6, 1))
        caracCuit(7) = Integer.Parse(CUIT.Substring(7, 1))
        caracCuit(8) = Integer.Parse(CUIT.Substring(8, 1))
        caracCuit(9) = Integer.Parse(CUIT.Substring(9, 1))
        caracCuit(10) = Integer.Parse(CUIT.Substring(10, 1))

        ' validación de los dígitos 
        resulValidacion = (caracCuit(0) * 5) + (caracCuit(1) * 4) + _
                       (caracCuit(2) * 3) + (caracCuit(3) * 2) + _
                       (caracCuit(4) * 7) + (caracCuit(5) * 6)
        ' The weights 5, 4, 3, 2, 7, 6, 5, 4, 3 and 2 apply to the first ten digits and the weight
        ' 1 to the last, so the eleventh digit acts as the check digit. For 20000000001 the sum is
        ' 2*5 + 1*1 = 11.
        resulValidacion = resulValidacion + _
                       (caracCuit(6) * 5) + (caracCuit(7) * 4) + _
                       (caracCuit(8) * 3) + (caracCuit(9) * 2) + _
                       (caracCuit(10) * 1)

        ' Dividing by 11 and comparing the result with its Int tests whether the sum is a multiple
        ' of 11. 11/11 = 1 passes, while 20000000002 gives 12/11, about 1.09, and fails.
        resulValidacion = resulValidacion / 11

        ' El resultado debe ser un número entero para ser válido 
        Return resulValidacion = Int(resulValidacion)

    End Function

    ''' <summary>
    ''' Formats a Date as yyyyMMdd HH:mm:ss text for the statements above. It either keeps the real
    ''' time or forces midnight.
    ''' </summary>
    Private Function ObtenerFecha(ByVal fecha As Date, ByVal traerHoraReal As Boolean) As String

        Dim c As New System.Text.StringBuilder("")
        With c
            ' The year is padded to four digits and the month and day to two, so month 3, day 5
            ' contributes 0305, and the default Date gives 00010101.
            .Append(fecha.Year.ToString("0000"))
            .Append(fecha.Month.ToString("00"))
            .Append(fecha.Day.ToString("00"))
            ' With traerHoraReal True, the hour, minute and second are padded to two digits each,
            ' so 9:05:03 in the evening gives 21:05:03. With False, the time is always 00:00:00,
            ' whatever the value held.
            If traerHoraReal Then
                .Append(" ")
                .Append(fecha.Hour.ToString("00"))
                .Append(":")
                .Append(fecha.Minute.ToString("00"))
                .Append(":")
                .Append(fecha.Second.ToString("00"))
            Else
                .Append(" 00:00:00")
            End If

        End With
        ' No quotes are added here. Every caller wraps the result in single quotes itself.
        Return c.ToString
    End Function

    ''' <summary>
    ''' Turns a Boolean into the text 1 or 0. Callers decide whether that text goes into the SQL
    ''' quoted or bare.
    ''' </summary>
    Public Function GetStringFromBoolean(ByVal valor As Boolean) As String

        ' If with three operands evaluates only the chosen branch, so True gives "1" and False
        ' gives "0".
        Return If(valor, "1", "0")

    End Function

    'Un valor sin indicar va como NULL
    Public Function GetStringFromBoolean(ByVal valor As Boolean?) As String

        ' The nullable overload returns the keyword NULL when no value is set, and otherwise
        ' defers to the Boolean overload for 1 or 0. Callers leave its result unquoted so the NULL
        ' stays a keyword.
        Return If(valor.HasValue, GetStringFromBoolean(valor.Value), "NULL")

    End Function

    'Texto para ir entre comillas simples en el SQL: cada comilla simple va duplicada
    Private Function DuplicarComillas(ByVal texto As String) As String

        ' Replaces every single quote with two, so a value like A'B becomes A''B and stays one
        ' literal once it is wrapped in quotes. Callers that join the result with & or format it
        ' through {0} get '' when the result is Nothing.
        Return Replace(texto, "'", "''")

    End Function

End Module
