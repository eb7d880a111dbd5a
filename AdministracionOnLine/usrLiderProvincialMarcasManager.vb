' Saves and reads a user's brand selection as a LiderProvincialMarcas_Model through a shared
' usrLiderProvincialMarcas_DAO. Unlike several sibling managers, Instance is typed as this manager
' itself.
Imports System.Data.SqlClient
Imports PELRAVEL_Base

Public Class usrLiderProvincialMarcasManager
    Private d_usrLiderProvincialMarcas As usrLiderProvincialMarcas_DAO

    Sub New()
        Me.d_usrLiderProvincialMarcas = New usrLiderProvincialMarcas_DAO
    End Sub

    Private Shared _Instance As usrLiderProvincialMarcasManager
    Public Shared ReadOnly Property Instance() As usrLiderProvincialMarcasManager
        Get
            If _Instance Is Nothing Then
                _Instance = New usrLiderProvincialMarcasManager
            End If
            Return _Instance
        End Get
    End Property

    ''' <summary>
    ''' Returns the DAO's integer result for the save without interpreting it.
    ''' </summary>
    Public Function guardarMarcasUsuario(ByVal o_liderProvincialMarcas As LiderProvincialMarcas_Model) As Integer
        Try
            Return d_usrLiderProvincialMarcas.guardarMarcasUsuario(o_liderProvincialMarcas)
        Catch ex As System.Exception
            Throw
        End Try
    End Function


    ''' <summary>
    ''' Looks up by IdUser and returns the model the DAO builds. That model can then be passed to
    ''' the brand map queries of UsrDatosMapasManager.
    ''' </summary>
    Public Function selectMarcasUsuario(ByVal IdUser As String) As LiderProvincialMarcas_Model
        Try
            Return d_usrLiderProvincialMarcas.selectMarcasUsuario(IdUser)
        Catch ex As System.Exception
            Throw
        End Try
    End Function

End Class
