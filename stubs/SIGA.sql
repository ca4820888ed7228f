-- Destination tables that the migration writes, for the SQL Server stand-in (see README):
--   mkdir -p SQLEXPRESS && sqlite3 SQLEXPRESS/SIGA.db < stubs/SIGA.sql
-- Columns as Module1's builders name them; a key on each id, so that a repeated id fails.
CREATE TABLE Rubros (IdRubro INTEGER PRIMARY KEY, NombreRubro, IdProvincia, IdActividad, ComisionPorVenta,
    UnidHasta1, UnidHasta2, UnidHasta3, UnidHasta4, UnidHasta5, UHPorc1, UHPorc2, UHPorc3, UHPorc4, UHPorc5);
CREATE TABLE SubRubros (IdSubRubro INTEGER PRIMARY KEY, NombreSubRubro, DescuentoRecargo, IdRubro);
CREATE TABLE Categorias (IdCategoria INTEGER PRIMARY KEY, NombreCategoria, IdGrupoCategoria, DescuentoRecargo, IdCaja,
    IdTipoComprobante, IdCuenta, IdInteres, IdCuentaSecundaria, IdProducto, IdInteresCuotas, RequiereRevisionAdministrativa);
CREATE TABLE Localidades (IdLocalidad INTEGER PRIMARY KEY, IdProvincia, NombreLocalidad);
CREATE TABLE Productos (IdProducto TEXT PRIMARY KEY, NombreProducto, Tamano, IdUnidadDeMedida, IdMarca, IdModelo, IdRubro,
    IdSubRubro, MesesGarantia, IdTipoImpuesto, Alicuota, Alicuota2, AfectaStock, Activo, Lote, NroSerie, CodigoDeBarras,
    EsServicio, PublicarEnWeb, Observacion, EsCompuesto, DescontarStockComponentes, EsDeCompras, EsDeVentas, IdMoneda,
    CodigoDeBarrasConPrecio, PermiteModificarDescripcion, EsAlquilable, EquipoMarca, EquipoModelo, CaractSII, NumeroSerie,
    Anio, PagaIngresosBrutos, Embalaje, Kilos, IdFormula, IdProductoMercosur, IdProductoSecretaria,
    publicarListaDePreciosClientes, facturacionCantidadNegativa, solicitaEnvase, alertaDeCaja, nombreCorto, EsRetornable,
    Orden, IdProveedor, CodigoLargoProducto, ModalidadCodigoDeBarras, EsObservacion, UnidHasta1, UnidHasta2, UnidHasta3,
    UnidHasta4, UnidHasta5, UHPorc1, UHPorc2, UHPorc3, UHPorc4, UHPorc5, PrecioPorEmbalaje, IdCuentaCompras, IdCuentaVentas,
    ImporteImpuestoInterno, EsOferta, IdCuentaComprasSecundaria, IncluirExpensas, IdCentroCosto, ObservacionCompras,
    SolicitaPrecioVentaPorTamano, Espmm, EspPulgadas, CodigoSAE, IdProduccionProceso, IdProduccionForma,
    CalculaPreciosSegunFormula, IdSubSubRubro, PorcImpuestoInterno, OrigenPorcImpInt, EsCambiable, EsBonificable, ALto,
    Ancho, Largo, DescRecProducto);
CREATE TABLE ProductosSucursales (IdProducto, IdSucursal, PrecioFabrica, PrecioCosto, Stock, StockInicial, PuntoDePedido,
    StockMinimo, StockMaximo, Usuario, FechaActualizacion, Ubicacion, StockReservado, StockDefectuoso, StockFuturo,
    StockFuturoReservado, PRIMARY KEY (IdProducto, IdSucursal));
CREATE TABLE ProductosSucursalesPrecios (IdProducto, IdSucursal, IdListaPrecios, PrecioVenta, FechaActualizacion, Usuario,
    PRIMARY KEY (IdProducto, IdSucursal, IdListaPrecios));
CREATE TABLE Clientes (IdCliente INTEGER PRIMARY KEY, CodigoCliente, NombreCliente, NombreDeFantasia, Direccion,
    DireccionAdicional, IdLocalidad, Telefono, FechaNacimiento, NroOperacion, CorreoElectronico, Celular, NombreTrabajo,
    DireccionTrabajo, TelefonoTrabajo, CorreoTrabajo, IdLocalidadTrabajo, FechaIngresoTrabajo, FechaAlta, SaldoPendiente,
    IdClienteGarante, IdCategoria, IdCategoriaFiscal, Cuit, TipoDocVendedor, NroDocVendedor, Observacion, idListaPrecios,
    IdZonaGeografica, LimiteDeCredito, IdSucursalAsociada, DescuentoRecargoPorc, Activo, IdTipoComprobante, IdFormasPago,
    IdTransportista, IngresosBrutos, InscriptoIBStaFe, LocalIB, ConvMultilateralIB, NumeroLote, IdCaja, GeoLocalizacionLat,
    GeoLocalizacionLng, IdTipoDeExension, AnioExension, NroCertExension, NroCertPropio, TipoDocCliente, NroDocCliente,
    DescuentoRecargoPorc2, IdClienteCtaCte, PaginaWeb, LimiteDiasVtoFactura, ModificarDatos, EsResidente,
    CorreoAdministrativo, IdEstado, IdCobrador, IdTipoCliente, HoraInicio, HoraFin, HoraInicio2, HoraFin2, HoraSabInicio,
    HoraSabFin, HoraSabInicio2, HoraSabFin2, HoraDomInicio, HoraDomFin, HoraDomInicio2, HoraDomFin2, HorarioCorrido,
    HorarioCorridoSab, HorarioCorridoDom, NroVersion, FechaActualizacionVersion, FechaInicio, FechaInicioReal,
    VencimientoLicencia, BackupAutoCuenta, BackupAutoConfig, TienePreciosConIVA, ConsultaPreciosConIVA,
    TieneServidorDedicado, MotorBaseDatos, CantidadDePCs, HorasCapacitacionPactadas, HorasCapacitacionRealizadas, CBU,
    IdBanco, IdCuentaBancariaClase, NumeroCuentaBancaria, CuitCtaBancaria, UsaArchivoAImprimir2, CantidadVisitas,
    BackupNroVersion);
CREATE TABLE Proveedores (IdProveedor INTEGER PRIMARY KEY, CodigoProveedor, TipoDocProveedor, NroDocProveedor,
    NombreProveedor, DireccionProveedor, IdLocalidadProveedor, CuitProveedor, TelefonoProveedor, FaxProveedor,
    IdCategoriaFiscal, IngresosBrutos, CorreoElectronico, Observacion, IdCategoria, IdRubroCompra, idCuentaCaja, Activo,
    EsPasibleRetencion, IdRegimen, IdRegimenGan, IdTipoComprobante, descuentoRecargoPorc, IdFormasPago, PorCtaOrden,
    FechaHigSeg, FechaRes559, FechaIndiceInc, EsPasibleRetencionIVA, IdRegimenIVA, EsPasibleRetencionIIBB, IdRegimenIIBB,
    IdCuentaContable, NombreDeFantasia, IdCuentaBanco, NivelAutorizacion, FechaIndemnidad);
