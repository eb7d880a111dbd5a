Imports System.Data.SqlClient
Imports PELRAVEL_Base
''' <summary>
''' Reads and writes the map data of the administracionOnline database: user palettes, the brands of
''' a map, brand shares and leaders by province, dealership or sales point, and the shapes drawn for
''' each territory layer. Every public method takes one of the SQL constants above and runs it
''' through the SqlBase helpers getDataTable, getDataSet, getDataRow, ExecuteScalar or
''' executeNonQuery. Most methods bind values as named parameters. The Top1 and legend methods
''' instead paste quoted, escaped values into the text with Replace. The map layer methods hand both
''' the _7 and _Redes_7 templates to the shared MapaBaseRequestManager and then run the text held in
''' sqlQueryScript. The dealership and sales point queries first spread a map's registrations over
''' territories through temporary tables, so each of those constants must run as one batch.
''' </summary>
Public Class UsrDatosMapasDAO
    Inherits SqlBase
#Region "Constantes"
    ''' <summary>
    ''' Copies the palette columns of the row whose iduser is 'UserBase' into a new row for the
    ''' given user and password. With no 'UserBase' row, nothing is inserted and no error is raised;
    ''' with two such rows, the user gets two rows. Tables are named with their database, so the
    ''' statement works whatever the connection's current database is.
    ''' </summary>
    Private Const INSERTPALETASUSUARIO As String = " INSERT INTO administracionOnline.dbo.GIS_usrPaletas 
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
#End Region

    ''' <summary>
    ''' USE switches the connection's database so that the unqualified table name resolves. The row
    ''' must match both user and password; otherwise the result is empty, not an error.
    ''' </summary>
    Private Const PALETASUSUARIO As String = " USE administraciononline 
 SELECT Paleta_1, 
        Paleta_2, 
 Paleta_3, 
        Paleta_Custom 
 FROM   GIS_usrPaletas 
 WHERE  iduser = @IdUser 
        AND password = @Password  "

    ''' <summary>
    ''' Lists each brand of one map once, sorted by name; an unknown IdUnico gives an empty table.
    ''' </summary>
    Private Const MARCAS As String = "SELECT DISTINCT 
       Marca 
FROM administracionOnline.dbo.usrDatosMapas udm 
WHERE udm.IDUNICO = @IdUnico 
order by udm.marca "

    ''' <summary>
    ''' Competitor brands are stored per user, not per map.
    ''' </summary>
    Private Const MARCASCOMPETIDORAS As String = "SELECT DISTINCT 
       Marca 
FROM administracionOnline.dbo.USRMARCASCOMPETENCIAONLINE udm 
WHERE udm.IdUser = @IdUser 
order by udm.marca "

    ''' <summary>
    ''' Counts the distinct map brands that have no MarcasColores row for the map's owner: the LEFT
    ''' JOIN keeps unmatched brands with mc.Marca NULL, and the WHERE keeps only those. The owner is
    ''' cut from IdUnico. The inner RIGHT drops everything up to the first hyphen, the next RIGHT
    ''' drops up to the second, and LEFT keeps what precedes the following hyphen. For 'A-B-C-D'
    ''' that gives 'B-C-D', then 'C-D', then 'C', which is compared with mc.IdUser. Every colour
    ''' join below repeats this expression. IdUnico needs at least three hyphens, or LEFT gets a
    ''' negative length and SQL Server raises an error.
    ''' </summary>
    Private Const COMPROBACIONCOLORES As String = "SELECT COUNT(*) AS nReg 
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
    ''' For each province this sums registrations per brand, sets MS to that brand's fraction of the
    ''' province total, and gives Ranking 1 to the largest. Example: A 30 and B 10 in one province
    ''' give A MS 0.75 with Ranking 1 and B MS 0.25 with Ranking 2. The "* 1.0" keeps the division
    ''' decimal when Mat is an integer type. The colour columns are in GROUP BY, so a brand with two
    ''' colour rows for the same user would appear twice. Ties in Mat get an arbitrary order from
    ''' ROW_NUMBER. Brands without a colour come back with NULL Red, Green and Blue.
    ''' </summary>
    Private Const CUOTAPROVINCIAL As String = "SELECT sm.NPROV AS Provincia,        sm.Red,        sm.Green,        sm.Blue,        Marca,        Mat,        Mat * 1.0 / SUM(mat) OVER(PARTITION BY sm.NPROV) AS MS,        ROW_NUMBER() OVER(PARTITION BY sm.NPROV ORDER BY mat DESC) AS Ranking FROM (     SELECT m.NPROV,            m.MARCA,            c.Red,            c.Green,            c.Blue,            SUM(MATRICUL) AS Mat     FROM [administracionOnline].[dbo].[usrDatosMapas] m          LEFT JOIN [administracionOnline].[dbo].[MarcasColores] c ON m.MARCA = c.Marca               AND LEFT(RIGHT(RIGHT(IdUnico, LEN(IdUnico)-CHARINDEX('-', IdUnico, 0)), LEN(RIGHT(IdUnico, LEN(IdUnico)-CHARINDEX('-', IdUnico, 0)))-CHARINDEX('-', RIGHT(IdUnico, LEN(IdUnico)-CHARINDEX('-', IdUnico, 0)), 0)), CHARINDEX('-', RIGHT(RIGHT(IdUnico, LEN(IdUnico)-CHARINDEX('-', IdUnico, 0)), LEN(RIGHT(IdUnico, LEN(IdUnico)-CHARINDEX('-', IdUnico, 0)))-CHARINDEX('-', RIGHT(IdUnico, LEN(IdUnico)-CHARINDEX('-', IdUnico, 0)), 0)), 0)-1) = c.IdUser     WHERE m.IDUNICO = @IdUnico     GROUP BY m.nprov,              m.MARCA,              c.Red,              c.Green,              c.Blue ) sm ORDER BY provincia,          mat DESC "

    Private Const CUOTACONCESION As String = "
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
    ''' Works as CUOTACONCESION, but #terr also matches IDPV and results are keyed by the sales
    ''' point NOMBRE, so points with the same name are merged.
    ''' </summary>
    Private Const CUOTAPUNTOVENTA As String = "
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

    Private Const TOP1PROVINCIAL As String = "SELECT * INTO #Ranking FROM (     SELECT *,            ROW_NUMBER() OVER(PARTITION BY t.provincia ORDER BY MS DESC) AS Ranking     FROM     (         SELECT sm.NPROV AS Provincia,                ISNULL(sm.Red, ROUND(254 * (ABS(CAST(NEWID() AS BINARY(6)) % 1000)) / 1000, 0)) AS Red,                ISNULL(sm.Green, ROUND(254 * (ABS(CAST(NEWID() AS BINARY(6)) % 1000)) / 1000, 0)) AS Green,                ISNULL(sm.Blue, ROUND(254 * (ABS(CAST(NEWID() AS BINARY(6)) % 1000)) / 1000, 0)) AS Blue,                Marca,                Mat,                Mat * 1.0 / SUM(mat) OVER(PARTITION BY sm.NPROV) AS MS         FROM         (             SELECT m.NPROV,                    m.MARCA,                    c.Red,                    c.Green,                    c.Blue,                    SUM(MATRICUL) AS Mat             FROM [administracionOnline].[dbo].[usrDatosMapas] m                  LEFT JOIN [administracionOnline].[dbo].[MarcasColores] c ON m.MARCA = c.Marca                       AND LEFT(RIGHT(RIGHT(IdUnico, LEN(IdUnico)-CHARINDEX('-', IdUnico, 0)), LEN(RIGHT(IdUnico, LEN(IdUnico)-CHARINDEX('-', IdUnico, 0)))-CHARINDEX('-', RIGHT(IdUnico, LEN(IdUnico)-CHARINDEX('-', IdUnico, 0)), 0)), CHARINDEX('-', RIGHT(RIGHT(IdUnico, LEN(IdUnico)-CHARINDEX('-', IdUnico, 0)), LEN(RIGHT(IdUnico, LEN(IdUnico)-CHARINDEX('-', IdUnico, 0)))-CHARINDEX('-', RIGHT(IdUnico, LEN(IdUnico)-CHARINDEX('-', IdUnico, 0)), 0)), 0)-1) = c.IdUser             WHERE m.IDUNICO = @IdUnico             GROUP BY m.nprov,                      m.MARCA,                      c.Red,                      c.Green,                      c.Blue         ) sm     ) t     WHERE t.Marca IN(@ListaMarcas) ) tc WHERE tc.Ranking = 1 ORDER BY provincia  SELECT * INTO #CuotaMarca FROM (     SELECT sm.NPROV AS ProvinciaCuota,            Marca AS MarcaCuota,            Mat AS MatCuota,            Mat * 1.0 / SUM(mat) OVER(PARTITION BY sm.NPROV) AS MS_MARCA,            ROW_NUMBER() OVER(PARTITION BY sm.NPROV ORDER BY mat DESC) AS MarcaRanking     FROM     (         SELECT m.NPROV,                m.MARCA,                SUM(MATRICUL) AS Mat         FROM [administracionOnline].[dbo].[usrDatosMapas] m         WHERE m.IDUNICO = @IdUnico         GROUP BY m.nprov,                  m.MARCA     ) sm ) smMarca WHERE smMarca.MarcaCuota = @Marca  SELECT r.Provincia,        p.IdProv,       r.Red,        r.Green,        r.Blue,        r.Marca,        r.Mat,        r.MS,        r.Ranking,        c.MarcaCuota,        c.MatCuota,        c.MS_MARCA,        c.MarcaRanking FROM #Ranking r      LEFT JOIN #CuotaMarca c ON r.Provincia = c.ProvinciaCuota      INNER JOIN [administracionOnline].[dbo].[ProvinciasDefaultOnline] p ON r.Provincia = p.provincia      WHERE p.IdProv <= 52  DROP TABLE #Ranking, #CuotaMarca"

    ''' <summary>
    ''' Follows the steps of TOP1PROVINCIAL over dealership totals from #datosMapas, which is built
    ''' from #terr exactly as in CUOTACONCESION. It has no province list filter, so every dealership
    ''' where a listed brand sold appears once, and a dealership with no listed brand has no row.
    ''' When MS is tied, ROW_NUMBER picks the leader arbitrarily. The batch drops all four temporary
    ''' tables at its end.
    ''' </summary>
    Private Const TOP1CONCESION As String = "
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
    ''' Works as TOP1CONCESION, with sales points matched also on IDPV and results keyed by sales
    ''' point name.
    ''' </summary>
    Private Const TOP1PUNTOVENTA As String = "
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


    ''' <summary>
    ''' Repeats the #Ranking and #CuotaMarca steps of TOP1PROVINCIAL, then stores in #MarcasEnElMapa
    ''' each brand that leads at least one province; the LEFT JOIN matches at most one #CuotaMarca
    ''' row per province and adds no brands. The last SELECT totals each brand over the whole map.
    ''' Its OVER() runs inside the derived table before the outer filter, so MS is a share of all
    ''' brands. Only listed leaders are returned, smallest total first: totals A 600, B 300, C 100
    ''' with A and C leading give C with MS 0.1, then A with MS 0.6. Missing colours are drawn at
    ''' random again.
    ''' </summary>
    Private Const MARCASLEYENDA As String = "SELECT * INTO #Ranking FROM (     SELECT *,            ROW_NUMBER() OVER(PARTITION BY t.provincia ORDER BY MS DESC) AS Ranking     FROM     (         SELECT sm.NPROV AS Provincia,                ISNULL(sm.Red, ROUND(254 * (ABS(CAST(NEWID() AS BINARY(6)) % 1000)) / 1000, 0)) AS Red,                ISNULL(sm.Green, ROUND(254 * (ABS(CAST(NEWID() AS BINARY(6)) % 1000)) / 1000, 0)) AS Green,                ISNULL(sm.Blue, ROUND(254 * (ABS(CAST(NEWID() AS BINARY(6)) % 1000)) / 1000, 0)) AS Blue,                Marca,                Mat,                Mat * 1.0 / SUM(mat) OVER(PARTITION BY sm.NPROV) AS MS         FROM         (             SELECT m.NPROV,                    m.MARCA,                    c.Red,                    c.Green,                    c.Blue,                    SUM(MATRICUL) AS Mat             FROM [administracionOnline].[dbo].[usrDatosMapas] m                  LEFT JOIN [administracionOnline].[dbo].[MarcasColores] c ON m.MARCA = c.Marca                       AND LEFT(RIGHT(RIGHT(IdUnico, LEN(IdUnico)-CHARINDEX('-', IdUnico, 0)), LEN(RIGHT(IdUnico, LEN(IdUnico)-CHARINDEX('-', IdUnico, 0)))-CHARINDEX('-', RIGHT(IdUnico, LEN(IdUnico)-CHARINDEX('-', IdUnico, 0)), 0)), CHARINDEX('-', RIGHT(RIGHT(IdUnico, LEN(IdUnico)-CHARINDEX('-', IdUnico, 0)), LEN(RIGHT(IdUnico, LEN(IdUnico)-CHARINDEX('-', IdUnico, 0)))-CHARINDEX('-', RIGHT(IdUnico, LEN(IdUnico)-CHARINDEX('-', IdUnico, 0)), 0)), 0)-1) = c.IdUser             WHERE m.IDUNICO = @IdUnico             GROUP BY m.nprov,                      m.MARCA,                      c.Red,                      c.Green,                      c.Blue         ) sm     ) t     WHERE t.Marca IN(@ListaMarcas) ) tc WHERE tc.Ranking = 1 ORDER BY provincia  SELECT * INTO #CuotaMarca FROM (     SELECT sm.NPROV AS ProvinciaCuota,            Marca AS MarcaCuota,            Mat AS MatCuota,            Mat * 1.0 / SUM(mat) OVER(PARTITION BY sm.NPROV) AS MS_MARCA,            ROW_NUMBER() OVER(PARTITION BY sm.NPROV ORDER BY mat DESC) AS MarcaRanking     FROM     (         SELECT m.NPROV,                m.MARCA,                SUM(MATRICUL) AS Mat         FROM [administracionOnline].[dbo].[usrDatosMapas] m         WHERE m.IDUNICO = @IdUnico         GROUP BY m.nprov,                  m.MARCA     ) sm ) smMarca WHERE smMarca.MarcaCuota = @Marca  SELECT DISTINCT Marca INTO #MarcasEnElMapa FROM #Ranking r      LEFT JOIN #CuotaMarca c ON r.Provincia = c.ProvinciaCuota  SELECT * FROM (     SELECT Marca,            Mat,            Mat * 1.0 / SUM(mat) OVER() AS MS,                ISNULL(sm.Red, ROUND(254 * (ABS(CAST(NEWID() AS BINARY(6)) % 1000)) / 1000, 0)) AS Red,                ISNULL(sm.Green, ROUND(254 * (ABS(CAST(NEWID() AS BINARY(6)) % 1000)) / 1000, 0)) AS Green,                ISNULL(sm.Blue, ROUND(254 * (ABS(CAST(NEWID() AS BINARY(6)) % 1000)) / 1000, 0)) AS Blue     FROM     (         SELECT m.MARCA,                SUM(MATRICUL) AS Mat,                c.Red,                c.Green,                c.Blue         FROM [administracionOnline].[dbo].[usrDatosMapas] m              LEFT JOIN [administracionOnline].[dbo].[MarcasColores] c ON m.MARCA = c.Marca                   AND LEFT(RIGHT(RIGHT(IdUnico, LEN(IdUnico)-CHARINDEX('-', IdUnico, 0)), LEN(RIGHT(IdUnico, LEN(IdUnico)-CHARINDEX('-', IdUnico, 0)))-CHARINDEX('-', RIGHT(IdUnico, LEN(IdUnico)-CHARINDEX('-', IdUnico, 0)), 0)), CHARINDEX('-', RIGHT(RIGHT(IdUnico, LEN(IdUnico)-CHARINDEX('-', IdUnico, 0)), LEN(RIGHT(IdUnico, LEN(IdUnico)-CHARINDEX('-', IdUnico, 0)))-CHARINDEX('-', RIGHT(IdUnico, LEN(IdUnico)-CHARINDEX('-', IdUnico, 0)), 0)), 0)-1) = c.IdUser         WHERE m.IDUNICO = @IdUnico         GROUP BY m.MARCA,                  c.Red,                  c.Green,                  c.Blue     ) sm ) ms, #MarcasEnElMapa mm WHERE ms.Marca	= mm.Marca AND	   ms.Marca IN(@ListaMarcas) ORDER BY mat ASC  DROP	TABLE #CuotaMarca,#MarcasEnElMapa,#Ranking"


#Region "Constantes Mapas"
    Private Const CUOTA As String = "CREATE TABLE #TablaCuota(NPROV nvarchar(50), 
NMUNI nvarchar(50),
CPOST nvarchar(5),
Marca nvarchar(50),
Mat int,
MS float,
Ranking smallint) 
INSERT INTO #TablaCuota
Select sm.NPROV, sm.NMUNI, sm.CPOST, marca, Mat,
Mat * 1.0 / SUM(mat) OVER(PARTITION BY sm.NPROV, sm.NMUNI, sm.CPOST) AS MS,
ROW_NUMBER() OVER(PARTITION BY sm.NPROV, sm.NMUNI, sm.CPOST ORDER BY mat DESC) AS Ranking 
FROM 
(
	Select m.NPROV, 
	Case When @Municipios = 1 Then m.NMUNI Else '' End As NMUNI,
	Case When @CodigosPostales = 1 Then m.CPOST Else '' END AS CPOST,
m.MARCA, SUM(MATRICUL) As Mat 
	FROM [administracionOnline].[dbo].[usrDatosMapas] m
	WHERE m.IDUNICO = @IdUnico
	GROUP BY m.NPROV,
			 Case WHEN @Municipios = 1 THEN m.NMUNI ELSE '' END,
			 Case WHEN @CodigosPostales = 1 THEN m.CPOST ELSE '' END,
			 m.MARCA) sm ORDER BY mat DESC 
Declare @SQLQuery NVARCHAR(MAX) = 'SELECT NPROV, ' + 
	Case WHEN @Municipios = 1 THEN 'NMUNI, ' ELSE '' END + 
	Case WHEN @CodigosPostales = 1 THEN 'CPOST, ' ELSE '' END + 
	'Marca, Mat, MS, Ranking FROM #TablaCuota; DROP TABLE #TablaCuota'
 EXECUTE sp_executesql @SQLQuery"

    Private Const MAPAZONAS_REDES As String = "SELECT IdZona, NOMBRE, Etiqueta, Valor, geom, Color = (select hex from administracionOnline.dbo.getcolor(row)) FROM (SELECT RIGHT('000'+CAST(g.IdArMa AS VARCHAR(3)),3)+'-'+
RIGHT('000'+CAST(g.IdZona AS VARCHAR(3)),3) as IdZona,
z.Nombre, LEFT(z.Nombre, 50) AS Etiqueta, CONVERT(real, 0) as Valor, g.geom.ToString() as geom, 
row = ROW_NUMBER() OVER (ORDER BY (SELECT 1)) 
FROM [@BBDD].[dbo].[Geom_Zona_Redes_7] g 
INNER JOIN [@BBDD].[dbo].[Zona_Redes_7] z ON g.IdRed = z.ID_RED And g.IdZona = z.IDZONA 
WHERE g.IdRed=@IdRed And g.IdArma @IN_ARMA And g.IdZona @IN_ZONA ) AS MapasZonas"

    ''' <summary>
    ''' Same as MAPAZONAS_REDES, but reads the _7 tables of one map, joined and filtered by IDUNICO
    ''' instead of the network.
    ''' </summary>
    Private Const MAPAZONAS As String = "SELECT IdZona, NOMBRE, Etiqueta, Valor, geom, Color = (select hex from administracionOnline.dbo.getcolor(row)) FROM (SELECT RIGHT('000'+CAST(g.IdArMa AS VARCHAR(3)),3)+'-'+
RIGHT('000'+CAST(g.IdZona AS VARCHAR(3)),3) as IdZona,
z.Nombre, LEFT(z.Nombre, 50) AS Etiqueta, CONVERT(real, 0) as Valor, g.geom.ToString() as geom, 
row = ROW_NUMBER() OVER (ORDER BY (SELECT 1)) 
FROM [@BBDD].[dbo].[Geom_Zona_7] g 
INNER JOIN [@BBDD].[dbo].[Zona_7] z ON g.IDUNICO = z.IDUNICO And g.IdZona = z.IDZONA 
WHERE g.IDUNICO=@IDUNICO And g.IdArma @IN_ARMA And g.IdZona @IN_ZONA ) AS MapasZonas"


    Private Const MAPACONCESIONES_REDES As String = "SELECT IdConcesion, NOMBRE, Etiqueta, Valor, geom, Color = (select hex from administracionOnline.dbo.getcolor(row)) FROM (SELECT RIGHT('000'+CAST(g.IdArma AS VARCHAR(3)),3)+'-'+RIGHT('000'+CAST(g.IdZona AS VARCHAR(3)),3)+'-'+RIGHT('00000'+CAST(g.IdConcesion AS VARCHAR(5)),5) as IdConcesion,c.Nombre, LEFT(c.Nombre,50) as Etiqueta, CONVERT(real, 0) AS Valor, g.geom.ToString() as geom,row = ROW_NUMBER() OVER (ORDER BY (SELECT 1)) 
FROM [@BBDD].[dbo].[Geom_Concesion_Redes_7] g 
INNER JOIN [@BBDD].[dbo].[Concesion_Redes_7] c ON g.IdRed  = c.ID_RED And g.IdZona = c.IDZONA And g.IdConcesion = c.IDCONCESION 
WHERE g.IdRed=@IdRed And g.IdArma @IN_ARMA And g.IdZona @IN_ZONA And g.IdConcesion @IN_CONCESION) As MapasConcesiones"
    ''' <summary>
    ''' _7 counterpart of MAPACONCESIONES_REDES, joined and filtered by IDUNICO, with key and
    ''' columns built the same way.
    ''' </summary>
    Private Const MAPACONCESIONES As String = "SELECT IdConcesion, NOMBRE, Etiqueta, Valor, geom, Color = (select hex from administracionOnline.dbo.getcolor(row)) FROM (SELECT RIGHT('000'+CAST(g.IdArma AS VARCHAR(3)),3)+'-'+RIGHT('000'+CAST(g.IdZona AS VARCHAR(3)),3)+'-'+RIGHT('00000'+CAST(g.IdConcesion AS VARCHAR(5)),5) as IdConcesion,c.Nombre, LEFT(c.Nombre,50) as Etiqueta, CONVERT(real, 0) AS Valor, g.geom.ToString() as geom,row = ROW_NUMBER() OVER (ORDER BY (SELECT 1)) 
FROM [@BBDD].[dbo].[Geom_Concesion_7] g 
INNER JOIN [@BBDD].[dbo].[Concesion_7] c On g.IDUNICO  = c.IDUNICO And g.IdZona = c.IDZONA And g.IdConcesion = c.IDCONCESION 
WHERE g.IDUNICO=@IDUNICO And g.IdArma @IN_ARMA And g.IdZona @IN_ZONA And g.IdConcesion @IN_CONCESION) As MapaConcesiones"

    ''' <summary>
    ''' The key adds the sales point padded to six digits: sales point 89 under the dealership above
    ''' gives "007-012-00345-000089".
    ''' </summary>
    Private Const MAPAPUNTOSDEVENTA_REDES As String = "Select IdPuntoVenta, Nombre, Etiqueta, Valor, Geom, Color = (Select hex from administracionOnline.dbo.getcolor(row)) FROM (Select RIGHT('000'+CAST(g.IdArma AS VARCHAR(3)),3)+'-'+RIGHT('000'+CAST(g.IdZona AS VARCHAR(3)),3)+'-'+RIGHT('00000'+CAST(g.IdConcesion AS VARCHAR(5)),5)+'-'+RIGHT('000000'+CAST(g.IdPuntoVenta AS VARCHAR(6)),6) as IdPuntoVenta,p.Nombre, LEFT(p.Nombre,50) AS Etiqueta, CONVERT(real, 0) AS Valor, g.geom.ToString() as geom,row = ROW_NUMBER() OVER (ORDER BY (SELECT 1)) 
FROM [@BBDD].[dbo].[Geom_PuntoVenta_Redes_7] g 
INNER JOIN [@BBDD].[dbo].[PuntosVenta_Redes_7] p ON g.IdRed = p.ID_RED And g.IdZona = p.IDZONA And g.IdConcesion = p.IDCONCESION And g.IdPuntoVenta = p.IDPV 
WHERE g.IdRed=@IdRed And g.IdArma @IN_ARMA And g.IdZona @IN_ZONA And g.IdConcesion @IN_CONCESION And g.IdPuntoVenta @IN_PUNTODEVENTA) AS MapasPuntosDeVenta"
    ''' <summary>
    ''' _7 counterpart of MAPAPUNTOSDEVENTA_REDES, joined and filtered by IDUNICO, with the same
    ''' four-part key.
    ''' </summary>
    Private Const MAPAPUNTOSDEVENTA As String = "SELECT IdPuntoVenta, Nombre, Etiqueta, Valor, Geom, Color = (select hex from administracionOnline.dbo.getcolor(row)) FROM (SELECT RIGHT('000'+CAST(g.IdArma AS VARCHAR(3)),3)+'-'+RIGHT('000'+CAST(g.IdZona AS VARCHAR(3)),3)+'-'+RIGHT('00000'+CAST(g.IdConcesion AS VARCHAR(5)),5)+'-'+RIGHT('000000'+CAST(g.IdPuntoVenta AS VARCHAR(6)),6) as IdPuntoVenta,p.Nombre, LEFT(p.Nombre,50) AS Etiqueta, CONVERT(real, 0) AS Valor, g.geom.ToString() as geom,row = ROW_NUMBER() OVER (ORDER BY (SELECT 1)) 
FROM [@BBDD].[dbo].[Geom_PuntoVenta_7] g 
INNER JOIN [@BBDD].[dbo].[PuntosVenta_7] p ON g.IDUNICO = p.IDUNICO And g.IdZona = p.IDZONA And g.IdConcesion = p.IDCONCESION And g.IdPuntoVenta = p.IDPV 
WHERE g.IDUNICO=@IDUNICO And g.IdArma @IN_ARMA And g.IdZona @IN_ZONA And g.IdConcesion @IN_CONCESION And g.IdPuntoVenta @IN_PUNTODEVENTA) AS MapasPuntosDeVenta"


    Private Const MAPAREGIONES_REDES As String = "SELECT IdRegion, NOMBRE, Etiqueta, Valor, Geom, Color = (select hex from administracionOnline.dbo.getcolor(row)) FROM (SELECT gr.IdRegion, rr.Nombre, LEFT(rr.Nombre,50) as Etiqueta, CONVERT(real, 0) as Valor, gr.geom.ToString() As geom, 
row = ROW_NUMBER() OVER (ORDER BY (SELECT 1)) 
FROM [@BBDD].dbo.geom_region_Redes_7 gr,
     [@BBDD].dbo.Region_Redes_7 rr 
WHERE gr.IdRed = rr.ID_RED 
      And gr.IdRegion = rr.IDREGION 
      And gr.IdRed=@IdRed
      And gr.IdRegion @IN_REGION) AS MapasRegiones"
    ''' <summary>
    ''' _7 counterpart of MAPAREGIONES_REDES, matched on IDUNICO instead of the network.
    ''' </summary>
    Private Const MAPAREGIONES As String = "SELECT IdRegion, NOMBRE, Etiqueta, Valor, Geom, Color = (select hex from administracionOnline.dbo.getcolor(row)) FROM (SELECT gr.IdRegion, rr.Nombre, LEFT(rr.Nombre,50) as Etiqueta, CONVERT(real, 0) as Valor, gr.geom.ToString() As geom, 
row = ROW_NUMBER() OVER (ORDER BY (SELECT 1)) 
FROM [@BBDD].dbo.geom_region_7 gr,
     [@BBDD].dbo.Region_7 rr 
WHERE gr.IDUNICO = rr.IDUNICO 
      And gr.IdRegion = rr.IDREGION 
      And gr.IDUNICO=@IDUNICO
      And gr.IdRegion @IN_REGION ) AS MapasRegiones"

    Private Const MAPA_AREA_MANAGER_REDES As String = "SELECT IdArma, NOMBRE, Etiqueta, Valor, Geom, Color = (select hex from administracionOnline.dbo.getcolor(row)) FROM (SELECT gam.IdArma, am.Nombre, LEFT(am.Nombre,50) as Etiqueta, CONVERT(real, 0) as Valor, gam.geom.ToString() As geom, 
row = ROW_NUMBER() OVER (ORDER BY (SELECT 1)) 
FROM [@BBDD].dbo.geom_Arma_Redes_7 gam,
     [@BBDD].dbo.Arma_Redes_7 am 
WHERE gam.IdRed = am.ID_RED 
      And gam.IdArma=am.IDARMA 
      And gam.IdRed=@IdRed
      And gam.IdArma @IN_ARMA ) AS MapasAreasManager"

    ''' <summary>
    ''' _7 counterpart of MAPA_AREA_MANAGER_REDES, read from Geom_ArMa_7 and ArMa_7 by IDUNICO.
    ''' </summary>
    Private Const MAPA_AREA_MANAGER As String = "SELECT IdArma, NOMBRE, Etiqueta, Valor, Geom, Color = (select hex from administracionOnline.dbo.getcolor(row)) FROM (SELECT gam.IdArma, am.Nombre, LEFT(am.Nombre,50) as Etiqueta, CONVERT(real, 0) as Valor, gam.geom.ToString() As geom, 
row = ROW_NUMBER() OVER (ORDER BY (SELECT 1)) 
FROM [@BBDD].dbo.Geom_ArMa_7 gam,
     [@BBDD].dbo.ArMa_7 am 
WHERE gam.IDUNICO = am.IDUNICO 
      And gam.IdArma = am.IDARMA 
      And gam.IDUNICO=@IDUNICO
      And gam.IdArma @IN_ARMA ) AS MapasAreasManager"

    Private Const MAPACCPP As String = "Select gc.COD_POSTAL, LEFT(gc.COD_POSTAL,50) As Etiqueta, CONVERT(real, 0) As Valor, gc.geom.ToString() As geom 
FROM mapas.dbo.Cps_all gc
WHERE gc.COD_POSTAL @In "

    Private Const CODIGOSPOSTALES As String = "Select DISTINCT 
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

    ''' <summary>
    ''' Labels for the layer types. TIPO_PR is also used in getCuota as the name of a bound
    ''' parameter, so changing its text renames that parameter.
    ''' </summary>
    Private Const TIPO_CP As String = "Cod. Postales"
    Private Const TIPO_PR As String = "Provincias"
    Private Const TIPO_RE As String = "Regiones"
    Private Const TIPO_ZO As String = "Zonas"
    Private Const TIPO_CO As String = "Concesiones"
    Private Const TIPO_PV As String = "Ptos. de Venta"
#End Region



#Region "Constantes otras caracteristicas"

    ''' <summary>
    ''' Returns three result sets from #cpv: the distinct fields, then the subfields of field 1,
    ''' then the subfields of field 2, each keyed by NUM_ID. NUM_ID is the field and the subfield,
    ''' each padded to four digits: field 1 and subfield 3 give "00010003". Rows with EMPRESA
    ''' 'TODAS' are returned for every company. Fields other than 1 and 2 appear only in the first
    ''' set.
    ''' </summary>
    Private Const OTRAS_CARACTERISTICAS_CONCESIONES As String = " SELECT [EMPRESA],        RIGHT('0000'+CAST([NUM_CAMPO] AS VARCHAR(4)), 4)+RIGHT('0000'+CAST([NUM_SUBCAMPO] AS VARCHAR(4)), 4) AS NUM_ID,        [NUM_CAMPO],        [DEF_CAMPO],        [NUM_SUBCAMPO],        [DEF_SUBCAMPO],        [tipo],        [TIPO_ADICIONAL] INTO #cpv FROM administracionOnline.dbo.usrDefConcesionesEmpresa_7 WHERE tipo = 'CHECKGROUP'       AND (EMPRESA = 'TODAS'            OR EMPRESA = @Empresa)  SELECT DISTINCT        NUM_CAMPO,        DEF_CAMPO FROM #cpv ORDER BY 1  SELECT NUM_ID,        DEF_SUBCAMPO FROM #cpv WHERE NUM_CAMPO = 1 ORDER BY NUM_ID  SELECT NUM_ID,        DEF_SUBCAMPO FROM #cpv WHERE NUM_CAMPO = 2 ORDER BY NUM_ID  DROP TABLE #cpv"

    ''' <summary>
    ''' Same three result sets as OTRAS_CARACTERISTICAS_CONCESIONES, read from the sales point
    ''' definitions.
    ''' </summary>
    Private Const OTRAS_CARACTERISTICAS_PUNTOVENTA As String = " SELECT [EMPRESA],        RIGHT('0000'+CAST([NUM_CAMPO] AS VARCHAR(4)), 4)+RIGHT('0000'+CAST([NUM_SUBCAMPO] AS VARCHAR(4)), 4) AS NUM_ID,        [NUM_CAMPO],        [DEF_CAMPO],        [NUM_SUBCAMPO],        [DEF_SUBCAMPO],        [tipo],        [TIPO_ADICIONAL] INTO #cpv FROM administracionOnline.dbo.usrDefPuntosVentaEmpresa_7 WHERE tipo = 'CHECKGROUP'       AND (EMPRESA = 'TODAS'            OR EMPRESA = @Empresa)  SELECT DISTINCT        NUM_CAMPO,        DEF_CAMPO FROM #cpv ORDER BY 1  SELECT NUM_ID,        DEF_SUBCAMPO FROM #cpv WHERE NUM_CAMPO = 1 ORDER BY NUM_ID  SELECT NUM_ID,        DEF_SUBCAMPO FROM #cpv WHERE NUM_CAMPO = 2 ORDER BY NUM_ID  DROP TABLE #cpv"
#End Region

    Private Const BORRAR_DATOSMAPA_USUARIO As String = "
        DELETE FROM administracionOnline.dbo.usrDatosMapas
        WHERE IDUNICO = @IdUnico
        SELECT @@ROWCOUNT"

    ''' <summary>
    ''' A count of 0 means the map has no rows.
    ''' </summary>
    Private Const EXISTEN_DATOSMAPA_USUARIO As String = "
        SELECT Count(*) As nReg 
        FROM administracionOnline.dbo.usrDatosMapas
        WHERE IDUNICO = @IdUnico"

    ''' <summary>
    ''' Set once in New and used by each map layer method to prepare its query text.
    ''' </summary>
    Private mMapaBaseRequestManager As MapaBaseRequestManager

    ''' <summary>
    ''' Takes the request manager from MapaBaseRequestManager.Instance once for each DAO instance.
    ''' </summary>
    Sub New()
        mMapaBaseRequestManager = MapaBaseRequestManager.Instance()
    End Sub

    ''' <summary>
    ''' Escapa las comillas simples de un valor que se inserta como literal en la consulta
    ''' </summary>
    Private Shared Function escaparTexto(ByVal valor As Object) As String
        ' Doubling ' keeps the value inside its quoted literal: O'Neil becomes O''Neil. Nothing
        ' becomes "", since Convert.ToString of a null object returns String.Empty.
        Return Convert.ToString(valor).Replace("'", "''")
    End Function


    '' <summary>
    '' Devuelve todas las paletas personalizadas del usuario
    '' </summary>
    Public Function getPaletasUser(ByVal o_User As DatosUserRequest) As DataTable
        Try
            ' Returns the four palette columns for the user whose IdUser and PassUser both match.
            ' Since setPaletasUser can insert repeatedly, the table may hold more than one row.
            Return getDataTable(PALETASUSUARIO, New String() {"IdUser", "Password"}, New Object() {o_User.IdUser, o_User.PassUser}, "Table")
        Catch ex As Exception
            ' Throw with no operand rethrows the same exception with its original stack trace.
            ' Each data method below repeats this pattern, so errors reach the caller unchanged.
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Each call inserts again. Existing palettes of the user are not checked, so two calls leave
    ''' two rows.
    ''' </summary>
    Public Sub setPaletasUser(ByVal o_User As DatosUserRequest)
        Try
            ' IdUser and PassUser become the new row's IdUser and Password, while the palettes
            ' come from the 'UserBase' row. Nothing is returned to tell whether a row was
            ' inserted.
            executeNonQuery(INSERTPALETASUSUARIO, New String() {"IdUser", "Password"}, New Object() {o_User.IdUser, o_User.PassUser})
        Catch ex As Exception
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Returns the leader among ListaMarcas in each province, with the share of MarcaCuotaMapa
    ''' alongside.
    ''' </summary>
    Public Function getTop1Provincial(ByVal o_liderProvincialMarcas As LiderProvincialMarcas_Model) As DataTable
        Try

            ' Brands are escaped one by one and joined with ',' so that the outer quotes added
            ' below form a literal list: A and B'C become 'A','B''C'. An empty list gives IN(''),
            ' which matches only a brand with an empty name. If ListaMarcas is Nothing, the Select
            ' call throws before any query runs.
            Dim JoinedMarcas = String.Join("','", o_liderProvincialMarcas.ListaMarcas.Select(Function(marca) escaparTexto(marca)).ToArray())

            ' Replace is plain text substitution over the whole string, including values already
            ' inserted. A value containing "@Marca" or "@ListaMarcas" would be rewritten by a
            ' later call, and any new token that begins with "@Marca" would be hit as well.
            Dim queryString As String = TOP1PROVINCIAL.Replace("@IdUnico", String.Format("'{0}'", escaparTexto(o_liderProvincialMarcas.IdUnico)))
            ' @Marca occurs only in the #CuotaMarca filter: a MarcaCuotaMapa of X becomes
            ' smMarca.MarcaCuota = 'X'.
            queryString = queryString.Replace("@Marca", String.Format("'{0}'", escaparTexto(o_liderProvincialMarcas.MarcaCuotaMapa)))
            queryString = queryString.Replace("@ListaMarcas", String.Format("'{0}'", JoinedMarcas))

            ' The SELECT INTO steps of the batch return no rows, so the table comes from the final
            ' SELECT alone. No parameters are passed because every value is already in the text.
            Return getDataTable(queryString, "Table")
        Catch ex As Exception
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Finds the leader among ListaMarcas in each dealership of network IdRed, with the share of
    ''' MarcaCuotaMapa alongside, after the map's registrations are spread over dealerships by
    ''' split.
    ''' </summary>
    Public Function getTop1Concesion(ByVal o_liderProvincialMarcas As LiderProvincialMarcas_Model) As DataTable
        Try

            Dim JoinedMarcas = String.Join("','", o_liderProvincialMarcas.ListaMarcas.Select(Function(marca) escaparTexto(marca)).ToArray())

            ' Uses the same replacements and escaping as getTop1Provincial. @IdUnico appears in
            ' several steps of TOP1CONCESION, and Replace changes every occurrence.
            Dim queryString As String = TOP1CONCESION.Replace("@IdUnico", String.Format("'{0}'", escaparTexto(o_liderProvincialMarcas.IdUnico)))
            queryString = queryString.Replace("@Marca", String.Format("'{0}'", escaparTexto(o_liderProvincialMarcas.MarcaCuotaMapa)))
            queryString = queryString.Replace("@ListaMarcas", String.Format("'{0}'", JoinedMarcas))
            ' IdRed goes in unquoted, as a number.
            queryString = queryString.Replace("@IDRED", CStr(o_liderProvincialMarcas.IdRed))

            ' As in getTop1Provincial, only the final SELECT returns rows; they are keyed by
            ' Concesion and carry no IdProv.
            Return getDataTable(queryString, "Table")
        Catch ex As Exception
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Same as getTop1Concesion, but runs TOP1PUNTOVENTA, so rows are keyed by sales point name.
    ''' </summary>
    Public Function getTop1PuntoVenta(ByVal o_liderProvincialMarcas As LiderProvincialMarcas_Model) As DataTable
        Try

            Dim JoinedMarcas = String.Join("','", o_liderProvincialMarcas.ListaMarcas.Select(Function(marca) escaparTexto(marca)).ToArray())

            Dim queryString As String = TOP1PUNTOVENTA.Replace("@IdUnico", String.Format("'{0}'", escaparTexto(o_liderProvincialMarcas.IdUnico)))
            queryString = queryString.Replace("@Marca", String.Format("'{0}'", escaparTexto(o_liderProvincialMarcas.MarcaCuotaMapa)))
            queryString = queryString.Replace("@ListaMarcas", String.Format("'{0}'", JoinedMarcas))
            ' IdRed goes in unquoted, as a number.
            queryString = queryString.Replace("@IDRED", CStr(o_liderProvincialMarcas.IdRed))

            Return getDataTable(queryString, "Table")
        Catch ex As Exception
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Devuelve las Marcas del mapa del usuario
    ''' </summary>
    Public Function getMarcas(ByVal IdUnico As String) As DataTable
        Try
            ' Brands come back distinct and sorted by name; an unknown IdUnico gives an empty
            ' table.
            Return getDataTable(MARCAS, New String() {"IdUnico"}, New Object() {IdUnico}, "Table")
        Catch ex As Exception
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Devuelve las Marcas Competidoras del usuario
    ''' </summary>
    Public Function getMarcasCompetidoras(ByVal IdUser As String) As DataTable
        Try
            ' Reads the competitor brand list kept for the user, distinct and sorted by name.
            Return getDataTable(MARCASCOMPETIDORAS, New String() {"IdUser"}, New Object() {IdUser}, "Table")
        Catch ex As Exception
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Cuenta las Marcas del mapa que no existen en la tabla de colores
    ''' </summary>
    Public Function comprobacionMarcasColores(ByVal IdUnico As String) As Integer
        Try

            ' COUNT(*) always yields exactly one row, so getDataRow has a row to read even when
            ' the map is empty, and the result is then 0.
            Dim queryString As String = COMPROBACIONCOLORES
            ' Returns the number of map brands without a colour row; 0 means all have one.
            Return CInt(getDataRow(queryString, New String() {"IdUnico"}, New String() {IdUnico})("nReg"))

        Catch ex As Exception
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Only IdUnico reaches the query from the model. CUOTAPROVINCIAL takes no brand list, so every
    ''' brand of the map is returned for each province.
    ''' </summary>
    Public Function getCuotaProvincial(ByVal o_liderProvincialMarcas As LiderProvincialMarcas_Model) As DataTable
        Try

            Dim queryString As String = CUOTAPROVINCIAL
            Return getDataTable(queryString, New String() {"IdUnico"}, New Object() {o_liderProvincialMarcas.IdUnico}, "Table")

        Catch ex As Exception
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Overload for callers that hold only the map id; runs the same CUOTAPROVINCIAL query.
    ''' </summary>
    Public Function getCuotaProvincial(ByVal o_idUnico As StringModel) As DataTable
        Try

            Dim queryString As String = CUOTAPROVINCIAL
            ' This overload takes the map id from StringModel.Str.
            Return getDataTable(queryString, New String() {"IdUnico"}, New Object() {o_idUnico.Str}, "Table")

        Catch ex As Exception
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Returns the share and ranking of every brand per dealership of network IdRed, computed on
    ''' the registrations that CUOTACONCESION spreads by split percentages.
    ''' </summary>
    Public Function getCuotaConcesion(ByVal o_liderProvincialMarcas As LiderProvincialMarcas_Model) As DataTable
        Try

            Dim queryString As String = CUOTACONCESION
            ' IDRED and IdUnico are bound as parameters here, unlike getTop1Concesion, which
            ' pastes them into the text.
            Return getDataTable(queryString, New String() {"IDRED", "IdUnico"}, New Object() {o_liderProvincialMarcas.IdRed, o_liderProvincialMarcas.IdUnico}, "Table")

        Catch ex As Exception
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Sales point counterpart of getCuotaConcesion; runs CUOTAPUNTOVENTA with the same two bound
    ''' parameters.
    ''' </summary>
    Public Function getCuotaPuntoVenta(ByVal o_liderProvincialMarcas As LiderProvincialMarcas_Model) As DataTable
        Try

            Dim queryString As String = CUOTAPUNTOVENTA
            Return getDataTable(queryString, New String() {"IDRED", "IdUnico"}, New Object() {o_liderProvincialMarcas.IdRed, o_liderProvincialMarcas.IdUnico}, "Table")

        Catch ex As Exception
            Throw
        End Try
    End Function

    Public Function deleteDatosMapaUsuario(ByVal IdUnico As String) As Integer
        Try
            Return CInt(ExecuteScalar(BORRAR_DATOSMAPA_USUARIO, New String() {"IdUnico"}, New Object() {IdUnico}))
        Catch ex As Exception
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Returns the number of rows stored for the map, so any value above 0 means data is present.
    ''' </summary>
    Public Function existenDatosMapasUsuario(ByVal IdUnico As String) As Integer
        Try
            Return CInt(ExecuteScalar(EXISTEN_DATOSMAPA_USUARIO, New String() {"IdUnico"}, New Object() {IdUnico}))
        Catch ex As Exception
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Returns the legend brands for the provincial leader map, built from the same inputs as
    ''' getTop1Provincial.
    ''' </summary>
    Public Function getMarcasLeyenda(ByVal o_liderProvincialMarcas As LiderProvincialMarcas_Model) As DataTable
        Dim queryString As String = String.Empty
        ' JoinedMarcas is built before the Try here, so a Nothing ListaMarcas throws outside it.
        ' Since the Catch only rethrows, the caller sees the same exception either way.
        Dim JoinedMarcas = String.Join("','", o_liderProvincialMarcas.ListaMarcas.Select(Function(marca) escaparTexto(marca)).ToArray())
        Try

            ' Applies the same three replacements as getTop1Provincial; MARCASLEYENDA needs no
            ' IdRed. The result has one legend row per listed brand that leads some province,
            ' smallest total first.
            queryString = MARCASLEYENDA.Replace("@IdUnico", String.Format("'{0}'", escaparTexto(o_liderProvincialMarcas.IdUnico)))
            queryString = queryString.Replace("@Marca", String.Format("'{0}'", escaparTexto(o_liderProvincialMarcas.MarcaCuotaMapa)))
            queryString = queryString.Replace("@ListaMarcas", String.Format("'{0}'", JoinedMarcas))
            Return getDataTable(queryString, "Table")
        Catch ex As Exception
            Throw
        End Try
    End Function


    ''' <summary>
    ''' Returns the share of each brand per province for one map, optionally split further by
    ''' municipality and postal code.
    ''' </summary>
    Public Function getCuota(ByVal matriculacionesMarca As MatriculacionesMarcaModel) As DataTable
        Try

            ' With both flags at 1, the result has NPROV, NMUNI, CPOST, Marca, Mat, MS and
            ' Ranking; with both at 0, it has one row per province and brand.
            Dim queryString As String = CUOTA
            ' CuotaPorMunicipios and CuotaPorCodigosPostales must be 1 to add those columns; any
            ' other value leaves that column out of the grouping.
            Return getDataTable(queryString, New String() {"IdUnico", TIPO_PR, "Municipios", "CodigosPostales"}, New Object() {matriculacionesMarca.IdUnico, matriculacionesMarca.CuotaPorProvincias, matriculacionesMarca.CuotaPorMunicipios, matriculacionesMarca.CuotaPorCodigosPostales}, "Table")

        Catch ex As Exception
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Returns zone shapes for either one map, given by IDUNICO, or one network, given by IdRed.
    ''' </summary>
    Public Function getMapasZonas(ByVal request As MapaZonaRequest) As DataTable
        Dim result As DataTable = Nothing
        ' Starts empty; the getDataTable calls below run the text held here after the manager
        ' calls.
        Dim sqlQueryScript As String = String.Empty

        Try

            ' Passes IdArma and the area manager list to updateAreaManagerList before the query
            ' text is prepared; getMapasAreaManager does the same.
            mMapaBaseRequestManager.updateAreaManagerList(CInt(request.IdArma), request.AreasManager)
            ' The three calls follow the three text tokens of the zone templates, [@BBDD],
            ' @IN_ARMA and @IN_ZONA, in that order. Each receives IDUNICO, IdRed and both
            ' templates.
            mMapaBaseRequestManager.updateQueryStringBBDD(sqlQueryScript, request.IDUNICO, request.IdRed, request.BBDD, MAPAZONAS, MAPAZONAS_REDES)
            mMapaBaseRequestManager.updateQueryStringByAM(sqlQueryScript, request.IDUNICO, request.IdRed, request.AreasManager, MAPAZONAS, MAPAZONAS_REDES)
            mMapaBaseRequestManager.updateQueryStringByZO(sqlQueryScript, request.IDUNICO, request.IdRed, request.Zonas, MAPAZONAS, MAPAZONAS_REDES)

            ' Exactly one of IDUNICO or IdRed selects the source. An IDUNICO with no network uses
            ' the _7 tables; a network with an empty IDUNICO uses the _Redes_7 tables. If both or
            ' neither are given, no query runs and Nothing is returned.
            If Not String.IsNullOrEmpty(request.IDUNICO) AndAlso (request.IdRed Is Nothing OrElse request.IdRed = 0) Then
                ' An IdArma of 0 is bound as Nothing.
                result = getDataTable(sqlQueryScript, New String() {"IDUNICO", "IdArma"}, New Object() {request.IDUNICO, If(request.IdArma = 0, Nothing, request.IdArma)}, "MapasZonas")
            ElseIf (request.IdRed IsNot Nothing AndAlso request.IdRed <> 0) AndAlso String.IsNullOrEmpty(request.IDUNICO) Then
                result = getDataTable(sqlQueryScript, New String() {"IdRed", "IdArma"}, New Object() {If(request.IdRed = 0, Nothing, request.IdRed), If(request.IdArma = 0, Nothing, request.IdArma)}, "MapasZonas")
            End If

        Catch ex As Exception
            Throw
        End Try

        Return result
    End Function

    ''' <summary>
    ''' Returns dealership shapes for one map or one network, narrowed by area manager, zone and
    ''' dealership lists.
    ''' </summary>
    Public Function getMapasConcesiones(ByVal request As MapaConcesionRequest) As DataTable
        Dim result As DataTable = Nothing

        Try

            Dim sqlQueryScript As String = String.Empty

            ' Four calls for the four text tokens of the dealership templates: [@BBDD], @IN_ARMA,
            ' @IN_ZONA and @IN_CONCESION. Unlike getMapasZonas, updateAreaManagerList is not
            ' called first.
            mMapaBaseRequestManager.updateQueryStringBBDD(sqlQueryScript, request.IDUNICO, request.IdRed, request.BBDD, MAPACONCESIONES, MAPACONCESIONES_REDES)
            mMapaBaseRequestManager.updateQueryStringByAM(sqlQueryScript, request.IDUNICO, request.IdRed, request.AreasManager, MAPACONCESIONES, MAPACONCESIONES_REDES)
            mMapaBaseRequestManager.updateQueryStringByZO(sqlQueryScript, request.IDUNICO, request.IdRed, request.Zonas, MAPACONCESIONES, MAPACONCESIONES_REDES)
            mMapaBaseRequestManager.updateQueryStringByCO(sqlQueryScript, request.IDUNICO, request.IdRed, request.Concesiones, MAPACONCESIONES, MAPACONCESIONES_REDES)

            ' Same rule as getMapasZonas: exactly one of IDUNICO or IdRed, otherwise Nothing.
            If Not String.IsNullOrEmpty(request.IDUNICO) AndAlso (request.IdRed Is Nothing OrElse request.IdRed = 0) Then
                ' Only IDUNICO is bound here; the area manager, zone and dealership lists reach
                ' the query through the text tokens.
                result = getDataTable(sqlQueryScript, New String() {"IDUNICO"}, New Object() {request.IDUNICO}, "MapasConcesiones")
            ElseIf (request.IdRed IsNot Nothing AndAlso request.IdRed <> 0) AndAlso String.IsNullOrEmpty(request.IDUNICO) Then
                result = getDataTable(sqlQueryScript, New String() {"IdRed"}, New Object() {request.IdRed}, "MapasConcesiones")
            End If

        Catch ex As Exception
            Throw
        End Try

        Return result
    End Function

    Public Function getMapasPuntosDeVenta(ByVal request As MapaPuntosDeVentaRequest) As DataTable
        Dim result As DataTable = Nothing

        Try

            Dim sqlQueryScript As String = String.Empty

            mMapaBaseRequestManager.updateQueryStringBBDD(sqlQueryScript, request.IDUNICO, request.IdRed, request.BBDD, MAPAPUNTOSDEVENTA, MAPAPUNTOSDEVENTA_REDES)
            mMapaBaseRequestManager.updateQueryStringByAM(sqlQueryScript, request.IDUNICO, request.IdRed, request.AreasManager, MAPAPUNTOSDEVENTA, MAPAPUNTOSDEVENTA_REDES)
            mMapaBaseRequestManager.updateQueryStringByZO(sqlQueryScript, request.IDUNICO, request.IdRed, request.Zonas, MAPAPUNTOSDEVENTA, MAPAPUNTOSDEVENTA_REDES)
            mMapaBaseRequestManager.updateQueryStringByCO(sqlQueryScript, request.IDUNICO, request.IdRed, request.Concesiones, MAPAPUNTOSDEVENTA, MAPAPUNTOSDEVENTA_REDES)
            mMapaBaseRequestManager.updateQueryStringByPV(sqlQueryScript, request.IDUNICO, request.IdRed, request.PuntosDeVenta, MAPAPUNTOSDEVENTA, MAPAPUNTOSDEVENTA_REDES)

            ' Same rule: exactly one of IDUNICO or IdRed, otherwise Nothing.
            If Not String.IsNullOrEmpty(request.IDUNICO) AndAlso (request.IdRed Is Nothing OrElse request.IdRed = 0) Then
                result = getDataTable(sqlQueryScript, New String() {"IDUNICO"}, New Object() {request.IDUNICO}, "MapasPuntosDeVenta")
            ElseIf (request.IdRed IsNot Nothing AndAlso request.IdRed <> 0) AndAlso String.IsNullOrEmpty(request.IDUNICO) Then
                result = getDataTable(sqlQueryScript, New String() {"IdRed"}, New Object() {request.IdRed}, "MapasPuntosDeVenta")
            End If

        Catch ex As Exception
            Throw
        End Try

        Return result
    End Function

    Public Function getMapasRegiones(ByVal request As MapaRegionRequest) As DataTable
        Dim result As DataTable = Nothing

        Try

            Dim sqlQueryScript As String = String.Empty

            mMapaBaseRequestManager.updateQueryStringBBDD(sqlQueryScript, request.IDUNICO, request.IdRed, request.BBDD, MAPAREGIONES, MAPAREGIONES_REDES)
            mMapaBaseRequestManager.updateQueryStringByRE(sqlQueryScript, request.IDUNICO, request.IdRed, request.Regiones, MAPAREGIONES, MAPAREGIONES_REDES)

            ' Same rule: exactly one of IDUNICO or IdRed, otherwise Nothing.
            If Not String.IsNullOrEmpty(request.IDUNICO) AndAlso (request.IdRed Is Nothing OrElse request.IdRed = 0) Then
                result = getDataTable(sqlQueryScript, New String() {"IDUNICO"}, New Object() {request.IDUNICO}, "MapasRegiones")
            ElseIf (request.IdRed IsNot Nothing AndAlso request.IdRed <> 0) AndAlso String.IsNullOrEmpty(request.IDUNICO) Then
                result = getDataTable(sqlQueryScript, New String() {"IdRed"}, New Object() {request.IdRed}, "MapasRegiones")
            End If

        Catch ex As Exception
            Throw
        End Try

        Return result
    End Function

    Public Function getMapasAreaManager(ByVal request As MapaAreaManagerRequest) As DataTable
        Dim result As DataTable = Nothing

        Try

            Dim sqlQueryScript As String = String.Empty
            mMapaBaseRequestManager.updateAreaManagerList(CInt(request.IdArma), request.AreasManager)
            mMapaBaseRequestManager.updateQueryStringBBDD(sqlQueryScript, request.IDUNICO, request.IdRed, request.BBDD, MAPA_AREA_MANAGER, MAPA_AREA_MANAGER_REDES)
            mMapaBaseRequestManager.updateQueryStringByAM(sqlQueryScript, request.IDUNICO, request.IdRed, request.AreasManager, MAPA_AREA_MANAGER, MAPA_AREA_MANAGER_REDES)

            ' Same rule: exactly one of IDUNICO or IdRed, otherwise Nothing.
            If Not String.IsNullOrEmpty(request.IDUNICO) AndAlso (request.IdRed Is Nothing OrElse request.IdRed = 0) Then
                ' The table is named "MapasArMa", not after the SQL alias MapasAreasManager.
                result = getDataTable(sqlQueryScript, New String() {"IDUNICO"}, New Object() {request.IDUNICO}, "MapasArMa")
            ElseIf (request.IdRed IsNot Nothing AndAlso request.IdRed <> 0) AndAlso String.IsNullOrEmpty(request.IDUNICO) Then
                result = getDataTable(sqlQueryScript, New String() {"IdRed"}, New Object() {request.IdRed}, "MapasArMa")
            End If

        Catch ex As Exception
            Throw
        End Try

        Return result
    End Function

    ''' <summary>
    ''' Returns the shapes of the postal codes listed in the request.
    ''' </summary>
    Public Function getMapasCodigosPostales(ByVal request As MapaCodigoPostalRequest) As DataTable
        Try
            ' No named parameters are bound. The request's postal code list goes in the last
            ' argument together with True, and @In is the only token in MAPACCPP's text.
            Return getDataTable(MAPACCPP, New String() {}, New Object() {}, "MapasCodigosPostales", True, request.CodigosPostales)
        Catch ex As Exception
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Returns the postal codes of one map, filtered by any of the optional names in the request.
    ''' </summary>
    Public Function getCodigosPostales(ByVal request As CodigosPostalesRequest) As DataTable

        Try

            Dim queryString As String = CODIGOSPOSTALES
            ' Names and values are paired by position, so both arrays must keep the seven filters
            ' in the same order.
            Return getDataTable(queryString, New String() {"IdUnico", "NombreMercado", "NombreSegmento", "NombreSubSegmento", "NombreMarca", "NombreProvincia", "NombreMunicipio"}, New Object() {
                                request.IdUnico, request.NombreMercado, request.NombreSegmento, request.NombreSubSegmento, request.NombreMarca, request.NombreProvincia, request.NombreMunicipio}, "CodigosPostales")

        Catch ex As Exception
            Throw
        End Try

    End Function

#Region "Funciones para obtener otras caracteristicas"

    ''' <summary>
    ''' Returns the check-group field definitions for dealerships of one company, plus those shared
    ''' under EMPRESA 'TODAS'.
    ''' </summary>
    Public Function getOtrasCaracteristicasConcesion(ByVal o_empresa As String) As DataSet
        Try
            ' The DataSet holds the three result sets of the query: fields, subfields of field 1,
            ' and subfields of field 2.
            Return getDataSet(OTRAS_CARACTERISTICAS_CONCESIONES, New String() {"Empresa"}, New Object() {o_empresa}, "Table")
        Catch ex As Exception
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Sales point counterpart of getOtrasCaracteristicasConcesion; the same three tables come back
    ''' in the DataSet, in the query's order.
    ''' </summary>
    Public Function getOtrasCaracteristicasPuntosVenta(ByVal o_empresa As String) As DataSet
        Try
            Return getDataSet(OTRAS_CARACTERISTICAS_PUNTOVENTA, New String() {"Empresa"}, New Object() {o_empresa}, "Table")
        Catch ex As Exception
            Throw
        End Try
    End Function

#End Region

End Class
