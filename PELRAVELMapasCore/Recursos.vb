''' <summary>
''' Wraps the embedded Provincias_shp and Provincias_dbf resource byte arrays in a new MemoryStream
''' on each call. Any exception yields Nothing, so callers must check before reading.
''' </summary>
Public Class Recursos
    Public Shared Function getShpProvincias() As System.IO.MemoryStream
        Try
            Return New System.IO.MemoryStream(My.Resources.Provincias_shp)
        Catch ex As Exception
            Return Nothing
        End Try
    End Function

    Public Shared Function getDbfProvincias() As System.IO.MemoryStream
        Try
            Return New System.IO.MemoryStream(My.Resources.Provincias_dbf)
        Catch ex As Exception
            Return Nothing
        End Try
    End Function
End Class
