' Shared manager, exposed As Object, that passes a product and a unique id to
' usrTerritorioMapa_DAO to delete a user's territory data, and returns the DAO's integer
' unchanged.
Imports System.Data.SqlClient
Imports PELRAVEL_Base

Public Class usrTerritorioMapa_Manager
    Private d_usrTerritorioMapa As usrTerritorioMapa_DAO

    Sub New()
        Me.d_usrTerritorioMapa = New usrTerritorioMapa_DAO
    End Sub
    
    Private Shared FInstance As usrTerritorioMapa_Manager = Nothing
    Public Shared ReadOnly Property Instance() As Object
        Get
            If FInstance Is Nothing Then
                FInstance = New usrTerritorioMapa_Manager
            End If
            Return FInstance
        End Get
    End Property

    Public Function deleteTerritorioMapa_Usuario(ByVal product As String, ByVal idUnico As String) As Integer
        Try
            Return d_usrTerritorioMapa.deleteTerritorioMapa_Usuario(product, idUnico)
        Catch ex As System.Exception
            Throw
        End Try
    End Function
End Class
