''' <summary>
''' Creates a user's colour marks through marcasColores_DAO, reached through a lazily created shared
''' instance or a new one.
''' </summary>
Public Class marcasColores_Manager

#Region "Atributos"
    Private d_marcasColores As marcasColores_DAO
    Private Shared _Instance As marcasColores_Manager
#End Region

#Region "Propiedades"

    Public Shared ReadOnly Property Instance As marcasColores_Manager
        Get
            If (_Instance Is Nothing) Then
                _Instance = New marcasColores_Manager()
            End If
            Return _Instance
        End Get
    End Property

#End Region

#Region "Constructor"
    Public Sub New()
        d_marcasColores = New marcasColores_DAO
    End Sub
#End Region

#Region "Métodos"
    Public Function insertarNuevasMarcasUsuario(ByVal idUser As String) As Integer
        Try

            ' The default marks are inserted before the user's; the integer returned comes from
            ' the user insert alone, and any exception is rethrown.
            d_marcasColores.insertNuevasMarcasDefault()

            Return d_marcasColores.insertarNuevasMarcasUsuario(idUser)

        Catch ex As Exception
            Throw
        End Try
    End Function
#End Region



End Class
