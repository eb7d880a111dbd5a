' Contract with the web API host (WebApi, HttpListener on the base URL of the WebApi setting):
' - every call is an HTTP POST to <base URL><route>, e.g. http://127.0.0.1:5080/_WM/Red/getRedesPorUserInfo;
'   the body is the request object as JSON (UTF-8, Content-Type application/json): a String argument is
'   taken as JSON already and sent as it is; Nothing sends an empty body.
' - the answer is the JSON of the manager's result, Newtonsoft JsonConvert.SerializeObject of the DataTable,
'   DataSet, Integer, String or Boolean (a String answer is therefore a JSON string, "null" for Nothing);
'   GetStream routes answer with the raw bytes of the file (application/octet-stream).
' - an error is any status other than 2xx; its body is the error text, raised here as a WebException.
Imports System.Text

Namespace PELRAVEL_Base

    ''' <summary>Client of the web API host: posts a request object and reads the answer as the type asked for.</summary>
    Public Class HttpManager

        Private Shared ReadOnly _instance As New HttpManager()

        Public Shared ReadOnly Property Instance As HttpManager
            Get
                Return _instance
            End Get
        End Property

        Public Sub New()
        End Sub

#Region "Sync"
        Public Function GetDataTable(ByVal ruta As String, Optional ByVal datos As Object = Nothing, Optional ByVal serializar As Boolean = True, Optional ByVal timeout As TimeSpan? = Nothing) As DataTable
            Return JsonConvert.DeserializeObject(Of DataTable)(Post(ruta, datos, serializar, timeout))
        End Function

        Public Function GetDataSet(ByVal ruta As String, Optional ByVal datos As Object = Nothing, Optional ByVal serializar As Boolean = True, Optional ByVal timeout As TimeSpan? = Nothing) As DataSet
            Return JsonConvert.DeserializeObject(Of DataSet)(Post(ruta, datos, serializar, timeout))
        End Function

        Public Function GetInteger(ByVal ruta As String, Optional ByVal datos As Object = Nothing, Optional ByVal timeout As TimeSpan? = Nothing) As Integer?
            Return JsonConvert.DeserializeObject(Of Integer?)(Post(ruta, datos, True, timeout))
        End Function

        Public Function GetString(ByVal ruta As String, Optional ByVal datos As Object = Nothing, Optional ByVal timeout As TimeSpan? = Nothing) As String
            Return JsonConvert.DeserializeObject(Of String)(Post(ruta, datos, True, timeout))
        End Function

        ''' <summary>The answer's JSON as it comes, for the caller to deserialize ("null" when there is nothing).</summary>
        Public Function GetObjectAsString(ByVal ruta As String, Optional ByVal datos As Object = Nothing, Optional ByVal serializar As Boolean = True, Optional ByVal timeout As TimeSpan? = Nothing) As String
            Return Post(ruta, datos, serializar, timeout)
        End Function

        ''' <summary>The answer's JSON ("true"/"false"), for the caller to deserialize as Boolean.</summary>
        Public Function GetBoolean(ByVal ruta As String, Optional ByVal datos As Object = Nothing, Optional ByVal timeout As TimeSpan? = Nothing) As String
            Return Post(ruta, datos, True, timeout)
        End Function

        ''' <summary>The answer's bytes in a seekable stream (a file download).</summary>
        Public Function GetStream(ByVal ruta As String, Optional ByVal datos As Object = Nothing, Optional ByVal serializar As Boolean = True, Optional ByVal timeout As TimeSpan? = Nothing) As Stream
            Return New MemoryStream(Enviar(ruta, datos, serializar, timeout))
        End Function
#End Region

#Region "Async"
        Public Function GetDataTableAsync(ByVal ruta As String, Optional ByVal datos As Object = Nothing, Optional ByVal serializar As Boolean = True, Optional ByVal timeout As TimeSpan? = Nothing) As Task(Of DataTable)
            Return Task.Run(Function() GetDataTable(ruta, datos, serializar, timeout))
        End Function

        Public Function GetDataSetAsync(ByVal ruta As String, Optional ByVal datos As Object = Nothing, Optional ByVal serializar As Boolean = True, Optional ByVal timeout As TimeSpan? = Nothing) As Task(Of DataSet)
            Return Task.Run(Function() GetDataSet(ruta, datos, serializar, timeout))
        End Function

        Public Function GetIntegerAsync(ByVal ruta As String, Optional ByVal datos As Object = Nothing, Optional ByVal timeout As TimeSpan? = Nothing) As Task(Of Integer)
            Return Task.Run(Function() GetInteger(ruta, datos, timeout).GetValueOrDefault())
        End Function

        Public Function GetStringAsync(ByVal ruta As String, Optional ByVal datos As Object = Nothing, Optional ByVal timeout As TimeSpan? = Nothing) As Task(Of String)
            Return Task.Run(Function() GetString(ruta, datos, timeout))
        End Function
#End Region

        Private Function Post(ruta As String, datos As Object, serializar As Boolean, timeout As TimeSpan?) As String
            Return Encoding.UTF8.GetString(Enviar(ruta, datos, serializar, timeout))
        End Function

        ''' <summary>
        ''' POSTs datos to the route: a String as it is (already JSON), any other object as its JSON
        ''' (as its text when serializar is False). A zero or missing timeout waits without limit.
        ''' </summary>
        Private Function Enviar(ruta As String, datos As Object, serializar As Boolean, timeout As TimeSpan?) As Byte()
            Dim cuerpo As String
            If datos Is Nothing Then
                cuerpo = ""
            ElseIf TypeOf datos Is String Then
                cuerpo = CStr(datos)
            ElseIf serializar Then
                cuerpo = JsonConvert.SerializeObject(datos)
            Else
                cuerpo = datos.ToString()
            End If
            Dim req As HttpWebRequest = CType(WebRequest.Create(Configuracion.UrlWebApi & ruta.TrimStart("/"c)), HttpWebRequest)
            req.Method = "POST"
            req.ContentType = "application/json; charset=utf-8"
            If timeout.HasValue AndAlso timeout.Value > TimeSpan.Zero Then
                req.Timeout = CInt(timeout.Value.TotalMilliseconds)
            Else
                req.Timeout = System.Threading.Timeout.Infinite
            End If
            req.ReadWriteTimeout = req.Timeout
            ' Without the user's proxy the request goes straight to the host.
            req.Proxy = If(Declaraciones.proxy IsNot Nothing AndAlso Declaraciones.proxy.UsarProxy, Declaraciones.proxy.IwebProxy, Nothing)
            Dim bytes As Byte() = Encoding.UTF8.GetBytes(cuerpo)
            req.ContentLength = bytes.Length
            Using s As Stream = req.GetRequestStream()
                s.Write(bytes, 0, bytes.Length)
            End Using
            Try
                Using resp As WebResponse = req.GetResponse(), s As Stream = resp.GetResponseStream(), ms As New MemoryStream()
                    s.CopyTo(ms)
                    Return ms.ToArray()
                End Using
            Catch ex As WebException When ex.Response IsNot Nothing
                Dim texto As String
                Using r As New StreamReader(ex.Response.GetResponseStream(), Encoding.UTF8)
                    texto = r.ReadToEnd()
                End Using
                Throw New WebException(ruta & ": " & texto, ex, ex.Status, ex.Response)
            End Try
        End Function

    End Class

End Namespace
