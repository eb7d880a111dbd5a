' Builds and colors the zones map layer. Load gets Data from the zones data manager for the
' request and colorize model, then builds a new CapaZonas and assigns it a colorizer. Coloring and
' removal operate on that layer afterwards. Because CapaMapa never creates a layer, Load has to
' run first, or Colorear and RemoverColores meet a null layer.
Imports PELRAVEL.MapasCore.MapasCore
Imports DevExpress.XtraMap
Imports System.Drawing

Public Class MapaZonasManager
    Inherits MapaBaseManager
    Implements IColoreable

    Private WithEvents _CapaActual As CapaZonas = Nothing

    ''' <summary>
    ''' Read from the shared Instance property when this manager is constructed.
    ''' </summary>
    Private _DatosManager As MapaZonasDataManager = MapaZonasDataManager.Instance

    Public Sub Load(ByVal request As MapaZonaRequest, colorize As ColorizeModel)
        Data = _DatosManager.GetMapaZonasData(request, colorize)
        _CapaActual = New CapaZonas(Data)

        ' When colorize is Nothing the layer still receives a DefaultColorizer, so a colorizer is
        ' always set after Load.
        If colorize IsNot Nothing Then
            _CapaActual.VectorItemsLayer.Colorizer = New CustomColorizer(colorize.ColorSet)
        Else
            _CapaActual.VectorItemsLayer.Colorizer = New DefaultColorizer() ' Default colorizer
        End If

    End Sub

    Public Overrides Sub ReiniciarMapa()

    End Sub

    Public Overrides Property CapaMapa() As CapaBase
        Get
            Return _CapaActual
        End Get
        Set(value As CapaBase)
            _CapaActual = value
        End Set
    End Property

    Public Sub Colorear(colorize As ColorizeModel) Implements IColoreable.Colorear

    End Sub

    ''' <summary>
    ''' Overwrites the colorizer from Load with a CustomColorizer made from the tuples.
    ''' </summary>
    Public Sub Colorear(tramosColores As List(Of Tuple(Of Single, Single, Color))) Implements IColoreable.Colorear
        _CapaActual.VectorItemsLayer.Colorizer = New CustomColorizer(tramosColores)
    End Sub

    Public Overloads Sub RemoverColores() Implements IColoreable.RemoverColores
        RemoverColores(CapaMapa.VectorItemsLayer)
    End Sub

    ''' <summary>
    ''' Fixes the key field to IdZona and forwards the remaining arguments to the base overload.
    ''' </summary>
    Public Overloads Function ObtenerDatosSinTerritorio(ByRef layer As VectorItemsLayerBase, tablaDato As System.Data.DataTable, claveDato As String) As List(Of String)
        Return ObtenerDatosSinTerritorio(layer, "IdZona", tablaDato, claveDato)
    End Function

    Public Overloads Function ObtenerTerritoriosSinDato(ByRef layer As VectorItemsLayerBase, tablaDato As System.Data.DataTable, claveDato As String) As List(Of String)
        Return ObtenerTerritoriosSinDato(layer, "IdZona", tablaDato, claveDato)
    End Function
End Class
