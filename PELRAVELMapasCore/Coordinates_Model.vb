''' <summary>
''' Holds a latitude and longitude pair as plain double fields.
''' </summary>
Public Class Coordinates_Model
    Public Latitude As Double
    Public Longitude As Double
End Class
