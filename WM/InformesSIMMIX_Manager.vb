' Prepares per-user map data from a SIMMIX_Model. One shared instance first clears the user's
' earlier map and territory data through two other managers, then has the DAO write the new data.
' It also converts a model to a DataTable.
Imports NorraNix


Public Class InformesSIMMIX_Manager
    Private m_DatosMapa As AdministracionOnLine.UsrDatosMapasManager = AdministracionOnLine.UsrDatosMapasManager.Instance
    Private m_TerritorioMapa As AdministracionOnLine.usrTerritorioMapa_Manager = AdministracionOnLine.usrTerritorioMapa_Manager.Instance
    Private d_informesSIMMIX As New InformesSIMMIX_DAO
    Private Shared FInstance As InformesSIMMIX_Manager = Nothing

    Public Shared ReadOnly Property Instance()
        Get
            If FInstance Is Nothing Then
                FInstance = New InformesSIMMIX_Manager
            End If

            Return FInstance
        End Get
    End Property

#Region "NUEVO"

    ''' <summary>
    ''' Deleting before creating lets repeated calls replace the user's data. If a later step
    ''' throws, the deletions already done are not undone here.
    ''' </summary>
    Public Sub crearUsrDatosMapas(o_simmix As SIMMIX_Model)
        Try
            m_DatosMapa.deleteDatosMapaUsuario(o_simmix.UserInfo.IdUnico)
            m_TerritorioMapa.deleteTerritorioMapa_Usuario(o_simmix.UserInfo.Product, o_simmix.UserInfo.IdUnico)
            d_informesSIMMIX.crearUsrDatosMapas(o_simmix)
        Catch ex As Exception
            Throw
        End Try
    End Sub

    Public Function getDataTableFromSimmixModel(obj_simmix As NorraNix.SIMMIX_Model) As DataTable
        Try
            Return d_informesSIMMIX.getDataTableFromSimmixModel(obj_simmix)
        Catch ex As Exception
            Throw
        End Try
    End Function
#End Region
End Class
