-- Schema of the WEB database (T-SQL), loaded by the SQL Server stand-in (stubs/SqlServer) at start.
-- Tables and columns as the program's queries read and write them.

-- further tables, with the columns the queries name

CREATE TABLE dbo.[Cubos] (
    [Catalog] nvarchar(255) NULL,
    [IdCubo] nvarchar(255) NULL
);
