Namespace PELRAVEL_Base

    ''' <summary>JSON with Newtonsoft.Json: request bodies, answers and deep copies.</summary>
    Public Class JsonHelper

        Public Shared Function JsonConvertSerializeObject(Of T)(ByVal o As T) As String
            Return JsonConvert.SerializeObject(o)
        End Function

        Public Shared Function JsonConvertDeserializeObject(ByVal json As String, ByVal tipo As Type) As Object
            Return JsonConvert.DeserializeObject(json, tipo)
        End Function

    End Class

    ''' <summary>Error log: one line per entry appended to the file of the LogFile setting.</summary>
    Public Class LoggerHelper

        Private Shared ReadOnly _bloqueo As New Object()

        Public Shared Sub [Error](ByVal mensaje As String)
            Escribir("ERROR " & mensaje)
        End Sub

        Public Shared Sub [Error](ByVal mensaje As String, ByVal ex As Exception)
            Escribir("ERROR " & mensaje & If(ex Is Nothing, "", Environment.NewLine & ex.ToString()))
        End Sub

        Private Shared Sub Escribir(texto As String)
            Try
                SyncLock _bloqueo
                    File.AppendAllText(Configuracion.Ruta("LogFile"), Now.ToString("yyyy-MM-dd HH:mm:ss") & " " & texto & Environment.NewLine)
                End SyncLock
            Catch
                ' A log that can't be written must not hide the error being logged.
            End Try
        End Sub

    End Class

    ''' <summary>Rows of a DataTable as objects: each column fills the property or field of the same name.</summary>
    Public Module ConvertidoresDatatable

        Public Function dataTableToListOfCustomType(Of T)(ByVal dt As DataTable) As List(Of T)
            Dim lista As New List(Of T)
            Dim flags As BindingFlags = BindingFlags.Public Or BindingFlags.Instance Or BindingFlags.IgnoreCase
            For Each row As DataRow In dt.Rows
                Dim o As T = Activator.CreateInstance(Of T)()
                For Each col As DataColumn In dt.Columns
                    Dim valor As Object = row(col)
                    If valor Is DBNull.Value Then Continue For
                    Dim prop As PropertyInfo = GetType(T).GetProperty(col.ColumnName, flags)
                    If prop IsNot Nothing AndAlso prop.CanWrite Then
                        prop.SetValue(o, Convertir(valor, prop.PropertyType), Nothing)
                        Continue For
                    End If
                    Dim campo As FieldInfo = GetType(T).GetField(col.ColumnName, flags)
                    If campo IsNot Nothing Then campo.SetValue(o, Convertir(valor, campo.FieldType))
                Next
                lista.Add(o)
            Next
            Return lista
        End Function

        Private Function Convertir(valor As Object, tipo As Type) As Object
            Dim destino As Type = If(Nullable.GetUnderlyingType(tipo), tipo)
            If destino.IsInstanceOfType(valor) OrElse destino Is GetType(Object) Then Return valor
            ' An empty text (the old tables' '' as IDARMA) fills a number with its default, as the rows' mapping expects.
            If destino.IsValueType AndAlso TypeOf valor Is String AndAlso CStr(valor) = "" Then Return Activator.CreateInstance(destino)
            Return Convert.ChangeType(valor, destino)
        End Function

    End Module

    Public Class MemoriaHelper

        ''' <summary>Frees the memory left by closed maps: a full collection, and with esperar the finalizers run too.</summary>
        Public Shared Sub ejecutaGC(ByVal esperar As Boolean)
            GC.Collect()
            If esperar Then
                GC.WaitForPendingFinalizers()
                GC.Collect()
            End If
        End Sub

    End Class

    ''' <summary>One-string request body.</summary>
    Public Class StringModel
        Public Property Str As String

        Public Sub New(ByVal str As String)
            Me.Str = str
        End Sub
    End Class

    ''' <summary>Request body that carries one value.</summary>
    Public Class SimpleRequest(Of T)
        Public Property Value As T

        Public Sub New(ByVal value As T)
            Me.Value = value
        End Sub
    End Class

    ''' <summary>Request body that carries one value.</summary>
    Public Class Post(Of T)
        Public Property Value As T

        Public Sub New(ByVal value As T)
            Me.Value = value
        End Sub
    End Class

    ''' <summary>One statement of executeMultipleNonQuery, with its parameters (names without "@").</summary>
    Public Class SQLQuery
        Public Property query As String
        Public Property parameters As List(Of Tuple(Of String, Object))
    End Class

End Namespace
