-- Schema of the GEO_REDES database (T-SQL), loaded by the SQL Server stand-in (stubs/SqlServer) at start.
-- Tables and columns as the program's queries read and write them.

-- further tables, with the columns the queries name

CREATE TABLE dbo.[REDES] (
    [MARCA] nvarchar(255) NULL,
    [PRODUCT] nvarchar(255) NULL,
    [NOMBRE_INS] nvarchar(255) NULL,
    [TIPO] nvarchar(255) NULL,
    [NOMBRE_INS_PPAL] nvarchar(255) NULL,
    [PROVINCIA] nvarchar(255) NULL,
    [MUNICIPIO] nvarchar(255) NULL,
    [CP] nvarchar(5) NULL,
    [DIRECCION] nvarchar(255) NULL,
    [LATITUD] float NULL,
    [LONGITUD] float NULL,
    [VN] nvarchar(255) NULL,
    [VO] nvarchar(255) NULL,
    [PV] nvarchar(255) NULL
);

-- each brand's dealers and agents by province (ZENVORIO frmSeleccionRedSimulacion: MS/NS "con Agentes")
CREATE TABLE dbo.[REDES_AGENTES] (
    [MARCA] nvarchar(255) NULL, [Producto] nvarchar(255) NULL, [IDProvincia] int NULL, [Concesiones_Num] int NULL, [Agentes_Num] int NULL
);
