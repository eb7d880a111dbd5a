Option Explicit On
Imports Microsoft.VisualBasic
Imports Microsoft.Win32
Imports System
Imports System.Data.SqlClient
Imports DevExpress.XtraTreeList.Nodes
Imports DevExpress.XtraPivotGrid
Imports DevExpress.XtraCharts
Imports DevExpress.Data.PivotGrid
Imports System.Text.RegularExpressions
Imports System.Windows.Forms
Imports NorraNix
Imports DevExpress.XtraEditors
Imports DevExpress.XtraBars.Docking2010.Views
Imports SIMMIX.Declaraciones

Partial Module Funciones


    ''' <summary>
    ''' Translates the labels a user picks for report fields into the column names used in SQL, and
    ''' builds the SQL batch for a coverage report. TraduceCampo and TraduceCampo_Ventas read the
    ''' module-level agrTerritorio. When it names the column being requested, they return "agtr"
    ''' instead, so the active territorial grouping column replaces the plain one.
    ''' PopulateRecordsetCobInstalacion does not run any query. It builds a T-SQL batch from the
    ''' VarCobertura and UserInfo settings and leaves it in Funciones.sqlcubo for a caller to
    ''' execute. It reports success through its Boolean result.
    ''' </summary>
    Function TraduceCampo(ByVal Nombre As String)
        Select Case Nombre
            ' Select Case takes the first match, so if a runtime level name in UserInfo.nivelesRed
            ' equals a literal listed earlier, the earlier case wins. Example: with agrTerritorio
            ' = "rnombre", "Región" gives "agtr"; with any other value it gives "rnombre".
            Case "Región" : If agrTerritorio = "rnombre" Then TraduceCampo = "agtr" Else TraduceCampo = "rnombre"
            Case UserInfo.nivelesRed.Nivel1 : If agrTerritorio = "anombre" Then TraduceCampo = "agtr" Else TraduceCampo = "anombre"
            Case UserInfo.nivelesRed.Nivel2 : If agrTerritorio = "znombre" Then TraduceCampo = "agtr" Else TraduceCampo = "znombre"
            Case UserInfo.nivelesRed.Nivel3 : If agrTerritorio = "cnombre" Then TraduceCampo = "agtr" Else TraduceCampo = "cnombre"
            Case UserInfo.nivelesRed.Nivel4 : If agrTerritorio = "pnombre" Then TraduceCampo = "agtr" Else TraduceCampo = "pnombre"
            ' The code, dimension and id variants of the network levels never switch to "agtr",
            ' unlike the name levels above.
            Case UserInfo.nivelesRed.Nivel3_Cod : TraduceCampo = "codconcesion"
            Case UserInfo.nivelesRed.Nivel4_Cod : TraduceCampo = "codpv"
            Case UserInfo.nivelesRed.Nivel3_DimConc : TraduceCampo = "codcnombre"
            Case UserInfo.nivelesRed.Nivel4_DimConc : TraduceCampo = "codpnombre"
            Case UserInfo.nivelesRed.Nivel1_Id : TraduceCampo = "idarma"
            Case UserInfo.nivelesRed.Nivel2_Id : TraduceCampo = "idzona"
            Case UserInfo.nivelesRed.Nivel3_Id : TraduceCampo = "idconcesion"
            Case UserInfo.nivelesRed.Nivel4_Id : TraduceCampo = "idpv"
            Case "Provincia" : If agrTerritorio = "nprov" Then TraduceCampo = "agtr" Else TraduceCampo = "nprov"
            Case "Municipio" : If agrTerritorio = "nmuni" Then TraduceCampo = "agtr" Else TraduceCampo = "nmuni"
            Case "Municipio-Cp" : If agrTerritorio = "nmunicp" Then TraduceCampo = "agtr" Else TraduceCampo = "nmunicp"
            Case "Cp" : If agrTerritorio = "cpost" Then TraduceCampo = "agtr" Else TraduceCampo = "cpost"
            Case "Licencia" : TraduceCampo = "bodytype"
            Case "Mercado" : TraduceCampo = "mercado"
            Case "Segmento" : TraduceCampo = "seg"
            Case "SubSegmento" : TraduceCampo = "subseg"
            Case UserInfo.Segm3 : TraduceCampo = "segmento3"
            Case UserInfo.Segm4 : TraduceCampo = "segmento4"
            Case "Marca" : TraduceCampo = "marca"
            Case "Modelo" : TraduceCampo = "modelo"
            Case "Versión" : TraduceCampo = "version"
            Case "Acabado" : TraduceCampo = "acabado"
            Case "Homologación" : TraduceCampo = "homologacion"
            Case "Tipo Vehículo" : TraduceCampo = "tipo_vehiculo"
            Case "Niv.Emisiones" : TraduceCampo = "ADIC1"
            ' Several labels can share one column, so the mapping is not reversible: "Serie" and
            ' "Model Year" both give "modelyear".
            Case "Serie", "Model Year" : TraduceCampo = "modelyear"
            Case "Año Inicial", "Año Serie", "Año Cese" : TraduceCampo = "serieanio"
            Case "Mes Inicial", "Mes Serie", "Mes Cese" : TraduceCampo = "seriemes"
            Case "Body Type" : TraduceCampo = "bodytype"
            Case "Nº Ptas", "Ciclos" : TraduceCampo = "nptas"
            ' Every time-grouping label returns the same "fecha" column, so the returned name
            ' alone does not tell these granularities apart.
            Case "Año + Mes", "Trimestre + Mes", "Tiempos", "Acumulado", "Acum. japonés", "Mes + Semana", "Semana + Dia", "Mes + Semana", "Semana + Dia", "Año", "Mes", "Dia" : TraduceCampo = "fecha"
            Case "AñoAcum" : TraduceCampo = "strAnio"
            Case "MesAcum" : TraduceCampo = "strMes"
            Case "Año / Mes" : TraduceCampo = "AnioMes"
            Case "01 / Mes / Año" : TraduceCampo = "AnioMes01"
            Case "Tracción" : TraduceCampo = "traccion"
            Case "CV" : TraduceCampo = "cv"
            Case "CC" : TraduceCampo = "cc"
            Case "Fuel" : TraduceCampo = "fuel"
            Case "Nº Cilindros" : TraduceCampo = "numcil"
            Case "Cambio" : TraduceCampo = "cambio"
            Case "Renting" : TraduceCampo = "renting"
            Case "Canales" : TraduceCampo = "canales"
            Case "Dsg SubCanales" : TraduceCampo = "desgsubcanal"
            Case "SubCanales" : TraduceCampo = "subcanal"
            Case "Tipo Matricula" : TraduceCampo = "clsmat"
            Case "Actividad", "Catalogado" : TraduceCampo = "pfpj"
            Case "Servicio" : TraduceCampo = "servicio"

            Case "Cilindrada" : TraduceCampo = "trCCAg"
            Case "Potencia" : TraduceCampo = "trCVAg"
            Case "Tara" : TraduceCampo = "trPesoAg"
            Case "Batalla" : TraduceCampo = "trBatallaAg"
            Case "PMA" : TraduceCampo = "trPMAAg"
            Case "Altura" : TraduceCampo = "trAlturaAg"
            Case "Longitud" : TraduceCampo = "trLongitudAg"
            Case "Anchura" : TraduceCampo = "trAnchuraAg"
            Case "Autonomía Elect." : TraduceCampo = "trAutonElectrAg"
            Case "Etiqueta" : TraduceCampo = "ECO_Classification"
            Case "Estrellas NCAP" : TraduceCampo = "EuroNCAP"
            Case "Nº Plazas" : TraduceCampo = "nplaz"
            Case "Precio" : TraduceCampo = "trPrecioAg"
            ' "Promoción" and "Precio descuento" both resolve to the same aggregated price column.
            Case "Promoción" : TraduceCampo = "trPrecioDescAg"
            Case "Precio descuento" : TraduceCampo = "trPrecioDescAg"
            Case "Equipamiento" : TraduceCampo = "trEquipaientoAg"

            ' Some results keep spaces or slashes and mirror the label, so a returned value is not
            ' always a bare identifier.
            Case "Marca / Modelo" : TraduceCampo = "marca / modelo"
            Case "Marca y Modelo" : TraduceCampo = "marca y modelo"
            Case "Marca Modelo BT" : TraduceCampo = "Marca Modelo BT"
            Case "Variante" : TraduceCampo = "variante"
            Case "Variante2" : TraduceCampo = "variante2"
            Case "Cubicaje" : TraduceCampo = "cubicaje"
            Case "Bastidor" : TraduceCampo = "bastidor"
            Case "Mar / Mod / Ver" : TraduceCampo = "marca / modelo / version"


            Case "Edad Usado" : TraduceCampo = "edad_usado"
            Case "Edad VN" : TraduceCampo = "edad_vn"
            Case "Tr. Edad Usado" : TraduceCampo = "trUsadoAg"
            Case "Tr. Edad VN" : TraduceCampo = "trVNAg"


            Case "Agrupados Canales" : TraduceCampo = "trCanalesAg"
            Case "Agrp Subcanales" : TraduceCampo = "trSubCanalesAg"
            Case "Agrp Mercados" : TraduceCampo = "trMercadosAg"
            Case "Agrp SubSegmentos" : TraduceCampo = "trSubSegmentosAg"
            Case "Agrp Segmentos" : TraduceCampo = "trSegmentosAg"
            Case "Emisiones" : TraduceCampo = "trEmisionesAg"
            Case "Co2" : TraduceCampo = "trCo2Ag"
            Case "Emisiones WLTP" : TraduceCampo = "trEmisionesWLTPAg"
            Case "Co2 WLTP" : TraduceCampo = "trCo2WLTPAg"
            Case "Consumo" : TraduceCampo = "consumo"
            Case "Gasto medio" : TraduceCampo = "gastomedio"
            Case "Agrupados Body Type" : TraduceCampo = "trBodyTypeAg"
            Case "Agrupados Cambio" : TraduceCampo = "trCambioAg"
            Case "Agrupados Tracción" : TraduceCampo = "trTraccionAg"
            Case "Agrupados Fuel" : TraduceCampo = "trFuelAg"
            Case "Agrupados Modelo" : TraduceCampo = "trModeloAg"

            Case "AñoVO" : TraduceCampo = "AnioVO"
            Case "EdadVO" : TraduceCampo = "EdadVO"

            Case "Habitat" : TraduceCampo = "habitat"

            ' These labels pass through unchanged as their own column names.
            Case "Real/Prev." : TraduceCampo = "Real/Prev."

            Case "G.Nivel 1" : TraduceCampo = "G.Nivel 1"
            Case "G.Nivel 2" : TraduceCampo = "G.Nivel 2"
            Case "G.Nivel 3" : TraduceCampo = "G.Nivel 3"

            Case "Capacidad batería" : TraduceCampo = "Battery_Capacity"
            Case "Tiempo de carga" : TraduceCampo = "Battery_Loadtime"
            Case "KW motor eléctrico" : TraduceCampo = "KW_2nd"

            Case Else
                ' The name is wrapped in single quotes before the check. When the check passes,
                ' the label itself is returned; any other unknown label falls back to
                ' "SUBGRUPOSMARCA".
                If is_AlgunaDefinicionAño("'" & Nombre & "'") Then
                    TraduceCampo = Nombre
                Else
                    TraduceCampo = "SUBGRUPOSMARCA"
                End If
        End Select

    End Function
    ''' <summary>
    ''' Applies the same "agtr" substitution to sale-location columns, which keep their own names
    ''' otherwise. Example: with agrTerritorio = "nprov", "prov_venta" gives "agtr", while
    ''' "zona_venta" stays "zona_venta". Unlisted names are returned unchanged.
    ''' </summary>
    Function TraduceCampo_Ventas(ByVal Nombre As String)
        Select Case Nombre
            Case "zona_venta" : If agrTerritorio = "znombre" Then TraduceCampo_Ventas = "agtr" Else TraduceCampo_Ventas = Nombre
            Case "nombre_venta" : If agrTerritorio = "cnombre" Then TraduceCampo_Ventas = "agtr" Else TraduceCampo_Ventas = Nombre
            Case "prov_venta" : If agrTerritorio = "nprov" Then TraduceCampo_Ventas = "agtr" Else TraduceCampo_Ventas = Nombre
            Case "nmuni_venta" : If agrTerritorio = "nmuni" Then TraduceCampo_Ventas = "agtr" Else TraduceCampo_Ventas = Nombre
            Case "cp_venta" : If agrTerritorio = "cpost" Then TraduceCampo_Ventas = "agtr" Else TraduceCampo_Ventas = Nombre
            Case Else
                TraduceCampo_Ventas = Nombre
        End Select
    End Function

    ''' <summary>
    ''' Builds a three-statement batch: two totals are computed into variables, then a final SELECT
    ''' reads them. If any exception occurs while assembling the text, a message box is shown and
    ''' the function returns False before sqlcubo is assigned, so sqlcubo keeps whatever value it
    ''' had.
    ''' </summary>
    Public Function PopulateRecordsetCobInstalacion() As Boolean

        Try

            Dim strSql As String = ""
            ' Doubles each single quote so the installation name fits inside the quoted SQL
            ' literals used in the three postal-code subqueries below.
            Dim instalacionSql As String = Replace(VarCobertura.instalacion, "'", "''")
            strSql = strSql & "DECLARE @TotMat INTEGER "
            strSql = strSql & "DECLARE @TotPob INTEGER "

            ' @TotMat adds up registrations from a subquery that is first grouped by vehicle,
            ' province, postal code and channel, and then joined to the segmentation and channel
            ' tables.
            strSql = strSql & "SELECT @TotMat = Sum(MMES) "
            strSql = strSql & "FROM (SELECT Sum(mmes) AS mmes,SUBCANAL,CANALES,PRICARID,idprov,CPOST "
            strSql = strSql & "FROM matrix_as "
            ' The upper bound is pushed 5 hours past strHasta, and a second bound caps it at 5
            ' hours past strToday. When strHasta is later than strToday, the second condition is
            ' the one that limits rows.
            strSql = strSql & "WHERE fecha BETWEEN '" & VarCobertura.strDesde & "' AND Dateadd (hh, 5, '" & VarCobertura.strHasta & "') "
            strSql = strSql & "AND fecha <= Dateadd (hh, 5, '" & VarCobertura.strToday & "') "
            ' The territory restriction is either the postal codes served by the named
            ' installation within network idRed, or the province list in idProv.
            If VarCobertura.territorio = "Instalacion" Then
                ' The installation lookup is compared with "=", so it must return at most one
                ' concession row for that name and network.
                strSql = strSql + "and CPOST in (SELECT DISTINCT cpost from red_redes_7 where IDCONCESION = (SELECT IDCONCESION FROM concesion_redes_7 where ID_RED = " & VarCobertura.idRed & " and NOMBRE = '" & instalacionSql & "') AND ID_RED = " & VarCobertura.idRed & ") "
            Else
                strSql = strSql & "AND idprov IN (" & VarCobertura.idProv & ") "
            End If
            ' The inner aggregate is joined with comma-style joins. The WHERE clause below carries
            ' all the join conditions between matrix rows, vehicle data, segmentation and channel
            ' mapping.
            strSql = strSql & "GROUP BY PRICARID,idprov,CPOST,SUBCANAL,CANALES) m, "
            strSql = strSql & "datos d,SEG_ID_SEGMENTACIONES ,administracionOnline.dbo.CANAL_SUBCANAL c "
            strSql = strSql & "WHERE  d.PRICARID = m.PRICARID AND SEG_ID_SEGMENTACIONES.PRICARID = d.PRICARID AND SEG_ID_SEGMENTACIONES.PRICARID = m.PRICARID AND c.DESGSUBCANAL = m.SUBCANAL "
            strSql = strSql & "and c.CANAL=m.CANALES "
            ' Restricts the totals to the user's segmentation id and product, both inserted as
            ' given.
            strSql = strSql & "AND SEG_ID_SEGMENTACIONES.ID_SEG = " & UserInfo.idSeg & " "
            strSql = strSql & "AND c.PRODUCT = '" & UserInfo.Product & "' "
            ' Each optional filter is appended only when its string is non-empty. The string is
            ' placed verbatim inside IN(), so it must already be a comma-separated list of SQL
            ' values.
            If VarCobertura.mercado <> "" Then strSql = strSql & "AND SEG_ID_SEGMENTACIONES.MERCADO IN(" & VarCobertura.mercado & ") "
            If VarCobertura.canal <> "" Then strSql = strSql & "and c.SUBCANAL IN(" & VarCobertura.canal & ") "
            If VarCobertura.combustible <> "" Then strSql = strSql & "and d.FUEL IN(" & VarCobertura.combustible & ") "
            If VarCobertura.territorio = "Instalacion" Then
                strSql = strSql + "and m.CPOST in (SELECT DISTINCT cpost from red_redes_7 where IDCONCESION = (SELECT IDCONCESION FROM concesion_redes_7 where ID_RED = " & VarCobertura.idRed & " and NOMBRE = '" & instalacionSql & "') AND ID_RED = " & VarCobertura.idRed & ") "
            Else
                ' Repeats the territory restriction on the outer query, this time comparing IDPROV
                ' with equality rather than IN.
                strSql = strSql & "AND m.IDPROV = " & VarCobertura.idProv & " "
            End If

            ' @TotPob adds population per postal code from the user's territory table, then sums
            ' those per-code totals over the same territory.
            strSql = strSql & "select @TotPob = SUM(totalpob) "
            strSql = strSql & "from( "
            strSql = strSql & "select distinct CPOST, SUM(pob) as totalpob "
            strSql = strSql & "from " & UserInfo.tablaTerritorio & " "
            If VarCobertura.territorio = "Instalacion" Then
                strSql = strSql & "where CPOST in (SELECT DISTINCT cpost FROM red_redes_7 WHERE IDCONCESION = (select IDCONCESION from concesion_redes_7 where ID_RED = " & VarCobertura.idRed & " and NOMBRE = '" & instalacionSql & "') AND ID_RED = " & VarCobertura.idRed & ") "
            Else
                strSql = strSql & "where IDPROV = " & VarCobertura.idProv & " "
            End If
            strSql = strSql & "group by cpost) a "

            ' Builds the filter for the final SELECT: the first present filter opens with WHERE
            ' and later ones use AND. Example: with mercado empty and canal and combustible set,
            ' the result is "where canal IN(...) and combustible IN(...)".
            Dim sqlWhere As String = ""
            If VarCobertura.mercado <> "" Then
                sqlWhere = sqlWhere & "WHERE mercado IN(" & VarCobertura.mercado & ") "
            End If
            If VarCobertura.canal <> "" Then
                If sqlWhere.Length > 0 Then
                    sqlWhere = sqlWhere & "and canal IN(" & VarCobertura.canal & ") "
                Else
                    sqlWhere = sqlWhere & "where canal IN(" & VarCobertura.canal & ") "
                End If
            End If
            If VarCobertura.combustible <> "" Then
                If sqlWhere.Length > 0 Then
                    sqlWhere = sqlWhere & "and combustible IN(" & VarCobertura.combustible & ") "
                Else
                    sqlWhere = sqlWhere & "where combustible IN(" & VarCobertura.combustible & ") "
                End If
            End If

            ' With filters shown, one row comes back per market, channel and fuel combination.
            ' Otherwise rows are collapsed per radius, installation and postal range.
            If VarCobertura.mostrarFiltros = True Then
                strSql = strSql & "SELECT RADIO as Radio, INSTALACION as Instalacion, CP_START, CP_END, MERCADO as Mercado, CANAL as Canal, "
                strSql = strSql & "COMBUSTIBLE as Combustible, MATRICULACIONES, TOTALMAT, POBLACION, TOTALPOB,@TotMat as TMercado, @TotPob as TPoblacion "
                strSql = strSql & "FROM " & VarCobertura.myTable & " " & sqlWhere
            Else
                strSql = strSql & "SELECT RADIO as Radio, INSTALACION as Instalacion, CP_START, CP_END, "
                ' Per-row counts are summed, while the repeated totals are averaged so they are
                ' not multiplied by the number of merged rows. Example: two rows each with
                ' TOTALMAT 500 give 500, not 1000.
                strSql = strSql & "sum(MATRICULACIONES) as MATRICULACIONES, avg(TOTALMAT) as TOTALMAT, sum(POBLACION) as POBLACION, "
                strSql = strSql & "avg(TOTALPOB) as TOTALPOB, avg(@TotMat) as TMercado, avg(@TotPob) as TPoblacion "
                strSql = strSql & "FROM " & VarCobertura.myTable & " " & sqlWhere & " group by RADIO, INSTALACION, CP_START, CP_END "
            End If

            ' The finished batch is only stored here; it is executed outside this function.
            Funciones.sqlcubo = strSql

        Catch ex As Exception
            XtraMessageBox.Show("Error Generando Informe: " & vbNewLine & ex.Message, "Simmix", MessageBoxButtons.OK)
            PopulateRecordsetCobInstalacion = False
            Exit Function
        End Try

        ' Reached only when the whole Try block finished without an exception.
        PopulateRecordsetCobInstalacion = True
    End Function

End Module
