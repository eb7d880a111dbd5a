Imports DevExpress.XtraMap

''' <summary>
''' A map layer as the managers handle it: its vector items layer, named and titled, the view mode
''' it is shown in and two looks, one for colouring (Colorizer) and one for every other mode
''' (outlines). Refresh gives the vector items layer the look of the current mode.
''' </summary>
Public MustInherit Class CapaBase

    Public Enum ViewModeEnum
        BOUNDARY
        Colorizer
        Clusters
        AddNewData
        Territorio
        Rellenos
    End Enum

    ''' <summary>
    ''' The look of the layer's shapes in one view mode.
    ''' </summary>
    Public Class EstiloCapa
        Public Property ItemStyle_Fill As Color
        Public Property ItemStyle_Stroke As Color = Color.Gray
        Public Property ItemStyle_StrokeWidth As Integer = 1
        Public Property SelectedItemStyle_Fill As Color
        Public Property ShapeTitlesVisibility As VisibilityMode = VisibilityMode.Auto
        Public Property EnableHighlighting As Boolean = True
        Public Property EnableSelection As Boolean = True
    End Class

    Public Property VectorItemsLayer As VectorItemsLayerBase
    Public Property ViewMode As ViewModeEnum = ViewModeEnum.BOUNDARY
    Public ReadOnly Property BoundaryLayout As New EstiloCapa With {.ItemStyle_Fill = Color.Transparent}
    Public ReadOnly Property ColorizerLayout As New EstiloCapa

    Protected Sub New(nombreCapa As String, shapeTitlesPattern As String, vectorItemsLayer As VectorItemsLayerBase)
        Me.VectorItemsLayer = vectorItemsLayer
        Me.VectorItemsLayer.Name = nombreCapa
        Me.VectorItemsLayer.ShapeTitlesPattern = shapeTitlesPattern
        Refresh()
    End Sub

    Public Sub Refresh()
        If VectorItemsLayer Is Nothing Then Exit Sub
        Dim estilo As EstiloCapa = If(ViewMode = ViewModeEnum.Colorizer, ColorizerLayout, BoundaryLayout)
        With VectorItemsLayer
            .ItemStyle.Fill = estilo.ItemStyle_Fill
            .ItemStyle.Stroke = estilo.ItemStyle_Stroke
            .ItemStyle.StrokeWidth = estilo.ItemStyle_StrokeWidth
            .SelectedItemStyle.Fill = estilo.SelectedItemStyle_Fill
            .ShapeTitlesVisibility = estilo.ShapeTitlesVisibility
            .EnableHighlighting = estilo.EnableHighlighting
            .EnableSelection = estilo.EnableSelection
        End With
    End Sub

End Class
