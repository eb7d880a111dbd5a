' Manager, created on first use and then shared, that hands a StringModel to its VersionesDao and
' rethrows any exception unchanged.
Imports PELRAVEL_Base

Public Class VersionesManager
    Private d_versiones As VersionesDao

    Sub New()
        Me.d_versiones = New VersionesDao
    End Sub

    Private Shared _Instance As VersionesManager
    Public Shared ReadOnly Property Instance() As VersionesManager
        Get
            If _Instance Is Nothing Then
                _Instance = New VersionesManager
            End If
            Return _Instance
        End Get
    End Property

    ''' <summary>
    ''' Returns a single DataRow rather than a table, so each call yields one row from the DAO.
    ''' </summary>
    Public Function getVersion(ByVal o_aplicacion As StringModel) As DataRow
        Try
            Return d_versiones.getVersion(o_aplicacion)
        Catch ex As System.Exception
            Throw
        End Try
    End Function
End Class
