Imports System.Data.Common
Imports System.Data.SqlClient

Partial Friend Class BDActualizacionesVentasDAO
    Inherits SqlBase

    ''' <summary>
    ''' Builds and runs the query that loads the client's dealer network for this sale. The brand
    ''' picks the subquery and the filter parameters. NivelRed picks the query template, which is
    ''' filtered down to the chosen depth of the hierarchy: area manager, zone, dealership or point
    ''' of sale. Any other brand or network type returns Nothing without querying.
    ''' </summary>
    Friend Function CargarRedCliente(ByVal venta As ClassVenta) As DataTable
        Dim res As DataTable
        Dim sqlQueryRed As String = ""

        ' The first group of brands always uses SUBQUERY_RED_ID_RED4 and filters by File_ID,
        ' empresa and subEmpresa, whatever TipoRed holds.
        If venta.Marca = "VAG" Or venta.Marca = "LCV" Or venta.Marca = "AUD" Or venta.Marca = "SKO" Then
            ' If NivelRed matches none of the four cases, sqlQueryRed stays as its initial value
            ' and getDataTable is still called with it.
            Select Case venta.NivelRed
                Case TipoNivelRed.AREA_MANAGER
                    ' The subquery is substituted before the table and database names, so any of
                    ' those placeholders it contains are filled by the later Replace calls too.
                    ' Table and database names go straight into the text because they cannot be
                    ' bound as parameters.
                    sqlQueryRed = GET_RED_CLIENTE_AMANAGER.Replace("@sqlQueryRed", SUBQUERY_RED_ID_RED4).Replace("@tablaRedCliente", venta.TabRedCliente).Replace("@tablaMarcasRedes", venta.TabMarcasRedes).Replace("@bbddRedCliente", venta.BbddRedCliente)
                    ' The NivelesRed values are pasted into the SQL text. Each deeper level
                    ' repeats every level above it: the zone case also fills @IDARMA/@ARMA, and
                    ' the point-of-sale case fills all four levels.
                    sqlQueryRed = sqlQueryRed.Replace("@IDARMA", venta.NivelesRed.Nivel1_Id).Replace("@ARMA", venta.NivelesRed.Nivel1)
                Case TipoNivelRed.ZONA
                    sqlQueryRed = GET_RED_CLIENTE_ZONA.Replace("@sqlQueryRed", SUBQUERY_RED_ID_RED4).Replace("@tablaRedCliente", venta.TabRedCliente).Replace("@tablaMarcasRedes", venta.TabMarcasRedes).Replace("@bbddRedCliente", venta.BbddRedCliente)
                    sqlQueryRed = sqlQueryRed.Replace("@IDARMA", venta.NivelesRed.Nivel1_Id).Replace("@ARMA", venta.NivelesRed.Nivel1).Replace("@IDZONA", venta.NivelesRed.Nivel2_Id).Replace("@ZONA", venta.NivelesRed.Nivel2)
                Case TipoNivelRed.CONCESION
                    sqlQueryRed = GET_RED_CLIENTE_CONCESION.Replace("@sqlQueryRed", SUBQUERY_RED_ID_RED4).Replace("@tablaRedCliente", venta.TabRedCliente).Replace("@tablaMarcasRedes", venta.TabMarcasRedes).Replace("@bbddRedCliente", venta.BbddRedCliente)
                    sqlQueryRed = sqlQueryRed.Replace("@IDARMA", venta.NivelesRed.Nivel1_Id).Replace("@ARMA", venta.NivelesRed.Nivel1).Replace("@IDZONA", venta.NivelesRed.Nivel2_Id).Replace("@ZONA", venta.NivelesRed.Nivel2).Replace("@IDCONCESION", venta.NivelesRed.Nivel3_Id).Replace("@CODCONCESION", venta.NivelesRed.Nivel3_Cod).Replace("@CONCESION", venta.NivelesRed.Nivel3)
                Case TipoNivelRed.PUNTO_VENTA
                    sqlQueryRed = GET_RED_CLIENTE_PUNTOVENTA.Replace("@sqlQueryRed", SUBQUERY_RED_ID_RED4).Replace("@tablaRedCliente", venta.TabRedCliente).Replace("@tablaMarcasRedes", venta.TabMarcasRedes).Replace("@bbddRedCliente", venta.BbddRedCliente)
                    sqlQueryRed = sqlQueryRed.Replace("@IDARMA", venta.NivelesRed.Nivel1_Id).Replace("@ARMA", venta.NivelesRed.Nivel1).Replace("@IDZONA", venta.NivelesRed.Nivel2_Id).Replace("@ZONA", venta.NivelesRed.Nivel2).Replace("@IDCONCESION", venta.NivelesRed.Nivel3_Id).Replace("@CODCONCESION", venta.NivelesRed.Nivel3_Cod).Replace("@CONCESION", venta.NivelesRed.Nivel3).Replace("@IDPV", venta.NivelesRed.Nivel4_Id).Replace("@CODPV", venta.NivelesRed.Nivel4_Cod).Replace("@PV", venta.NivelesRed.Nivel4)
            End Select
            ' The parameter names pair with the values by position, so the two arrays must stay
            ' the same length and in the same order.
            res = getDataTable(sqlQueryRed, {"File_ID", "empresa", "subEmpresa"}, {venta.FileID.ToString(), venta.Empresa, venta.Subempresa}, "Table", False, Nothing)
        ElseIf venta.Marca = "FCA" Or venta.Marca = "HYU" Or venta.Marca = "SEA" Or venta.Marca = "CUP" Or venta.Marca = "YAM" Or venta.Marca = "KIA" Then
            ' For the second group of brands, TipoRed decides both the subquery and the third
            ' filter parameter. Types other than MARCAS and MARCA_CONCATENADA yield Nothing.
            If venta.TipoRed = TipoRedVentas.MARCAS Then
                Select Case venta.NivelRed
                    Case TipoNivelRed.AREA_MANAGER
                        sqlQueryRed = GET_RED_CLIENTE_AMANAGER.Replace("@sqlQueryRed", SUBQUERY_RED_MARCAS3).Replace("@tablaRedCliente", venta.TabRedCliente).Replace("@tablaMarcasRedes", venta.TabMarcasRedes).Replace("@bbddRedCliente", venta.BbddRedCliente)
                        sqlQueryRed = sqlQueryRed.Replace("@IDARMA", venta.NivelesRed.Nivel1_Id).Replace("@ARMA", venta.NivelesRed.Nivel1)
                    Case TipoNivelRed.ZONA
                        sqlQueryRed = GET_RED_CLIENTE_ZONA.Replace("@sqlQueryRed", SUBQUERY_RED_MARCAS3).Replace("@tablaRedCliente", venta.TabRedCliente).Replace("@tablaMarcasRedes", venta.TabMarcasRedes).Replace("@bbddRedCliente", venta.BbddRedCliente)
                        sqlQueryRed = sqlQueryRed.Replace("@IDARMA", venta.NivelesRed.Nivel1_Id).Replace("@ARMA", venta.NivelesRed.Nivel1).Replace("@IDZONA", venta.NivelesRed.Nivel2_Id).Replace("@ZONA", venta.NivelesRed.Nivel2)
                    Case TipoNivelRed.CONCESION
                        sqlQueryRed = GET_RED_CLIENTE_CONCESION.Replace("@sqlQueryRed", SUBQUERY_RED_MARCAS3).Replace("@tablaRedCliente", venta.TabRedCliente).Replace("@tablaMarcasRedes", venta.TabMarcasRedes).Replace("@bbddRedCliente", venta.BbddRedCliente)
                        sqlQueryRed = sqlQueryRed.Replace("@IDARMA", venta.NivelesRed.Nivel1_Id).Replace("@ARMA", venta.NivelesRed.Nivel1).Replace("@IDZONA", venta.NivelesRed.Nivel2_Id).Replace("@ZONA", venta.NivelesRed.Nivel2).Replace("@IDCONCESION", venta.NivelesRed.Nivel3_Id).Replace("@CODCONCESION", venta.NivelesRed.Nivel3_Cod).Replace("@CONCESION", venta.NivelesRed.Nivel3)
                    Case TipoNivelRed.PUNTO_VENTA
                        sqlQueryRed = GET_RED_CLIENTE_PUNTOVENTA.Replace("@sqlQueryRed", SUBQUERY_RED_MARCAS3).Replace("@tablaRedCliente", venta.TabRedCliente).Replace("@tablaMarcasRedes", venta.TabMarcasRedes).Replace("@bbddRedCliente", venta.BbddRedCliente)
                        sqlQueryRed = sqlQueryRed.Replace("@IDARMA", venta.NivelesRed.Nivel1_Id).Replace("@ARMA", venta.NivelesRed.Nivel1).Replace("@IDZONA", venta.NivelesRed.Nivel2_Id).Replace("@ZONA", venta.NivelesRed.Nivel2).Replace("@IDCONCESION", venta.NivelesRed.Nivel3_Id).Replace("@CODCONCESION", venta.NivelesRed.Nivel3_Cod).Replace("@CONCESION", venta.NivelesRed.Nivel3).Replace("@IDPV", venta.NivelesRed.Nivel4_Id).Replace("@CODPV", venta.NivelesRed.Nivel4_Cod).Replace("@PV", venta.NivelesRed.Nivel4)
                End Select
                ' Unlike the other two branches, this one binds tipoVenta instead of subEmpresa,
                ' so the templates used with SUBQUERY_RED_MARCAS3 must reference @tipoVenta.
                res = getDataTable(sqlQueryRed, {"File_ID", "empresa", "tipoVenta"}, {venta.FileID.ToString(), venta.Empresa, venta.TipoVenta.ToString()}, "Table", False, Nothing)
            ElseIf venta.TipoRed = TipoRedVentas.MARCA_CONCATENADA Then
                ' MarcasMatrix is spliced in as the expression aliased MARCA_VENTA. The result is
                ' written back into the SUBQUERY_RED_ID_RED3 field itself, so the replaced text
                ' stays in that field for any later use of it.
                SUBQUERY_RED_ID_RED3 = SUBQUERY_RED_ID_RED3.Replace("MARCA_VENTA", venta.MarcasMatrix & " as MARCA_VENTA")
                Select Case venta.NivelRed
                    Case TipoNivelRed.AREA_MANAGER
                        sqlQueryRed = GET_RED_CLIENTE_AMANAGER.Replace("@sqlQueryRed", SUBQUERY_RED_ID_RED3).Replace("@tablaRedCliente", venta.TabRedCliente).Replace("@tablaMarcasRedes", venta.TabMarcasRedes).Replace("@bbddRedCliente", venta.BbddRedCliente)
                        sqlQueryRed = sqlQueryRed.Replace("@IDARMA", venta.NivelesRed.Nivel1_Id).Replace("@ARMA", venta.NivelesRed.Nivel1)
                    Case TipoNivelRed.ZONA
                        sqlQueryRed = GET_RED_CLIENTE_ZONA.Replace("@sqlQueryRed", SUBQUERY_RED_ID_RED3).Replace("@tablaRedCliente", venta.TabRedCliente).Replace("@tablaMarcasRedes", venta.TabMarcasRedes).Replace("@bbddRedCliente", venta.BbddRedCliente)
                        sqlQueryRed = sqlQueryRed.Replace("@IDARMA", venta.NivelesRed.Nivel1_Id).Replace("@ARMA", venta.NivelesRed.Nivel1).Replace("@IDZONA", venta.NivelesRed.Nivel2_Id).Replace("@ZONA", venta.NivelesRed.Nivel2)
                    Case TipoNivelRed.CONCESION
                        sqlQueryRed = GET_RED_CLIENTE_CONCESION.Replace("@sqlQueryRed", SUBQUERY_RED_ID_RED3).Replace("@tablaRedCliente", venta.TabRedCliente).Replace("@tablaMarcasRedes", venta.TabMarcasRedes).Replace("@bbddRedCliente", venta.BbddRedCliente)
                        sqlQueryRed = sqlQueryRed.Replace("@IDARMA", venta.NivelesRed.Nivel1_Id).Replace("@ARMA", venta.NivelesRed.Nivel1).Replace("@IDZONA", venta.NivelesRed.Nivel2_Id).Replace("@ZONA", venta.NivelesRed.Nivel2).Replace("@IDCONCESION", venta.NivelesRed.Nivel3_Id).Replace("@CODCONCESION", venta.NivelesRed.Nivel3_Cod).Replace("@CONCESION", venta.NivelesRed.Nivel3)
                    Case TipoNivelRed.PUNTO_VENTA
                        sqlQueryRed = GET_RED_CLIENTE_PUNTOVENTA.Replace("@sqlQueryRed", SUBQUERY_RED_ID_RED3).Replace("@tablaRedCliente", venta.TabRedCliente).Replace("@tablaMarcasRedes", venta.TabMarcasRedes).Replace("@bbddRedCliente", venta.BbddRedCliente)
                        sqlQueryRed = sqlQueryRed.Replace("@IDARMA", venta.NivelesRed.Nivel1_Id).Replace("@ARMA", venta.NivelesRed.Nivel1).Replace("@IDZONA", venta.NivelesRed.Nivel2_Id).Replace("@ZONA", venta.NivelesRed.Nivel2).Replace("@IDCONCESION", venta.NivelesRed.Nivel3_Id).Replace("@CODCONCESION", venta.NivelesRed.Nivel3_Cod).Replace("@CONCESION", venta.NivelesRed.Nivel3).Replace("@IDPV", venta.NivelesRed.Nivel4_Id).Replace("@CODPV", venta.NivelesRed.Nivel4_Cod).Replace("@PV", venta.NivelesRed.Nivel4)
                End Select
                ' Same parameter set as the first brand group: File_ID, empresa and subEmpresa.
                res = getDataTable(sqlQueryRed, {"File_ID", "empresa", "subEmpresa"}, {venta.FileID.ToString(), venta.Empresa, venta.Subempresa}, "Table", False, Nothing)
            Else
                res = Nothing
            End If
        Else
            res = Nothing
        End If

        Return res
    End Function

    ''' <summary>
    ''' Fills the PELRAVEL territory columns of the rejection table for one source location. origen
    ''' holds province, municipality and postal code in positions 0 to 2 and a rejection count in
    ''' position 3. destino holds the candidate territory rows, each with PROVINCIA, NMUNI and
    ''' CPOST. It always returns 0.
    ''' </summary>
    Friend Function MatchTerritorio(ByVal venta As ClassVenta, ByVal origen As DataRow, ByVal destino As List(Of DataRow)) As Integer
        Dim sqlQueyUpdate As String

        ' With exactly one candidate, every rejected row for that source location gets the same
        ' territory in a single update. Otherwise the rows are spread across the candidates.
        If destino.Count = 1 Then
            'Match 1-->1 --> Un destino para informar campos PELRAVEL
            sqlQueyUpdate = UPDATE_TERRITORIO_UN_DESTINO.Replace("@tablaTerrRechazos", venta.TabTerritorioRechazos)
            ' origen(0..2) bind as PROV_VENTA, NMUNI_VENTA and CP_VENTA, which identify which
            ' rejected rows of the file receive the destination's province, municipality and
            ' postal code.
            executeNonQuery(sqlQueyUpdate, {"File_ID", "PROV_PELRAVEL", "NMUNI_PELRAVEL", "CP_PELRAVEL", "PROV_VENTA", "NMUNI_VENTA", "CP_VENTA"}, {venta.FileID.ToString, destino(0)("PROVINCIA"), destino(0)("NMUNI"), destino(0)("CPOST"), origen(0), origen(1), origen(2)}, Nothing)

        Else
            'Match 1-->M --> N destinos para informar campos PELRAVEL
            sqlQueyUpdate = GET_PORC_FROM_MAT_BY_TERRITORIO.Replace("@tablaTerrRechazos", venta.TabTerritorioRechazos).Replace("@bbddRedCliente", venta.BbddRedCliente).Replace("@NUM_RECHAZOS_ORIGEN", origen(3).ToString).Replace("@WHERE_TERR_PELRAVEL", getWhereMat(destino)).Replace("@MARCAS", venta.MarcasMatrix)
            ' FechaDesde and FechaHasta are cut as four characters of year followed by two of
            ' month, so each must hold at least six characters. The dataset is expected to return
            ' two tables: candidate territories with a numMat count in table 0, and the rejected
            ' rows with their ROWID in table 1.
            Dim ds As DataSet = getDataSet(sqlQueyUpdate, {"File_ID", "añoDesde", "mesDesde", "añoHasta", "mesHasta", "PROV_VENTA", "NMUNI_VENTA", "CP_VENTA"}, {venta.FileID.ToString, venta.FechaDesde.Substring(0, 4), venta.FechaDesde.Substring(4, 2), venta.FechaHasta.Substring(0, 4), venta.FechaHasta.Substring(4, 2), origen(0).replace("'", "''"), origen(1).replace("'", "''"), origen(2).replace("'", "''")}, "Table", False, Nothing)

            ' contLoop is a running index into table 1 that is shared across all candidate rows.
            ' Each rejected row is therefore assigned to at most one territory.
            Dim contLoop As Integer = 0
            ' If table 0 has no rows, nothing is updated at all.
            If ds.Tables(0).Rows.Count > 0 Then
                ' Only the first candidate's numMat is tested. If it is zero, the whole group
                ' falls back to the single most populated territory below.
                If ds.Tables(0).Rows(0)("numMat") <> 0 Then
                    For l = 0 To ds.Tables(0).Rows.Count - 1
                        ' Each candidate takes as many rejected rows as its numMat. For example,
                        ' with numMat 2 and 1 and three rows in table 1, the first candidate gets
                        ' ROWIDs at positions 0 and 1 and the second gets position 2.
                        For mat = 1 To CInt(ds.Tables(0).Rows(l)("numMat"))
                            contLoop += 1
                            ' When the numMat values add up to more than the rows in table 1, the
                            ' extra iterations do nothing. With numMat 2 and 1 but only two rows,
                            ' the second candidate receives none.
                            If contLoop <= ds.Tables(1).Rows.Count Then
                                sqlQueyUpdate = "UPDATE " & venta.TabTerritorioRechazos & " SET"
                                sqlQueyUpdate &= " PROV_PELRAVEL=@PROV_PELRAVEL, NMUNI_PELRAVEL=@NMUNI_PELRAVEL, CP_PELRAVEL=@CP_PELRAVEL "
                                sqlQueyUpdate += " WHERE File_ID=@File_ID AND ROWID=@ROWID"
                                ' contLoop - 1 converts the 1-based counter into the 0-based row
                                ' index of table 1.
                                executeNonQuery(sqlQueyUpdate, {"File_ID", "PROV_PELRAVEL", "NMUNI_PELRAVEL", "CP_PELRAVEL", "ROWID"}, {venta.FileID.ToString, ds.Tables(0).Rows(l)("PROVINCIA").ToString, ds.Tables(0).Rows(l)("NMUNI").ToString, ds.Tables(0).Rows(l)("CPOST"), ds.Tables(1).Rows(contLoop - 1)("ROWID")}, Nothing)
                            End If
                        Next
                    Next
                Else
                    ' Fallback path: every rejected row of the file that matches the source
                    ' location receives the single candidate with the highest POB.
                    sqlQueyUpdate = "UPDATE " & venta.TabTerritorioRechazos
                    sqlQueyUpdate += " SET PROV_PELRAVEL=a.PROVINCIA,NMUNI_PELRAVEL=a.NMUNI,CP_PELRAVEL=a.CPOST "
                    ' The same OR filter from getWhereMat restricts both the outer TOP 1 and the
                    ' inner MAX(POB). The chosen row is therefore one of the destinations; if
                    ' several share the maximum, TOP 1 without ORDER BY picks any of them.
                    sqlQueyUpdate += " FROM (select top 1 PROVINCIA,NMUNI,CPOST from administracionOnline.dbo.territorio_7 where " & getWhereMat(destino) & " and POB=(select max(POB) from administracionOnline.dbo.territorio_7 where " & getWhereMat(destino) & ")) a"
                    ' isnull(...,'') lets source locations with NULL parts match the bound values.
                    sqlQueyUpdate += " WHERE isnull(Provincia_Venta,'')=@PROV_VENTA AND isnull(Localidad_Venta,'')=@NMUNI_VENTA "
                    sqlQueyUpdate += " AND isnull(CP_Venta,'')=@CP_VENTA AND File_ID=@File_ID"
                    executeNonQuery(sqlQueyUpdate, {"File_ID", "PROV_VENTA", "NMUNI_VENTA", "CP_VENTA"}, {venta.FileID.ToString, origen(0).ToString, origen(1).ToString, origen(2).ToString}, Nothing)
                End If
            End If
        End If

        Return 0

    End Function

    ''' <summary>
    ''' Records a mapping from the source municipality name to the PELRAVEL municipality name. It
    ''' returns -1 without writing when several destinations disagree on NMUNI, and 0 otherwise.
    ''' destino must not be empty, because destino(0) is read in both branches.
    ''' </summary>
    Friend Function InsertDictionaryMunicipio(ByVal origen As DataRow, ByVal destino As List(Of DataRow)) As Integer
        'Preparem els valors a comprovar
        Dim NMUNI_ORIGEN As String = ""
        Dim NMUNI_PELRAVEL As String = ""
        ' Both branches take the same two values. The multi-destination branch adds only the check
        ' that all destinations share one NMUNI.
        If destino.Count = 1 Then
            'Match 1 --> 1
            NMUNI_ORIGEN = origen(1)
            NMUNI_PELRAVEL = destino(0)("NMUNI")
        Else
            'Match 1 --> M
            NMUNI_ORIGEN = origen(1)
            NMUNI_PELRAVEL = destino(0)("NMUNI")
            ' Two candidates that differ only in province or postal code still pass, since only
            ' NMUNI is compared.
            For d = 0 To destino.Count - 1
                If NMUNI_PELRAVEL <> destino(d)("NMUNI") Then
                    Return -1
                End If
            Next
        End If

        'Comprovem que el dictionari no està carregat ja ----> (NMUNI_ORIGEN,NMUNI_PELRAVEL)
        Dim sqlQueryCheck As String = "DECLARE @retVal int
            SELECT @retVal = COUNT(*) 
            FROM administracionOnline.dbo.DICCIONARIO_MUNICIPIOS 
            WHERE NMUNI_ORIGEN = @NMUNI_ORIGEN --and NMUNI_PELRAVEL= @NMUNI_PELRAVEL

            IF (@retVal = 0)
            BEGIN
               INSERT INTO administracionOnline.dbo.DICCIONARIO_MUNICIPIOS VALUES (@NMUNI_ORIGEN,@NMUNI_PELRAVEL)
            END "

        ' The existence check looks at NMUNI_ORIGEN alone. Once an origin name is stored, later
        ' calls for that origin with a different NMUNI_PELRAVEL insert nothing.
        executeNonQuery(sqlQueryCheck, {"NMUNI_ORIGEN", "NMUNI_PELRAVEL"}, {NMUNI_ORIGEN, NMUNI_PELRAVEL}, Nothing)

        Return 0

    End Function

    ''' <summary>
    ''' Records a mapping from source municipality plus postal code to the destination's province,
    ''' municipality and postal code. It always returns 0.
    ''' </summary>
    Friend Function InsertDictionaryMunicipioCP(ByVal origen As DataRow, ByVal destino As List(Of DataRow)) As Integer
        'Preparem els valors a comprovar
        Dim NMUNI_ORIGEN As String = ""
        Dim CP_ORIGEN As String = ""
        Dim MSIPROV As String = ""
        Dim MSINMUNI As String = ""
        Dim MSICP As String = ""

        ' The values are taken from origen and destino only for a 1 to 1 match. With any other
        ' count the variables keep their initial values and the statement below still runs with
        ' them.
        If destino.Count = 1 Then
            'Match 1 --> 1
            NMUNI_ORIGEN = origen(1)
            CP_ORIGEN = origen(2)
            MSIPROV = destino(0)("PROVINCIA")
            MSINMUNI = destino(0)("NMUNI")
            MSICP = destino(0)("CPOST")
        End If

        'Comprovem que el dictionari no està carregat ja ----> (NMUNI_ORIGEN,CP_ORIGEN)
        Dim sqlQueryCheck As String = "DECLARE @retVal int
            SELECT @retVal = COUNT(*) 
            FROM administracionOnline.dbo.DICCIONARIO_MUNICIPIOS_CP 
            WHERE NMUNI_ORIGEN = @NMUNI_ORIGEN and CP_ORIGEN= @CP_ORIGEN

            IF (@retVal = 0)
            BEGIN
               INSERT INTO administracionOnline.dbo.DICCIONARIO_MUNICIPIOS_CP VALUES (@NMUNI_ORIGEN,@CP_ORIGEN,@MSIPROV,@MSINMUNI,@MSICP)
            END "

        ' An insert happens only when no row with the same NMUNI_ORIGEN and CP_ORIGEN pair exists
        ' yet. The VALUES list relies on the table's column order.
        executeNonQuery(sqlQueryCheck, {"NMUNI_ORIGEN", "CP_ORIGEN", "MSIPROV", "MSINMUNI", "MSICP"}, {NMUNI_ORIGEN, CP_ORIGEN, MSIPROV, MSINMUNI, MSICP}, Nothing)

        Return 0

    End Function

    ''' <summary>
    ''' Builds a literal WHERE fragment that ORs one province, municipality and postal-code triple
    ''' per destination, doubling single quotes in each value. Example: two destinations give
    ''' "(PROVINCIA='A' AND NMUNI='B' AND CPOST='C') OR (...)".
    ''' </summary>
    Friend Function getWhereMat(ByVal destino As List(Of DataRow)) As String
        Dim Where As String = ""

        ' Each value is read from the DataRow and .replace is called on it late-bound, so every
        ' PROVINCIA, NMUNI and CPOST must be a non-null string.
        For x = 0 To destino.Count - 1
            Where += "(PROVINCIA='" & destino(x)("PROVINCIA").replace("'", "''") & "' AND " & "NMUNI='" & destino(x)("NMUNI").replace("'", "''") & "' AND " & "CPOST='" & destino(x)("CPOST").replace("'", "''") & "') OR "
        Next
        ' Cuts the last three characters, "OR ", from the trailing " OR ", leaving a harmless
        ' space. destino must hold at least one row, or the length becomes negative and Substring
        ' throws.
        Where = Where.Substring(0, Where.Length - 3)

        Return Where
    End Function

    ''' <summary>
    ''' Writes the matched network levels from one destination row into the rejection table for one
    ''' source dealer. origen holds the dealer name, the dealer code and the brand in positions 0 to
    ''' 2. The NivelesRed _Id values serve as column names to read from destino. It always returns
    ''' 0, and does nothing when NivelRed matches no case.
    ''' </summary>
    Friend Function MatchRed(ByVal venta As ClassVenta, ByVal origen As DataRow, ByVal destino As DataRow) As Integer
        ' For VN sales the brand is part of the match, so the brand in origen(2) is bound as
        ' Marca. Every deeper level again writes all the levels above it.
        If venta.TipoVenta.ToString = "VN" Then
            'Tenim que afegir l'empresa perquè en aquest cas tb es lligen concessionaris de VWFS
            Select Case venta.NivelRed
                Case TipoNivelRed.AREA_MANAGER
                    executeNonQuery(UPDATE_RED_UN_DESTINO_AMANAGER.Replace("@tablaRedRechazos", venta.TabRedRechazos), {"File_ID", "IDARMA", "Concesionario_Venta", "Cod_Concesionario_Venta", "Marca"}, {venta.FileID.ToString, destino(venta.NivelesRed.Nivel1_Id), origen(0), origen(1), origen(2)}, Nothing)
                Case TipoNivelRed.ZONA
                    executeNonQuery(UPDATE_RED_UN_DESTINO_ZONA.Replace("@tablaRedRechazos", venta.TabRedRechazos), {"File_ID", "IDARMA", "IDZONA", "Concesionario_Venta", "Cod_Concesionario_Venta", "Marca"}, {venta.FileID.ToString, destino(venta.NivelesRed.Nivel1_Id), destino(venta.NivelesRed.Nivel2_Id), origen(0), origen(1), origen(2)}, Nothing)
                Case TipoNivelRed.CONCESION
                    executeNonQuery(UPDATE_RED_UN_DESTINO_CONCESION.Replace("@tablaRedRechazos", venta.TabRedRechazos), {"File_ID", "IDARMA", "IDZONA", "IDCONCESION", "Concesionario_Venta", "Cod_Concesionario_Venta", "Marca"}, {venta.FileID.ToString, destino(venta.NivelesRed.Nivel1_Id), destino(venta.NivelesRed.Nivel2_Id), destino(venta.NivelesRed.Nivel3_Id), origen(0), origen(1), origen(2)}, Nothing)
                Case TipoNivelRed.PUNTO_VENTA
                    executeNonQuery(UPDATE_RED_UN_DESTINO_PUNTOVENTA.Replace("@tablaRedRechazos", venta.TabRedRechazos), {"File_ID", "IDARMA", "IDZONA", "IDCONCESION", "IDPV", "Concesionario_Venta", "Cod_Concesionario_Venta", "Marca"}, {venta.FileID.ToString, destino(venta.NivelesRed.Nivel1_Id), destino(venta.NivelesRed.Nivel2_Id), destino(venta.NivelesRed.Nivel3_Id), destino(venta.NivelesRed.Nivel4_Id), origen(0), origen(1), origen(2)}, Nothing)
            End Select
        Else

            ' For other sale types the Marca condition is removed from the query text and the
            ' Marca parameter is dropped. This works only while the template contains exactly "AND
            ' isnull(Marca,'')=@Marca"; otherwise @Marca would remain unbound.
            Select Case venta.NivelRed
                Case TipoNivelRed.AREA_MANAGER
                    executeNonQuery(UPDATE_RED_UN_DESTINO_AMANAGER.Replace("@tablaRedRechazos", venta.TabRedRechazos).Replace("AND isnull(Marca,'')=@Marca", ""), {"File_ID", "IDARMA", "Concesionario_Venta", "Cod_Concesionario_Venta"}, {venta.FileID.ToString, destino(venta.NivelesRed.Nivel1_Id), origen(0), origen(1)}, Nothing)
                Case TipoNivelRed.ZONA
                    executeNonQuery(UPDATE_RED_UN_DESTINO_ZONA.Replace("@tablaRedRechazos", venta.TabRedRechazos).Replace("AND isnull(Marca,'')=@Marca", ""), {"File_ID", "IDARMA", "IDZONA", "Concesionario_Venta", "Cod_Concesionario_Venta"}, {venta.FileID.ToString, destino(venta.NivelesRed.Nivel1_Id), destino(venta.NivelesRed.Nivel2_Id), origen(0), origen(1)}, Nothing)
                Case TipoNivelRed.CONCESION
                    executeNonQuery(UPDATE_RED_UN_DESTINO_CONCESION.Replace("@tablaRedRechazos", venta.TabRedRechazos).Replace("AND isnull(Marca,'')=@Marca", ""), {"File_ID", "IDARMA", "IDZONA", "IDCONCESION", "Concesionario_Venta", "Cod_Concesionario_Venta"}, {venta.FileID.ToString, destino(venta.NivelesRed.Nivel1_Id), destino(venta.NivelesRed.Nivel2_Id), destino(venta.NivelesRed.Nivel3_Id), origen(0), origen(1)}, Nothing)
                Case TipoNivelRed.PUNTO_VENTA
                    executeNonQuery(UPDATE_RED_UN_DESTINO_PUNTOVENTA.Replace("@tablaRedRechazos", venta.TabRedRechazos).Replace("AND isnull(Marca,'')=@Marca", ""), {"File_ID", "IDARMA", "IDZONA", "IDCONCESION", "IDPV", "Concesionario_Venta", "Cod_Concesionario_Venta"}, {venta.FileID.ToString, destino(venta.NivelesRed.Nivel1_Id), destino(venta.NivelesRed.Nivel2_Id), destino(venta.NivelesRed.Nivel3_Id), destino(venta.NivelesRed.Nivel4_Id), origen(0), origen(1)}, Nothing)
            End Select
        End If
        Return 0
    End Function


End Class
