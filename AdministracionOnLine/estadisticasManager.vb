''' <summary>
''' Passes hourly access and query statistics from estadisticasDAO to callers as DataTables, through
''' a lazily created shared instance or any new one.
''' </summary>
Public Class estadisticasManager
#Region "Attributes"

    Private d_estadisticas As estadisticasDAO

    Private Shared FInstance As estadisticasManager = Nothing

#End Region

#Region "Constructors"

    Public Sub New()

        d_estadisticas = New estadisticasDAO()

    End Sub

#End Region

#Region "Properties"

    Public Shared ReadOnly Property Instance
        Get
            If (FInstance Is Nothing) Then
                FInstance = New estadisticasManager()
            End If
            Return FInstance
        End Get
    End Property

#End Region
#Region "Methods"

    Public Function getAccesosSimmixPorHora() As DataTable
        ' The Catch only rethrows with Throw, so exceptions reach the caller with their stack
        ' trace unchanged.
        Try

            Return d_estadisticas.getAccesosSimmixPorHora

        Catch ex As Exception
            Throw
        End Try
    End Function

    Public Function getQuerysSimmixPorHora() As DataTable
        Try

            Return d_estadisticas.getQuerysSimmixPorHora

        Catch ex As Exception
            Throw
        End Try
    End Function

#End Region

End Class 
