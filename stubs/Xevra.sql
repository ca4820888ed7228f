-- Source tables of the old system that the jobs read, for the Access stand-in (see README):
--   sqlite3 Xevra.mdb < stubs/Xevra.sql
CREATE TABLE Rubro (rub_idRubro INTEGER PRIMARY KEY, rub_Descripcion TEXT);
CREATE TABLE Subrubro (sub_idSubrubro INTEGER PRIMARY KEY, sub_Descripcion TEXT, sub_idRubro INTEGER);
CREATE TABLE Producto (pro_idProducto TEXT PRIMARY KEY, pro_Descripcion TEXT, pro_idRubro INTEGER, pro_idSubrubro INTEGER,
    pro_Tamano NUMERIC, pro_UnidadMedida TEXT, pro_Costo NUMERIC, pro_PrecioVenta NUMERIC, pro_Stock NUMERIC);
CREATE TABLE Ciudad (ciu_idCiudad INTEGER PRIMARY KEY, ciu_Descripcion TEXT, ciu_CodigoArea INTEGER);
CREATE TABLE Clientes (cli_idCliente INTEGER PRIMARY KEY, cli_RazonSocial TEXT, cli_Direccion TEXT, cli_Telefono TEXT,
    cli_Cuit TEXT, ciu_idCiudad INTEGER);
CREATE TABLE Proveedores (prv_idProveedor INTEGER PRIMARY KEY, prv_RazonSocial TEXT, prv_Direccion TEXT, prv_Telefono TEXT,
    prv_Cuit TEXT, prv_idCiudad INTEGER);
