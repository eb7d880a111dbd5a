Imports PELRAVEL_Base
Public Class BDActualizacionesVentasManager
    Inherits LoggerHelper

    ''' <summary>
    ''' Each manager object owns its own DAO; there is no shared instance here, unlike the sibling
    ''' managers.
    ''' </summary>
    Private dcDAO As BDActualizacionesVentasDAO
    Private Sub New()
        Me.dcDAO = New BDActualizacionesVentasDAO
    End Sub

    ''' <summary>
    ''' Passes the sale and the source file name to the DAO and returns its integer result
    ''' unchanged, as most methods below do.
    ''' </summary>
    Public Function InsertarRegistroVentas(venta As ClassVenta, fichero As String) As Integer
        Return dcDAO.InsertarRegistroVentas(venta, fichero)
    End Function
    Public Function BorrarRegistrosVacios(venta As ClassVenta) As Integer
        Return dcDAO.BorrarRegistrosVacios(venta)
    End Function
    Public Function CrearTablaFechasVentas(venta As ClassVenta) As Integer
        Return dcDAO.CrearTablaFechasVentas(venta)
    End Function
    Public Function CrearTablaRechazosTerritorio(venta As ClassVenta) As Integer
        Return dcDAO.CrearTablaRechazosTerritorio(venta)
    End Function
    ''' <summary>
    ''' Feeds UltimosRechazosTerritorioByCP, which reads the returned rows by column name.
    ''' </summary>
    Public Function CargarRechazosTerritorio(venta As ClassVenta) As DataTable
        Return dcDAO.CargarRechazosTerritorio(venta)
    End Function
    Public Function CargarTerritorioPELRAVEL() As DataTable
        Return dcDAO.CargarTerritorioPELRAVEL()
    End Function
    Public Function CrearTablaCanales(venta As ClassVenta) As Integer
        Return dcDAO.CrearTablaCanales(venta)
    End Function

    ''' <summary>
    ''' Creates the product rejections table, then, only when TipoVenta prints as VN, also repairs
    ''' territory rejections by postal code.
    ''' </summary>
    Public Function CrearTablaRechazosProducto(venta As ClassVenta) As Integer
        ' The DAO's count is discarded; the method returns 0 whatever happens, so callers cannot
        ' read a row count from it.
        dcDAO.CrearTablaRechazosProducto(venta)
        If venta.TipoVenta.ToString() = "VN" Then
            UltimosRechazosTerritorioByCP(venta)
        End If
        Return 0
    End Function

    ''' <summary>
    ''' Also discards the DAO result and always returns 0.
    ''' </summary>
    Public Function CrearTablaProductoFechasMatriculacion(venta As ClassVenta) As Integer
        dcDAO.CrearTablaProductoFechasMatriculacion(venta)
        Return 0
    End Function
    'Despues de almacenar los nuevos registros y en funcion de los subcodigos nuevos que vayan almacenandose en la tabla de Mapeo
    '(MAPEO_SUBCODIGOS[Maestros]) vamos creando los puntos de territorio que a su vez han generado rechazos.
    Public Sub UltimosRechazosTerritorioByCP(venta As ClassVenta)
        ' A fresh TerritorioManager is built on each call; it supplies the postal-code lookup used
        ' below.
        Dim terrMan As New TerritorioManager
        ' Rows must carry CP_Venta, Provincia_Venta and Localidad_Venta, which are read below by
        ' name; a missing column throws.
        Dim rechazosTerritorio As DataTable = CargarRechazosTerritorio(venta)
        ' Zero rows means the loop body never runs and nothing is updated.
        For i As Integer = 0 To rechazosTerritorio.Rows.Count - 1
            Dim dt = terrMan.getInfoCP(rechazosTerritorio.Rows(i).Item("CP_Venta"))
            ' Only an unambiguous postal code is applied: zero matches or several (e.g. a code
            ' returning two rows) leave that rejection untouched.
            If dt.Rows.Count = 1 Then
                ' Rewrites rejections matching the sale's province, locality and code to the
                ' territory's PROVINCIA, NMUNI and CPOST values.
                UpdateRechazosByPROVMUNICP(venta, dt.Rows(0).Item("PROVINCIA"), dt.Rows(0).Item("NMUNI"), dt.Rows(0).Item("CPOST"), rechazosTerritorio.Rows(i).Item("Provincia_Venta"), rechazosTerritorio.Rows(i).Item("Localidad_Venta"), rechazosTerritorio.Rows(i).Item("CP_Venta"))
            End If
        Next
    End Sub

    Public Function hayDatosMes(producto As String, tipoVentas As String, fechaVentas As String) As Boolean
        ' FechasHelper splits fechaVentas into year and month, so the DAO tests a whole month
        ' rather than a single day.
        Return dcDAO.hayDatosMes(producto, tipoVentas, FechasHelper.anioDeFecha(fechaVentas), FechasHelper.mesDeFecha(fechaVentas))
    End Function

    Public Function UpdateRechazosByPROVMUNICP(venta As ClassVenta, provinciaTerr As String, municipioTerr As String, cpTerr As String, provinciaVenta As String, municipioVenta As String, cpVenta As String) As Integer
        Return dcDAO.UpdateRechazosByPROVMUNICP(venta, provinciaTerr, municipioTerr, cpTerr, provinciaVenta, municipioVenta, cpVenta)
    End Function

    ''' <summary>
    ''' Declared without a return type, so the result is Object; venta is ByRef, though nothing here
    ''' reassigns it.
    ''' </summary>
    Public Function UpdateWhereTabProductoPELRAVEL(ByRef venta As ClassVenta, fecha As String)
        Return dcDAO.UpdateWhereTabProductoPELRAVEL(venta, fecha)
    End Function
    Public Function CargarRechazosProducto(venta As ClassVenta) As DataTable
        Return dcDAO.CargarRechazosProducto(venta)
    End Function
    Public Function CargarProductoPELRAVEL(venta As ClassVenta) As DataTable
        Return dcDAO.CargarProductoPELRAVEL(venta)
    End Function
    Public Function CrearTablaRechazosRed(venta As ClassVenta) As Integer
        Return dcDAO.CrearTablaRechazosRed(venta)
    End Function
    Public Function CrearRechazos_HYU_CODPV(venta As ClassVenta) As DataTable
        Return dcDAO.CrearRechazos_HYU_CODPV(venta)
    End Function
    Public Function CargarListadoVentasProcesadas() As DataTable
        Return dcDAO.CargarListadoVentasProcesadas()
    End Function
    Public Function CargarListadoVentasNoProcesadas() As DataTable
        Return dcDAO.CargarListadoVentasNoProcesadas()
    End Function
    Public Function CargarRechazosRed(venta As ClassVenta) As DataTable
        Return dcDAO.CargarRechazosRed(venta)
    End Function
    Public Function CargarRedCliente(venta As ClassVenta) As DataTable
        Return dcDAO.CargarRedCliente(venta)
    End Function
    ''' <summary>
    ''' Pairs one source row with a list of candidate territory rows and returns the DAO's integer.
    ''' </summary>
    Public Function MatchTerritorio(venta As ClassVenta, origen As DataRow, destino As List(Of DataRow)) As Integer
        Return dcDAO.MatchTerritorio(venta, origen, destino)
    End Function
    ''' <summary>
    ''' The two dictionary inserts take no ClassVenta, unlike the Match methods, and return the
    ''' DAO's integer.
    ''' </summary>
    Public Function InsertDictionaryMunicipio(origen As DataRow, destino As List(Of DataRow)) As Integer
        Return dcDAO.InsertDictionaryMunicipio(origen, destino)
    End Function
    Public Function InsertDictionaryMunicipioCP(origen As DataRow, destino As List(Of DataRow)) As Integer
        Return dcDAO.InsertDictionaryMunicipioCP(origen, destino)
    End Function
    Public Function MatchRed(venta As ClassVenta, origen As DataRow, destino As DataRow) As Integer
        Return dcDAO.MatchRed(venta, origen, destino)
    End Function

    ''' <summary>
    ''' Overload for a single destination row; the one below takes a list of candidates.
    ''' </summary>
    Public Function MatchProducto(venta As ClassVenta, origen As DataRow, destino As DataRow) As Integer
        Return dcDAO.MatchProducto(venta, origen, destino)
    End Function
    Public Function MatchProducto(venta As ClassVenta, origen As DataRow, destino As List(Of DataRow)) As Integer
        Return dcDAO.MatchProducto(venta, origen, destino)
    End Function
    ''' <summary>
    ''' No caching happens here, so each call reaches the DAO again.
    ''' </summary>
    Public Function getNivelesRed(venta As ClassVenta) As NivelesRed
        Return dcDAO.getNivelesRed(venta)
    End Function
    Public Function GenerarRechazos_Territorio_Producto(venta As ClassVenta) As Integer
        Return dcDAO.GenerarRechazos_Territorio_Producto(venta)
    End Function
    ''' <summary>
    ''' Being nested, this subclass may call the private constructor, so New
    ''' BDActualizacionesVentasManager.Instance() is how outside code obtains a manager, each with
    ''' its own DAO.
    ''' </summary>
    Public Class Instance
        Inherits BDActualizacionesVentasManager
    End Class
    ''' <summary>
    ''' ProcesarVentas and ProcesarVentasWeb differ only in the DAO method they call; both return
    ''' its integer unchanged.
    ''' </summary>
    Public Function ProcesarVentas(venta As ClassVenta) As Integer
        Return dcDAO.ProcesarVentas(venta)
    End Function

    Public Function ProcesarVentasWeb(venta As ClassVenta) As Integer
        Return dcDAO.ProcesarVentasWeb(venta)
    End Function

    Public Function ProcesarRechazosProductoByBastidor(venta As ClassVenta) As Integer
        Return dcDAO.ProcesarRechazosProductoByBastidor(venta)
    End Function

    Public Function RellenarTablaGolesVentas(venta As ClassVenta) As Integer
        Return dcDAO.RellenarTablaGolesVentas(venta)
    End Function

    Public Function EliminarRegistrosSobrantesBDactualizacionesVentas(venta As ClassVenta) As Integer
        Return dcDAO.EliminarRegistrosSobrantesBDactualizacionesVentas(venta)
    End Function

    Public Function CargarVentasInSQLSERVER(venta As ClassVenta) As Integer
        Return dcDAO.CargarVentasInSQLSERVER(venta)
    End Function

    Public Function CargarScriptsJallalin(venta As ClassVenta) As Integer
        Return dcDAO.CargarScriptsJallalin(venta)
    End Function

    Public Function CargarAsignacionVentas(venta As ClassVenta) As Integer
        Return dcDAO.CargarAsignacionVentas(venta)
    End Function

    Public Function BorrarVentasFTR(venta As ClassVenta) As Integer
        Return dcDAO.BorrarVentasFTR(venta)
    End Function

    Public Function UpdateCargadoVentas(venta As ClassVenta) As Integer
        Return dcDAO.UpdateCargadoVentas(venta)
    End Function
    Public Function UpdateFechaRegistroVentas(venta As ClassVenta) As Integer
        Return dcDAO.UpdateFechaRegistroVentas(venta)
    End Function

    Public Function UpdateRegistroVentasFechas(venta As ClassVenta) As Integer
        Return dcDAO.UpdateRegistroVentasFechas(venta)
    End Function
    Public Function ActualizarPiePaginaCubo(venta As ClassVenta) As Integer
        Return dcDAO.ActualizarPiePaginaCubo(venta)
    End Function

    ''' <summary>
    ''' Builds the sale descriptor for a brand and sale type; most other methods take the resulting
    ''' ClassVenta as input.
    ''' </summary>
    Public Function CrearClassVenta(marca As String, tipoVenta As TipoVentas) As ClassVenta
        Return dcDAO.CrearClassVenta(marca, tipoVenta)
    End Function

    Public Function getRegistroMesObjetivosZalvirio(mes As String) As DataTable
        Return dcDAO.getRegistroMesObjetivosZalvirio(mes)
    End Function

    ''' <summary>
    ''' Returns the DAO's Boolean as is; file, year and month stay strings with no parsing here.
    ''' </summary>
    Public Function setRegistroMesObjetivosZalvirio(file As String, año As String, mes As String) As Boolean
        Return dcDAO.setRegistroMesObjetivosZalvirio(file, año, mes)
    End Function

    Public Function getVentas(venta As ClassVenta) As DataTable
        Return dcDAO.getVentas(venta)
    End Function

End Class
