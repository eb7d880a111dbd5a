' Builds a single shared Bing Maps model with three layers: an area tile layer exposed as
' ImageLayer, a second tile layer, and an information layer backed by a Bing search provider. The
' instance is created on first access of Instance, and its constructor wires everything, hooking
' the proxy handler only to the first provider. Disposal releases the base image layer and then
' the two extra layers.
Imports DevExpress.XtraMap
Imports PELRAVEL_Base.Declaraciones

Friend Class MapaBingModel
    Inherits MapaBaseModel
    Implements IDisposable

#Region "Propiedades"
    Private _InfoLayer As InformationLayer
    Private _TilesLayer As ImageLayer
    Private _SearchProvider As Object = New BingSearchDataProvider
    Private _LayerName As String

    Public Overrides Property LayerName As String
        Get
            Return _LayerName
        End Get
        Set
            _LayerName = Value
        End Set
    End Property

    Private Shared _Instance As MapaBingModel = Nothing

    Public Shared ReadOnly Property Instance As MapaBingModel
        Get
            ' Created lazily on first read; later reads return the same object.
            If _Instance Is Nothing Then
                _Instance = New MapaBingModel
            End If
            Return _Instance
        End Get
    End Property

#End Region
    Sub New()
        LayerName = "Bing"
        Try
            Dim bingMapDataProvider1 As BingMapDataProvider = New BingMapDataProvider
            bingMapDataProvider1.BingKey = "YOUR_BING_MAPS_KEY"
            bingMapDataProvider1.Kind = BingMapKind.Area

            Dim tilesLayer As ImageLayer = New ImageLayer
            tilesLayer.DataProvider = bingMapDataProvider1
            tilesLayer.Name = LayerName
            Me.ImageLayer = tilesLayer

            Me.TilesLayer = New ImageLayer
            Me.InfoLayer = New InformationLayer

            Dim tilesDataProvider As BingMapDataProvider = New BingMapDataProvider
            Me.TilesLayer.DataProvider = tilesDataProvider
            tilesDataProvider.BingKey = "YOUR_BING_MAPS_KEY"

            Me._SearchProvider = New BingSearchDataProvider
            Me.InfoLayer.DataProvider = Me._SearchProvider
            ' The field is typed Object, so this assignment is bound at run time.
            Me._SearchProvider.BingKey = "YOUR_BING_MAPS_KEY"

            AddHandler bingMapDataProvider1.WebRequest, AddressOf Provider_WebRequest
        Catch ex As Exception
            Throw
        End Try
    End Sub

#Region "Propiedades"

    Public Property InfoLayer As InformationLayer
        Get
            Return _InfoLayer
        End Get
        Friend Set(ByVal value As InformationLayer)
            _InfoLayer = value
        End Set
    End Property
    Public Property TilesLayer As ImageLayer
        Get
            Return _TilesLayer
        End Get
        Friend Set(ByVal value As ImageLayer)
            _TilesLayer = value
        End Set
    End Property

#End Region

    Public ReadOnly Property SearchProvider As BingSearchDataProvider
        Get
            Return CType(_SearchProvider, BingSearchDataProvider)
        End Get
    End Property

    ''' <summary>
    ''' This overloads rather than overrides the base Dispose and reimplements IDisposable, so
    ''' disposing through IDisposable or a MapaBingModel reference runs both steps, while a call
    ''' through a MapaBaseModel-typed variable reaches only the base.
    ''' </summary>
    Public Overloads Sub Dispose() Implements IDisposable.Dispose
        MyBase.Dispose()
        If _InfoLayer IsNot Nothing Then
            _InfoLayer.Dispose()
            _InfoLayer = Nothing
        End If
        If _TilesLayer IsNot Nothing Then
            _TilesLayer.Dispose()
            _TilesLayer = Nothing
        End If
    End Sub
End Class
