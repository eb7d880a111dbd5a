-- Schema of the Ventas_SEA database (T-SQL), loaded by the SQL Server stand-in (stubs/SqlServer) at start.
-- A brand's sales database Ventas_<CodMarca> (UserInfo.bbddVentas / nombreBbDd); SEA is the brand of ZENVORIO's
-- development start (ObjetoDeInicioParaDesarrollo). Tables and columns as the program's queries read and write them;
-- the working tables in the order of the INSERT ... SELECT that fills them.

-- the brand's sales period (SIMMIX frmPass_new, ZENVORIO InicioDll.GetDateUser)
CREATE TABLE dbo.Marcas (MARCA nvarchar(100) NULL, FECHADESDE datetime NULL, FECHAHASTA datetime NULL, ULTIMAACTUALIZACION datetime NULL);

-- each sale, with the territory's and the selling dealer's zone and concession (ZENVORIO frmGridResumenConcesiones,
-- frmSeleccionRedSimulacion)
CREATE TABLE dbo.[Asignacion_Ventas] (
    [fecha] datetime NULL,
    [fecha_venta] datetime NULL,
    [mmes] int NULL,
    [CP_VENTA] int NULL,
    [GEOT] nvarchar(50) NULL,
    [canal] nvarchar(100) NULL,
    [ID_ZONA_TERRIT] nvarchar(50) NULL,
    [ZONA_TERRIT] nvarchar(255) NULL,
    [ID_CONCES_TERRIT] nvarchar(50) NULL,
    [CONCES_TERRIT] nvarchar(255) NULL,
    [ID_ZONA_VENTA] nvarchar(50) NULL,
    [ID_CONCES_VENTA_COMP] nvarchar(50) NULL,
    [CONCES_VENTA] nvarchar(255) NULL,
    -- the invasions' sales cubes (ZENVORIO PopulateRecordsetVentas: Pump In / Pump Out) read these too
    [region_territ] nvarchar(255) NULL, [conc_territ] nvarchar(255) NULL, [pricarid] nvarchar(255) NULL, [bastidor] nvarchar(50) NULL,
    [region_venta] nvarchar(255) NULL, [zona_venta] nvarchar(255) NULL, [conc_venta] nvarchar(255) NULL, [propio] int NULL,
    [id_prov_venta] int NULL, [prov_venta] nvarchar(255) NULL, [nmuni_venta] nvarchar(255) NULL, [mmesa] int NULL
);

-- the network simulation's working tables (ZENVORIO frmSeleccionRedSimulacion), by user
CREATE TABLE dbo.[Cobertura] (
    [ID_USUARIO] nvarchar(255) NULL, [seleccion] nvarchar(50) NULL, [Marca] nvarchar(255) NULL, [Radio] int NULL,
    [Población] float NULL, [por] float NULL, [mmes] float NULL, [porMercado] float NULL
);

CREATE TABLE dbo.[CP_Ventas_potencial] (
    [ID_USUARIO] nvarchar(255) NULL, [tiempo_min] int NULL, [CODPOS] int NULL, [VtasPropias] float NULL, [PotTotales] float NULL
);

-- the reference market's purchase rate by geotype, that calcularTasasTerrAnalisis compares with the selection's
CREATE TABLE dbo.[TasaCompraNacional] (
    [descripcion_nivel3] nvarchar(255) NULL, [ventas] float NULL, [poblacion] float NULL, [tasacompra] float NULL
);

CREATE TABLE dbo.[CP_Ventas_potencial_cuotas] (
    [ID_USUARIO] nvarchar(255) NULL, [tiempo_min] int NULL, [nmuni] nvarchar(255) NULL, [CODPOS] int NULL, [VtasPropias] float NULL,
    [PotTotales] float NULL
);

CREATE TABLE dbo.[DistanciaPV_Tramos] (
    [ID_USUARIO] nvarchar(255) NULL, [seleccion] nvarchar(50) NULL, [CODPOS] nvarchar(255) NULL, [CP_CONCE] nvarchar(255) NULL,
    [tiempo] int NULL
);

CREATE TABLE dbo.[EficienciaPV] (
    [ID_USUARIO] nvarchar(255) NULL, [Seleccion] nvarchar(50) NULL, [CP_CONCE] nvarchar(255) NULL, [clase] int NULL
);

CREATE TABLE dbo.[EficienciaRed] (
    [ID_USUARIO] nvarchar(255) NULL, [Seleccion] nvarchar(50) NULL, [marca] nvarchar(255) NULL, [MS] float NULL, [NS] float NULL,
    [eficiencia] float NULL
);

CREATE TABLE dbo.[PotencialCp] (
    [CODPOS] nvarchar(255) NULL
);

-- the user's sales points (ID_USUARIO, then puntosventa_Redes_7's columns)
CREATE TABLE dbo.[puntosventa_Redes_dr_tmp] (
    ID_USUARIO nvarchar(255) NULL, ID_RED int NULL, EMPRESA nvarchar(100) NULL, IDZONA int NULL, IDCONCESION int NULL, IDPV int NULL,
    NOMBRE nvarchar(255) NULL, DIRECCION nvarchar(255) NULL, MUNICIPIO nvarchar(255) NULL, CP nvarchar(10) NULL, PROVINCIA nvarchar(100) NULL,
    TLFNO nvarchar(50) NULL, FAX nvarchar(50) NULL, EMAIL nvarchar(255) NULL, CONTACTO nvarchar(255) NULL,
    LONGITUD float NULL, LATITUD float NULL, CODPV nvarchar(50) NULL, IDARMA int NULL
);

CREATE TABLE dbo.[PV_Simulacion] (
    [ID_USUARIO] nvarchar(255) NULL, [codpos] nvarchar(6) NULL, [cp_venta] int NULL, [potencial] float NULL
);

CREATE TABLE dbo.[PV_Ventas_potencial] (
    [ID_USUARIO] nvarchar(255) NULL, [Seleccion] nvarchar(50) NULL, [tiempo_min] int NULL, [CP_CONCE] nvarchar(255) NULL,
    [CODPOS] nvarchar(255) NULL, [VtasPropias] float NULL, [PotTotales] float NULL
);

CREATE TABLE dbo.[PV_Ventas_potencial_cuotas] (
    [ID_USUARIO] nvarchar(255) NULL, [Seleccion] nvarchar(50) NULL, [tiempo_min] int NULL, [idzona] int NULL, [idconcesion] int NULL,
    [idpv] int NULL, [CP_CONCE] nvarchar(10) NULL, [nmuni] nvarchar(255) NULL, [CODPOS] int NULL, [VtasPropias] float NULL, [PotTotales] float NULL
);

CREATE TABLE dbo.[TasasGeotipos] (
    [ID_USUARIO] nvarchar(255) NULL, [Geotipo] nvarchar(255) NULL, [Ventas Mdo. Ref.] float NULL, [Ventas Selec.] float NULL,
    [Pob. Mdo. Ref.] float NULL, [Pob.Selec.] float NULL, [Tasa Mdo. Ref.] float NULL, [Tasa Selec.] float NULL, [Diferencia] float NULL
);

CREATE TABLE dbo.[Ventas_Por_Clase_PV] (
    [ID_USUARIO] nvarchar(255) NULL, [seleccion] nvarchar(50) NULL, [Distancia] int NULL, [Eficiencia] float NULL, [clase] int NULL
);
GO

-- the user's own point of sale (puntosventa_Redes_dr_tmp) nearest to a postal code by driving time (RUTAS_CP from the
-- point of sale's postal code to it, in minutes): its postal code, and that time; NULL when no route reaches it
-- (ZENVORIO frmSeleccionRedSimulacion, the network's efficiency by travel time)
CREATE FUNCTION dbo.Cppuntoventamascercano (@IdUsuario nvarchar(255), @cp int)
RETURNS nvarchar(10)
AS
BEGIN
    RETURN (SELECT TOP 1 pv.CP
            FROM   dbo.puntosventa_Redes_dr_tmp pv, administracionOnline.dbo.RUTAS_CP r
            WHERE  pv.ID_USUARIO = @IdUsuario
                   AND RIGHT('00000' + CONVERT(VARCHAR(5), r.CP_START), 5) = RIGHT('00000' + CONVERT(VARCHAR(5), pv.CP), 5)
                   AND r.CP_END = @cp
            ORDER  BY r.TIEMPO)
END
GO

CREATE FUNCTION dbo.Tiempopuntoventamascercano (@IdUsuario nvarchar(255), @cp int)
RETURNS float
AS
BEGIN
    RETURN (SELECT TOP 1 r.TIEMPO
            FROM   dbo.puntosventa_Redes_dr_tmp pv, administracionOnline.dbo.RUTAS_CP r
            WHERE  pv.ID_USUARIO = @IdUsuario
                   AND RIGHT('00000' + CONVERT(VARCHAR(5), r.CP_START), 5) = RIGHT('00000' + CONVERT(VARCHAR(5), pv.CP), 5)
                   AND r.CP_END = @cp
            ORDER  BY r.TIEMPO)
END
GO
