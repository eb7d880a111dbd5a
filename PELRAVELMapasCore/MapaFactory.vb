' Creates the map manager for a requested map type, loads it when a request is given, and labels
' its layer with the caller's name and view mode. A Select Case on TipoMapaEnum picks the branch,
' and each branch builds a new manager with New rather than through its Instance property. Postal
' codes always go through Load. Provincia and Municipio never do. Every other type loads only when
' rq is supplied and drops its colorizer in BOUNDARY mode.
Imports PELRAVEL.MapasCore.MapaFactory

Public Class MapaFactory

    ''' <summary>
    ''' Every member has its own Case. Case Else is reached only by a value outside these eight,
    ''' such as CType(99, TipoMapaEnum), and then the function returns Nothing.
    ''' </summary>
    Public Enum TipoMapaEnum
        Provincia
        Municipio
        CodigosPostales
        Concesiones
        Zonas
        PuntosDeVenta
        Regiones
        AreasManager
    End Enum


    ''' <summary>
    ''' Devuelve el manager en función del parámetro tipoMapa que se le envía.
    ''' </summary>
    ''' <param name="tipoMapa"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function ObtenerMapaManager(nombreCapa As String, tipoMapa As TipoMapaEnum, viewMode As CapaBase.ViewModeEnum, Optional rq As Object = Nothing, Optional reset As Boolean = False, Optional colorize As ColorizeModel = Nothing, Optional tramosColores As System.Collections.Generic.List(Of System.Tuple(Of Single, Single, System.Drawing.Color)) = Nothing) As MapaBaseManager

        ' The variable is declared As Object, so each branch uses CType to reach the type-specific
        ' Load and CapaMapa. It is converted back to MapaBaseManager on return.
        Dim manager As Object

        Select Case tipoMapa

            Case MapaFactory.TipoMapaEnum.Provincia
                manager = New MapaProvinciasManager

                ' These managers are never loaded here. The name and view mode are applied only if
                ' the constructor already produced a layer.
                If CType(manager, MapaProvinciasManager).CapaMapa IsNot Nothing Then
                    CType(manager, MapaProvinciasManager).CapaMapa.VectorItemsLayer.Name = nombreCapa
                    CType(manager, MapaProvinciasManager).CapaMapa.ViewMode = viewMode

                End If


            Case MapaFactory.TipoMapaEnum.CodigosPostales
                manager = New MapaCodigosPostalesManager
                ' This Load runs even when rq is Nothing. If rq and colorize are both Nothing, the
                ' manager gets an empty CapaCodigosPostales. If only rq is Nothing, nothing is
                ' loaded. rq is passed as Object, so a value of the wrong type fails at run time
                ' with InvalidCastException.
                CType(manager, MapaCodigosPostalesManager).Load(rq, colorize)
                If CType(manager, MapaCodigosPostalesManager).CapaMapa IsNot Nothing Then
                    CType(manager, MapaCodigosPostalesManager).CapaMapa.VectorItemsLayer.Name = nombreCapa
                    CType(manager, MapaCodigosPostalesManager).CapaMapa.ViewMode = viewMode


                End If
            Case MapaFactory.TipoMapaEnum.Concesiones
                manager = New MapaConcesionesManager
                ' Without a request the manager keeps the layer its constructor left, which for
                ' concessions is Nothing, so the naming block below is skipped.
                If rq IsNot Nothing Then
                    CType(manager, MapaConcesionesManager).Load(rq, colorize)
                End If

                If CType(manager, MapaConcesionesManager).CapaMapa IsNot Nothing Then
                    CType(manager, MapaConcesionesManager).CapaMapa.VectorItemsLayer.Name = nombreCapa
                    CType(manager, MapaConcesionesManager).CapaMapa.ViewMode = viewMode
                    ' The order matters here. Load has just set either a custom or a default
                    ' colorizer, and BOUNDARY mode clears it afterwards. If this ran before Load,
                    ' the colorizer would be restored.
                    If viewMode = CapaBase.ViewModeEnum.BOUNDARY Then
                        CType(manager, MapaConcesionesManager).CapaMapa.VectorItemsLayer.Colorizer = Nothing
                    End If
                End If


            Case MapaFactory.TipoMapaEnum.Municipio
                manager = New MapaMunicipiosManager
                If CType(manager, MapaMunicipiosManager).CapaMapa IsNot Nothing Then
                    CType(manager, MapaMunicipiosManager).CapaMapa.VectorItemsLayer.Name = nombreCapa
                    CType(manager, MapaMunicipiosManager).CapaMapa.ViewMode = viewMode

                End If
            Case MapaFactory.TipoMapaEnum.PuntosDeVenta
                manager = New MapaPuntosDeVentaManager
                If rq IsNot Nothing Then
                    CType(manager, MapaPuntosDeVentaManager).Load(rq, colorize)
                End If
                If CType(manager, MapaPuntosDeVentaManager).CapaMapa IsNot Nothing Then
                    CType(manager, MapaPuntosDeVentaManager).CapaMapa.VectorItemsLayer.Name = nombreCapa
                    CType(manager, MapaPuntosDeVentaManager).CapaMapa.ViewMode = viewMode
                    If viewMode = CapaBase.ViewModeEnum.BOUNDARY Then
                        CType(manager, MapaPuntosDeVentaManager).CapaMapa.VectorItemsLayer.Colorizer = Nothing
                    End If
                End If
            Case MapaFactory.TipoMapaEnum.Regiones
                manager = New MapaRegionesManager
                If rq IsNot Nothing Then
                    CType(manager, MapaRegionesManager).Load(rq, colorize)
                End If
                If CType(manager, MapaRegionesManager).CapaMapa IsNot Nothing Then
                    CType(manager, MapaRegionesManager).CapaMapa.VectorItemsLayer.Name = nombreCapa
                    CType(manager, MapaRegionesManager).CapaMapa.ViewMode = viewMode
                    If viewMode = CapaBase.ViewModeEnum.BOUNDARY Then
                        CType(manager, MapaRegionesManager).CapaMapa.VectorItemsLayer.Colorizer = Nothing
                    End If
                End If

            Case MapaFactory.TipoMapaEnum.Zonas
                manager = New MapaZonasManager
                If rq IsNot Nothing Then
                    CType(manager, MapaZonasManager).Load(rq, colorize)
                End If
                If CType(manager, MapaZonasManager).CapaMapa IsNot Nothing Then
                    CType(manager, MapaZonasManager).CapaMapa.VectorItemsLayer.Name = nombreCapa
                    CType(manager, MapaZonasManager).CapaMapa.ViewMode = viewMode
                    If viewMode = CapaBase.ViewModeEnum.BOUNDARY Then
                        CType(manager, MapaZonasManager).CapaMapa.VectorItemsLayer.Colorizer = Nothing
                    End If
                End If

            Case MapaFactory.TipoMapaEnum.AreasManager
                manager = New MapaAreasManagerManager
                If rq IsNot Nothing Then
                    CType(manager, MapaAreasManagerManager).Load(rq, colorize)
                End If
                If CType(manager, MapaAreasManagerManager).CapaMapa IsNot Nothing Then
                    CType(manager, MapaAreasManagerManager).CapaMapa.VectorItemsLayer.Name = nombreCapa
                    CType(manager, MapaAreasManagerManager).CapaMapa.ViewMode = viewMode
                    If viewMode = CapaBase.ViewModeEnum.BOUNDARY Then
                        CType(manager, MapaAreasManagerManager).CapaMapa.VectorItemsLayer.Colorizer = Nothing
                    End If
                End If

            ' Reached only for an enum value outside the declared members. No manager is created.
            Case Else
                Return Nothing

        End Select

        ' The manager built by the chosen branch is returned as MapaBaseManager, whether or not
        ' its layer was loaded.
        Return manager

    End Function

End Class
