Imports DevExpress.XtraBars.Navigation
Imports PELRAVEL.MapasCore

Partial Public Class UserC_MapaEficiencia

    ''' <summary>
    ''' Tiles de territorio: cada uno muestra u oculta su capa con mostrarTerritorios.
    ''' </summary>
    Private Sub territorios_ElementClick(sender As Object, e As NavElementEventArgs) Handles territorioBing.ElementClick, territorioProvincias.ElementClick, territorioCPs.ElementClick, territorioRegiones.ElementClick, territorioZonas.ElementClick, territorioPuntosDeVenta.ElementClick
        If sender Is territorioBing Then
            mostrarTerritorios(NombreCapa.Bing)
        ElseIf sender Is territorioProvincias Then
            mostrarTerritorios(NombreCapa.Provincias)
        ElseIf sender Is territorioCPs Then
            mostrarTerritorios(NombreCapa.CodPostales)
        ElseIf sender Is territorioRegiones Then
            mostrarTerritorios(NombreCapa.Regiones)
        ElseIf sender Is territorioZonas Then
            mostrarTerritorios(NombreCapa.Zonas)
        ElseIf sender Is territorioPuntosDeVenta Then
            mostrarTerritorios(NombreCapa.PuntosDeVenta)
        End If
    End Sub

    ''' <summary>
    ''' Quita la capa de códigos postales si está; si no, la añade como territorio y devuelve True.
    ''' </summary>
    Private Function toggleTerritorioCodPostales(ByRef MapCtrl As DevExpress.XtraMap.MapControl) As Boolean
        If Me._MapControlManager.HayCapa(MapCtrl, NombreCapa.CodPostales) Then
            Me._MapaManager.QuitarMapas(MapCtrl, NombreCapa.CodPostales)
            Return False
        End If
        Me._MapaManager.MostrarMapaCodigosPostales(MapCtrl, NombreCapa.CodPostales, CapaBase.ViewModeEnum.Territorio)
        Return True
    End Function

End Class
