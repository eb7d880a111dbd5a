' Checks user logins in two ways. comprobarLoginAPI calls an HTTP endpoint and deserializes the
' JSON reply into a Usuario, and comprobarLogin goes to UsuarioDAO directly. The DAO also supplies
' the radio colours. The shared instance holds the HTTP manager, and the shared DAO is created
' alongside it on the first read of Instance.
Imports PELRAVEL_Base
Imports System.Collections.Generic

Public Class UsuarioManager
    Private m_httpManager As HttpManager = HttpManager.Instance
    Private Shared FInstance As UsuarioManager = Nothing
    ''' <summary>
    ''' This field is assigned only in the Instance getter. comprobarLogin and getColoresRadio
    ''' therefore need Instance to have been read first; otherwise the field is Nothing.
    ''' </summary>
    Private Shared o_usuarioDAO As UsuarioDAO = Nothing

    Public Shared ReadOnly Property Instance() As UsuarioManager
        Get
            If FInstance Is Nothing Then
                FInstance = New UsuarioManager
                o_usuarioDAO = New UsuarioDAO
            End If
            Return FInstance
        End Get
    End Property

    Public Function comprobarLoginAPI(ByVal idUser As String, ByVal passUser As String, ByVal version As String) As Usuario
        Try
            Dim json As String
            Dim results As Usuario

            Dim args As New ArrayList()
            args.AddRange({idUser, passUser, version})

            json = m_httpManager.GetObjectAsString("AdministracionOnLine/Usuarios/comprobarLogin", args, True, Nothing)
            ' A missing reply and the literal JSON text null both mean no user, and both return
            ' Nothing without attempting deserialization.
            If json Is Nothing OrElse json = "null" Then Return Nothing

            results = JsonHelper.JsonConvertDeserializeObject(json, GetType(Usuario))
            Return results
        Catch ex As System.Exception
            Throw
        End Try
    End Function

    Public Function comprobarLogin(ByVal idUser As String, ByVal passUser As String, ByVal version As String) As Usuario
        Try
            Dim o_usuario As Usuario
            o_usuario = o_usuarioDAO.comprobarLogin(idUser, passUser)
            If o_usuario Is Nothing Then Return Nothing
            Return o_usuario
        Catch ex As System.Exception
            Throw
        End Try
    End Function

    Public Function getColoresRadio() As DataTable
        Try
            Return o_usuarioDAO.getColoresRadio()
        Catch ex As System.Exception
            Throw
        End Try
    End Function

End Class
