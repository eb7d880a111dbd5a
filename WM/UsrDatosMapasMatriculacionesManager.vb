' Returns map data for a map request and a user request by forwarding both to
' UsrDatosMapaMatriculacionesDAO through a lazily created shared instance. DAO exceptions are
' rethrown unchanged.
Imports System.Data
Public Class UsrDatosMapasMatriculacionesManager

    Private d_usrDatosMapas As New UsrDatosMapaMatriculacionesDAO

#Region "Singleton"
    Private Shared _Instance As UsrDatosMapasMatriculacionesManager
    Public Shared ReadOnly Property Instance() As UsrDatosMapasMatriculacionesManager
        Get
            If _Instance Is Nothing Then
                _Instance = New UsrDatosMapasMatriculacionesManager
            End If
            Return _Instance
        End Get
    End Property
#End Region

    Public Function getDatosMapaMatr(ByVal o_Datos As AdministracionOnLine.DatosMapaRequest, ByVal o_User As AdministracionOnLine.DatosUserRequest) As DataTable
        Try
            Return d_usrDatosMapas.getDatosMapaMatr(o_Datos, o_User)
        Catch ex As Exception
            Throw
        End Try
    End Function

End Class
