Imports PELRAVEL.MapasCore

Namespace SIMMIX_MAP
Partial Public Class frmMapas

    ''' <summary>
    ''' Como los demás territorios: quita la capa de datos de códigos postales si está; si no, añade
    ''' o quita la capa territorial (BCodPostales). Devuelve True solo al añadirla.
    ''' </summary>
    Private Function toggleTerritorioCodPostales() As Boolean
        If mapaControlManager.HayCapa(Me.MapCtrl, NombreCapa.CodPostales) Then
            mapaManager.QuitarMapas(MapCtrl, NombreCapa.CodPostales)
            territorioCPs.Tile.Checked = False
        ElseIf Not mapaControlManager.HayCapa(Me.MapCtrl, NombreCapa.BCodPostales) Then
            toggleTerritorioCodPostales = True
            mapaManager.MostrarMapaCodigosPostales(MapCtrl, NombreCapa.BCodPostales, CapaBase.ViewModeEnum.Territorio)
            territorioCPs.Tile.Checked = True
        Else
            mapaManager.QuitarMapas(MapCtrl, NombreCapa.BCodPostales)
            territorioCPs.Tile.Checked = False
        End If
    End Function

End Class
End Namespace
