' Builds a single shared OpenStreetMap model whose one basic tile layer, named Map_OpenStreet,
' becomes the inherited ImageLayer. The instance is made on first access of Instance, and the tile
' provider's WebRequest event is routed to the base proxy handler.
Imports DevExpress.XtraMap
Imports PELRAVEL_Base.Declaraciones

Friend Class MapaOpenStreetModel
    Inherits MapaBaseModel

#Region "Propiedades"
    Private _LayerName As String

    Public Overrides Property LayerName As String
        Get
            Return _LayerName
        End Get
        Set
            _LayerName = Value
        End Set
    End Property

    Private Shared _Instance As MapaOpenStreetModel = Nothing

    Public Shared ReadOnly Property Instance As MapaOpenStreetModel
        Get
            If _Instance Is Nothing Then
                _Instance = New MapaOpenStreetModel
            End If
            Return _Instance
        End Get
    End Property


#End Region
    Sub New()
        LayerName = "Map_OpenStreet"
        Try
            Dim openStreetMapDataProvider1 As OpenStreetMapDataProvider = New OpenStreetMapDataProvider
            openStreetMapDataProvider1.Kind = OpenStreetMapKind.Basic

            Dim tilesLayer As ImageLayer = New ImageLayer
            tilesLayer.DataProvider = openStreetMapDataProvider1
            tilesLayer.Name = LayerName

            Me.ImageLayer = tilesLayer
            ' Hooking this handler means tile requests from this provider pass through the shared
            ' proxy check.
            AddHandler openStreetMapDataProvider1.WebRequest, AddressOf Provider_WebRequest
        Catch ex As Exception
            Throw
        End Try
    End Sub

End Class
