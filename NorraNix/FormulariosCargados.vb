''' <summary>
''' Holds Boolean flags with no logic, and each starts False. MapaCobertura and Mapacoberturas are
''' distinct properties, since one ends in s, so setting one leaves the other unchanged.
''' </summary>
Public Class FormulariosCargados
    Public Property Segmentacion As Boolean
    Public Property Red As Boolean
    Public Property Red_Usuario As Boolean
    Public Property Seleccion As Boolean
    Public Property Informes As Boolean
    Public Property InformesDev As Boolean
    Public Property Mapas As Boolean
    Public Property MapasDundas As Boolean
    Public Property MapaAsignacion As Boolean
    Public Property Informacion As Boolean
    Public Property ConcesionesPtes As Boolean
    Public Property MapaCobertura As Boolean
    Public Property CuboCobertura As Boolean
    Public Property Ventas As Boolean
    Public Property DetalleConcesion As Boolean
    Public Property Mapacoberturas As Boolean
    Public Property GridCoberturas As Boolean
    Public Property GridResumenConcesiones As Boolean
    Public Property GridPoblacion As Boolean
End Class
