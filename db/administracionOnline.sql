-- Schema of the administracionOnline database (T-SQL), loaded by the SQL Server stand-in (stubs/SqlServer) at start.
-- Tables and columns as the program's queries read and write them.

-- Users and their permissions (AdministracionOnLine UsuarioDAO.comprobarLogin, SIMMIX/ZENVORIO login screens)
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

-- outgoing mail settings (SIMMIX frmRecordarContraseña.MandarMail): the local SMTP server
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

-- maps of the user's data (AdministracionOnLine UsrDatosMapasDAO)
-- in the order of WM InformesSIMMIX_DAO.crearUsrDatosMapas's INSERT ... SELECT (by position)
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

-- statistics of each report query (SIMMIX/ZENVORIO frmSeleccion_new, AdministracionOnLine estadisticasDAO)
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

-- ZENVORIO frmSeleccionRedSimulacion: a brand's default regions and channels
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

-- in the order of SIMMIX frmOpciones's INSERT ... VALUES and of the login's UNION ALL with usrdefcanales
CREATE TABLE dbo.[usrOpcionesOnline] (
    [IdUser] nvarchar(255) NULL,
    [PassUser] nvarchar(255) NULL,
    [Product] nvarchar(255) NULL,
    [BbDd] nvarchar(255) NULL,
    [Tipo] nvarchar(255) NULL,
    [VALOR] nvarchar(255) NULL
);

-- a company's channel definitions (SIMMIX frmPass_new reads them as DEFCANALES options)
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

-- WM RedesDAO.getRedModificada_Valvivia: the statements of the modified Valvivia network report, in order.
CREATE TABLE dbo.Valvivia_sql_PRISMA (Orden int NULL, Sql_string nvarchar(max) NULL);
-- Its rows: WM RedesDAO's GET_RED_VALVIVIA_MODIFICADA, one row a numbered step, then the modified base kept as #tempF.
INSERT INTO dbo.Valvivia_sql_PRISMA (Orden, Sql_string) VALUES (1, '--\\nas.example\Volume_1\PROYECTOS\Valvivia\16 Documentación técnica\Informe EntregasShare (informe personalizado SIMMIX y EntregasShare Diario automatico)\PASOS INFORME PERSONALIZADO.docx           

--1.- Extraemos la red oficial Valvivia de la base de datos del SIMMIX VN (sólo tenemos en cuenta Península y Baleares)            
            declare @IdRed int
            select @IdRed=ID_RED from [galvalia_2012].dbo.Redes_7 where EMPRESA=''VALVIVIA'' and ES_OFICIAL=1
            declare @IdSeg int
            select @IdSeg=SEG_ID from [galvalia_2012].dbo.SegmentacionOficial_Empresa where EMPRESA=''VALVIVIA''

            Select arma.idarma AS idarma,arma.nombre as anombre, zona.idzona AS idzona,zona.nombre as znombre,
            concesion.nombre as cnombre,concesion.idconcesion,concesion.codconcesion,puntoventa.codpv + ''-'' + puntoventa.nombre as codpnombre,provincia.provincia as nprov,red.IDPROV,red.nmuni,red.cpost,
            ((sum(SPLIT)*1.0)/100) as split  
            into #tempT 
            FROM ((((administracionOnline.dbo.ProvinciasDefaultOnline as provincia
            INNER JOIN [galvalia_2012].dbo.red_redes_7 red ON provincia.IDPROV = red.IDPROV  AND red.ID_RED=@IdRed) 
            INNER JOIN [galvalia_2012].dbo.zona_redes_7 zona ON red.IDZONA = zona.IDZONA  AND red.EMPRESA = zona.EMPRESA AND red.ID_RED = zona.ID_RED  AND red.ID_RED=@IdRed AND red.IDARMA = zona.IDARMA ) 
            INNER JOIN [galvalia_2012].dbo.concesion_redes_7 concesion ON red.IDCONCESION = concesion.IDCONCESION  AND zona.IDZONA = concesion.IDZONA AND zona.EMPRESA = concesion.EMPRESA AND zona.ID_RED=@IdRed AND zona.ID_RED=concesion.ID_RED AND zona.IDARMA = concesion.IDARMA ) 
            INNER JOIN [galvalia_2012].dbo.puntosventa_redes_7 puntoventa ON red.IDPV = puntoventa.IDPV  AND concesion.IDCONCESION = puntoventa.IDCONCESION  AND concesion.IDZONA = puntoventa.IDZONA AND concesion.EMPRESA = puntoventa.EMPRESA AND puntoventa.ID_RED=@IdRed AND concesion.ID_RED=puntoventa.ID_RED AND concesion.IDARMA = puntoventa.IDARMA )
            INNER JOIN [galvalia_2012].dbo.Arma_redes_7 Arma ON red.EMPRESA = Arma.EMPRESA AND red.ID_RED = @IdRed AND red.ID_RED = Arma.ID_RED AND red.IDARMA = Arma.IDARMA  
            group by arma.idarma,arma.nombre, zona.idzona,zona.nombre,concesion.nombre,concesion.idconcesion,concesion.codconcesion,puntoventa.codpv + ''-'' + puntoventa.nombre,provincia.provincia,red.IDPROV,red.nmuni,red.cpost

            --Borramos Canarias,Ceuta y Melilla
            delete from #tempT where IDPROV in (35,38,51,52)');
INSERT INTO dbo.Valvivia_sql_PRISMA (Orden, Sql_string) VALUES (2, '--2.- Extraemos el producto de la base de datos del SIMMIX VN y quitamos los Mercedes Clase V y EQV
            select * into #datosD from [galvalia_2012].dbo.datos             
            delete from #datosD where marca=''Mercedes'' and modelo in (''Clase V'',''EQV'')            

           ');
INSERT INTO dbo.Valvivia_sql_PRISMA (Orden, Sql_string) VALUES (3, '--3.- Con todo lo anterior, creamos una base de datos BASE de las marcas PREMIUM con las matriculaciones entre las fechas seleccionadas sin RAC
            Select marca+ '' '' + modelo + '' '' + bodytype as [Marca Modelo BT],bastidor,datos.pricarid,CONVERT(FLOAT,sum(mmes*split)) as mmes,fecha,fuel,anombre,znombre,codconcesion,cnombre,codpnombre,nprov,m.nmuni,right(''00000''+convert(varchar(5),m.cpost),5) as cpost,
            trCanalesAg=CASE WHEN canales IN (''Empresas'',''Particulares'') THEN ''Neto'' WHEN canales IN (''Rac'') THEN ''Rac''	ELSE ''ž RESTO''	END,
            trSubCanalesAg= CASE  WHEN SUBCANAL in  (''E | Automatrículas'',''E | Exportación'',''E | Flotas de Marca'',''E | Km.0'',''E | Otros Excedentes'') THEN ''1.Tácticas''  WHEN SUBCANAL in  (''E | Empresas Detall'') THEN ''2.Empresas Detall''  WHEN SUBCANAL in  (''E | Renting'') THEN ''3.Renting''  WHEN SUBCANAL in  (''P | Empleados'',''P | Exportación'',''P | Km.0'',''P | Otros Excedentes'',''P | Particular Uso Privado'',''P | Particular Uso Público'') THEN ''4.Particulares''  WHEN SUBCANAL in  (''R | Buy Back'',''R | Exportación'',''R | Rac Operativo'') THEN ''5.Rac'' ELSE  ''ž RESTO'' END,
            renting,canales,desgsubcanal,marca,modelo,seg
            into #tempTOTAL
            from [galvalia_2012].dbo.SEG_ID_SEGMENTACIONES ,#datosD datos, 
            (Select bastidor,sum(mmes) as mmes,fecha,can.subcanal,can.renting,can.canales,can.desgsubcanal, PRICARID,idprov,nmuni,cpost from [galvalia_2012].dbo.matrix_s matrix ,
            (select CANAL as CANALES,SUBCANAL,DESGSUBCANAL,RENTING from administracionOnline.dbo.CANAL_SUBCANAL where product=''galvalia_2012'') CAN 
            where fecha between ''str*FECHADESDE*str'' AND DATEADD (hh, 5,''str*FECHAHASTA*str'')            
            AND  CAN.CANALES=matrix.CANALES AND CAN.DESGSUBCANAL=matrix.SUBCANAL AND CAN.RENTING =matrix.TIPO_DATO   
            group by bastidor,PRICARID,fecha,idprov,nmuni,cpost,can.subcanal,can.renting,can.canales,can.desgsubcanal) M, #tempT T 
            where datos.PRICARID=SEG_ID_SEGMENTACIONES.PRICARID and SEG_ID_SEGMENTACIONES.ID_SEG=@IdSeg  and datos.PRICARID=m.PRICARID and SEG_ID_SEGMENTACIONES.PRICARID=m.PRICARID  
            and t.idprov=m.idprov and t.nmuni=m.nmuni and t.cpost=m.cpost
            and datos.marca in (''Valvivia'',''BMW'',''Infiniti'',''Jaguar'',''Land Rover'',''Lexus'',''Maserati'',''Mercedes'',''MINI'',''Porsche'',''Tesla'',''Volvo'')
            and m.CANALES not in (''Rac'')
            group by marca+ '' '' + modelo + '' '' + bodytype,bastidor,datos.pricarid,fecha,fuel,anombre,znombre,codconcesion,cnombre,codpnombre,nprov,m.nmuni,right(''00000''+convert(varchar(5),m.cpost),5),SUBCANAL,renting,canales,desgsubcanal,marca,marca,modelo,seg 
            Having sum(mmes)<>0             
           ');
INSERT INTO dbo.Valvivia_sql_PRISMA (Orden, Sql_string) VALUES (4, '--4.- Mercado Madrid
            --Mercado Madrid -->Aldauto --> solo mercado Toledo. Los CPs de madrid que tienen a día de hoy quitarlos
                             -->Motorsan --> solo mercado Guadalajara. Los CPs de madrid que tienen a día de hoy quitarlos
                             -->Mercado MAD (ARM, Jarmauto, F.Tomé, M.Conde, Motor Gomez + CPs de MAD que a día de hoy tienen Aldauto y Motorsan que pertenecen a municipios de MAD por PS)                             
            select * into #temp24 
            from #tempTOTAL where nprov=''MADRID'' and cnombre in (''MOTORSAN, S.L.'',''ALDAUTO CAR, S.A.'')
               
            delete                from #tempTOTAL where nprov=''MADRID'' and cnombre in (''MOTORSAN, S.L.'',''ALDAUTO CAR, S.A.'')
            insert into #tempTOTAL
            select [Marca Modelo BT],bastidor,pricarid,t.splitC*mmes as mmes,fecha,fuel,t.anombre,t.znombre,t.codconcesion,t.cnombre,codpnombre,nprov,nmuni,cpost,trCanalesAg,trSubCanalesAg,renting,canales,desgsubcanal,marca,modelo,seg from #temp24,
            (   select distinct anombre,znombre,cnombre,codconcesion,splitC=case when codconcesion=''0300X'' then 0.191
                                                                                 when codconcesion=''03109'' then 0.398
                                                                                 when codconcesion=''0310T'' then 0.092
                                                                                 when codconcesion=''0311P'' then 0.082
                                                                                 when codconcesion=''0311Q'' then 0.237
                                                                             end
                from #tempTOTAL where codconcesion in (''0300X'',''03109'',''0310T'',''0311P'',''0311Q'')
            ) t
            drop table #temp24            
                                    ');
INSERT INTO dbo.Valvivia_sql_PRISMA (Orden, Sql_string) VALUES (5, '-- 5.-Renting
            select * 
            into #expRenting 
                from #tempTOTAL where (CPOST in (08256,28189) or (nprov=''MADRID'' AND NMUNI in (''Brunete'',''Moralzarzal'',''Patones'',''Rozas de Puerto Real'',''Torrelaguna'',''Venturada''))) and desgsubcanal=''Renting''    
            ');
INSERT INTO dbo.Valvivia_sql_PRISMA (Orden, Sql_string) VALUES (6, '-- 6.-NO Renting
            select * 
            into #expNoRenting             
                from #tempTOTAL where (CPOST in (45222,28189) or (nprov=''MADRID'' AND NMUNI in (''Brunete'',''Moralzarzal'',''Patones'',''Rozas de Puerto Real'',''Torrelaguna'',''Venturada''))) and desgsubcanal<>''Renting''
                
            --base de datos ''BASE'' para los cambios
            select * 
            into #temp 
            from #tempTOTAL 
                EXCEPT 
                (select * from  #expRenting UNION select * from  #expNoRenting)
                
               ');
INSERT INTO dbo.Valvivia_sql_PRISMA (Orden, Sql_string) VALUES (7, '--7.-Motorsol ,ARB, Mogauto, Sarsa y Superwagen
            --Motorsol ,ARB, Mogauto, Sarsa y Superwagen-->se suma el mercado de Barcelona(neteando rajadell) y se les reparte la parte proporcional en base a su peso(26,26,17,17 y 14% respectivamente)
            --resto de mercado / 3
            select * into #temp1 from #temp where nprov=''BARCELONA'' and codconcesion in (''03200'',''0320G'',''0321G'',''0321H'',''0322B'')

        
            delete               from #temp where nprov=''BARCELONA'' and codconcesion in (''03200'',''0320G'',''0321G'',''0321H'',''0322B'')
            insert into #temp
            select [Marca Modelo BT],bastidor,pricarid,t.splitC*mmes as mmes,fecha,fuel,t.anombre,t.znombre,t.codconcesion,t.cnombre,codpnombre,nprov,nmuni,cpost,trCanalesAg,trSubCanalesAg,renting,canales,desgsubcanal,marca,modelo,seg from #temp1,
            ( 
                select distinct anombre,znombre,cnombre,codconcesion,splitC=case when cnombre=''MOTORSOL IMPORT, S.L.'' then 0.26 
                                                                                 when cnombre=''VALVIVIA RETAIL BCN, S.A.'' then 0.26
                                                                                 when cnombre=''MOGAUTO, S.A.'' then 0.17
                                                                                 when cnombre=''SARSA VALLES, S.A.'' then 0.17
                                                                                 when cnombre=''SUPERWAGEN, S.A.'' then 0.14
                                                                            end
                from #tempT where codconcesion in (''03200'',''0320G'',''0321G'',''0321H'',''0322B'')

            ) t
            drop table #temp1

--select sum(mmes) from #temp

/*
            --Paso 2
            --Mercado Sala por subcanal-->reparto Renting BMW entre Sala (50%) y Serra (50%)
            select * into #temp4 from #temp where marca=''BMW'' and canales=''Empresas'' and desgsubcanal=''Renting'' and cnombre=''SALA HERMANOS IMPORT, S.L.U.''
            delete               from #temp where marca=''BMW'' and canales=''Empresas'' and desgsubcanal=''Renting'' and cnombre=''SALA HERMANOS IMPORT, S.L.U.''
            insert into #temp
            select [Marca Modelo BT],bastidor,pricarid,t.splitC*mmes as mmes,fecha,fuel,t.anombre,t.znombre,t.codconcesion,t.cnombre,codpnombre,nprov,nmuni,cpost,trCanalesAg,trSubCanalesAg,renting,canales,desgsubcanal,marca,modelo,seg from #temp4,
            (   select distinct anombre,znombre,cnombre,codconcesion,splitC=case when cnombre=''SALA HERMANOS IMPORT, S.L.U.'' then 0.50 
                                                                                 when cnombre=''SERRAMOVIL, S.A.'' then 0.50
                                                                            end
                from #tempT where cnombre in (''SALA HERMANOS IMPORT, S.L.U.'',''SERRAMOVIL, S.A.'')
            ) t
            drop table #temp4
*/');
INSERT INTO dbo.Valvivia_sql_PRISMA (Orden, Sql_string) VALUES (8, '--8.- Sala Hermanos. 
            --Pasar a Sala Hermanos todos los CP de la provincia de Alicante que ahora están asignados a Gandia motors 03336
            select * into #temp4 from #temp where nprov=''ALICANTE'' AND codconcesion in (''03336'')
            delete               from #temp where nprov=''ALICANTE'' AND codconcesion in (''03336'')
            insert into #temp
            select [Marca Modelo BT],bastidor,pricarid,t.splitC*mmes as mmes,fecha,fuel,t.anombre,t.znombre,t.codconcesion,t.cnombre,codpnombre,nprov,nmuni,cpost,trCanalesAg,trSubCanalesAg,renting,canales,desgsubcanal,marca,modelo,seg from #temp4,
            (   select distinct anombre,znombre,cnombre,codconcesion,1 as splitC
                from #tempT where cnombre in (''SALA HERMANOS IMPORT, S.L.U.'')
            ) t
            drop table #temp4

--select sum(mmes) from #temp');
INSERT INTO dbo.Valvivia_sql_PRISMA (Orden, Sql_string) VALUES (9, '--9.- Código postal ULEA
            --Código posta ULEA-->reparto tácticas BMW entre Murcia (50%) y Cartagena (50%) ''Hay 2 HUERTAS MOTOR, una en Cartagena y ptro en Murcia
            select * into #temp5 from #temp where marca=''BMW'' and trSubCanalesAg=''1.Tácticas'' and nmuni=''Ulea''
            delete               from #temp where marca=''BMW'' and trSubCanalesAg=''1.Tácticas'' and nmuni=''Ulea''
            insert into #temp
            select [Marca Modelo BT],bastidor,pricarid,t.splitC*mmes as mmes,fecha,fuel,t.anombre,t.znombre,t.codconcesion,t.cnombre,codpnombre,nprov,nmuni,cpost,trCanalesAg,trSubCanalesAg,renting,canales,desgsubcanal,marca,modelo,seg from #temp5,
            (   select distinct anombre,znombre,cnombre,codconcesion,0.50 as splitC
                from #tempT where codconcesion in (''03393'',''03394'')
            ) t
            drop table #temp5

--select sum(mmes) from #temp

            --Paso 4
            /*
            --CP Les Cabanyes-->quitarle las tácticas del CP les Cabanyes a Vilamobil y sumárselas a Motorsol
            select * into #temp6 from #temp where trSubCanalesAg=''1.Tácticas'' and nmuni=''Cabanyes (Les)'' and cnombre=''VILAMOBIL MOTOR, S.L.''
            delete               from #temp where trSubCanalesAg=''1.Tácticas'' and nmuni=''Cabanyes (Les)'' and cnombre=''VILAMOBIL MOTOR, S.L.''
            */

            --CP Les Cabanyes-->quitarle las empresas del CP les Cabanyes a Vilamobil y sumárselas a Motorsol
            /*                        
            select * into #temp6 from #temp where canales IN (''Empresas'') and nmuni=''Cabanyes (Les)'' and cnombre=''VILAMOBIL MOTOR, S.L.''
            delete               from #temp where canales IN (''Empresas'') and nmuni=''Cabanyes (Les)'' and cnombre=''VILAMOBIL MOTOR, S.L.''
            insert into #temp
            select [Marca Modelo BT],bastidor,pricarid,t.splitC*mmes as mmes,fecha,fuel,t.anombre,t.znombre,t.codconcesion,t.cnombre,codpnombre,nprov,nmuni,cpost,trCanalesAg,trSubCanalesAg,renting,canales,desgsubcanal,marca,modelo,seg from #temp6,
            (   select distinct anombre,znombre,cnombre,codconcesion,1 as splitC
                from #tempT where codconcesion in (''0322B'')
            ) t
            drop table #temp6
            */

--select sum(mmes) from #temp');
INSERT INTO dbo.Valvivia_sql_PRISMA (Orden, Sql_string) VALUES (10, '--10.- Mercado Levante W. total
            --Mercado Levante W. total-->quitarle un 1% y pasarselo a Motor Pacifico Premium
            select * into #temp7 from #temp where cnombre=''LEVANTE WAGEN, S.A.''
            delete               from #temp where cnombre=''LEVANTE WAGEN, S.A.''
            insert into #temp
            select [Marca Modelo BT],bastidor,pricarid,t.splitC*mmes as mmes,fecha,fuel,t.anombre,t.znombre,t.codconcesion,t.cnombre,codpnombre,nprov,nmuni,cpost,trCanalesAg,trSubCanalesAg,renting,canales,desgsubcanal,marca,modelo,seg from #temp7,
            (   select distinct anombre,znombre,cnombre,codconcesion,splitC=case when codconcesion=''03334'' then 0.99 
                                                                                 when codconcesion=''31259'' then 0.01
                                                                            end
                from #tempT where codconcesion in (''03334'',''31259'')
            ) t
            drop table #temp7

            
--select sum(mmes) from #temp

            --Paso 6
/*
            --Mercado Merkamotor Tortsa por subcanal-->Las tácticas del municipio de l''Aldea 
            --se deben dividir en: 20% (10% a Merkamotor Tortosa y 90% a Vilamobil) y el 80% restante se reparte equitativamente a los 3 grandes de BCN (ARB, Mogauto y motorsol)
            select * into #temp8 from #temp where trSubCanalesAg=''1.Tácticas'' and nmuni=''Aldea (L'''')'' and cnombre=''MERKAMOTOR TORTOSA, S.A.''
            delete               from #temp where trSubCanalesAg=''1.Tácticas'' and nmuni=''Aldea (L'''')'' and cnombre=''MERKAMOTOR TORTOSA, S.A.''
            insert into #temp
            select [Marca Modelo BT],bastidor,pricarid,t.splitC*mmes as mmes,fecha,fuel,t.anombre,t.znombre,t.codconcesion,t.cnombre,codpnombre,nprov,nmuni,cpost,trCanalesAg,trSubCanalesAg,renting,canales,desgsubcanal,marca,modelo,seg from #temp8,
            (   select distinct anombre,znombre,cnombre,codconcesion,splitC=case when cnombre=''MERKAMOTOR TORTOSA, S.A.'' then 0.20*0.10 
                                                                                 when cnombre=''VILAMOBIL MOTOR, S.L.'' then 0.20*0.90
                                                                                 when cnombre=''VALVIVIA RETAIL BCN, S.A.'' then 0.80*0.33
                                                                                 when cnombre=''MOGAUTO, S.A.'' then 0.80*0.33
                                                                                 when cnombre=''MOTORSOL IMPORT, S.L.'' then 0.80*0.34
                                                                            end
                from #tempT where codconcesion in (''03278'',''0324F'',''03200'',''0321H'',''0322B'')
            ) t
            drop table #temp8
*/');
INSERT INTO dbo.Valvivia_sql_PRISMA (Orden, Sql_string) VALUES (11, '--11.- Mercado Merkamotor Tortosa 
            --Mercado Merkamotor Tortsa por subcanal-->Canal Empresas del municipio de l''Aldea 
            --se deben dividir en: 5% a Merkamotor Tortosa y 15% a Vilamobil) y el 80% restante se reparte equitativamente a los 3 grandes de BCN (ARB, Mogauto y motorsol)
            select * into #temp8 from #temp where canales in (''Empresas'') and nmuni=''Aldea (L'''')'' and cnombre=''MERKAMOTOR TORTOSA, S.A.'' and marca=''Mercedes''
            delete               from #temp where canales in (''Empresas'') and nmuni=''Aldea (L'''')'' and cnombre=''MERKAMOTOR TORTOSA, S.A.'' and marca=''Mercedes''
            insert into #temp
            select [Marca Modelo BT],bastidor,pricarid,t.splitC*mmes as mmes,fecha,fuel,t.anombre,t.znombre,t.codconcesion,t.cnombre,codpnombre,nprov,nmuni,cpost,trCanalesAg,trSubCanalesAg,renting,canales,desgsubcanal,marca,modelo,seg from #temp8,
            (   select distinct anombre,znombre,cnombre,codconcesion,splitC=case when cnombre=''MERKAMOTOR TORTOSA, S.A.'' then 0.05 
                                                                                 when cnombre=''VILAMOBIL MOTOR, S.L.'' then 0.15
                                                                                 when cnombre=''VALVIVIA RETAIL BCN, S.A.'' then 0.80*0.33
                                                                                 when cnombre=''MOGAUTO, S.A.'' then 0.80*0.33
                                                                                 when cnombre=''MOTORSOL IMPORT, S.L.'' then 0.80*0.34
                                                                            end
                from #tempT where codconcesion in (''03278'',''0324F'',''03200'',''0321H'',''0322B'')
            ) t
            drop table #temp8

--select sum(mmes) from #temp');
INSERT INTO dbo.Valvivia_sql_PRISMA (Orden, Sql_string) VALUES (12, '--12.- Mercado Dalmau 
            --Mercado Dalmau por subcanal-->añadir 50% de las tácticas de Dalmau a Servisimó
            select * into #temp9 from #temp where cnombre=''GARAJE DALMAU, S.A.'' and trSubCanalesAg=''1.Tácticas''
            delete               from #temp where cnombre=''GARAJE DALMAU, S.A.'' and trSubCanalesAg=''1.Tácticas''
            insert into #temp
            select [Marca Modelo BT],bastidor,pricarid,t.splitC*mmes as mmes,fecha,fuel,t.anombre,t.znombre,t.codconcesion,t.cnombre,codpnombre,nprov,nmuni,cpost,trCanalesAg,trSubCanalesAg,renting,canales,desgsubcanal,marca,modelo,seg from #temp9,
            (   select distinct anombre,znombre,cnombre,codconcesion,splitC=case when cnombre=''GARAJE DALMAU, S.A.'' then 0.50 
                                                                                 when cnombre=''SERVISIMO, S.L.'' then 0.50
                                                                            end
                from #tempT where codconcesion in (''03260'',''03264'')
            ) t
            drop table #temp9


--select sum(mmes) from #temp');
INSERT INTO dbo.Valvivia_sql_PRISMA (Orden, Sql_string) VALUES (13, '--13.- Mercado Vizcaya 
            --Mercado Vizcaya total-->repartir entre Menai(5%) y del 95% restante --> Leioa (45%) y Alzaga (55%)
            select * into #temp10 from #temp where nprov=''VIZCAYA''
            delete               from #temp where nprov=''VIZCAYA''
            insert into #temp
            select [Marca Modelo BT],bastidor,pricarid,t.splitC*mmes as mmes,fecha,fuel,t.anombre,t.znombre,t.codconcesion,t.cnombre,codpnombre,nprov,nmuni,cpost,trCanalesAg,trSubCanalesAg,renting,canales,desgsubcanal,marca,modelo,seg from #temp10,
            (   select distinct anombre,znombre,cnombre,codconcesion,splitC=case when cnombre=''ALZAGA MOTOR, S.A.'' then 0.95*0.55 
                                                                                 when cnombre=''LEIOA WAGEN, S.A.''  then 0.95*0.45
                                                                                 when cnombre=''MENAI, S.L.''        then 0.05
                                                                            end
                from #tempT where codconcesion in (''03536'',''03525'')
            ) t
            drop table #temp10


--select sum(mmes) from #temp');
INSERT INTO dbo.Valvivia_sql_PRISMA (Orden, Sql_string) VALUES (14, '--14.- Mercado Álava
            --Mercado Alava-->sumar total al mercado de Alzaga
            select * into #temp11 from #temp where nprov=''ALAVA''
            delete                from #temp where nprov=''ALAVA''
            insert into #temp
            select [Marca Modelo BT],bastidor,pricarid,t.splitC*mmes as mmes,fecha,fuel,t.anombre,t.znombre,t.codconcesion,t.cnombre,codpnombre,nprov,nmuni,cpost,trCanalesAg,trSubCanalesAg,renting,canales,desgsubcanal,marca,modelo,seg from #temp11,
            (   select distinct anombre,znombre,cnombre,codconcesion,splitC=case when cnombre=''ALZAGA MOTOR, S.A.'' then 1
                                                                            end
                from #tempT where codconcesion in (''03536'')
            ) t
            drop table #temp11


--select sum(mmes) from #temp');
INSERT INTO dbo.Valvivia_sql_PRISMA (Orden, Sql_string) VALUES (15, '--15.- Mercado Guipúzcoa 
            --Mercado Guipuzcoa total-->repartir entre Menai (75%) y Autowag (25%)
            select * into #temp12 from #temp where nprov=''GUIPUZCOA''
            delete                from #temp where nprov=''GUIPUZCOA''
            insert into #temp
            select [Marca Modelo BT],bastidor,pricarid,t.splitC*mmes as mmes,fecha,fuel,t.anombre,t.znombre,t.codconcesion,t.cnombre,codpnombre,nprov,nmuni,cpost,trCanalesAg,trSubCanalesAg,renting,canales,desgsubcanal,marca,modelo,seg from #temp12,
            (   select distinct anombre,znombre,cnombre,codconcesion,splitC=case when cnombre=''MENAI, S.L.'' then 0.75 
                                                                                 when cnombre=''AUTOWAG TOLOSA, S.A.'' then 0.25
                                                                            end
                from #tempT where codconcesion in (''30568'',''03595'')
            ) t
            drop table #temp12


--select sum(mmes) from #temp');
INSERT INTO dbo.Valvivia_sql_PRISMA (Orden, Sql_string) VALUES (16, '--16.- Mercado Zaragoza
            --Mercado Zaragoza-->pasar un 4% al mercado de Tudauto
            select * into #temp13 from #temp where nprov=''ZARAGOZA''
            delete                from #temp where nprov=''ZARAGOZA''
            insert into #temp
            select [Marca Modelo BT],bastidor,pricarid,0.96*mmes as mmes,fecha,fuel,anombre,znombre,codconcesion,cnombre,codpnombre,nprov,nmuni,cpost,trCanalesAg,trSubCanalesAg,renting,canales,desgsubcanal,marca,modelo,seg from #temp13
            UNION ALL
            select [Marca Modelo BT],bastidor,pricarid,t.splitC*mmes as mmes,fecha,fuel,t.anombre,t.znombre,t.codconcesion,t.cnombre,codpnombre,nprov,nmuni,cpost,trCanalesAg,trSubCanalesAg,renting,canales,desgsubcanal,marca,modelo,seg from #temp13,
            (   select distinct anombre,znombre,cnombre,codconcesion,0.04 as splitC
                from #tempT where codconcesion in (''03552'')
            ) t
            drop table #temp13

--select sum(mmes) from #temp');
INSERT INTO dbo.Valvivia_sql_PRISMA (Orden, Sql_string) VALUES (17, '--17.- Mercado Teruel
            --Mercado Teruel-->sumar 100% a Deutschland
            select * into #temp14 from #temp where nprov=''TERUEL''
            delete                from #temp where nprov=''TERUEL''
            insert into #temp
            select [Marca Modelo BT],bastidor,pricarid,t.splitC*mmes as mmes,fecha,fuel,t.anombre,t.znombre,t.codconcesion,t.cnombre,codpnombre,nprov,nmuni,cpost,trCanalesAg,trSubCanalesAg,renting,canales,desgsubcanal,marca,modelo,seg from #temp14,
            (   select distinct anombre,znombre,cnombre,codconcesion,1 as splitC
                from #tempT where codconcesion in (''03821'')
            ) t
            drop table #temp14

--select sum(mmes) from #temp');
INSERT INTO dbo.Valvivia_sql_PRISMA (Orden, Sql_string) VALUES (18, '--18.- Mercado Sevilla
            --Mercado Sevilla-->repartir entre sevilla (50%) y AVISA (50%)
            select * into #temp15 from #temp where nprov=''SEVILLA''
            delete                from #temp where nprov=''SEVILLA''
            insert into #temp
            select [Marca Modelo BT],bastidor,pricarid,t.splitC*mmes as mmes,fecha,fuel,t.anombre,t.znombre,t.codconcesion,t.cnombre,codpnombre,nprov,nmuni,cpost,trCanalesAg,trSubCanalesAg,renting,canales,desgsubcanal,marca,modelo,seg from #temp15,
            (   select distinct anombre,znombre,cnombre,codconcesion,splitC=case when cnombre=''A.V.I.S.A.'' then 0.50 
                                                                                 when cnombre=''SEVILLA WAGEN, S.A.'' then 0.50
                                                                            end
                from #tempT where codconcesion in (''03403'',''03406'')
            ) t
            drop table #temp15

--select sum(mmes) from #temp');
INSERT INTO dbo.Valvivia_sql_PRISMA (Orden, Sql_string) VALUES (19, '--19.- Mercado Huelva
            --Mercado Huelva-->sumar 100% a Sevilla W.
            select * into #temp16 from #temp where nprov=''HUELVA''
            delete                from #temp where nprov=''HUELVA''
            insert into #temp
            select [Marca Modelo BT],bastidor,pricarid,t.splitC*mmes as mmes,fecha,fuel,t.anombre,t.znombre,t.codconcesion,t.cnombre,codpnombre,nprov,nmuni,cpost,trCanalesAg,trSubCanalesAg,renting,canales,desgsubcanal,marca,modelo,seg from #temp16,
            (   select distinct anombre,znombre,cnombre,codconcesion,1 as splitC
                from #tempT where codconcesion in (''03406'')
            ) t
            drop table #temp16

--select sum(mmes) from #temp');
INSERT INTO dbo.Valvivia_sql_PRISMA (Orden, Sql_string) VALUES (20, '--20.- Mercado Solera. 
            --Mercado Solera por subcanal-->repartir 50% de tacticas para Solera y Atalaya
            select * into #temp17 from #temp where cnombre=''SOLERA MOTOR, S.A.'' and trSubCanalesAg=''1.Tácticas''
            delete                from #temp where cnombre=''SOLERA MOTOR, S.A.'' and trSubCanalesAg=''1.Tácticas''
            insert into #temp
            select [Marca Modelo BT],bastidor,pricarid,t.splitC*mmes as mmes,fecha,fuel,t.anombre,t.znombre,t.codconcesion,t.cnombre,codpnombre,nprov,nmuni,cpost,trCanalesAg,trSubCanalesAg,renting,canales,desgsubcanal,marca,modelo,seg from #temp17,
            (    select distinct anombre,znombre,cnombre,codconcesion,splitC=case when cnombre=''SOLERA MOTOR, S.A.'' then 0.50 
                                                                                  when cnombre=''ATALAYA MOTOR, S.A.'' then 0.50
                                                                             end
                from #tempT where codconcesion in (''0344D'',''0344G'')
            ) t
            drop table #temp17

--select sum(mmes) from #temp');
INSERT INTO dbo.Valvivia_sql_PRISMA (Orden, Sql_string) VALUES (21, '--21.- Nucesa
            --Nucesa-->restarle las matr de los CP : 18120, 18125, 18126, 18127, 18128, 18129, 18130 y sumarselo a Automorcasa
            select * into #temp18 from #temp where cnombre=''NUCESA, S.A.'' and cpost in (18120, 18125, 18126, 18127, 18128, 18129, 18130)
            delete                from #temp where cnombre=''NUCESA, S.A.'' and cpost in (18120, 18125, 18126, 18127, 18128, 18129, 18130)
            insert into #temp
            select [Marca Modelo BT],bastidor,pricarid,t.splitC*mmes as mmes,fecha,fuel,t.anombre,t.znombre,t.codconcesion,t.cnombre,codpnombre,nprov,nmuni,cpost,trCanalesAg,trSubCanalesAg,renting,canales,desgsubcanal,marca,modelo,seg from #temp18,
            (   select distinct anombre,znombre,cnombre,codconcesion,1 as splitC
                from #tempT where codconcesion in (''03956'')
            ) t
            drop table #temp18

--select sum(mmes) from #temp
/*
            --Paso 17
            --Mercado Pontevedra-->repartir entre Percar (63%) y Vepersa (37%)
            select * into #temp19 from #temp where nprov=''PONTEVEDRA''
            delete                from #temp where nprov=''PONTEVEDRA''
            insert into #temp
            select [Marca Modelo BT],bastidor,pricarid,t.splitC*mmes as mmes,fecha,fuel,t.anombre,t.znombre,t.codconcesion,t.cnombre,codpnombre,nprov,nmuni,cpost,trCanalesAg,trSubCanalesAg,renting,canales,desgsubcanal,marca,modelo,seg from #temp19,
            (   select distinct anombre,znombre,cnombre,codconcesion,splitC=case when cnombre=''V. PEREZ RUMBAO, S.A.'' then 0.37 
                                                                                 when cnombre=''PEREZ RUMBAO CAR. S.L.'' then 0.63
                                                                             end
                from #tempT where codconcesion in (''03759'',''30057'')
            ) t
            drop table #temp19
*/
--select sum(mmes) from #temp
/*
            --Mercado A Coruña-->repartir entre Arrojo (61%), Bonaval (27%) y Autogándara (12%)
            select * into #temp20 from #temp where nprov=''A CORUÑA''
            delete                from #temp where nprov=''A CORUÑA''
            insert into #temp
            select [Marca Modelo BT],bastidor,pricarid,t.splitC*mmes as mmes,fecha,fuel,t.anombre,t.znombre,t.codconcesion,t.cnombre,codpnombre,nprov,nmuni,cpost,trCanalesAg,trSubCanalesAg,renting,canales,desgsubcanal,marca,modelo,seg from #temp20,
            (   select distinct anombre,znombre,cnombre,codconcesion,splitC=case when cnombre=''AUTOGANDARA , S.L.'' then 0.12 
                                                                                 when cnombre=''BONAVAL PREMIUM S.L.'' then 0.27
                                                                                 when cnombre=''ARROJO, S.A.'' then 0.61
                                                                             end
                from #tempT where codconcesion in (''0372B'',''0372F'',''13710'')
            ) t
            drop table #temp20
*/
--select sum(mmes) from #temp');
INSERT INTO dbo.Valvivia_sql_PRISMA (Orden, Sql_string) VALUES (22, '--22.- Mercado Lugo
            --Mercado Lugo-->sumar 100% a Autogándara
            select * into #temp21 from #temp where nprov=''LUGO''
            delete                from #temp where nprov=''LUGO''
            insert into #temp
            select [Marca Modelo BT],bastidor,pricarid,t.splitC*mmes as mmes,fecha,fuel,t.anombre,t.znombre,t.codconcesion,t.cnombre,codpnombre,nprov,nmuni,cpost,trCanalesAg,trSubCanalesAg,renting,canales,desgsubcanal,marca,modelo,seg from #temp21,
            (   select distinct anombre,znombre,cnombre,codconcesion,1 as splitC
                from #tempT where codconcesion in (''0372B'')
            ) t
            drop table #temp21
            
--select sum(mmes) from #temp');
INSERT INTO dbo.Valvivia_sql_PRISMA (Orden, Sql_string) VALUES (23, '--23.- Matriculas Lexus Empresa  Castilla y León
            --Matriculas Lexus Empresa  Castilla y León -->repartir entre las 9 provincias en base al PS de cada una
            select * into #temp22 from #temp where marca=''Lexus'' and desgsubcanal <> ''Renting'' 
                and nprov in (SELECT NProv FROM administracionOnline.[dbo].[ComunidadesAutonomas_Global] where NComunidad=''Castilla y León'')
            delete                from #temp where marca=''Lexus'' and desgsubcanal <> ''Renting''  
                and nprov in (SELECT NProv FROM administracionOnline.[dbo].[ComunidadesAutonomas_Global] where NComunidad=''Castilla y León'')
            insert into #temp
            select [Marca Modelo BT],bastidor,pricarid,t.splitC*mmes as mmes,fecha,fuel,t.anombre,t.znombre,t.codconcesion,t.cnombre,codpnombre,nprov,nmuni,cpost,trCanalesAg,trSubCanalesAg,renting,canales,desgsubcanal,marca,modelo,seg from #temp22,
            (   select distinct anombre,znombre,cnombre,codconcesion,splitC=case when codconcesion=''0301A'' then 0.056 
                                                                                 when codconcesion=''03185'' then 0.061
                                                                                 when codconcesion=''03611'' then 0.234
                                                                                 when codconcesion=''03634'' then 0.172
                                                                                 when codconcesion=''03648'' then 0.168
                                                                                 when codconcesion=''03651'' then 0.06
                                                                                 when codconcesion=''03664'' and nprov=''Salamanca'' then 0.142
                                                                                 when codconcesion=''03664'' and nprov=''Zamora'' then 0.07
                                                                                 when codconcesion=''03816'' then 0.037
                                                                             end
                from #tempT where codconcesion in (''0301A'',''03185'',''03611'',''03634'',''03648'',''03651'',''03664'',''03664'',''03816'')
            ) t
            drop table #temp22
                        ');
INSERT INTO dbo.Valvivia_sql_PRISMA (Orden, Sql_string) VALUES (24, '--24.- Mercado Renting Castilla La Mancha
            --Mercado Renting Castilla La Mancha -->sumar todo el renting BMW de las 5 provincias y repartirlo según PS (sin renting) de cada una
            select * into #temp23 from #temp where marca=''BMW'' and desgsubcanal in (''Renting'')  and codconcesion in (''30035'',''03332'',''03173'',''03156'',''0300M'')                
            delete                from #temp where marca=''BMW'' and desgsubcanal in (''Renting'')  and codconcesion in (''30035'',''03332'',''03173'',''03156'',''0300M'') 

            insert into #temp
            select [Marca Modelo BT],bastidor,pricarid,t.splitC*mmes as mmes,fecha,fuel,t.anombre,t.znombre,t.codconcesion,t.cnombre,codpnombre,nprov,nmuni,cpost,trCanalesAg,trSubCanalesAg,renting,canales,desgsubcanal,marca,modelo,seg from #temp23,
            (   select distinct anombre,znombre,cnombre,codconcesion,splitC=case when codconcesion=''30035'' then 0.225 
                                                                                 when codconcesion=''03332'' then 0.186
                                                                                 when codconcesion=''03173'' then 0.121
                                                                                 when codconcesion=''03156'' then 0.157
                                                                                 when codconcesion=''0300M'' then 0.311
                                                                             end
                from #tempT where codconcesion in (''30035'',''03332'',''03173'',''03156'',''0300M'')
            ) t
            drop table #temp23
            
          ');
INSERT INTO dbo.Valvivia_sql_PRISMA (Orden, Sql_string) VALUES (25, '--25.- Mercado Madrid 
            --Mercado Madrid -->repartimos Madrid                            
            select * into #temp25 from #temp where codconcesion in (''0300X'',''03109'',''0310T'',''0311P'',''0311Q'')
               
            delete                from #temp where codconcesion in (''0300X'',''03109'',''0310T'',''0311P'',''0311Q'')
            insert into #temp
            select [Marca Modelo BT],bastidor,pricarid,sum(t.splitC*mmes) as mmes,fecha,fuel,t.anombre,t.znombre,t.codconcesion,t.cnombre,codpnombre,nprov,nmuni,cpost,trCanalesAg,trSubCanalesAg,renting,canales,desgsubcanal,marca,modelo,seg from #temp25,
            (   select distinct anombre,znombre,cnombre,codconcesion,splitC=case when codconcesion=''0300X'' then 0.191
                                                                                 when codconcesion=''03109'' then 0.398
                                                                                 when codconcesion=''0310T'' then 0.092
                                                                                 when codconcesion=''0311P'' then 0.082
                                                                                 when codconcesion=''0311Q'' then 0.237
                                                                             end
                from #tempT where codconcesion in (''0300X'',''03109'',''0310T'',''0311P'',''0311Q'')
            ) t
            group by  [Marca Modelo BT],bastidor,pricarid,fecha,fuel,t.anombre,t.znombre,t.codconcesion,t.cnombre,codpnombre,nprov,nmuni,cpost,trCanalesAg,trSubCanalesAg,renting,canales,desgsubcanal,marca,modelo,seg
            drop table #temp25');
INSERT INTO dbo.Valvivia_sql_PRISMA (Orden, Sql_string) VALUES (26, '--26.- Quitamos las matrículas de empresa de los Cps Montejaque (29360) y Riogordo (29180) de Safamotor(codconcesion 03905)
            --Quitamos las matrículas de empresa de los Cps Montejaque (29360) y Riogordo (29180) de Safamotor(codconcesion 03905)    
            delete from #temp where canales=''Empresas'' and nmuni in (''Montejaque'',''Riogordo'') and cpost in (29360,29180) and codconcesion=''03905''');
INSERT INTO dbo.Valvivia_sql_PRISMA (Orden, Sql_string) VALUES (27, '--27.- Mercado Mogal 0323L a Medea 0323U
            --Mercado Mogal 0323L a Medea 0323U
            select * into #temp27 from #temp where codconcesion=''0323L''
            delete                from #temp where codconcesion=''0323L''
            insert into #temp
            select [Marca Modelo BT],bastidor,pricarid,t.splitC*mmes as mmes,fecha,fuel,t.anombre,t.znombre,t.codconcesion,t.cnombre,codpnombre,nprov,nmuni,cpost,trCanalesAg,trSubCanalesAg,renting,canales,desgsubcanal,marca,modelo,seg from #temp27,
            (   select distinct anombre,znombre,cnombre,codconcesion,splitC=1
                from #tempT where codconcesion in (''0323U'')
            ) t
            drop table #temp27 ');
INSERT INTO dbo.Valvivia_sql_PRISMA (Orden, Sql_string) VALUES (28, 'select * into #tempF from #temp drop table #temp');
-- the provinces of each autonomous community (step 23 of the statements above)
CREATE TABLE dbo.ComunidadesAutonomas_Global (NProv nvarchar(100) NULL, NComunidad nvarchar(100) NULL);

-- driving routes between postcodes, in minutes (ZENVORIO coverage and network simulation)
CREATE TABLE dbo.RUTAS_CP (CP_START int NULL, CP_END int NULL, LATITUD_START float NULL, LONGITUD_START float NULL,
    LATITUD_END float NULL, LONGITUD_END float NULL, TIEMPO float NULL);
