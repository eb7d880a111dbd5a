' Wraps one RedesDAO in a lazily created shared RedesManager, so callers can fetch networks,
' dealerships, points of sale, map pushpin tables and zone or region data without naming a
' database. Most methods forward their arguments to the DAO with the database fixed or defaulted;
' getTodasRedesOficiales filters in memory, and get_VarCubo_RedModificada_Valvivia builds its
' answer locally without the DAO. Failures are handled per method: plain lookups let DAO
' exceptions propagate, the empresa, characteristic and Valvivia queries return Nothing instead,
' and calculaCobertutas rethrows.
Imports _WM
Public Class RedesManager
    Private redesDAOWM As RedesDAO
    Private Shared FInstance As RedesManager = Nothing

    ''' <summary>
    ''' Declared without a type, so it returns Object; callers need a cast or late binding to reach
    ''' RedesManager members.
    ''' </summary>
    Public Shared ReadOnly Property Instance
        Get
            ' The first read builds the instance together with its RedesDAO, and every later read
            ' returns that same object.
            If FInstance Is Nothing Then
                FInstance = New RedesManager
            End If
            Return FInstance
        End Get
    End Property

    Sub New()
        redesDAOWM = New RedesDAO
    End Sub

    ''' <summary>
    ''' Unless a method takes a mercado argument, every lookup here reads the galvalia_2012
    ''' database.
    ''' </summary>
    Public Function getConcesiones(idred As Integer) As List(Of Concesion)
        Return redesDAOWM.getConcesiones("galvalia_2012", idred)
    End Function

    Public Function getConcesionesOLD(idred As Integer) As List(Of Concesion)

        Return redesDAOWM.getConcesionesOLD("galvalia_2012", idred)
    End Function

    Public Function getPuntosVenta(idred As Integer) As List(Of PuntoVenta)
        Return redesDAOWM.getPuntosVenta("galvalia_2012", idred)
    End Function
    Public Function getPuntosVentaOLD(idred As Integer) As List(Of PuntoVenta)
        Return redesDAOWM.getPuntosVentaOLD("galvalia_2012", idred)
    End Function
    ''' <summary>
    ''' Overload that also passes codpv, so the DAO can narrow the points of sale of the network to
    ''' that code.
    ''' </summary>
    Public Function getPuntosVenta(idred As Integer, codpv As String) As List(Of PuntoVenta)
        Return redesDAOWM.getPuntosVenta("galvalia_2012", idred, codpv)
    End Function

    Public Function getPushPinPuntosVenta(idred As Integer) As DataTable
        Return redesDAOWM.getPushPinPuntosVenta("galvalia_2012", idred)
    End Function

    ''' <summary>
    ''' IdRed is a String here, unlike the Integer ids above, and InProvincias is passed through
    ''' unchanged for the DAO to interpret.
    ''' </summary>
    Public Function getPushPinPuntosVentaProvincias(IdRed As String, InProvincias As String) As DataTable
        Return redesDAOWM.getPushPinPuntosVentaProvincias("galvalia_2012", IdRed, InProvincias)
    End Function
    Public Function getPushPinConcesionesProvincias(IdRed As String, InProvincias As String) As DataTable
        Return redesDAOWM.getPushPinConcesionesProvincias("galvalia_2012", IdRed, InProvincias)
    End Function

    ''' <summary>
    ''' Callers may pick another market; the Portugal variant below fixes it to galvaliaPORTUGAL
    ''' instead.
    ''' </summary>
    Public Function getRedOficialPorEmpresaYSubempresa(empresa As String, subempresa As String, Optional mercado As String = "galvalia_2012") As Red
        Return redesDAOWM.getRedOficial(mercado, empresa, subempresa)
    End Function

    Public Function getRedOficialPorEmpresaYSubempresaPortugal(empresa As String, subempresa As String) As Red
        Return redesDAOWM.getRedOficial("galvaliaPORTUGAL", empresa, subempresa)
    End Function

    ''' <summary>
    ''' The subempresa is fixed to VN; getRedOficialVO below fixes it to VO and gives no choice of
    ''' market.
    ''' </summary>
    Public Function getRedOficialVN(empresa As String, Optional mercado As String = "galvalia_2012") As Red
        Return redesDAOWM.getRedOficial(mercado, empresa, "VN")
    End Function

    ''' <summary>
    ''' Uses a separate DAO query that takes only the subempresa, with no empresa argument.
    ''' </summary>
    Public Function getRedOficialPELRAVEL(subempresa As String) As Red
        Return redesDAOWM.getRedOficialPELRAVEL("galvalia_2012", subempresa)
    End Function

    Public Function getRedOficialVO(empresa As String) As Red
        Return redesDAOWM.getRedOficial("galvalia_2012", empresa, "VO")
    End Function

    Public Function getTodasRedes() As List(Of Red)
        Return redesDAOWM.getTodasRedes("galvalia_2012")
    End Function
    Public Function getTodasRedesOficiales() As List(Of Red)
        ' Loads every network from galvalia_2012 and keeps those whose es_oficial is true, so
        ' filtering happens after the full query; if no network is official, the result is an
        ' empty list.
        Dim dataAux As List(Of Red) = getTodasRedes()
        Return dataAux.Where(Function(x) x.es_oficial).ToList
    End Function

    Public Function getRed(id_red As Integer) As Red
        Return redesDAOWM.getRed("galvalia_2012", id_red)
    End Function

    Public Function getRed_Redes7ByIdRedAndMunicipio(id_red As Integer, municipio As String) As List(Of Red_Redes)
        Return redesDAOWM.getRed_Redes7ByIdRedAndMunicipio("galvalia_2012", id_red, municipio)
    End Function

    Public Function getRed_Redes7ByIdRedAndCP(id_red As Integer, cp As Integer) As List(Of Red_Redes)
        Return redesDAOWM.getRed_Redes7ByIdRedAndCP("galvalia_2012", id_red, cp)
    End Function

    Public Function getRed_Redes7ByIdRedAndCPAndMunicipo(idRed As Integer, cp As Integer, municipio As String) As List(Of Red_Redes)
        Return redesDAOWM.getRed_Redes7ByIdRedAndCPAndMunicipo("galvalia_2012", idRed, cp, municipio)
    End Function

    Public Function getZonas_Redes(id_red As Integer) As List(Of Zona_Redes)
        Return redesDAOWM.getZonas_Redes("galvalia_2012", id_red)
    End Function

    ''' <summary>
    ''' bbdd is passed on alongside the fixed galvalia_2012 market, not in place of it.
    ''' </summary>
    Public Function getRegionRedesDT(ByVal bbdd As String, ByVal idRed As Integer, ByVal empresa As String) As DataTable
        Return redesDAOWM.getRegionRedesDT("galvalia_2012", bbdd, idRed, empresa)
    End Function

    Public Function getRedesPorEmpresa(o_empresa As String) As DataTable

        ' Any DAO exception is discarded and Nothing is returned, so callers must test the result
        ' for Nothing rather than catch errors.
        Try
            Return redesDAOWM.getRedesPorEmpresa("galvalia_2012", o_empresa)
        Catch
            Return Nothing
        End Try

    End Function

    Public Function getConcesionesPorCaracteristicas(Provincias As String, IdRed As String, CaracteristicasChecked As String, CaracteristicasUnChecked As String) As DataTable

        ' Same handling as getRedesPorEmpresa: a failed characteristic query yields Nothing, not
        ' an exception.
        Try
            Return redesDAOWM.getConcesionesPorCaracteristicas("galvalia_2012", Provincias, IdRed, CaracteristicasChecked, CaracteristicasUnChecked)
        Catch
            Return Nothing
        End Try

    End Function

    Public Function getPuntosVentaPorCaracteristicas(Provincias As String, IdRed As String, CaracteristicasChecked As String, CaracteristicasUnChecked As String) As DataTable


        Try
            Return redesDAOWM.getPuntosVentaPorCaracteristicas("galvalia_2012", Provincias, IdRed, CaracteristicasChecked, CaracteristicasUnChecked)
        Catch
            Return Nothing
        End Try

    End Function

    Public Function getRedOficial(empresa As String, subempresa As String) As Red
        Return redesDAOWM.getRedOficial("galvalia_2012", empresa, subempresa)
    End Function

    Public Function getRedModificada_Valvivia(opcion As String, fechaDesde As String, fechaHasta As String) As String

        Try
            ' No market name is passed here; opcion and the two dates go to the DAO as strings,
            ' and any failure yields Nothing.
            Return redesDAOWM.getRedModificada_Valvivia(opcion, fechaDesde, fechaHasta)
        Catch
            Return Nothing
        End Try

    End Function

    ''' <summary>
    ''' Maps a one-letter code to a quoted, comma-separated list of column labels, for example "M"
    ''' gives "'Matricul.'" and "V" gives "'Provincia','Municipio','Cp'".
    ''' </summary>
    Public Function get_VarCubo_RedModificada_Valvivia(opcion As String) As String

        Try

            Select Case opcion
                Case "V"
                    Return "'Provincia','Municipio','Cp'"
                Case "F"
                    Return "'Semana + Dia','Area Manager','Zona','Cod Concesión','Concesión','Cod-Pto.Venta','Marca','Modelo','Fuel','Segmento','Marca Modelo BT'"
                Case "H"
                    Return "'Agrupados Canales','Agrp Subcanales','Renting','Canales','Dsg SubCanales'"
                Case "M"
                    Return "'Matricul.'"
                ' Any code other than V, F, H or M, including Nothing, yields an empty string.
                Case Else
                    Return ""
            End Select
        Catch
            Return ""
        End Try

    End Function

    ''' <summary>
    ''' No market name is passed to the DAO for this call, and idRedAux arrives as a String; any
    ''' exception reaches the caller.
    ''' </summary>
    Public Sub calculaCobertutas(marcaRed As String, idRedAux As String, nombreRedAux As String)
        Try
            redesDAOWM.calculaCobertutas(marcaRed, idRedAux, nombreRedAux)
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

End Class
