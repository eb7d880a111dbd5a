' Forwards two lookups keyed by user, product and database to usrBastidoresDAO. One returns a
' DataTable and the other a string. The instance is created on first use and then shared.
Imports System.Data.SqlClient
Imports PELRAVEL_Base

Public Class usrBastidoresManager
    Private d_usrBastidores As usrBastidoresDAO

    Sub New()
        Me.d_usrBastidores = New usrBastidoresDAO
    End Sub

    Private Shared FInstance As usrBastidoresManager = Nothing
    ''' <summary>
    ''' Typed As Object, so callers must cast to usrBastidoresManager or rely on late binding to
    ''' reach its methods.
    ''' </summary>
    Public Shared ReadOnly Property Instance() As Object
        Get
            If FInstance Is Nothing Then
                FInstance = New usrBastidoresManager
            End If
            Return FInstance
        End Get
    End Property


    Public Function getMarcasBastidor(ByVal idUser As String, ByVal product As String, ByVal dataBase As String) As DataTable
        Try
            Return d_usrBastidores.getMarcasBastidor(idUser, product, dataBase)
        Catch ex As System.Exception
            Throw
        End Try
    End Function

    Public Function getDateBastidor(ByVal idUser As String, ByVal product As String, ByVal dataBase As String) As String
        Try
            Return d_usrBastidores.getDateBastidor(idUser, product, dataBase)
        Catch ex As System.Exception
            Throw
        End Try
    End Function

End Class
