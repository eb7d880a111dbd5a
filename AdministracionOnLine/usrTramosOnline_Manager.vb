' Turns the rows usrTramosOnlineDAO returns for one tipoTramo into a single SQL CASE expression.
' The expression is assigned to an alias chosen from that tipoTramo. The shared instance, exposed
' As Object, owns the DAO.
Imports System.Data.SqlClient
Imports PELRAVEL_Base

Public Class usrTramosOnline_Manager
    Private d_usrTramosOnlie As usrTramosOnlineDAO
    Sub New()
        Me.d_usrTramosOnlie = New usrTramosOnlineDAO
    End Sub
    Private Shared FInstance As usrTramosOnline_Manager = Nothing
    Public Shared ReadOnly Property Instance() As Object
        Get
            If FInstance Is Nothing Then
                FInstance = New usrTramosOnline_Manager
            End If
            Return FInstance
        End Get
    End Property

    Public Function getSqlTramosUsuario(ByVal idUser As String, ByVal product As String, ByVal dataBase As String, ByVal tipoTramo As String) As String
        Try
            Dim sqlSelectTramos As String = ""
            Dim dTramosUsuario As DataTable = d_usrTramosOnlie.getTramosUsuario(idUser, product, dataBase, tipoTramo)
            ' No rows means no expression at all: an empty string is returned before any alias or
            ' ELSE is added.
            If dTramosUsuario.Rows.Count = 0 Then
                Return ""
            End If
            For i As Integer = 0 To dTramosUsuario.Rows.Count - 1
                ' Only the first column of each row is used, each followed by a space, so the
                ' DAO's row order becomes the fragment order inside the CASE.
                sqlSelectTramos &= dTramosUsuario.Rows(i).Item(0).ToString() & " "
            Next
            Dim n As String = ""
            ' tipoTramo has to match one of these Case labels, including the accent in PROMOCIÓN.
            ' Any other value leaves n empty, and the result then starts with "= CASE".
            Select Case tipoTramo
                Case "EDAD USADO"
                    n = "trUsadoAg"
                    Exit Select
                Case "EDAD VN"
                    n = "trVNAg"
                    Exit Select
                Case "EMISIONES"
                    n = "trEmisionesAg"
                    Exit Select
                Case "CC"
                    n = "trCCAg"
                    Exit Select
                Case "CV"
                    n = "trCVAg"
                    Exit Select
                    'Grupos Novedosos OnLine
                Case "PRECIO"
                    n = "trPrecioAg"
                    Exit Select
                Case "PESO"
                    n = "trPesoAg"
                    Exit Select
                Case "PROMOCIÓN"
                    n = "trPrecioDescAg"
                    Exit Select
                Case "SEGCC"
                    n = "trSegCCAg"
                    Exit Select
                Case "BODYTYPE"
                    n = "trBodyTypeAg"
                    Exit Select
                Case "CANALES"
                    n = "trCanalesAg"
                    Exit Select
                Case "SUBCANALES"
                    n = "trSubCanalesAg"
                    Exit Select
                Case "SUBSEGMENTOS"
                    n = "trSubSegmentosAg"
                    Exit Select
            End Select
            ' Example: tipoTramo CC with rows f1 and f2 gives trCCAg= CASE f1 f2 ELSE '{RESTO}'
            ' END.
            sqlSelectTramos = n & "= CASE " & sqlSelectTramos
            ' Chr(34) is the double-quote character, so every double quote in the fragments
            ' becomes a single quote. This runs before the ELSE is appended, so '{RESTO}' is added
            ' exactly as written.
            sqlSelectTramos = Replace(sqlSelectTramos, Chr(34), "'")
            sqlSelectTramos &= "ELSE '{RESTO}' END"
            Return sqlSelectTramos
        Catch ex As System.Exception
            Throw
        End Try
    End Function
End Class
