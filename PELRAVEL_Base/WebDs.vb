Namespace PELRAVEL_Base

    ''' <summary>
    ''' T-SQL sent by the client screens, run on the configured SQL Server, and the server's files.
    ''' The clave argument is the key the caller passes with each request; it is carried, not read.
    ''' </summary>
    Public Module WebDs

        ''' <summary>
        ''' Runs the batch sql on database bd. The first result set comes back as table tabla, the
        ''' following ones as Table1, Table2... With datos = False the batch runs without reading rows
        ''' and an empty DataSet is returned.
        ''' </summary>
        Public Function MyReader(ByVal sql As String, Optional ByVal datos As Boolean = True, Optional ByVal clave As String = "",
                                 Optional ByVal tabla As String = "Table", Optional ByVal bd As String = "") As DataSet
            Using cnn As New SqlConnection(Configuracion.Conexion(bd))
                cnn.Open()
                Return Ejecutar(cnn, sql, datos, tabla)
            End Using
        End Function

        ''' <summary>
        ''' As MyReader, plus a table "Estadisticas" whose row holds the connection's statistics:
        ''' ExecutionTime, ConnectionTime, NetworkServerTime (ms) and BytesReceived.
        ''' </summary>
        Public Function MyReaderEstatistics(ByVal sql As String, Optional ByVal datos As Boolean = True, Optional ByVal clave As String = "",
                                           Optional ByVal tabla As String = "Table", Optional ByVal bd As String = "") As DataSet
            Using cnn As New SqlConnection(Configuracion.Conexion(bd))
                cnn.Open()
                cnn.StatisticsEnabled = True
                Dim ds As DataSet = Ejecutar(cnn, sql, datos, tabla)
                Dim stats As IDictionary = cnn.RetrieveStatistics()
                Dim dt As New DataTable("Estadisticas")
                For Each nombre As String In {"ExecutionTime", "ConnectionTime", "NetworkServerTime", "BytesReceived"}
                    dt.Columns.Add(nombre, GetType(Double))
                Next
                dt.Rows.Add(Estadistica(stats, "ExecutionTime"), Estadistica(stats, "ConnectionTime"),
                            Estadistica(stats, "NetworkServerTime"), Estadistica(stats, "BytesReceived"))
                ds.Tables.Add(dt)
                Return ds
            End Using
        End Function

        ''' <summary>Bytes of a file kept on the server (the folder of the ServerFiles setting).</summary>
        Public Function GetFileByte(ByVal clave As String, ByVal ruta As String) As Byte()
            Return File.ReadAllBytes(RutaLocal(ruta))
        End Function

        ''' <summary>Bytes of an icon kept on the server (the folder of the ServerFiles setting).</summary>
        Public Function GetIcono(ByVal clave As String, ByVal rutaServidor As String) As Byte()
            Return File.ReadAllBytes(RutaLocal(rutaServidor))
        End Function

        Private Function Ejecutar(cnn As SqlConnection, sql As String, datos As Boolean, tabla As String) As DataSet
            Dim ds As New DataSet()
            Using cmd As New SqlCommand(sql, cnn)
                cmd.CommandTimeout = 0
                If Not datos Then
                    cmd.ExecuteNonQuery()
                    Return ds
                End If
                Using da As New SqlDataAdapter(cmd)
                    da.Fill(ds)
                End Using
            End Using
            If ds.Tables.Count > 0 AndAlso Not String.IsNullOrEmpty(tabla) Then ds.Tables(0).TableName = tabla
            Return ds
        End Function

        Private Function Estadistica(stats As IDictionary, nombre As String) As Double
            If stats Is Nothing OrElse Not stats.Contains(nombre) Then Return 0
            Return CDbl(stats(nombre))
        End Function

        ''' <summary>Where a server path is kept here: under ServerFiles, by its path without drive or server.</summary>
        Friend Function RutaLocal(ruta As String) As String
            Dim relativa As String = ruta.Replace("\", "/")
            If relativa.Length > 1 AndAlso relativa(1) = ":"c Then relativa = relativa.Substring(2)
            If relativa.StartsWith("//") Then
                ' \\server\share\...: the server's name is dropped.
                relativa = relativa.TrimStart("/"c)
                Dim i As Integer = relativa.IndexOf("/"c)
                relativa = If(i < 0, relativa, relativa.Substring(i + 1))
            End If
            relativa = relativa.TrimStart("/"c)
            Return Path.Combine(Configuracion.Ruta("ServerFiles"), relativa.Replace("/"c, Path.DirectorySeparatorChar))
        End Function

    End Module

End Namespace
