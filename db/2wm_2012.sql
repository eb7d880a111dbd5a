-- Schema of the 2wm_2012 database (T-SQL), loaded by the SQL Server stand-in (stubs/SqlServer) at start.
-- Tables and columns as the program's queries use them.

-- AdministracionOnLine marcasColores_DAO: the brands of the two-wheel product, read with galvalia_2012's for the default colours.
CREATE TABLE dbo.datos (PRICARID nvarchar(255) NULL, marca nvarchar(255) NULL, MODELO nvarchar(255) NULL);

-- WM RedesDAO through the 2WM routes (WebApi/Rutas.vb): the company's saved networks, and their dealerships' and
-- points of sale's pins and features.
CREATE TABLE dbo.Redes_7 (ID_RED int IDENTITY(1,1) NOT NULL PRIMARY KEY, EMPRESA nvarchar(100) NULL, NOMBRE nvarchar(255) NULL, VISIBLE bit NULL, ES_OFICIAL bit NULL);
CREATE TABLE dbo.Concesion_Redes_7 (ID_RED int NULL, IDARMA int NULL, IDZONA int NULL, IDCONCESION int NULL, NOMBRE nvarchar(255) NULL, PROVINCIA nvarchar(100) NULL, LONGITUD float NULL, LATITUD float NULL);
CREATE TABLE dbo.PuntosVenta_Redes_7 (ID_RED int NULL, IDARMA int NULL, IDZONA int NULL, IDCONCESION int NULL, IDPV int NULL, NOMBRE nvarchar(255) NULL, PROVINCIA nvarchar(100) NULL, LONGITUD float NULL, LATITUD float NULL);
CREATE TABLE dbo.ConcesionAdicionales_Redes_7 (ID_RED int NULL, IDARMA int NULL, IDZONA int NULL, IDCONCESION int NULL, NUM_CAMPO int NULL, NUM_SUBCAMPO int NULL, VALOR nvarchar(255) NULL);
CREATE TABLE dbo.PuntosVentaAdicionales_Redes_7 (ID_RED int NULL, IDARMA int NULL, IDZONA int NULL, IDCONCESION int NULL, IDPV int NULL, NUM_CAMPO int NULL, NUM_SUBCAMPO int NULL, VALOR nvarchar(255) NULL);
