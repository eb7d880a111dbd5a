-- Schema of the DALROVAN database (T-SQL), loaded by the SQL Server stand-in (stubs/SqlServer) at start.
-- Tables and columns as the program's queries read and write them.

-- fleet (parque) filter lists and the fleet itself (DalroVan Filtros_Simmix_DAO, Parque_DAO)
CREATE TABLE dbo.Filtros_Simmix (
    Filtro nvarchar(50) NOT NULL,
    Items nvarchar(255) NULL
);

CREATE TABLE dbo.PARQUE (
    PRV int NULL,
    PROVINCIA nvarchar(100) NULL,
    CPOST nvarchar(10) NULL,
    AAPRQ int NULL,
    MODELO nvarchar(100) NULL,
    FUELTY nvarchar(50) NULL,
    CANPRQ nvarchar(50) NULL,
    TRF nvarchar(1) NULL,
    COUSAD nvarchar(1) NULL
);

-- further tables, with the columns the queries name

CREATE TABLE dbo.[PARQUE_FINAL] (
    [PARQUE] float NULL,
    [prv] nvarchar(255) NULL,
    [nmun] nvarchar(255) NULL,
    [cpost] int NULL,
    [AAPRQ] nvarchar(255) NULL
);
