' Coordinates the thematic layers of a DevExpress MapControl. It creates one map manager per layer
' name through MapaFactory, keeps that manager in a name-keyed registry, and attaches its vector
' layer to the control through a MapControlManager. The Mostrar methods must run before the
' Colorear, AsignarTramos and Obtener lookups for the same name, because those only act on
' managers already in the registry and otherwise do nothing or return Nothing. Removal and label
' changes walk the whole registry and match on the vector layer's Name, not on the registry key.
' Push-pin layers are built separately from DataTables fetched through the shared HttpManager and
' are tracked only by their names on the control.
Imports System
Imports DevExpress.XtraMap
Imports System.Drawing

Imports System.Data

''' <summary>
''' State is held per instance. A layer shown through one MapaManager is not reached by another
''' instance's Colorear, AsignarTramos, QuitarMapas or label calls, even on the same MapControl.
''' </summary>
Public Class MapaManager

#Region " Campos "

  ''' <summary>
  ''' Registry of layer managers, keyed by the nombreCapa passed to the Mostrar methods. An entry is
  ''' added only by the first Mostrar call for that name and removed only by QuitarMapas, so the
  ''' keys are the layers this instance has created and not yet removed.
  ''' </summary>
  Private _managerInstances As New Dictionary(Of String, MapaBaseManager)
  ''' <summary>
  ''' Adds layers to the MapControl, removes them and checks whether they are present. Push-pin
  ''' layers are added directly to mapCtrl.Layers but are still removed through this object by name.
  ''' </summary>
  Private _MapControlManager As MapControlManager = New MapControlManager

  Private _tramosColor As List(Of Tuple(Of Single, Single, System.Drawing.Color))

  ''' <summary>
  ''' Shared HttpManager instance that supplies the DataTables for the push-pin layers.
  ''' </summary>
  Private _HttpManager As PELRAVEL_Base.HttpManager = PELRAVEL_Base.HttpManager.Instance

#End Region

#Region " Quitar Mapas "

  ''' <summary>
  ''' With nombreCapa empty or Nothing, every registered layer is taken off the control and the
  ''' whole registry is cleared, including entries skipped because they had no layer. With a name,
  ''' only managers whose vector layer Name equals it are removed. Matching uses the layer Name, so
  ''' pass the layer's Name even if it differs from the registry key.
  ''' </summary>
  Public Sub QuitarMapas(ByRef mapCtrl As DevExpress.XtraMap.MapControl, Optional nombreCapa As String = Nothing)

    ' Keys are collected here and removed after the loop, because a Dictionary cannot be modified
    ' while For Each is enumerating it.
    Dim keyDeleteList As New List(Of String)

    Dim itemslayer As CapaBase = Nothing
    Dim VectorItemsLayer As VectorItemsLayerBase = Nothing

    Dim mm As MapaBaseManager = Nothing

    For Each kvp As KeyValuePair(Of String, MapaBaseManager) In _managerInstances

      mm = kvp.Value

      itemslayer = mm.CapaMapa

      ' Managers with no layer, or with no vector layer below, cannot be matched by name. They
      ' stay in the registry unless nombreCapa is empty.
      If itemslayer Is Nothing Then
        Continue For
      End If

      VectorItemsLayer = itemslayer.VectorItemsLayer

      If VectorItemsLayer Is Nothing Then
        Continue For
      End If

      If (String.IsNullOrEmpty(nombreCapa)) OrElse VectorItemsLayer.Name = nombreCapa Then

        ' quitarMapa hides the layer and removes it from the control. The manager and its layer
        ' object are dropped from the registry only afterwards.
        quitarMapa(mapCtrl, mm)

        keyDeleteList.Add(kvp.Key)

      End If

    Next

    ' When no name was given, Clear removes every entry, matched or not. Otherwise only the
    ' collected keys go.
    If String.IsNullOrEmpty(nombreCapa) Then

      _managerInstances.Clear()

    Else

      For Each k As String In keyDeleteList
        _managerInstances.Remove(k)
      Next

    End If

  End Sub

#End Region

#Region " Mostrar Mapa "

  'PROVINCIA

  Public Sub MostrarMapaProvincia(ByRef mapCtrl As DevExpress.XtraMap.MapControl,
                                 nombreCapa As String,
                                 viewMode As CapaBase.ViewModeEnum,
                                 Optional colorBorder As Color = Nothing)

    ' The first call for nombreCapa creates and registers a province manager. Later calls with the
    ' same name reuse it, so a different colorBorder given then is ignored and only GestionarMapas
    ' runs again.
    If Not _managerInstances.ContainsKey(nombreCapa) Then
      ' No request, colorize model or ranges go to the factory for provinces. Colour is applied
      ' afterwards through ColorearMapaProvincia.
      Dim mm As MapaProvinciasManager = MapaFactory.ObtenerMapaManager(nombreCapa, MapaFactory.TipoMapaEnum.Provincia, viewMode, Nothing, True, Nothing, Nothing)
      ' Nothing for a Color parameter is Color.Empty, so this test means a border colour was
      ' supplied. Without one, both layouts keep whatever stroke the factory set. The same colour
      ' goes to the boundary and the colorizer layouts, so the border is the same in either view
      ' mode.
      If colorBorder <> Nothing Then
        mm.CapaMapa.BoundaryLayout.ItemStyle_Stroke = colorBorder
        mm.CapaMapa.ColorizerLayout.ItemStyle_Stroke = colorBorder
      End If
      _managerInstances.Add(nombreCapa, mm)
    End If

    ' Runs on every call, for a new or a reused manager. It re-adds the layer to the control and
    ' leaves it visible.
    GestionarMapas(mapCtrl, viewMode, nombreCapa)

  End Sub

  ''' <summary>
  ''' Only a registered province manager is coloured. An unknown name, or a name registered with
  ''' another manager type, makes TryCast return Nothing and nothing happens. When both arguments
  ''' are given, colorize is used and tramosColores is ignored.
  ''' </summary>
  Public Sub ColorearMapaProvincia(ByRef mapCtrl As DevExpress.XtraMap.MapControl,
                                   nombreCapa As String,
                                   Optional colorize As ColorizeModel = Nothing,
                                   Optional tramosColores As List(Of Tuple(Of Single, Single, System.Drawing.Color)) = Nothing)

    If _managerInstances.ContainsKey(nombreCapa) Then
      Dim mm As MapaProvinciasManager = TryCast(_managerInstances(nombreCapa), MapaProvinciasManager)
      If mm IsNot Nothing AndAlso mm.CapaMapa IsNot Nothing Then
        ' ViewMode is switched to Colorizer before either Colorear call, so it changes even when
        ' neither colorize nor tramosColores is supplied.
        mm.CapaMapa.ViewMode = CapaBase.ViewModeEnum.Colorizer
        If colorize IsNot Nothing Then

          mm.Colorear(colorize)

        ElseIf tramosColores IsNot Nothing Then

          mm.Colorear(tramosColores)

        End If

      End If
    End If

  End Sub

  'CODIGOS POSTALES

  Public Sub MostrarMapaCodigosPostales(ByRef mapCtrl As DevExpress.XtraMap.MapControl,
                                        nombreCapa As String,
                                        viewMode As CapaBase.ViewModeEnum,
                                        Optional rq As MapaCodigoPostalRequest = Nothing,
                                        Optional colorBorder As Color = Nothing,
                                        Optional colorize As ColorizeModel = Nothing,
                                        Optional tramosColores As List(Of Tuple(Of Single, Single, System.Drawing.Color)) = Nothing)

    ' rq, colorize and tramosColores take effect only when the manager is first created for this
    ' name. On later calls they are ignored, and ColorearMapaCodigosPostales or
    ' AsignarTramosMapaCodigosPostales must be used to recolour.
    If Not _managerInstances.ContainsKey(nombreCapa) Then
      Dim mm As MapaCodigosPostalesManager = MapaFactory.ObtenerMapaManager(nombreCapa, MapaFactory.TipoMapaEnum.CodigosPostales, viewMode, rq, True, colorize, tramosColores)
      ' Unlike the other Mostrar methods, a missing border colour here sets both strokes to
      ' Transparent instead of leaving the factory's stroke.
      If colorBorder = Nothing Then
        mm.CapaMapa.BoundaryLayout.ItemStyle_Stroke = Color.Transparent
        mm.CapaMapa.ColorizerLayout.ItemStyle_Stroke = Color.Transparent
      Else
        mm.CapaMapa.BoundaryLayout.ItemStyle_Stroke = colorBorder
        mm.CapaMapa.ColorizerLayout.ItemStyle_Stroke = colorBorder
      End If
      _managerInstances.Add(nombreCapa, mm)
    End If

    GestionarMapas(mapCtrl, viewMode, nombreCapa)

  End Sub

  ''' <summary>
  ''' Same rules as ColorearMapaProvincia, for a postal-code manager, written with early exits. The
  ''' Catch only rethrows, so an exception from Colorear reaches the caller with its original stack.
  ''' </summary>
  Public Sub ColorearMapaCodigosPostales(ByRef mapCtrl As DevExpress.XtraMap.MapControl,
                                         nombreCapa As String,
                                         Optional colorize As ColorizeModel = Nothing,
                                         Optional tramosColores As List(Of Tuple(Of Single, Single, System.Drawing.Color)) = Nothing)

    Try


      If Not _managerInstances.ContainsKey(nombreCapa) Then Exit Sub
      Dim mm As MapaCodigosPostalesManager = TryCast(_managerInstances(nombreCapa), MapaCodigosPostalesManager)

      If mm Is Nothing Then Exit Sub
      If mm.CapaMapa Is Nothing Then Exit Sub

      ' Set before the colouring branch, so the mode changes even if both optional arguments are
      ' Nothing.
      mm.CapaMapa.ViewMode = CapaBase.ViewModeEnum.Colorizer

      If colorize IsNot Nothing Then

        mm.Colorear(colorize)

      ElseIf tramosColores IsNot Nothing Then

        mm.Colorear(tramosColores)

      End If

    Catch ex As Exception
      Throw
    End Try

  End Sub

  ''' <summary>
  ''' Applies range colours only when the list is given and the manager has a vector layer. A
  ''' Nothing list returns before any lookup, so ViewMode stays as it was. Unlike the Colorear
  ''' methods, this also requires VectorItemsLayer to exist before touching ViewMode.
  ''' </summary>
  Public Sub AsignarTramosMapaCodigosPostales(ByRef mapCtrl As DevExpress.XtraMap.MapControl,
                                         nombreCapa As String,
                                         tramosColores As List(Of Tuple(Of Single, Single, System.Drawing.Color)))

    If tramosColores IsNot Nothing Then
      If Not _managerInstances.ContainsKey(nombreCapa) Then Exit Sub
      Dim mm As MapaCodigosPostalesManager = TryCast(_managerInstances(nombreCapa), MapaCodigosPostalesManager)

      If mm Is Nothing Then Exit Sub
      If mm.CapaMapa Is Nothing Then Exit Sub
      If mm.CapaMapa.VectorItemsLayer Is Nothing Then Exit Sub

      ' Colorizer mode is forced before the ranges are applied. The ranges are passed unchanged to
      ' the manager's Colorear overload.
      mm.CapaMapa.ViewMode = CapaBase.ViewModeEnum.Colorizer

      mm.Colorear(tramosColores)

    End If

  End Sub

  'MUNICIPIOS

  Public Sub MostrarMapaMunicipios(ByRef mapCtrl As DevExpress.XtraMap.MapControl,
                                   nombreCapa As String,
                                   viewMode As CapaBase.ViewModeEnum,
                                   Optional colorBorder As Color = Nothing)

    ' Same create-once pattern as the province map, with a municipality manager and no request. A
    ' border colour passed on a later call for the same name has no effect.
    If Not _managerInstances.ContainsKey(nombreCapa) Then
      Dim mm As MapaMunicipiosManager = MapaFactory.ObtenerMapaManager(nombreCapa, MapaFactory.TipoMapaEnum.Municipio, viewMode, Nothing, True, Nothing, Nothing)
      If colorBorder <> Nothing Then
        mm.CapaMapa.BoundaryLayout.ItemStyle_Stroke = colorBorder
        mm.CapaMapa.ColorizerLayout.ItemStyle_Stroke = colorBorder
      End If
      _managerInstances.Add(nombreCapa, mm)
    End If

    GestionarMapas(mapCtrl, viewMode, nombreCapa)

  End Sub

  ''' <summary>
  ''' Same rules as ColorearMapaProvincia, for a municipality manager. An unknown name or another
  ''' manager type does nothing, and colorize takes precedence over tramosColores.
  ''' </summary>
  Public Sub ColorearMapaMunicipios(ByRef mapCtrl As DevExpress.XtraMap.MapControl,
                                    nombreCapa As String,
                                    Optional colorize As ColorizeModel = Nothing,
                                    Optional tramosColores As List(Of Tuple(Of Single, Single, System.Drawing.Color)) = Nothing)

    If _managerInstances.ContainsKey(nombreCapa) Then
      Dim mm As MapaMunicipiosManager = TryCast(_managerInstances(nombreCapa), MapaMunicipiosManager)
      If mm IsNot Nothing AndAlso mm.CapaMapa IsNot Nothing Then
        mm.CapaMapa.ViewMode = CapaBase.ViewModeEnum.Colorizer
        If colorize IsNot Nothing Then

          mm.Colorear(colorize)

        ElseIf tramosColores IsNot Nothing Then

          mm.Colorear(tramosColores)

        End If

      End If
    End If

  End Sub

  'CONCESIONES

  Public Sub MostrarMapaConcesiones(ByRef mapCtrl As DevExpress.XtraMap.MapControl,
                                        nombreCapa As String,
                                                                 rq As MapaConcesionRequest,
                                        Optional colorBorder As Color = Nothing,
                                        Optional colorize As ColorizeModel = Nothing,
                                        Optional tramosColores As List(Of Tuple(Of Single, Single, System.Drawing.Color)) = Nothing, Optional viewMode As CapaBase.ViewModeEnum = CapaBase.ViewModeEnum.Colorizer)


    ' Here the request is required and viewMode is optional, defaulting to Colorizer. The Catch is
    ' empty, so a failure in the factory, in setting strokes or in GestionarMapas ends the call
    ' without an exception reaching the caller. If the failure comes before Add, the name is not
    ' registered.
    Try

      If Not _managerInstances.ContainsKey(nombreCapa) Then
        ' rq, colorize and tramosColores are used only at creation. The fifth factory argument is
        ' True here, as for provinces, municipalities and postal codes.
        Dim mm As MapaConcesionesManager = MapaFactory.ObtenerMapaManager(nombreCapa, MapaFactory.TipoMapaEnum.Concesiones, viewMode, rq, True, colorize, tramosColores)

        If colorBorder <> Nothing Then
          mm.CapaMapa.BoundaryLayout.ItemStyle_Stroke = colorBorder
          mm.CapaMapa.ColorizerLayout.ItemStyle_Stroke = colorBorder
        End If
        _managerInstances.Add(nombreCapa, mm)
      End If

      GestionarMapas(mapCtrl, viewMode, nombreCapa)

    Catch ex As Exception
    End Try

  End Sub

  ''' <summary>
  ''' Same guards as AsignarTramosMapaCodigosPostales, applied to a concession manager. A name
  ''' registered with another manager type is ignored.
  ''' </summary>
  Public Sub AsignarTramosMapaConcesiones(ByRef mapCtrl As DevExpress.XtraMap.MapControl,
                                         nombreCapa As String,
                                         tramosColores As List(Of Tuple(Of Single, Single, System.Drawing.Color)))

    If tramosColores IsNot Nothing Then
      If Not _managerInstances.ContainsKey(nombreCapa) Then Exit Sub
      Dim mm As MapaConcesionesManager = TryCast(_managerInstances(nombreCapa), MapaConcesionesManager)

      If mm Is Nothing Then Exit Sub
      If mm.CapaMapa Is Nothing Then Exit Sub
      If mm.CapaMapa.VectorItemsLayer Is Nothing Then Exit Sub

      mm.CapaMapa.ViewMode = CapaBase.ViewModeEnum.Colorizer

      mm.Colorear(tramosColores)

    End If

  End Sub

  'PUNTOS DE VENTA

  Public Sub MostrarMapaPuntosDeVenta(ByRef mapCtrl As DevExpress.XtraMap.MapControl,
                                       nombreCapa As String,
                                       rq As MapaPuntosDeVentaRequest,
                                       Optional colorBorder As Color = Nothing,
                                       Optional colorize As ColorizeModel = Nothing,
                                       Optional tramosColores As List(Of Tuple(Of Single, Single, System.Drawing.Color)) = Nothing, Optional viewMode As CapaBase.ViewModeEnum = CapaBase.ViewModeEnum.Colorizer)

    ' Same pattern as concessions but without a Try, so errors reach the caller. The factory
    ' receives False as its fifth argument, where provinces, postal codes, municipalities and
    ' concessions pass True.
    If Not _managerInstances.ContainsKey(nombreCapa) Then
      Dim mm As MapaPuntosDeVentaManager = MapaFactory.ObtenerMapaManager(nombreCapa, MapaFactory.TipoMapaEnum.PuntosDeVenta, viewMode, rq, False, colorize, tramosColores)
      If colorBorder <> Nothing Then
        mm.CapaMapa.BoundaryLayout.ItemStyle_Stroke = colorBorder
        mm.CapaMapa.ColorizerLayout.ItemStyle_Stroke = colorBorder
      End If
      _managerInstances.Add(nombreCapa, mm)
    End If

    GestionarMapas(mapCtrl, viewMode, nombreCapa)

  End Sub

  ''' <summary>
  ''' Same guards as the other AsignarTramos methods, for a points-of-sale manager: the list, the
  ''' registry entry, its type and its vector layer must all be present.
  ''' </summary>
  Public Sub AsignarTramosMapaPuntosDeVenta(ByRef mapCtrl As DevExpress.XtraMap.MapControl,
                                        nombreCapa As String,
                                        tramosColores As List(Of Tuple(Of Single, Single, System.Drawing.Color)))

    If tramosColores IsNot Nothing Then
      If Not _managerInstances.ContainsKey(nombreCapa) Then Exit Sub
      Dim mm As MapaPuntosDeVentaManager = TryCast(_managerInstances(nombreCapa), MapaPuntosDeVentaManager)

      If mm Is Nothing Then Exit Sub
      If mm.CapaMapa Is Nothing Then Exit Sub
      If mm.CapaMapa.VectorItemsLayer Is Nothing Then Exit Sub

      mm.CapaMapa.ViewMode = CapaBase.ViewModeEnum.Colorizer

      mm.Colorear(tramosColores)

    End If

  End Sub
  'REGIONES

  Public Sub MostrarMapaRegiones(ByRef mapCtrl As DevExpress.XtraMap.MapControl,
                                       nombreCapa As String,
                                       rq As MapaRegionRequest,
                                       Optional colorBorder As Color = Nothing,
                                       Optional colorize As ColorizeModel = Nothing,
                                       Optional tramosColores As List(Of Tuple(Of Single, Single, System.Drawing.Color)) = Nothing, Optional viewMode As CapaBase.ViewModeEnum = CapaBase.ViewModeEnum.Colorizer)


    ' Create-once registration for a region manager. The request and colouring inputs only matter
    ' on the first call for nombreCapa, and a later call only re-adds and shows the existing
    ' layer.
    If Not _managerInstances.ContainsKey(nombreCapa) Then
      Dim mm As MapaRegionesManager = MapaFactory.ObtenerMapaManager(nombreCapa, MapaFactory.TipoMapaEnum.Regiones, viewMode, rq, False, colorize, tramosColores)
      If colorBorder <> Nothing Then
        mm.CapaMapa.BoundaryLayout.ItemStyle_Stroke = colorBorder
        mm.CapaMapa.ColorizerLayout.ItemStyle_Stroke = colorBorder
      End If
      _managerInstances.Add(nombreCapa, mm)
    End If

    GestionarMapas(mapCtrl, viewMode, nombreCapa)


  End Sub

  ''' <summary>
  ''' Applies ranges to a registered region manager that has a vector layer. Otherwise it returns
  ''' without changing anything.
  ''' </summary>
  Public Sub AsignarTramosMapaRegiones(ByRef mapCtrl As DevExpress.XtraMap.MapControl,
                                       nombreCapa As String,
                                       tramosColores As List(Of Tuple(Of Single, Single, System.Drawing.Color)))

    If tramosColores IsNot Nothing Then
      If Not _managerInstances.ContainsKey(nombreCapa) Then Exit Sub
      Dim mm As MapaRegionesManager = TryCast(_managerInstances(nombreCapa), MapaRegionesManager)

      If mm Is Nothing Then Exit Sub
      If mm.CapaMapa Is Nothing Then Exit Sub
      If mm.CapaMapa.VectorItemsLayer Is Nothing Then Exit Sub

      mm.CapaMapa.ViewMode = CapaBase.ViewModeEnum.Colorizer

      mm.Colorear(tramosColores)

    End If

  End Sub

  'ZONAS
  Public Sub MostrarMapaZonas(ByRef mapCtrl As DevExpress.XtraMap.MapControl,
                                       nombreCapa As String,
                                              rq As MapaZonaRequest,
                                       Optional colorBorder As Color = Nothing,
                                       Optional colorize As ColorizeModel = Nothing,
                                       Optional tramosColores As List(Of Tuple(Of Single, Single, System.Drawing.Color)) = Nothing, Optional viewMode As CapaBase.ViewModeEnum = CapaBase.ViewModeEnum.Colorizer)


    ' Create-once registration for a zone manager, with the same border rule as the other maps:
    ' Color.Empty keeps the factory stroke.
    If Not _managerInstances.ContainsKey(nombreCapa) Then
      Dim mm As MapaZonasManager = MapaFactory.ObtenerMapaManager(nombreCapa, MapaFactory.TipoMapaEnum.Zonas, viewMode, rq, False, colorize, tramosColores)
      If colorBorder <> Nothing Then
        mm.CapaMapa.BoundaryLayout.ItemStyle_Stroke = colorBorder
        mm.CapaMapa.ColorizerLayout.ItemStyle_Stroke = colorBorder
      End If
      _managerInstances.Add(nombreCapa, mm)
    End If

    GestionarMapas(mapCtrl, viewMode, nombreCapa)


  End Sub

  ''' <summary>
  ''' Applies ranges to a registered zone manager. It exits silently when the list, the entry, the
  ''' type or the vector layer is missing.
  ''' </summary>
  Public Sub AsignarTramosMapaZonas(ByRef mapCtrl As DevExpress.XtraMap.MapControl,
                                       nombreCapa As String,
                                       tramosColores As List(Of Tuple(Of Single, Single, System.Drawing.Color)))

    If tramosColores IsNot Nothing Then
      If Not _managerInstances.ContainsKey(nombreCapa) Then Exit Sub
      Dim mm As MapaZonasManager = TryCast(_managerInstances(nombreCapa), MapaZonasManager)

      If mm Is Nothing Then Exit Sub
      If mm.CapaMapa Is Nothing Then Exit Sub
      If mm.CapaMapa.VectorItemsLayer Is Nothing Then Exit Sub

      mm.CapaMapa.ViewMode = CapaBase.ViewModeEnum.Colorizer

      mm.Colorear(tramosColores)

    End If

  End Sub


  'AREAS MANAGER


  Public Sub MostrarMapaAreasManager(ByRef mapCtrl As DevExpress.XtraMap.MapControl,
                                       nombreCapa As String,
                                       rq As MapaAreaManagerRequest,
                                       Optional colorBorder As Color = Nothing,
                                       Optional colorize As ColorizeModel = Nothing,
                                        Optional tramosColores As List(Of Tuple(Of Single, Single, System.Drawing.Color)) = Nothing, Optional viewMode As CapaBase.ViewModeEnum = CapaBase.ViewModeEnum.Colorizer)


    ' Create-once registration for an areas manager layer. As with regions and zones, the fifth
    ' factory argument is False.
    If Not _managerInstances.ContainsKey(nombreCapa) Then
      Dim mm As MapaAreasManagerManager = MapaFactory.ObtenerMapaManager(nombreCapa, MapaFactory.TipoMapaEnum.AreasManager, viewMode, rq, False, colorize, tramosColores)
      If colorBorder <> Nothing Then
        mm.CapaMapa.BoundaryLayout.ItemStyle_Stroke = colorBorder
        mm.CapaMapa.ColorizerLayout.ItemStyle_Stroke = colorBorder
      End If
      _managerInstances.Add(nombreCapa, mm)
    End If

    GestionarMapas(mapCtrl, viewMode, nombreCapa)


  End Sub

  ''' <summary>
  ''' Applies ranges to a registered areas manager. It exits silently when the list, the entry, the
  ''' type or the vector layer is missing.
  ''' </summary>
  Public Sub AsignarTramosMapaAreasManager(ByRef mapCtrl As DevExpress.XtraMap.MapControl,
                                      nombreCapa As String,
                                      tramosColores As List(Of Tuple(Of Single, Single, System.Drawing.Color)))

    If tramosColores IsNot Nothing Then
      If Not _managerInstances.ContainsKey(nombreCapa) Then Exit Sub
      Dim mm As MapaAreasManagerManager = TryCast(_managerInstances(nombreCapa), MapaAreasManagerManager)

      If mm Is Nothing Then Exit Sub
      If mm.CapaMapa Is Nothing Then Exit Sub
      If mm.CapaMapa.VectorItemsLayer Is Nothing Then Exit Sub

      mm.CapaMapa.ViewMode = CapaBase.ViewModeEnum.Colorizer

      mm.Colorear(tramosColores)

    End If

  End Sub



#End Region

#Region " Gestionar Mapas "

  ''' <summary>
  ''' Puts a registered manager's vector layer on the control. The layer is hidden, handed to
  ''' AñadirCapa, refreshed and then made visible, so it ends visible whatever its earlier state. If
  ''' AñadirCapa or Refresh throws, the layer stays hidden and both Catch blocks rethrow the
  ''' exception unchanged. A name that is not in the registry does nothing.
  ''' </summary>
  Private Sub GestionarMapas(ByRef mapCtrl As DevExpress.XtraMap.MapControl, modoNuevaCapa As CapaBase.ViewModeEnum, nombreNuevaCapa As String)

    If _managerInstances.ContainsKey(nombreNuevaCapa) Then

      Try

        ' No null check is made here. A manager without CapaMapa or VectorItemsLayer raises a
        ' NullReferenceException on the next lines, and that exception reaches the caller.
        Dim MiCapaMapa As CapaBase = _managerInstances(nombreNuevaCapa).CapaMapa

        Try

          'En teoria AÑADIR y QUITAR ambos manejan las capas para disminuir la carga de capas visibles en el
          'Map Control. Esto no funciona. MapControl maneja siempre 1 capa activa.
          'Cuando el mapcontrol tiene varias capas activas, se comporta de forma totalmente diferente

          MiCapaMapa.VectorItemsLayer.Visible = False

          _MapControlManager.AñadirCapa(mapCtrl, MiCapaMapa.VectorItemsLayer)
          MiCapaMapa.Refresh()

          MiCapaMapa.VectorItemsLayer.Visible = True

        Catch ex As Exception
          Throw
        End Try


      Catch ex As Exception
        Throw

      End Try

    End If

  End Sub

  ''' <summary>
  ''' Returns quietly when the manager, its layer or its vector layer is missing. The layer is
  ''' hidden first and then removed by its Name, so QuitarCapa acts on whatever layer the control
  ''' holds under that name.
  ''' </summary>
  Private Sub quitarMapa(ByRef mapCtrl As DevExpress.XtraMap.MapControl, _mapaManager As MapaBaseManager)

    Try

      If _mapaManager Is Nothing Then Exit Sub
      If _mapaManager.CapaMapa Is Nothing Then Exit Sub
      If _mapaManager.CapaMapa.VectorItemsLayer Is Nothing Then Exit Sub

      _mapaManager.CapaMapa.VectorItemsLayer.Visible = False

      _MapControlManager.QuitarCapa(mapCtrl, _mapaManager.CapaMapa.VectorItemsLayer.Name)

    Catch ex As Exception
      Throw
    End Try

  End Sub

#End Region


#Region "Mostrar/Ocultar Labels"


  ''' <summary>
  ''' An empty nombreCapa applies to every registered layer. visibilidad sets the title visibility
  ''' of both the boundary and the colorizer layouts.
  ''' </summary>
  Public Sub MostrarLabels(Optional nombreCapa As String = "", Optional visibilidad As VisibilityMode = VisibilityMode.Auto)
    mostrarOcultarLabels(True, nombreCapa, visibilidad)
  End Sub

  ''' <summary>
  ''' Hides titles on every registered layer when nombreCapa is empty, otherwise only on layers
  ''' whose vector layer Name matches.
  ''' </summary>
  Public Sub OcultarLabels(Optional nombreCapa As String = "")
    mostrarOcultarLabels(False, nombreCapa)
  End Sub

  ''' <summary>
  ''' Walks the registry rather than the control, so layers not created through the Mostrar methods,
  ''' such as push-pin layers, are never touched. Showing also copies the vector layer's
  ''' highlighting, selection, fill, stroke, stroke width and selected fill into BoundaryLayout.
  ''' Hiding changes only title visibility. Each matched layer is refreshed once.
  ''' </summary>
  Private Sub mostrarOcultarLabels(mostrar As Boolean, Optional nombreCapa As String = "", Optional visibilidad As VisibilityMode = VisibilityMode.Auto)

    Dim itemslayer As CapaBase = Nothing
    Dim VectorItemsLayer As VectorItemsLayerBase = Nothing

    For Each kvp As KeyValuePair(Of String, MapaBaseManager) In _managerInstances

      ' This check and the one on itemslayer below test the same value. Either way, a manager
      ' without a layer is skipped.
      If kvp.Value.CapaMapa Is Nothing Then Continue For

      itemslayer = kvp.Value.CapaMapa

      If itemslayer Is Nothing Then
        Continue For
      End If

      VectorItemsLayer = itemslayer.VectorItemsLayer

      If VectorItemsLayer Is Nothing Then
        Continue For
      End If

      If (String.IsNullOrEmpty(nombreCapa)) OrElse VectorItemsLayer.Name = nombreCapa Then
        If mostrar Then
          itemslayer.BoundaryLayout.ShapeTitlesVisibility = visibilidad 'False mostrar Labels
          itemslayer.ColorizerLayout.ShapeTitlesVisibility = visibilidad 'False mostrar Labels

          ' The style copy runs only when showing. Style changes made on the vector layer while
          ' labels are hidden reach BoundaryLayout on the next MostrarLabels call.
          itemslayer.BoundaryLayout.EnableHighlighting = itemslayer.VectorItemsLayer.EnableHighlighting
          itemslayer.BoundaryLayout.EnableSelection = itemslayer.VectorItemsLayer.EnableSelection
          itemslayer.BoundaryLayout.ItemStyle_Fill = itemslayer.VectorItemsLayer.ItemStyle.Fill
          itemslayer.BoundaryLayout.ItemStyle_Stroke = itemslayer.VectorItemsLayer.ItemStyle.Stroke
          itemslayer.BoundaryLayout.ItemStyle_StrokeWidth = itemslayer.VectorItemsLayer.ItemStyle.StrokeWidth
          itemslayer.BoundaryLayout.SelectedItemStyle_Fill = itemslayer.VectorItemsLayer.SelectedItemStyle.Fill


        Else

          itemslayer.BoundaryLayout.ShapeTitlesVisibility = VisibilityMode.Hidden 'True Ocultar Labels
          itemslayer.ColorizerLayout.ShapeTitlesVisibility = VisibilityMode.Hidden 'True OcultarLabels

        End If

        ' Runs after either branch, so the new title visibility is applied to the drawn layer.
        itemslayer.Refresh()

      End If

    Next

  End Sub

#End Region

#Region " Obtener Datos Mapa "

  ''' <summary>
  ''' Reads the Valor attribute of each item on the named layer into a one-column table, datos. For
  ''' example, items with Valor 3, DBNull and 7.5 give two rows, 3 and 7.5. The layer is looked up
  ''' on the control, not in the registry, so any vector layer with that name works. The result is
  ''' Nothing when the layer is absent, is not a vector layer, has no Data, or when any exception is
  ''' raised while reading; a partly filled table is never returned.
  ''' </summary>
  Public Function ObtenerValores(mapCtrl As DevExpress.XtraMap.MapControl, nombreCapa As String) As DataTable

    Try

      Dim valores As DataTable = Nothing

      ' HayCapa is checked first, so Layers is indexed by name only when the control has that
      ' name.
      If Not _MapControlManager.HayCapa(mapCtrl, nombreCapa) Then Return valores

      Dim vectorLayer As VectorItemsLayerBase = TryCast(mapCtrl.Layers.Item(nombreCapa), VectorItemsLayerBase)
      If vectorLayer Is Nothing OrElse vectorLayer.Data Is Nothing Then Return valores

      valores = New DataTable
      ' The column is typed Double, so each Valor is converted on assignment. A value that cannot
      ' be converted throws, and the method returns Nothing.
      valores.Columns.Add("datos", System.Type.GetType("System.Double"))

      Try

        ' SQL geometry storage is read by index through its Items. Any other data source is
        ' enumerated as MapPath items, and an item of another type throws, which also yields
        ' Nothing.
        If TypeOf TryCast(mapCtrl.Layers.Item(nombreCapa), VectorItemsLayerBase).Data Is SqlGeometryItemStorage Then
          Dim dt As SqlGeometryItemStorage = CType(TryCast(mapCtrl.Layers.Item(nombreCapa), VectorItemsLayerBase).Data, SqlGeometryItemStorage)
          For i As Integer = 0 To dt.Items.Count - 1
            ' Nothing and DBNull are both skipped, as in the other branch.
            If Not dt.Items(i).Attributes.Item("Valor").Value Is Nothing AndAlso Not dt.Items(i).Attributes.Item("Valor").Value.Equals(DBNull.Value) Then
              Dim r As DataRow = valores.NewRow
              r.Item("datos") = dt.Items(i).Attributes.Item("Valor").Value
              valores.Rows.Add(r)
            End If
          Next
        Else
          For Each objeto As MapPath In TryCast(mapCtrl.Layers.Item(nombreCapa), VectorItemsLayerBase).Data.Items
            If Not objeto.Attributes.Item("Valor").Value Is Nothing AndAlso Not objeto.Attributes.Item("Valor").Value.Equals(DBNull.Value) Then
              Dim r As DataRow = valores.NewRow
              r.Item("datos") = objeto.Attributes.Item("Valor").Value
              valores.Rows.Add(r)
            End If
          Next
        End If
      Catch ex As Exception
        ' Any failure while filling discards the rows added so far and returns Nothing instead of
        ' the partial table.
        Return Nothing
      End Try

      Return valores

    Catch ex As Exception
      Return Nothing
    End Try

  End Function

  ''' <param name="nombreCapa">Nombre del mapa que contiene la info</param>
  ''' <param name="tablaDato">Tabla con los datos asociados que queremos dibujar en el mapa</param>
  ''' <param name="claveDato">Clave identificativa</param>
  Public Function ObtenerDatosSinProvincia(nombreCapa As String,
                                          tablaDato As DataTable,
                                          claveDato As String) As List(Of String)    'validación de los datos para verificar si faltan territorios en el mapa
    ' ListaClave is declared without a type, so it is an Object holding Nothing, and each early
    ' exit returns Nothing rather than an empty list. A result needs a registered province manager
    ' with a vector layer. The comparison itself is done by ObtenerDatosSinTerritorio against that
    ' layer.
    Dim ListaClave = Nothing
    If Not _managerInstances.ContainsKey(nombreCapa) Then
      Return ListaClave
    End If
    Dim mm As MapaProvinciasManager
    mm = TryCast(_managerInstances(nombreCapa), MapaProvinciasManager)
    If mm Is Nothing OrElse mm.CapaMapa Is Nothing OrElse mm.CapaMapa.VectorItemsLayer Is Nothing Then
      Return ListaClave
    End If
    Return mm.ObtenerDatosSinTerritorio(mm.CapaMapa.VectorItemsLayer, tablaDato, claveDato)
  End Function

  ''' <param name="nombreCapa">Nombre del mapa que contiene la info</param>
  ''' <param name="tablaDato">Tabla con los datos asociados que queremos dibujar en el mapa</param>
  ''' <param name="claveDato">Clave identificativa</param>
  Public Function ObtenerProvinciasSinDato(nombreCapa As String,
                                          tablaDato As DataTable,
                                          claveDato As String) As List(Of String)
    ' Same guards and Nothing results as ObtenerDatosSinProvincia, but it delegates to
    ' ObtenerTerritoriosSinDato on the same layer.
    Dim ListaClave = Nothing
    If Not _managerInstances.ContainsKey(nombreCapa) Then
      Return ListaClave
    End If
    Dim mm As MapaProvinciasManager
    mm = TryCast(_managerInstances(nombreCapa), MapaProvinciasManager)
    If mm Is Nothing OrElse mm.CapaMapa Is Nothing OrElse mm.CapaMapa.VectorItemsLayer Is Nothing Then
      Return ListaClave
    End If
    Return mm.ObtenerTerritoriosSinDato(mm.CapaMapa.VectorItemsLayer, tablaDato, claveDato)
  End Function

  ''' <param name="nombreCapa">Nombre del mapa que contiene la info</param>
  ''' <param name="tablaDato">Tabla con los datos asociados que queremos dibujar en el mapa</param>
  ''' <param name="claveDato">Clave identificativa</param>
  Public Function ObtenerDatosSinMunicipios(nombreCapa As String,
                                          tablaDato As DataTable,
                                          claveDato As String) As List(Of String)    'validación de los datos para verificar si faltan territorios en el mapa
    ' Same pattern for a municipality manager: Nothing unless the name is registered with that
    ' type and has a vector layer, then ObtenerDatosSinTerritorio.
    Dim ListaClave = Nothing
    If Not _managerInstances.ContainsKey(nombreCapa) Then
      Return ListaClave
    End If
    Dim mm As MapaMunicipiosManager
    mm = TryCast(_managerInstances(nombreCapa), MapaMunicipiosManager)
    If mm Is Nothing OrElse mm.CapaMapa Is Nothing OrElse mm.CapaMapa.VectorItemsLayer Is Nothing Then
      Return ListaClave
    End If
    Return mm.ObtenerDatosSinTerritorio(mm.CapaMapa.VectorItemsLayer, tablaDato, claveDato)
  End Function

  ''' <param name="nombreCapa">Nombre del mapa que contiene la info</param>
  ''' <param name="tablaDato">Tabla con los datos asociados que queremos dibujar en el mapa</param>
  ''' <param name="claveDato">Clave identificativa</param>
  Public Function ObtenerMunicipiosSinDato(nombreCapa As String,
                                          tablaDato As DataTable,
                                          claveDato As String) As List(Of String)
    ' Municipality counterpart of ObtenerProvinciasSinDato, delegating to
    ' ObtenerTerritoriosSinDato after the same checks.
    Dim ListaClave = Nothing
    If Not _managerInstances.ContainsKey(nombreCapa) Then
      Return ListaClave
    End If
    Dim mm As MapaMunicipiosManager
    mm = TryCast(_managerInstances(nombreCapa), MapaMunicipiosManager)
    If mm Is Nothing OrElse mm.CapaMapa Is Nothing OrElse mm.CapaMapa.VectorItemsLayer Is Nothing Then
      Return ListaClave
    End If
    Return mm.ObtenerTerritoriosSinDato(mm.CapaMapa.VectorItemsLayer, tablaDato, claveDato)
  End Function


  ''' <param name="nombreCapa">Nombre del mapa que contiene la info</param>
  ''' <param name="tablaDato">Tabla con los datos asociados que queremos dibujar en el mapa</param>
  ''' <param name="claveDato">Clave identificativa</param>
  Public Function ObtenerDatosSinCodigoPostal(nombreCapa As String,
                                          tablaDato As DataTable,
                                          claveDato As String) As List(Of String)    'validación de los datos para verificar si faltan territorios en el mapa
    ' Postal-code version: the registered manager must be a MapaCodigosPostalesManager with a
    ' vector layer, or Nothing is returned.
    Dim ListaClave = Nothing
    If Not _managerInstances.ContainsKey(nombreCapa) Then
      Return ListaClave
    End If
    Dim mm As MapaCodigosPostalesManager
    mm = TryCast(_managerInstances(nombreCapa), MapaCodigosPostalesManager)
    If mm Is Nothing OrElse mm.CapaMapa Is Nothing OrElse mm.CapaMapa.VectorItemsLayer Is Nothing Then
      Return ListaClave
    End If
    Return mm.ObtenerDatosSinTerritorio(mm.CapaMapa.VectorItemsLayer, tablaDato, claveDato)
  End Function

  ''' <param name="nombreCapa">Nombre del mapa que contiene la info</param>
  ''' <param name="tablaDato">Tabla con los datos asociados que queremos dibujar en el mapa</param>
  ''' <param name="claveDato">Clave identificativa</param>
  Public Function ObtenerCodigosPostalesSinDato(nombreCapa As String,
                                          tablaDato As DataTable,
                                          claveDato As String) As List(Of String)
    ' Postal-code version of the territories-without-data check, returning Nothing for an unknown
    ' name, another manager type or a missing layer.
    Dim ListaClave = Nothing
    If Not _managerInstances.ContainsKey(nombreCapa) Then
      Return ListaClave
    End If
    Dim mm As MapaCodigosPostalesManager
    mm = TryCast(_managerInstances(nombreCapa), MapaCodigosPostalesManager)
    If mm Is Nothing OrElse mm.CapaMapa Is Nothing OrElse mm.CapaMapa.VectorItemsLayer Is Nothing Then
      Return ListaClave
    End If
    Return mm.ObtenerTerritoriosSinDato(mm.CapaMapa.VectorItemsLayer, tablaDato, claveDato)
  End Function


  ''' <param name="nombreCapa">Nombre del mapa que contiene la info</param>
  ''' <param name="tablaDato">Tabla con los datos asociados que queremos dibujar en el mapa</param>
  ''' <param name="claveDato">Clave identificativa</param>
  Public Function ObtenerDatosSinConcesion(nombreCapa As String,
                                          tablaDato As DataTable,
                                          claveDato As String) As List(Of String)    'validación de los datos para verificar si faltan territorios en el mapa
    ' Concession version: requires a registered MapaConcesionesManager with a vector layer, then
    ' delegates to ObtenerDatosSinTerritorio.
    Dim ListaClave = Nothing
    If Not _managerInstances.ContainsKey(nombreCapa) Then
      Return ListaClave
    End If
    Dim mm As MapaConcesionesManager
    mm = TryCast(_managerInstances(nombreCapa), MapaConcesionesManager)
    If mm Is Nothing OrElse mm.CapaMapa Is Nothing OrElse mm.CapaMapa.VectorItemsLayer Is Nothing Then
      Return ListaClave
    End If
    Return mm.ObtenerDatosSinTerritorio(mm.CapaMapa.VectorItemsLayer, tablaDato, claveDato)
  End Function


  ''' <param name="nombreCapa">Nombre del mapa que contiene la info</param>
  ''' <param name="tablaDato">Tabla con los datos asociados que queremos dibujar en el mapa</param>
  ''' <param name="claveDato">Clave identificativa</param>
  Public Function ObtenerConcesionesSinDato(nombreCapa As String,
                                          tablaDato As DataTable,
                                          claveDato As String) As List(Of String)
    ' Concession version of the territories-without-data check, with the same Nothing results on
    ' failed guards.
    Dim ListaClave = Nothing
    If Not _managerInstances.ContainsKey(nombreCapa) Then
      Return ListaClave
    End If
    Dim mm As MapaConcesionesManager
    mm = TryCast(_managerInstances(nombreCapa), MapaConcesionesManager)
    If mm Is Nothing OrElse mm.CapaMapa Is Nothing OrElse mm.CapaMapa.VectorItemsLayer Is Nothing Then
      Return ListaClave
    End If
    Return mm.ObtenerTerritoriosSinDato(mm.CapaMapa.VectorItemsLayer, tablaDato, claveDato)
  End Function


  ''' <param name="nombreCapa">Nombre del mapa que contiene la info</param>
  ''' <param name="tablaDato">Tabla con los datos asociados que queremos dibujar en el mapa</param>
  ''' <param name="claveDato">Clave identificativa</param>
  Public Function ObtenerDatosSinPuntoDeVenta(nombreCapa As String,
                                          tablaDato As DataTable,
                                          claveDato As String) As List(Of String)    'validación de los datos para verificar si faltan territorios en el mapa
    ' Points-of-sale version: the manager must be a MapaPuntosDeVentaManager with a vector layer.
    ' The check itself is in ObtenerDatosSinTerritorio.
    Dim ListaClave = Nothing
    If Not _managerInstances.ContainsKey(nombreCapa) Then
      Return ListaClave
    End If
    Dim mm As MapaPuntosDeVentaManager
    mm = TryCast(_managerInstances(nombreCapa), MapaPuntosDeVentaManager)
    If mm Is Nothing OrElse mm.CapaMapa Is Nothing OrElse mm.CapaMapa.VectorItemsLayer Is Nothing Then
      Return ListaClave
    End If
    Return mm.ObtenerDatosSinTerritorio(mm.CapaMapa.VectorItemsLayer, tablaDato, claveDato)
  End Function

  ''' <param name="nombreCapa">Nombre del mapa que contiene la info</param>
  ''' <param name="tablaDato">Tabla con los datos asociados que queremos dibujar en el mapa</param>
  ''' <param name="claveDato">Clave identificativa</param>
  Public Function ObtenerPuntosDeVentaSinDato(nombreCapa As String,
                                          tablaDato As DataTable,
                                          claveDato As String) As List(Of String)
    ' Points-of-sale version delegating to ObtenerTerritoriosSinDato after the same registry and
    ' layer checks.
    Dim ListaClave = Nothing
    If Not _managerInstances.ContainsKey(nombreCapa) Then
      Return ListaClave
    End If
    Dim mm As MapaPuntosDeVentaManager
    mm = TryCast(_managerInstances(nombreCapa), MapaPuntosDeVentaManager)
    If mm Is Nothing OrElse mm.CapaMapa Is Nothing OrElse mm.CapaMapa.VectorItemsLayer Is Nothing Then
      Return ListaClave
    End If
    Return mm.ObtenerTerritoriosSinDato(mm.CapaMapa.VectorItemsLayer, tablaDato, claveDato)
  End Function


  ''' <param name="nombreCapa">Nombre del mapa que contiene la info</param>
  ''' <param name="tablaDato">Tabla con los datos asociados que queremos dibujar en el mapa</param>
  ''' <param name="claveDato">Clave identificativa</param>
  Public Function ObtenerDatosSinRegion(nombreCapa As String,
                                          tablaDato As DataTable,
                                          claveDato As String) As List(Of String)    'validación de los datos para verificar si faltan territorios en el mapa
    ' Region version: Nothing unless a MapaRegionesManager with a vector layer is registered under
    ' nombreCapa.
    Dim ListaClave = Nothing
    If Not _managerInstances.ContainsKey(nombreCapa) Then
      Return ListaClave
    End If
    Dim mm As MapaRegionesManager
    mm = TryCast(_managerInstances(nombreCapa), MapaRegionesManager)
    If mm Is Nothing OrElse mm.CapaMapa Is Nothing OrElse mm.CapaMapa.VectorItemsLayer Is Nothing Then
      Return ListaClave
    End If
    Return mm.ObtenerDatosSinTerritorio(mm.CapaMapa.VectorItemsLayer, tablaDato, claveDato)
  End Function

  ''' <param name="nombreCapa">Nombre del mapa que contiene la info</param>
  ''' <param name="tablaDato">Tabla con los datos asociados que queremos dibujar en el mapa</param>
  ''' <param name="claveDato">Clave identificativa</param>
  Public Function ObtenerRegionesSinDato(nombreCapa As String,
                                          tablaDato As DataTable,
                                          claveDato As String) As List(Of String)
    ' Region version of the territories-without-data check, with identical guards.
    Dim ListaClave = Nothing
    If Not _managerInstances.ContainsKey(nombreCapa) Then
      Return ListaClave
    End If
    Dim mm As MapaRegionesManager
    mm = TryCast(_managerInstances(nombreCapa), MapaRegionesManager)
    If mm Is Nothing OrElse mm.CapaMapa Is Nothing OrElse mm.CapaMapa.VectorItemsLayer Is Nothing Then
      Return ListaClave
    End If
    Return mm.ObtenerTerritoriosSinDato(mm.CapaMapa.VectorItemsLayer, tablaDato, claveDato)
  End Function

  ''' <param name="nombreCapa">Nombre del mapa que contiene la info</param>
  ''' <param name="tablaDato">Tabla con los datos asociados que queremos dibujar en el mapa</param>
  ''' <param name="claveDato">Clave identificativa</param>
  Public Function ObtenerDatosSinZona(nombreCapa As String,
                                          tablaDato As DataTable,
                                          claveDato As String) As List(Of String)    'validación de los datos para verificar si faltan territorios en el mapa
    ' Zone version: Nothing unless a MapaZonasManager with a vector layer is registered under
    ' nombreCapa.
    Dim ListaClave = Nothing
    If Not _managerInstances.ContainsKey(nombreCapa) Then
      Return ListaClave
    End If
    Dim mm As MapaZonasManager
    mm = TryCast(_managerInstances(nombreCapa), MapaZonasManager)
    If mm Is Nothing OrElse mm.CapaMapa Is Nothing OrElse mm.CapaMapa.VectorItemsLayer Is Nothing Then
      Return ListaClave
    End If
    Return mm.ObtenerDatosSinTerritorio(mm.CapaMapa.VectorItemsLayer, tablaDato, claveDato)
  End Function

  ''' <param name="nombreCapa">Nombre del mapa que contiene la info</param>
  ''' <param name="tablaDato">Tabla con los datos asociados que queremos dibujar en el mapa</param>
  ''' <param name="claveDato">Clave identificativa</param>
  Public Function ObtenerZonasSinDato(nombreCapa As String,
                                          tablaDato As DataTable,
                                          claveDato As String) As List(Of String)
    ' Zone version delegating to ObtenerTerritoriosSinDato after the same checks.
    Dim ListaClave = Nothing
    If Not _managerInstances.ContainsKey(nombreCapa) Then
      Return ListaClave
    End If
    Dim mm As MapaZonasManager
    mm = TryCast(_managerInstances(nombreCapa), MapaZonasManager)
    If mm Is Nothing OrElse mm.CapaMapa Is Nothing OrElse mm.CapaMapa.VectorItemsLayer Is Nothing Then
      Return ListaClave
    End If
    Return mm.ObtenerTerritoriosSinDato(mm.CapaMapa.VectorItemsLayer, tablaDato, claveDato)
  End Function


  ''' <param name="nombreCapa">Nombre del mapa que contiene la info</param>
  ''' <param name="tablaDato">Tabla con los datos asociados que queremos dibujar en el mapa</param>
  ''' <param name="claveDato">Clave identificativa</param>
  Public Function ObtenerDatosSinAreaManager(nombreCapa As String,
                                          tablaDato As DataTable,
                                          claveDato As String) As List(Of String)    'validación de los datos para verificar si faltan territorios en el mapa
    ' Areas manager version: the registered manager must be a MapaAreasManagerManager with a
    ' vector layer.
    Dim ListaClave = Nothing
    If Not _managerInstances.ContainsKey(nombreCapa) Then
      Return ListaClave
    End If
    Dim mm As MapaAreasManagerManager
    mm = TryCast(_managerInstances(nombreCapa), MapaAreasManagerManager)
    If mm Is Nothing OrElse mm.CapaMapa Is Nothing OrElse mm.CapaMapa.VectorItemsLayer Is Nothing Then
      Return ListaClave
    End If
    Return mm.ObtenerDatosSinTerritorio(mm.CapaMapa.VectorItemsLayer, tablaDato, claveDato)
  End Function

  ''' <param name="nombreCapa">Nombre del mapa que contiene la info</param>
  ''' <param name="tablaDato">Tabla con los datos asociados que queremos dibujar en el mapa</param>
  ''' <param name="claveDato">Clave identificativa</param>
  Public Function ObtenerAreasManagerSinDato(nombreCapa As String,
                                          tablaDato As DataTable,
                                          claveDato As String) As List(Of String)
    ' Areas manager version of the territories-without-data check, returning Nothing on any failed
    ' guard.
    Dim ListaClave = Nothing
    If Not _managerInstances.ContainsKey(nombreCapa) Then
      Return ListaClave
    End If
    Dim mm As MapaAreasManagerManager
    mm = TryCast(_managerInstances(nombreCapa), MapaAreasManagerManager)
    If mm Is Nothing OrElse mm.CapaMapa Is Nothing OrElse mm.CapaMapa.VectorItemsLayer Is Nothing Then
      Return ListaClave
    End If
    Return mm.ObtenerTerritoriosSinDato(mm.CapaMapa.VectorItemsLayer, tablaDato, claveDato)
  End Function

#End Region

#Region "Pin Logos"

  Public Sub mostrarOcultarPushPin(ByRef mapCtrl As DevExpress.XtraMap.MapControl,
                                   Provincias As List(Of String),
                                   Marcas As List(Of String),
                                   MarcaPropia As String,
                                   Secundarias As Boolean,
                                   IdRed As Integer,
                                   BbDd As String,
                                   ImageCol As DevExpress.Utils.ImageCollection)
    ' Rebuilds the LOGO_ push-pin layers. All existing ones are removed first; then one layer is
    ' added for the own brand when MarcaPropia is given, and one for each brand in Marcas that has
    ' a matching image. Provincias is joined with ',' between items, so {A, B} becomes A','B, and
    ' an empty list stops the method once the old layers are gone. Secundarias chooses the
    ' points-of-sale endpoints over the concession ones for the own brand only. The Marcas loop
    ' always uses the same endpoint.
    Dim NombeImagen = ""
    Dim IdImagen As Integer = 0

    Try

      ' Clearing runs before the empty-province check, so a call with no provinces removes every
      ' logo layer and adds none.
      LimpiarCapasPushPin(mapCtrl)

      Dim dt As New DataTable
      Dim InProvincias As String = String.Join("','", Provincias)

      If InProvincias = "" Then Exit Sub
      If MarcaPropia IsNot Nothing Then
        ' The file name is compared with image names ignoring case. If no image matches,
        ' GetIdImagenMarcaPropia falls back to the last image, so the own brand always gets a
        ' layer.
        Dim ficheroMarcaPropia = "LOGO_" + MarcaPropia + ".PNG"

        If Secundarias Then
          IdImagen = GetIdImagenMarcaPropia(ficheroMarcaPropia, ImageCol)
          ' Only "galvalia_2012" and "2wm_2012" fetch data. Any other value keeps the empty DataTable,
          ' and CrearLayer still adds a layer with no pins.
          Select Case BbDd
            Case "galvalia_2012"
              dt = _HttpManager.GetDataTable("GALVALIA/galvaliaDesarrolloRed/getPushPinPuntosVentaProvincias", CrearArrayObjetos(BbDd, IdRed, InProvincias), True, Nothing)
            Case "2wm_2012"
              dt = _HttpManager.GetDataTable("2WM/2wmDesarrolloRed/getPushPinPuntosVentaProvincias", CrearArrayObjetos(BbDd, IdRed, InProvincias), True, Nothing)
          End Select

          ' The own-brand layer is named LOGO_ plus MarcaPropia, the prefix that
          ' LimpiarCapasPushPin removes.
          CrearLayer(MarcaPropia, IdImagen, dt, mapCtrl)

        Else
          IdImagen = GetIdImagenMarcaPropia(ficheroMarcaPropia, ImageCol)
          ' Same database switch as above, for the concession endpoints. An unrecognised BbDd
          ' leaves dt empty, and an empty layer is still added.
          Select Case BbDd
            Case "galvalia_2012"
              dt = _HttpManager.GetDataTable("GALVALIA/galvaliaDesarrolloRed/getPushPinconcesionesProvincias", CrearArrayObjetos(BbDd, IdRed, InProvincias), True, Nothing)
            Case "2wm_2012"
              dt = _HttpManager.GetDataTable("2WM/2wmDesarrolloRed/getPushPinconcesionesProvincias", CrearArrayObjetos(BbDd, IdRed, InProvincias), True, Nothing)
          End Select

          CrearLayer(MarcaPropia, IdImagen, dt, mapCtrl)
        End If

      End If

      ' Marcas must not be Nothing, even when MarcaPropia is given. Each brand's request adds the
      ' brand as the fourth array element.
      For i As Integer = 0 To Marcas.Count - 1
        NombeImagen = "LOGO_" + Marcas(i) + ".PNG"
        For j As Integer = 0 To ImageCol.Images.Count - 1
          ' Both names are upper-cased, so the match ignores the case of the brand in Marcas.
          ' A brand with no matching image gets no request and no layer.
          If ImageCol.Images.InnerImages(j).Name.ToString.ToUpper = NombeImagen.ToUpper Then
            IdImagen = j
            ' BbDd still goes in the request array, but the endpoint path here does not change
            ' with it.
            dt = _HttpManager.GetDataTable("GeoRedes/GeoRedesDesarrolloRed/getPushPinPuntosPorGeoRedes", CrearArrayObjetos(BbDd, IdRed, InProvincias, Marcas(i)), True, Nothing)
            CrearLayer(Marcas(i), IdImagen, dt, mapCtrl)
            Exit For
          End If
        Next j
      Next i


    Catch ex As Exception
      Throw
    End Try

  End Sub

  Public Function mostrarOcultarPushPinCaracteristicas(ByRef mapCtrl As DevExpress.XtraMap.MapControl,
                                   Provincias As List(Of String),
                                   Secundarias As Boolean,
                                   IdRed As Integer,
                                   BbDd As String,
                            CaracteristicasChecked As List(Of String),
                            CaracteristicasUnChecked As List(Of String),
                                   ImageCol As DevExpress.Utils.ImageCollection) As Integer
    ' Rebuilds only the layer named Caracteristicas, with the PushPinAzul image or the last image
    ' as fallback, and returns the number of rows received. The request array holds four items:
    ' provinces joined with ',', IdRed, and the checked and unchecked characteristics joined the
    ' same way. Unlike CrearArrayObjetos, it does not carry BbDd. An unrecognised BbDd returns 0
    ' after adding an empty layer, and an empty province list does not stop the method.
    Dim NombeImagen = ""
    Dim IdImagen As Integer = 0

    Try

      ' The string True limits clearing to the Caracteristicas layer, so brand logo layers stay on
      ' the map.
      LimpiarCapasPushPin(mapCtrl, "True")

      Dim dt As New DataTable
      Dim InProvincias As String = String.Join("','", Provincias)

      Dim Obj As New ArrayList
      Obj.AddRange({String.Join("','", Provincias),
                   IdRed,
                   String.Join("','", CaracteristicasChecked),
                   String.Join("','", CaracteristicasUnChecked)})

      Dim ficheroMarcaPropia = "PushPinAzul.png"

      If Secundarias Then
        IdImagen = GetIdImagenMarcaPropia(ficheroMarcaPropia, ImageCol)
        Select Case BbDd
          Case "galvalia_2012"
            dt = _HttpManager.GetDataTable("GALVALIA/galvaliaDesarrolloRed/getPuntosVentaPorCaracteristicas", Obj, True, Nothing)
          Case "2wm_2012"
            dt = _HttpManager.GetDataTable("2WM/galvaliaDesarrolloRed/getPuntosVentaPorCaracteristicas", Obj, True, Nothing)
        End Select

        ' caracteristicas True keeps the layer name as Caracteristicas, without the LOGO_ prefix.
        ' That is the name LimpiarCapasPushPin removes when given True or Todas.
        CrearLayer("Caracteristicas", IdImagen, dt, mapCtrl, True)
        Return dt.Rows.Count
      Else
          IdImagen = GetIdImagenMarcaPropia(ficheroMarcaPropia, ImageCol)
          Select Case BbDd
            Case "galvalia_2012"
            dt = _HttpManager.GetDataTable("GALVALIA/galvaliaDesarrolloRed/getConcesionesPorCaracteristicas", Obj, True, Nothing)
            Case "2wm_2012"
            dt = _HttpManager.GetDataTable("2WM/galvaliaDesarrolloRed/getConcesionesPorCaracteristicas", Obj, True, Nothing)
          End Select

          ' Same layer build as the Secundarias branch. Only the endpoints that fill dt differ.
          CrearLayer("Caracteristicas", IdImagen, dt, mapCtrl, True)
          Return dt.Rows.Count
      End If



    Catch ex As Exception
      Throw
    End Try

  End Function

  ''' <summary>
  ''' Builds the positional request array in the order BbDd, IdRed, joined provinces, brand. The
  ''' brand is an empty string for the own-brand requests.
  ''' </summary>
  Private Function CrearArrayObjetos(BbDd As String, IdRed As Integer, InProvincias As String, Optional Marca As String = "") As ArrayList
    Return New ArrayList From {BbDd, IdRed, InProvincias, Marca}
  End Function

  ''' <summary>
  ''' Returns the index of the first image whose Name equals the file name ignoring case; for
  ''' example, LOGO_X.PNG matches logo_x.png. With no match the last index is returned, which is -1
  ''' for an empty collection.
  ''' </summary>
  Private Function GetIdImagenMarcaPropia(MarcaPropia As String, ImageCol As DevExpress.Utils.ImageCollection) As Integer
    Dim Posicion As Integer = -1

    'Buscamos en que posicion se encuentra el Logo
    For j As Integer = 0 To ImageCol.Images.Count - 1
      If ImageCol.Images.InnerImages(j).Name.ToString.ToUpper = MarcaPropia.ToUpper Then
        Posicion = j
        Exit For
      End If
    Next

    'Si no se encuentra buscamos la ubicacion de la imagen PushPinRojo si el mapa es de Concesiones o Puntos de venta.
    If Posicion = -1 Then
      Return ImageCol.Images.Count - 1
    Else
      Return Posicion
    End If

  End Function

  ''' <summary>
  ''' Builds a point layer from dt and adds it straight to mapCtrl.Layers. dt needs LATITUD and
  ''' LONGITUD columns for positions and NOMBRE for the tooltip. Brand layers get the LOGO_ prefix
  ''' and Caracteristicas keeps its plain name; LimpiarCapasPushPin finds them by these names. Every
  ''' pin uses the same image index, img.
  ''' </summary>
  Private Sub CrearLayer(MarcaSeleccionada As String, img As Integer,
                         dt As DataTable, ByRef mapCtrl As DevExpress.XtraMap.MapControl, Optional caracteristicas As Boolean = False)
    Dim TituloCapa As String = ""
    If caracteristicas = False Then
      TituloCapa = "LOGO_" + MarcaSeleccionada
    Else
      TituloCapa = MarcaSeleccionada
    End If


    'Definimos el layer y sus caracteristicas
    Dim vectorLayer As New VectorItemsLayer With {
      .Name = TituloCapa,
      .ZIndex = -90,
      .ItemImageIndex = img
    } 'establecemos la imagen

    ' Fill and stroke are transparent in the normal and highlighted states, so only the item image
    ' is drawn for each point.
    With vectorLayer
      .HighlightedItemStyle.Fill = Color.Transparent
      .HighlightedItemStyle.Stroke = Color.Transparent
      .ItemStyle.Fill = Color.Transparent
      .ItemStyle.Stroke = Color.Transparent

      Dim dataAdapter As New ListSourceDataAdapter

      ' Create attribute mappings.
      Dim mappingNombre As MapItemAttributeMapping = New MapItemAttributeMapping() With {
        .Member = "NOMBRE",
        .Name = "NOMBRE",
        .ValueType = FieldValueType.String
      }
      ' NOMBRE is copied into each item's attributes, where the tooltip pattern below reads it.
      dataAdapter.AttributeMappings.Add(mappingNombre)

      ' Specify the mappings to define how spatial data is read.
      dataAdapter.Mappings.Latitude = "LATITUD"
      ' These column names must exist in dt for the adapter to place each row on the map.
      dataAdapter.Mappings.Longitude = "LONGITUD"
      .Data = dataAdapter

      ' String.Format with {{{0}}} yields {NOMBRE}, the pattern syntax that puts that attribute's
      ' value into the tooltip.
      .ToolTipPattern = String.Format("{{{0}}}", mappingNombre.Name)
      ' dt is bound as given. An empty table produces a layer with no items.
      dataAdapter.DataSource = dt
    End With

    ' The layer is added without going through _MapControlManager but is later removed through it
    ' by name.
    mapCtrl.Layers.Add(vectorLayer)

  End Sub

  ''' <summary>
  ''' caracteristicas is a string flag. False, the default, removes layers whose name starts with
  ''' LOGO_; True removes the layer named Caracteristicas; Todas removes both. Any other value
  ''' removes nothing.
  ''' </summary>
  Public Sub LimpiarCapasPushPin(mapCtrl As DevExpress.XtraMap.MapControl, Optional caracteristicas As String = "False")
    Dim ListaDeQuitarLayers As New List(Of String)

    If caracteristicas = "False" Or caracteristicas = "Todas" Then
      For Each item As Object In mapCtrl.Layers
        ' item is typed Object, so its Name is resolved late bound. Only VectorItemsLayer items
        ' reach that access.
        If TypeOf item Is VectorItemsLayer Then
          ' Names shorter than five characters are skipped before Substring, which would throw for
          ' them.
          If item.Name.ToString.Length >= 5 Then
            If item.Name.ToString.Substring(0, 5) = "LOGO_" Then
              Dim VectorLayer As VectorItemsLayer = TryCast(item, VectorItemsLayer)
              ListaDeQuitarLayers.Add(VectorLayer.Name)
            End If
          End If
        End If
      Next
    End If
    If caracteristicas = "True" Or caracteristicas = "Todas" Then
      For Each item As Object In mapCtrl.Layers
        If TypeOf item Is VectorItemsLayer Then
          If item.Name = "Caracteristicas" Then
            Dim VectorLayer As VectorItemsLayer = TryCast(item, VectorItemsLayer)
            ListaDeQuitarLayers.Add(VectorLayer.Name)
          End If
        End If
      Next
    End If

    ' Names are gathered first and removed in this second loop, so the removal calls run only
    ' after enumeration of Layers has finished.
    For Each itemName As String In ListaDeQuitarLayers
      _MapControlManager.QuitarCapa(mapCtrl, itemName)
    Next

  End Sub

#End Region

#Region "Claves Duplicadas"
  ''' <summary>
  ''' Forwards to MapaManagerHelper's search for repeated values of campoClave in tablaDatos,
  ''' returning them as T.
  ''' </summary>
  Public Function ObtenerClavesDuplicadas(Of T)(campoClave As String, tablaDatos As DataTable) As List(Of T)
    Return MapaManagerHelper.ObtenerClavesDuplicadas(Of T)(campoClave, tablaDatos)
  End Function

  ''' <summary>
  ''' Same forwarding for the version that takes a count of occurrences. ocurrencias is passed
  ''' through unchanged.
  ''' </summary>
  Public Function ObtenerClavesDuplicadasPorX(Of T)(campoClave As String, tablaDatos As DataTable, ocurrencias As Integer) As List(Of T)
    Return MapaManagerHelper.ObtenerClavesDuplicadasPorX(Of T)(campoClave, tablaDatos, ocurrencias)
  End Function

#End Region


End Class
