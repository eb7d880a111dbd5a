''' <summary>
''' Specializes the shared _WM.MatrixManager for this market: daily-service queries go to its own
''' MatrixDAO, the max-date lookup defaults to galvalia_2012, and price updates run over a fixed
''' list of databases. Instance creates one shared object on first read.
''' </summary>
Public Class MatrixManager
    Inherits _WM.MatrixManager

    Private d_matrix As MatrixDAO
    Private Shared FInstance As _GALVALIA.MatrixManager = Nothing
    Public Sub New()
        d_matrix = New MatrixDAO
    End Sub
    Public Shared ReadOnly Property Instance As _GALVALIA.MatrixManager
        Get
            If FInstance Is Nothing Then
                FInstance = New _GALVALIA.MatrixManager
            End If
            Return FInstance
        End Get
    End Property

    Public Function getManservDiariasSelrozo(fechaInicio As String) As DataTable
        Try
            Return d_matrix.getManservDiariasSelrozo(fechaInicio)
        Catch ex As Exception
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Shadows rather than overrides, so a call made through a _WM.MatrixManager reference runs the
    ''' base method with the base default.
    ''' </summary>
    Public Shadows Function getMaxFechaEnMatrix(Optional mercado As String = "galvalia_2012") As DateTime
        Return MyBase.getMaxFechaEnMatrix(mercado)
    End Function

    Public Overrides ReadOnly Property BBDDsParaActualizarPrecios As List(Of String)
        Get
            Return New List(Of String) From {"GALVALIA_2012", "4WMTOYOTACAN_2012", "4WMBMW_2012"}
        End Get
    End Property
End Class
