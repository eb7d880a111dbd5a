' Manages the provinces map layer. CapaMapa builds it through ReiniciarMapa on first read.
' Colorear and RemoverColores act on its VectorItemsLayer through inherited helpers, using CODPROV
' as key field and passing Etiqueta with a ColorizeModel. Exceptions from coloring propagate
' unchanged.
Imports System.Drawing
Imports PELRAVEL.MapasCore.MapasCore
Public Class MapaProvinciasManager
    Inherits MapaBaseManager
    Implements IColoreable
    Private WithEvents _CapaActual As CapaBase = Nothing
    Private _coloracionActual As String

    Public Sub New()
        MyBase.New()
    End Sub


    Public Overrides Sub ReiniciarMapa()
        ' Detaches the old layer's VectorItemsLayer before replacement, so code still holding the
        ' previous CapaBase no longer sees its vector items.
        If _CapaActual IsNot Nothing Then
            _CapaActual.VectorItemsLayer = Nothing
        End If
        _CapaActual = New CapaProvincias()
    End Sub

    Public Overrides Property CapaMapa() As CapaBase
        Get
            ' Delegating to ReiniciarMapa keeps a single creation path, and a Nothing stored by
            ' the setter is rebuilt on the next read.
            If _CapaActual Is Nothing Then
                ReiniciarMapa()
            End If

            Return _CapaActual
        End Get
        Set(value As CapaBase)
            _CapaActual = value
        End Set
    End Property

    Public Sub Colorear(colorize As ColorizeModel) Implements IColoreable.Colorear
        Try
            ColorearPorTramos(CapaMapa.VectorItemsLayer, colorize, "CODPROV", "Etiqueta")
        Catch ex As Exception
            Throw
        End Try
    End Sub

    Public Sub Colorear(tramosColores As List(Of Tuple(Of Single, Single, Color))) Implements IColoreable.Colorear
        Try
            ColorearPorTramos(CapaMapa.VectorItemsLayer, tramosColores)
        Catch ex As Exception
            Throw
        End Try
    End Sub

    Public Overloads Sub RemoverColores() Implements IColoreable.RemoverColores
        RemoverColores(CapaMapa.VectorItemsLayer)
    End Sub

    ''' <summary>
    ''' Fixes the territory key to CODPROV and forwards the layer, table and claveDato to the base
    ''' overload.
    ''' </summary>
    Public Overloads Function ObtenerDatosSinTerritorio(ByRef layer As VectorItemsLayerBase, tablaDato As System.Data.DataTable, claveDato As String) As List(Of String)
        Return ObtenerDatosSinTerritorio(layer, "CODPROV", tablaDato, claveDato)
    End Function

    Public Overloads Function ObtenerTerritoriosSinDato(ByRef layer As VectorItemsLayerBase, tablaDato As System.Data.DataTable, claveDato As String) As List(Of String)
        Return ObtenerTerritoriosSinDato(layer, "CODPROV", tablaDato, claveDato)
    End Function

End Class
