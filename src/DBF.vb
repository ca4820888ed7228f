' Reads tables from one Access database, Xevra.mdb, in the folder given at construction, and
' returns each one as a detached DataTable. The public methods share one path: build a connection
' from a stored connection string, put a SELECT into the shared command field, let an
' OleDbDataAdapter fill a new table, then name that table before returning it. Some methods take
' the source table name from the caller, others query a fixed table, and GetLocalidades returns a
' single area code instead. The constructor must run first, since it sets the folder and
' connection strings every method uses.
Imports System.Data.OleDb
Imports System.IO
Imports System.Text


Public Class DBF

    ''' <summary>
    ''' Folder passed to the constructor; it locates the database and is combined with .DBF file
    ''' names for the short-path lookups.
    ''' </summary>
    Dim _carpeta As String
    ''' <summary>
    ''' Connection string for the ACE OLE DB provider, pointing at Xevra.mdb inside the folder.
    ''' </summary>
    Dim _cadenaConexion1 As String
    ''' <summary>
    ''' Used only by GetProvincias and GetEmpleados; the constructor sets it equal to the first
    ''' string, so they read the same database.
    ''' </summary>
    Dim _cadenaConexion2 As String
    ''' <summary>
    ''' Holds the command of the most recent call; each method replaces it, and it outlives the
    ''' connection that created it, which the Using block disposes.
    ''' </summary>
    Dim _oleDBCommand As OleDbCommand

    Sub New(ByVal carpeta As String)
        _carpeta = carpeta
        ' Plain concatenation with a backslash, so a folder of C:\Datos gives Data
        ' Source=C:\Datos\Xevra.mdb.
        _cadenaConexion1 = "Provider=Microsoft.ACE.OLEDB.12.0;Data Source=" & carpeta + "\Xevra.mdb;"
        ' Provincias and Empleados are read from the same database.
        _cadenaConexion2 = _cadenaConexion1
    End Sub

    ''' <summary>
    ''' Generic reader: the name is wrapped in square brackets so names with spaces still parse, and
    ''' the result table takes that same name.
    ''' </summary>
    Public Function GetInfo(ByVal nombreArchivo As String) As DataTable
        Using connection As New OleDbConnection(_cadenaConexion1)
            _oleDBCommand = connection.CreateCommand
            _oleDBCommand.CommandText = String.Format("SELECT * FROM [{0}]", nombreArchivo)
            Dim adaptador = New OleDbDataAdapter(_oleDBCommand)
            Dim datatable As New DataTable
            ' Fill opens the closed connection itself and closes it afterwards, so no explicit
            ' Open is needed and the filled table stays usable after disposal.
            adaptador.Fill(datatable)
            datatable.TableName = nombreArchivo
            Return datatable
        End Using
    End Function


    ''' <summary>
    ''' Same query as GetInfo; only the fixed result name differs, and the same holds for GetRubros,
    ''' GetCategorias, GetProductos, GetProvincias and GetEmpleados.
    ''' </summary>
    Public Function GetMarcas(ByVal nombreArchivo As String) As DataTable
        Using connection As New OleDbConnection(_cadenaConexion1)
            _oleDBCommand = connection.CreateCommand
            _oleDBCommand.CommandText = String.Format("SELECT * FROM [{0}]", nombreArchivo)

            Dim adaptador = New OleDbDataAdapter(_oleDBCommand)
            Dim datatable As New DataTable
            adaptador.Fill(datatable)
            datatable.TableName = "Marcas"

            Return datatable
        End Using
    End Function

    Public Function GetRubros(ByVal nombreArchivo As String) As DataTable
        Using connection As New OleDbConnection(_cadenaConexion1)
            _oleDBCommand = connection.CreateCommand
            _oleDBCommand.CommandText = String.Format("SELECT * FROM [{0}]", nombreArchivo)

            Dim adaptador = New OleDbDataAdapter(_oleDBCommand)
            Dim datatable As New DataTable
            adaptador.Fill(datatable)
            datatable.TableName = "Rubros"
            Return datatable
        End Using
    End Function

    Public Function GetCategorias(ByVal nombreArchivo As String) As DataTable
        Using connection As New OleDbConnection(_cadenaConexion1)
            _oleDBCommand = connection.CreateCommand
            _oleDBCommand.CommandText = String.Format("SELECT * FROM [{0}]", nombreArchivo)

            Dim adaptador = New OleDbDataAdapter(_oleDBCommand)
            Dim datatable As New DataTable
            adaptador.Fill(datatable)
            datatable.TableName = "Categorias"

            Return datatable
        End Using
    End Function

    Public Function GetProductos(ByVal nombreArchivo As String) As DataTable
        Using connection As New OleDbConnection(_cadenaConexion1)
            _oleDBCommand = connection.CreateCommand

            _oleDBCommand.CommandText = String.Format("SELECT * FROM [{0}]", nombreArchivo)
            Dim adaptador = New OleDbDataAdapter(_oleDBCommand)
            Dim datatable As New DataTable
            adaptador.Fill(datatable)
            ' Upper case here, unlike the mixed-case result names elsewhere; code that looks this
            ' table up by name must use this spelling.
            datatable.TableName = "PRODUCTOS"

            Return datatable
        End Using
    End Function

    Public Function GetProductosPrecios() As DataTable
        ' Asks Windows for the 8.3 short form of the .DBF path in the folder; the other
        ' fixed-table readers do the same with their own file names.
        Dim rutaCorta As String = GetShortPathName(Path.Combine(_carpeta, "listap_venta.DBF"))
        Using connection As New OleDbConnection(_cadenaConexion1)
            _oleDBCommand = connection.CreateCommand
            ' CStr inside the query turns ULTIMO_CAMBIO into text, so the returned column holds
            ' strings rather than dates while keeping the same name.
            _oleDBCommand.CommandText = "SELECT CODLISTA, CODSTO, PU, CODMON, CStr(ULTIMO_CAMBIO) as ULTIMO_CAMBIO FROM listap_venta"
            Dim adaptador = New OleDbDataAdapter(_oleDBCommand)
            Dim datatable As New DataTable
            adaptador.Fill(datatable)
            datatable.TableName = "PRODUCTOSPRECIOS"
            Return datatable
        End Using
    End Function

    Public Function GetProductosProveedores() As DataTable
        Dim rutaCorta As String = GetShortPathName(Path.Combine(_carpeta, "AR001.DBF"))
        Using connection As New OleDbConnection(_cadenaConexion1)
            _oleDBCommand = connection.CreateCommand
            ' Only these six AR001 columns are read; code indexing the result must use these
            ' lowercase names.
            _oleDBCommand.CommandText = "SELECT cod_arti, des0_arti, fuac_arti, pcoa_arti, ulp_arti, cap_arti FROM AR001"
            Dim adaptador = New OleDbDataAdapter(_oleDBCommand)
            Dim datatable As New DataTable
            adaptador.Fill(datatable)
            datatable.TableName = "PRODUCTOSPROVEEDORES"
            Return datatable
        End Using
    End Function

    ''' <summary>
    ''' Returns one Integer, not a table: the ciu_CodigoArea of the first Ciudad row whose id equals
    ''' idCiudad.
    ''' </summary>
    Public Function GetLocalidades(ByVal idCiudad As Integer) As Integer
        Using connection As New OleDbConnection(_cadenaConexion1)
            _oleDBCommand = connection.CreateCommand
            ' The integer is formatted straight into the SQL, so idCiudad 12 gives WHERE
            ' ciu_idCiudad = 12; a number needs no quotes.
            _oleDBCommand.CommandText = String.Format("SELECT * FROM Ciudad where ciu_idCiudad = {0}", idCiudad)

            Dim adaptador = New OleDbDataAdapter(_oleDBCommand)
            Dim datatable As New DataTable
            adaptador.Fill(datatable)
            datatable.TableName = "Localidades"

            ' With no matching row Rows(0) throws; a null area code arrives as DBNull, whose text
            ' Integer.Parse rejects with FormatException; extra matching rows are ignored.
            Return Integer.Parse(datatable.Rows(0)("ciu_CodigoArea").ToString)
        End Using
    End Function

    Public Function GetProvincias(ByVal nombreArchivo As String) As DataTable
        Using connection As New OleDbConnection(_cadenaConexion2)
            _oleDBCommand = connection.CreateCommand
            _oleDBCommand.CommandText = String.Format("SELECT * FROM [{0}]", nombreArchivo)

            Dim adaptador = New OleDbDataAdapter(_oleDBCommand)
            Dim datatable As New DataTable
            adaptador.Fill(datatable)
            datatable.TableName = "Provincias"

            Return datatable
        End Using
    End Function

    Public Function GetEmpleados(ByVal nombreArchivo As String) As DataTable
        Using connection As New OleDbConnection(_cadenaConexion2)
            _oleDBCommand = connection.CreateCommand
            _oleDBCommand.CommandText = String.Format("SELECT * FROM [{0}]", nombreArchivo)

            Dim adaptador = New OleDbDataAdapter(_oleDBCommand)
            Dim datatable As New DataTable
            adaptador.Fill(datatable)
            datatable.TableName = "Empleados"

            Return datatable
        End Using
    End Function

    Public Function GetClientes(ByVal nombreArchivo As String) As DataTable
        Using connection As New OleDbConnection(_cadenaConexion1)
            _oleDBCommand = connection.CreateCommand

            ' Joins each client to its Ciudad row on ciu_idCiudad; as an inner join it drops
            ' clients with no matching city, and the rows carry both tables' columns.
            _oleDBCommand.CommandText = String.Format("SELECT * FROM [{0}] INNER JOIN Ciudad ON Ciudad.ciu_idCiudad = {0}.ciu_idCiudad ", nombreArchivo)
            Dim adaptador = New OleDbDataAdapter(_oleDBCommand)
            Dim datatable As New DataTable
            adaptador.Fill(datatable)
            datatable.TableName = "Clientes"

            Return datatable
        End Using
    End Function


    ''' <summary>
    ''' Fixed-table readers from here on ignore any caller input and query a hard-coded table,
    ''' renaming the result.
    ''' </summary>
    Public Function GetZonas() As DataTable
        Dim rutaCorta As String = GetShortPathName(Path.Combine(_carpeta, "zonas.DBF"))
        Using connection As New OleDbConnection(_cadenaConexion1)
            _oleDBCommand = connection.CreateCommand
            _oleDBCommand.CommandText = "SELECT * FROM zonas"
            Dim adaptador = New OleDbDataAdapter(_oleDBCommand)
            Dim datatable As New DataTable
            adaptador.Fill(datatable)
            datatable.TableName = "Zonas"

            Return datatable
        End Using
    End Function

    Public Function GetProveedores(ByVal nombreArchivo As String) As DataTable
        Using connection As New OleDbConnection(_cadenaConexion1)
            _oleDBCommand = connection.CreateCommand
            ' Same as GetClientes except that the supplier table's join key is prv_idCiudad.
            _oleDBCommand.CommandText = String.Format("SELECT * FROM [{0}]  INNER JOIN Ciudad ON Ciudad.ciu_idCiudad = {0}.prv_idCiudad ", nombreArchivo)

            Dim adaptador = New OleDbDataAdapter(_oleDBCommand)
            Dim datatable As New DataTable
            adaptador.Fill(datatable)
            datatable.TableName = "Proveedores"

            Return datatable
        End Using
    End Function

    Public Function GetListaPrecios() As DataTable
        Dim rutaCorta As String = GetShortPathName(Path.Combine(_carpeta, "lista_nombre.DBF"))
        Using connection As New OleDbConnection(_cadenaConexion1)
            _oleDBCommand = connection.CreateCommand

            ' Price list names come from lista_nombre and are returned as ListaPrecios.
            _oleDBCommand.CommandText = "SELECT * FROM lista_nombre"
            Dim adaptador = New OleDbDataAdapter(_oleDBCommand)
            Dim datatable As New DataTable
            adaptador.Fill(datatable)
            datatable.TableName = "ListaPrecios"

            Return datatable
        End Using
    End Function

    Public Function GetTiposClientes() As DataTable
        Dim rutaCorta As String = GetShortPathName(Path.Combine(_carpeta, "rubrocomercial.DBF"))
        Using connection As New OleDbConnection(_cadenaConexion1)
            _oleDBCommand = connection.CreateCommand

            ' Client types are read from rubrocomercial.
            _oleDBCommand.CommandText = "SELECT * FROM rubrocomercial"
            Dim adaptador = New OleDbDataAdapter(_oleDBCommand)
            Dim datatable As New DataTable
            adaptador.Fill(datatable)
            datatable.TableName = "TiposClientes"

            Return datatable
        End Using
    End Function

    Public Function GetProductosMarcasRubros() As DataTable
        Dim rutaCorta As String = GetShortPathName(Path.Combine(_carpeta, "stock_caracter.DBF"))
        Using connection As New OleDbConnection(_cadenaConexion1)
            _oleDBCommand = connection.CreateCommand
            ' Product, brand and category links come from stock_caracter.
            _oleDBCommand.CommandText = "SELECT * FROM stock_caracter"
            Dim adaptador = New OleDbDataAdapter(_oleDBCommand)
            Dim datatable As New DataTable
            adaptador.Fill(datatable)
            datatable.TableName = "ProductosMarcasRubros"

            Return datatable
        End Using
    End Function

    Public Function GetTransportes() As DataTable
        Dim rutaCorta As String = GetShortPathName(Path.Combine(_carpeta, "AR006.DBF"))
        Using connection As New OleDbConnection(_cadenaConexion1)
            _oleDBCommand = connection.CreateCommand
            ' Transport companies are read from AR006.
            _oleDBCommand.CommandText = "SELECT * FROM AR006"
            Dim adaptador = New OleDbDataAdapter(_oleDBCommand)
            Dim datatable As New DataTable
            adaptador.Fill(datatable)
            datatable.TableName = "Transportes"
            Return datatable
        End Using
    End Function

    ''' <summary>
    ''' Windows API import; with no CharSet given it marshals strings as ANSI and binds to the ANSI
    ''' export, writes the short path into the buffer and returns its length.
    ''' </summary>
    <System.Runtime.InteropServices.DllImport("kernel32.dll", EntryPoint:="GetShortPathName")> _
    Private Shared Function GetShortPathName(ByVal lpszLongPath As String, _
                                             ByVal lpszShortPath As StringBuilder, _
                                             ByVal cchBuffer As Integer) As Integer
    End Function

    ''' <summary>
    ''' Overload the readers call: allocates a 260-character buffer, the classic Windows MAX_PATH,
    ''' passes that capacity as the size, and returns the buffer text; the API's returned length is
    ''' discarded.
    ''' </summary>
    Private Function GetShortPathName(ByVal fullName As String) As String
        Dim shortName As New StringBuilder(260)
        GetShortPathName(fullName, shortName, 260)
        Return shortName.ToString()
    End Function

End Class
