''' <summary>
''' Exposes the update-log queries through one shared instance that owns a BDActualizacionesDAO and
''' forwards each call to it. The two date readers turn a missing value from the DAO into a
''' year-1900 sentinel, so callers always receive a DateTime. chequeoFechaDatos instead treats a
''' missing value as not yet loaded. The remaining methods pass their arguments straight through and
''' return the DAO's result unchanged.
''' </summary>
Public Class BDActualizacionesManager
    Inherits PELRAVEL_Base.LoggerHelper

    Private dcDAO As BDActualizacionesDAO
    Private Sub New()
        Me.dcDAO = New BDActualizacionesDAO
    End Sub
    Private Shared FInstance As BDActualizacionesManager = Nothing
    ''' <summary>
    ''' Created on first read and reused afterwards, so every caller shares one DAO; the property
    ''' has no declared type, so callers receive it as Object.
    ''' </summary>
    Public Shared ReadOnly Property Instance()
        Get
            If FInstance Is Nothing Then
                FInstance = New BDActualizacionesManager
            End If
            Return FInstance
        End Get
    End Property
    Public Function getMaxFecha(producto As String) As DateTime
        Dim dtFecha As DateTime? = Nothing
        dtFecha = dcDAO.selectFechaDatos(producto)
        If Not dtFecha.HasValue Then
            ' No recorded date yields the year-1900 sentinel, which compares earlier than any real
            ' load date.
            Return New Date(1900, 1, 1)
        Else
            Return dtFecha.Value
        End If
    End Function

    Public Function selectMaxFechaActualizacion(producto As String) As DateTime
        Dim dtFecha As DateTime? = Nothing
        dtFecha = dcDAO.selectMaxFechaActualizacion(producto)
        If Not dtFecha.HasValue Then
            Return New Date(1900, 1, 1)
        Else
            Return dtFecha.Value
        End If
    End Function

    Public Function chequeoFechaDatos(fecha As DateTime, producto As String) As Boolean
        Dim dtFecha As DateTime? = Nothing
        ' Reads the same maximum as selectMaxFechaActualizacion, but without its sentinel
        ' substitution.
        dtFecha = dcDAO.selectMaxFechaActualizacion(producto)
        If Not dtFecha.HasValue Then
            Return False
        Else
            ' True when the latest update reaches or passes fecha; an equal value counts as up to
            ' date.
            Return dtFecha >= fecha
        End If
    End Function
    Public Function UltimaActualizacionProducto(producto As String) As BDActualizacion
        Return dcDAO.UltimaActualizacionProducto(producto)
    End Function

    Public Function insertarRegistro(idUser As String, passUser As String, producto As String, bbdd As String, horaActualizacion As Date, fechaDesde As Date, fechaHasta As Date, txtActualizacion As String) As Boolean
        Return dcDAO.insertarRegistro(idUser, passUser, producto, bbdd, horaActualizacion, fechaDesde, fechaHasta, txtActualizacion)
    End Function
    Public Function selectUpdating(bbdd As String) As String
        Return dcDAO.selectUpdating(bbdd)
    End Function
    Public Function selectUpdatingPrv(bbdd As String) As String
        Return dcDAO.selectUpdatingPrv(bbdd)
    End Function

    ''' <summary>
    ''' Declared without a return type, so the DAO's result comes back as Object, as with
    ''' getCarga_cambio_mes.
    ''' </summary>
    Public Function getCarga_1ño_o_mas(fechaDesde As String, fechaHasta As String)
        Return dcDAO.getCarga_1ño_o_mas(fechaDesde, fechaHasta)
    End Function

    Public Function getCarga_cambio_mes(bbdd As String, fechaHasta As String)
        Return dcDAO.getCarga_cambio_mes(bbdd, fechaHasta)
    End Function
End Class
