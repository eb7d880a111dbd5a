''' <summary>
''' Checks whether forecast-product data has been loaded up to a given date and records new update
''' entries, through a lazily created shared instance that owns a BDActualizacionesPrevDAO. Both
''' checks compare dates as strings, so the caller's format must sort in the same order as the
''' dates.
''' </summary>
Public Class BDActualizacionesPrevManager
    Inherits PELRAVEL_Base.LoggerHelper

    Private dcDAO As BDActualizacionesPrevDAO
    Private Sub New()
        Me.dcDAO = New BDActualizacionesPrevDAO
    End Sub
    Private Shared FInstance As BDActualizacionesPrevManager = Nothing
    Public Shared ReadOnly Property Instance()
        Get
            If FInstance Is Nothing Then
                FInstance = New BDActualizacionesPrevManager
            End If
            Return FInstance
        End Get
    End Property

    Public Function chequeoFechaDatos(fecha As String, producto As String) As Boolean
        Dim strFecha As String = dcDAO.selectMaxFechaActualizacion(producto)
        If producto = "2wm_2012_PREV" Then
            Dim chkDiaSemana = dcDAO.selec2WMDatosEnDia(fecha) 'hay que chequear que dia de la semana corresponde con el dia de las fechas altimas
            ' For this product the day-of-week check must also pass; And evaluates both sides, so
            ' the DAO query runs either way.
            Return (strFecha >= fecha And chkDiaSemana)
        Else
            Return (strFecha >= fecha)
        End If
    End Function

    Public Function insertarRegistro(producto As String, bbdd As String, horaActualizacion As Date, fechaDesde As Date, fechaHasta As Date, txtActualizacion As String) As Boolean
        Return dcDAO.insertarRegistro(producto, bbdd, horaActualizacion, fechaDesde, fechaHasta, txtActualizacion)
    End Function

End Class
