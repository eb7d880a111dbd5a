-- Schema of the galvalia_2012 database (T-SQL), loaded by the SQL Server stand-in (stubs/SqlServer) at start.
-- Tables and columns as the program's queries read and write them.

-- Networks (redes): the working copy of a user's network (*_7 by IDUNICO), saved networks (*_Redes_7 by ID_RED)
-- and the official copies (*_Redes).
CREATE TABLE dbo.Redes_7 (
    ID_RED int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    EMPRESA nvarchar(100) NULL,
    SUBEMPRESA nvarchar(100) NULL,
    CARPETA nvarchar(255) NULL,
    NOMBRE nvarchar(255) NULL,
    CREATE_USER nvarchar(50) NULL,
    CREATE_DATE datetime NULL,
    VISIBLE bit NULL,
    USER_MOD nvarchar(50) NULL,
    LAST_MOD datetime NULL,
    ES_OFICIAL bit NULL
);

CREATE TABLE dbo.Redes (
    ID_RED int NOT NULL,
    EMPRESA nvarchar(100) NULL,
    CARPETA nvarchar(255) NULL,
    NOMBRE nvarchar(255) NULL,
    CREATE_USER nvarchar(50) NULL,
    CREATE_DATE datetime NULL,
    VISIBLE bit NULL,
    USER_MOD nvarchar(50) NULL,
    LAST_MOD datetime NULL
);

CREATE TABLE dbo.Redes_Usuarios (
    ID_USER nvarchar(50) NOT NULL,
    ID_RED int NOT NULL
);

CREATE TABLE dbo.Arma_7 (EMPRESA nvarchar(100) NULL, IDUNICO nvarchar(100) NULL, IDARMA int NULL, NOMBRE nvarchar(255) NULL);
CREATE TABLE dbo.Arma_Redes_7 (ID_RED int NULL, EMPRESA nvarchar(100) NULL, IDARMA int NULL, NOMBRE nvarchar(255) NULL);

CREATE TABLE dbo.Zona_7 (EMPRESA nvarchar(100) NULL, IDUNICO nvarchar(100) NULL, IDARMA int NULL, IDZONA int NULL, NOMBRE nvarchar(255) NULL);
CREATE TABLE dbo.Zona_Redes_7 (ID_RED int NULL, EMPRESA nvarchar(100) NULL, IDZONA int NULL, NOMBRE nvarchar(255) NULL, IDARMA int NULL);
CREATE TABLE dbo.Zona_Redes (ID_RED int NULL, EMPRESA nvarchar(100) NULL, IDZONA int NULL, NOMBRE nvarchar(255) NULL);

CREATE TABLE dbo.Concesion_7 (
    EMPRESA nvarchar(100) NULL, IDUNICO nvarchar(100) NULL, IDARMA int NULL, IDZONA int NULL, IDCONCESION int NULL,
    NOMBRE nvarchar(255) NULL, DIRECCION nvarchar(255) NULL, MUNICIPIO nvarchar(255) NULL, CP nvarchar(10) NULL, PROVINCIA nvarchar(100) NULL,
    TLFNO nvarchar(50) NULL, FAX nvarchar(50) NULL, EMAIL nvarchar(255) NULL, CONTACTO nvarchar(255) NULL,
    LONGITUD float NULL, LATITUD float NULL, CODCONCESION nvarchar(50) NULL, OPEN_POINT int NULL
);
CREATE TABLE dbo.Concesion_Redes_7 (
    ID_RED int NULL, EMPRESA nvarchar(100) NULL, IDZONA int NULL, IDCONCESION int NULL,
    NOMBRE nvarchar(255) NULL, DIRECCION nvarchar(255) NULL, MUNICIPIO nvarchar(255) NULL, CP nvarchar(10) NULL, PROVINCIA nvarchar(100) NULL,
    TLFNO nvarchar(50) NULL, FAX nvarchar(50) NULL, EMAIL nvarchar(255) NULL, CONTACTO nvarchar(255) NULL,
    LONGITUD float NULL, LATITUD float NULL, CODCONCESION nvarchar(50) NULL, OPEN_POINT int NULL, IDARMA int NULL
);
CREATE TABLE dbo.Concesion_Redes (
    ID_RED int NULL, EMPRESA nvarchar(100) NULL, IDZONA int NULL, IDCONCESION int NULL,
    NOMBRE nvarchar(255) NULL, DIRECCION nvarchar(255) NULL, MUNICIPIO nvarchar(255) NULL, CP nvarchar(10) NULL, PROVINCIA nvarchar(100) NULL,
    TLFNO nvarchar(50) NULL, FAX nvarchar(50) NULL, EMAIL nvarchar(255) NULL, CONTACTO nvarchar(255) NULL,
    LONGITUD float NULL, LATITUD float NULL, CODCONCESION nvarchar(50) NULL, OPEN_POINT int NULL
);

CREATE TABLE dbo.PuntosVenta_7 (
    EMPRESA nvarchar(100) NULL, IDUNICO nvarchar(100) NULL, IDARMA int NULL, IDZONA int NULL, IDCONCESION int NULL, IDPV int NULL,
    NOMBRE nvarchar(255) NULL, DIRECCION nvarchar(255) NULL, MUNICIPIO nvarchar(255) NULL, CP nvarchar(10) NULL, PROVINCIA nvarchar(100) NULL,
    TLFNO nvarchar(50) NULL, FAX nvarchar(50) NULL, EMAIL nvarchar(255) NULL, CONTACTO nvarchar(255) NULL,
    LONGITUD float NULL, LATITUD float NULL, CODPV nvarchar(50) NULL
);
CREATE TABLE dbo.PuntosVenta_Redes_7 (
    ID_RED int NULL, EMPRESA nvarchar(100) NULL, IDZONA int NULL, IDCONCESION int NULL, IDPV int NULL,
    NOMBRE nvarchar(255) NULL, DIRECCION nvarchar(255) NULL, MUNICIPIO nvarchar(255) NULL, CP nvarchar(10) NULL, PROVINCIA nvarchar(100) NULL,
    TLFNO nvarchar(50) NULL, FAX nvarchar(50) NULL, EMAIL nvarchar(255) NULL, CONTACTO nvarchar(255) NULL,
    LONGITUD float NULL, LATITUD float NULL, CODPV nvarchar(50) NULL, IDARMA int NULL
);
CREATE TABLE dbo.PuntosVenta_Redes (
    ID_RED int NULL, EMPRESA nvarchar(100) NULL, IDZONA int NULL, IDCONCESION int NULL, IDPV int NULL,
    NOMBRE nvarchar(255) NULL, DIRECCION nvarchar(255) NULL, MUNICIPIO nvarchar(255) NULL, CP nvarchar(10) NULL, PROVINCIA nvarchar(100) NULL,
    TLFNO nvarchar(50) NULL, FAX nvarchar(50) NULL, EMAIL nvarchar(255) NULL, CONTACTO nvarchar(255) NULL,
    LONGITUD float NULL, LATITUD float NULL, CODPV nvarchar(50) NULL
);

CREATE TABLE dbo.Red_7 (
    IDUNICO nvarchar(100) NULL, EMPRESA nvarchar(100) NULL, IDZONA int NULL, IDCONCESION int NULL, IDPROV int NULL,
    NMUNI nvarchar(255) NULL, CPOST int NULL, IDPV int NULL, SPLIT int NULL, IDARMA int NULL
);
CREATE TABLE dbo.Red_Redes_7 (
    ID_RED int NULL, EMPRESA nvarchar(100) NULL, IDZONA int NULL, IDCONCESION int NULL, IDPROV int NULL,
    NMUNI nvarchar(255) NULL, CPOST int NULL, IDPV int NULL, SPLIT int NULL, IDARMA int NULL
);
CREATE TABLE dbo.Red_Redes (
    ID_RED int NULL, EMPRESA nvarchar(100) NULL, IDZONA int NULL, IDCONCESION int NULL, IDPROV int NULL,
    NMUNI nvarchar(255) NULL, CPOST int NULL, IDPV int NULL, SPLIT int NULL
);

CREATE TABLE dbo.Region_7 (IDUNICO nvarchar(100) NULL, EMPRESA nvarchar(100) NULL, IDREGION int NULL, NOMBRE nvarchar(255) NULL);
CREATE TABLE dbo.Region_Redes_7 (ID_RED int NULL, EMPRESA nvarchar(100) NULL, IDREGION int NULL, NOMBRE nvarchar(255) NULL);
CREATE TABLE dbo.Region_Redes (ID_RED int NULL, EMPRESA nvarchar(100) NULL, IDREGION int NULL, NOMBRE nvarchar(255) NULL);

CREATE TABLE dbo.Idr_idp_7 (IDUNICO nvarchar(100) NULL, EMPRESA nvarchar(100) NULL, IDREGION int NULL, IDPROV int NULL);
CREATE TABLE dbo.Idr_idp_Redes_7 (ID_RED int NULL, EMPRESA nvarchar(100) NULL, IDREGION int NULL, IDPROV int NULL);
CREATE TABLE dbo.Idr_idp_Redes (ID_RED int NULL, EMPRESA nvarchar(100) NULL, IDREGION int NULL, IDPROV int NULL);

CREATE TABLE dbo.ConcesionAdicionales_7 (EMPRESA nvarchar(100) NULL, IDUNICO nvarchar(100) NULL, IDARMA int NULL, IDZONA int NULL, IDCONCESION int NULL, NUM_CAMPO int NULL, NUM_SUBCAMPO int NULL, VALOR nvarchar(255) NULL);
CREATE TABLE dbo.ConcesionAdicionales_Redes_7 (ID_RED int NULL, EMPRESA nvarchar(100) NULL, IDARMA int NULL, IDZONA int NULL, IDCONCESION int NULL, NUM_CAMPO int NULL, NUM_SUBCAMPO int NULL, VALOR nvarchar(255) NULL);
CREATE TABLE dbo.PuntosVentaAdicionales_7 (EMPRESA nvarchar(100) NULL, IDUNICO nvarchar(100) NULL, IDARMA int NULL, IDZONA int NULL, IDCONCESION int NULL, IDPV int NULL, NUM_CAMPO int NULL, NUM_SUBCAMPO int NULL, VALOR nvarchar(255) NULL);
CREATE TABLE dbo.PuntosVentaAdicionales_Redes_7 (ID_RED int NULL, EMPRESA nvarchar(100) NULL, IDARMA int NULL, IDZONA int NULL, IDCONCESION int NULL, IDPV int NULL, NUM_CAMPO int NULL, NUM_SUBCAMPO int NULL, VALOR nvarchar(255) NULL);

-- shapes of the network levels, as geometry (kept as well-known text)
CREATE TABLE dbo.Geom_Arma_7 (EMPRESA nvarchar(100) NULL, IDUNICO nvarchar(100) NULL, IdArma int NULL, geom geometry NULL);
CREATE TABLE dbo.Geom_Zona_7 (EMPRESA nvarchar(100) NULL, IDUNICO nvarchar(100) NULL, IdArma int NULL, IdZona int NULL, geom geometry NULL);
CREATE TABLE dbo.Geom_Concesion_7 (EMPRESA nvarchar(100) NULL, IDUNICO nvarchar(100) NULL, IdArma int NULL, IdZona int NULL, IdConcesion int NULL, geom geometry NULL);
CREATE TABLE dbo.Geom_PuntoVenta_7 (EMPRESA nvarchar(100) NULL, IDUNICO nvarchar(100) NULL, IdArma int NULL, IdZona int NULL, IdConcesion int NULL, IdPuntoVenta int NULL, geom geometry NULL);
CREATE TABLE dbo.Geom_Region_7 (EMPRESA nvarchar(100) NULL, IDUNICO nvarchar(100) NULL, IdRegion int NULL, geom geometry NULL);
CREATE TABLE dbo.Geom_Arma_Redes_7 (IdRed int NULL, IdArma int NULL, geom geometry NULL);
CREATE TABLE dbo.Geom_Zona_Redes_7 (IdRed int NULL, IdArma int NULL, IdZona int NULL, geom geometry NULL);
CREATE TABLE dbo.Geom_Concesion_Redes_7 (IdRed int NULL, IdArma int NULL, IdZona int NULL, IdConcesion int NULL, geom geometry NULL);
CREATE TABLE dbo.Geom_PuntoVenta_Redes_7 (IdRed int NULL, IdArma int NULL, IdZona int NULL, IdConcesion int NULL, IdPuntoVenta int NULL, geom geometry NULL);
CREATE TABLE dbo.Geom_Region_Redes_7 (IdRed int NULL, IdRegion int NULL, geom geometry NULL);


-- further tables, with the columns the queries name

-- coverage by driving time of a brand's sales points (ZENVORIO frmCobSeleccion loads a network's, frmGridCoberturas reads
-- them with the other brands' through SELECT * ... UNION ALL SELECT *: both tables have the same columns in this order)
CREATE TABLE dbo.[Carga_Cobertura_Marcas_Pv] (
    [MARCA] nvarchar(255) NULL,
    [id_red] int NULL,
    [NOMBRE] nvarchar(255) NULL,
    [FECHA_CARGA] datetime NULL
);

CREATE TABLE dbo.[Cobertura_Marcas_GeoRedes] (
    [MARCA] nvarchar(255) NULL, [ID_RED] int NULL, [IDZONA] int NULL, [IDCONCESION] int NULL, [IDPV] int NULL,
    [PUNTOVENTA] nvarchar(255) NULL, [CP_START] nvarchar(5) NULL, [LAT_START] float NULL, [LONG_START] float NULL,
    [CP_END] nvarchar(5) NULL, [LAT_END] float NULL, [LONG_END] float NULL, [RADIO] int NULL, [ZONA] nvarchar(255) NULL,
    [CONCESION] nvarchar(255) NULL, [POBLACION_END] int NULL, [IS_MAPPOINT] bit NULL
);

CREATE TABLE dbo.[Cobertura_Marcas_PV] (
    [MARCA] nvarchar(255) NULL, [ID_RED] int NULL, [IDZONA] int NULL, [IDCONCESION] int NULL, [IDPV] int NULL,
    [PUNTOVENTA] nvarchar(255) NULL, [CP_START] nvarchar(5) NULL, [LAT_START] float NULL, [LONG_START] float NULL,
    [CP_END] nvarchar(5) NULL, [LAT_END] float NULL, [LONG_END] float NULL, [RADIO] int NULL, [ZONA] nvarchar(255) NULL,
    [CONCESION] nvarchar(255) NULL, [POBLACION_END] int NULL, [IS_MAPPOINT] bit NULL
);

CREATE TABLE dbo.[DATOS] (
    [PRICARID] nvarchar(255) NULL,
    [marca] nvarchar(255) NULL,
    [MODELO] nvarchar(255) NULL,
    [NPTAS] nvarchar(255) NULL,
    [NUMCIL] nvarchar(255) NULL,
    [CC] nvarchar(255) NULL,
    [CV] nvarchar(255) NULL,
    [EMISIONES] nvarchar(255) NULL,
    [SERIEANIO] nvarchar(255) NULL,
    [SERIEMES] nvarchar(255) NULL,
    [PESO] nvarchar(255) NULL,
    [PRECIO] nvarchar(255) NULL,
    [PROMOCION] float NULL,
    [VERSION] nvarchar(255) NULL,
    [FUEL] nvarchar(255) NULL,
    [MODELYEAR] nvarchar(255) NULL,
    [EQUIPA] float NULL,
    [TRACCION] nvarchar(255) NULL,
    [BODYTYPE] nvarchar(255) NULL,
    [CAMBIO] nvarchar(255) NULL
);

CREATE TABLE dbo.[edadusado] (
    [idmes] nvarchar(255) NULL,
    [meses] nvarchar(255) NULL
);

CREATE TABLE dbo.[previx_sm] (
    [fecha] datetime NULL
);

CREATE TABLE dbo.[Redes_Mantenimiento] (
    [ULTIMA_MOD] datetime NULL,
    [ID_USER] nvarchar(255) NULL,
    [NOMBRE_RED] nvarchar(255) NULL,
    [FECHA_DESCARGA] datetime NULL,
    [NOMBRE_EMPRESA] nvarchar(255) NULL
);

CREATE TABLE dbo.[region1] (
    [EMPRESA] nvarchar(255) NULL
);

CREATE TABLE dbo.[SEG] (
    [N] int NULL,
    [SEG] nvarchar(255) NULL,
    [NOMBRE] nvarchar(255) NULL,
    [IDUNICO] nvarchar(255) NULL,
    [ID_SEG] int NULL
);

-- a new segmentation's ID_SEG is read back with @@IDENTITY (SIMMIX frmSegmentacionNew)
CREATE TABLE dbo.[Segmentaciones] (
    [ID_SEG] int IDENTITY(1,1) NOT NULL,
    [NOMBRE] nvarchar(255) NULL,
    [CREATE_USER] nvarchar(255) NULL,
    [CREATE_DATE] datetime NULL,
    [LAST_MOD] datetime NULL,
    [EMPRESA] nvarchar(255) NULL,
    [CARPETA] nvarchar(255) NULL,
    [VISIBLE] bit NULL
);

CREATE TABLE dbo.[Segmentaciones_Mantenimiento] (
    [FECHA_DESCARGA] datetime NULL,
    [ULTIMA_MOD] datetime NULL,
    [ID_SEG] int NULL,
    [ID_USER] nvarchar(255) NULL
);

CREATE TABLE dbo.[Segmentaciones_Usuarios] (
    [USED] int NULL,
    [ID_USER] nvarchar(255) NULL,
    [ID_SEG] int NULL
);

CREATE TABLE dbo.[SEG_ID] (
    [MERCADO] nvarchar(255) NULL,
    [PRICARID] nvarchar(255) NULL,
    [SEG] nvarchar(255) NULL,
    [SUBSEG] nvarchar(255) NULL,
    [ID_SEG] int NULL,
    [IDUNICO] nvarchar(255) NULL
);

CREATE TABLE dbo.[SEG_ID_SEGMENTACIONES] (
    [PRICARID] nvarchar(255) NULL,
    [ID_SEG] int NULL,
    [MERCADO] nvarchar(255) NULL,
    [SEG] nvarchar(255) NULL,
    [SUBSEG] nvarchar(255) NULL
);

CREATE TABLE dbo.[Seg_Segmentaciones] (
    [N] nvarchar(255) NULL,
    [SEG] nvarchar(255) NULL,
    [NOMBRE] nvarchar(255) NULL,
    [ID_SEG] int NULL
);

CREATE TABLE dbo.[SUBSEG] (
    [SEG] nvarchar(255) NULL,
    [SUBSEG] nvarchar(255) NULL,
    [ID_SEG] int NULL,
    [IDUNICO] nvarchar(255) NULL,
    [N] int NULL,
    [NOMBRE] nvarchar(255) NULL
);

CREATE TABLE dbo.[SUBSEG_SEGMENTACIONES] (
    [SUBSEG] nvarchar(255) NULL,
    [SEG] nvarchar(255) NULL,
    [ID_SEG] int NULL,
    [N] nvarchar(255) NULL,
    [NOMBRE] nvarchar(255) NULL
);

-- concessions and sales points still to be placed on the map (ZENVORIO frmPtes2, frmMapaConcesion)
CREATE TABLE dbo.[concesiones_Ptes_7] (
    [IDUNICO] nvarchar(255) NULL,
    [EMPRESA] nvarchar(100) NULL,
    [IDARMA] int NULL,
    [IDZONA] int NULL,
    [IDCONCESION] int NULL
);

CREATE TABLE dbo.[puntosventa_Ptes_7] (
    [IDUNICO] nvarchar(255) NULL,
    [EMPRESA] nvarchar(100) NULL,
    [IDARMA] int NULL,
    [IDZONA] int NULL,
    [IDCONCESION] int NULL,
    [IDPV] int NULL
);

-- the official segmentation of a company: WM SegmentacionDAO reads SEG_ID as the second column of SELECT *
CREATE TABLE dbo.[SegmentacionOficial_Empresa] (
    [empresa] nvarchar(255) NULL,
    [SEG_ID] int NULL
);

-- WM InformesSIMMIX_DAO and SIMMIX/ZENVORIO Funciones (cubes of a SIMMIX_Model): registrations by version (PRICARID), date and
-- territory (idprov, nmuni, cpost), channel (CANALES, SUBCANAL, TIPO_DATO) and the measures the cube queries weigh by
-- mmes; mmesa holds the year before. The builders swap one table name for another (matrix -> matrix_s, _sm, _sp, _m,
-- _p; the last year's _a, _as, _asm, _asp, _am, _ap), so every one of them has the same columns.
CREATE TABLE dbo.matrix (
    PRICARID nvarchar(255) NULL, fecha datetime NULL, mmes float NULL, mmesa float NULL, idprov int NULL, nmuni nvarchar(255) NULL,
    cpost int NULL, CANALES nvarchar(255) NULL, SUBCANAL nvarchar(255) NULL, TIPO_DATO nvarchar(255) NULL, bastidor nvarchar(50) NULL,
    clsmat int NULL, pfpj nvarchar(50) NULL, servicio int NULL, edad_usado int NULL, edad_vn int NULL, preciom float NULL,
    promom float NULL, emision float NULL, vintrscom float NULL, equipam float NULL);
CREATE TABLE dbo.matrix_s (
    PRICARID nvarchar(255) NULL, fecha datetime NULL, mmes float NULL, mmesa float NULL, idprov int NULL, nmuni nvarchar(255) NULL,
    cpost int NULL, CANALES nvarchar(255) NULL, SUBCANAL nvarchar(255) NULL, TIPO_DATO nvarchar(255) NULL, bastidor nvarchar(50) NULL,
    clsmat int NULL, pfpj nvarchar(50) NULL, servicio int NULL, edad_usado int NULL, edad_vn int NULL, preciom float NULL,
    promom float NULL, emision float NULL, vintrscom float NULL, equipam float NULL);
CREATE TABLE dbo.matrix_m (
    PRICARID nvarchar(255) NULL, fecha datetime NULL, mmes float NULL, mmesa float NULL, idprov int NULL, nmuni nvarchar(255) NULL,
    cpost int NULL, CANALES nvarchar(255) NULL, SUBCANAL nvarchar(255) NULL, TIPO_DATO nvarchar(255) NULL, bastidor nvarchar(50) NULL,
    clsmat int NULL, pfpj nvarchar(50) NULL, servicio int NULL, edad_usado int NULL, edad_vn int NULL, preciom float NULL,
    promom float NULL, emision float NULL, vintrscom float NULL, equipam float NULL);
CREATE TABLE dbo.matrix_p (
    PRICARID nvarchar(255) NULL, fecha datetime NULL, mmes float NULL, mmesa float NULL, idprov int NULL, nmuni nvarchar(255) NULL,
    cpost int NULL, CANALES nvarchar(255) NULL, SUBCANAL nvarchar(255) NULL, TIPO_DATO nvarchar(255) NULL, bastidor nvarchar(50) NULL,
    clsmat int NULL, pfpj nvarchar(50) NULL, servicio int NULL, edad_usado int NULL, edad_vn int NULL, preciom float NULL,
    promom float NULL, emision float NULL, vintrscom float NULL, equipam float NULL);
CREATE TABLE dbo.matrix_sm (
    PRICARID nvarchar(255) NULL, fecha datetime NULL, mmes float NULL, mmesa float NULL, idprov int NULL, nmuni nvarchar(255) NULL,
    cpost int NULL, CANALES nvarchar(255) NULL, SUBCANAL nvarchar(255) NULL, TIPO_DATO nvarchar(255) NULL, bastidor nvarchar(50) NULL,
    clsmat int NULL, pfpj nvarchar(50) NULL, servicio int NULL, edad_usado int NULL, edad_vn int NULL, preciom float NULL,
    promom float NULL, emision float NULL, vintrscom float NULL, equipam float NULL);
CREATE TABLE dbo.matrix_sp (
    PRICARID nvarchar(255) NULL, fecha datetime NULL, mmes float NULL, mmesa float NULL, idprov int NULL, nmuni nvarchar(255) NULL,
    cpost int NULL, CANALES nvarchar(255) NULL, SUBCANAL nvarchar(255) NULL, TIPO_DATO nvarchar(255) NULL, bastidor nvarchar(50) NULL,
    clsmat int NULL, pfpj nvarchar(50) NULL, servicio int NULL, edad_usado int NULL, edad_vn int NULL, preciom float NULL,
    promom float NULL, emision float NULL, vintrscom float NULL, equipam float NULL);
CREATE TABLE dbo.matrix_a (
    PRICARID nvarchar(255) NULL, fecha datetime NULL, mmes float NULL, mmesa float NULL, idprov int NULL, nmuni nvarchar(255) NULL,
    cpost int NULL, CANALES nvarchar(255) NULL, SUBCANAL nvarchar(255) NULL, TIPO_DATO nvarchar(255) NULL, bastidor nvarchar(50) NULL,
    clsmat int NULL, pfpj nvarchar(50) NULL, servicio int NULL, edad_usado int NULL, edad_vn int NULL, preciom float NULL,
    promom float NULL, emision float NULL, vintrscom float NULL, equipam float NULL);
CREATE TABLE dbo.matrix_as (
    PRICARID nvarchar(255) NULL, fecha datetime NULL, mmes float NULL, mmesa float NULL, idprov int NULL, nmuni nvarchar(255) NULL,
    cpost int NULL, CANALES nvarchar(255) NULL, SUBCANAL nvarchar(255) NULL, TIPO_DATO nvarchar(255) NULL, bastidor nvarchar(50) NULL,
    clsmat int NULL, pfpj nvarchar(50) NULL, servicio int NULL, edad_usado int NULL, edad_vn int NULL, preciom float NULL,
    promom float NULL, emision float NULL, vintrscom float NULL, equipam float NULL);
CREATE TABLE dbo.matrix_am (
    PRICARID nvarchar(255) NULL, fecha datetime NULL, mmes float NULL, mmesa float NULL, idprov int NULL, nmuni nvarchar(255) NULL,
    cpost int NULL, CANALES nvarchar(255) NULL, SUBCANAL nvarchar(255) NULL, TIPO_DATO nvarchar(255) NULL, bastidor nvarchar(50) NULL,
    clsmat int NULL, pfpj nvarchar(50) NULL, servicio int NULL, edad_usado int NULL, edad_vn int NULL, preciom float NULL,
    promom float NULL, emision float NULL, vintrscom float NULL, equipam float NULL);
CREATE TABLE dbo.matrix_ap (
    PRICARID nvarchar(255) NULL, fecha datetime NULL, mmes float NULL, mmesa float NULL, idprov int NULL, nmuni nvarchar(255) NULL,
    cpost int NULL, CANALES nvarchar(255) NULL, SUBCANAL nvarchar(255) NULL, TIPO_DATO nvarchar(255) NULL, bastidor nvarchar(50) NULL,
    clsmat int NULL, pfpj nvarchar(50) NULL, servicio int NULL, edad_usado int NULL, edad_vn int NULL, preciom float NULL,
    promom float NULL, emision float NULL, vintrscom float NULL, equipam float NULL);
CREATE TABLE dbo.matrix_asm (
    PRICARID nvarchar(255) NULL, fecha datetime NULL, mmes float NULL, mmesa float NULL, idprov int NULL, nmuni nvarchar(255) NULL,
    cpost int NULL, CANALES nvarchar(255) NULL, SUBCANAL nvarchar(255) NULL, TIPO_DATO nvarchar(255) NULL, bastidor nvarchar(50) NULL,
    clsmat int NULL, pfpj nvarchar(50) NULL, servicio int NULL, edad_usado int NULL, edad_vn int NULL, preciom float NULL,
    promom float NULL, emision float NULL, vintrscom float NULL, equipam float NULL);
CREATE TABLE dbo.matrix_asp (
    PRICARID nvarchar(255) NULL, fecha datetime NULL, mmes float NULL, mmesa float NULL, idprov int NULL, nmuni nvarchar(255) NULL,
    cpost int NULL, CANALES nvarchar(255) NULL, SUBCANAL nvarchar(255) NULL, TIPO_DATO nvarchar(255) NULL, bastidor nvarchar(50) NULL,
    clsmat int NULL, pfpj nvarchar(50) NULL, servicio int NULL, edad_usado int NULL, edad_vn int NULL, preciom float NULL,
    promom float NULL, emision float NULL, vintrscom float NULL, equipam float NULL);

-- SIMMIX Funciones.ConstruirMSelectB (daily increment report): the year before's registrations (MATRAA) by version, date,
-- territory and channel, with the columns of the matrix tables that its dimensions and filters name
CREATE TABLE dbo.Incremento_Calculado (
    PRICARID nvarchar(255) NULL, fecha datetime NULL, MATRAA float NULL, IDPROV int NULL, nmuni nvarchar(255) NULL,
    cpost int NULL, CANALES nvarchar(255) NULL, SUBCANAL nvarchar(255) NULL, TIPO_DATO nvarchar(255) NULL, bastidor nvarchar(50) NULL,
    clsmat int NULL, pfpj nvarchar(50) NULL, servicio int NULL, edad_usado int NULL);

-- the sales brand of a user (SIMMIX frmPass_new by NewPermisos.MarcasVentas, ZENVORIO InicioDll by the network's company):
-- CodMarca names the sales database Ventas_<CodMarca>
CREATE TABLE dbo.Ventas_Codificacion_Marcas (CodMarca nvarchar(50) NULL, NombreMarca nvarchar(255) NULL, Empresa nvarchar(100) NULL,
    GeoRedesMarca nvarchar(100) NULL);
GO

-- the default provinces, which ZENVORIO's simulation result (UserC_GridEficienciaPVSimulacionCuota) reads in the user's
-- database: the same rows as administracionOnline's table
CREATE VIEW dbo.ProvinciasDefaultOnline AS SELECT * FROM administracionOnline.dbo.ProvinciasDefaultOnline;
