Namespace PELRAVEL_Base

    ''' <summary>The environment of the application, from the shared settings (PELRAVEL_Base.settings).</summary>
    Public Class Constantes_Entorno

        Private Shared _instance As Constantes_Entorno

        ''' <summary>The default database connection.</summary>
        Public Shared o_conexion As SqlConnectionStringBuilder

        Private Shared _urlOldWebApi As String

        ''' <summary>The server side (web API host) reads these without calling inicializar.</summary>
        Shared Sub New()
            inicializar()
        End Sub

        Public Shared ReadOnly Property Instance As Constantes_Entorno
            Get
                Return _instance
            End Get
        End Property

        Public Shared ReadOnly Property getUrlOldWebApi As String
            Get
                Return _urlOldWebApi
            End Get
        End Property

        ''' <summary>Reads the environment before any web or database call.</summary>
        Public Shared Sub inicializar()
            o_conexion = New SqlConnectionStringBuilder(Configuracion.Conexion())
            _urlOldWebApi = Configuracion.Valor("UrlOldWebApi")
            _instance = New Constantes_Entorno()
        End Sub

    End Class

End Namespace
