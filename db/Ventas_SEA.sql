-- Schema of the Ventas_SEA database (T-SQL), loaded by the SQL Server stand-in (stubs/SqlServer) at start.
-- A brand's sales database Ventas_<CodMarca> (UserInfo.bbddVentas / nombreBbDd); SEA is the brand of 012's
-- development start (ObjetoDeInicioParaDesarrollo). Tables and columns as the program's queries read and write them.

-- the brand's sales period (002 frmPass_new, 012 InicioDll.GetDateUser)
CREATE TABLE dbo.Marcas (MARCA nvarchar(100) NULL, FECHADESDE datetime NULL, FECHAHASTA datetime NULL, ULTIMAACTUALIZACION datetime NULL);

-- the network simulation's working tables (012 frmSeleccionRedSimulacion), by user
CREATE TABLE dbo.[Asignacion_Ventas] (
    [fecha] datetime NULL,
    [fecha_venta] datetime NULL,
    [mmes] int NULL
);

CREATE TABLE dbo.[Cobertura] (
    [ID_USUARIO] nvarchar(255) NULL
);

CREATE TABLE dbo.[CP_Ventas_potencial] (
    [ID_USUARIO] nvarchar(255) NULL
);

CREATE TABLE dbo.[CP_Ventas_potencial_cuotas] (
    [ID_USUARIO] nvarchar(255) NULL
);

CREATE TABLE dbo.[DistanciaPV_Tramos] (
    [ID_USUARIO] nvarchar(255) NULL,
    [CODPOS] nvarchar(255) NULL,
    [tiempo] nvarchar(255) NULL,
    [seleccion] bit NULL
);

CREATE TABLE dbo.[EficienciaPV] (
    [ID_USUARIO] nvarchar(255) NULL,
    [clase] nvarchar(255) NULL,
    [CP_CONCE] nvarchar(255) NULL,
    [Seleccion] bit NULL
);

CREATE TABLE dbo.[EficienciaRed] (
    [ID_USUARIO] nvarchar(255) NULL,
    [MS] nvarchar(255) NULL,
    [marca] nvarchar(255) NULL,
    [Seleccion] bit NULL
);

CREATE TABLE dbo.[PotencialCp] (
    [CODPOS] nvarchar(255) NULL
);

CREATE TABLE dbo.[puntosventa_Redes_dr_tmp] (
    [ID_USUARIO] nvarchar(255) NULL,
    [IDZONA] int NULL,
    [IDCONCESION] int NULL,
    [IDPV] int NULL,
    [cp] int NULL
);

CREATE TABLE dbo.[PV_Simulacion] (
    [ID_USUARIO] nvarchar(255) NULL,
    [codpos] nvarchar(255) NULL
);

CREATE TABLE dbo.[PV_Ventas_potencial] (
    [ID_USUARIO] nvarchar(255) NULL,
    [CP_CONCE] nvarchar(255) NULL,
    [VtasPropias] float NULL,
    [PotTotales] float NULL,
    [Seleccion] bit NULL
);

CREATE TABLE dbo.[PV_Ventas_potencial_cuotas] (
    [ID_USUARIO] nvarchar(255) NULL,
    [CP_CONCE] nvarchar(255) NULL,
    [VtasPropias] float NULL,
    [PotTotales] float NULL,
    [Seleccion] bit NULL
);

CREATE TABLE dbo.[TasasGeotipos] (
    [ID_USUARIO] nvarchar(255) NULL
);

CREATE TABLE dbo.[Ventas_Por_Clase_PV] (
    [ID_USUARIO] nvarchar(255) NULL
);
