' Serves as the base for the map tile models: it owns one image layer, disposes it once, and
' supplies a WebRequest handler that subclasses attach to their tile providers so map requests
' follow the shared proxy setting.
Imports DevExpress.XtraMap
Imports PELRAVEL_Base.Declaraciones

Public MustInherit Class MapaBaseModel
    Implements IDisposable

    Public MustOverride Property LayerName As String

#Region "Propiedades"
    Private _ImageLayer As ImageLayer
#End Region

    Protected Sub New()

    End Sub

    Public Property ImageLayer As ImageLayer
        Get
            Return _ImageLayer
        End Get
        Friend Set(ByVal value As ImageLayer)
            _ImageLayer = value
        End Set
    End Property

    Public Sub Dispose() Implements IDisposable.Dispose
        If _ImageLayer IsNot Nothing Then
            _ImageLayer.Dispose()
            _ImageLayer = Nothing
        End If
    End Sub

#Region "Proxy"
    Public Sub Provider_WebRequest(ByVal sender As Object, ByVal e As MapWebRequestEventArgs)
        Try
            ' With no proxy setting or UsarProxy off, the proxy is cleared so the request goes
            ' direct.
            If proxy IsNot Nothing AndAlso proxy.UsarProxy Then
                e.Proxy = proxy.IwebProxy
            Else
                e.Proxy = Nothing
            End If
        Catch ex As Exception
            Throw
        End Try
    End Sub
#End Region

End Class
