' The web API host: serves the routes that the clients call through PELRAVEL_Base.HttpManager, by calling
' the managers of the server-side parts (WM, GALVALIA, DalroVan, Instalador,
' AdministracionOnLine). The contract (POST of the request as JSON, answer as the JSON of the result or
' the raw bytes of a file) is written at the top of PELRAVEL_Base/HttpManager.vb.
Imports System.IO
Imports System.Net
Imports System.Text
Imports Newtonsoft.Json
Imports Newtonsoft.Json.Linq
Imports PELRAVEL_Base

Module Program

    Sub Main()
        Dim listener As New HttpListener()
        listener.Prefixes.Add(Configuracion.UrlWebApi)
        listener.Start()
        Console.WriteLine("WebApi host on " & Configuracion.UrlWebApi)
        Do
            Dim contexto As HttpListenerContext = listener.GetContext()
            Task.Run(Sub() Atender(contexto))
        Loop
    End Sub

    ''' <summary>Runs the route's manager method with the request body and writes its result.</summary>
    Public Sub Atender(contexto As HttpListenerContext)
        Dim respuesta As HttpListenerResponse = contexto.Response
        Try
            Dim ruta As String = contexto.Request.Url.AbsolutePath.Trim("/"c)
            Dim cuerpo As String
            Using lector As New StreamReader(contexto.Request.InputStream, Encoding.UTF8)
                cuerpo = lector.ReadToEnd()
            End Using
            Dim resultado As Object = Rutas.Ejecutar(ruta, cuerpo)
            Dim bytes As Byte()
            Dim fichero As Stream = TryCast(resultado, Stream)
            If fichero IsNot Nothing Then
                Using copia As New MemoryStream()
                    fichero.CopyTo(copia)
                    fichero.Dispose()
                    bytes = copia.ToArray()
                End Using
                respuesta.ContentType = "application/octet-stream"
            Else
                bytes = Encoding.UTF8.GetBytes(JsonConvert.SerializeObject(resultado))
                respuesta.ContentType = "application/json"
            End If
            respuesta.OutputStream.Write(bytes, 0, bytes.Length)
        Catch ex As Exception
            Dim causa As Exception = If(ex.InnerException, ex)
            respuesta.StatusCode = If(TypeOf ex Is KeyNotFoundException, 404, 500)
            Dim texto As Byte() = Encoding.UTF8.GetBytes(causa.Message)
            respuesta.OutputStream.Write(texto, 0, texto.Length)
            Console.Error.WriteLine(contexto.Request.Url.AbsolutePath & ": " & causa.ToString())
        Finally
            respuesta.Close()
        End Try
    End Sub

End Module
