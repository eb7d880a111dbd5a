' Serves network (Red) data by forwarding calls to a single RedesDAO held by one shared instance,
' and adds a few fixed database names and date checks of its own. Most methods pass their
' arguments through unchanged. getEstructuraRedOficialVN chains two DAO calls, and
' userInfoCambioDeRed changes a user's network before reading its name. Error handling differs by
' group: the Try blocks in the region marked Nuevo rethrow, getRedesPorEmpresa returns Nothing on
' any error, and the characteristic searches trace the error and return Nothing. The remaining
' methods have no handler, so DAO exceptions reach the caller.
Imports System.Data
Public Class RedesManager

    ''' <summary>
    ''' This field is Public, so any caller can reach the DAO directly and bypass this class. The
    ''' instance is shared by every user of the singleton.
    ''' </summary>
    Public redesDAO As New RedesDAO
    Private Shared FInstance As RedesManager = Nothing

    ''' <summary>
    ''' Has no As clause, so it is typed Object and callers must cast to RedesManager or rely on
    ''' late binding. The instance is created on the first read and reused afterwards.
    ''' </summary>
    Public Shared ReadOnly Property Instance()
        Get
            If FInstance Is Nothing Then
                FInstance = New RedesManager
            End If

            Return FInstance
        End Get
    End Property

#Region "Nuevo"

    Public Function getRedesPorUserInfo(ByVal adminRed As Boolean, ByVal red As String, ByVal dataBase As String, ByVal empresa As String) As DataTable
        Try
            Return redesDAO.getRedesPorUserInfo(adminRed, red, dataBase, empresa)
        Catch ex As Exception
            Throw
        End Try
    End Function

    Public Function userInfoCambioDeRed(ByVal idUnico As String, ByVal idRed As String, ByVal dataBase As String) As String
        Try
            ' The change runs first, and the name is then looked up by idRed. A failure in the
            ' change skips the lookup and propagates to the caller.
            redesDAO.userInfoCambioDeRed(idUnico, idRed, dataBase)
            Return getUserInfoNombreRed(idRed, dataBase)
        Catch ex As Exception
            Throw
        End Try
    End Function

    Public Function getUserInfoNombreRed(ByVal idRed As String, ByVal dataBase As String) As String
        Try
            Return redesDAO.getUserInfoNombreRed(idRed, dataBase)
        Catch ex As Exception
            Throw
        End Try
    End Function

    Public Function getRedesIgualSubempresa(ByVal schema As String, ByVal idred As Integer, ByVal empresa As String, ByVal subempresaFull As String, ByVal subempresaOne As String) As DataSet
        Try
            Return redesDAO.getRedesIgualSubempresa(schema, idred, empresa, subempresaFull, subempresaOne)
        Catch ex As Exception
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Takes the same arguments as getRedesIgualSubempresa, including both subempresaFull and
    ''' subempresaOne. Both methods return the DAO's DataSet unchanged.
    ''' </summary>
    Public Function getRedesOficialesPorSubempresa(ByVal schema As String, ByVal idred As Integer, ByVal empresa As String, ByVal subempresaFull As String, ByVal subempresaOne As String) As DataSet
        Try
            Return redesDAO.getRedesOficialesPorSubempresa(schema, idred, empresa, subempresaFull, subempresaOne)
        Catch ex As Exception
            Throw
        End Try
    End Function

    ''' <summary>
    ''' This overload names a single network by idred; the next one omits it and works on empresa
    ''' and subempresa alone. Both return the DAO's string unchanged.
    ''' </summary>
    Public Function setRedOficialSubempresaSQL(ByVal schema As String, ByVal empresa As String, ByVal subempresa As String, ByVal idred As Integer, ByVal esOficial As Integer) As String
        Try
            Return redesDAO.setRedOficialSubempresaSQL(schema, empresa, subempresa, idred, esOficial)
        Catch ex As Exception
            Throw
        End Try
    End Function

    Public Function setRedOficialSubempresaSQL(ByVal schema As String, ByVal empresa As String, ByVal subempresa As String, ByVal esOficial As Integer) As String
        Try
            Return redesDAO.setRedOficialSubempresaSQL(schema, empresa, subempresa, esOficial)
        Catch ex As Exception
            Throw
        End Try
    End Function

    Public Function grabarRedDesdeMantenimientoSQL(ByVal schema As String, ByVal empresa As String, ByVal idred As Integer, ByVal IdUnico As String) As String
        Try
            Return redesDAO.grabarRedDesdeMantenimientoSQL(schema, empresa, idred, IdUnico)
        Catch ex As Exception
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Copies within the fixed galvalia_2012 database; copiarRedes7aRedes2WM below targets 2wm_2012.
    ''' </summary>
    Public Sub copiarRedes7aRedes4WM(ByVal idred7 As Integer, ByVal idred As Integer)
        Try
            redesDAO.copiarRedes7aRedes("galvalia_2012", idred7, idred)
        Catch ex As Exception
            Throw
        End Try
    End Sub

    Public Sub copiarRedes7aRedes2WM(ByVal idred7 As Integer, ByVal idred As Integer)
        Try
            redesDAO.copiarRedes7aRedes("2wm_2012", idred7, idred)
        Catch ex As Exception
            Throw
        End Try
    End Sub

    Public Function chequeoFechaRedOficial(ByVal fecha As Date, ByVal bbdd As String, ByVal empresa As String, ByVal subempresa As String) As Boolean

        ' Returns True when the official network's last_mod is on or after fecha, so equal values
        ' count as current. An official network must exist: a Nothing result from the DAO would
        ' end in a NullReferenceException.
        If redesDAO.getRedOficial(bbdd, empresa, subempresa).last_mod >= fecha Then
            Return True
        Else
            Return False
        End If

    End Function

    Public Function chequeoFechaRed(ByVal fecha As Date, ByVal bbdd As String, ByVal idred As Integer) As Boolean

        ' Applies the same rule by network id, so a record whose last_mod matches fecha exactly
        ' returns True.
        If redesDAO.getRed(bbdd, idred).last_mod >= fecha Then
            Return True
        Else
            Return False
        End If

    End Function
#End Region

    Public Function getRedOficial(ByVal bbdd As String, ByVal empresa As String, ByVal subempresa As String) As Red
        Return redesDAO.getRedOficial(bbdd, empresa, subempresa)
    End Function

    Public Function getRedOficialVN(ByVal bbdd As String, ByVal empresa As String) As Red
        ' Fixes the subempresa to the literal "VN".
        Return redesDAO.getRedOficial(bbdd, empresa, "VN")
    End Function

    Public Function getEstructuraRedOficialVN(ByVal bbdd As String, ByVal empresa As String) As DataTable
        Dim red As Red = getRedOficialVN(bbdd, empresa)
        ' When no official VN network exists, this returns Nothing instead of querying, so callers
        ' must check the result.
        If red IsNot Nothing Then
            Return redesDAO.getEstructuraRedOficial(bbdd, red.id_red)
        Else
            Return Nothing
        End If
    End Function

    Public Function getEstructuraRedOficial(ByVal bbdd As String, ByVal idRed As Integer) As DataTable
        Return redesDAO.getEstructuraRedOficial(bbdd, idRed)
    End Function

    Public Function getTodasRedes(ByVal bbdd As String) As List(Of Red)
        ' Both branches make the same call with bbdd unchanged, so every name gets the same result
        ' as a direct DAO call.
        Select Case bbdd
            Case "galvaliaIXVIVAN_2012"
                Return redesDAO.getTodasRedes(bbdd)
            Case Else
                Return redesDAO.getTodasRedes(bbdd)
        End Select
    End Function

    Public Function getRedesPorEmpresa(ByVal bbdd As String, ByVal o_empresa As String) As DataTable
        Try
            Return redesDAO.getRedesPorEmpresa(bbdd, o_empresa)
        Catch ex As Exception
            ' Any error becomes Nothing and nothing is logged, so callers can't tell a failure
            ' apart from a Nothing returned by the DAO.
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' IdRed and InProvincias are strings here, while most lookups in this class take the network
    ''' id as an Integer.
    ''' </summary>
    Public Function getPushPinConcesionesProvincias(ByVal BbDd As String, ByVal IdRed As String, ByVal InProvincias As String) As DataTable
        Return redesDAO.getPushPinConcesionesProvincias(BbDd, IdRed, InProvincias)
    End Function

    Public Function getConcesionesOLD(ByVal BbDd As String, ByVal idred As Integer) As List(Of Concesion)
        Return redesDAO.getConcesionesOLD(BbDd, idred)
    End Function

    Public Function getPuntosVenta(ByVal BbDd As String, ByVal idred As Integer) As List(Of PuntoVenta)
        Return redesDAO.getPuntosVenta(BbDd, idred)
    End Function

    Public Function getPuntosVentaOLD(ByVal BbDd As String, ByVal idred As Integer) As List(Of PuntoVenta)
        Return redesDAO.getPuntosVentaOLD(BbDd, idred)
    End Function

    Public Function getPuntosVenta(ByVal BbDd As String, ByVal idred As Integer, ByVal codpv As String) As List(Of PuntoVenta)
        Return redesDAO.getPuntosVenta(BbDd, idred, codpv)
    End Function

    Public Function getPushPinPuntosVenta(ByVal BbDd As String, ByVal idred As Integer) As DataTable
        Return redesDAO.getPushPinPuntosVenta(BbDd, idred)
    End Function

    Public Function getRedOficialPELRAVEL(ByVal BbDd As String, ByVal subempresa As String) As Red
        Return redesDAO.getRedOficialPELRAVEL(BbDd, subempresa)
    End Function

    Public Function getRed(ByVal BbDd As String, ByVal id_red As Integer) As Red
        Return redesDAO.getRed(BbDd, id_red)
    End Function

    Public Function getRed_Redes7ByIdRedAndMunicipio(ByVal BbDd As String, ByVal id_red As Integer, ByVal municipio As String) As List(Of Red_Redes)
        Return redesDAO.getRed_Redes7ByIdRedAndMunicipio(BbDd, id_red, municipio)
    End Function

    ''' <summary>
    ''' cp is a 32-bit integer, so a postal code with leading zeros reaches the DAO without them.
    ''' </summary>
    Public Function getRed_Redes7ByIdRedAndCP(ByVal BbDd As String, ByVal id_red As Integer, ByVal cp As Int32) As List(Of Red_Redes)
        Return redesDAO.getRed_Redes7ByIdRedAndCP(BbDd, id_red, cp)
    End Function
    Public Function getRed_Redes7ByIdRedAndCPAndMunicipo(ByVal BbDd As String, ByVal idRed As Integer, ByVal cp As Int32, ByVal municipio As String) As List(Of Red_Redes)
        Return redesDAO.getRed_Redes7ByIdRedAndCPAndMunicipo(BbDd, idRed, cp, municipio)
    End Function

    Public Function getZonas_Redes(ByVal BbDd As String, ByVal id_red As Integer) As List(Of Zona_Redes)
        Return redesDAO.getZonas_Redes(BbDd, id_red)
    End Function

    Public Function getRegionRedesDT(ByVal BbDd As String, ByVal idRed As Integer, ByVal empresa As String) As DataTable
        ' The same database name is passed as both of the DAO's first two arguments.
        Return redesDAO.getRegionRedesDT(BbDd, BbDd, idRed, empresa)
    End Function

#Region "Intento Firulitas"

    Public Function getConcesionesPorCaracteristicas(ByVal BbDd As String, ByVal Provincias As String, ByVal IdRed As String, ByVal CaracteristicasChecked As String, ByVal CaracteristicasUnChecked As String) As DataTable
        Try
            Return redesDAO.getConcesionesPorCaracteristicas(BbDd, Provincias, IdRed, CaracteristicasChecked, CaracteristicasUnChecked)
        Catch ex As Exception
            ' The full exception text goes to the trace listeners before Nothing is returned, so
            ' failures are visible only in traces.
            System.Diagnostics.Trace.TraceError(ex.ToString())
            Return Nothing
        End Try
    End Function

    Public Function getPuntosVentaPorCaracteristicas(ByVal BbDd As String, ByVal Provincias As String, ByVal IdRed As String, ByVal CaracteristicasChecked As String, ByVal CaracteristicasUnChecked As String) As DataTable
        Try
            Return redesDAO.getPuntosVentaPorCaracteristicas(BbDd, Provincias, IdRed, CaracteristicasChecked, CaracteristicasUnChecked)
        Catch ex As Exception
            System.Diagnostics.Trace.TraceError(ex.ToString())
            Return Nothing
        End Try
    End Function

#End Region

End Class
