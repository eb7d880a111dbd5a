Imports Newtonsoft.Json.Linq
Imports AdministracionOnLine
Imports DalroVan
Imports Instalador

''' <summary>
''' The routes the clients call, each with the manager method of the part it names. The request body comes
''' as the method's argument(s): an object is read as the argument's type, an array gives the arguments in
''' order, and a one-value object ({Str}, {Value}, {producto}) gives a text argument.
''' </summary>
Public Module Rutas

    ' 2WM is the 2wm_2012 product of the GALVALIA network code, which WM's RedesManager serves for any database.
    Private Const BBDD_2WM As String = "2wm_2012"

    ''' <summary>
    ''' Maps each route path to a function of the parsed body; unknown routes never get here. The
    ''' comparer makes paths case-insensitive, so "AdministracionOnline/..." and
    ''' "AdministracionOnLine/..." both match whatever casing the client sends. Because of that, a
    ''' new key that differs from an existing one only by case makes the initializer's Add throw
    ''' when the module first loads, and then every route fails. Array bodies are read by position,
    ''' so items before the first index a route reads (e.g. 0 for routes reading 1 and 2) are
    ''' ignored. The _WM/Red routes read named properties instead, where a missing one yields
    ''' Nothing or False.
    ''' </summary>
    Private ReadOnly Tabla As New Dictionary(Of String, Func(Of JToken, Object))(StringComparer.OrdinalIgnoreCase) From {
        {"AdministracionOnLine/Mapas/SIMMIX/DesarrolloRed/getPaletasUser", Function(b) UsrDatosMapasManager.Instance.getPaletasUser(Arg(Of DatosUserRequest)(b))},
        {"AdministracionOnLine/Mapas/SIMMIX/DesarrolloRed/deleteDatosMapaUsuario", Function(b) UsrDatosMapasManager.Instance.deleteDatosMapaUsuario(Arg(Of String)(b))},
        {"AdministracionOnLine/Mapas/SIMMIX/DesarrolloRed/existenDatosMapasUsuario", Function(b) UsrDatosMapasManager.Instance.existenDatosMapasUsuario(Arg(Of String)(b))},
        {"AdministracionOnLine/Mapas/SIMMIX/DesarrolloRed/ComprobacionMarcasColores", Function(b) UsrDatosMapasManager.Instance.comprobacionMarcasColores(Arg(Of String)(b))},
        {"AdministracionOnLine/Mapas/SIMMIX/DesarrolloRed/getCuotaProvincialNew", Function(b) UsrDatosMapasManager.Instance.getCuotaProvincial(Arg(Of LiderProvincialMarcas_Model)(b))},
        {"AdministracionOnLine/Mapas/SIMMIX/DesarrolloRed/getCuotaConcesion", Function(b) UsrDatosMapasManager.Instance.getCuotaConcesion(Arg(Of LiderProvincialMarcas_Model)(b))},
        {"AdministracionOnLine/Mapas/SIMMIX/DesarrolloRed/getCuotaPuntoVenta", Function(b) UsrDatosMapasManager.Instance.getCuotaPuntoVenta(Arg(Of LiderProvincialMarcas_Model)(b))},
        {"AdministracionOnLine/Mapas/SIMMIX/DesarrolloRed/getTop1Provincial", Function(b) UsrDatosMapasManager.Instance.getTop1Provincial(Arg(Of LiderProvincialMarcas_Model)(b))},
        {"AdministracionOnLine/Mapas/SIMMIX/DesarrolloRed/getTop1Concesion", Function(b) UsrDatosMapasManager.Instance.getTop1Concesion(Arg(Of LiderProvincialMarcas_Model)(b))},
        {"AdministracionOnLine/Mapas/SIMMIX/DesarrolloRed/getTop1PuntoVenta", Function(b) UsrDatosMapasManager.Instance.getTop1PuntoVenta(Arg(Of LiderProvincialMarcas_Model)(b))},
        {"AdministracionOnLine/Mapas/SIMMIX/DesarrolloRed/getMarcasLeyenda", Function(b) UsrDatosMapasManager.Instance.getMarcasLeyenda(Arg(Of LiderProvincialMarcas_Model)(b))},
        {"AdministracionOnLine/Mapas/SIMMIX/DesarrolloRed/getMarcas", Function(b) UsrDatosMapasManager.Instance.getMarcas(Arg(Of String)(b))},
        {"AdministracionOnLine/Mapas/SIMMIX/DesarrolloRed/getMarcasCompetidoras", Function(b) UsrDatosMapasManager.Instance.getMarcasCompetidoras(Arg(Of String)(b))},
        {"AdministracionOnLine/Mapas/SIMMIX/DesarrolloRed/getOtrasCaracteristicasConcesion", Function(b) UsrDatosMapasManager.Instance.getOtrasCaracteristicasConcesion(Arg(Of String)(b))},
        {"AdministracionOnLine/Mapas/SIMMIX/DesarrolloRed/getOtrasCaracteristicasPuntosVenta", Function(b) UsrDatosMapasManager.Instance.getOtrasCaracteristicasPuntosVenta(Arg(Of String)(b))},
        {"AdministracionOnLine/Mapas/SIMMIX/DesarrolloRed/getDatosMapaMatr", Function(b) _WM.UsrDatosMapasMatriculacionesManager.Instance.getDatosMapaMatr(Arg(Of DatosMapaRequest)(b, 0), Arg(Of DatosUserRequest)(b, 1))},
        {"AdministracionOnLine/Mapas/SIMMIX/DesarrolloRed/getProvinciasDT", Function(b) CType(TerritorioManager.Instance, TerritorioManager).getProvinciasDT()},
        {"AdministracionOnLine/Mapas/SIMMIX/DesarrolloRed/getInfoCP", Function(b) CType(TerritorioManager.Instance, TerritorioManager).getInfoCP(Arg(Of String)(b))},
        {"AdministracionOnLine/Mapas/SIMMIX/DesarrolloRed/getMarcasUsuario", Function(b) usrLiderProvincialMarcasManager.Instance.selectMarcasUsuario(Arg(Of String)(b))},
        {"AdministracionOnLine/Mapas/SIMMIX/DesarrolloRed/guardarMarcasUsuario", Function(b) usrLiderProvincialMarcasManager.Instance.guardarMarcasUsuario(Arg(Of LiderProvincialMarcas_Model)(b))},
        {"AdministracionOnLine/Mapas/SIMMIX/DesarrolloRed/insertarColoresNuevasMarcasUsuario", Function(b) marcasColores_Manager.Instance.insertarNuevasMarcasUsuario(Arg(Of String)(b))},
        {"AdministracionOnline/Mapas/getMapasAreasManager", Function(b) UsrDatosMapasManager.Instance.getMapasAreasManager(Arg(Of MapaAreaManagerRequest)(b))},
        {"AdministracionOnline/Mapas/getMapasCodigosPostales", Function(b) UsrDatosMapasManager.Instance.getMapasCodigosPostales(Arg(Of MapaCodigoPostalRequest)(b))},
        {"AdministracionOnline/Mapas/getMapasConcesiones", Function(b) UsrDatosMapasManager.Instance.getMapasConcesiones(Arg(Of MapaConcesionRequest)(b))},
        {"AdministracionOnline/Mapas/getMapasPuntosDeVenta", Function(b) UsrDatosMapasManager.Instance.getMapasPuntosDeVenta(Arg(Of MapaPuntosDeVentaRequest)(b))},
        {"AdministracionOnline/Mapas/getMapasRegiones", Function(b) UsrDatosMapasManager.Instance.getMapasRegiones(Arg(Of MapaRegionRequest)(b))},
        {"AdministracionOnline/Mapas/getMapasZonas", Function(b) UsrDatosMapasManager.Instance.getMapasZonas(Arg(Of MapaZonaRequest)(b))},
        {"AdministracionOnLine/EstadoBD/estaActualizandoProducto4wm_2012", Function(b) CType(EstadoBDManager.Instance, EstadoBDManager).estaActualizandoProducto4wm_2012()},
        {"_WM/Red/getRedesPorUserInfo", Function(b) RedesWM.getRedesPorUserInfo(b.Value(Of Boolean)("AdminRed"), b.Value(Of String)("Red"), b.Value(Of String)("DataBase"), b.Value(Of String)("Empresa"))},
        {"_WM/Red/getUserInfoNombreRed", Function(b) RedesWM.getUserInfoNombreRed(b.Value(Of String)("idRed"), b.Value(Of String)("DataBase"))},
        {"_WM/Red/userInfoCambioDeRed", Function(b) RedesWM.userInfoCambioDeRed(b.Value(Of String)("IdUnico"), b.Value(Of String)("idRed"), b.Value(Of String)("DataBase"))},
        {"InformesSIMMIX/crearDatosUsrMapas", AddressOf CrearDatosUsrMapas},
        {"GALVALIA/galvaliaDesarrolloRed/getPushPinPuntosVentaProvincias", Function(b) RedesGalvalia.getPushPinPuntosVentaProvincias(Arg(Of String)(b, 1), Arg(Of String)(b, 2))},
        {"GALVALIA/galvaliaDesarrolloRed/getPushPinconcesionesProvincias", Function(b) RedesGalvalia.getPushPinConcesionesProvincias(Arg(Of String)(b, 1), Arg(Of String)(b, 2))},
        {"GALVALIA/galvaliaDesarrolloRed/getPuntosVentaPorCaracteristicas", Function(b) RedesGalvalia.getPuntosVentaPorCaracteristicas(Arg(Of String)(b, 0), Arg(Of String)(b, 1), Arg(Of String)(b, 2), Arg(Of String)(b, 3))},
        {"GALVALIA/galvaliaDesarrolloRed/getConcesionesPorCaracteristicas", Function(b) RedesGalvalia.getConcesionesPorCaracteristicas(Arg(Of String)(b, 0), Arg(Of String)(b, 1), Arg(Of String)(b, 2), Arg(Of String)(b, 3))},
        {"GALVALIA/galvaliaDesarrolloRed/getRedesPorEmpresa", Function(b) RedesGalvalia.getRedesPorEmpresa(Arg(Of String)(b))},
        {"GALVALIA/galvaliaDesarrolloRed/getRedModificada_Valvivia", Function(b) RedesGalvalia.getRedModificada_Valvivia(Arg(Of String)(b, 0), Arg(Of String)(b, 1), Arg(Of String)(b, 2))},
        {"GALVALIA/galvaliaDesarrolloRed/get_VarCubo_RedModificada_Valvivia", Function(b) RedesGalvalia.get_VarCubo_RedModificada_Valvivia(Arg(Of String)(b))},
        {"2WM/2wmDesarrolloRed/getPushPinPuntosVentaProvincias", Function(b) New _WM.RedesDAO().getPushPinPuntosVentaProvincias(BBDD_2WM, Arg(Of String)(b, 1), Arg(Of String)(b, 2))},
        {"2WM/2wmDesarrolloRed/getPushPinconcesionesProvincias", Function(b) RedesWM.getPushPinConcesionesProvincias(BBDD_2WM, Arg(Of String)(b, 1), Arg(Of String)(b, 2))},
        {"2WM/galvaliaDesarrolloRed/getPuntosVentaPorCaracteristicas", Function(b) RedesWM.getPuntosVentaPorCaracteristicas(BBDD_2WM, Arg(Of String)(b, 0), Arg(Of String)(b, 1), Arg(Of String)(b, 2), Arg(Of String)(b, 3))},
        {"2WM/galvaliaDesarrolloRed/getConcesionesPorCaracteristicas", Function(b) RedesWM.getConcesionesPorCaracteristicas(BBDD_2WM, Arg(Of String)(b, 0), Arg(Of String)(b, 1), Arg(Of String)(b, 2), Arg(Of String)(b, 3))},
        {"2WM/galvaliaDesarrolloRed/getRedesPorEmpresa", Function(b) RedesWM.getRedesPorEmpresa(BBDD_2WM, Arg(Of String)(b))},
        {"GeoRedes/GeoRedesDesarrolloRed/getPushPinPuntosPorGeoRedes", Function(b) GeoRedesDAO.Instance.getPushPinPuntosPorGeoRedes(Arg(Of String)(b, 2), Arg(Of String)(b, 3))},
        {"DalroVan/getFiltrosSimmix", Function(b) CType(Filtros_Simmix_Manager.Instance, Filtros_Simmix_Manager).getFiltrosSimmix()},
        {"DalroVan/getParqueProvincias", Function(b) CType(Parque_Manager.Instance, Parque_Manager).getParqueProvincias(Arg(Of FiltrosParque_Model)(b))},
        {"DalroVan/getParqueCodPostal", Function(b) CType(Parque_Manager.Instance, Parque_Manager).getParqueCodPostal(Arg(Of FiltrosParque_Model)(b))},
        {"Instalador/getVersion", Function(b) Instalador.VersionesManager.Instance.getVersion(Arg(Of String)(b))},
        {"Instalador/getTableFicheros", Function(b) FicherosManager.Instance.getTableFicheros(Arg(Of EntornoInstalacionModel)(b))},
        {"Instalador/getFichero", Function(b) FicherosManager.Instance.getFichero(Arg(Of EntornoInstalacionModel)(b))}
    }

    ''' <summary>
    ''' Fetched and cast again on every access rather than cached. If Instance is not a
    ''' _WM.RedesManager, CType throws InvalidCastException inside the route, and Atender turns that
    ''' into a 500.
    ''' </summary>
    Private ReadOnly Property RedesWM As _WM.RedesManager
        Get
            Return CType(_WM.RedesManager.Instance, _WM.RedesManager)
        End Get
    End Property

    ''' <summary>
    ''' Same pattern for the _GALVALIA manager. The 2WM routes use _WM with the fixed BBDD_2WM
    ''' database instead of this manager, even on paths named galvaliaDesarrolloRed.
    ''' </summary>
    Private ReadOnly Property RedesGalvalia As _GALVALIA.RedesManager
        Get
            Return CType(_GALVALIA.RedesManager.Instance, _GALVALIA.RedesManager)
        End Get
    End Property

    ''' <summary>The result of the route's manager method for this request body (KeyNotFoundException for an unknown route).</summary>
    Public Function Ejecutar(ruta As String, cuerpo As String) As Object
        Dim metodo As Func(Of JToken, Object) = Nothing
        ' Atender maps KeyNotFoundException to 404 by the exception's own type. A
        ' KeyNotFoundException thrown inside a route method therefore also reaches the client as
        ' 404, not 500.
        If Not Tabla.TryGetValue(ruta, metodo) Then Throw New KeyNotFoundException("No route " & ruta)
        ' An empty or whitespace body becomes a JSON null token, so routes that ignore b
        ' (getProvinciasDT, getFiltrosSimmix) need no body, and Arg(Of String) on it yields
        ' Nothing. Malformed JSON throws from JToken.Parse and becomes a 500.
        Return metodo(If(String.IsNullOrWhiteSpace(cuerpo), JValue.CreateNull(), JToken.Parse(cuerpo)))
    End Function

    ' The client waits for a number that is not 0 when the map data was written; the manager's method is a Sub.
    Private Function CrearDatosUsrMapas(b As JToken) As Object
        ' The manager method is a Sub, so it cannot sit in the table as a Func directly. This
        ' wrapper calls it and then returns a non-zero value for the client. If the Sub throws, 1
        ' is never returned and the client gets the 500 from Atender.
        CType(_WM.InformesSIMMIX_Manager.Instance, _WM.InformesSIMMIX_Manager).crearUsrDatosMapas(Arg(Of NorraNix.SIMMIX_Model)(b))
        Return 1
    End Function

    ''' <summary>Argument of type T from the body, or from its item i when the body is an array.</summary>
    Private Function Arg(Of T)(cuerpo As JToken, Optional i As Integer = -1) As T
        ' With an index, the body must be an array: for ["x","ES","28"], i=1 gives "ES". An index
        ' past the end, or indexing a non-array token, throws and becomes a 500. The default -1
        ' takes the whole body.
        Dim valor As JToken = If(i >= 0, cuerpo(i), cuerpo)
        ' Only for String arguments: an object with exactly one property is unwrapped to that
        ' property's value, whatever its name, so {"Str":"abc"} and {"producto":"abc"} both give
        ' "abc". Objects with zero or several properties are left for ToObject as they stand.
        If GetType(T) Is GetType(String) AndAlso valor.Type = JTokenType.Object AndAlso CType(valor, JObject).Count = 1 Then
            valor = CType(valor, JObject).Properties().First().Value
        End If
        ' Deserialized with Json.NET's default settings; properties absent from the JSON keep the
        ' target type's defaults, and a JSON null gives Nothing for reference types.
        Return valor.ToObject(Of T)()
    End Function

End Module
