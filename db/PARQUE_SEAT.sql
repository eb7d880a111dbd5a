-- Schema of the PARQUE_SEAT database (T-SQL), loaded by the SQL Server stand-in (stubs/SqlServer) at start.
-- A brand's fleet database PARQUE_<MarcaUsuario>; SEAT is the user brand of ZENVORIO's development start.
-- Tables and columns as the program's queries read them.

-- SIMMIX frmPass_new: the newest fleet year, for users with fleet access
CREATE TABLE dbo.PARQUE_FINAL (AAPRQ int NULL);
