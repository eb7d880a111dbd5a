''' <summary>
''' Layer manager for the postal-code map. It keeps the layer built by the last Load and the data
''' manager that supplies its data.
''' </summary>
Public Class MapaCodigosPostalesManager
    Inherits MapaBaseManager
    Implements IColoreable

#Region "Properties"

    Private WithEvents _CapaActual As CapaCodigosPostales = Nothing
    Private _DatosManager As MapaCodigosPostalesDataManager


    ''' <summary>
    ''' Variable privada para almacenar el último colorset aplicado a la capa
    ''' </summary>
    ''' <remarks></remarks>
    Private _coloracionActual As String

#End Region

#Region "ctor"
    ' Esta variable se use para almacenar la unica instancia de la clase
    Private Shared FInstance As MapaCodigosPostalesManager = Nothing

    ''' <summary>
    ''' Public, so MapaFactory builds a fresh manager on every call and Instance is not the only
    ''' instance in use.
    ''' </summary>
    Sub New()

        MyBase.New()
        _DatosManager = MapaCodigosPostalesDataManager.Instance

    End Sub

#End Region

#Region "Singleton"


    ''' <summary>
    ''' Implementacion como singleton.
    ''' Esto permite que haya una sola instancia de la clase
    ''' </summary>
    Public Shared ReadOnly Property Instance As MapaCodigosPostalesManager
        Get
            If FInstance Is Nothing Then
                FInstance = New MapaCodigosPostalesManager
            End If
            Return FInstance
        End Get

    End Property

#End Region

#Region "Metodos públicos"

    Public Overloads Sub Load(ByVal request As MapaCodigoPostalRequest, colorize As ColorizeModel)


        ' With neither argument, Data is cleared and an empty layer is built, so CapaMapa is not
        ' Nothing afterwards and the factory can still name it.
        If request Is Nothing AndAlso colorize Is Nothing Then
            Data = Nothing
            _CapaActual = New CapaCodigosPostales()

            Exit Sub

        End If


        ' With colorize but no request, nothing changes: the previous layer and Data stay, and on
        ' a new manager CapaMapa remains Nothing.
        If request IsNot Nothing Then

            Data = _DatosManager.GetMapaCodigosPostalesData(request, colorize)
            _CapaActual = New CapaCodigosPostales(Data)


            If colorize IsNot Nothing Then
                _CapaActual.VectorItemsLayer.Colorizer = New CustomColorizer(colorize.ColorSet)
            Else
                ' Without colorize the colorizer is cleared, whereas concessions get a
                ' DefaultColorizer.
                _CapaActual.VectorItemsLayer.Colorizer = Nothing
            End If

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


    ''' <summary>
    ''' Colorea el mapa de acuerdo a los tramos de colores establecidos por parámetro
    ''' </summary>
    ''' <param name="colorize"></param>
    ''' <remarks></remarks>
    Public Sub Colorear(ByVal colorize As ColorizeModel) Implements IColoreable.Colorear
        Try
            ' Layers whose data is a SqlGeometryItemStorage are left uncoloured; other layers are
            ' coloured by ranges, matching items on "COD_POSTAL".
            If Not TypeOf (CapaMapa.VectorItemsLayer.Data) Is DevExpress.XtraMap.SqlGeometryItemStorage Then
                ColorearPorTramos(CapaMapa.VectorItemsLayer, colorize, "COD_POSTAL", "Etiqueta")
            End If

        Catch ex As Exception
            ' Throw without an argument keeps the original stack trace.
            Throw
        End Try

    End Sub

    ''' <summary>
    ''' Colorea el mapa de acuerdo a los tramos de colores establecidos por parámetro
    ''' </summary>
    ''' <param name="tramosColores"></param>
    ''' <remarks></remarks>
    Public Sub Colorear(ByVal tramosColores As System.Collections.Generic.List(Of System.Tuple(Of Single, Single, System.Drawing.Color))) Implements IColoreable.Colorear
        Try

            ' Uses _CapaActual directly, so this throws NullReferenceException if no layer has
            ' been loaded.
            _CapaActual.VectorItemsLayer.Colorizer = New CustomColorizer(tramosColores)
        Catch ex As Exception
            Throw
        End Try

    End Sub


    Public Overloads Sub RemoverColores() Implements IColoreable.RemoverColores
        RemoverColores(CapaMapa.VectorItemsLayer)
    End Sub

    Public Overloads Function ObtenerDatosSinTerritorio(ByRef layer As VectorItemsLayerBase, tablaDato As DataTable, claveDato As String) As List(Of String)

        ' Same key attribute as Colorear, so the lookups match the coloured items.
        Return ObtenerDatosSinTerritorio(layer, "COD_POSTAL", tablaDato, claveDato)

    End Function

    Public Overloads Function ObtenerTerritoriosSinDato(ByRef layer As VectorItemsLayerBase, tablaDato As DataTable, claveDato As String) As List(Of String)


        Return ObtenerTerritoriosSinDato(layer, "COD_POSTAL", tablaDato, claveDato)


    End Function


#End Region

End Class
