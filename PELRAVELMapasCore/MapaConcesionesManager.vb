''' <summary>
''' Builds and holds the concessions map layer. Load asks the shared data manager for data, wraps it
''' in a CapaConcesiones and attaches a colorizer. Colorear, RemoverColores and the two comparison
''' functions then work on that same layer. The layer starts as Nothing, so Load must run before any
''' member that reaches into VectorItemsLayer.
''' </summary>
Public Class MapaConcesionesManager
    Inherits MapaBaseManager
    Implements IColoreable

#Region "Properties"

    Private WithEvents _CapaActual As CapaConcesiones = Nothing
    ''' <summary>
    ''' The field initializer runs before the constructor body, so every instance holds the data
    ''' manager's shared Instance from the moment it is created.
    ''' </summary>
    Private _DatosManager As MapaConcesionesDataManager = MapaConcesionesDataManager.Instance


#End Region

#Region "ctor"
    ' Esta variable se use para almacenar la unica instancia de la clase
    Private Shared FInstance As MapaConcesionesManager = Nothing

    Sub New()
        MyBase.New()
    End Sub

#End Region

#Region "Singleton"


    ''' <summary>
    ''' Implementacion como singleton.
    ''' Esto permite que haya una sola instancia de la clase
    ''' </summary>
    Public Shared ReadOnly Property Instance As MapaConcesionesManager
        Get
            If FInstance Is Nothing Then
                FInstance = New MapaConcesionesManager
            End If
            Return FInstance
        End Get

    End Property

#End Region

#Region "Metodos públicos"

    Public Overloads Sub Load(ByVal request As MapaConcesionRequest, colorize As ColorizeModel)

        ' Load always replaces Data and the layer, even when request is Nothing; the factory only
        ' calls it when a request is supplied.
        Data = _DatosManager.GetMapaConcesionesData(request, colorize)

        _CapaActual = New CapaConcesiones(Data)
        ' With no ColorizeModel the layer gets a DefaultColorizer, so it never leaves Load without
        ' a colorizer. The postal-code manager's Load sets Nothing in that case instead.
        If colorize IsNot Nothing Then
            _CapaActual.VectorItemsLayer.Colorizer = New CustomColorizer(colorize.ColorSet)
        Else
            _CapaActual.VectorItemsLayer.Colorizer = New DefaultColorizer()
        End If

    End Sub

    Public Overrides Sub ReiniciarMapa()

    End Sub

    Public Overrides Property CapaMapa() As CapaBase
        Get
            Return _CapaActual
        End Get
        Set(ByVal value As CapaBase)
            _CapaActual = value
        End Set
    End Property


    Public Sub Colorear(colorize As ColorizeModel) Implements IColoreable.Colorear

    End Sub

    ''' <summary>
    ''' Colorea el mapa de acuerdo a los tramos de colores establecidos por parámetro
    ''' </summary>
    ''' <param name="tramosColores"></param>
    ''' <remarks></remarks>
    Public Sub Colorear(ByVal tramosColores As System.Collections.Generic.List(Of System.Tuple(Of Single, Single, System.Drawing.Color))) Implements IColoreable.Colorear

        ' This replaces whatever colorizer Load attached. It throws NullReferenceException if Load
        ' has not yet created _CapaActual.
        _CapaActual.VectorItemsLayer.Colorizer = New CustomColorizer(tramosColores)

    End Sub


    Public Overloads Sub RemoverColores() Implements IColoreable.RemoverColores
        RemoverColores(CapaMapa.VectorItemsLayer)
    End Sub

    Public Overloads Function ObtenerDatosSinTerritorio(ByRef layer As VectorItemsLayerBase, tablaDato As DataTable, claveDato As String) As List(Of String)

        ' Layer items are matched on their "IdConcesion" attribute against the claveDato column of
        ' tablaDato.
        Return ObtenerDatosSinTerritorio(layer, "IdConcesion", tablaDato, claveDato)

    End Function

    Public Overloads Function ObtenerTerritoriosSinDato(ByRef layer As VectorItemsLayerBase, tablaDato As DataTable, claveDato As String) As List(Of String)


        Return ObtenerTerritoriosSinDato(layer, "IdConcesion", tablaDato, claveDato)


    End Function


#End Region

End Class
