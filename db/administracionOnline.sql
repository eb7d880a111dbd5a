-- Schema of the administracionOnline database (T-SQL), loaded by the SQL Server stand-in (stubs/SqlServer) at start.
-- Tables and columns as the program's queries read and write them.

-- Users and their permissions (009 UsuarioDAO.comprobarLogin, 002/012 login screens)
CREATE TABLE dbo.NewPermisos (
    IdUser nvarchar(50) NOT NULL,
    PassUser nvarchar(50) NOT NULL,
    Product nvarchar(50) NULL,
    BbDd nvarchar(50) NULL,
    Empresa nvarchar(100) NULL,
    Nombre nvarchar(100) NULL,
    Apellidos nvarchar(100) NULL,
    PriceKey nvarchar(50) NULL,
    EfficiencyKey nvarchar(50) NULL,
    LevelDataKey nvarchar(50) NULL,
    TerritoryKey nvarchar(50) NULL,
    MaxTimeOut int NULL,
    MaxReg int NULL,
    TipoSeg nvarchar(50) NULL,
    TipoRed nvarchar(50) NULL,
    AdminSeg nvarchar(50) NULL,
    AdminRed nvarchar(50) NULL,
    OpenCloseReport bit NULL,
    OpcionCanales nvarchar(50) NULL,
    Graficos bit NULL,
    ExpExcel bit NULL,
    ExpExcelSinFormato bit NULL,
    ExpExcelPestañas bit NULL,
    Email bit NULL,
    txtEmail nvarchar(255) NULL,
    TotalEspaña bit NULL,
    TodasProvincias bit NULL,
    DesgloseMuniCp bit NULL,
    Redes bit NULL,
    MapasProvincia bit NULL,
    Indices bit NULL,
    MapasMappoint bit NULL,
    MarcasVentas nvarchar(255) NULL,
    PuntosVenta bit NULL,
    MarcaUsuario nvarchar(50) NULL,
    AccesoVentasSeleccion bit NULL,
    AccesoCubosCCube bit NULL,
    AccesoPrevisiones bit NULL,
    mappointIngles bit NULL,
    AccesoDesRed nvarchar(50) NULL,
    AccesoRedPostVenta nvarchar(50) NULL,
    AccesoDesRedPostVenta nvarchar(50) NULL
);

-- workstation keys: never seeded (the login's workstation check stays in force)
CREATE TABLE dbo.usrkeysOnline (
    IdUser nvarchar(50) NULL,
    PassUser nvarchar(50) NULL,
    Product nvarchar(50) NULL,
    BbDd nvarchar(50) NULL,
    IdUnico nvarchar(100) NULL,
    KeySeed nvarchar(100) NULL,
    KeyNeed nvarchar(100) NULL,
    Access nvarchar(10) NULL,
    fechaAlta datetime NULL,
    Observaciones nvarchar(255) NULL,
    IdPc nvarchar(100) NULL
);

CREATE TABLE dbo.accesosOnlineNew (
    IdUser nvarchar(50) NULL,
    PassUser nvarchar(50) NULL,
    Product nvarchar(50) NULL,
    Bbdd nvarchar(50) NULL,
    IdUnico nvarchar(100) NULL,
    KeySeed nvarchar(100) NULL,
    AccessDateTime datetime NULL,
    Version nvarchar(50) NULL,
    disconnectdatetime datetime NULL
);

CREATE TABLE dbo.no_accesosOnlineNew (
    IdUser nvarchar(50) NULL,
    PassUser nvarchar(50) NULL,
    Product nvarchar(50) NULL,
    BbDd nvarchar(50) NULL,
    IdUnico nvarchar(100) NULL,
    KeySeed nvarchar(100) NULL,
    Fecha datetime NULL
);

CREATE TABLE dbo.usrPasswordsBloqueados (
    IdUser nvarchar(50) NULL,
    PassUser nvarchar(50) NULL,
    IP nvarchar(50) NULL,
    FunctionCall datetime NULL
);

CREATE TABLE dbo.ColoresRadio (
    Radio int NULL,
    Color nvarchar(50) NULL
);

CREATE TABLE dbo.VERSIONES (
    APP nvarchar(100) NOT NULL,
    VERSION nvarchar(50) NULL,
    ACT_OBLIGATORIA bit NULL
);

-- outgoing mail settings (002 frmRecordarContraseña.MandarMail): the local SMTP server
CREATE TABLE dbo.EmailSender (
    SERVER nvarchar(255) NULL,
    EMAIL nvarchar(255) NULL,
    NAME nvarchar(255) NULL,
    USUARIO nvarchar(255) NULL,
    PASSWORD nvarchar(255) NULL,
    TIEMPO int NULL,
    AUTHENTICATION bit NULL
);
INSERT INTO dbo.EmailSender (SERVER, EMAIL, NAME, USUARIO, PASSWORD, TIEMPO, AUTHENTICATION)
VALUES ('127.0.0.1', 'simmix@localhost', 'SIMMIX', '', '', 5, 0);

-- maps of the user's data (009 UsrDatosMapasDAO)
-- in the order of 001 InformesSIMMIX_DAO.crearUsrDatosMapas's INSERT ... SELECT (by position)
CREATE TABLE dbo.usrDatosMapas (
    PRODUCTO nvarchar(50) NULL,
    IDUNICO nvarchar(100) NULL,
    MERCADO nvarchar(100) NULL,
    SEG nvarchar(100) NULL,
    SUBSEG nvarchar(100) NULL,
    MARCA nvarchar(100) NULL,
    NPROV nvarchar(100) NULL,
    NMUNI nvarchar(255) NULL,
    CPOST nvarchar(10) NULL,
    MATRICUL float NULL
);

CREATE TABLE dbo.MarcasColores (
    IdUser nvarchar(50) NULL,
    Marca nvarchar(100) NULL,
    Red int NULL,
    Green int NULL,
    Blue int NULL
);

CREATE TABLE dbo.ProvinciasDefaultOnline (
    IdProv int NULL,
    provincia nvarchar(100) NULL,
    LONGITUD float NULL,
    LATITUD float NULL
);

-- statistics of each report query (002/012 frmSeleccion_new, 009 estadisticasDAO)
CREATE TABLE dbo.estadisticasOnline (
    IdUser nvarchar(50) NULL,
    Password nvarchar(50) NULL,
    Product nvarchar(50) NULL,
    BbDd nvarchar(50) NULL,
    DateTimeQuery datetime NULL,
    DateTimeEnd datetime NULL,
    SqlCubo nvarchar(max) NULL,
    VarCuboV nvarchar(max) NULL,
    VarCuboH nvarchar(max) NULL,
    VarCuboF nvarchar(max) NULL,
    VarCuboM nvarchar(max) NULL,
    Inicio nvarchar(max) NULL,
    Final nvarchar(max) NULL,
    TableQuery nvarchar(255) NULL,
    NumReg int NULL,
    ExecutionTime float NULL,
    ServerTime float NULL,
    ConnectionTime float NULL,
    LastQueryTime float NULL,
    KBytesReceived float NULL
);

-- further tables, with the columns the queries name

CREATE TABLE dbo.[BDactualizaciones] (
    [Hora_Actualizacion] datetime NULL,
    [fecha_HASTA] datetime NULL,
    [Product] nvarchar(255) NULL,
    [BbDd] nvarchar(255) NULL,
    [txtActualizacion] nvarchar(255) NULL,
    [IdUser] nvarchar(255) NULL,
    [PassUser] nvarchar(255) NULL,
    [Fecha_DESDE] datetime NULL
);

CREATE TABLE dbo.[CANAL_SUBCANAL] (
    [canal] nvarchar(255) NULL,
    [RENTING] nvarchar(255) NULL,
    [subcanal] nvarchar(255) NULL,
    [product] nvarchar(255) NULL,
    [DESGSUBCANAL] nvarchar(255) NULL
);

CREATE TABLE dbo.[claves] (
    [ID] int NULL,
    [TIPO] nvarchar(255) NULL,
    [producto] nvarchar(255) NULL,
    [clave] nvarchar(255) NULL
);

CREATE TABLE dbo.[DiasLaborablesPais] (
    [DIA] int NULL,
    [LABORABLE] int NULL,
    [AÑO] int NULL,
    [MES] int NULL,
    [PAIS] nvarchar(5) NULL,
    [DIASEMANA] int NULL,
    [FECHA] datetime NULL
);

CREATE TABLE dbo.[DICCIONARIO_MUNICIPIOS] (
    [NMUNI_ORIGEN] nvarchar(255) NULL,
    [NMUNI_PELRAVEL] nvarchar(255) NULL
);

CREATE TABLE dbo.[DICCIONARIO_MUNICIPIOS_CP] (
    [NMUNI_ORIGEN] nvarchar(255) NULL,
    [CP_ORIGEN] nvarchar(255) NULL,
    [PROV_PELRAVEL] nvarchar(255) NULL,
    [NMUNI_PELRAVEL] nvarchar(255) NULL,
    [CP_PELRAVEL] nvarchar(10) NULL
);

CREATE TABLE dbo.[DICCIONARIO_PROVINCIAS] (
    [PROV_ORIGEN] nvarchar(255) NULL,
    [PROV_PELRAVEL] nvarchar(255) NULL
);

CREATE TABLE dbo.[dimsmeds] (
    [dom] int NULL,
    [iddimmed] nvarchar(255) NULL,
    [DimMed] nvarchar(255) NULL,
    [producto] nvarchar(255) NULL,
    [VERSION] nvarchar(50) NULL
);

CREATE TABLE dbo.[EmailLista] (
    [IdReport] nvarchar(255) NULL,
    [Contacto] nvarchar(255) NULL,
    [Email] nvarchar(255) NULL,
    [Asunto] nvarchar(255) NULL,
    [Mensaje] nvarchar(255) NULL
);

CREATE TABLE dbo.[estadoBD] (
    [Actualizando] nvarchar(255) NULL,
    [PRODUCT] nvarchar(255) NULL,
    [BBDD] nvarchar(255) NULL,
    [ActualizandoPrev] nvarchar(255) NULL
);

CREATE TABLE dbo.[GEOTIPO_CP] (
    [geot] nvarchar(255) NULL,
    [pob] int NULL,
    [codpos] int NULL
);

CREATE TABLE dbo.[GIS_usrPaletas] (
    [IdUser] nvarchar(255) NULL,
    [Password] nvarchar(255) NULL,
    [Paleta_1] nvarchar(255) NULL,
    [Paleta_2] nvarchar(255) NULL,
    [Paleta_3] nvarchar(255) NULL,
    [Paleta_Custom] nvarchar(255) NULL
);

CREATE TABLE dbo.[gruposdims] (
    [Grupo] nvarchar(255) NULL,
    [DoM] nvarchar(255) NULL,
    [IdGrp] nvarchar(255) NULL
);

CREATE TABLE dbo.[marcasFotosOnline] (
    [marca] nvarchar(255) NULL,
    [product] nvarchar(255) NULL
);

CREATE TABLE dbo.[marcasFotosOnlineNEW] (
    [marca] nvarchar(255) NULL,
    [product] nvarchar(255) NULL
);

CREATE TABLE dbo.[marcasFotosOnlineNEW_HD] (
    [marca] nvarchar(255) NULL,
    [product] nvarchar(255) NULL
);

-- 012 frmSeleccionRedSimulacion: a brand's default regions and channels
CREATE TABLE dbo.[OPCIONES_DESARROLLO_RED] (
    [empresa] nvarchar(255) NULL,
    [REGION_DEF] nvarchar(max) NULL,
    [MERCADO_DEPURADO_DEF] nvarchar(max) NULL
);

CREATE TABLE dbo.[procesos] (
    [GUID] nvarchar(255) NULL,
    [ESTADO] int NULL,
    [SQL] nvarchar(255) NULL
);

CREATE TABLE dbo.[simmexMessagesProduct] (
    [pos] nvarchar(255) NULL,
    [message] nvarchar(255) NULL,
    [PRODUCT] nvarchar(255) NULL,
    [BBDD] nvarchar(255) NULL,
    [fechaFin] datetime NULL
);

CREATE TABLE dbo.[SimmixDashBoards] (
    [url] nvarchar(255) NULL,
    [height] float NULL,
    [width] int NULL,
    [IdDashBoard] nvarchar(255) NULL
);

CREATE TABLE dbo.[sqlCompose] (
    [strSQL] nvarchar(255) NULL,
    [PRODUCT] nvarchar(255) NULL,
    [BBDD] nvarchar(255) NULL,
    [VALOR] nvarchar(255) NULL
);

CREATE TABLE dbo.[territorio] (
    [CPOST] int NULL,
    [LONGITUD] float NULL,
    [LATITUD] float NULL,
    [IDPROV] nvarchar(255) NULL,
    [NMUNI] nvarchar(255) NULL,
    [PROVINCIA] nvarchar(255) NULL,
    [POB] int NULL
);

CREATE TABLE dbo.[territorio_7] (
    [IDPROV] nvarchar(255) NULL,
    [NMUNI] nvarchar(255) NULL,
    [CPOST] int NULL,
    [LATITUD] float NULL,
    [LONGITUD] float NULL,
    [INE] nvarchar(255) NULL,
    [PROVINCIA] nvarchar(255) NULL,
    [CP_TERR] nvarchar(255) NULL,
    [PROV_TERR] nvarchar(255) NULL,
    [IDPROV_TERR] nvarchar(255) NULL,
    [TIPO] nvarchar(255) NULL,
    [IS_MAPPOINT] bit NULL,
    [POB] int NULL,
    [POBH] int NULL,
    [POBM] int NULL,
    [POBHABITAT] nvarchar(255) NULL,
    [HABITAT] nvarchar(255) NULL,
    [POB1] int NULL,
    [POB2] int NULL,
    [POB3] int NULL,
    [POB4] int NULL,
    [POB5] int NULL,
    [Provincia_Venta] nvarchar(255) NULL,
    [Localidad_Venta] nvarchar(255) NULL,
    [CP_Venta] nvarchar(255) NULL,
    [File_ID] int NULL
);

CREATE TABLE dbo.[usrBastidores] (
    [marcas] nvarchar(255) NULL,
    [iduser] nvarchar(255) NULL,
    [passuser] nvarchar(255) NULL,
    [Product] nvarchar(255) NULL,
    [BbDd] nvarchar(255) NULL,
    [AnoDesde] nvarchar(255) NULL,
    [MesDesde] int NULL
);

CREATE TABLE dbo.[usrBBDDred] (
    [iduser] nvarchar(255) NULL,
    [PassUser] nvarchar(255) NULL,
    [Product] nvarchar(255) NULL,
    [BbDd] nvarchar(255) NULL,
    [BBDDRED] nvarchar(50) NULL,
    [tablaTerritorio] nvarchar(100) NULL,
    [ID_SEG] int NULL
);

CREATE TABLE dbo.[usrBBDDterritorio] (
    [Product] nvarchar(255) NULL,
    [BbDd] nvarchar(255) NULL,
    [tablaTerritorio] nvarchar(100) NULL,
    [ID_SEG] int NULL
);

CREATE TABLE dbo.[usrconsultasOnlineNew] (
    [CARPETA] nvarchar(255) NULL,
    [NOMBRE] nvarchar(255) NULL,
    [IDUSER] nvarchar(255) NULL,
    [PASSUSER] nvarchar(255) NULL,
    [Product] nvarchar(255) NULL,
    [BbDd] nvarchar(255) NULL
);

-- saved report selections: the 4 user columns, then the 50 columns in the order of frmSeleccion_new's export/import
CREATE TABLE dbo.[usrconsultasOnline_7] (
    [IDUSER] nvarchar(50) NULL,
    [PASSUSER] nvarchar(50) NULL,
    [PRODUCT] nvarchar(50) NULL,
    [BBDD] nvarchar(50) NULL,
    [CARPETA] nvarchar(max) NULL,
    [NOMBRE] nvarchar(max) NULL,
    [BTNTIEMPOS] nvarchar(max) NULL,
    [ANODESDE] nvarchar(max) NULL,
    [MESDESDE] nvarchar(max) NULL,
    [ANOHASTA] nvarchar(max) NULL,
    [MESHASTA] nvarchar(max) NULL,
    [MERCADO] nvarchar(max) NULL,
    [SEGCC] nvarchar(max) NULL,
    [SEGMENTO] nvarchar(max) NULL,
    [SUBSEGMENTO] nvarchar(max) NULL,
    [MARCA] nvarchar(max) NULL,
    [MODELO] nvarchar(max) NULL,
    [MODELYEAR] nvarchar(max) NULL,
    [ANIOSERIE] nvarchar(max) NULL,
    [MESSERIE] nvarchar(max) NULL,
    [BODYTYPE] nvarchar(max) NULL,
    [NUMPUERTAS] nvarchar(max) NULL,
    [TRACCION] nvarchar(max) NULL,
    [FUEL] nvarchar(max) NULL,
    [CO2] nvarchar(max) NULL,
    [CC] nvarchar(max) NULL,
    [NUMCILINDROS] nvarchar(max) NULL,
    [CV] nvarchar(max) NULL,
    [CAMBIO] nvarchar(max) NULL,
    [PESO] nvarchar(max) NULL,
    [PRECIO] nvarchar(max) NULL,
    [PRECIODESCUENTO] nvarchar(max) NULL,
    [VERSION] nvarchar(max) NULL,
    [TOTALPRODUCTO] nvarchar(max) NULL,
    [TOTALTERRITORIO] nvarchar(max) NULL,
    [REGION] nvarchar(max) NULL,
    [ZONA] nvarchar(max) NULL,
    [CONCESION] nvarchar(max) NULL,
    [PROVINCIA] nvarchar(max) NULL,
    [MUNICIPIO] nvarchar(max) NULL,
    [CP] nvarchar(max) NULL,
    [CANAL] nvarchar(max) NULL,
    [SUBCANAL] nvarchar(max) NULL,
    [TIPOMATRICULA] nvarchar(max) NULL,
    [ACTIVIDAD] nvarchar(max) NULL,
    [SERVICIO] nvarchar(max) NULL,
    [CUBOV] nvarchar(max) NULL,
    [CUBOH] nvarchar(max) NULL,
    [CUBOF] nvarchar(max) NULL,
    [CUBOM] nvarchar(max) NULL,
    [LICENCIAS] nvarchar(max) NULL,
    [RENTING] nvarchar(max) NULL,
    [EFICIENCIA] nvarchar(max) NULL,
    [AMANAGER] nvarchar(max) NULL
);

CREATE TABLE dbo.[usrDefAños] (
    [Dimension] nvarchar(100) NULL,
    [Año] int NULL
);

CREATE TABLE dbo.[usrDefConcesionesEmpresa_7] (
    [EMPRESA] nvarchar(255) NULL,
    [NUM_CAMPO] int NULL,
    [NUM_SUBCAMPO] int NULL,
    [DEF_CAMPO] nvarchar(255) NULL,
    [DEF_SUBCAMPO] nvarchar(255) NULL,
    [tipo] nvarchar(255) NULL,
    [TIPO_ADICIONAL] nvarchar(255) NULL
);

CREATE TABLE dbo.[usrdefmodelos] (
    [EMPRESA] nvarchar(255) NULL
);

CREATE TABLE dbo.[usrDefModelosEmpresa] (
    [EMPRESA] nvarchar(255) NULL,
    [MARCA] nvarchar(100) NULL,
    [MODELO] nvarchar(100) NULL,
    [MODELONEW] nvarchar(100) NULL,
    [MODELO_VENTAS] nvarchar(100) NULL
);

CREATE TABLE dbo.[usrDefModelosVentas] (
    [EMPRESA] nvarchar(255) NULL,
    [MARCA] nvarchar(100) NULL,
    [MODELO] nvarchar(100) NULL,
    [MODELO_VENTAS] nvarchar(100) NULL
);

CREATE TABLE dbo.[usrDefNivelesRedEmpresa] (
    [empresa] nvarchar(255) NULL,
    [NIVEL1] nvarchar(100) NULL,
    [NIVEL1_ID] nvarchar(100) NULL,
    [NIVEL2] nvarchar(100) NULL,
    [NIVEL2_ID] nvarchar(100) NULL,
    [NIVEL3] nvarchar(100) NULL,
    [NIVEL3_ID] nvarchar(100) NULL,
    [NIVEL3_COD] nvarchar(100) NULL,
    [NIVEL3_DIMCONC] nvarchar(100) NULL,
    [NIVEL4] nvarchar(100) NULL,
    [NIVEL4_ID] nvarchar(100) NULL,
    [NIVEL4_COD] nvarchar(100) NULL,
    [NIVEL4_DIMCONC] nvarchar(100) NULL,
    [SEGMENTO3] nvarchar(100) NULL,
    [SEGMENTO4] nvarchar(100) NULL
);

CREATE TABLE dbo.[usrDefPuntosVentaEmpresa_7] (
    [EMPRESA] nvarchar(255) NULL,
    [NUM_CAMPO] int NULL,
    [NUM_SUBCAMPO] int NULL,
    [DEF_CAMPO] nvarchar(255) NULL,
    [DEF_SUBCAMPO] nvarchar(255) NULL,
    [tipo] nvarchar(255) NULL,
    [TIPO_ADICIONAL] nvarchar(255) NULL
);

CREATE TABLE dbo.[usrDefSegmento3Empresa] (
    [Empresa] nvarchar(255) NULL,
    [SEGMENTO3] nvarchar(100) NULL,
    [VALOR] nvarchar(255) NULL
);

CREATE TABLE dbo.[usrDefSegmento4Empresa] (
    [Empresa] nvarchar(255) NULL,
    [SEGMENTO4] nvarchar(100) NULL,
    [VALOR] nvarchar(255) NULL
);

CREATE TABLE dbo.[usrDefSubcanalesEmpresa] (
    [empresa] nvarchar(255) NULL,
    [campo] nvarchar(255) NULL
);

CREATE TABLE dbo.[usrDefVersiones] (
    [MARCA] nvarchar(100) NULL,
    [MODELO] nvarchar(100) NULL,
    [MODELONEW] nvarchar(100) NULL,
    [MODELO_VENTAS] nvarchar(100) NULL,
    [PREF_VERSION] nvarchar(100) NULL,
    [PRICARID] nvarchar(50) NULL
);

CREATE TABLE dbo.[usrDefVersionesUsers] (
    [EMPRESA] nvarchar(255) NULL,
    [USUARIO] nvarchar(255) NULL,
    [MARCA] nvarchar(100) NULL,
    [MODELO] nvarchar(100) NULL,
    [MODELONEW] nvarchar(100) NULL,
    [MODELO_VENTAS] nvarchar(100) NULL,
    [PREF_VERSION] nvarchar(100) NULL,
    [PRICARID] nvarchar(50) NULL
);

CREATE TABLE dbo.[usrEmpresaOpcionesOnline] (
    [Product] nvarchar(255) NULL,
    [BbDd] nvarchar(255) NULL,
    [EMPRESA] nvarchar(255) NULL,
    [TIPO] nvarchar(100) NULL,
    [VALOR] nvarchar(255) NULL
);

CREATE TABLE dbo.[usrFechasOnline] (
    [IdUser] nvarchar(255) NULL,
    [PassUser] nvarchar(255) NULL,
    [Product] nvarchar(255) NULL,
    [BbDd] nvarchar(255) NULL,
    [tipoContrato] nvarchar(50) NULL,
    [anodesde] int NULL,
    [mesdesde] int NULL,
    [anohasta] int NULL,
    [meshasta] int NULL,
    [FECHADESDE] datetime NULL,
    [FECHAHASTA] datetime NULL
);

CREATE TABLE dbo.[usrfotosOnline] (
    [Product] nvarchar(255) NULL,
    [marca] nvarchar(255) NULL,
    [IdUser] nvarchar(50) NULL,
    [PassUser] nvarchar(50) NULL,
    [BbDd] nvarchar(50) NULL
);

CREATE TABLE dbo.[usrfotosOnlineNEW] (
    [Product] nvarchar(255) NULL,
    [marca] nvarchar(255) NULL,
    [IdUser] nvarchar(50) NULL,
    [PassUser] nvarchar(50) NULL,
    [BbDd] nvarchar(50) NULL
);

CREATE TABLE dbo.[usrGrpdimsmedsOnline] (
    [dom] nvarchar(255) NULL,
    [iddimmed] nvarchar(255) NULL,
    [IdGrp] nvarchar(255) NULL,
    [product] nvarchar(255) NULL,
    [iduser] nvarchar(255) NULL,
    [passuser] nvarchar(255) NULL,
    [bbdd] nvarchar(255) NULL,
    [posgrp] nvarchar(255) NULL,
    [grpexpand] nvarchar(255) NULL,
    [itemdom] int NULL,
    [itemindex] int NULL,
    [itemiconindex] int NULL,
    [itemttag] nvarchar(255) NULL,
    [itemposgrp] int NULL
);

CREATE TABLE dbo.[usrGruposmarcasOnline] (
    [IDUSER] nvarchar(255) NULL,
    [PASSUSER] nvarchar(255) NULL,
    [PRODUCT] nvarchar(255) NULL,
    [BBDD] nvarchar(255) NULL,
    [NOMBREGRUPO] nvarchar(255) NULL,
    [NOMBRESUBGRUPO] nvarchar(255) NULL,
    [Sel] nvarchar(255) NULL,
    [items] nvarchar(255) NULL
);

CREATE TABLE dbo.[usrGruposmarcasOnlineGrupos] (
    [IdUser] nvarchar(255) NULL,
    [PassUser] nvarchar(255) NULL,
    [Product] nvarchar(255) NULL,
    [BbDd] nvarchar(255) NULL,
    [NombreGrupo] nvarchar(255) NULL,
    [NombreSubGrupo] nvarchar(255) NULL,
    [Sel] nvarchar(255) NULL,
    [items] nvarchar(255) NULL,
    [NOMBREGRUPOCOMBINACION] nvarchar(255) NULL
);

CREATE TABLE dbo.[usrMapaMarca] (
    [idunico] nvarchar(255) NULL,
    [producto] nvarchar(255) NULL
);

CREATE TABLE dbo.[usrMapaProvincia] (
    [idunico] nvarchar(255) NULL,
    [producto] nvarchar(255) NULL
);

CREATE TABLE dbo.[usrMapRenderMode] (
    [IdUser] nvarchar(255) NULL
);

CREATE TABLE dbo.[usrmarcasCompetenciaOnline] (
    [MARCA] nvarchar(255) NULL,
    [IdUser] nvarchar(255) NULL,
    [PassUser] nvarchar(255) NULL,
    [Product] nvarchar(255) NULL,
    [BbDd] nvarchar(255) NULL
);

CREATE TABLE dbo.[usrMarcasfavoritasOnline] (
    [iduser] nvarchar(255) NULL,
    [passuser] nvarchar(255) NULL,
    [product] nvarchar(255) NULL,
    [bbdd] nvarchar(255) NULL,
    [marcas] nvarchar(255) NULL
);

CREATE TABLE dbo.[usrMarcasfavoritasOnlineGrupos] (
    [IdUser] nvarchar(255) NULL,
    [PassUser] nvarchar(255) NULL,
    [Product] nvarchar(255) NULL,
    [BbDd] nvarchar(255) NULL,
    [marcas] nvarchar(255) NULL,
    [NOMBREGRUPOCOMBINACION] nvarchar(255) NULL
);

CREATE TABLE dbo.[usrMercadosOnline] (
    [Mercado] nvarchar(255) NULL,
    [IdUser] nvarchar(255) NULL,
    [passuser] nvarchar(255) NULL,
    [Product] nvarchar(255) NULL,
    [BbDd] nvarchar(255) NULL,
    [posmercado] nvarchar(255) NULL
);

-- in the order of 002 frmOpciones's INSERT ... VALUES and of the login's UNION ALL with usrdefcanales
CREATE TABLE dbo.[usrOpcionesOnline] (
    [IdUser] nvarchar(255) NULL,
    [PassUser] nvarchar(255) NULL,
    [Product] nvarchar(255) NULL,
    [BbDd] nvarchar(255) NULL,
    [Tipo] nvarchar(255) NULL,
    [VALOR] nvarchar(255) NULL
);

-- a company's channel definitions (002 frmPass_new reads them as DEFCANALES options)
CREATE TABLE dbo.[usrdefcanales] (
    [EMPRESA] nvarchar(255) NULL,
    [DEFINICION] nvarchar(max) NULL
);

CREATE TABLE dbo.[usrOpcTipMatServEmpresa] (
    [Product] nvarchar(255) NULL,
    [Empresa] nvarchar(255) NULL,
    [TIPO] nvarchar(100) NULL,
    [VALOR] nvarchar(255) NULL
);

CREATE TABLE dbo.[usrPasswords] (
    [IdUser] nvarchar(50) NULL,
    [PassUser] nvarchar(50) NULL,
    [Pass] nvarchar(50) NULL,
    [Fecha] datetime NULL
);

CREATE TABLE dbo.[usrProvinciasOnline] (
    [idprov] nvarchar(255) NULL,
    [provincia] nvarchar(255) NULL,
    [IdUser] nvarchar(255) NULL,
    [passUser] nvarchar(255) NULL,
    [Bbdd] nvarchar(255) NULL,
    [Product] nvarchar(255) NULL
);

CREATE TABLE dbo.[usrSimmixDashBoard] (
    [IdDashBoard] nvarchar(255) NULL,
    [ApiDatos] nvarchar(255) NULL,
    [XML] nvarchar(255) NULL,
    [XMLactualizando] nvarchar(255) NULL,
    [IdUser] nvarchar(255) NULL
);

CREATE TABLE dbo.[usrTerritorioMapa] (
    [PRODUCTO] nvarchar(255) NULL,
    [IDUNICO] nvarchar(255) NULL
);

CREATE TABLE dbo.[usrTipoSubempresas] (
    [tipo] nvarchar(255) NULL,
    [PRODUCT] nvarchar(255) NULL,
    [Empresa] nvarchar(255) NULL
);

CREATE TABLE dbo.[usrTramosOnline] (
    [IdUser] nvarchar(50) NULL,
    [PassUser] nvarchar(50) NULL,
    [Product] nvarchar(50) NULL,
    [BbDd] nvarchar(50) NULL,
    [Tipo] nvarchar(100) NULL,
    [Id] nvarchar(255) NULL,
    [Sel] nvarchar(max) NULL,
    [Desde] int NULL,
    [Hasta] int NULL,
    [items] nvarchar(max) NULL
);

CREATE TABLE dbo.[usrTramosOnlineGrupos] (
    [NOMBREGRUPOCOMBINACION] nvarchar(255) NULL,
    [IdUser] nvarchar(50) NULL,
    [PassUser] nvarchar(50) NULL,
    [Product] nvarchar(50) NULL,
    [BbDd] nvarchar(50) NULL,
    [Tipo] nvarchar(100) NULL,
    [Id] nvarchar(255) NULL,
    [Sel] nvarchar(max) NULL,
    [Desde] int NULL,
    [Hasta] int NULL,
    [items] nvarchar(max) NULL
);

CREATE TABLE dbo.[usrTramosOnlineGruposUserUsed] (
    [IdUser] nvarchar(50) NULL,
    [PassUser] nvarchar(50) NULL,
    [Product] nvarchar(50) NULL,
    [BbDd] nvarchar(50) NULL,
    [NOMBREGRUPOCOMBINACION] nvarchar(255) NULL
);

CREATE TABLE dbo.[usr_liderProvincialMarcas] (
    [IdUser] nvarchar(255) NULL,
    [listaMarcas] nvarchar(255) NULL,
    [marcaCuotaMapa] nvarchar(255) NULL
);

CREATE TABLE dbo.[DiasLaborables] (
    [IDPROV] int NULL,
    [PROVINCIA] nvarchar(100) NULL,
    [FECHA] datetime NULL,
    [AÑO] int NULL,
    [MES] int NULL,
    [DIA] int NULL,
    [LABORABLE] int NULL
);

-- 001 RedesDAO.getRedModificada_Valvivia: the statements of the modified Valvivia network report, in order.
CREATE TABLE dbo.Valvivia_sql_PRISMA (Orden int NULL, Sql_string nvarchar(max) NULL);

-- driving routes between postcodes, in minutes (012 coverage and network simulation)
CREATE TABLE dbo.RUTAS_CP (CP_START int NULL, CP_END int NULL, LATITUD_START float NULL, LONGITUD_START float NULL,
    LATITUD_END float NULL, LONGITUD_END float NULL, TIEMPO float NULL);
