' Reads dealer coverage for a postal code and sales-point locations from the database. Each query
' is a constant with @-named placeholders, which a method fills by plain text replacement, quoting
' every value through literalSql. The query then runs through MyReader against the database named
' by BbDd. The coverage methods map rows to InforConcExcel_Model objects, and the pushpin methods
' return the table as it comes; all of them return Nothing on failure instead of throwing.
Imports PELRAVEL_Base.WebDs
Public Class mapaSeleccion_DAO

    Private Const SELECT_CONCESION_Y_MATRICULAS_DESDE_CP As String =
    " SELECT t.PuntoVenta," &
    "        t.Provincia," &
    "        t.Municipio," &
    "        t.CPOST," &
    "        t.SPLIT," &
    "        case when M.mmes is null then 0 else (t.SPLIT * M.mmes) / 100 end AS Matriculas" &
    " FROM (" &
    "     SELECT SUM(mmes) AS mmes," &
    "            idprov," &
    "            nmuni," &
    "            cpost" &
    "     FROM  matrix_as" &
    " WHERE" &
    "           CANALES <> 'RAC'" &
    "     GROUP BY idprov," &
    "              nmuni," &
    "              cpost" &
    ") M" &
    " right join (" &
    "     SELECT p.Nombre AS PuntoVenta," &
    "            pr.Provincia," &
    "            r.IDPROV," &
    "            r.NMUNI AS Municipio," &
    "            r.CPOST," &
    "            r.SPLIT" &
    "     FROM puntosventa_Redes_7 p," &
    "          red_redes_7 r," &
    "          administracionOnline.dbo.ProvinciasDefaultOnline pr" &
    "     WHERE r.ID_RED = @Id_Red" &
    "           AND r.CPOST = @Cpost" &
    "           AND r.IDARMA = p.IDARMA" &
    "           AND r.ID_RED = p.ID_RED" &
    "           AND r.IDZONA = p.IDZONA" &
    "           AND r.IDCONCESION = p.IDCONCESION" &
    "          AND r.IDPV = p.IDPV" &
    "           AND r.IDPROV = pr.IdProv" &
    ") T" &
    " ON m.IDPROV = t.idprov" &
    "       AND m.NMUNI = t.Municipio" &
    "       AND m.CPOST = t.CPOST" &
    " ORDER BY provincia," &
    "          Municipio," &
    "          CPOST," &
    "          SPLIT DESC"

    Private Const SELECT_CONCESION_Y_MATRICULAS_DESDE_CP_RED_WORKING As String =
    " SELECT t.PuntoVenta," &
    "        t.Provincia," &
    "        t.Municipio," &
    "        t.CPOST," &
    "        t.SPLIT," &
    "        case when M.mmes is null then 0 else (t.SPLIT * M.mmes) / 100 end AS Matriculas" &
    " FROM (" &
    "     SELECT SUM(mmes) AS mmes," &
    "            idprov," &
    "            nmuni," &
    "            cpost" &
    "     FROM  matrix_as" &
    " WHERE" &
    "           CANALES <> 'RAC'" &
    "     GROUP BY idprov," &
    "              nmuni," &
    "              cpost" &
    ") M" &
    " right join (" &
    "     SELECT p.Nombre AS PuntoVenta," &
    "            pr.Provincia," &
    "            r.IDPROV," &
    "            r.NMUNI AS Municipio," &
    "            r.CPOST," &
    "            r.SPLIT" &
    "     FROM puntosventa_7 p," &
    "          red_7 r," &
    "          administracionOnline.dbo.ProvinciasDefaultOnline pr" &
    "     WHERE r.CPOST = @Cpost" &
    "           AND r.IDARMA = p.IDARMA" &
    "           AND r.IDZONA = p.IDZONA" &
    "           AND r.IDCONCESION = p.IDCONCESION" &
    "          AND r.IDPV = p.IDPV" &
    "           AND r.IDPROV = pr.IdProv" &
    "           AND r.IdUnico = p.IdUnico" &
    "           AND r.IdUnico = @IdUnico" &
    ") T" &
    " ON m.IDPROV = t.idprov" &
    "       AND m.NMUNI = t.Municipio" &
    "       AND m.CPOST = t.CPOST" &
    " ORDER BY provincia," &
    "          Municipio," &
    "          CPOST," &
    "          SPLIT DESC"

    Private Const SELECT_CONCESION_MAT_PARQUE_DESDE_CP As String =
    " SELECT MT.PuntoVenta, MT.Provincia, MT.Municipio, MT.CPOST, MT.SPLIT, MT.Matriculas," &
    " case when P.parque Is null then 0 else cast((MT.SPLIT * P.Parque) / 100 as int) end AS Parque " &
    " from (" &
    "   SELECT t.PuntoVenta, t.Provincia, t.Municipio, t.IdProv,t.CPOST, t.SPLIT, " &
    " Case when M.mmes Is null then 0 else (t.SPLIT * M.mmes) / 100 end AS Matriculas " &
    " FROM " &
    " (" &
    "   SELECT SUM(mmes) AS mmes, idprov, nmuni, cpost FROM  matrix_as WHERE " &
    " CPOST =  @Cpost          And CANALES <> 'RAC' GROUP BY idprov, nmuni, cpost " &
    " ) M " &
    " right join " &
    " ( " &
    "   SELECT p.Nombre AS PuntoVenta, pr.Provincia, r.IDPROV, r.NMUNI AS Municipio, r.CPOST, r.SPLIT " &
    " From puntosventa_Redes_7 p, red_redes_7 r, administracionOnline.dbo.ProvinciasDefaultOnline pr  WHERE r.ID_RED = @Id_Red" &
    " AND r.CPOST =  @Cpost " &
    " And r.IDARMA = p.IDARMA" &
    " And r.ID_RED = p.ID_RED" &
    " And r.IDZONA = p.IDZONA " &
    " AND r.IDCONCESION = p.IDCONCESION" &
    " AND r.IDPV = p.IDPV" &
    " AND r.IDPROV = pr.IdProv " &
    " ) T " &
    " ON m.IDPROV = t.idprov AND m.NMUNI = t.Municipio AND m.CPOST = t.CPOST " &
    " ) MT" &
    " left join " &
    " ( " &
    " SELECT SUM(PARQUE) AS parque, prv as idprov, nmun as nmuni, cpost " &
    " FROM  DALROVAN.dbo.PARQUE_FINAL where CPOST= @Cpost and AAPRQ>=@añosParque" &
    " GROUP BY prv, nmun, cpost " &
    " ) P " &
    "   On MT.IDPROV = P.idprov AND MT.Municipio = P.NMUNI " &
    " AND MT.CPOST = P.CPOST " &
    " ORDER BY provincia, Municipio, CPOST, SPLIT DESC"

    ''' <summary>
    ''' Returns contact data and coordinates of one network's sales points, keeping only rows whose
    ''' longitude and latitude are both numeric and nonzero, so each row carries usable map
    ''' coordinates.
    ''' </summary>
    Private Const PUSHPIN_PUNTOS_VENTA_ID_RED As String =
    " SELECT NOMBRE, CODPV, DIRECCION, PROVINCIA, MUNICIPIO, CP, TLFNO, FAX, EMAIL, CONTACTO," &
    "       LONGITUD, " &
    "       LATITUD" &
    " FROM [puntosventa_Redes_7]" &
    " WHERE ID_RED = @Id_Red" &
    "       AND (ISNUMERIC(LONGITUD) = 1" &
    "            AND ISNUMERIC(LATITUD) = 1)" &
    "       AND (LONGITUD <> 0" &
    "            AND LATITUD <> 0)"

    ''' <summary>
    ''' Same pushpin columns and coordinate filter, taken from puntosventa_7 for one IdUnico.
    ''' </summary>
    Private Const PUSHPIN_PUNTOS_VENTA_IDUNICO As String =
    " SELECT NOMBRE, CODPV, DIRECCION, PROVINCIA, MUNICIPIO, CP, TLFNO, FAX, EMAIL, CONTACTO," &
    "       LONGITUD, " &
    "       LATITUD" &
    " FROM [puntosventa_7]" &
    " WHERE IDUNICO = @IdUnico" &
    "       AND (ISNUMERIC(LONGITUD) = 1" &
    "            AND ISNUMERIC(LATITUD) = 1)" &
    "       AND (LONGITUD <> 0" &
    "            AND LATITUD <> 0)"

    ''' <summary>
    ''' Turns any value into a quoted SQL string literal, doubling embedded single quotes so they
    ''' stay part of the value: O'Neil becomes 'O''Neil'.
    ''' </summary>
    Private Shared Function literalSql(valor As Object) As String
        Return String.Format("'{0}'", Convert.ToString(valor).Replace("'", "''"))
    End Function

    Friend Function getConcesionYMatriculasDesdeCp(BbDd As String, fechaIni As String, fechaFin As String, idRed As String, cpost As String) As List(Of InforConcExcel_Model)
        Try
            ' Uses the working-network query, so rows are filtered by the postal code and by the
            ' current user's IdUnico taken from Declaraciones.UserInfo.
            Dim SOURCE_STRING As String =
                SELECT_CONCESION_Y_MATRICULAS_DESDE_CP_RED_WORKING.Replace("@FechaIni", literalSql(fechaIni)) _
                .Replace("@FechaFin", literalSql(fechaFin)) _
                .Replace("@Id_Red", literalSql(idRed)) _
                .Replace("@Cpost", literalSql(cpost)) _
                .Replace("@IdUnico", literalSql(Declaraciones.UserInfo.IdUnico))

            Dim tabla As New List(Of InforConcExcel_Model)
            ' Only the first table of the result is read; Using disposes it once its rows have
            ' been copied into models.
            Using datos As DataTable = MyReader(SOURCE_STRING, True, "YOUR_SERVICE_KEY", "Table", BbDd).Tables(0)
                For Each fila As DataRow In datos.Rows
                    ' Column values go straight into the model properties, so a value that fails
                    ' to convert raises an exception and the call returns Nothing instead of a
                    ' partial list.
                    tabla.Add(
                        New InforConcExcel_Model With {
                        .Concesionario = fila.Item("PuntoVenta"),
                        .Provincia = fila.Item("Provincia"),
                        .Municipio = fila.Item("Municipio"),
                        .Cpost = fila.Item("CPOST"),
                        .Split = fila.Item("SPLIT"),
                        .Matriculas = fila.Item("Matriculas")
                    })
                Next

            End Using
            Return tabla
        Catch ex As Exception
            ' Any failure, from the query or the mapping, is swallowed; callers must treat Nothing
            ' as no data.
            Return Nothing
        End Try
    End Function

    Friend Function getConcesionYMatriculasParqueDesdeCp(BbDd As String, fechaIni As String, fechaFin As String, idRed As String, cpost As String, añosParque As Integer) As List(Of InforConcExcel_Model)
        Try
            ' The integer threshold is quoted like the other values, so AAPRQ is compared with a
            ' string literal such as '5'.
            Dim SOURCE_STRING As String =
                SELECT_CONCESION_MAT_PARQUE_DESDE_CP.Replace("@FechaIni", literalSql(fechaIni)) _
                .Replace("@FechaFin", literalSql(fechaFin)) _
                .Replace("@Id_Red", literalSql(idRed)) _
                .Replace("@Cpost", literalSql(cpost)) _
                .Replace("@añosParque", literalSql(añosParque))

            Dim tabla As New List(Of InforConcExcel_Model)
            Using datos As DataTable = MyReader(SOURCE_STRING, True, "YOUR_SERVICE_KEY", "Table", BbDd).Tables(0)
                For Each fila As DataRow In datos.Rows
                    tabla.Add(
                        New InforConcExcel_Model With {
                        .Concesionario = fila.Item("PuntoVenta"),
                        .Provincia = fila.Item("Provincia"),
                        .Municipio = fila.Item("Municipio"),
                        .Cpost = fila.Item("CPOST"),
                        .Split = fila.Item("SPLIT"),
                        .Matriculas = fila.Item("Matriculas"),
                        .Parque = fila.Item("Parque")
                    })
                Next

            End Using
            Return tabla
        Catch ex As Exception
            ' Here, unlike the sibling methods, the error is written to the trace listeners before
            ' Nothing is returned.
            System.Diagnostics.Trace.TraceError(ex.ToString())
            Return Nothing
        End Try
    End Function

    Friend Function getPushPinPuntosVentaIdRed(BbDd As String, idRed As String) As DataTable
        Try
            Dim SOURCE_STRING As String =
                PUSHPIN_PUNTOS_VENTA_ID_RED.Replace("@Id_Red", literalSql(idRed))

            ' The table is returned without being disposed, so the caller owns it.
            Return MyReader(SOURCE_STRING, True, "YOUR_SERVICE_KEY", "Table", BbDd).Tables(0)
        Catch ex As Exception
            Return Nothing
        End Try
    End Function

    Friend Function getPushPinPuntosVentaIdUnico(BbDd As String, idUnico As String) As DataTable
        Try
            Dim SOURCE_STRING As String =
                PUSHPIN_PUNTOS_VENTA_IDUNICO.Replace("@IdUnico", literalSql(idUnico))

            ' Returns Nothing on any failure, so map code must check the result before using it.
            Return MyReader(SOURCE_STRING, True, "YOUR_SERVICE_KEY", "Table", BbDd).Tables(0)
        Catch ex As Exception
            Return Nothing
        End Try
    End Function

End Class
