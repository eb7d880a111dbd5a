' Rebuilds the coverage rows stored for one brand and network pair by building a single T-SQL
' batch as text and sending it to the database in one call. The batch first deletes the pair's old
' rows. It then inserts one row per route leaving each point of sale's postal code, binned by
' travel time into radii of 5 to 75, and adds the postal codes still uncovered with radius 9999.
' Later updates in the same batch fill zone, concession and population values and derive a
' map-point flag from them, so their order matters. Last, it replaces the pair's load record with
' the network name and the client's current time, all inside one transaction.
Imports PELRAVEL_Base
Imports Simulacion
Imports SimMap
Imports DevExpress.XtraPivotGrid
Imports System.Data.OleDb
Imports DevExpress.XtraCharts
Imports DevExpress.XtraEditors
Imports DevExpress.Utils

Partial Public Class frmSeleccionRedSimulacion
    Inherits DevExpress.XtraEditors.XtraForm

    ''' <summary>
    ''' The inputs are spliced into the SQL text, and each single quote is doubled so it stays
    ''' inside its literal; for example a'b becomes a''b. idRedAux must hold text that SQL Server
    ''' can convert to int, because the batch assigns it to an int variable. Otherwise that
    ''' conversion fails and the whole batch rolls back. The method returns nothing and reports
    ''' failure only by exception.
    ''' </summary>
    Public Sub calculaCobertutasDAO(ByVal marcaRed As String, ByVal idRedAux As String, ByVal nombreRedAux As String)
        ' Collects every statement of the batch in order. Nothing is sent until the final call, so
        ' statements appended later can read the rows written by earlier ones.
        Dim Sql As New System.Text.StringBuilder

        Try

            ' XACT_ABORT ON makes any runtime error abort and roll back the whole transaction, so
            ' the delete below never stands without the inserts that replace it. The matching
            ' COMMIT is appended at the end.
            Sql.Append("SET XACT_ABORT ON BEGIN TRAN ")

            Sql.Append("declare @marca nvarchar(50) ")

            Sql.Append("declare @idRed int ")

            ' @marca is declared as nvarchar(50), so a longer brand is silently truncated on
            ' assignment, and the truncated value is what gets matched and written.
            Sql.Append("set @marca = '" & Replace(marcaRed, "'", "''") & "' ")

            ' The quoted text is implicitly converted to int on assignment, for example '42'
            ' becomes 42, and text that is not a number raises a conversion error.
            Sql.Append("set @idRed = '" & Replace(idRedAux, "'", "''") & "' ")


            ' Clears only this brand and network's rows so the inserts below start from nothing;
            ' rows of other brands or networks stay.
            Sql.Append("Delete from [GALVALIA_2012].dbo.Cobertura_Marcas_PV ")
            Sql.Append("where MARCA = @marca and id_red=@idRed ")


            ' This is the first of fifteen inserts that differ only in their travel-time band and
            ' the RADIO value they write. Each route with TIEMPO in (upper minus 5, upper] gets
            ' RADIO equal to that upper bound; for example a route with TIEMPO 12 matches only the
            ' (10, 15] insert and is stored with RADIO 15.
            Sql.Append("insert into [GALVALIA_2012].dbo.Cobertura_Marcas_PV (MARCA,ID_RED,IDZONA,IDCONCESION,IDPV,PUNTOVENTA,CP_START,LAT_START,LONG_START,CP_END,LAT_END,LONG_END,RADIO) ")
            ' Postal codes are normalised to five characters by prefixing zeros and keeping the
            ' rightmost five, e.g. CP 8001 becomes '08001', so numeric and text codes compare and
            ' store alike.
            Sql.Append("Select @marca,@idRed, p.IDZONA,p.IDCONCESION,p.IDPV,p.NOMBRE,RIGHT('00000' + CONVERT(VARCHAR(5), p.CP), 5), ")
            ' Start coordinates come from the route row, not the point of sale, and the
            ' destination code is padded the same way as the start code.
            Sql.Append("r.LATITUD_START,r.LONGITUD_START, RIGHT('00000' + CONVERT(VARCHAR(5), r.CP_END),5), r.LATITUD_END, r.LONGITUD_END,5 ")
            ' This is an old-style comma join: the three tables are tied together only by the
            ' WHERE conditions below, and each matching route row yields its own output row.
            Sql.Append("from [GALVALIA_2012].dbo.puntosventa_redes_7 p, administracionOnline.dbo.RUTAS_CP r, [GALVALIA_2012].dbo.concesion_redes_7 con ")
            ' A point of sale counts only when its network, zone and concession match a concession
            ' row whose OPEN_POINT is not '1'. A null OPEN_POINT also fails the <> test, so those
            ' concessions are left out as well.
            Sql.Append("where p.ID_RED = @idRed and p.ID_RED=con.ID_RED and p.idzona=con.IDZONA and p.IDCONCESION=con.IDCONCESION and con.OPEN_POINT<>'1'")
            ' The route is chosen by its start code matching the point's code after both are
            ' padded, so a point reaches every destination listed for its own postal code.
            Sql.Append("AND RIGHT('00000' + CONVERT(VARCHAR(5), R.CP_START), 5) = RIGHT('00000' + CONVERT(VARCHAR(5), p.CP), 5) ")
            ' This first band has no lower bound, so a TIEMPO of zero or below also lands in
            ' radius 5.
            Sql.Append("AND R.TIEMPO <= 5 ")


            Sql.Append("insert into [GALVALIA_2012].dbo.Cobertura_Marcas_PV (MARCA,ID_RED,IDZONA,IDCONCESION,IDPV,PUNTOVENTA,CP_START,LAT_START,LONG_START,CP_END,LAT_END,LONG_END,RADIO) ")
            Sql.Append("Select @marca,@idRed, p.IDZONA,p.IDCONCESION,p.IDPV,p.NOMBRE,RIGHT('00000' + CONVERT(VARCHAR(5), p.CP), 5), ")
            Sql.Append("r.LATITUD_START,r.LONGITUD_START, RIGHT('00000' + CONVERT(VARCHAR(5), r.CP_END),5), r.LATITUD_END, r.LONGITUD_END,10 ")
            Sql.Append("from [GALVALIA_2012].dbo.puntosventa_redes_7 p, administracionOnline.dbo.RUTAS_CP r, [GALVALIA_2012].dbo.concesion_redes_7 con ")
            Sql.Append("where p.ID_RED = @idRed and p.ID_RED=con.ID_RED and p.idzona=con.IDZONA and p.IDCONCESION=con.IDCONCESION and con.OPEN_POINT<>'1'")
            Sql.Append("AND RIGHT('00000' + CONVERT(VARCHAR(5), R.CP_START), 5) = RIGHT('00000' + CONVERT(VARCHAR(5), P.CP), 5) ")
            ' From here on, each band excludes its lower bound and includes its upper one, so the
            ' bands do not overlap and a route is inserted at most once.
            Sql.Append("AND R.TIEMPO > 5 and R.TIEMPO <= 10 ")

            Sql.Append("insert into [GALVALIA_2012].dbo.Cobertura_Marcas_PV (MARCA,ID_RED,IDZONA,IDCONCESION,IDPV,PUNTOVENTA,CP_START,LAT_START,LONG_START,CP_END,LAT_END,LONG_END,RADIO) ")
            Sql.Append("Select @marca,@idRed, p.IDZONA,p.IDCONCESION,p.IDPV,p.NOMBRE,RIGHT('00000' + CONVERT(VARCHAR(5), p.CP), 5), ")
            Sql.Append("r.LATITUD_START,r.LONGITUD_START, RIGHT('00000' + CONVERT(VARCHAR(5), r.CP_END),5), r.LATITUD_END, r.LONGITUD_END,15 ")
            Sql.Append("from [GALVALIA_2012].dbo.puntosventa_redes_7 p, administracionOnline.dbo.RUTAS_CP r, [GALVALIA_2012].dbo.concesion_redes_7 con ")
            Sql.Append("where p.ID_RED = @idRed and p.ID_RED=con.ID_RED and p.idzona=con.IDZONA and p.IDCONCESION=con.IDCONCESION and con.OPEN_POINT<>'1'")
            Sql.Append("AND RIGHT('00000' + CONVERT(VARCHAR(5), R.CP_START), 5) = RIGHT('00000' + CONVERT(VARCHAR(5), P.CP), 5) ")
            Sql.Append("AND R.TIEMPO > 10 and R.TIEMPO <= 15 ")


            Sql.Append("insert into [GALVALIA_2012].dbo.Cobertura_Marcas_PV (MARCA,ID_RED,IDZONA,IDCONCESION,IDPV,PUNTOVENTA,CP_START,LAT_START,LONG_START,CP_END,LAT_END,LONG_END,RADIO) ")
            Sql.Append("Select @marca,@idRed, p.IDZONA,p.IDCONCESION,p.IDPV,p.NOMBRE,RIGHT('00000' + CONVERT(VARCHAR(5), p.CP), 5), ")
            Sql.Append("r.LATITUD_START,r.LONGITUD_START, RIGHT('00000' + CONVERT(VARCHAR(5), r.CP_END),5), r.LATITUD_END, r.LONGITUD_END,20 ")
            Sql.Append("from [GALVALIA_2012].dbo.puntosventa_redes_7 p, administracionOnline.dbo.RUTAS_CP r, [GALVALIA_2012].dbo.concesion_redes_7 con ")
            Sql.Append("where p.ID_RED = @idRed and p.ID_RED=con.ID_RED and p.idzona=con.IDZONA and p.IDCONCESION=con.IDCONCESION and con.OPEN_POINT<>'1'")
            Sql.Append("AND RIGHT('00000' + CONVERT(VARCHAR(5), R.CP_START), 5) = RIGHT('00000' + CONVERT(VARCHAR(5), P.CP), 5) ")
            Sql.Append("AND R.TIEMPO > 15 and R.TIEMPO <= 20 ")

            Sql.Append("insert into [GALVALIA_2012].dbo.Cobertura_Marcas_PV (MARCA,ID_RED,IDZONA,IDCONCESION,IDPV,PUNTOVENTA,CP_START,LAT_START,LONG_START,CP_END,LAT_END,LONG_END,RADIO) ")
            Sql.Append("Select @marca,@idRed, p.IDZONA,p.IDCONCESION,p.IDPV,p.NOMBRE,RIGHT('00000' + CONVERT(VARCHAR(5), p.CP), 5), ")
            Sql.Append("r.LATITUD_START,r.LONGITUD_START, RIGHT('00000' + CONVERT(VARCHAR(5), r.CP_END),5), r.LATITUD_END, r.LONGITUD_END,25 ")
            Sql.Append("from [GALVALIA_2012].dbo.puntosventa_redes_7 p, administracionOnline.dbo.RUTAS_CP r, [GALVALIA_2012].dbo.concesion_redes_7 con ")
            Sql.Append("where p.ID_RED = @idRed and p.ID_RED=con.ID_RED and p.idzona=con.IDZONA and p.IDCONCESION=con.IDCONCESION and con.OPEN_POINT<>'1'")
            Sql.Append("AND RIGHT('00000' + CONVERT(VARCHAR(5), R.CP_START), 5) = RIGHT('00000' + CONVERT(VARCHAR(5), P.CP), 5) ")
            Sql.Append("AND R.TIEMPO > 20 and R.TIEMPO <= 25 ")

            Sql.Append("insert into [GALVALIA_2012].dbo.Cobertura_Marcas_PV (MARCA,ID_RED,IDZONA,IDCONCESION,IDPV,PUNTOVENTA,CP_START,LAT_START,LONG_START,CP_END,LAT_END,LONG_END,RADIO) ")
            Sql.Append("Select @marca,@idRed, p.IDZONA,p.IDCONCESION,p.IDPV,p.NOMBRE,RIGHT('00000' + CONVERT(VARCHAR(5), p.CP), 5), ")
            Sql.Append("r.LATITUD_START,r.LONGITUD_START, RIGHT('00000' + CONVERT(VARCHAR(5), r.CP_END),5), r.LATITUD_END, r.LONGITUD_END,30 ")
            Sql.Append("from [GALVALIA_2012].dbo.puntosventa_redes_7 p, administracionOnline.dbo.RUTAS_CP r, [GALVALIA_2012].dbo.concesion_redes_7 con ")
            Sql.Append("where p.ID_RED = @idRed and p.ID_RED=con.ID_RED and p.idzona=con.IDZONA and p.IDCONCESION=con.IDCONCESION and con.OPEN_POINT<>'1'")
            Sql.Append("AND RIGHT('00000' + CONVERT(VARCHAR(5), R.CP_START), 5) = RIGHT('00000' + CONVERT(VARCHAR(5), P.CP), 5) ")
            Sql.Append("AND R.TIEMPO > 25 and R.TIEMPO <= 30 ")

            Sql.Append("insert into [GALVALIA_2012].dbo.Cobertura_Marcas_PV (MARCA,ID_RED,IDZONA,IDCONCESION,IDPV,PUNTOVENTA,CP_START,LAT_START,LONG_START,CP_END,LAT_END,LONG_END,RADIO) ")
            Sql.Append("Select @marca,@idRed, p.IDZONA,p.IDCONCESION,p.IDPV,p.NOMBRE,RIGHT('00000' + CONVERT(VARCHAR(5), p.CP), 5), ")
            Sql.Append("r.LATITUD_START,r.LONGITUD_START, RIGHT('00000' + CONVERT(VARCHAR(5), r.CP_END),5), r.LATITUD_END, r.LONGITUD_END,35 ")
            Sql.Append("from [GALVALIA_2012].dbo.puntosventa_redes_7 p, administracionOnline.dbo.RUTAS_CP r, [GALVALIA_2012].dbo.concesion_redes_7 con ")
            Sql.Append("where p.ID_RED = @idRed and p.ID_RED=con.ID_RED and p.idzona=con.IDZONA and p.IDCONCESION=con.IDCONCESION and con.OPEN_POINT<>'1'")
            Sql.Append("AND RIGHT('00000' + CONVERT(VARCHAR(5), R.CP_START), 5) = RIGHT('00000' + CONVERT(VARCHAR(5), P.CP), 5) ")
            Sql.Append("AND R.TIEMPO > 30 and R.TIEMPO <= 35 ")

            Sql.Append("insert into [GALVALIA_2012].dbo.Cobertura_Marcas_PV (MARCA,ID_RED,IDZONA,IDCONCESION,IDPV,PUNTOVENTA,CP_START,LAT_START,LONG_START,CP_END,LAT_END,LONG_END,RADIO) ")
            Sql.Append("Select @marca,@idRed, p.IDZONA,p.IDCONCESION,p.IDPV,p.NOMBRE,RIGHT('00000' + CONVERT(VARCHAR(5), p.CP), 5), ")
            Sql.Append("r.LATITUD_START,r.LONGITUD_START, RIGHT('00000' + CONVERT(VARCHAR(5), r.CP_END),5), r.LATITUD_END, r.LONGITUD_END,40 ")
            Sql.Append("from [GALVALIA_2012].dbo.puntosventa_redes_7 p, administracionOnline.dbo.RUTAS_CP r, [GALVALIA_2012].dbo.concesion_redes_7 con ")
            Sql.Append("where p.ID_RED = @idRed and p.ID_RED=con.ID_RED and p.idzona=con.IDZONA and p.IDCONCESION=con.IDCONCESION and con.OPEN_POINT<>'1'")
            Sql.Append("AND RIGHT('00000' + CONVERT(VARCHAR(5), R.CP_START), 5) = RIGHT('00000' + CONVERT(VARCHAR(5), P.CP), 5) ")
            Sql.Append("AND R.TIEMPO > 35 and R.TIEMPO <= 40 ")

            Sql.Append("insert into [GALVALIA_2012].dbo.Cobertura_Marcas_PV (MARCA,ID_RED,IDZONA,IDCONCESION,IDPV,PUNTOVENTA,CP_START,LAT_START,LONG_START,CP_END,LAT_END,LONG_END,RADIO) ")
            Sql.Append("Select @marca,@idRed, p.IDZONA,p.IDCONCESION,p.IDPV,p.NOMBRE,RIGHT('00000' + CONVERT(VARCHAR(5), p.CP), 5), ")
            Sql.Append("r.LATITUD_START,r.LONGITUD_START, RIGHT('00000' + CONVERT(VARCHAR(5), r.CP_END),5), r.LATITUD_END, r.LONGITUD_END,45 ")
            Sql.Append("from [GALVALIA_2012].dbo.puntosventa_redes_7 p, administracionOnline.dbo.RUTAS_CP r, [GALVALIA_2012].dbo.concesion_redes_7 con ")
            Sql.Append("where p.ID_RED = @idRed and p.ID_RED=con.ID_RED and p.idzona=con.IDZONA and p.IDCONCESION=con.IDCONCESION and con.OPEN_POINT<>'1'")
            Sql.Append("AND RIGHT('00000' + CONVERT(VARCHAR(5), R.CP_START), 5) = RIGHT('00000' + CONVERT(VARCHAR(5), P.CP), 5) ")
            Sql.Append("AND R.TIEMPO > 40 and R.TIEMPO <= 45 ")

            Sql.Append("insert into [GALVALIA_2012].dbo.Cobertura_Marcas_PV (MARCA,ID_RED,IDZONA,IDCONCESION,IDPV,PUNTOVENTA,CP_START,LAT_START,LONG_START,CP_END,LAT_END,LONG_END,RADIO) ")
            Sql.Append("Select @marca,@idRed, p.IDZONA,p.IDCONCESION,p.IDPV,p.NOMBRE,RIGHT('00000' + CONVERT(VARCHAR(5), p.CP), 5), ")
            Sql.Append("r.LATITUD_START,r.LONGITUD_START, RIGHT('00000' + CONVERT(VARCHAR(5), r.CP_END),5), r.LATITUD_END, r.LONGITUD_END,50 ")
            Sql.Append("from [GALVALIA_2012].dbo.puntosventa_redes_7 p, administracionOnline.dbo.RUTAS_CP r, [GALVALIA_2012].dbo.concesion_redes_7 con ")
            Sql.Append("where p.ID_RED = @idRed and p.ID_RED=con.ID_RED and p.idzona=con.IDZONA and p.IDCONCESION=con.IDCONCESION and con.OPEN_POINT<>'1'")
            Sql.Append("AND RIGHT('00000' + CONVERT(VARCHAR(5), R.CP_START), 5) = RIGHT('00000' + CONVERT(VARCHAR(5), P.CP), 5) ")
            Sql.Append("AND R.TIEMPO > 45 and R.TIEMPO <= 50 ")

            Sql.Append("insert into [GALVALIA_2012].dbo.Cobertura_Marcas_PV (MARCA,ID_RED,IDZONA,IDCONCESION,IDPV,PUNTOVENTA,CP_START,LAT_START,LONG_START,CP_END,LAT_END,LONG_END,RADIO) ")
            Sql.Append("Select @marca,@idRed, p.IDZONA,p.IDCONCESION,p.IDPV,p.NOMBRE,RIGHT('00000' + CONVERT(VARCHAR(5), p.CP), 5), ")
            Sql.Append("r.LATITUD_START,r.LONGITUD_START, RIGHT('00000' + CONVERT(VARCHAR(5), r.CP_END),5), r.LATITUD_END, r.LONGITUD_END,55 ")
            Sql.Append("from [GALVALIA_2012].dbo.puntosventa_redes_7 p, administracionOnline.dbo.RUTAS_CP r, [GALVALIA_2012].dbo.concesion_redes_7 con ")
            Sql.Append("where p.ID_RED = @idRed and p.ID_RED=con.ID_RED and p.idzona=con.IDZONA and p.IDCONCESION=con.IDCONCESION and con.OPEN_POINT<>'1'")
            Sql.Append("AND RIGHT('00000' + CONVERT(VARCHAR(5), R.CP_START), 5) = RIGHT('00000' + CONVERT(VARCHAR(5), P.CP), 5) ")
            Sql.Append("AND R.TIEMPO > 50 and R.TIEMPO <= 55 ")

            Sql.Append("insert into [GALVALIA_2012].dbo.Cobertura_Marcas_PV (MARCA,ID_RED,IDZONA,IDCONCESION,IDPV,PUNTOVENTA,CP_START,LAT_START,LONG_START,CP_END,LAT_END,LONG_END,RADIO) ")
            Sql.Append("Select @marca,@idRed, p.IDZONA,p.IDCONCESION,p.IDPV,p.NOMBRE,RIGHT('00000' + CONVERT(VARCHAR(5), p.CP), 5), ")
            Sql.Append("r.LATITUD_START,r.LONGITUD_START, RIGHT('00000' + CONVERT(VARCHAR(5), r.CP_END),5), r.LATITUD_END, r.LONGITUD_END,60 ")
            Sql.Append("from [GALVALIA_2012].dbo.puntosventa_redes_7 p, administracionOnline.dbo.RUTAS_CP r, [GALVALIA_2012].dbo.concesion_redes_7 con ")
            Sql.Append("where p.ID_RED = @idRed and p.ID_RED=con.ID_RED and p.idzona=con.IDZONA and p.IDCONCESION=con.IDCONCESION and con.OPEN_POINT<>'1'")
            Sql.Append("AND RIGHT('00000' + CONVERT(VARCHAR(5), R.CP_START), 5) = RIGHT('00000' + CONVERT(VARCHAR(5), P.CP), 5) ")
            Sql.Append("AND R.TIEMPO > 55 and R.TIEMPO <= 60 ")

            Sql.Append("insert into [GALVALIA_2012].dbo.Cobertura_Marcas_PV (MARCA,ID_RED,IDZONA,IDCONCESION,IDPV,PUNTOVENTA,CP_START,LAT_START,LONG_START,CP_END,LAT_END,LONG_END,RADIO) ")
            Sql.Append("Select @marca,@idRed, p.IDZONA,p.IDCONCESION,p.IDPV,p.NOMBRE,RIGHT('00000' + CONVERT(VARCHAR(5), p.CP), 5), ")
            Sql.Append("r.LATITUD_START,r.LONGITUD_START, RIGHT('00000' + CONVERT(VARCHAR(5), r.CP_END),5), r.LATITUD_END, r.LONGITUD_END,65 ")
            Sql.Append("from [GALVALIA_2012].dbo.puntosventa_redes_7 p, administracionOnline.dbo.RUTAS_CP r, [GALVALIA_2012].dbo.concesion_redes_7 con ")
            Sql.Append("where p.ID_RED = @idRed and p.ID_RED=con.ID_RED and p.idzona=con.IDZONA and p.IDCONCESION=con.IDCONCESION and con.OPEN_POINT<>'1'")
            Sql.Append("AND RIGHT('00000' + CONVERT(VARCHAR(5), R.CP_START), 5) = RIGHT('00000' + CONVERT(VARCHAR(5), P.CP), 5) ")
            Sql.Append("AND R.TIEMPO > 60 and R.TIEMPO <= 65 ")

            Sql.Append("insert into [GALVALIA_2012].dbo.Cobertura_Marcas_PV (MARCA,ID_RED,IDZONA,IDCONCESION,IDPV,PUNTOVENTA,CP_START,LAT_START,LONG_START,CP_END,LAT_END,LONG_END,RADIO) ")
            Sql.Append("Select @marca,@idRed, p.IDZONA,p.IDCONCESION,p.IDPV,p.NOMBRE,RIGHT('00000' + CONVERT(VARCHAR(5), p.CP), 5), ")
            Sql.Append("r.LATITUD_START,r.LONGITUD_START, RIGHT('00000' + CONVERT(VARCHAR(5), r.CP_END),5), r.LATITUD_END, r.LONGITUD_END,70 ")
            Sql.Append("from [GALVALIA_2012].dbo.puntosventa_redes_7 p, administracionOnline.dbo.RUTAS_CP r, [GALVALIA_2012].dbo.concesion_redes_7 con ")
            Sql.Append("where p.ID_RED = @idRed and p.ID_RED=con.ID_RED and p.idzona=con.IDZONA and p.IDCONCESION=con.IDCONCESION and con.OPEN_POINT<>'1'")
            Sql.Append("AND RIGHT('00000' + CONVERT(VARCHAR(5), R.CP_START), 5) = RIGHT('00000' + CONVERT(VARCHAR(5), P.CP), 5) ")
            Sql.Append("AND R.TIEMPO > 65 and R.TIEMPO <= 70 ")

            Sql.Append("insert into [GALVALIA_2012].dbo.Cobertura_Marcas_PV (MARCA,ID_RED,IDZONA,IDCONCESION,IDPV,PUNTOVENTA,CP_START,LAT_START,LONG_START,CP_END,LAT_END,LONG_END,RADIO) ")
            Sql.Append("Select @marca,@idRed, p.IDZONA,p.IDCONCESION,p.IDPV,p.NOMBRE,RIGHT('00000' + CONVERT(VARCHAR(5), p.CP), 5), ")
            Sql.Append("r.LATITUD_START,r.LONGITUD_START, RIGHT('00000' + CONVERT(VARCHAR(5), r.CP_END),5), r.LATITUD_END, r.LONGITUD_END,75 ")
            Sql.Append("from [GALVALIA_2012].dbo.puntosventa_redes_7 p, administracionOnline.dbo.RUTAS_CP r, [GALVALIA_2012].dbo.concesion_redes_7 con ")
            Sql.Append("where p.ID_RED = @idRed and p.ID_RED=con.ID_RED and p.idzona=con.IDZONA and p.IDCONCESION=con.IDCONCESION and con.OPEN_POINT<>'1'")
            Sql.Append("AND RIGHT('00000' + CONVERT(VARCHAR(5), R.CP_START), 5) = RIGHT('00000' + CONVERT(VARCHAR(5), P.CP), 5) ")
            ' This is the last band. A route with TIEMPO above 75, or with a null TIEMPO, matches
            ' no insert and gives the point no row for that destination code.
            Sql.Append("AND R.TIEMPO > 70 and R.TIEMPO <= 75 ")

            'Cargar Los faltantes
            Sql.Append("insert into [GALVALIA_2012].dbo.Cobertura_Marcas_PV (MARCA,ID_RED,CP_END,LAT_END,LONG_END,RADIO) ")
            ' Adds the postal codes in territorio_7 that no earlier insert of this pair wrote as
            ' CP_END. These rows carry no point of sale, zone or concession, and RADIO 9999 keeps
            ' them apart from the 5 to 75 radii.
            Sql.Append("select @marca, @idRed, RIGHT('00000' + CONVERT(VARCHAR(5), a.CPOST),5),a.LATITUD,a.LONGITUD,9999 ")
            Sql.Append("from ")
            Sql.Append("(select * ")
            Sql.Append("from administracionOnline.dbo.territorio) a, ")
            ' For each uncovered code, b keeps the smallest latitude listed in territorio_7 as a
            ' single representative point.
            Sql.Append("(select cpost,min(LATITUD) as latitud ")
            Sql.Append("from administracionOnline.dbo.territorio_7 ")
            ' This runs after the fifteen inserts in the same batch, so it sees their rows and
            ' excludes every code they already reached.
            Sql.Append("where CPOST not in (select distinct CP_END ")
            Sql.Append("from [GALVALIA_2012].dbo.Cobertura_Marcas_PV ")
            Sql.Append("where MARCA = @marca and ID_RED = @idRed) ")
            Sql.Append("group by cpost) b ")
            Sql.Append("where a.cpost = b.cpost ")
            ' Joining back to territorio on the code and that latitude recovers the longitude. The
            ' GROUP BY collapses repeated identical points, but two entries sharing the minimal
            ' latitude with different longitudes still give two rows.
            Sql.Append("and a.LATITUD = b.latitud ")
            Sql.Append("group by a.CPOST,a.LATITUD,a.LONGITUD ")
            Sql.Append("order by a.cpost ")

            ' Copies zone names onto this network's rows by IDZONA. The filter is on ID_RED only,
            ' so rows of other brands for the same network are refreshed too. The RADIO 9999 rows
            ' have a null IDZONA, so their ZONA stays null.
            Sql.Append("update [GALVALIA_2012].dbo.Cobertura_Marcas_PV ")
            Sql.Append("set ZONA = z.NOMBRE ")
            Sql.Append("from (Select * from [GALVALIA_2012].dbo.zona_redes_7 where ID_RED = @idRed) z ")
            Sql.Append("where  [GALVALIA_2012].dbo.Cobertura_Marcas_PV.ID_RED=@idred and z.IDZONA = [GALVALIA_2012].dbo.Cobertura_Marcas_PV.IDZONA ")
            Sql.Append("and [GALVALIA_2012].dbo.Cobertura_Marcas_PV.IDZONA is not null ")

            ' Concession names follow the same pattern, matched by IDCONCESION alone among this
            ' network's concessions and skipping rows without a concession.
            Sql.Append("update [GALVALIA_2012].dbo.Cobertura_Marcas_PV ")
            Sql.Append("set CONCESION = z.NOMBRE ")
            Sql.Append("from (Select * from [GALVALIA_2012].dbo.concesion_redes_7 where ID_RED = @idRed) z ")
            Sql.Append("where [GALVALIA_2012].dbo.Cobertura_Marcas_PV.ID_RED=@idred and  z.IDCONCESION = [GALVALIA_2012].dbo.Cobertura_Marcas_PV.IDCONCESION ")
            Sql.Append("and [GALVALIA_2012].dbo.Cobertura_Marcas_PV.IDCONCESION is not null ")


            ' The population of a destination code is the sum of POB over all territorio_7 rows
            ' with that CPOST. Rows whose CP_END has no entry there keep a null value, which the
            ' next updates rely on.
            Sql.Append("update [GALVALIA_2012].dbo.Cobertura_Marcas_PV ")
            Sql.Append("set POBLACION_END = t.poblacion ")
            Sql.Append("from (SELECT CPOST,sum(POB) as poblacion ")
            Sql.Append("FROM administracionOnline.dbo.territorio_7 ")
            Sql.Append("group by CPOST) t ")
            ' Like the name updates, this filters by network only, so every brand's rows for the
            ' network get their population refreshed.
            Sql.Append("where [GALVALIA_2012].dbo.Cobertura_Marcas_PV.ID_RED=@idred and  t.CPOST = [GALVALIA_2012].dbo.Cobertura_Marcas_PV.CP_END ")


            ' Order matters here: the flag is derived from POBLACION_END being null, so this must
            ' run before the update that zeroes those nulls. Swapping them would leave every row
            ' flagged 0.
            Sql.Append("Update [GALVALIA_2012].dbo.Cobertura_Marcas_PV ")
            Sql.Append("set IS_MAPPOINT = 1 ")
            Sql.Append("where [GALVALIA_2012].dbo.Cobertura_Marcas_PV.ID_RED=@idred and  POBLACION_END is null ")

            ' Fills only rows still without a flag, so a 1 set just above, or already present on
            ' other brands' rows of this network, is kept.
            Sql.Append("Update [GALVALIA_2012].dbo.Cobertura_Marcas_PV ")
            Sql.Append("set IS_MAPPOINT = 0 ")
            Sql.Append("where [GALVALIA_2012].dbo.Cobertura_Marcas_PV.ID_RED=@idred and  IS_MAPPOINT is null ")

            ' After this, POBLACION_END is never null for this network, and IS_MAPPOINT = 1 is the
            ' only trace that no population was found.
            Sql.Append("Update [GALVALIA_2012].dbo.Cobertura_Marcas_PV ")
            Sql.Append("set POBLACION_END = 0 ")
            Sql.Append("where [GALVALIA_2012].dbo.Cobertura_Marcas_PV.ID_RED=@idred and  POBLACION_END is null ")

            ' The load time comes from the client machine's clock, not from the database server's.
            Dim dt7 As DateTime = Now
            ' Deleting and then inserting keeps a single load record per brand and network.
            Sql.Append("Delete from [GALVALIA_2012].dbo.Carga_Cobertura_Marcas_Pv where MARCA = @marca and id_red=@idred ")
            Sql.Append("Insert into [GALVALIA_2012].dbo.Carga_Cobertura_Marcas_Pv (MARCA,ID_RED,NOMBRE,FECHA_CARGA) ")
            ' The timestamp is written as yyyymmdd hh:mm:ss with a 24-hour clock and zero-padded
            ' parts. SQL Server reads this unseparated date form the same way under any language
            ' or date-format setting.
            Sql.Append("values(@marca,@idRed,'" & Replace(nombreRedAux, "'", "''") & "', convert(datetime, '" & dt7.Year & dt7.Month.ToString().PadLeft(2, "0"c) & dt7.Day.ToString().PadLeft(2, "0"c) & " " & dt7.Hour.ToString().PadLeft(2, "0"c) & ":" & dt7.Minute.ToString().PadLeft(2, "0"c) & ":" & dt7.Second.ToString().PadLeft(2, "0"c) & "')) ")

            ' Closes the transaction opened at the top; reaching it means every statement before
            ' it ran without error.
            Sql.Append(" COMMIT TRAN")

            ' The whole batch goes to the server as one string in a single call, so under
            ' XACT_ABORT a runtime error leaves none of its changes in place.
            WebDs.MyReader(Sql.ToString, True, "WEBDS_PASSWORD_PLACEHOLDER", "Table", UserInfo.DataBase)

        Catch ex As Exception
            ' Any failure, whether from building the text or from the database call, propagates to
            ' the caller; nothing is logged or recovered here.
            Throw ex

        End Try
    End Sub


End Class
