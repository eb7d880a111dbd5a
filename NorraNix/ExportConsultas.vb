''' <summary>
''' Holds settings for one query export as auto-properties; until InicializarCampos runs, the
''' strings are Nothing rather than empty.
''' </summary>
Public Class ExportConsultas


    Public Property Carpeta As String
    Public Property Consulta As String
    Public Property Ruta As String
    Public Property Expand As Boolean
    Public Property SinExportar As Boolean
    Public Property SoloValores As Boolean

    Public Sub InicializarCampos()
        Carpeta = String.Empty
        Consulta = String.Empty
        Ruta = String.Empty
        Expand = False
        SinExportar = False
        SoloValores = False
    End Sub

End Class
