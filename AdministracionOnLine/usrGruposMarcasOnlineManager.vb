' Shared manager that passes brand-group lookups to usrGruposMarcasOnlineDAO. Both methods are
' keyed by user, product and database plus one or two extra arguments: the first returns a
' DataTable and the second a string. Exceptions are rethrown unchanged.
Imports PELRAVEL_Base

Public Class usrGruposMarcasOnlineManager
    Private d_usrGruposMarcasOnline As usrGruposMarcasOnlineDAO

    Sub New()
        Me.d_usrGruposMarcasOnline = New usrGruposMarcasOnlineDAO
    End Sub

    Private Shared FInstance As usrGruposMarcasOnlineManager = Nothing
    ''' <summary>
    ''' Declared As Object, so the result needs a cast before its methods can be called with early
    ''' binding.
    ''' </summary>
    Public Shared ReadOnly Property Instance() As Object
        Get
            If FInstance Is Nothing Then
                FInstance = New usrGruposMarcasOnlineManager
            End If
            Return FInstance
        End Get
    End Property


    Public Function getGrupoMarcas(ByVal idUser As String, ByVal product As String, ByVal dataBase As String, ByVal str As String) As DataTable
        Try
            Return d_usrGruposMarcasOnline.getGrupoMarcas(idUser, product, dataBase, str)
        Catch ex As System.Exception
            Throw
        End Try
    End Function

    ''' <summary>
    ''' grupo and isMarca pass through untouched; the returned string comes entirely from the DAO.
    ''' </summary>
    Public Function getSelectGrupoMarcas(ByVal idUser As String, ByVal product As String, ByVal dataBase As String, ByVal grupo As String, ByVal isMarca As Boolean) As String
        Try
            Return d_usrGruposMarcasOnline.getSelectGrupoMarcas(idUser, product, dataBase, grupo, isMarca)
        Catch ex As System.Exception
            Throw
        End Try
    End Function
End Class
