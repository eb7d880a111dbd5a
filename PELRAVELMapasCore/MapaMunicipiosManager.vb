' Manages a municipalities map layer. The layer is created on demand. Coloring and color removal
' are forwarded to inherited helpers on its VectorItemsLayer, with CODINE as key field. Every
' public call goes through CapaMapa, so a layer exists before use.
Imports System.Drawing
Imports PELRAVEL.MapasCore.MapasCore

Public Class MapaMunicipiosManager
    Inherits MapaBaseManager
    Implements IColoreable

    ''' <summary>
    ''' Typed as CapaMunicipios, so the CapaMapa setter converts any assigned CapaBase to this type,
    ''' and a different layer type fails at assignment.
    ''' </summary>
    Private WithEvents _CapaActual As CapaMunicipios = Nothing
    Private _coloracionActual As String


    Public Sub New()
        MyBase.New()
    End Sub

    Public Overrides Sub ReiniciarMapa()
        _CapaActual = New CapaMunicipios()
    End Sub

    Public Overrides Property CapaMapa() As CapaBase
        Get
            ' Callers never get Nothing here: even after the setter stores Nothing, the next read
            ' builds a fresh CapaMunicipios.
            If _CapaActual Is Nothing Then

                _CapaActual = New CapaMunicipios()
            End If
            Return _CapaActual
        End Get
        Set(value As CapaBase)
            _CapaActual = value
        End Set
    End Property

    Public Sub Colorear(colorize As ColorizeModel) Implements IColoreable.Colorear
        Try
            ColorearPorTramos(CapaMapa.VectorItemsLayer, colorize, "CODINE", "Etiqueta")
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

    Public Overloads Function ObtenerDatosSinTerritorio(ByRef layer As VectorItemsLayerBase, tablaDato As System.Data.DataTable, claveDato As String) As List(Of String)
        Return ObtenerDatosSinTerritorio(layer, "CODINE", tablaDato, claveDato)
    End Function

    ''' <summary>
    ''' Fixes the key field to CODINE and forwards the layer, table and claveDato to the base
    ''' overload.
    ''' </summary>
    Public Overloads Function ObtenerTerritoriosSinDato(ByRef layer As VectorItemsLayerBase, tablaDato As System.Data.DataTable, claveDato As String) As List(Of String)
        Return ObtenerTerritoriosSinDato(layer, "CODINE", tablaDato, claveDato)
    End Function

End Class
