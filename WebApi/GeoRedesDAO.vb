''' <summary>
''' Points of sale of a brand's network in GEO_REDES, for the route GeoRedes/GeoRedesDesarrolloRed/getPushPinPuntosPorGeoRedes:
''' no part holds its server code, so it is written from what its client (PELRAVELMapasCore's MapaManager.mostrarOcultarPushPin)
''' does with the answer: one pin a row, named NOMBRE and placed at LATITUD / LONGITUD.
''' </summary>
Public Class GeoRedesDAO
    Inherits PELRAVEL_Base.SqlBase

    Public Shared ReadOnly Property Instance As New GeoRedesDAO()

    ''' <param name="inProvincias">The provinces as the client joins them: a','b</param>
    Public Function getPushPinPuntosPorGeoRedes(inProvincias As String, marca As String) As DataTable
        Dim provincias As String() = inProvincias.Split({"','"}, StringSplitOptions.None)
        Dim nombres As New List(Of String) From {"MARCA"}
        Dim valores As New List(Of Object) From {marca}
        For i As Integer = 0 To provincias.Length - 1
            nombres.Add("P" & i)
            valores.Add(provincias(i))
        Next
        Dim sql As String = "SELECT NOMBRE_INS AS NOMBRE, LATITUD, LONGITUD FROM GEO_REDES.dbo.REDES " &
                            "WHERE MARCA = @MARCA AND PROVINCIA IN (" & String.Join(",", nombres.Skip(1).Select(Function(n) "@" & n)) & ")"
        Return getDataTable(sql, nombres.ToArray(), valores.ToArray())
    End Function

End Class
