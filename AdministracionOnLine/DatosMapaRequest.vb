''' <summary>
''' Holds five text values that describe a map request. They are set either through the full
''' constructor or one property at a time after the empty constructor.
''' </summary>
Public Class DatosMapaRequest
    Sub New(ByVal _TipoMapa As String, ByVal _DatoMapa As String, ByVal _TagDatoMapa As String, ByVal _DetalleMapa As String, ByVal _Regiones As String)
        ' Each assignment targets the hidden backing field of the matching auto-property, so
        ' TipoMapa and the others read back these arguments.
        Me._TipoMapa = _TipoMapa
        Me._DatoMapa = _DatoMapa
        Me._TagDatoMapa = _TagDatoMapa
        Me._DetalleMapa = _DetalleMapa
        Me._Regiones = _Regiones
    End Sub

    Sub New()

    End Sub

    Public Property TipoMapa As String
    Public Property DatoMapa As String
    Public Property TagDatoMapa As String
    Public Property DetalleMapa As String

    Public Property Regiones As String
End Class
