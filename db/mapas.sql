-- Schema of the mapas database (T-SQL), loaded by the SQL Server stand-in (stubs/SqlServer) at start.
-- Tables and columns as the program's queries read and write them.

-- further tables, with the columns the queries name

CREATE TABLE dbo.[Cps_all] (
    [geom] geometry NULL,
    [COD_POSTAL] int NULL
);

CREATE TABLE dbo.[MatrizDistancias_7] (
    [Localidad_O] nvarchar(255) NULL,
    [CodPostal_O] nvarchar(255) NULL,
    [Localidad_D] nvarchar(255) NULL,
    [CodPostal_D] nvarchar(255) NULL,
    [Tiempo_S] float NULL
);

CREATE TABLE dbo.[Provincias_all] (
    [geom] geometry NULL,
    [CODPROV] nvarchar(255) NULL
);
