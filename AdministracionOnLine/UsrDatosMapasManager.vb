' Exposes the map data queries of one UsrDatosMapasDAO through a manager that is created on first
' use and then shared. Almost every method passes its argument to the matching DAO method and
' returns the DataTable or DataSet it gets back. Only getPaletasUser and getMapasRegiones add
' logic: the first creates palette rows when none exist before reading them, and the second fills
' in a default region list. Each Try block rethrows the exception unchanged, so callers see the
' DAO's own errors.
Imports PELRAVEL_Base

Public Class UsrDatosMapasManager
    ''' <summary>
    ''' One DAO per manager, created in the constructor; every method goes through it.
    ''' </summary>
    Private d_usrDatosMapas As UsrDatosMapasDAO

    Sub New()
        Me.d_usrDatosMapas = New UsrDatosMapasDAO
    End Sub

    Private Shared _Instance As UsrDatosMapasManager
    ''' <summary>
    ''' The instance is created on the first read and reused afterwards. The constructor is public
    ''' as well, so separate managers with their own DAOs can still be made.
    ''' </summary>
    Public Shared ReadOnly Property Instance() As UsrDatosMapasManager
        Get
            If _Instance Is Nothing Then
                _Instance = New UsrDatosMapasManager
            End If
            Return _Instance
        End Get
    End Property

    ''' <summary>
    ''' Makes sure the user has palette rows, then returns them. The first DAO query only counts
    ''' rows. When rows exist, a second identical query supplies the returned table. When none
    ''' exist, setPaletasUser runs first and the query after it is returned, so a first call for a
    ''' new user writes before it reads.
    ''' </summary>
    Public Function getPaletasUser(ByVal o_User As DatosUserRequest) As DataTable
        Try
            If d_usrDatosMapas.getPaletasUser(o_User).Rows.Count > 0 Then
                Return d_usrDatosMapas.getPaletasUser(o_User)
            Else
                d_usrDatosMapas.setPaletasUser(o_User)
                Return d_usrDatosMapas.getPaletasUser(o_User)
            End If

        Catch ex As System.Exception
            Throw
        End Try
    End Function

    Public Function getMarcas(ByVal IdUnico As String) As DataTable
        Try
            Return d_usrDatosMapas.getMarcas(IdUnico)
        Catch ex As System.Exception
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Unlike getMarcas, which takes IdUnico, this query is keyed by IdUser.
    ''' </summary>
    Public Function getMarcasCompetidoras(ByVal IdUser As String) As DataTable
        Try
            Return d_usrDatosMapas.getMarcasCompetidoras(IdUser)
        Catch ex As System.Exception
            Throw
        End Try
    End Function

    Public Function comprobacionMarcasColores(ByVal IdUnico As String) As Integer
        Try
            Return d_usrDatosMapas.comprobacionMarcasColores(IdUnico)
        Catch ex As System.Exception
            Throw
        End Try
    End Function

    ''' <summary>
    ''' getMarcasLeyenda and the getTop1 and getCuota methods below all take the same
    ''' LiderProvincialMarcas_Model, so one filled model can serve all of them. The exception is the
    ''' StringModel overload.
    ''' </summary>
    Public Function getMarcasLeyenda(ByVal o_liderProvincialMarcas As LiderProvincialMarcas_Model) As DataTable
        Try
            Return d_usrDatosMapas.getMarcasLeyenda(o_liderProvincialMarcas)
        Catch ex As System.Exception
            Throw
        End Try
    End Function

    Public Function getTop1Provincial(ByVal o_liderProvincialMarcas As LiderProvincialMarcas_Model) As DataTable
        Try
            Return d_usrDatosMapas.getTop1Provincial(o_liderProvincialMarcas)
        Catch ex As System.Exception
            Throw
        End Try
    End Function

    Public Function getCuotaProvincial(ByVal o_liderProvincialMarcas As LiderProvincialMarcas_Model) As DataTable
        Try
            Return d_usrDatosMapas.getCuotaProvincial(o_liderProvincialMarcas)
        Catch ex As System.Exception
            Throw
        End Try
    End Function

    ''' <summary>
    ''' This overload of getCuotaProvincial takes a StringModel instead of the brand model. VB
    ''' chooses between the two overloads by the argument's static type.
    ''' </summary>
    Public Function getCuotaProvincial(ByVal o_idUnico As StringModel) As DataTable
        Try
            Return d_usrDatosMapas.getCuotaProvincial(o_idUnico)
        Catch ex As System.Exception
            Throw
        End Try
    End Function

    Public Function getCuotaConcesion(ByVal o_liderProvincialMarcas As LiderProvincialMarcas_Model) As DataTable
        Try
            Return d_usrDatosMapas.getCuotaConcesion(o_liderProvincialMarcas)
        Catch ex As System.Exception
            Throw
        End Try
    End Function

    Public Function getCuotaPuntoVenta(ByVal o_liderProvincialMarcas As LiderProvincialMarcas_Model) As DataTable
        Try
            Return d_usrDatosMapas.getCuotaPuntoVenta(o_liderProvincialMarcas)
        Catch ex As System.Exception
            Throw
        End Try
    End Function

    Public Function getTop1Concesion(ByVal o_liderProvincialMarcas As LiderProvincialMarcas_Model) As DataTable
        Try
            Return d_usrDatosMapas.getTop1Concesion(o_liderProvincialMarcas)
        Catch ex As System.Exception
            Throw
        End Try
    End Function

    Public Function getTop1PuntoVenta(ByVal o_liderProvincialMarcas As LiderProvincialMarcas_Model) As DataTable
        Try
            Return d_usrDatosMapas.getTop1PuntoVenta(o_liderProvincialMarcas)
        Catch ex As System.Exception
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Both this method and existenDatosMapasUsuario return the DAO's integer unchanged; nothing
    ''' here checks it against zero.
    ''' </summary>
    Public Function deleteDatosMapaUsuario(ByVal IdUnico As String) As Integer
        Try
            Return d_usrDatosMapas.deleteDatosMapaUsuario(IdUnico)
        Catch ex As System.Exception
            Throw
        End Try
    End Function

    Public Function existenDatosMapasUsuario(ByVal IdUnico As String) As Integer
        Try
            Return d_usrDatosMapas.existenDatosMapasUsuario(IdUnico)
        Catch ex As System.Exception
            Throw
        End Try
    End Function

    Public Function getCuota(ByVal matriculacionesMarca As MatriculacionesMarcaModel) As DataTable
        Try
            Return d_usrDatosMapas.getCuota(matriculacionesMarca)
        Catch ex As System.Exception
            Throw
        End Try
    End Function

    ''' <summary>
    ''' The DAO member called here is named getMapasAreaManager, without the s in the public name.
    ''' </summary>
    Public Function getMapasAreasManager(ByVal request As MapaAreaManagerRequest) As DataTable
        Try
            Return d_usrDatosMapas.getMapasAreaManager(request)
        Catch ex As System.Exception
            Throw
        End Try
    End Function

    Public Function getMapasZonas(ByVal request As MapaZonaRequest) As DataTable
        Try
            Return d_usrDatosMapas.getMapasZonas(request)
        Catch ex As System.Exception
            Throw
        End Try
    End Function

    Public Function getMapasConcesiones(ByVal request As MapaConcesionRequest) As DataTable
        Try
            Return d_usrDatosMapas.getMapasConcesiones(request)
        Catch ex As System.Exception
            Throw
        End Try
    End Function

    Public Function getMapasPuntosDeVenta(ByVal request As MapaPuntosDeVentaRequest) As DataTable
        Try
            Return d_usrDatosMapas.getMapasPuntosDeVenta(request)
        Catch ex As System.Exception
            Throw
        End Try
    End Function

    Public Function getMapasRegiones(ByVal request As MapaRegionRequest) As DataTable
        Try

            ' OrElse stops before Count when the list is Nothing. A missing or empty list is
            ' replaced by a one-item list holding "0". Because the replacement is written into the
            ' caller's request object, Regiones is no longer empty after the call. Example:
            ' Nothing becomes ["0"], while ["3","7"] passes through unchanged.
            If request.Regiones Is Nothing OrElse request.Regiones.Count = 0 Then
                Dim regiones As New List(Of String)
                regiones.Add("0")

                request.Regiones = regiones
            End If

            Return d_usrDatosMapas.getMapasRegiones(request)

        Catch ex As System.Exception
            Throw
        End Try
    End Function

    Public Function getMapasCodigosPostales(ByVal request As MapaCodigoPostalRequest) As DataTable
        Try
            Return d_usrDatosMapas.getMapasCodigosPostales(request)
        Catch ex As System.Exception
            Throw
        End Try
    End Function

    Public Function getCodigosPostales(ByVal request As CodigosPostalesRequest) As DataTable
        Try
            Return d_usrDatosMapas.getCodigosPostales(request)
        Catch ex As System.Exception
            Throw
        End Try
    End Function

    ''' <summary>
    ''' This method and the next return a DataSet rather than a DataTable, so callers pick the
    ''' tables out of it.
    ''' </summary>
    Public Function getOtrasCaracteristicasConcesion(ByVal o_empresa As String) As DataSet
        Try
            Return d_usrDatosMapas.getOtrasCaracteristicasConcesion(o_empresa)
        Catch ex As System.Exception
            Throw
        End Try
    End Function

    Public Function getOtrasCaracteristicasPuntosVenta(ByVal o_empresa As String) As DataSet
        Try
            Return d_usrDatosMapas.getOtrasCaracteristicasPuntosVenta(o_empresa)
        Catch ex As System.Exception
            Throw
        End Try
    End Function
End Class
