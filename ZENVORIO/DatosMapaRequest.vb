''' <summary>
''' Holds the five string values describing a map request: map type, map datum, datum tag, detail
''' and regions, settable one by one or all at once.
''' </summary>
Public Class DatosMapaRequest
    Public Property TipoMapa As String
    Public Property DatoMapa As String
    Public Property TagDatoMapa As String
    Public Property DetalleMapa As String
    Public Property Regiones As String

    ' Constructor vacío (opcional, depende de tu lógica)
    Public Sub New()
    End Sub

    ' Constructor con parámetros
    Public Sub New(_TipoMapa As String, _DatoMapa As String, _TagDatoMapa As String, _DetalleMapa As String, _Regiones As String)
        ' Me._TipoMapa is the property's hidden backing field and the unqualified _TipoMapa is the
        ' parameter, so each argument lands in its matching property.
        Me._TipoMapa = _TipoMapa
        Me._DatoMapa = _DatoMapa
        Me._TagDatoMapa = _TagDatoMapa
        Me._DetalleMapa = _DetalleMapa
        Me._Regiones = _Regiones
    End Sub
End Class
