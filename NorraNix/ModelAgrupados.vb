''' <summary>
''' Holds a product string and a territory string, each paired with a list typed As Object. The
''' empty constructor leaves all four Nothing.
''' </summary>
Public Class ModelAgrupados
    Public Sub New()

    End Sub

    Public Sub New(agrProducto As String, agrTerritorio As String, agrListProducto As Object, agrListTerritorio As Object)
        Me.AgrProducto = agrProducto
        Me.AgrTerritorio = agrTerritorio
        Me.AgrListProducto = agrListProducto
        Me.AgrListTerritorio = agrListTerritorio
    End Sub

    Public Property AgrProducto As String

    Public Property AgrTerritorio As String

    ''' <summary>
    ''' Typed As Object, so callers cast to the real list type. Nothing here checks what is stored.
    ''' </summary>
    Public Property AgrListProducto As Object

    Public Property AgrListTerritorio As Object

End Class
