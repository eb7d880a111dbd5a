Imports System.Data.SqlClient
Imports AdministracionOnLine
Imports System.Text

''' <summary>
''' Builds SQL text for registration maps and runs it through getDataTable.
''' </summary>
Public Class UsrDatosMapaMatriculacionesDAO
    Inherits PELRAVEL_Base.SqlBase

#Region "Constantes Sql"
    ''' <summary>
    ''' Copies the palettes of the 'UserBase' row to the new user. With no such row nothing is
    ''' inserted and no error is raised. With several such rows, several rows are inserted.
    ''' </summary>
    Private Const INSERTPALETASUSUARIO = " INSERT INTO administracionOnline.dbo.GIS_usrPaletas 
 (IdUser, 
  Password, 
  Paleta_1, 
  Paleta_2, 
  Paleta_3, 
  Paleta_Custom) 
 SELECT @IdUser, 
        @Password, 
        Paleta_1, 
        Paleta_2, 
        Paleta_3, 
        Paleta_Custom 
 FROM   administracionOnline.dbo.GIS_usrPaletas 
 WHERE  iduser = 'UserBase'  "
    ''' <summary>
    ''' Requires both IdUser and Password to match. Otherwise the result is empty.
    ''' </summary>
    Private Const PALETASUSUARIO = " USE administraciononline 
 SELECT Paleta_1, 
        Paleta_2, 
 Paleta_3, 
        Paleta_Custom 
 FROM   GIS_usrPaletas 
 WHERE  iduser = @IdUser 
        AND password = @Password  "
    ''' <summary>
    ''' Returns each brand of one dataset once, in brand order. IDUNICO is the only filter, so
    ''' brands from every market, segment and province of that dataset are listed.
    ''' </summary>
    Private Const MARCAS = "SELECT DISTINCT 
       Marca 
FROM administracionOnline.dbo.usrDatosMapas udm 
WHERE udm.IDUNICO = @IdUnico 
order by udm.marca "
    Private Const MARCASCOMPETIDORAS = "SELECT DISTINCT 
       Marca 
FROM administracionOnline.dbo.USRMARCASCOMPETENCIAONLINE udm 
WHERE udm.IdUser = @IdUser 
order by udm.marca "
    ''' <summary>
    ''' Counts the distinct brands in the dataset that have no MarcasColores row for the IdUser
    ''' taken from IdUnico. 0 means every brand has a colour.
    ''' </summary>
    Private Const COMPROBACIONCOLORES = "SELECT COUNT(*) AS nReg 
FROM 
( 
    SELECT DISTINCT 
           udm.Marca, 
           mc.Marca AS MarcaColores 
    FROM administracionOnline.dbo.usrDatosMapas udm 
         LEFT JOIN administracionOnline.dbo.MarcasColores mc ON udm.MARCA = mc.Marca 
              AND LEFT(RIGHT(RIGHT(IdUnico, LEN(IdUnico)-CHARINDEX('-', IdUnico, 0)), LEN(RIGHT(IdUnico, LEN(IdUnico)-CHARINDEX('-', IdUnico, 0)))-CHARINDEX('-', RIGHT(IdUnico, LEN(IdUnico)-CHARINDEX('-', IdUnico, 0)), 0)), CHARINDEX('-', RIGHT(RIGHT(IdUnico, LEN(IdUnico)-CHARINDEX('-', IdUnico, 0)), LEN(RIGHT(IdUnico, LEN(IdUnico)-CHARINDEX('-', IdUnico, 0)))-CHARINDEX('-', RIGHT(IdUnico, LEN(IdUnico)-CHARINDEX('-', IdUnico, 0)), 0)), 0)-1) = mc.IdUser 
    WHERE udm.IDUNICO = @IdUnico 
          AND mc.Marca IS NULL ) m"
    ''' <summary>
    ''' The colour join's long LEFT/RIGHT/CHARINDEX expression takes the text between the second and
    ''' third hyphens of IdUnico and matches it to MarcasColores.IdUser. For 'A-B-C-D' it yields
    ''' 'C'. With fewer than three hyphens LEFT gets a length of -1 and SQL Server raises an error.
    ''' The same expression is in every colour join in this class. MS is a brand's share of its
    ''' province total, so 60 and 40 give 0.6 and 0.4. Ranking 1 is the largest brand, and
    ''' ROW_NUMBER breaks ties arbitrarily. Brands with no colour row come back with NULL Red, Green
    ''' and Blue.
    ''' </summary>
    Private Const CUOTAPROVINCIAL = "SELECT sm.NPROV AS Provincia,        sm.Red,        sm.Green,        sm.Blue,        Marca,        Mat,        Mat * 1.0 / SUM(mat) OVER(PARTITION BY sm.NPROV) AS MS,        ROW_NUMBER() OVER(PARTITION BY sm.NPROV ORDER BY mat DESC) AS Ranking FROM (     SELECT m.NPROV,            m.MARCA,            c.Red,            c.Green,            c.Blue,            SUM(MATRICUL) AS Mat     FROM [administracionOnline].[dbo].[usrDatosMapas] m          LEFT JOIN [administracionOnline].[dbo].[MarcasColores] c ON m.MARCA = c.Marca               AND LEFT(RIGHT(RIGHT(IdUnico, LEN(IdUnico)-CHARINDEX('-', IdUnico, 0)), LEN(RIGHT(IdUnico, LEN(IdUnico)-CHARINDEX('-', IdUnico, 0)))-CHARINDEX('-', RIGHT(IdUnico, LEN(IdUnico)-CHARINDEX('-', IdUnico, 0)), 0)), CHARINDEX('-', RIGHT(RIGHT(IdUnico, LEN(IdUnico)-CHARINDEX('-', IdUnico, 0)), LEN(RIGHT(IdUnico, LEN(IdUnico)-CHARINDEX('-', IdUnico, 0)))-CHARINDEX('-', RIGHT(IdUnico, LEN(IdUnico)-CHARINDEX('-', IdUnico, 0)), 0)), 0)-1) = c.IdUser     WHERE m.IDUNICO = @IdUnico     GROUP BY m.nprov,              m.MARCA,              c.Red,              c.Green,              c.Blue ) sm ORDER BY provincia,          mat DESC "
    ''' <summary>
    ''' #terr has one row per dealership, province, municipality and postal code, with SPLIT summed.
    ''' Registrations are joined to it by province name, municipality and postal code. Rows with no
    ''' match are dropped. MATRICUL * split / 100 apportions a postal code, so 50 registrations with
    ''' split 40 give 20.0 to that dealership. A code shared by several dealerships feeds each of
    ''' them. SELECT INTO fails if the temp table already exists on the connection, so the final
    ''' DROP is needed before this batch can run again on that connection.
    ''' </summary>
    Private Const CUOTACONCESION = "
            SELECT r.IDARMA,
                   r.IDZONA,
                   c.NOMBRE AS CONCESION,
                   p.PROVINCIA,
                   r.IDPROV,
                   NMUNI,
                   CPOST,
                   SUM(SPLIT) AS split
            INTO #terr
            FROM [galvalia_2012].dbo.Red_Redes_7 r,
                 administracionOnline.dbo.ProvinciasDefaultOnline p,
                 [galvalia_2012].dbo.Concesion_Redes_7 c
            WHERE r.ID_RED = @IDRED
                  AND r.ID_RED = c.ID_RED
                  AND r.IDARMA = c.IDARMA
                  AND r.IDZONA = c.IDZONA
                  AND r.IDCONCESION = c.IDCONCESION
                  AND r.IDPROV = p.IdProv
            GROUP BY r.IDARMA,
                     r.IDZONA,
                     c.NOMBRE,
                     p.PROVINCIA,
                     r.IDPROV,
                     NMUNI,
                     CPOST

            SELECT [PRODUCTO],
                   [IDUNICO],
                   [MERCADO],
                   [SEG],
                   [SUBSEG],
                   [MARCA],
                   t.CONCESION,
                   m.[NMUNI],
                   m.[CPOST],
                   SUM(([MATRICUL] * split * 1.0) / 100.0) AS MATRICUL
            INTO #datosMapas
            FROM [administracionOnline].[dbo].[usrDatosMapas] m,
                 #terr t
            WHERE IDUNICO = @IdUnico
                  AND m.NPROV = t.PROVINCIA
                  AND m.NMUNI = t.NMUNI
                  AND m.CPOST = t.CPOST
            GROUP BY [PRODUCTO],
                     [IDUNICO],
                     [MERCADO],
                     [SEG],
                     [SUBSEG],
                     [MARCA],
                     t.CONCESION,
                     m.[NMUNI],
                     m.[CPOST]

            SELECT sm.Concesion AS Concesion,
                   sm.Red,
                   sm.Green,
                   sm.Blue,
                   Marca,
                   Mat,
                   Mat * 1.0 / SUM(mat) OVER(PARTITION BY sm.Concesion) AS MS,
                   ROW_NUMBER() OVER(PARTITION BY sm.Concesion ORDER BY mat DESC) AS Ranking
            FROM
            (
                SELECT m.Concesion,
                       m.MARCA,
                       c.Red,
                       c.Green,
                       c.Blue,
                       SUM(MATRICUL) AS Mat
                FROM #datosMapas m
                     LEFT JOIN [administracionOnline].[dbo].[MarcasColores] c ON m.MARCA = c.Marca
                                                                                 AND LEFT(RIGHT(RIGHT(IdUnico, LEN(IdUnico)-CHARINDEX('-', IdUnico, 0)), LEN(RIGHT(IdUnico, LEN(IdUnico)-CHARINDEX('-', IdUnico, 0)))-CHARINDEX('-', RIGHT(IdUnico, LEN(IdUnico)-CHARINDEX('-', IdUnico, 0)), 0)), CHARINDEX('-', RIGHT(RIGHT(IdUnico, LEN(IdUnico)-CHARINDEX('-', IdUnico, 0)), LEN(RIGHT(IdUnico, LEN(IdUnico)-CHARINDEX('-', IdUnico, 0)))-CHARINDEX('-', RIGHT(IdUnico, LEN(IdUnico)-CHARINDEX('-', IdUnico, 0)), 0)), 0)-1) = c.IdUser
                WHERE m.IDUNICO = @IdUnico
                GROUP BY m.Concesion,
                         m.MARCA,
                         c.Red,
                         c.Green,
                         c.Blue
            ) sm
            ORDER BY Concesion,
                     mat DESC

            DROP TABLE #datosMapas, #terr"
    ''' <summary>
    ''' Same steps as CUOTACONCESION at sales-point level. #terr also joins on IDPV.
    ''' </summary>
    Private Const CUOTAPUNTOVENTA = "
            SELECT r.IDARMA,
                   r.IDZONA,
                   c.NOMBRE AS PV,
                   p.PROVINCIA,
                   r.IDPROV,
                   NMUNI,
                   CPOST,
                   SUM(SPLIT) AS split
            INTO #terr
            FROM [galvalia_2012].dbo.Red_Redes_7 r,
                 administracionOnline.dbo.ProvinciasDefaultOnline p,
                 [galvalia_2012].dbo.puntosventa_Redes_7 c
            WHERE r.ID_RED = @IDRED
                  AND r.ID_RED = c.ID_RED
                  AND r.IDARMA = c.IDARMA
                  AND r.IDZONA = c.IDZONA
                  AND r.IDCONCESION = c.IDCONCESION
                  AND r.IDPV = c.IDPV
                  AND r.IDPROV = p.IdProv
            GROUP BY r.IDARMA,
                     r.IDZONA,
                     c.NOMBRE,
                     p.PROVINCIA,
                     r.IDPROV,
                     NMUNI,
                     CPOST

            SELECT [PRODUCTO],
                   [IDUNICO],
                   [MERCADO],
                   [SEG],
                   [SUBSEG],
                   [MARCA],
                   t.PV,
                   m.[NMUNI],
                   m.[CPOST],
                   SUM(([MATRICUL] * split * 1.0) / 100.0) AS MATRICUL
            INTO #datosMapas
            FROM [administracionOnline].[dbo].[usrDatosMapas] m,
                 #terr t
            WHERE IDUNICO = @IdUnico
                  AND m.NPROV = t.PROVINCIA
                  AND m.NMUNI = t.NMUNI
                  AND m.CPOST = t.CPOST
            GROUP BY [PRODUCTO],
                     [IDUNICO],
                     [MERCADO],
                     [SEG],
                     [SUBSEG],
                     [MARCA],
                     t.PV,
                     m.[NMUNI],
                     m.[CPOST]

            SELECT sm.PV AS PV,
                   sm.Red,
                   sm.Green,
                   sm.Blue,
                   Marca,
                   Mat,
                   Mat * 1.0 / SUM(mat) OVER(PARTITION BY sm.PV) AS MS,
                   ROW_NUMBER() OVER(PARTITION BY sm.PV ORDER BY mat DESC) AS Ranking
            FROM
            (
                SELECT m.PV,
                       m.MARCA,
                       c.Red,
                       c.Green,
                       c.Blue,
                       SUM(MATRICUL) AS Mat
                FROM #datosMapas m
                     LEFT JOIN [administracionOnline].[dbo].[MarcasColores] c ON m.MARCA = c.Marca
                                                                                 AND LEFT(RIGHT(RIGHT(IdUnico, LEN(IdUnico)-CHARINDEX('-', IdUnico, 0)), LEN(RIGHT(IdUnico, LEN(IdUnico)-CHARINDEX('-', IdUnico, 0)))-CHARINDEX('-', RIGHT(IdUnico, LEN(IdUnico)-CHARINDEX('-', IdUnico, 0)), 0)), CHARINDEX('-', RIGHT(RIGHT(IdUnico, LEN(IdUnico)-CHARINDEX('-', IdUnico, 0)), LEN(RIGHT(IdUnico, LEN(IdUnico)-CHARINDEX('-', IdUnico, 0)))-CHARINDEX('-', RIGHT(IdUnico, LEN(IdUnico)-CHARINDEX('-', IdUnico, 0)), 0)), 0)-1) = c.IdUser
                WHERE m.IDUNICO = @IdUnico
                GROUP BY m.PV,
                         m.MARCA,
                         c.Red,
                         c.Green,
                         c.Blue
            ) sm
            ORDER BY PV,
                     mat DESC

            DROP TABLE #datosMapas, #terr"
    Private Const TOP1PROVINCIAL = "SELECT * INTO #Ranking FROM (     SELECT *,            ROW_NUMBER() OVER(PARTITION BY t.provincia ORDER BY MS DESC) AS Ranking     FROM     (         SELECT sm.NPROV AS Provincia,                ISNULL(sm.Red, ROUND(254 * (ABS(CAST(NEWID() AS BINARY(6)) % 1000)) / 1000, 0)) AS Red,                ISNULL(sm.Green, ROUND(254 * (ABS(CAST(NEWID() AS BINARY(6)) % 1000)) / 1000, 0)) AS Green,                ISNULL(sm.Blue, ROUND(254 * (ABS(CAST(NEWID() AS BINARY(6)) % 1000)) / 1000, 0)) AS Blue,                Marca,                Mat,                Mat * 1.0 / SUM(mat) OVER(PARTITION BY sm.NPROV) AS MS         FROM         (             SELECT m.NPROV,                    m.MARCA,                    c.Red,                    c.Green,                    c.Blue,                    SUM(MATRICUL) AS Mat             FROM [administracionOnline].[dbo].[usrDatosMapas] m                  LEFT JOIN [administracionOnline].[dbo].[MarcasColores] c ON m.MARCA = c.Marca                       AND LEFT(RIGHT(RIGHT(IdUnico, LEN(IdUnico)-CHARINDEX('-', IdUnico, 0)), LEN(RIGHT(IdUnico, LEN(IdUnico)-CHARINDEX('-', IdUnico, 0)))-CHARINDEX('-', RIGHT(IdUnico, LEN(IdUnico)-CHARINDEX('-', IdUnico, 0)), 0)), CHARINDEX('-', RIGHT(RIGHT(IdUnico, LEN(IdUnico)-CHARINDEX('-', IdUnico, 0)), LEN(RIGHT(IdUnico, LEN(IdUnico)-CHARINDEX('-', IdUnico, 0)))-CHARINDEX('-', RIGHT(IdUnico, LEN(IdUnico)-CHARINDEX('-', IdUnico, 0)), 0)), 0)-1) = c.IdUser             WHERE m.IDUNICO = @IdUnico             GROUP BY m.nprov,                      m.MARCA,                      c.Red,                      c.Green,                      c.Blue         ) sm     ) t     WHERE t.Marca IN(@ListaMarcas) ) tc WHERE tc.Ranking = 1 ORDER BY provincia  SELECT * INTO #CuotaMarca FROM (     SELECT sm.NPROV AS ProvinciaCuota,            Marca AS MarcaCuota,            Mat AS MatCuota,            Mat * 1.0 / SUM(mat) OVER(PARTITION BY sm.NPROV) AS MS_MARCA,            ROW_NUMBER() OVER(PARTITION BY sm.NPROV ORDER BY mat DESC) AS MarcaRanking     FROM     (         SELECT m.NPROV,                m.MARCA,                SUM(MATRICUL) AS Mat         FROM [administracionOnline].[dbo].[usrDatosMapas] m         WHERE m.IDUNICO = @IdUnico         GROUP BY m.nprov,                  m.MARCA     ) sm ) smMarca WHERE smMarca.MarcaCuota = @Marca  SELECT r.Provincia,        p.IdProv,       r.Red,        r.Green,        r.Blue,        r.Marca,        r.Mat,        r.MS,        r.Ranking,        c.MarcaCuota,        c.MatCuota,        c.MS_MARCA,        c.MarcaRanking FROM #Ranking r      LEFT JOIN #CuotaMarca c ON r.Provincia = c.ProvinciaCuota      INNER JOIN [administracionOnline].[dbo].[ProvinciasDefaultOnline] p ON r.Provincia = p.provincia      WHERE p.IdProv <= 52  DROP TABLE #Ranking, #CuotaMarca"
    ''' <summary>
    ''' Same logic as TOP1PROVINCIAL, applied per dealership to the split-weighted #datosMapas.
    ''' There is no province-number filter. All four temp tables are dropped at the end so the batch
    ''' can run again on the same connection.
    ''' </summary>
    Private Const TOP1CONCESION = "
            SELECT r.IDARMA,
                   r.IDZONA,
                   c.NOMBRE AS CONCESION,
                   p.PROVINCIA,
                   r.IDPROV,
                   NMUNI,
                   CPOST,
                   SUM(SPLIT) AS split
            INTO #terr
            FROM [galvalia_2012].dbo.Red_Redes_7 r,
                 administracionOnline.dbo.ProvinciasDefaultOnline p,
                 [galvalia_2012].dbo.Concesion_Redes_7 c
            WHERE r.ID_RED = @IDRED
                  AND r.ID_RED = c.ID_RED
                  AND r.IDARMA = c.IDARMA
                  AND r.IDZONA = c.IDZONA
                  AND r.IDCONCESION = c.IDCONCESION
                  AND r.IDPROV = p.IdProv
            GROUP BY r.IDARMA,
                     r.IDZONA,
                     c.NOMBRE,
                     p.PROVINCIA,
                     r.IDPROV,
                     NMUNI,
                     CPOST

            SELECT [PRODUCTO],
                   [IDUNICO],
                   [MERCADO],
                   [SEG],
                   [SUBSEG],
                   [MARCA],
                   t.CONCESION,
                   m.[NMUNI],
                   m.[CPOST],
                   SUM(([MATRICUL] * split * 1.0) / 100.0) AS MATRICUL
            INTO #datosMapas
            FROM [administracionOnline].[dbo].[usrDatosMapas] m,
                 #terr t
            WHERE IDUNICO = @IdUnico
                  AND m.NPROV = t.PROVINCIA
                  AND m.NMUNI = t.NMUNI
                  AND m.CPOST = t.CPOST
            GROUP BY [PRODUCTO],
                     [IDUNICO],
                     [MERCADO],
                     [SEG],
                     [SUBSEG],
                     [MARCA],
                     t.CONCESION,
                     m.[NMUNI],
                     m.[CPOST]

            SELECT *
            INTO #Ranking
            FROM
            (
                SELECT *,
                       ROW_NUMBER() OVER(PARTITION BY t.Concesion ORDER BY MS DESC) AS Ranking
                FROM
            (
                SELECT sm.CONCESION AS Concesion,
                       ISNULL(sm.Red, ROUND(254 * (ABS(CAST(NEWID() AS BINARY(6)) % 1000)) / 1000, 0)) AS Red,
                       ISNULL(sm.Green, ROUND(254 * (ABS(CAST(NEWID() AS BINARY(6)) % 1000)) / 1000, 0)) AS Green,
                       ISNULL(sm.Blue, ROUND(254 * (ABS(CAST(NEWID() AS BINARY(6)) % 1000)) / 1000, 0)) AS Blue,
                       Marca,
                       Mat,
                       Mat * 1.0 / SUM(mat) OVER(PARTITION BY sm.CONCESION) AS MS
                FROM
            (
                SELECT m.CONCESION,
                       m.MARCA,
                       c.Red,
                       c.Green,
                       c.Blue,
                       SUM(MATRICUL) AS Mat
                FROM #datosMapas m
                     LEFT JOIN [administracionOnline].[dbo].[MarcasColores] c ON m.MARCA = c.Marca
                                                                                 AND LEFT(RIGHT(RIGHT(IdUnico, LEN(IdUnico)-CHARINDEX('-', IdUnico, 0)), LEN(RIGHT(IdUnico, LEN(IdUnico)-CHARINDEX('-', IdUnico, 0)))-CHARINDEX('-', RIGHT(IdUnico, LEN(IdUnico)-CHARINDEX('-', IdUnico, 0)), 0)), CHARINDEX('-', RIGHT(RIGHT(IdUnico, LEN(IdUnico)-CHARINDEX('-', IdUnico, 0)), LEN(RIGHT(IdUnico, LEN(IdUnico)-CHARINDEX('-', IdUnico, 0)))-CHARINDEX('-', RIGHT(IdUnico, LEN(IdUnico)-CHARINDEX('-', IdUnico, 0)), 0)), 0)-1) = c.IdUser
                WHERE m.IDUNICO = @IdUnico
                GROUP BY m.CONCESION,
                         m.MARCA,
                         c.Red,
                         c.Green,
                         c.Blue
            ) sm
            ) t
                WHERE t.Marca IN(@ListaMarcas)
            ) tc
            WHERE tc.Ranking = 1
            ORDER BY Concesion

            SELECT *
            INTO #CuotaMarca
            FROM
            (
                SELECT sm.Concesion AS ConcesionCuota,
                       Marca AS MarcaCuota,
                       Mat AS MatCuota,
                       Mat * 1.0 / SUM(mat) OVER(PARTITION BY sm.Concesion) AS MS_MARCA,
                       ROW_NUMBER() OVER(PARTITION BY sm.Concesion ORDER BY mat DESC) AS MarcaRanking
                FROM
            (
                SELECT m.Concesion,
                       m.MARCA,
                       SUM(MATRICUL) AS Mat
                FROM #datosMapas m
                WHERE m.IDUNICO = @IdUnico
                GROUP BY m.Concesion,
                         m.MARCA
            ) sm
            ) smMarca
            WHERE smMarca.MarcaCuota = @Marca

            SELECT r.Concesion,
                   r.Red,
                   r.Green,
                   r.Blue,
                   r.Marca,
                   r.Mat,
                   r.MS,
                   r.Ranking,
                   c.MarcaCuota,
                   c.MatCuota,
                   c.MS_MARCA,
                   c.MarcaRanking
            FROM #Ranking r
                 LEFT JOIN #CuotaMarca c ON r.Concesion = c.ConcesionCuota

            DROP TABLE #Ranking, #CuotaMarca,#datosMapas,#terr"
    ''' <summary>
    ''' Same steps as TOP1CONCESION at sales-point level.
    ''' </summary>
    Private Const TOP1PUNTOVENTA = "
            SELECT r.IDARMA,
                   r.IDZONA,
                   c.NOMBRE AS PV,
                   p.PROVINCIA,
                   r.IDPROV,
                   NMUNI,
                   CPOST,
                   SUM(SPLIT) AS split
            INTO #terr
            FROM [galvalia_2012].dbo.Red_Redes_7 r,
                 administracionOnline.dbo.ProvinciasDefaultOnline p,
                 [galvalia_2012].dbo.puntosventa_Redes_7 c
            WHERE r.ID_RED = @IDRED
                  AND r.ID_RED = c.ID_RED
                  AND r.IDARMA = c.IDARMA
                  AND r.IDZONA = c.IDZONA
                  AND r.IDCONCESION = c.IDCONCESION
                  AND r.IDPV = c.IDPV
                  AND r.IDPROV = p.IdProv
            GROUP BY r.IDARMA,
                     r.IDZONA,
                     c.NOMBRE,
                     p.PROVINCIA,
                     r.IDPROV,
                     NMUNI,
                     CPOST

            SELECT [PRODUCTO],
                   [IDUNICO],
                   [MERCADO],
                   [SEG],
                   [SUBSEG],
                   [MARCA],
                   t.PV,
                   m.[NMUNI],
                   m.[CPOST],
                   SUM(([MATRICUL] * split * 1.0) / 100.0) AS MATRICUL
            INTO #datosMapas
            FROM [administracionOnline].[dbo].[usrDatosMapas] m,
                 #terr t
            WHERE IDUNICO = @IdUnico
                  AND m.NPROV = t.PROVINCIA
                  AND m.NMUNI = t.NMUNI
                  AND m.CPOST = t.CPOST
            GROUP BY [PRODUCTO],
                     [IDUNICO],
                     [MERCADO],
                     [SEG],
                     [SUBSEG],
                     [MARCA],
                     t.PV,
                     m.[NMUNI],
                     m.[CPOST]

            SELECT *
            INTO #Ranking
            FROM
            (
                SELECT *,
                       ROW_NUMBER() OVER(PARTITION BY t.PV ORDER BY MS DESC) AS Ranking
                FROM
            (
                SELECT sm.PV AS PV,
                       ISNULL(sm.Red, ROUND(254 * (ABS(CAST(NEWID() AS BINARY(6)) % 1000)) / 1000, 0)) AS Red,
                       ISNULL(sm.Green, ROUND(254 * (ABS(CAST(NEWID() AS BINARY(6)) % 1000)) / 1000, 0)) AS Green,
                       ISNULL(sm.Blue, ROUND(254 * (ABS(CAST(NEWID() AS BINARY(6)) % 1000)) / 1000, 0)) AS Blue,
                       Marca,
                       Mat,
                       Mat * 1.0 / SUM(mat) OVER(PARTITION BY sm.PV) AS MS
                FROM
            (
                SELECT m.PV,
                       m.MARCA,
                       c.Red,
                       c.Green,
                       c.Blue,
                       SUM(MATRICUL) AS Mat
                FROM #datosMapas m
                     LEFT JOIN [administracionOnline].[dbo].[MarcasColores] c ON m.MARCA = c.Marca
                                                                                 AND LEFT(RIGHT(RIGHT(IdUnico, LEN(IdUnico)-CHARINDEX('-', IdUnico, 0)), LEN(RIGHT(IdUnico, LEN(IdUnico)-CHARINDEX('-', IdUnico, 0)))-CHARINDEX('-', RIGHT(IdUnico, LEN(IdUnico)-CHARINDEX('-', IdUnico, 0)), 0)), CHARINDEX('-', RIGHT(RIGHT(IdUnico, LEN(IdUnico)-CHARINDEX('-', IdUnico, 0)), LEN(RIGHT(IdUnico, LEN(IdUnico)-CHARINDEX('-', IdUnico, 0)))-CHARINDEX('-', RIGHT(IdUnico, LEN(IdUnico)-CHARINDEX('-', IdUnico, 0)), 0)), 0)-1) = c.IdUser
                WHERE m.IDUNICO =  @IdUnico
                GROUP BY m.PV,
                         m.MARCA,
                         c.Red,
                         c.Green,
                         c.Blue
            ) sm
            ) t
                WHERE t.Marca IN(@ListaMarcas)
            ) tc
            WHERE tc.Ranking = 1
            ORDER BY PV

            SELECT *
            INTO #CuotaMarca
            FROM
            (
                SELECT sm.PV AS PVCuota,
                       Marca AS MarcaCuota,
                       Mat AS MatCuota,
                       Mat * 1.0 / SUM(mat) OVER(PARTITION BY sm.PV) AS MS_MARCA,
                       ROW_NUMBER() OVER(PARTITION BY sm.PV ORDER BY mat DESC) AS MarcaRanking
                FROM
            (
                SELECT m.PV,
                       m.MARCA,
                       SUM(MATRICUL) AS Mat
                FROM #datosMapas m
                WHERE m.IDUNICO = @IdUnico
                GROUP BY m.PV,
                         m.MARCA
            ) sm
            ) smMarca
            WHERE smMarca.MarcaCuota = @Marca

            SELECT r.PV,
                   r.Red,
                   r.Green,
                   r.Blue,
                   r.Marca,
                   r.Mat,
                   r.MS,
                   r.Ranking,
                   c.MarcaCuota,
                   c.MatCuota,
                   c.MS_MARCA,
                   c.MarcaRanking
            FROM #Ranking r
                 LEFT JOIN #CuotaMarca c ON r.PV = c.PVCuota

            DROP TABLE #Ranking, #CuotaMarca,#datosMapas, #terr"
    Private Const MARCASLEYENDA = "SELECT * INTO #Ranking FROM (     SELECT *,            ROW_NUMBER() OVER(PARTITION BY t.provincia ORDER BY MS DESC) AS Ranking     FROM     (         SELECT sm.NPROV AS Provincia,                ISNULL(sm.Red, ROUND(254 * (ABS(CAST(NEWID() AS BINARY(6)) % 1000)) / 1000, 0)) AS Red,                ISNULL(sm.Green, ROUND(254 * (ABS(CAST(NEWID() AS BINARY(6)) % 1000)) / 1000, 0)) AS Green,                ISNULL(sm.Blue, ROUND(254 * (ABS(CAST(NEWID() AS BINARY(6)) % 1000)) / 1000, 0)) AS Blue,                Marca,                Mat,                Mat * 1.0 / SUM(mat) OVER(PARTITION BY sm.NPROV) AS MS         FROM         (             SELECT m.NPROV,                    m.MARCA,                    c.Red,                    c.Green,                    c.Blue,                    SUM(MATRICUL) AS Mat             FROM [administracionOnline].[dbo].[usrDatosMapas] m                  LEFT JOIN [administracionOnline].[dbo].[MarcasColores] c ON m.MARCA = c.Marca                       AND LEFT(RIGHT(RIGHT(IdUnico, LEN(IdUnico)-CHARINDEX('-', IdUnico, 0)), LEN(RIGHT(IdUnico, LEN(IdUnico)-CHARINDEX('-', IdUnico, 0)))-CHARINDEX('-', RIGHT(IdUnico, LEN(IdUnico)-CHARINDEX('-', IdUnico, 0)), 0)), CHARINDEX('-', RIGHT(RIGHT(IdUnico, LEN(IdUnico)-CHARINDEX('-', IdUnico, 0)), LEN(RIGHT(IdUnico, LEN(IdUnico)-CHARINDEX('-', IdUnico, 0)))-CHARINDEX('-', RIGHT(IdUnico, LEN(IdUnico)-CHARINDEX('-', IdUnico, 0)), 0)), 0)-1) = c.IdUser             WHERE m.IDUNICO = @IdUnico             GROUP BY m.nprov,                      m.MARCA,                      c.Red,                      c.Green,                      c.Blue         ) sm     ) t     WHERE t.Marca IN(@ListaMarcas) ) tc WHERE tc.Ranking = 1 ORDER BY provincia  SELECT * INTO #CuotaMarca FROM (     SELECT sm.NPROV AS ProvinciaCuota,            Marca AS MarcaCuota,            Mat AS MatCuota,            Mat * 1.0 / SUM(mat) OVER(PARTITION BY sm.NPROV) AS MS_MARCA,            ROW_NUMBER() OVER(PARTITION BY sm.NPROV ORDER BY mat DESC) AS MarcaRanking     FROM     (         SELECT m.NPROV,                m.MARCA,                SUM(MATRICUL) AS Mat         FROM [administracionOnline].[dbo].[usrDatosMapas] m         WHERE m.IDUNICO = @IdUnico         GROUP BY m.nprov,                  m.MARCA     ) sm ) smMarca WHERE smMarca.MarcaCuota = @Marca  SELECT DISTINCT Marca INTO #MarcasEnElMapa FROM #Ranking r      LEFT JOIN #CuotaMarca c ON r.Provincia = c.ProvinciaCuota  SELECT * FROM (     SELECT Marca,            Mat,            Mat * 1.0 / SUM(mat) OVER() AS MS,                ISNULL(sm.Red, ROUND(254 * (ABS(CAST(NEWID() AS BINARY(6)) % 1000)) / 1000, 0)) AS Red,                ISNULL(sm.Green, ROUND(254 * (ABS(CAST(NEWID() AS BINARY(6)) % 1000)) / 1000, 0)) AS Green,                ISNULL(sm.Blue, ROUND(254 * (ABS(CAST(NEWID() AS BINARY(6)) % 1000)) / 1000, 0)) AS Blue     FROM     (         SELECT m.MARCA,                SUM(MATRICUL) AS Mat,                c.Red,                c.Green,                c.Blue         FROM [administracionOnline].[dbo].[usrDatosMapas] m              LEFT JOIN [administracionOnline].[dbo].[MarcasColores] c ON m.MARCA = c.Marca                   AND LEFT(RIGHT(RIGHT(IdUnico, LEN(IdUnico)-CHARINDEX('-', IdUnico, 0)), LEN(RIGHT(IdUnico, LEN(IdUnico)-CHARINDEX('-', IdUnico, 0)))-CHARINDEX('-', RIGHT(IdUnico, LEN(IdUnico)-CHARINDEX('-', IdUnico, 0)), 0)), CHARINDEX('-', RIGHT(RIGHT(IdUnico, LEN(IdUnico)-CHARINDEX('-', IdUnico, 0)), LEN(RIGHT(IdUnico, LEN(IdUnico)-CHARINDEX('-', IdUnico, 0)))-CHARINDEX('-', RIGHT(IdUnico, LEN(IdUnico)-CHARINDEX('-', IdUnico, 0)), 0)), 0)-1) = c.IdUser         WHERE m.IDUNICO = @IdUnico         GROUP BY m.MARCA,                  c.Red,                  c.Green,                  c.Blue     ) sm ) ms, #MarcasEnElMapa mm WHERE ms.Marca" & vbTab & "= mm.Marca AND" & vbTab & "   ms.Marca IN(@ListaMarcas) ORDER BY mat ASC  DROP" & vbTab & "TABLE #CuotaMarca,#MarcasEnElMapa,#Ranking"
    Private Const CUOTA = "CREATE TABLE #TablaCuota(NPROV nvarchar(50), 
NMUNI nvarchar(50),
CPOST nvarchar(5),
Marca nvarchar(50),
Mat smallint,
MS float,
Ranking smallint) 
INSERT INTO #TablaCuota
Select sm.NPROV, sm.NMUNI, sm.CPOST, marca, Mat,
Mat * 1.0 / SUM(mat) OVER(PARTITION BY sm.NPROV, sm.NMUNI, sm.CPOST) AS MS,
ROW_NUMBER() OVER(PARTITION BY sm.NPROV, sm.NMUNI, sm.CPOST ORDER BY mat DESC) AS Ranking 
FROM 
(
" & vbTab & "Select m.NPROV, 
" & vbTab & "Case When @Municipios = 1 Then m.NMUNI Else '' End As NMUNI,
" & vbTab & "Case When @CodigosPostales = 1 Then m.CPOST Else '' END AS CPOST,
m.MARCA, SUM(MATRICUL) As Mat 
" & vbTab & "FROM [administracionOnline].[dbo].[usrDatosMapas] m
" & vbTab & "WHERE m.IDUNICO = @IdUnico
" & vbTab & "GROUP BY m.NPROV,
" & vbTab & vbTab & vbTab & " Case WHEN @Municipios = 1 THEN m.NMUNI ELSE '' END,
" & vbTab & vbTab & vbTab & " Case WHEN @CodigosPostales = 1 THEN m.CPOST ELSE '' END,
" & vbTab & vbTab & vbTab & " m.MARCA) sm ORDER BY mat DESC 
Declare @SQLQuery NVARCHAR(MAX) = 'SELECT NPROV, ' + 
" & vbTab & "Case WHEN @Municipios = 1 THEN 'NMUNI, ' ELSE '' END + 
" & vbTab & "Case WHEN @CodigosPostales = 1 THEN 'CPOST, ' ELSE '' END + 
" & vbTab & "'Marca, Mat, MS, Ranking FROM #TablaCuota; DROP TABLE #TablaCuota'
 EXECUTE sp_executesql @SQLQuery"
    Private Const MAPAZONAS_REDES = "SELECT IdZona, NOMBRE, Etiqueta, Valor, geom, Color = (select hex from administracionOnline.dbo.getcolor(row)) FROM (SELECT RIGHT('000'+CAST(g.IdRed AS VARCHAR(3)),3)+'-'+
RIGHT('000'+CAST(g.IdArMa AS VARCHAR(3)),3)+'-'+
RIGHT('000'+CAST(g.IdZona AS VARCHAR(3)),3) as IdZona,
z.Nombre, LEFT(z.Nombre, 50) AS Etiqueta, CONVERT(real, 0) as Valor, g.geom.ToString() as geom, 
row = ROW_NUMBER() OVER (ORDER BY (SELECT 1)) 
FROM [@BBDD].[dbo].[Geom_Zona_Redes_7] g 
INNER JOIN [@BBDD].[dbo].[Zona_Redes_7] z ON g.IdRed = z.ID_RED And g.IdZona = z.IDZONA 
WHERE g.IdRed=@IdRed And g.IdArma @IN_ARMA And g.IdZona @IN_ZONA ) AS MapasZonas"
    Private Const MAPAZONAS = "SELECT IdZona, NOMBRE, Etiqueta, Valor, geom, Color = (select hex from administracionOnline.dbo.getcolor(row)) FROM (SELECT RIGHT('000'+CAST(g.IdRed AS VARCHAR(3)),3)+'-'+
RIGHT('000'+CAST(g.IdArMa AS VARCHAR(3)),3)+'-'+
RIGHT('000'+CAST(g.IdZona AS VARCHAR(3)),3) as IdZona,
z.Nombre, LEFT(z.Nombre, 50) AS Etiqueta, CONVERT(real, 0) as Valor, g.geom.ToString() as geom, 
row = ROW_NUMBER() OVER (ORDER BY (SELECT 1)) 
FROM [@BBDD].[dbo].[Geom_Zona_7] g 
INNER JOIN [@BBDD].[dbo].[Zona_7] z ON g.IDUNICO = z.IDUNICO And g.IdZona = z.IDZONA 
WHERE g.IDUNICO=@IDUNICO And g.IdArma @IN_ARMA And g.IdZona @IN_ZONA ) AS MapasZonas"
    Private Const MAPACONCESIONES_REDES = "SELECT IdConcesion, NOMBRE, Etiqueta, Valor, geom, Color = (select hex from administracionOnline.dbo.getcolor(row)) FROM (SELECT RIGHT('000'+CAST(g.IdArma AS VARCHAR(3)),3)+'-'+RIGHT('000'+CAST(g.IdZona AS VARCHAR(3)),3)+'-'+RIGHT('00000'+CAST(g.IdConcesion AS VARCHAR(5)),5) as IdConcesion,c.Nombre, LEFT(c.Nombre,50) as Etiqueta, CONVERT(real, 0) AS Valor, g.geom.ToString() as geom,row = ROW_NUMBER() OVER (ORDER BY (SELECT 1)) 
FROM [@BBDD].[dbo].[Geom_Concesion_Redes_7] g 
INNER JOIN [@BBDD].[dbo].[Concesion_Redes_7] c ON g.IdRed  = c.ID_RED And g.IdZona = c.IDZONA And g.IdConcesion = c.IDCONCESION 
WHERE g.IdRed=@IdRed And g.IdArma @IN_ARMA And g.IdZona @IN_ZONA And g.IdConcesion @IN_CONCESION) As MapasConcesiones"
    Private Const MAPACONCESIONES = "SELECT IdConcesion, NOMBRE, Etiqueta, Valor, geom, Color = (select hex from administracionOnline.dbo.getcolor(row)) FROM (SELECT RIGHT('000'+CAST(g.IdArma AS VARCHAR(3)),3)+'-'+RIGHT('000'+CAST(g.IdZona AS VARCHAR(3)),3)+'-'+RIGHT('00000'+CAST(g.IdConcesion AS VARCHAR(5)),5) as IdConcesion,c.Nombre, LEFT(c.Nombre,50) as Etiqueta, CONVERT(real, 0) AS Valor, g.geom.ToString() as geom,row = ROW_NUMBER() OVER (ORDER BY (SELECT 1)) 
FROM [@BBDD].[dbo].[Geom_Concesion_7] g 
INNER JOIN [@BBDD].[dbo].[Concesion_7] c On g.IDUNICO  = c.IDUNICO And g.IdZona = c.IDZONA And g.IdConcesion = c.IDCONCESION 
WHERE g.IDUNICO=@IDUNICO And g.IdArma @IN_ARMA And g.IdZona @IN_ZONA And g.IdConcesion @IN_CONCESION) As MapaConcesiones"
    Private Const MAPAPUNTOSDEVENTA_REDES = "Select IdPuntoVenta, Nombre, Etiqueta, Valor, Geom, Color = (Select hex from administracionOnline.dbo.getcolor(row)) FROM (Select RIGHT('000'+CAST(g.IdArma AS VARCHAR(3)),3)+'-'+RIGHT('000'+CAST(g.IdZona AS VARCHAR(3)),3)+'-'+RIGHT('00000'+CAST(g.IdConcesion AS VARCHAR(5)),5)+'-'+RIGHT('000000'+CAST(g.IdPuntoVenta AS VARCHAR(6)),6) as IdPuntoVenta,p.Nombre, LEFT(p.Nombre,50) AS Etiqueta, CONVERT(real, 0) AS Valor, g.geom.ToString() as geom,row = ROW_NUMBER() OVER (ORDER BY (SELECT 1)) 
FROM [@BBDD].[dbo].[Geom_PuntoVenta_Redes_7] g 
INNER JOIN [@BBDD].[dbo].[PuntosVenta_Redes_7] p ON g.IdRed = p.ID_RED And g.IdZona = p.IDZONA And g.IdConcesion = p.IDCONCESION And g.IdPuntoVenta = p.IDPV 
WHERE g.IdRed=@IdRed And g.IdArma @IN_ARMA And g.IdZona @IN_ZONA And g.IdConcesion @IN_CONCESION And g.IdPuntoVenta @IN_PUNTODEVENTA) AS MapasPuntosDeVenta"
    Private Const MAPAPUNTOSDEVENTA = "SELECT IdPuntoVenta, Nombre, Etiqueta, Valor, Geom, Color = (select hex from administracionOnline.dbo.getcolor(row)) FROM (SELECT RIGHT('000'+CAST(g.IdArma AS VARCHAR(3)),3)+'-'+RIGHT('000'+CAST(g.IdZona AS VARCHAR(3)),3)+'-'+RIGHT('00000'+CAST(g.IdConcesion AS VARCHAR(5)),5)+'-'+RIGHT('000000'+CAST(g.IdPuntoVenta AS VARCHAR(6)),6) as IdPuntoVenta,p.Nombre, LEFT(p.Nombre,50) AS Etiqueta, CONVERT(real, 0) AS Valor, g.geom.ToString() as geom,row = ROW_NUMBER() OVER (ORDER BY (SELECT 1)) 
FROM [@BBDD].[dbo].[Geom_PuntoVenta_7] g 
INNER JOIN [@BBDD].[dbo].[PuntosVenta_7] p ON g.IDUNICO = p.IDUNICO And g.IdZona = p.IDZONA And g.IdConcesion = p.IDCONCESION And g.IdPuntoVenta = p.IDPV 
WHERE g.IDUNICO=@IDUNICO And g.IdArma @IN_ARMA And g.IdZona @IN_ZONA And g.IdConcesion @IN_CONCESION And g.IdPuntoVenta @IN_PUNTODEVENTA) AS MapasPuntosDeVenta"
    Private Const MAPAREGIONES_REDES = "SELECT IdRegion, NOMBRE, Etiqueta, Valor, Geom, Color = (select hex from administracionOnline.dbo.getcolor(row)) FROM (SELECT gr.IdRegion, rr.Nombre, LEFT(rr.Nombre,50) as Etiqueta, CONVERT(real, 0) as Valor, gr.geom.ToString() As geom, 
row = ROW_NUMBER() OVER (ORDER BY (SELECT 1)) 
FROM [@BBDD].dbo.geom_region_Redes_7 gr,
     [@BBDD].dbo.Region_Redes_7 rr 
WHERE gr.IdRed = rr.ID_RED 
      And gr.IdRegion = rr.IDREGION 
      And gr.IdRed=@IdRed
      And gr.IdRegion @IN_REGION) AS MapasRegiones"
    Private Const MAPAREGIONES = "SELECT IdRegion, NOMBRE, Etiqueta, Valor, Geom, Color = (select hex from administracionOnline.dbo.getcolor(row)) FROM (SELECT gr.IdRegion, rr.Nombre, LEFT(rr.Nombre,50) as Etiqueta, CONVERT(real, 0) as Valor, gr.geom.ToString() As geom, 
row = ROW_NUMBER() OVER (ORDER BY (SELECT 1)) 
FROM [@BBDD].dbo.geom_region_7 gr,
     [@BBDD].dbo.Region_7 rr 
WHERE gr.IDUNICO = rr.IDUNICO 
      And gr.IdRegion = rr.IDREGION 
      And gr.IDUNICO=@IDUNICO
      And gr.IdRegion @IN_REGION ) AS MapasRegiones"
    Private Const MAPA_AREA_MANAGER_REDES = "SELECT IdArma, NOMBRE, Etiqueta, Valor, Geom, Color = (select hex from administracionOnline.dbo.getcolor(row)) FROM (SELECT gam.IdArma, am.Nombre, LEFT(am.Nombre,50) as Etiqueta, CONVERT(real, 0) as Valor, gam.geom.ToString() As geom, 
row = ROW_NUMBER() OVER (ORDER BY (SELECT 1)) 
FROM [@BBDD].dbo.geom_Arma_Redes_7 gam,
     [@BBDD].dbo.Arma_Redes_7 am 
WHERE gam.IdRed = am.ID_RED 
      And gam.IdArma=am.IDARMA 
      And gam.IdRed=@IdRed
      And gam.IdArma @IN_AREA_MANAGER ) AS MapasAreasManager"
    ''' <summary>
    ''' Dataset version of MAPA_AREA_MANAGER_REDES, matching Geom_ArMa_7 and ArMa_7 on IDUNICO and
    ''' IdArma.
    ''' </summary>
    Private Const MAPA_AREA_MANAGER = "SELECT IdArma, NOMBRE, Etiqueta, Valor, Geom, Color = (select hex from administracionOnline.dbo.getcolor(row)) FROM (SELECT gam.IdArma, am.Nombre, LEFT(am.Nombre,50) as Etiqueta, CONVERT(real, 0) as Valor, gam.geom.ToString() As geom, 
row = ROW_NUMBER() OVER (ORDER BY (SELECT 1)) 
FROM [@BBDD].dbo.Geom_ArMa_7 gam,
     [@BBDD].dbo.ArMa_7 am 
WHERE gam.IDUNICO = am.IDUNICO 
      And gam.IdArma = am.IDARMA 
      And gam.IDUNICO=@IDUNICO
      And gam.IdArma @IN_AREA_MANAGER ) AS MapasAreasManager"
    Private Const MAPACCPP = "Select gc.COD_POSTAL, LEFT(gc.COD_POSTAL,50) As Etiqueta, CONVERT(real, 0) As Valor, gc.geom.ToString() As geom 
FROM mapas.dbo.Cps_all gc
WHERE gc.COD_POSTAL @In "

    ''' <summary>
    ''' A NULL parameter means no filter on that column. Rows where the column itself is NULL are
    ''' still excluded, because NULL = NULL is not true.
    ''' </summary>
    Private Const CODIGOSPOSTALES = "Select DISTINCT 
       CPOST 
FROM administracionOnline.dbo.usrDatosMapas udm 
WHERE udm.IDUNICO = @IdUnico 
 And udm.MERCADO = ISNULL(@NombreMercado, udm.MERCADO) 
 And udm.SEG     = ISNULL(@NombreSegmento, udm.SEG) 
 And udm.SUBSEG  = ISNULL(@NombreSubSegmento, udm.SUBSEG) 
 And udm.MARCA   = ISNULL(@NombreMarca, udm.MARCA) 
 And udm.NPROV   = ISNULL(@NombreProvincia, udm.NPROV) 
 And udm.NMUNI   = ISNULL(@NombreMunicipio, udm.NMUNI) 
 order by udm.CPOST "
#End Region
#Region "Constantes"
    ''' <summary>
    ''' Compared exactly with DetalleMapa. A new level needs a case in addSQLSelectMatr,
    ''' addSQLWhereMatr, addSQLGroupByMatr and addSQLCuota.
    ''' </summary>
    Private Const TIPO_CP As String = "Cod. Postales"
    Private Const TIPO_PR As String = "Provincias"
    ''' <summary>
    ''' Regiones, Zonas, Concesiones and Ptos. de Venta take their id and name from #region (alias
    ''' r). Cod. Postales and Provincias take them from territorio (alias t) on the builder path.
    ''' </summary>
    Private Const TIPO_RE As String = "Regiones"
    Private Const TIPO_ZO As String = "Zonas"
    Private Const TIPO_CO As String = "Concesiones"
    ''' <summary>
    ''' Sales points are the finest level. Their id text is built from four parts, and the name
    ''' comes from r.pnombre.
    ''' </summary>
    Private Const TIPO_PV As String = "Ptos. de Venta"
#End Region
    'constantes de definiciones
    Private Const OTRAS_CARACTERISTICAS_CONCESIONES As String = " SELECT [EMPRESA],        RIGHT('0000'+CAST([NUM_CAMPO] AS VARCHAR(4)), 4)+RIGHT('0000'+CAST([NUM_SUBCAMPO] AS VARCHAR(4)), 4) AS NUM_ID,        [NUM_CAMPO],        [DEF_CAMPO],        [NUM_SUBCAMPO],        [DEF_SUBCAMPO],        [tipo],        [TIPO_ADICIONAL] INTO #cpv FROM administracionOnline.dbo.usrDefConcesionesEmpresa_7 WHERE tipo = 'CHECKGROUP'       AND (EMPRESA = 'TODAS'            OR EMPRESA = @Empresa)  SELECT DISTINCT        NUM_CAMPO,        DEF_CAMPO FROM #cpv ORDER BY 1  SELECT NUM_ID,        DEF_SUBCAMPO FROM #cpv WHERE NUM_CAMPO = 1 ORDER BY NUM_ID  SELECT NUM_ID,        DEF_SUBCAMPO FROM #cpv WHERE NUM_CAMPO = 2 ORDER BY NUM_ID  DROP TABLE #cpv"
    ''' <summary>
    ''' Like the concessions constant above, this returns three result sets: the distinct fields,
    ''' then the subfields of field 1, then those of field 2. Rows for 'TODAS' apply to every
    ''' company. NUM_ID joins two 4-digit pads, so field 2 and subfield 15 give '00020015', and text
    ''' order equals numeric order.
    ''' </summary>
    Private Const OTRAS_CARACTERISTICAS_PUNTOVENTA As String = " SELECT [EMPRESA],        RIGHT('0000'+CAST([NUM_CAMPO] AS VARCHAR(4)), 4)+RIGHT('0000'+CAST([NUM_SUBCAMPO] AS VARCHAR(4)), 4) AS NUM_ID,        [NUM_CAMPO],        [DEF_CAMPO],        [NUM_SUBCAMPO],        [DEF_SUBCAMPO],        [tipo],        [TIPO_ADICIONAL] INTO #cpv FROM administracionOnline.dbo.usrDefPuntosVentaEmpresa_7 WHERE tipo = 'CHECKGROUP'       AND (EMPRESA = 'TODAS'            OR EMPRESA = @Empresa)  SELECT DISTINCT        NUM_CAMPO,        DEF_CAMPO FROM #cpv ORDER BY 1  SELECT NUM_ID,        DEF_SUBCAMPO FROM #cpv WHERE NUM_CAMPO = 1 ORDER BY NUM_ID  SELECT NUM_ID,        DEF_SUBCAMPO FROM #cpv WHERE NUM_CAMPO = 2 ORDER BY NUM_ID  DROP TABLE #cpv"


    ''' <summary>
    ''' Removes every row of one dataset.
    ''' </summary>
    Private Const BORRAR_DATOSMAPA_USUARIO As String = "
        DELETE FROM administracionOnline.dbo.usrDatosMapas
        WHERE IDUNICO = @IdUnico"
    ''' <summary>
    ''' 0 means the dataset has no rows.
    ''' </summary>
    Private Const EXISTEN_DATOSMAPA_USUARIO As String = "
        SELECT Count(*) As nReg 
        FROM administracionOnline.dbo.usrDatosMapas
        WHERE IDUNICO = @IdUnico"

    ''' <summary>
    ''' Builds and runs the registrations or share query for the requested map. Matriculaciones by
    ''' postal code or province takes a short path without territory tables, and every other request
    ''' goes through the builders.
    ''' </summary>
    Public Function getDatosMapaMatr(o_Datos As AdministracionOnLine.DatosMapaRequest, o_User As AdministracionOnLine.DatosUserRequest) As DataTable
        ' Every branch below assigns vTbl, so it holds a table whenever no exception escapes.
        Dim vTbl As DataTable
        Try
            Dim _Lock As Object = New Object
            Dim strSQL As String = String.Empty

            ' The builders fill these four only on the builder paths. The short postal-code and
            ' province paths leave them empty.
            Dim sqlSelectSB As New StringBuilder
            Dim sqlFromSB As New StringBuilder
            Dim sqlWhereSB As New StringBuilder
            Dim sqlGroupBySB As New StringBuilder
            SyncLock _Lock
                ' One connection serves the whole request, so temp tables created earlier in a
                ' batch, such as #provincias, are visible to the statements after them. Disposal
                ' at the end of Using closes the connection, and this method issues no commit.
                Using sqlConn As New SqlConnection(PELRAVEL_Base.Constantes_Entorno.o_conexion.ConnectionString)
                    sqlConn.Open()
                    ' sqlTran is handed to every getDataTable call. With a local transaction
                    ' pending on a connection, ADO.NET requires each command on it to carry that
                    ' transaction.
                    Dim sqlTran As SqlTransaction = sqlConn.BeginTransaction
                    ' Matriculaciones splits by detail level. Every other TipoMapa, Cuotas
                    ' included, goes to the Else branch.
                    If o_Datos.TipoMapa = "Matriculaciones" Then

                        ' Matched exactly against the TIPO constants, so a value differing in
                        ' spelling falls to Case Else.
                        Dim detalleMapa As String = o_Datos.DetalleMapa

                        Select Case detalleMapa

                            Case TIPO_CP
                                ' This path reads usrDatosMapas alone, with no territory join and
                                ' no split weighting, so the sum is the raw registrations per
                                ' code: two rows of one code with 10 and 5 give 15. CPOST is
                                ' selected twice, so the result carries the code in two columns.
                                Dim sqlCP As String = "Select Sum(MATRICUL) As MATRICUL, CPOST, CPOST "
                                sqlCP &= "From administracionOnline.dbo.usrDatosMapas d "
                                sqlCP &= "WHERE d.idUnico=@IdUnico "
                                ' sqlWhere adds the datum filter. With an unknown TagDatoMapa it
                                ' adds nothing, and every datum is summed.
                                sqlCP &= sqlWhere(o_User, o_Datos)
                                sqlCP &= "group by d.CPOST"
                                ' DatoMapa is always passed. The SQL only uses it when sqlWhere
                                ' added a filter.
                                vTbl = getDataTable(sqlCP, {"IdUnico", "DatoMapa"}, {If(o_User.IdUnico, String.Empty), If(o_Datos.DatoMapa, String.Empty)}, sqlConn, sqlTran, "Table", False, Nothing)
                                Exit Select
                            Case TIPO_PR
                                Dim sqlPR As String
                                ' #provincias limits the result to provinces listed for this user
                                ' and password. Registrations are matched to it by province name.
                                sqlPR = " SELECT DISTINCT        IDPROV,        PROVINCIA INTO #provincias FROM administracionOnline.dbo.usrProvinciasOnline WHERE IdUser = @IdUser      AND passuser = @PassUser  SELECT SUM(MATRICUL) AS MATRICUL,        IDPROV,        PROVINCIA FROM administracionOnline.dbo.usrDatosMapas d,      #provincias p "
                                ' DISTINCT in #provincias stops a province listed more than once
                                ' for the user from multiplying its registrations in the join.
                                ' Provinces with no matching registrations are absent from the
                                ' result.
                                sqlPR &= "WHERE d.idUnico=@IdUnico "

                                ' Registrations whose NPROV name is not in #provincias are dropped
                                ' by this join.
                                sqlPR &= "AND d.NPROV = p.Provincia "

                                sqlPR &= sqlWhere(o_User, o_Datos)

                                ' The DROP runs after the SUM in the same batch. The SELECT INTO
                                ' returns no rows, so the only result set is the summed one, with
                                ' columns MATRICUL, IDPROV and PROVINCIA.
                                sqlPR &= "GROUP BY IdProv, Provincia  DROP TABLE #provincias"
                                ' Parameter names and values pair by index. Nothing values are
                                ' sent as empty strings.
                                vTbl = getDataTable(sqlPR, {"IdUser", "PassUser", "IdUnico", "DatoMapa"}, {o_User.IdUser, o_User.PassUser, If(o_User.IdUnico, String.Empty), If(o_Datos.DatoMapa, String.Empty)}, sqlConn, sqlTran, "Table", False, Nothing)
                                Exit Select

                            Case Else
                                addSQLSelectMatr(o_Datos, sqlSelectSB, o_User)
                                addSQLFromMatr(sqlFromSB)
                                addSQLWhereMatr(o_Datos, sqlWhereSB, o_User)
                                addSQLGroupByMatr(o_Datos, sqlGroupBySB, o_User)

                                ' SELECT, FROM, WHERE and GROUP BY come from four builders that
                                ' switch on the same TipoMapa, TagDatoMapa and DetalleMapa values.
                                ' Every non-aggregated column one adds must be added by the
                                ' others.
                                strSQL = String.Format("{0} {1} {2} {3}", sqlSelectSB.ToString, sqlFromSB.ToString, sqlWhereSB.ToString, sqlGroupBySB.ToString)

                                If o_Datos.TipoMapa = "Cuotas" Then
                                    Me.addSQLCuota(strSQL, o_Datos, o_User)
                                End If

                                Dim terr As String = ""
                                Dim oRM As RedesManager = RedesManager.Instance()
                                ' The main query reads #region, and terr runs first in the same
                                ' batch. If Database is neither value, terr is empty.
                                If o_User.Database = "galvalia_2012" Then
                                    ' The appended predicate refers to region.IDREGION, so the
                                    ' territory SQL must expose a source named region, and
                                    ' @Regiones must be among the parameters, which Regiones
                                    ' supplies. Both accepted Database values write galvalia_2012
                                    ' into @BaseDatos.
                                    terr = String.Format("{0}  WHERE {1} ", oRM.redesDAO.GET_TERRITORIO_USUARIO.Replace("@BaseDatos", "galvalia_2012"), FiltroRegiones())
                                ElseIf o_User.Database = "2wm_2012" Then
                                    terr = String.Format("{0}  WHERE {1} ", oRM.redesDAO.GET_TERRITORIO_USUARIO.Replace("@BaseDatos", "galvalia_2012"), FiltroRegiones())
                                End If
                                ' Preamble and query run as one batch. With terr empty, #region
                                ' must already exist on this connection, since the FROM list names
                                ' it.
                                Dim cSql As String = String.Format("{0} {1}", terr, strSQL)

                                ' Parameters the SQL does not reference are passed anyway. Names
                                ' and values pair by index.
                                vTbl = getDataTable(cSql, {"IdRed", "IdUser", "PassUser", "Bbdd", "Product", "IdUnico", "DatoMapa", "Regiones"}, {o_User.IdRed, o_User.IdUser, o_User.PassUser, o_User.Database, o_User.Product, If(o_User.IdUnico, String.Empty), If(o_Datos.DatoMapa, String.Empty), If(o_Datos.Regiones, String.Empty)}, sqlConn, sqlTran, "Table", False, Nothing)

                                Exit Select
                        End Select

                    Else
                        ' Same steps as the Case Else branch above. Keep the two in step.
                        addSQLSelectMatr(o_Datos, sqlSelectSB, o_User)
                        addSQLFromMatr(sqlFromSB)
                        addSQLWhereMatr(o_Datos, sqlWhereSB, o_User)
                        addSQLGroupByMatr(o_Datos, sqlGroupBySB, o_User)

                        strSQL = String.Format("{0} {1} {2} {3}", sqlSelectSB.ToString, sqlFromSB.ToString, sqlWhereSB.ToString, sqlGroupBySB.ToString)

                        ' For Cuotas, addSQLCuota replaces strSQL with a query that wraps it, so
                        ' the territory text below is put in front of the wrapped form. Any other
                        ' TipoMapa runs the grouped query as built.
                        If o_Datos.TipoMapa = "Cuotas" Then
                            Me.addSQLCuota(strSQL, o_Datos, o_User)
                        End If

                        Dim terr As String = ""
                        Dim oRM As RedesManager = RedesManager.Instance()
                        If o_User.Database = "galvalia_2012" Then
                            terr = String.Format("{0}  WHERE {1} ", oRM.redesDAO.GET_TERRITORIO_USUARIO.Replace("@BaseDatos", "galvalia_2012"), FiltroRegiones())
                        ElseIf o_User.Database = "2wm_2012" Then
                            terr = String.Format("{0}  WHERE {1} ", oRM.redesDAO.GET_TERRITORIO_USUARIO.Replace("@BaseDatos", "galvalia_2012"), FiltroRegiones())
                        End If
                        Dim cSql As String = String.Format("{0} {1}", terr, strSQL)

                        ' The builder query itself uses @IdUnico and @DatoMapa, and the
                        ' FiltroRegiones predicate in the preamble uses @Regiones.
                        vTbl = getDataTable(cSql, {"IdRed", "IdUser", "PassUser", "Bbdd", "Product", "IdUnico", "DatoMapa", "Regiones"}, {o_User.IdRed, o_User.IdUser, o_User.PassUser, o_User.Database, o_User.Product, If(o_User.IdUnico, String.Empty), If(o_Datos.DatoMapa, String.Empty), If(o_Datos.Regiones, String.Empty)}, sqlConn, sqlTran, "Table", False, Nothing)

                    End If

                End Using
            End SyncLock
        Catch ex As Exception
            ' Throw with no operand rethrows the caught exception with its stack trace intact.
            Throw
        End Try
        Return vTbl

    End Function

    Private Function FiltroRegiones() As String
        ' The list and each id are wrapped in commas so that whole items are matched. @Regiones
        ' '1, 3,12' becomes ',1,3,12,', which finds ',3,' but not ',2,', and '1' never matches
        ' '12'. Spaces, tabs, CR and LF are stripped first. An empty list becomes ',,' and matches
        ' no region.
        Return "CHARINDEX(',' + LTRIM(RTRIM(CAST(region.IDREGION AS NVARCHAR(50)))) + ',', ',' + REPLACE(REPLACE(REPLACE(REPLACE(@Regiones, ' ', ''), CHAR(9), ''), CHAR(13), ''), CHAR(10), '') + ',') > 0"
    End Function

    ''' <summary>
    ''' Used only by the short postal-code and province paths, whose queries alias usrDatosMapas as
    ''' d.
    ''' </summary>
    Private Function sqlWhere(o_user As AdministracionOnLine.DatosUserRequest, o_datos As AdministracionOnLine.DatosMapaRequest) As String
        Try
            ' The result is appended after "WHERE d.idUnico=@IdUnico ", so it needs the leading
            ' AND and the d alias. An unknown tag adds no filter.
            Select Case o_datos.TagDatoMapa
                Case "MERCADO"
                    Return " AND d.Mercado = @DatoMapa "
                Case "SEGMENTO"
                    Return " AND d.SEG = @DatoMapa "
                Case "SUBSEGMENTO"
                    Return " AND d.SUBSEG = @DatoMapa "
                Case "MARCA"
                    Return " AND d.Marca = @DatoMapa "
                Case Else
                    Return ""
            End Select
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Writes the select list in this order: MATRICUL, then the datum column for Cuotas, then the
    ''' detail id and name. addSQLGroupByMatr must list the same non-aggregated columns, and
    ''' addSQLCuota reads them by name.
    ''' </summary>
    Private Sub addSQLSelectMatr(oDatos As AdministracionOnLine.DatosMapaRequest, ByRef sqlSelectSB As StringBuilder, oUser As AdministracionOnLine.DatosUserRequest)
        ' SUM(Matricul * split) weights each row by its split and is rounded to whole
        ' registrations.
        sqlSelectSB.Append("Select Round(CONVERT(FLOAT, SUM(Matricul * split)), 0) AS MATRICUL ")

        ' For Cuotas the datum column is selected and grouped but not filtered, so every value
        ' stays in the share denominator.
        If oDatos.TipoMapa = "Cuotas" Then
            Select Case oDatos.TagDatoMapa
                Case "MERCADO"
                    sqlSelectSB.Append(",Mercado ")
                Case "SEGMENTO"
                    sqlSelectSB.Append(",d.SEG ")
                Case "SUBSEGMENTO"
                    sqlSelectSB.Append(",d.SUBSEG ")
                Case "MARCA"
                    sqlSelectSB.Append(",d.Marca ")
            End Select
        End If


        ' Columns per detail level. Zone ids are 3-3-3 and include IdRed. Concession ids are
        ' 3-3-5. Sales point ids are 3-3-5-6, so IdPV 7 becomes '000007'.
        Select Case oDatos.DetalleMapa
            Case TIPO_CP
                ' cp_terr is the name column for postal codes. addSQLCuota uses CPOST and cp_terr
                ' as its id and name.
                sqlSelectSB.Append(",t.CPOST, t.cp_terr ")

            Case TIPO_PR
                ' Provinces take id and name from territorio, though addSQLWhereMatr still joins r
                ' for this level.
                sqlSelectSB.Append(",t.IDPROV, t.PROVINCIA ")
            Case TIPO_RE
                sqlSelectSB.Append(",r.idregion, r.rnombre ")
            Case TIPO_ZO
                ' IdRed 1, IdArMa 2 and IdZona 30 give '001-002-030'.
                sqlSelectSB.Append(",RIGHT('000'+CAST(r.IdRed AS VARCHAR(3)),3)+'-'+" & _
                                   "RIGHT('000'+CAST(r.IdArMa AS VARCHAR(3)),3)+'-'+" & _
                                   "RIGHT('000'+CAST(r.IdZona AS VARCHAR(3)),3) as IdZona, r.znombre ")
            Case TIPO_CO
                ' IdArma 1, IdZona 2 and IdConcesion 45 give '001-002-00045'. Unlike zones, there
                ' is no IdRed part.
                sqlSelectSB.Append(",RIGHT('000'+CAST(r.IdArma AS VARCHAR(3)),3)+'-'+ " & _
                                   "RIGHT('000'+CAST(r.IdZona AS VARCHAR(3)),3)+'-'+ " & _
                                   "RIGHT('00000'+CAST(r.IdConcesion AS VARCHAR(5)),5) as IdConcesion, r.cnombre ")
            Case TIPO_PV

                ' The IdPV pad puts five zeros inside RIGHT(..., 6), which still yields six
                ' characters for any id of one to six digits. IdPV 12 gives '000012'.
                sqlSelectSB.Append(",RIGHT('000'+CAST(r.IdArma AS VARCHAR(3)),3)+'-'+ " & _
                                   "RIGHT('000'+CAST(r.IdZona AS VARCHAR(3)),3)+'-'+ " & _
                                   "RIGHT('00000'+CAST(r.IdConcesion AS VARCHAR(5)),5)+'-'+ " & _
                                   "RIGHT('00000'+CAST(r.IdPV AS VARCHAR(6)),6) as IdPV, r.pnombre ")
            Case Else
                Exit Select
        End Select
    End Sub

    ''' <summary>
    ''' #region has to exist on the connection when this query runs, and nothing in this method
    ''' creates it. Each item ends with a line break.
    ''' </summary>
    Private Sub addSQLFromMatr(ByRef sqlFromSB As StringBuilder)
        ' Tables are comma-joined. The join conditions are in addSQLWhereMatr.
        sqlFromSB.AppendFormat("FROM [administracionOnline].[dbo].[usrDatosMapas] d, {0}" &
            "administracionOnline.dbo.territorio t, {0}" &
            "#region r {0}", vbCrLf)
    End Sub

    ''' <summary>
    ''' Only the first condition starts with WHERE, and every later one with AND. Conditions after
    ''' the first can be reordered, but the first must keep its WHERE.
    ''' </summary>
    Private Sub addSQLWhereMatr(oDatos As AdministracionOnLine.DatosMapaRequest, ByRef sqlWhereSB As StringBuilder, oUser As AdministracionOnLine.DatosUserRequest)

        ' The FROM list is comma-joined, so these conditions are the join. The same Padleft
        ' transform of d.CPOST must be used against both t and r.
        sqlWhereSB.AppendFormat("WHERE administracionOnline.dbo.Padleft(d.CPOST, 0, 5) = t.CPOST {0}", vbCrLf)
        ' Matching municipality and province as well as code stops a postal code shared by several
        ' municipalities from pairing with every territorio row of that code.
        sqlWhereSB.AppendFormat("AND d.NMUNI = t.NMUNI {0}", vbCrLf)

        sqlWhereSB.AppendFormat("AND d.NPROV = t.PROVINCIA {0}", vbCrLf)

        Select Case oDatos.DetalleMapa
            ' All six TIPO values add the #region join, so r is matched on municipality, code and
            ' province exactly as t is. DetalleMapa must be one of these values, as the other
            ' builders also assume.
            Case TIPO_CP, TIPO_RE, TIPO_ZO, TIPO_CO, TIPO_PR, TIPO_PV
                sqlWhereSB.AppendFormat(" AND d.NMUNI=r.NMUNI {0}", vbCrLf)
                sqlWhereSB.AppendFormat(" AND administracionOnline.dbo.Padleft(d.CPOST, 0, 5) = r.cpost {0}", vbCrLf)
                sqlWhereSB.AppendFormat(" AND d.NPROV = r.nprov {0}", vbCrLf)
            Case Else

        End Select
        sqlWhereSB.Append(" AND IdUnico = @IdUnico")

        ' Only Matriculaciones filters by datum here. For Cuotas the filter comes later, in
        ' addSQLCuota.
        If oDatos.TipoMapa = "Matriculaciones" Then

            ' These filters repeat sqlWhere's, but here they follow the builder query's own WHERE,
            ' and the MERCADO case leaves the column unqualified.
            Select Case oDatos.TagDatoMapa
                Case "MERCADO"
                    sqlWhereSB.Append(" AND Mercado = @DatoMapa")
                Case "SEGMENTO"
                    sqlWhereSB.Append(" AND d.SEG = @DatoMapa")
                Case "SUBSEGMENTO"
                    sqlWhereSB.Append(" AND d.SUBSEG = @DatoMapa")
                Case "MARCA"
                    sqlWhereSB.Append(" AND d.Marca = @DatoMapa")
                Case Else
            End Select

        End If

    End Sub

    ''' <summary>
    ''' Must list each non-aggregated column addSQLSelectMatr emitted for the same TipoMapa,
    ''' TagDatoMapa and DetalleMapa, or SQL Server rejects the select list. Cuotas with MARCA at
    ''' province level gives 'GROUP BY  d.Marca, t.IDPROV, t.PROVINCIA '.
    ''' </summary>
    Private Sub addSQLGroupByMatr(oDatos As AdministracionOnLine.DatosMapaRequest, ByRef sqlGroupBySB As StringBuilder, oUser As AdministracionOnLine.DatosUserRequest)
        sqlGroupBySB.Append("GROUP BY  ")

        ' Mirrors the datum column in addSQLSelectMatr. The trailing comma relies on a detail case
        ' following, so DetalleMapa must be a TIPO value.
        If oDatos.TipoMapa = "Cuotas" Then
            Select Case oDatos.TagDatoMapa
                Case "MERCADO"
                    sqlGroupBySB.Append("Mercado, ")
                Case "SEGMENTO"
                    sqlGroupBySB.Append("d.SEG, ")
                Case "SUBSEGMENTO"
                    sqlGroupBySB.Append("d.SUBSEG, ")
                Case "MARCA"
                    sqlGroupBySB.Append("d.Marca, ")
            End Select
        End If
        ' Every column used in the id expressions of addSQLSelectMatr must be grouped here. Zones
        ' include idred, while concessions and sales points do not.
        Select Case oDatos.DetalleMapa
            Case TIPO_CP
                sqlGroupBySB.Append("t.CPOST, t.cp_terr ")
            Case TIPO_PR
                sqlGroupBySB.Append("t.IDPROV, t.PROVINCIA ")
            Case TIPO_RE
                sqlGroupBySB.Append("r.idregion, r.rnombre ")
            Case TIPO_ZO
                sqlGroupBySB.Append("r.idred, r.idarma, r.idzona, r.znombre ")
            Case TIPO_CO
                sqlGroupBySB.Append("r.idconcesion, r.cnombre, r.idarma, r.idzona")
            Case TIPO_PV
                sqlGroupBySB.Append("r.idarma, r.idzona, r.idconcesion, r.IdPV, r.PNombre ")
            Case Else
        End Select

    End Sub

    ''' <summary>
    ''' Rewrites strSQL in place into three levels. The builder query becomes derived table SM, a
    ''' middle level SM2 adds MS and Ranking per area, and an outer level filters SM2. The outer
    ''' level returns only three columns: MS as a percentage, the detail id and the detail name.
    ''' </summary>
    Private Sub addSQLCuota(ByRef strSQL As String, oDatos As DatosMapaRequest, oUser As DatosUserRequest)

        Dim detalle As String = String.Empty
        Dim detalleDesc As String = String.Empty
        Dim datoMapa As String = String.Empty
        Dim sqlCuotaSB As New System.Text.StringBuilder
        ' These names must match the columns addSQLSelectMatr emits for the same DetalleMapa,
        ' including the IdZona, IdConcesion and IdPV aliases.
        Select Case oDatos.DetalleMapa
            Case TIPO_CP
                detalle = "CPOST"
                detalleDesc = "cp_terr"
            Case TIPO_PR
                detalle = "IdProv"
                detalleDesc = "Provincia"
            Case TIPO_RE
                detalle = "idregion"
                detalleDesc = "rnombre"
            Case TIPO_ZO
                detalle = "IdZona"
                detalleDesc = "ZNombre"
            Case TIPO_CO
                detalle = "IdConcesion"
                detalleDesc = "cnombre"
            Case TIPO_PV
                detalle = "IdPV"
                detalleDesc = "PNombre"
        End Select
        ' datoMapa names the datum column the inner query selected. With an unknown tag it stays
        ' empty, and neither a datum column nor a datum filter is used.
        Select Case oDatos.TagDatoMapa
            Case "MERCADO"
                datoMapa = "Mercado"
            Case "SEGMENTO"
                datoMapa = "SEG"
            Case "SUBSEGMENTO"
                datoMapa = "SUBSEG"
            Case "MARCA"
                datoMapa = "Marca"
        End Select

        ' MS is returned as a percentage with two decimals, so 45 of 180 gives 0.25, returned as
        ' 25.00.
        sqlCuotaSB.AppendFormat("Select MS = ROUND(MS*100,2), {0}, {1} FROM(", detalle, detalleDesc)

        If Not String.IsNullOrEmpty(datoMapa) AndAlso oDatos.DatoMapa <> "TODO" Then
            sqlCuotaSB.AppendFormat("Select {0}, {1}, {2}, Matricul, Matricul * 1.0 / SUM(Matricul) OVER (PARTITION BY {1}) As MS, ", datoMapa, detalle, detalleDesc)
        Else
            ' Without a datum column, the share is partitioned by the description column, not by
            ' the id column used for Ranking.
            sqlCuotaSB.AppendFormat("Select {0}, {1}, Matricul, Matricul * 1.0 / SUM(Matricul) OVER (PARTITION BY {1}) As MS, ", detalle, detalleDesc)
        End If

        ' Ranking restarts for each detail id. Rows with equal Matricul are ordered arbitrarily
        ' between themselves.
        sqlCuotaSB.AppendFormat("ROW_NUMBER() OVER(PARTITION BY {0} ORDER BY Matricul DESC) As Ranking FROM( ", detalle)

        ' The builder output sits inside a derived table, so it must not end with ORDER BY, which
        ' SQL Server rejects there without TOP.
        sqlCuotaSB.Append(strSQL)

        ' SM names the builder query and SM2 the level that holds MS. The WHERE below refers to
        ' SM2 columns.
        sqlCuotaSB.Append(") SM) SM2 ")
        ' The datum filter is applied on SM2, after MS and Ranking exist, so a value keeps its
        ' share and position within its area.
        If Not String.IsNullOrEmpty(datoMapa) AndAlso oDatos.DatoMapa <> "TODO" Then
            sqlCuotaSB.AppendFormat("WHERE SM2.{0} = @DatoMapa ", datoMapa)
        End If
        ' The extra format arguments have no placeholders. Rows are ordered by volume across all
        ' areas.
        sqlCuotaSB.AppendFormat("ORDER BY Matricul DESC", datoMapa, oDatos.DatoMapa)

        ' Callers get the wrapped query through the ByRef strSQL. getDatosMapaMatr then puts the
        ' territory text in front of it.
        strSQL = sqlCuotaSB.ToString

    End Sub

End Class
