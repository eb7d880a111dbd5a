' Manages the layers and legends of a DevExpress MapControl. It adds and removes Bing and
' OpenStreet image layers and vector item layers, and adds and removes color list legends, finding
' each one by its layer name. A Bing search goes through the SearchCompleted handler, which raises
' BusquedaCompletada. The OpenStreet layer and the vector layer helper come from shared singleton
' instances. Most public methods log exceptions and swallow them. The private helpers, and a few
' public methods, rethrow instead, so the exception lands in the caller's catch.
Imports DevExpress.XtraMap
Imports System.Drawing
Imports ListaToTramos
Imports PELRAVEL_Base

Public Class MapControlManager

#Region "Variables"
    ''' <summary>
    ''' Z-index given to the Bing image layer in AñadirMapaBing. No other method in this class reads
    ''' it.
    ''' </summary>
    Private DEFAULT_ZINDEX As Integer = 100

    ''' <summary>
    ''' This is a singleton, so the same OpenStreet ImageLayer object is added to and removed from
    ''' every map control passed in.
    ''' </summary>
    Private _MapaOpenStreetManager As MapaOpenStreetModel = MapaOpenStreetModel.Instance
    Private _VectorItemsLayerManager As VectorItemsLayerManager = VectorItemsLayerManager.Instance

    ''' <summary>
    ''' Carries the first search result's location, or Nothing when a successful search found no
    ''' results.
    ''' </summary>
    Event BusquedaCompletada(location As GeoPoint)
#End Region

#Region "Enums"
    Enum MapsTypes
        Bing
        OpenStreet
    End Enum
#End Region

#Region "Methods"
    ''' <summary>
    ''' AñadirMapa skips the image layer if a same-named "Map_" layer already exists. The info layer
    ''' is then added on every call. Errors are logged, not thrown.
    ''' </summary>
    Public Sub AñadirMapaBing(mapCtl As MapControl, Optional addInfoLayer As Boolean = True)
        Try
            ' Creates BingMapDataProvider
            Dim bingmap As New MapaBingModel()
            bingmap.ImageLayer.ZIndex = DEFAULT_ZINDEX
            Me.AñadirMapa(mapCtl, bingmap.ImageLayer)

            ' Adds a data layer that displays search results.
            mapCtl.Layers.Add(bingmap.InfoLayer)
            mapCtl.SearchPanelOptions.Visible = False

            ' With item generation off, search results are not drawn in the info layer. They reach
            ' callers only through BusquedaCompletada.
            bingmap.SearchProvider.GenerateLayerItems = False

            ' Subscribing to events.
            AddHandler bingmap.SearchProvider.SearchCompleted, New BingSearchCompletedEventHandler(AddressOf searchDataProvider_SearchCompleted)

        Catch ex As Exception
            LoggerHelper.Error(ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' Starts a Bing search for the address on a newly created MapaBingModel. This method returns
    ''' no result itself.
    ''' </summary>
    Public Sub getCoordenadasFromAddressDevExpress(address As String)
        Dim bingmap As New MapaBingModel()
        bingmap.SearchProvider.Search(address)
    End Sub

    Private Sub searchDataProvider_SearchCompleted(sender As Object, e As BingSearchCompletedEventArgs)

        Dim requestResult As SearchRequestResult = e.RequestResult
        ' A failed request returns without raising BusquedaCompletada, so listeners hear nothing
        ' in that case.
        If requestResult.ResultCode <> RequestResultCode.Success Then
            Return
        End If

        ' Only the first match is reported. For example, three results give the location of
        ' SearchResults(0).
        If requestResult.SearchResults.Count > 0 Then
            RaiseEvent BusquedaCompletada(requestResult.SearchResults(0).Location)
        Else
            RaiseEvent BusquedaCompletada(Nothing)
        End If

    End Sub

    ''' <summary>
    ''' Matches the literal layer name "Bing" and removes only the first layer with that name.
    ''' </summary>
    Public Sub QuitarMapaBing(mapCtl As MapControl)
        Try
            QuitarMapaByName(mapCtl, "Bing")
        Catch ex As Exception
            LoggerHelper.Error(ex.Message)
        End Try
    End Sub

    Public Sub AñadirMapaOpenStreet(mapCtl As MapControl)
        Try
            AñadirMapa(mapCtl, _MapaOpenStreetManager.ImageLayer)
        Catch ex As Exception
            LoggerHelper.Error(ex.Message)
        End Try
    End Sub

    Public Sub QuitarMapaOpenStreet(mapCtl As MapControl)
        Try
            QuitarMapa(mapCtl, _MapaOpenStreetManager.ImageLayer)
        Catch ex As Exception
            LoggerHelper.Error(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Returns True when any layer of that name exists, whether visible or hidden. It returns False
    ''' on error.
    ''' </summary>
    Public Function HayCapa(mapCtl As MapControl, nombreCapa As String) As Boolean
        Try
            Return BuscarCapaPorNombre(mapCtl, nombreCapa)
        Catch ex As Exception
            LoggerHelper.Error(ex.Message)
            Return False
        End Try
    End Function

    Public Function HayMapaBing(mapCtl As MapControl) As Boolean
        Try
            Return BuscarCapaPorNombre(mapCtl, "Bing")
        Catch ex As Exception
            LoggerHelper.Error(ex.Message)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Compares against the singleton's LayerName, while AñadirMapa and QuitarMapa compare against
    ''' ImageLayer.Name.
    ''' </summary>
    Public Function HayMapaOpenStreet(mapCtl As MapControl) As Boolean
        Try
            Return BuscarCapaPorNombre(mapCtl, _MapaOpenStreetManager.LayerName)
        Catch ex As Exception
            LoggerHelper.Error(ex.Message)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Sets the layer's shape data adapter from the file first, then adds or re-shows it through
    ''' the overload below.
    ''' </summary>
    Public Sub AñadirCapa(ByRef mapCtl As MapControl, ByRef vectorItemsLayer As VectorItemsLayer, filePath As String)
        _VectorItemsLayerManager.SetShapeDataAdapter(filePath, vectorItemsLayer)
        AñadirCapa(mapCtl, vectorItemsLayer)
    End Sub

    ''' <summary>
    ''' Adds the layer only if no layer has its name. Otherwise the existing layer is made visible
    ''' and the passed object is not added. A null mapCtl throws MapInstanceNotFoundException, which
    ''' is caught and logged here.
    ''' </summary>
    Public Sub AñadirCapa(ByRef mapCtl As MapControl, ByRef vectorItemsLayer As VectorItemsLayer)
        Try
            If mapCtl Is Nothing Then
                Throw New MapInstanceNotFoundException
            End If

            Dim layerName As String = vectorItemsLayer.Name

            If mapCtl.Layers.Where(Function(x) x.Name = layerName).Count() = 0 Then
                mapCtl.Layers.Add(vectorItemsLayer)
            Else
                Dim lstItemFound = mapCtl.Layers.Where(Function(x) x.Name = layerName).ToList()
                If lstItemFound IsNot Nothing Then
                    ' Only the first same-named layer is made visible again.
                    lstItemFound(0).Visible = True
                End If
            End If

        Catch ex As Exception
            LoggerHelper.Error(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Unlike the overload above, this one replaces the layer: it removes the first same-named
    ''' layer, then adds the new one. Exit For stops enumeration right after Remove changes the
    ''' collection.
    ''' </summary>
    Public Sub AñadirCapa(ByRef mapCtl As MapControl, vectorItemsLayer As VectorItemsLayerBase)
        Try
            If mapCtl Is Nothing Then
                Throw New MapInstanceNotFoundException
            End If

            Dim layerName As String = vectorItemsLayer.Name

            For Each l As LayerBase In mapCtl.Layers
                If l.Name = layerName Then
                    mapCtl.Layers.Remove(l)
                    Exit For
                End If
            Next

            '//Siempre ponemos la capa como el último plano (z-index más alto)
            For Each l As LayerBase In mapCtl.Layers
                ' Clamps negative z-indexes to 0 and leaves others unchanged. For example, -1
                ' becomes 0 and 100 stays 100.
                l.ZIndex = If(l.ZIndex > 0, l.ZIndex, 0)
            Next

            ' After the clamp, -1 is below the z-index of every other layer on the control.
            vectorItemsLayer.ZIndex = -1
            mapCtl.Layers.Add(vectorItemsLayer)
        Catch ex As Exception
            LoggerHelper.Error(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Removes a legend only when exactly one exists. With zero or with several legends it does
    ''' nothing. Exceptions are rethrown.
    ''' </summary>
    Public Sub QuitarLeyenda(ByRef mapCtl As MapControl)
        Try
            If mapCtl.Legends.Count = 1 Then
                mapCtl.Legends.RemoveAt(0)
            End If
        Catch ex As Exception
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Compares each legend's LeyendLayerName after casting it to ColorListLegendExtended and
    ''' removes only the first match. There is no Try block, so errors reach the caller.
    ''' </summary>
    Public Sub QuitarLeyenda(ByRef mapCtl As MapControl, layerName As String)
        For Each l As MapLegendBase In mapCtl.Legends

            If (TryCast(l, ColorListLegendExtended)).LeyendLayerName = layerName Then
                mapCtl.Legends.Remove(l)
                Exit For
            End If
        Next
    End Sub

    ''' <summary>
    ''' Builds the new legend first and adds the items in list order. It then removes the first
    ''' legend with the same layer name and adds the new one, so through this path each layer name
    ''' keeps one legend.
    ''' </summary>
    Public Sub MostrarLeyenda(ByRef mapCtl As MapControl, layerName As String, header As String, description As String,
                              headerFont As Font, itemFont As Font, items As List(Of ColorLegendItem))
        Try
            Dim leyend As New ColorListLegendExtended()
            leyend.Header = header
            leyend.Description = description
            leyend.LeyendLayerName = layerName
            leyend.HeaderStyle.Font = headerFont
            leyend.ItemStyle.Font = itemFont
            For Each item As ColorLegendItem In items
                leyend.CustomItems.Add(item)
            Next

            For Each l As MapLegendBase In mapCtl.Legends

                If (TryCast(l, ColorListLegendExtended)).LeyendLayerName = layerName Then
                    mapCtl.Legends.Remove(l)
                    Exit For
                End If
            Next

            leyend.LeyendLayerName = layerName
            mapCtl.Legends.Add(leyend)

        Catch ex As Exception
            LoggerHelper.Error(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' QuitarLeyenda clears the legend only when exactly one is present. The legend built by
    ''' uc_colores.getLeyenda is then added, with numericoOdecimal passed through ("N" by default).
    ''' </summary>
    Public Sub MostrarLeyenda(ByRef MapCtrl As MapControl, ByRef uc_colores As UC_EdTramosMapa, header As String, description As String, Optional numericoOdecimal As String = "N")
        Try
            QuitarLeyenda(MapCtrl)
            MapCtrl.Legends.Add(uc_colores.getLeyenda(header, description, Nothing, Nothing, numericoOdecimal))
        Catch ex As Exception
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Removes the first VectorItemsLayer with that name. It then removes every ColorListLegend
    ''' whose Description, not LeyendLayerName, equals the name.
    ''' </summary>
    Public Sub QuitarCapa(mapCtl As MapControl, nombreCapa As String)
        Try
            If mapCtl IsNot Nothing AndAlso mapCtl.Layers IsNot Nothing Then
                For Each capa As LayerBase In mapCtl.Layers
                    Dim vectorItemsLayer = TryCast(capa, VectorItemsLayer)
                    If vectorItemsLayer IsNot Nothing AndAlso vectorItemsLayer.Name = nombreCapa Then
                        mapCtl.Layers.Remove(vectorItemsLayer)
                        Exit For
                    End If
                Next
            End If

            If mapCtl IsNot Nothing AndAlso mapCtl.Legends IsNot Nothing Then
                ' The ToList snapshot lets legends be removed inside the loop without changing the
                ' collection being enumerated, so all matches go.
                For Each leyenda As MapLegendBase In mapCtl.Legends.ToList()
                    Dim colorListLegend = TryCast(leyenda, ColorListLegend)
                    If colorListLegend IsNot Nothing AndAlso colorListLegend.Description = nombreCapa Then
                        mapCtl.Legends.Remove(colorListLegend)
                    End If
                Next
            End If

        Catch ex As Exception
            LoggerHelper.Error(ex.Message)
        End Try
    End Sub


    ''' <summary>
    ''' Hides layers whose name contains "SHP_" anywhere. They stay on the control, so the first
    ''' AñadirCapa overload can show them again.
    ''' </summary>
    Public Sub OcultarTodasLasCapas(mapCtl As MapControl)
        Try
            If mapCtl Is Nothing Then
                Throw New MapInstanceNotFoundException
            End If


            For Each layer As LayerBase In mapCtl.Layers.Where(Function(x) x.Name.IndexOf("SHP_") > -1)
                layer.Visible = False
            Next

        Catch ex As Exception
            LoggerHelper.Error(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Shared by HayCapa, HayMapaBing and HayMapaOpenStreet. A null control throws inside the Try,
    ''' is logged, and the method returns False.
    ''' </summary>
    Private Function BuscarCapaPorNombre(mapCtl As MapControl, layerName As String) As Boolean
        Try
            If mapCtl Is Nothing Then
                Throw New MapInstanceNotFoundException
            End If

            Return mapCtl.Layers.Where(Function(x) x.Name = layerName).Count > 0
        Catch ex As Exception
            LoggerHelper.Error(ex.Message)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Returns the first layer with that name, cast to VectorItemsLayer, or Nothing when none
    ''' matches. If that layer is of another type, the cast throws, the error is logged and Nothing
    ''' is returned.
    ''' </summary>
    Public Function ObtieneCapaPorNombre(mapCtl As MapControl, layerName As String) As VectorItemsLayer
        Try
            If mapCtl Is Nothing Then
                Throw New MapInstanceNotFoundException
            End If

            Dim lstLayers = mapCtl.Layers.Where(Function(x) x.Name = layerName)
            Return If(lstLayers Is Nothing, Nothing, CType(lstLayers.ElementAtOrDefault(0), VectorItemsLayer))

        Catch ex As Exception
            LoggerHelper.Error(ex.Message)
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Handler for map provider web requests. It applies the ConstProxy proxy only when one is
    ''' configured with UsarProxy true, and clears e.Proxy otherwise. This class does not subscribe
    ''' it.
    ''' </summary>
    Public Sub Provider_WebRequest(sender As Object, e As MapWebRequestEventArgs)
        Try
            If (ConstProxy.PROXYOBJ IsNot Nothing AndAlso ConstProxy.PROXYOBJ.UsarProxy) Then
                e.Proxy = ConstProxy.PROXYOBJ.IwebProxy
            Else
                e.Proxy = Nothing
            End If
        Catch ex As Exception
            Throw
        End Try
    End Sub
#End Region

#Region "Methods private"
    ''' <summary>
    ''' Rethrows, so the public callers do the logging.
    ''' </summary>
    Private Sub AñadirMapa(mapCtl As MapControl, mapObject As ImageLayer)
        Try
            Dim mapExists As Boolean = False

            If mapCtl Is Nothing Then
                Throw New MapInstanceNotFoundException
            End If

            ' Only layers whose names contain "Map_" are compared. A same-named layer without that
            ' text is not detected.
            For Each layer As LayerBase In mapCtl.Layers.Where(Function(x) x.Name.IndexOf("Map_") > -1)
                If layer.Name = mapObject.Name Then
                    mapExists = True
                End If
            Next

            If Not mapExists Then
                mapCtl.Layers.Add(mapObject)
                ' Visibility is set only when the layer is newly added. An existing layer keeps
                ' its current visibility.
                mapObject.Visible = True
            End If

        Catch ex As Exception
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Matches on mapObject.Name and removes only the first matching layer.
    ''' </summary>
    Private Sub QuitarMapa(mapCtl As MapControl, mapObject As ImageLayer)
        Try
            If mapCtl Is Nothing Then
                Throw New MapInstanceNotFoundException
            End If

            Dim lstMapPorBorrar As List(Of LayerBase) = mapCtl.Layers.Where(Function(x) x.Name = mapObject.Name).ToList()
            If lstMapPorBorrar IsNot Nothing AndAlso lstMapPorBorrar.Count > 0 Then
                mapCtl.Layers.Remove(lstMapPorBorrar(0))
            End If

        Catch ex As Exception
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Works like QuitarMapa, but matches a literal name instead of an ImageLayer's name.
    ''' </summary>
    Private Sub QuitarMapaByName(mapCtl As MapControl, layerName As String)
        Try
            If mapCtl Is Nothing Then
                Throw New MapInstanceNotFoundException
            End If

            Dim lstMapPorBorrar As List(Of LayerBase) = mapCtl.Layers.Where(Function(x) x.Name = layerName).ToList()
            If lstMapPorBorrar IsNot Nothing AndAlso lstMapPorBorrar.Count > 0 Then
                mapCtl.Layers.Remove(lstMapPorBorrar(0))
            End If

        Catch ex As Exception
            Throw
        End Try
    End Sub

#End Region

End Class
