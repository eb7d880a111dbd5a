-- Schema of the Instalador database (T-SQL), loaded by the SQL Server stand-in (stubs/SqlServer) at start.
-- Tables and columns as the program's queries read and write them.

-- versions and files of each product (Instalador VersionesDAO, FicherosDAO)
CREATE TABLE dbo.VERSIONES (
    APP nvarchar(100) NOT NULL PRIMARY KEY,
    VERSION nvarchar(50) NULL,
    VERSION_MINIMA nvarchar(50) NULL
);

CREATE TABLE dbo.Ficheros (
    Producto nvarchar(100) NOT NULL,
    PathServidor nvarchar(500) NULL,
    Fichero nvarchar(260) NULL,
    PathDestino nvarchar(500) NULL,
    Obligatorio bit NULL,
    HashMD5 nvarchar(64) NULL,
    Version nvarchar(50) NULL
);

