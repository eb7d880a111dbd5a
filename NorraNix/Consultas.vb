''' <summary>
''' A saved query of the user, one text member per column of administracionOnline.dbo.usrconsultasOnline_7
''' (AREAMANAGER holds the AMANAGER column).
''' </summary>
Public Class Consultas
    ''' <summary>
    ''' Every member is an auto-implemented String with no validation, so a member that was never
    ''' assigned is Nothing rather than an empty string, and code reading a saved query must handle
    ''' both.
    ''' </summary>
    Public Property BTNTIEMPOS As String
    Public Property ANODESDE As String
    Public Property MESDESDE As String
    Public Property ANOHASTA As String
    Public Property MESHASTA As String
    Public Property MERCADO As String
    Public Property SEGCC As String
    Public Property SEGMENTO As String
    Public Property SUBSEGMENTO As String
    Public Property MARCA As String
    Public Property MODELO As String
    Public Property MODELYEAR As String
    Public Property ANIOSERIE As String
    Public Property MESSERIE As String
    Public Property BODYTYPE As String
    Public Property NUMPUERTAS As String
    Public Property TRACCION As String
    Public Property FUEL As String
    ''' <summary>
    ''' CO2, CC, CV, PESO and the two price members are text like the rest, and no conversion to
    ''' numbers happens in this class, so any parsing or format check belongs to the code that fills
    ''' or reads them.
    ''' </summary>
    Public Property CO2 As String
    Public Property CC As String
    Public Property NUMCILINDROS As String
    Public Property CV As String
    Public Property CAMBIO As String
    Public Property PESO As String
    Public Property PRECIO As String
    Public Property PRECIODESCUENTO As String
    Public Property VERSION As String
    Public Property TOTALPRODUCTO As String
    Public Property TOTALTERRITORIO As String
    Public Property REGION As String
    Public Property ZONA As String
    Public Property CONCESION As String
    Public Property PROVINCIA As String
    Public Property MUNICIPIO As String
    Public Property CP As String
    Public Property CANAL As String
    Public Property SUBCANAL As String
    Public Property TIPOMATRICULA As String
    Public Property ACTIVIDAD As String
    Public Property SERVICIO As String
    Public Property CUBOV As String
    Public Property CUBOH As String
    Public Property CUBOF As String
    Public Property CUBOM As String
    Public Property LICENCIAS As String
    Public Property RENTING As String
    Public Property EFICIENCIA As String
    ''' <summary>
    ''' This member's name differs from its column's name, so any mapping that pairs members with
    ''' columns by name must handle this pair separately.
    ''' </summary>
    Public Property AREAMANAGER As String
End Class
