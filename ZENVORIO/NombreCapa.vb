''' <summary>
''' Holds a fixed set of layer names as shared read-only strings, each produced by wrapping a
''' literal in a private instance and reading it back through ToString, so callers get plain strings
''' and never NombreCapa objects. The private constructor keeps the set closed to these fields. Each
''' region-type name has a Boundary-prefixed counterpart for its outline layer, and four further
''' names identify pushpin layers.
''' </summary>
Public Class NombreCapa

    Public Shared ReadOnly Bing As String = New NombreCapa("Bing").ToString()
    Public Shared ReadOnly CodPostales As String = New NombreCapa("Cps").ToString()
    Public Shared ReadOnly Concesiones As String = New NombreCapa("Concesiones").ToString()
    Public Shared ReadOnly Municipios As String = New NombreCapa("Municipios").ToString()
    Public Shared ReadOnly Provincias As String = New NombreCapa("Provincias").ToString()
    Public Shared ReadOnly PuntosDeVenta As String = New NombreCapa("PuntosDeVenta").ToString()
    Public Shared ReadOnly Regiones As String = New NombreCapa("Regiones").ToString()
    Public Shared ReadOnly Zonas As String = New NombreCapa("Zonas").ToString()

    ''' <summary>
    ''' Boundary names pair one-to-one with the seven plain names above: same suffix, with the
    ''' Boundary prefix.
    ''' </summary>
    Public Shared ReadOnly BCodPostales As String = New NombreCapa("BoundaryCps").ToString()
    Public Shared ReadOnly BConcesiones As String = New NombreCapa("BoundaryConcesiones").ToString()
    Public Shared ReadOnly BMunicipios As String = New NombreCapa("BoundaryMunicipios").ToString()
    Public Shared ReadOnly BProvincias As String = New NombreCapa("BoundaryProvincias").ToString()
    Public Shared ReadOnly BPuntosDeVenta As String = New NombreCapa("BoundaryPuntosDeVenta").ToString()
    Public Shared ReadOnly BRegiones As String = New NombreCapa("BoundaryRegiones").ToString()
    Public Shared ReadOnly BZonas As String = New NombreCapa("BoundaryZonas").ToString()

    ''' <summary>
    ''' Pushpin names start lowercase, unlike the other names, so any comparison against them must
    ''' match that case.
    ''' </summary>
    Public Shared ReadOnly PushPinValvivia As String = New NombreCapa("pushPinValvivia").ToString()
    Public Shared ReadOnly PushPinBmw As String = New NombreCapa("pushPinBmw").ToString()
    Public Shared ReadOnly PushPinMercedes As String = New NombreCapa("pushPinMercedes").ToString()
    Public Shared ReadOnly PushPinMini As String = New NombreCapa("pushPinMini").ToString()

    ''' <summary>
    ''' Set once by the constructor and returned unchanged by ToString.
    ''' </summary>
    Private _key As String

    Private Sub New(key As String)
        _key = key
    End Sub

    Public Overrides Function ToString() As String
        Return _key
    End Function
End Class
