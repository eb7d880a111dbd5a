' Holds one user's session state for the application: identity, credentials, database names,
' access flags, filter date ranges, export settings and several key strings. The constructor sets
' defaults for some properties. All other members are auto-implemented properties with no
' validation, so other code fills and reads them directly. Consulta and nivelesRed are created in
' the constructor, so they are not Nothing on a new instance unless reassigned. Properties the
' constructor leaves alone keep their .NET defaults: Nothing for String and Object, 0 for numbers,
' False for Boolean and DateTime.MinValue for dates.
Imports PELRAVEL_Base.Consultas
Imports PELRAVEL_Base.NivelesRed
Imports Nevron.UI.WinForm.Controls


Public Class UserInformation
    ''' <summary>
    ''' Many explicit assignments here repeat the type default, such as False or 0. The String.Empty
    ''' assignments do change the starting value, from Nothing to "", so string members like Length
    ''' work on them before anything is configured.
    ''' </summary>
    Public Sub New()

        HasVn = False
        HasVO = False
        HasBajas = False
        HasVentas = False

        ' Each UserInformation gets its own Consultas instance, so callers can use Consulta
        ' immediately without a Nothing check.
        Consulta = New Consultas

        ' TemaActual starts as the Nevron VistaBlue scheme, while the Tema string is not set and
        ' stays Nothing.
        TemaActual = ColorScheme.VistaBlue

        AccesoVentas = False
        AccesoVentasSeleccion = False

        AcessoInformeRedModificada = False

        ' UsarCanalesMarca is declared As String, so assigning False stores the text "False"
        ' through VB's implicit conversion, and comparisons must expect that text.
        UsarCanalesMarca = False

        accesoCCube = False
        accesoPrevisiones = False
        accesoEfectividadCCUBE = False
        accesoCuboPoblacion = False

        ' exportPestañasXLS is a text flag that starts as "NO", separate from the Boolean
        ' ExpExcelPestañas property.
        exportPestañasXLS = "NO"

        ExportNombreColumnas = True
        ExportInformacionCubo = True

        rutaExportacionesCadena = String.Empty
        rutaExportacionesInformes = String.Empty

        grTramos = String.Empty

        bbddVentas = String.Empty

        accesoAcabados = False

        strModelosVentasSelect = String.Empty
        strModelosVentasGroupBy = String.Empty

        defSubcanalesEmpresa = False

        accesoPublicRedOficial = False

        ' nivelesRed gets a fresh NivelesRed per user object, so no network level data is shared
        ' between instances.
        nivelesRed = New NivelesRed()

        ' The failed-access counter starts at zero and is only changed by assignment from outside
        ' this class.
        intentosAccesoFallidos = 0
        adminAreaManagers = False

        AccesoParque = False
        ' AccesoParque and añosParque start disabled and zero together.
        añosParque = 0

        accessSegm3 = False
        accessSegm4 = False
        accessTipoMatServicio = False
        ' Segm3 and Segm4 start as empty text alongside their accessSegm3 and accessSegm4 flags,
        ' which start False.
        Segm3 = ""
        Segm4 = ""

    End Sub

    Public Property Nombre() As String
    Public Property Apellidos() As String
    Public Property Empresa() As String
    Public Property tipoContrato() As String

    ' tablas data user
    Public Property IdUser() As String
    Public Property PassUser() As String
    Public Property Product() As String
    Public Property DataBase() As String

    ' tablas de acceso
    Public Property AccessDateTime() As String
    ''' <summary>
    ''' AccessDateTime holds text and AccessDateTimeFormat a DateTime, and nothing here keeps the
    ''' two consistent.
    ''' </summary>
    Public Property AccessDateTimeFormat() As DateTime

    ' tablas de consultas
    Public Property NumReg() As Integer
    Public Property tableQuery() As String
    Public Property StartQuery() As DateTime
    Public Property EndQuery() As DateTime
    Public Property LastQuery() As DateTime
    ''' <summary>
    ''' LastQueryTime is not derived here from StartQuery and EndQuery, so it only changes when it
    ''' is assigned.
    ''' </summary>
    Public Property LastQueryTime() As Double
    Public Property MaxTimeOut() As Short
    Public Property MaxReg() As Integer

    ' tablas seguridad
    Public Property KeyNeed() As Long
    Public Property KeySeed() As String
    Public Property IdUnico() As String
    Public Property IdPc() As String

    ' keys
    Public Property PriceKey() As String
    Public Property Mapkey() As String
    Public Property MapProvIndkey() As String
    Public Property EfficiencyKey() As String
    Public Property TerritoryKey() As String
    Public Property LevelDataKey() As String

    Public Property HasVn() As Boolean
    Public Property HasVO() As Boolean
    Public Property HasBajas() As Boolean
    Public Property HasVentas() As Boolean

    ' Datos filtro
    Public Property GruposMarcas() As String
    ''' <summary>
    ''' Date ranges are split into separate year and month integers. Nothing checks that Desde
    ''' precedes Hasta, and unset parts stay 0.
    ''' </summary>
    Public Property AñoDesde() As Integer
    Public Property MesDesde() As Integer
    Public Property AñoHasta() As Integer
    Public Property MesHasta() As Integer
    Public Property AñoDesdePrev() As Integer
    Public Property AñoHastaPrev() As Integer
    Public Property MesDesdePrev() As Integer
    Public Property MesHastaPrev() As Integer
    Public Property Consulta() As Consultas

    Public Property OpcionCanales() As String
    Public Property OpcionAdvertencias() As Boolean
    Public Property OpcionGraficosInforme() As Boolean
    Public Property OpcionGraficos() As Boolean

    Property Segm() As String
    Property SegmName() As String
    Property Red() As String
    Property RedName() As String
    Property AdminSeg() As Boolean
    Property AdminRed() As Boolean
    Property AccesoDesRed() As Boolean
    Property idprovDesglose() As String

    Property Tema() As String
    Property TemaActual() As ColorScheme
    Property empresasCompetencia() As String

    Property OpenCloseReport() As Boolean
    Property Graficos() As Boolean
    Property ExpExcel() As Boolean
    Property ExpExcelSinFormato() As Boolean
    Property ExpExcelPestañas() As Boolean
    Property Email() As Boolean
    Property Emailtxt() As String

    Property OpcionSegAutomatica() As Boolean


    Property UseProxy() As String
    Property idRed() As String
    Property idSeg() As String

    Property PuntosVenta() As Boolean
    Property totalEspaña() As Boolean
    Property desgloseProvincial() As Boolean
    Property todasProvincias() As Boolean
    Property desgloseMuniCp() As Boolean
    Property redes() As Boolean
    Property mapasProvincia() As Boolean
    Property indices() As Boolean
    Property mapasMappoint() As Boolean

    Public Property AccesoVentas() As Boolean
    Public Property MarcasVentas() As String
    Public Property NombreMarcaVentas() As String
    Public Property AccesoVentasSeleccion() As Boolean

    Public Property AcessoInformeRedModificada() As Boolean

    ''' <summary>
    ''' The sales range mirrors the main filter range but is stored independently, so it also starts
    ''' at 0 for every part.
    ''' </summary>
    Public Property VentasAñoDesde() As Integer
    Public Property VentasMesDesde() As Integer
    Public Property VentasAñoHasta() As Integer
    Public Property VentasMesHasta() As Integer

    Public Property UsarCanalesMarca() As String
    Public Property CanalesMarca() As String

    Public Property strUpdateModelos() As String
    Public Property MarcaUsuario() As String

    Public Property dataBaseRED() As String

    Public Property tablaTerritorio() As String

    Public Property accesoCCube() As Boolean
    Public Property accesoPrevisiones() As Boolean
    Public Property accesoEfectividadCCUBE() As Boolean
    Public Property accesoCuboPoblacion() As Boolean

    Public Property nombreMarca() As String
    Public Property nombreRed() As String
    Public Property nombreGeoRedes() As String

    Public Property exportPestañasXLS() As String

    Public Property ExportNombreColumnas() As Boolean
    Public Property ExportInformacionCubo() As Boolean

    Public Property rutaExportacionesCadena() As String
    Public Property rutaExportacionesInformes() As String

    Public Property grTramos() As String

    Public Property bbddVentas() As String

    Public Property accesoAcabados() As Boolean

    Public Property accesoDesRedPostVenta() As Integer
    Public Property accesoRedPostVenta() As Integer

    ''' <summary>
    ''' These six properties have no As clause, so they are typed Object and hold whatever is
    ''' assigned, such as a string or a number.
    ''' </summary>
    Public Property IdDashBoard()
    Public Property frmHeight()
    Public Property frmWidth()
    Public Property urlDashBoard()
    Public Property xml()
    Public Property xmlActualizando()

    ''' <summary>
    ''' The model select and group-by fragments start as empty strings rather than Nothing.
    ''' </summary>
    Public Property strModelosVentasSelect As String
    Public Property strModelosVentasGroupBy As String

    Public Property defSubcanalesEmpresa As Boolean

    Public Property accesoPublicRedOficial As Boolean
    Public Property nivelesRed As NivelesRed

    Public Property intentosAccesoFallidos As Integer
    Public Property adminAreaManagers As Boolean
    ''' <summary>
    ''' codMarca, the date descriptions and nombreBbDd are not initialised, so they remain Nothing
    ''' until set.
    ''' </summary>
    Property codMarca() As String

    Property DateDataUserFormat2() As String

    Property DescriptionDateDataUser() As String

    Public Property fechaFinAñoMovil() As String

    Public Property nombreBbDd() As String


    Public Property AccesoParque As Boolean
    Public Property añosParque As Integer
    Public Property accessSegm3() As Boolean
    Public Property accessSegm4() As Boolean
    Public Property accessTipoMatServicio() As Boolean
    Public Property Segm3() As String
    Public Property Segm4() As String
End Class
