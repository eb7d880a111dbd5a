''' <summary>
''' Carries ten user-related strings, including the credentials and database names.
''' UsrDatosMapasManager hands this object to its DAO for palette lookups. It is filled either by
''' the ten-argument constructor or property by property after the empty constructor.
''' </summary>
Public Class DatosUserRequest
    Sub New(ByVal _IdUnico As String, ByVal _IdUser As String, ByVal _PassUser As String, ByVal _Database As String, ByVal _Product As String, ByVal _IdRed As String, ByVal _IdSeg As String, ByVal _Nombre As String, ByVal _Apellidos As String, ByVal _Empresa As String)
        ' Each line writes the backing field of the auto-property with the same name, so the
        ' properties return these arguments directly.
        Me._IdUnico = _IdUnico
        Me._IdUser = _IdUser
        Me._PassUser = _PassUser
        Me._Database = _Database
        Me._Product = _Product
        Me._IdRed = _IdRed
        Me._IdSeg = _IdSeg
        Me._Nombre = _Nombre
        Me._Apellidos = _Apellidos
        Me._Empresa = _Empresa

    End Sub

    Sub New()

    End Sub

    Public Property IdUnico As String

    Public Property IdUser As String

    Public Property PassUser As String

    Public Property Database As String

    Public Property Product As String

    Public Property IdRed As String

    Public Property IdSeg As String

    Public Property Nombre As String

    Public Property Apellidos As String

    Public Property Empresa As String
End Class
