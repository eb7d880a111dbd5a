' Runs territory lookups on territorio_7 and related tables: provinces, municipalities, postal
' codes, distances and two name dictionaries. Each method passes one SQL constant to the inherited
' getDataTable, getDataRow or executeNonQuery helpers and rethrows any exception unchanged. Two
' methods build their SQL by text replacement instead of bound parameters. The single-name lookups
' signal "not found" with the literal string "error", while getTeritorioByProvinciaAndMunicipio
' and getprovincias return Nothing when there are no rows. The dictionary tables pair an origin
' name (PROV_ORIGEN, NMUNI_ORIGEN) with a stored name, and the insert methods add such pairs.
Imports PELRAVEL_Base

Public Class TerritorioDAO
    Inherits SqlBase

#Region "Constantes"

    Const TERRITORIO_POR_PROVINCIA_Y_MUNICIPIO As String = "SELECT  [IDPROV] ,[NMUNI] , [CPOST] ,[LATITUD] ,[LONGITUD] ,[INE] ,[PROVINCIA] ,[CP_TERR] ,[PROV_TERR] ,[IDPROV_TERR] ,[TIPO] ,[IS_MAPPOINT] ,[POB] ,[POBH] ,[POBM] ,[POBHABITAT] ,[HABITAT] ,[POB1] ,[POB2] ,[POB3] ,[POB4] ,[POB5] " &
    " FROM [administracionOnline].[dbo].[territorio_7] " &
    " where provincia=@provincia and nmuni=@municipio"


    ''' <summary>
    ''' Only rows with IdProv up to 52 are returned, sorted by name; getprovincias and
    ''' getProvinciasDT share this query.
    ''' </summary>
    Const GET_PROVINCIAS As String = "SELECT  [IDPROV] ,[provincia] ,[LONGITUD] ,[LATITUD] " &
    " FROM [administracionOnline].[dbo].[ProvinciasDefaultOnline] " &
    " WHERE IdProv <=52 " &
    " ORDER BY Provincia asc"


    Const GET_INFO_CP As String = "SELECT  [IDPROV] ,[NMUNI] , [CPOST] ,[LATITUD] ,[LONGITUD] ,[INE] ,[PROVINCIA] ,[CP_TERR] ,[PROV_TERR] ,[IDPROV_TERR] ,[TIPO] ,[IS_MAPPOINT] ,[POB] ,[POBH] ,[POBM] ,[POBHABITAT] ,[HABITAT] ,[POB1] ,[POB2] ,[POB3] ,[POB4] ,[POB5] " &
    " FROM [administracionOnline].[dbo].[territorio_7] " &
    " where cpost=@cpost"

    Const GET_CPS_FROM_IDPROV As String =
    "
                SELECT DISTINCT CPOST
                FROM [administracionOnline].[dbo].[territorio_7]
                WHERE IDPROV IN(@Cps)"

    Const GET_MUNICIPIOS_BY_PROV As String = "SELECT distinct [NMUNI] " &
    "FROM [administracionOnline].[dbo].[territorio_7] " &
    " where provincia=@provincia"

    Const GET_MUNICIPIOS As String = "SELECT distinct [NMUNI] " &
    "FROM [administracionOnline].[dbo].[territorio_7] "

    Const GET_CPS As String = "SELECT distinct [CPOST] " &
    "FROM [administracionOnline].[dbo].[territorio_7] "

    Const GET_CPS_BY_PROV_MUNI As String = "SELECT distinct [CPOST] " &
    "FROM [administracionOnline].[dbo].[territorio_7] " &
    " where provincia=@provincia and nmuni=@municipio"

    ''' <summary>
    ''' The CASE returns 0 when the trigonometric expression, cast to decimal(14,12), equals exactly
    ''' 1. In that case the ELSE branch would divide by Sqrt of zero, so the guard avoids a
    ''' divide-by-zero for coinciding points. Otherwise the result is cast to integer.
    ''' </summary>
    Const GET_DISTANCIA_LINEAS_FROM_GEOLOCATION As String =
    "
                select case when cast(((Sin(@lat1*0.01745329)*Sin(@lat2*0.01745329))+(Cos(@lat1*0.01745329)*Cos(@lat2*0.01745329)*Cos((@lon1 - @lon2)*0.01745329))) as decimal(14,12))=1 then 0 
                else CAST(((Atan(-((Sin(@lat1*0.01745329)*Sin(@lat2*0.01745329))+(Cos(@lat1*0.01745329)*Cos(@lat2*0.01745329)*Cos((@lon1 - @lon2)*0.01745329)))/Sqrt(-((Sin(@lat1*0.01745329)*Sin(@lat2*0.01745329))+(Cos(@lat1*0.01745329)*Cos(@lat2*0.01745329)*Cos((@lon1 - @lon2)*0.01745329)))*((Sin(@lat1*0.01745329)*Sin(@lat2*0.01745329))+(Cos(@lat1*0.01745329)*Cos(@lat2*0.01745329)*Cos((@lon1 - @lon2)*0.01745329)))+1))+2*Atan(1))*57.29577951*111302) as integer) end"


    Const GET_DRIVETIME_DISTANCIA_FROM_MUNICP As String =
    "
                SELECT * FROM Mapas.[dbo].[MatrizDistancias_7] where Localidad_O=@muni1 and CodPostal_O=@cp1 and Localidad_D=@muni2 and CodPostal_D=@cp2        "

    Const EXIST_PROVINCIA As String =
    "
                SELECT * FROM   [administracionOnline].[dbo].[territorio_7] WHERE PROVINCIA = @provincia        "

    Const EXIST_MUNICIPIO As String =
    "
                SELECT * FROM   [administracionOnline].[dbo].[territorio_7] WHERE NMUNI = @municipio        "

    Const GET_DICCIONARIO_PROVINCIA As String =
    "
                SELECT * FROM   [administracionOnline].[dbo].[DICCIONARIO_PROVINCIAS] WHERE PROV_ORIGEN = @provincia        "

    Const GET_DICCIONARIO_MUNICIPIO As String =
    "
                SELECT * FROM   [administracionOnline].[dbo].[DICCIONARIO_MUNICIPIOS] WHERE NMUNI_ORIGEN = @municipio        "

    Const INSERT_PROVINCIA_DICCIONARIO As String =
    "
                INSERT INTO [administracionOnline].[dbo].[DICCIONARIO_PROVINCIAS] ([PROV_ORIGEN], [PROV_PELRAVEL])
                VALUES (@oldProvincia, @provincia)        "

    Const INSERT_MUNICIPIO_DICCIONARIO As String =
    "
                INSERT INTO [administracionOnline].[dbo].[DICCIONARIO_MUNICIPIOS] ([NMUNI_ORIGEN], [NMUNI_PELRAVEL])
                VALUES (@oldMunicipio, @municipio)        "

    ''' <summary>
    ''' CPOST is left-padded to five characters: 8001 becomes '00000'+'8001' = '000008001', and
    ''' RIGHT(...,5) keeps '08001'.
    ''' </summary>
    Const GET_PROV_MUNI_CPOST As String =
    "
                SELECT PROVINCIA, NMUNI, RIGHT('00000'+CAST(CPOST AS VARCHAR(5)),5) as CPOST, POB
                FROM [administracionOnline].[dbo].[territorio_7]; "

#End Region

    Friend Function getTeritorioByProvinciaAndMunicipio(provincia As String, municipio As String) As List(Of Territorio)
        Dim dt As DataTable

        Try
            dt = getDataTable(TERRITORIO_POR_PROVINCIA_Y_MUNICIPIO, {"provincia", "municipio"}, {provincia, municipio})
            ' An empty result gives Nothing, not an empty list, so callers must check for Nothing
            ' before iterating.
            If dt.Rows.Count = 0 Then
                Return Nothing
            End If

            Return ConvertidoresDatatable.dataTableToListOfCustomType(Of Territorio)(dt)
        Catch ex As Exception
            Throw
        End Try
    End Function

    Friend Function getprovincias() As List(Of Provincia)
        Dim dt As DataTable

        Try
            ' Empty name and value arrays run the query with no parameters, giving the same rows
            ' as the overload used in getProvinciasDT.
            dt = getDataTable(GET_PROVINCIAS, New String() {}, New String() {})
            If dt.Rows.Count = 0 Then
                Return Nothing
            End If

            Return ConvertidoresDatatable.dataTableToListOfCustomType(Of Provincia)(dt)
        Catch ex As Exception
            Throw
        End Try
    End Function


    Friend Function getProvinciasDT() As DataTable

        Try
            Return getDataTable(GET_PROVINCIAS)
        Catch ex As Exception
            Throw
        End Try
    End Function

    Friend Function getMunicipiosDTByProvincia(provincia As String) As DataTable
        Try
            Return getDataTable(GET_MUNICIPIOS_BY_PROV, {"provincia"}, {provincia})
        Catch ex As Exception
            Throw
        End Try
    End Function

    Friend Function getMunicipiosDT() As DataTable
        Try
            Return getDataTable(GET_MUNICIPIOS)
        Catch ex As Exception
            Throw
        End Try
    End Function

    Friend Function getCpsDT() As DataTable
        Try
            Return getDataTable(GET_CPS)
        Catch ex As Exception
            Throw
        End Try
    End Function

    Friend Function getCPsDTByProvinciaAndMunicipio(provincia As String, municipio As String) As DataTable
        Try
            Return getDataTable(GET_CPS_BY_PROV_MUNI, {"provincia", "municipio"}, {provincia, municipio})
        Catch ex As Exception
            Throw
        End Try
    End Function

    Friend Function getInfoCP(cp As String) As DataTable
        Try
            Return getDataTable(GET_INFO_CP, {"cpost"}, {cp})
        Catch ex As Exception
            Throw
        End Try
    End Function

    Friend Function getCpsFromIdProv(strCps As String) As DataTable
        Try
            ' Null or empty input skips the check. Otherwise only digits, commas, single quotes
            ' and spaces pass: "8, 28" is accepted and becomes IN(8, 28), while "8;9" throws
            ' ArgumentException.
            If Not String.IsNullOrEmpty(strCps) AndAlso Not System.Text.RegularExpressions.Regex.IsMatch(strCps, "^[0-9,' ]+$") Then
                Throw New ArgumentException("Lista de provincias no válida")
            End If

            Dim sQuery As String = GET_CPS_FROM_IDPROV.Replace("@Cps", strCps)

            Return getDataTable(sQuery)
        Catch ex As Exception
            Throw
        End Try
    End Function

    ''' <summary>
    ''' The coordinates are substituted into the SQL text in invariant culture, not bound as parameters.
    ''' </summary>
    Friend Function getDistanciaLinealFromGeoLocation(lat1 As Double, lon1 As Double, lat2 As Double, lon2 As Double) As DataTable
        Try
            Dim inv As System.Globalization.CultureInfo = System.Globalization.CultureInfo.InvariantCulture
            ' Invariant culture keeps '.' as the decimal separator, so 40.4 is written "40.4"
            ' rather than "40,4", which SQL would read as two arguments. The four placeholders are
            ' not substrings of one another, so the order of the Replace calls does not matter.
            ' The space after the minus in "@lon1 - @lon2" keeps a negative longitude from forming
            ' "--".
            Dim sQuery As String = GET_DISTANCIA_LINEAS_FROM_GEOLOCATION.Replace("@lat1", lat1.ToString(inv)).Replace("@lon1", lon1.ToString(inv)).Replace("@lat2", lat2.ToString(inv)).Replace("@lon2", lon2.ToString(inv))

            Return getDataTable(sQuery)
        Catch ex As Exception
            Throw
        End Try
    End Function

    Friend Function getDriveTimeDistanciaFromMuniCp(muni1 As String, cp1 As String, muni2 As String, cp2 As String) As DataTable
        Try
            ' Origin and destination are matched by both municipality and postal code in
            ' Mapas.MatrizDistancias_7, and every column is returned.
            Return getDataTable(GET_DRIVETIME_DISTANCIA_FROM_MUNICP, {"muni1", "cp1", "muni2", "cp2"}, {muni1, cp1, muni2, cp2})
        Catch ex As Exception
            Throw
        End Try
    End Function

    Friend Function getDiccionarioProvincia(provincia As String) As String
        Try
            Dim dr As DataRow = getDataRow(GET_DICCIONARIO_PROVINCIA, {"provincia"}, {provincia})

            ' When getDataRow gives Nothing, the caller receives the string "error" rather than
            ' Nothing.
            If dr Is Nothing Then
                ' provincia no encontrada
                Return "error"
            End If

            Return dr("PROV_PELRAVEL").ToString()
        Catch ex As Exception
            Throw
        End Try
    End Function

    Friend Function getDiccionarioMunicipio(municipio As String) As String
        Try
            Dim dr As DataRow = getDataRow(GET_DICCIONARIO_MUNICIPIO, {"municipio"}, {municipio})

            If dr Is Nothing Then
                ' municipio no encontrado
                Return "error"
            End If

            Return dr("NMUNI_PELRAVEL").ToString()
        Catch ex As Exception
            Throw
        End Try
    End Function

    Friend Function existProvincia(provincia As String) As String
        Try
            Dim dr As DataRow = getDataRow(EXIST_PROVINCIA, {"provincia"}, {provincia})

            If dr Is Nothing Then
                ' provincia no encontrada
                Return "error"
            End If

            ' DataRow lookup by name falls back to case-insensitive matching, so "provincia" reads
            ' the PROVINCIA column. The name is returned as stored.
            Return dr("provincia").ToString()
        Catch ex As Exception
            Throw
        End Try
    End Function

    Friend Function existMunicipio(municipio As String) As String
        Try
            Dim dr As DataRow = getDataRow(EXIST_MUNICIPIO, {"municipio"}, {municipio})

            If dr Is Nothing Then
                ' municipio no encontrado
                Return "error"
            End If

            Return dr("nmuni").ToString()
        Catch ex As Exception
            Throw
        End Try
    End Function

    Friend Sub insertProvinciaDiccionario(oldProvincia As String, provincia As String)
        Try
            ' Stores oldProvincia as PROV_ORIGEN and provincia as PROV_PELRAVEL, the same columns
            ' getDiccionarioProvincia filters on and reads back.
            executeNonQuery(INSERT_PROVINCIA_DICCIONARIO, {"oldProvincia", "provincia"}, {oldProvincia, provincia})
        Catch ex As Exception
            Throw
        End Try
    End Sub

    Friend Sub insertMunicipioDiccionario(oldMunicipio As String, municipio As String)
        Try
            ' Stores oldMunicipio as NMUNI_ORIGEN and municipio as NMUNI_PELRAVEL, the columns
            ' getDiccionarioMunicipio filters on and reads.
            executeNonQuery(INSERT_MUNICIPIO_DICCIONARIO, {"oldMunicipio", "municipio"}, {oldMunicipio, municipio})
        Catch ex As Exception
            Throw
        End Try
    End Sub

    ' Funcion que devuelve la provincia, municipio, codPostal y poblacion de todas las localidades
    Friend Function getProvMuniCpost() As DataTable
        Dim sQuery As String

        Try
            ' The query has no filter, so every row of territorio_7 is returned.
            sQuery = GET_PROV_MUNI_CPOST

            Return getDataTable(sQuery)
        Catch ex As Exception
            Throw
        End Try
    End Function

End Class
