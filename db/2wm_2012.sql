-- Schema of the 2wm_2012 database (T-SQL), loaded by the SQL Server stand-in (stubs/SqlServer) at start.
-- Tables and columns as the program's queries use them.

-- 009 marcasColores_DAO: the brands of the two-wheel product, read with galvalia_2012's for the default colours.
CREATE TABLE dbo.datos (PRICARID nvarchar(255) NULL, marca nvarchar(255) NULL, MODELO nvarchar(255) NULL);
