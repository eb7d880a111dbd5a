''' <summary>
''' Estadísticas de la última consulta de un cubo: la tabla "Estadisticas" que devuelve
''' WebDs.MyReaderEstatistics (fila 0: ejecución, conexión, red/servidor, bytes recibidos).
''' </summary>
Public Class CnnEstadisticas
    Public Property ExecutionTime As Double
    Public Property ConnectionTime As Double
    Public Property NetworkServerTime As Double
    Public Property BytesReceived As Double
End Class
