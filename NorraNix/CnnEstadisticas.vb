''' <summary>
''' Figures of the last query, read from the "Estadisticas" table of WebDs.MyReaderEstatistics
''' (milliseconds and bytes) and written to estadisticasOnline.
''' </summary>
Public Class CnnEstadisticas
    Public Property ExecutionTime As Double
    Public Property ConnectionTime As Double
    Public Property NetworkServerTime As Double
    Public Property BytesReceived As Double
End Class
