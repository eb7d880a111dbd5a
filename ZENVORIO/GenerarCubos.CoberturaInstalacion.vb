Imports System.Data.SqlClient
Imports System.Windows.Forms
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.XtraEditors
Imports DevExpress.XtraGrid.Columns
Imports System.Deployment.Application

Partial Module GenerarCubos

#Region "PopulateRecordset Cobertura de Instalacion"
    Public Function PopulateRecordsetCobInstalacion() As Boolean
        Try
            Dim sqlVinst As String = ""

            sqlVinst = sqlVinst + "DECLARE @TotMat INTEGER "
            sqlVinst = sqlVinst + "DECLARE @TotPob INTEGER "
            ' @TotMat is the market total. Registrations are summed per PRICARID, province, postal
            ' code, subchannel and channel, then summed again over the rows that pass the
            ' segmentation, product and optional filters below.
            sqlVinst = sqlVinst + "SELECT @TotMat = Sum(MMES) "
            sqlVinst = sqlVinst + "FROM (SELECT Sum(mmes) AS mmes,SUBCANAL,CANALES,PRICARID,idprov,CPOST "
            sqlVinst = sqlVinst + "FROM matrix_as "
            ' The end bound is 5 hours past strHasta, and it is also capped at 5 hours past
            ' strToday, so the effective end is the earlier of the two.
            sqlVinst = sqlVinst + "WHERE fecha BETWEEN '" & VarCobertura.strDesde & "' AND Dateadd (hh, 5, '" & VarCobertura.strHasta & "') "
            sqlVinst = sqlVinst + "AND fecha <= Dateadd (hh, 5, '" & VarCobertura.strToday & "') "
            ' When territorio is "Instalacion", the area is the set of postal codes of the
            ' concession named by instalacion in network idRed. Single quotes in the name are
            ' doubled so it stays one SQL literal. Any other territorio restricts by idProv
            ' instead.
            If VarCobertura.territorio = "Instalacion" Then
                sqlVinst = sqlVinst + "and CPOST in (SELECT DISTINCT cpost from red_redes where IDCONCESION = (SELECT IDCONCESION FROM Concesion_Redes where ID_RED = " & VarCobertura.idRed & " and NOMBRE = '" & Replace(VarCobertura.instalacion, "'", "''") & "') AND ID_RED = " & VarCobertura.idRed & ") "
            Else
                sqlVinst = sqlVinst + "AND idprov IN (" & VarCobertura.idProv & ") "
            End If
            sqlVinst = sqlVinst + "GROUP BY PRICARID,idprov,CPOST,SUBCANAL,CANALES) m, "
            sqlVinst = sqlVinst + "datos d,SEG_ID_SEGMENTACIONES s,administracionOnline.dbo.CANAL_SUBCANAL c "
            sqlVinst = sqlVinst + "WHERE  d.PRICARID = m.PRICARID AND s.PRICARID = d.PRICARID AND s.PRICARID = m.PRICARID AND c.DESGSUBCANAL = m.SUBCANAL "
            sqlVinst = sqlVinst + "and c.CANAL=m.CANALES "
            sqlVinst = sqlVinst + "AND s.ID_SEG = " & UserInfo.idSeg & " "
            sqlVinst = sqlVinst + "AND c.PRODUCT = '" & UserInfo.Product & "' "
            ' mercado, canal and combustible are pasted straight into IN( ), so each must already
            ' be a comma-separated SQL list. An empty string drops that filter.
            If VarCobertura.mercado <> "" Then
                sqlVinst = sqlVinst + "AND s.MERCADO IN(" & VarCobertura.mercado & ") "
            End If
            If VarCobertura.canal <> "" Then
                sqlVinst = sqlVinst + "and c.SUBCANAL IN(" & VarCobertura.canal & ") "
            End If
            If VarCobertura.combustible <> "" Then
                sqlVinst = sqlVinst + "and d.FUEL IN(" & VarCobertura.combustible & ") "
            End If
            ' Repeats the territory restriction on the outer query over the grouped rows.
            If VarCobertura.territorio = "Instalacion" Then
                sqlVinst = sqlVinst + "and m.CPOST in (SELECT DISTINCT cpost from red_redes where IDCONCESION = (SELECT IDCONCESION FROM Concesion_Redes where ID_RED = " & VarCobertura.idRed & " and NOMBRE = '" & Replace(VarCobertura.instalacion, "'", "''") & "') AND ID_RED = " & VarCobertura.idRed & ") "
            Else
                sqlVinst += "AND m.IDPROV = " & VarCobertura.idProv & " "
            End If
            ' @TotPob adds up pob per postal code in the same territory, then sums those per-code
            ' totals.
            sqlVinst = sqlVinst + "select @TotPob = SUM(totalpob) "
            sqlVinst = sqlVinst + "from( "
            sqlVinst = sqlVinst + "select distinct CPOST, SUM(pob) as totalpob "
            sqlVinst = sqlVinst + "from administracionOnline.dbo.territorio "
            If VarCobertura.territorio = "Instalacion" Then
                sqlVinst = sqlVinst + "where CPOST in (SELECT DISTINCT cpost FROM red_redes WHERE IDCONCESION = (select IDCONCESION from Concesion_Redes where ID_RED = " & VarCobertura.idRed & " and NOMBRE = '" & Replace(VarCobertura.instalacion, "'", "''") & "') AND ID_RED = " & VarCobertura.idRed & ") "
            Else
                sqlVinst = sqlVinst + "where IDPROV = " & VarCobertura.idProv & " "
            End If
            sqlVinst = sqlVinst + "group by cpost) a "

            ' The first non-empty filter opens with WHERE and later ones with and. For example,
            ' mercado empty, canal "1,2" and combustible "'D'" give "where canal IN(1,2) and
            ' combustible IN('D') ".
            Dim sqlFiltro As String = ""
            If VarCobertura.mercado <> "" Then
                sqlFiltro = sqlFiltro + "WHERE mercado IN(" & VarCobertura.mercado & ") "
            End If
            If VarCobertura.canal <> "" Then
                If sqlFiltro.Length > 0 Then sqlFiltro = sqlFiltro + "and canal IN(" & VarCobertura.canal & ") " Else sqlFiltro = sqlFiltro + "where canal IN(" & VarCobertura.canal & ") "
            End If
            If VarCobertura.combustible <> "" Then
                If sqlFiltro.Length > 0 Then sqlFiltro = sqlFiltro + "and combustible IN(" & VarCobertura.combustible & ") " Else sqlFiltro = sqlFiltro + "where combustible IN(" & VarCobertura.combustible & ") "
            End If

            ' With mostrarFiltros, one row is returned per market, channel and fuel. Otherwise
            ' rows are collapsed per radius, installation and postal range. Registrations and
            ' population are summed there, and the totals are averaged, which yields the total
            ' itself wherever it is equal on every row of a group.
            If VarCobertura.mostrarFiltros Then
                sqlVinst = sqlVinst + "SELECT RADIO as Radio, INSTALACION as Instalacion, CP_START, CP_END, MERCADO as Mercado, CANAL as Canal, "
                sqlVinst = sqlVinst + "COMBUSTIBLE as Combustible, MATRICULACIONES, TOTALMAT, POBLACION, TOTALPOB,@TotMat as TMercado, @TotPob as TPoblacion "
                sqlVinst = sqlVinst + "FROM " & VarCobertura.myTable & " " & sqlFiltro
            Else
                sqlVinst = sqlVinst + "SELECT RADIO as Radio, INSTALACION as Instalacion, CP_START, CP_END, "
                sqlVinst = sqlVinst + "sum(MATRICULACIONES) as MATRICULACIONES, avg(TOTALMAT) as TOTALMAT, sum(POBLACION) as POBLACION, "
                sqlVinst = sqlVinst + "avg(TOTALPOB) as TOTALPOB, avg(@TotMat) as TMercado, avg(@TotPob) as TPoblacion "
                sqlVinst = sqlVinst + "FROM " & VarCobertura.myTable & " " & sqlFiltro & " group by RADIO, INSTALACION, CP_START, CP_END "
            End If

            ' The coverage statements are prefixed with a copy of datos into the temporary table
            ' #datosD and with UserInfo.strUpdateModelos, which run first in the same batch.
            Funciones.sqlcubo = "select * into #datosD from datos " & UserInfo.strUpdateModelos & sqlVinst
        Catch ex As Exception
            MessageBox.Show("Error Generando Informe: " & vbNewLine & ex.Message, "Simmix", MessageBoxButtons.OK)
            Return False
        End Try

        Return True
    End Function
#End Region
End Module
