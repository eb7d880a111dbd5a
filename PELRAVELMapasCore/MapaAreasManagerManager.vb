' Single shared manager for the areas map layer. Load fetches the table through the data manager,
' wraps it in a CapaAreasManager and attaches a colorizer: band-based when a ColorizeModel is
' given, and attribute-based otherwise. The Colorear overload that takes bands replaces the
' colorizer on the current layer, so Load must run before it. The helpers for unmatched data and
' territories pass the base class the layer's key attribute name.
Imports System.Drawing
Imports DevExpress.XtraMap

Partial Public Class MapaAreasManagerManager
    Inherits MapaBaseManager
    Implements IColoreable

    Private WithEvents _CapaActual As CapaAreasManager = Nothing
    Private _DatosManager As MapaAreasManagerDataManager

    Private Shared FInstance As MapaAreasManagerManager = Nothing
    ''' <summary>
    ''' Created on first access and then reused, so every caller shares the same layer and data.
    ''' </summary>
    Public Shared ReadOnly Property Instance As MapaAreasManagerManager
        Get
            If FInstance Is Nothing Then
                FInstance = New MapaAreasManagerManager
            End If

            Return FInstance
        End Get
    End Property

    Public Sub New()
        'Inicio del objeto manejador de datos que será el encargado de hacer las llamadas a los servicios, capturar los datos y procesarlos
        _DatosManager = MapaAreasManagerDataManager.Instance
    End Sub

    Public Sub Load(request As MapaAreaManagerRequest, colorize As ColorizeModel)
        Me.Data = _DatosManager.GetMapaRegionData(request, colorize)
        _CapaActual = New CapaAreasManager(Me.Data)

        If colorize IsNot Nothing Then
            ' This colorizer reads each path's "Valor" attribute. Without a model,
            ' DefaultColorizer reads the "Color" attribute instead.
            _CapaActual.VectorItemsLayer.Colorizer = New CustomColorizer(colorize.ColorSet)
        Else
            _CapaActual.VectorItemsLayer.Colorizer = New DefaultColorizer
        End If
    End Sub

    Public Overrides Sub ReiniciarMapa()

    End Sub

    Public Overrides Property CapaMapa As CapaBase
        Get
            Return _CapaActual
        End Get
        Set(value As CapaBase)
            ' Only a CapaAreasManager can be assigned here. Any other CapaBase makes CType throw
            ' an InvalidCastException.
            _CapaActual = CType(value, CapaAreasManager)
        End Set
    End Property

    Public Sub Colorear(colorize As ColorizeModel) Implements IColoreable.Colorear

    End Sub
    Public Sub Colorear(tramosColores As List(Of Tuple(Of Single, Single, Color))) Implements IColoreable.Colorear
        _CapaActual.VectorItemsLayer.Colorizer = New CustomColorizer(tramosColores)
    End Sub
    Public Overloads Sub RemoverColores() Implements IColoreable.RemoverColores
        ' Calls the base overload with the item layer of the current map layer.
        RemoverColores(Me.CapaMapa.VectorItemsLayer)
    End Sub

    Public Overloads Function ObtenerDatosSinTerritorio(ByRef layer As VectorItemsLayerBase, tablaDato As DataTable, claveDato As String) As List(Of String)
        ' Fixes the layer key attribute to "IdArma". The caller names the matching column of
        ' tablaDato through claveDato.
        Return ObtenerDatosSinTerritorio(layer, "IdArma", tablaDato, claveDato)
    End Function

    Public Overloads Function ObtenerTerritoriosSinDato(ByRef layer As VectorItemsLayerBase, tablaDato As DataTable, claveDato As String) As List(Of String)
        Return ObtenerTerritoriosSinDato(layer, "IdArma", tablaDato, claveDato)
    End Function

End Class
