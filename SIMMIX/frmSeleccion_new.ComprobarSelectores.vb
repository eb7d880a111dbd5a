' Turns the current selections in the form's filter list boxes into delimited text stored in the
' shared VarProducto, VarTerritorio, VarCanales and VarEficiencia fields, and returns nothing
' itself. Each call first blanks every one of those fields. It then walks the lists in a fixed
' order, joining the selected items with commas, quoting some lists and leaving others bare, and
' cutting the trailing comma. A list with no selection leaves its field empty, except the licence
' list (only for products starting with "2wm") and the market list, which fall back to every item
' in the list. Territory and channel lists fill two fields each: a short code cut from the text
' before " | ", and a quoted copy of the full item text in the matching _Consulta field.
Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.Repository
Imports Microsoft.VisualBasic.PowerPacks
Imports Nevron.Chart.WinForm
Imports SIMMIX.Declaraciones
Imports SIMMIX.Globals
Imports System
Imports System.Deployment.Application
Imports System.Resources
Imports System.Windows.Forms
Imports VB = Microsoft.VisualBasic
Imports DevExpress.Utils.Menu
Imports DevExpress.Utils.Extensions


Partial Public Class frmSeleccion_new
    Inherits DevExpress.XtraEditors.XtraForm

    ''' <summary>
    ''' Every result is written into the shared Var* fields rather than returned, so the only way to
    ''' refresh them after the user changes a selection is to call this again.
    ''' </summary>
    Public Sub ComprobarSelectores()
        'vaciamos todas las variables de producto
        VarProducto.Var_Licencias = ""
        ' Clearing must come first because each block below appends to the field's current value;
        ' without it, a second call would append the new selection after the text left by the
        ' previous call.
        VarProducto.Var_Mercado = ""
        VarProducto.Var_Seg = ""
        VarProducto.Var_SubSeg = ""
        VarProducto.Var_Marca = ""
        VarProducto.Var_Modelo = ""
        VarProducto.Var_ModelYear = ""
        VarProducto.Var_SerieAnio = ""
        VarProducto.Var_SerieMes = ""
        VarProducto.Var_BodyType = ""
        VarProducto.Var_NPtas = ""
        VarProducto.Var_Traccion = ""
        VarProducto.Var_Fuel = ""
        VarProducto.Var_Emisiones = ""
        VarProducto.Var_CC = ""
        VarProducto.Var_NumCil = ""
        VarProducto.Var_CV = ""
        VarProducto.Var_Cambio = ""
        VarProducto.Var_Peso = ""
        VarProducto.Var_Precio = ""
        VarProducto.Var_Promocion = ""
        VarProducto.Var_Version = ""
        VarProducto.Var_Acabados = ""
        VarProducto.Var_SEG_CC = ""
        VarProducto.Var_SEG_CC_footer = ""
        VarProducto.var_SEGCC_Consultas = ""

        'vaciamos las variables del territorio
        VarTerritorio.Var_Region = ""
        VarTerritorio.Var_AManager = ""
        VarTerritorio.Var_Zona = ""
        VarTerritorio.Var_Concesion = ""
        VarTerritorio.Var_PtosVenta = ""
        VarTerritorio.Var_Provincia = ""
        VarTerritorio.Var_Municipio = ""
        VarTerritorio.Var_Cp = ""
        ' The _Consulta fields are cleared with the code fields because the territory blocks below
        ' fill both from the same selection.
        VarTerritorio.Var_Region_Consulta = ""
        VarTerritorio.Var_AManager_Consulta = ""
        VarTerritorio.Var_Zona_Consulta = ""
        VarTerritorio.Var_Concesion_Consulta = ""
        VarTerritorio.Var_PtosVenta_Consulta = ""
        VarTerritorio.Var_Provincia_Consulta = ""

        'vaciamos las variables de canales
        VarCanales.Var_Renting = ""
        VarCanales.Var_Canales = ""
        VarCanales.Var_SubCanales = ""
        VarCanales.Var_SubCanales2 = ""
        VarCanales.Var_TipoMatricula = ""
        VarCanales.Var_TipoMatricula_Consulta = ""
        VarCanales.Var_Actividad = ""
        VarCanales.Var_Actividad_Consulta = ""
        VarCanales.Var_Servicio = ""
        VarCanales.Var_Servicio_Consulta = ""

        ' The efficiency field is the only VarEficiencia value this method touches.
        VarEficiencia.Var_Eficiencia = ""

        'licencias
        Dim conta As Integer
        ' Only products whose name starts with the lowercase text "2wm" get a licence list; for
        ' any other product Var_Licencias stays empty. Substring(0, 3) throws if UserInfo.Product
        ' has fewer than three characters, and the comparison is case-sensitive.
        If UserInfo.Product.Substring(0, 3) = "2wm" Then
            ' With a selection only the selected licences are used; with none, every item in the
            ' list is used, so an empty selection means all licences rather than no filter.
            If Dev_LstLicencias.SelectedItems.Count > 0 Then
                For conta = 0 To Dev_LstLicencias.SelectedItems.Count - 1
                    ' Items are trimmed and single-quoted, for example selected items "A " and "B"
                    ' build "'A','B',", which becomes "'A','B'" once the last comma is cut.
                    VarProducto.Var_Licencias = VarProducto.Var_Licencias + "'" + Dev_LstLicencias.SelectedItems(conta).ToString.Trim + "',"
                Next
            Else
                For conta = 0 To Dev_LstLicencias.Items.Count - 1
                    VarProducto.Var_Licencias = VarProducto.Var_Licencias + "'" + Dev_LstLicencias.Items(conta).ToString.Trim + "',"
                Next
            End If
            ' The length check matters here because the fallback loop adds nothing when the list
            ' itself has no items; Remove with index -1 on an empty string would throw.
            If VarProducto.Var_Licencias.Length > 0 Then VarProducto.Var_Licencias = VarProducto.Var_Licencias.Remove(VarProducto.Var_Licencias.Length - 1, 1)
        End If


        'mercado
        If Dev_LstMercado.SelectedItems.Count > 0 Then
            For conta = 0 To Dev_LstMercado.SelectedItems.Count - 1
                VarProducto.Var_Mercado = VarProducto.Var_Mercado + "'" + Dev_LstMercado.SelectedItems(conta).ToString.Trim + "',"
            Next
        Else
            For conta = 0 To Dev_LstMercado.Items.Count - 1
                VarProducto.Var_Mercado = VarProducto.Var_Mercado + "'" + Dev_LstMercado.Items(conta).ToString.Trim + "',"
            Next
        End If
        ' Same guard as for licences: an empty market list leaves an empty string, which must not
        ' reach Remove.
        If VarProducto.Var_Mercado.Length > 0 Then VarProducto.Var_Mercado = VarProducto.Var_Mercado.Remove(VarProducto.Var_Mercado.Length - 1, 1)

        'seg cc
        If Dev_LstSegCC.SelectedItems.Count > 0 Then
            Dim cadena As String = ""
            For conta = 0 To Dev_LstSegCC.SelectedItems.Count - 1
                ' These two use the untrimmed item text, and the footer separates items with two
                ' spaces and keeps its trailing spaces, so it is not trimmed afterwards.
                VarProducto.Var_SEGCC_Consultas = VarProducto.Var_SEGCC_Consultas + "'" + Dev_LstSegCC.SelectedItems(conta).ToString + "',"
                VarProducto.Var_SEG_CC_footer = VarProducto.Var_SEG_CC_footer + Dev_LstSegCC.SelectedItems(conta).ToString + "  "
                ' Braces are stripped and the rest split on "-", so an item "{1200-1599}" gives
                ' the pieces "1200" and "1599".
                cadena = Replace(Dev_LstSegCC.SelectedItems(conta).ToString.Trim, "{", "")
                cadena = Replace(cadena, "}", "")
                Dim temp() = Split(cadena, "-")
                ' The first and last pieces become the bounds, giving " CC between 1200 and 1599
                ' or"; an item with no "-" uses the same number for both bounds, and CInt throws
                ' if either piece is not numeric.
                cadena = " CC between " & CInt(temp(0)) & " and " & CInt(temp(UBound(temp))) & " or"
                VarProducto.Var_SEG_CC = VarProducto.Var_SEG_CC & cadena
            Next

            ' Removing the last two characters drops the final "or". Two items give "( CC between
            ' 1200 and 1599 or CC between 1600 and 1999 )", with the space before ")" kept.
            VarProducto.Var_SEG_CC = "(" + VarProducto.Var_SEG_CC.Remove(VarProducto.Var_SEG_CC.Length - 2, 2) + ")"
            ' This Remove sits inside the selection check, so at least one "'...'," has been
            ' appended and the string is never empty here.
            VarProducto.var_SEGCC_Consultas = VarProducto.var_SEGCC_Consultas.Remove(VarProducto.var_SEGCC_Consultas.Length - 1, 1)
        End If

        'segmento
        If Dev_LstSegmento.SelectedItems.Count > 0 Then
            For conta = 0 To Dev_LstSegmento.SelectedItems.Count - 1
                VarProducto.Var_Seg = VarProducto.Var_Seg + "'" + Dev_LstSegmento.SelectedItems(conta).ToString + "',"
            Next
            ' Safe because the loop ran at least once, so the string ends with the comma being
            ' removed.
            VarProducto.Var_Seg = VarProducto.Var_Seg.Remove(VarProducto.Var_Seg.Length - 1, 1)
        End If

        'SubSegmento
        If Dev_LstSubSegmento.SelectedItems.Count > 0 Then
            For conta = 0 To Dev_LstSubSegmento.SelectedItems.Count - 1
                VarProducto.Var_SubSeg = VarProducto.Var_SubSeg + "'" + Dev_LstSubSegmento.SelectedItems(conta).ToString + "',"
            Next
            VarProducto.Var_SubSeg = VarProducto.Var_SubSeg.Remove(VarProducto.Var_SubSeg.Length - 1, 1)
        End If

        'Marca
        If Dev_LstMarca.SelectedItems.Count > 0 Then
            For conta = 0 To Dev_LstMarca.SelectedItems.Count - 1
                VarProducto.Var_Marca = VarProducto.Var_Marca + "'" + Dev_LstMarca.SelectedItems(conta).ToString + "',"
            Next
            VarProducto.Var_Marca = VarProducto.Var_Marca.Remove(VarProducto.Var_Marca.Length - 1, 1)
        End If

        'Modelo
        If Dev_LstModelo.SelectedItems.Count > 0 Then
            For conta = 0 To Dev_LstModelo.SelectedItems.Count - 1
                VarProducto.Var_Modelo = VarProducto.Var_Modelo + "'" + Dev_LstModelo.SelectedItems(conta).ToString + "',"
            Next
            VarProducto.Var_Modelo = VarProducto.Var_Modelo.Remove(VarProducto.Var_Modelo.Length - 1, 1)
        End If

        'ModelYear
        If Dev_LstModelYear.SelectedItems.Count > 0 Then
            For conta = 0 To Dev_LstModelYear.SelectedItems.Count - 1
                ' Model years are joined without quotes and without trimming, so the result reads
                ' as a bare comma list such as 2019,2020.
                VarProducto.Var_ModelYear = VarProducto.Var_ModelYear + Dev_LstModelYear.SelectedItems(conta).ToString + ","
            Next
            VarProducto.Var_ModelYear = VarProducto.Var_ModelYear.Remove(VarProducto.Var_ModelYear.Length - 1, 1)
        End If

        'SERIE Año
        If Dev_LstSerieAño.SelectedItems.Count > 0 Then
            For conta = 0 To Dev_LstSerieAño.SelectedItems.Count - 1
                ' Series years are trimmed, every "-" is replaced by "0", and the result is left
                ' unquoted; "-" becomes "0", while "2019-2020" would become "201902020".
                VarProducto.Var_SerieAnio = VarProducto.Var_SerieAnio + Replace(Dev_LstSerieAño.SelectedItems(conta).ToString.Trim, "-", "0") + ","
            Next
            VarProducto.Var_SerieAnio = VarProducto.Var_SerieAnio.Remove(VarProducto.Var_SerieAnio.Length - 1, 1)
        End If

        'SERIE Mes
        If Dev_LstSerieMes.SelectedItems.Count > 0 Then
            For conta = 0 To Dev_LstSerieMes.SelectedItems.Count - 1
                ' Series months use the same "-" to "0" rule as years but are wrapped in single
                ' quotes.
                VarProducto.Var_SerieMes = VarProducto.Var_SerieMes + "'" + Replace(Dev_LstSerieMes.SelectedItems(conta).ToString.Trim, "-", "0") + "',"
            Next
            VarProducto.Var_SerieMes = VarProducto.Var_SerieMes.Remove(VarProducto.Var_SerieMes.Length - 1, 1)
        End If

        'BodyType
        If Dev_LstBodyType.SelectedItems.Count > 0 Then
            For conta = 0 To Dev_LstBodyType.SelectedItems.Count - 1
                ' Body types are quoted but neither trimmed nor escaped, so the item text is kept
                ' exactly as the list shows it.
                VarProducto.Var_BodyType = VarProducto.Var_BodyType + "'" + Dev_LstBodyType.SelectedItems(conta).ToString + "',"
            Next
            VarProducto.Var_BodyType = VarProducto.Var_BodyType.Remove(VarProducto.Var_BodyType.Length - 1, 1)
        End If

        'nº puertas
        If Dev_LstNPtas.SelectedItems.Count > 0 Then
            For conta = 0 To Dev_LstNPtas.SelectedItems.Count - 1
                ' Door counts use the unquoted, trimmed, "-" to "0" form shared by the other
                ' numeric lists below.
                VarProducto.Var_NPtas = VarProducto.Var_NPtas + Replace(Dev_LstNPtas.SelectedItems(conta).ToString.Trim, "-", "0") + ","
            Next
            VarProducto.Var_NPtas = VarProducto.Var_NPtas.Remove(VarProducto.Var_NPtas.Length - 1, 1)
        End If

        'TRACCION
        If Dev_LstTraccion.SelectedItems.Count > 0 Then
            For conta = 0 To Dev_LstTraccion.SelectedItems.Count - 1
                ' Drive type is quoted and untrimmed, like body type.
                VarProducto.Var_Traccion = VarProducto.Var_Traccion + "'" + Dev_LstTraccion.SelectedItems(conta).ToString + "',"
            Next
            VarProducto.Var_Traccion = VarProducto.Var_Traccion.Remove(VarProducto.Var_Traccion.Length - 1, 1)
        End If

        'CARBURANTE
        If Dev_LstFuel.SelectedItems.Count > 0 Then
            For conta = 0 To Dev_LstFuel.SelectedItems.Count - 1
                ' Fuel follows the same quoted, untrimmed pattern.
                VarProducto.Var_Fuel = VarProducto.Var_Fuel + "'" + Dev_LstFuel.SelectedItems(conta).ToString + "',"
            Next
            VarProducto.Var_Fuel = VarProducto.Var_Fuel.Remove(VarProducto.Var_Fuel.Length - 1, 1)
        End If

        'EMISIONES
        If Dev_LstEmisiones.SelectedItems.Count > 0 Then
            For conta = 0 To Dev_LstEmisiones.SelectedItems.Count - 1
                ' Emissions use the numeric form: trimmed, "-" turned into "0", unquoted.
                VarProducto.Var_Emisiones = VarProducto.Var_Emisiones + Replace(Dev_LstEmisiones.SelectedItems(conta).ToString.Trim, "-", "0") + ","
            Next
            VarProducto.Var_Emisiones = VarProducto.Var_Emisiones.Remove(VarProducto.Var_Emisiones.Length - 1, 1)
        End If

        'CC
        If Dev_LstCC.SelectedItems.Count > 0 Then
            For conta = 0 To Dev_LstCC.SelectedItems.Count - 1
                ' Engine size values also use the numeric form; this is separate from the segment
                ' ranges built above.
                VarProducto.Var_CC = VarProducto.Var_CC + Replace(Dev_LstCC.SelectedItems(conta).ToString.Trim, "-", "0") + ","
            Next
            VarProducto.Var_CC = VarProducto.Var_CC.Remove(VarProducto.Var_CC.Length - 1, 1)
        End If

        'NUM cilindros
        If Dev_LstNumCil.SelectedItems.Count > 0 Then
            For conta = 0 To Dev_LstNumCil.SelectedItems.Count - 1
                ' Cylinder counts use the numeric form.
                VarProducto.Var_NumCil = VarProducto.Var_NumCil + Replace(Dev_LstNumCil.SelectedItems(conta).ToString.Trim, "-", "0") + ","
            Next
            VarProducto.Var_NumCil = VarProducto.Var_NumCil.Remove(VarProducto.Var_NumCil.Length - 1, 1)
        End If

        'CV
        If Dev_LstCV.SelectedItems.Count > 0 Then
            For conta = 0 To Dev_LstCV.SelectedItems.Count - 1
                ' Power values use the numeric form.
                VarProducto.Var_CV = VarProducto.Var_CV + Replace(Dev_LstCV.SelectedItems(conta).ToString.Trim, "-", "0") + ","
            Next
            VarProducto.Var_CV = VarProducto.Var_CV.Remove(VarProducto.Var_CV.Length - 1, 1)
        End If

        'CAMBIO
        If Dev_LstCambio.SelectedItems.Count > 0 Then
            For conta = 0 To Dev_LstCambio.SelectedItems.Count - 1
                ' Gearbox is quoted and untrimmed.
                VarProducto.Var_Cambio = VarProducto.Var_Cambio + "'" + Dev_LstCambio.SelectedItems(conta).ToString + "',"
            Next
            VarProducto.Var_Cambio = VarProducto.Var_Cambio.Remove(VarProducto.Var_Cambio.Length - 1, 1)
        End If

        'peso
        If Dev_LstPeso.SelectedItems.Count > 0 Then
            For conta = 0 To Dev_LstPeso.SelectedItems.Count - 1
                ' Weight uses the numeric form.
                VarProducto.Var_Peso = VarProducto.Var_Peso + Replace(Dev_LstPeso.SelectedItems(conta).ToString.Trim, "-", "0") + ","
            Next
            VarProducto.Var_Peso = VarProducto.Var_Peso.Remove(VarProducto.Var_Peso.Length - 1, 1)
        End If

        'precio
        If Dev_LstPrecio.SelectedItems.Count > 0 Then
            For conta = 0 To Dev_LstPrecio.SelectedItems.Count - 1
                ' Price uses the numeric form.
                VarProducto.Var_Precio = VarProducto.Var_Precio + Replace(Dev_LstPrecio.SelectedItems(conta).ToString.Trim, "-", "0") + ","
            Next
            VarProducto.Var_Precio = VarProducto.Var_Precio.Remove(VarProducto.Var_Precio.Length - 1, 1)
        End If

        'promo
        If Dev_LstPromocion.SelectedItems.Count > 0 Then
            For conta = 0 To Dev_LstPromocion.SelectedItems.Count - 1
                ' Promotion uses the numeric form, so its items are joined unquoted.
                VarProducto.Var_Promocion = VarProducto.Var_Promocion + Replace(Dev_LstPromocion.SelectedItems(conta).ToString.Trim, "-", "0") + ","
            Next
            VarProducto.Var_Promocion = VarProducto.Var_Promocion.Remove(VarProducto.Var_Promocion.Length - 1, 1)
        End If

        'acabados
        If Dev_LstAcabados.SelectedItems.Count > 0 Then
            For conta = 0 To Dev_LstAcabados.SelectedItems.Count - 1
                ' Trims are quoted with any single quote inside the text doubled, so the item it's
                ' becomes 'it''s'; the text is not trimmed.
                VarProducto.Var_Acabados = VarProducto.Var_Acabados + "'" + Dev_LstAcabados.SelectedItems(conta).ToString.Replace("'", "''") + "',"
            Next
            VarProducto.Var_Acabados = VarProducto.Var_Acabados.Remove(VarProducto.Var_Acabados.Length - 1, 1)
        End If

        'Version
        If Dev_LstVersion.SelectedItems.Count > 0 Then
            For conta = 0 To Dev_LstVersion.SelectedItems.Count - 1
                ' Versions get the same quote doubling as trims.
                VarProducto.Var_Version = VarProducto.Var_Version + "'" + Dev_LstVersion.SelectedItems(conta).ToString.Replace("'", "''") + "',"
            Next
            VarProducto.Var_Version = VarProducto.Var_Version.Remove(VarProducto.Var_Version.Length - 1, 1)
        End If

        'REGIONES
        If Dev_LstRegiones.SelectedItems.Count > 0 Then
            For conta = 0 To Dev_LstRegiones.SelectedItems.Count - 1
                ' The code is the text before the first " | ": for "12 | Norte" InStr returns 3
                ' (1-based), so Substring(0, 2) gives "12". Codes are joined unquoted. An item
                ' without " | " makes InStr return 0, and Substring(0, -1) then throws.
                VarTerritorio.Var_Region = VarTerritorio.Var_Region +
                    Dev_LstRegiones.SelectedItems(conta).ToString.Substring(0, InStr(Dev_LstRegiones.SelectedItems(conta).ToString, " | ") - 1) + ","
                ' The _Consulta copy keeps the whole item text, quoted but with no quote doubling.
                VarTerritorio.Var_Region_Consulta = VarTerritorio.Var_Region_Consulta +
                    "'" + Dev_LstRegiones.SelectedItems(conta).ToString + "',"
            Next
            ' Trim runs after the comma is cut, so only outer spaces of the whole joined string
            ' are removed, not spaces inside each code.
            VarTerritorio.Var_Region = VarTerritorio.Var_Region.Remove(VarTerritorio.Var_Region.Length - 1, 1).Trim
            VarTerritorio.Var_Region_Consulta = VarTerritorio.Var_Region_Consulta.Remove(VarTerritorio.Var_Region_Consulta.Length - 1, 1).Trim
        End If

        'AManager
        If Dev_LstAM.SelectedItems.Count > 0 Then
            For conta = 0 To Dev_LstAM.SelectedItems.Count - 1
                ' Area managers use the same code-before-separator and full-text pair as regions,
                ' with the same exception when " | " is missing.
                VarTerritorio.Var_AManager = VarTerritorio.Var_AManager +
                    Dev_LstAM.SelectedItems(conta).ToString.Substring(0, InStr(Dev_LstAM.SelectedItems(conta).ToString, " | ") - 1) + ","
                VarTerritorio.Var_AManager_Consulta = VarTerritorio.Var_AManager_Consulta + "'" + Dev_LstAM.SelectedItems(conta).ToString + "',"
            Next
            VarTerritorio.Var_AManager = VarTerritorio.Var_AManager.Remove(VarTerritorio.Var_AManager.Length - 1, 1).Trim
            VarTerritorio.Var_AManager_Consulta = VarTerritorio.Var_AManager_Consulta.Remove(VarTerritorio.Var_AManager_Consulta.Length - 1, 1).Trim
        End If

        'zonas
        If Dev_LstZonas.SelectedItems.Count > 0 Then
            For conta = 0 To Dev_LstZonas.SelectedItems.Count - 1
                ' Zones follow the region pattern.
                VarTerritorio.Var_Zona = VarTerritorio.Var_Zona +
                    Dev_LstZonas.SelectedItems(conta).ToString.Substring(0, InStr(Dev_LstZonas.SelectedItems(conta).ToString, " | ") - 1) + ","
                VarTerritorio.Var_Zona_Consulta = VarTerritorio.Var_Zona_Consulta + "'" + Dev_LstZonas.SelectedItems(conta).ToString + "',"
            Next
            VarTerritorio.Var_Zona = VarTerritorio.Var_Zona.Remove(VarTerritorio.Var_Zona.Length - 1, 1).Trim
            VarTerritorio.Var_Zona_Consulta = VarTerritorio.Var_Zona_Consulta.Remove(VarTerritorio.Var_Zona_Consulta.Length - 1, 1).Trim
        End If

        'concesiones
        If Dev_LstConcesiones.SelectedItems.Count > 0 Then
            For conta = 0 To Dev_LstConcesiones.SelectedItems.Count - 1
                ' Dealerships follow the region pattern.
                VarTerritorio.Var_Concesion = VarTerritorio.Var_Concesion +
                    Dev_LstConcesiones.SelectedItems(conta).ToString.Substring(0, InStr(Dev_LstConcesiones.SelectedItems(conta).ToString, " | ") - 1) + ","
                VarTerritorio.Var_Concesion_Consulta = VarTerritorio.Var_Concesion_Consulta + "'" + Dev_LstConcesiones.SelectedItems(conta).ToString + "',"
            Next
            VarTerritorio.Var_Concesion = VarTerritorio.Var_Concesion.Remove(VarTerritorio.Var_Concesion.Length - 1, 1).Trim
            VarTerritorio.Var_Concesion_Consulta = VarTerritorio.Var_Concesion_Consulta.Remove(VarTerritorio.Var_Concesion_Consulta.Length - 1, 1).Trim
        End If

        'puntos de venta
        If Dev_LstPtosVenta.SelectedItems.Count > 0 Then
            For conta = 0 To Dev_LstPtosVenta.SelectedItems.Count - 1
                ' Points of sale follow the region pattern.
                VarTerritorio.Var_PtosVenta = VarTerritorio.Var_PtosVenta +
                    Dev_LstPtosVenta.SelectedItems(conta).ToString.Substring(0, InStr(Dev_LstPtosVenta.SelectedItems(conta).ToString, " | ") - 1) + ","
                VarTerritorio.Var_PtosVenta_Consulta = VarTerritorio.Var_PtosVenta_Consulta + "'" + Dev_LstPtosVenta.SelectedItems(conta).ToString + "',"
            Next
            VarTerritorio.Var_PtosVenta = VarTerritorio.Var_PtosVenta.Remove(VarTerritorio.Var_PtosVenta.Length - 1, 1).Trim
            VarTerritorio.Var_PtosVenta_Consulta = VarTerritorio.Var_PtosVenta_Consulta.Remove(VarTerritorio.Var_PtosVenta_Consulta.Length - 1, 1).Trim
        End If

        'Provincias
        If Dev_LstProvincia.SelectedItems.Count > 0 Then
            For conta = 0 To Dev_LstProvincia.SelectedItems.Count - 1
                ' Provinces follow the region pattern; the province is the last territory list
                ' with a _Consulta copy.
                VarTerritorio.Var_Provincia = VarTerritorio.Var_Provincia +
                    Dev_LstProvincia.SelectedItems(conta).ToString.Substring(0, InStr(Dev_LstProvincia.SelectedItems(conta).ToString, " | ") - 1) + ","
                VarTerritorio.Var_Provincia_Consulta = VarTerritorio.Var_Provincia_Consulta + "'" + Dev_LstProvincia.SelectedItems(conta).ToString + "',"
            Next
            VarTerritorio.Var_Provincia = VarTerritorio.Var_Provincia.Remove(VarTerritorio.Var_Provincia.Length - 1, 1).Trim
            VarTerritorio.Var_Provincia_Consulta = VarTerritorio.Var_Provincia_Consulta.Remove(VarTerritorio.Var_Provincia_Consulta.Length - 1, 1).Trim
        End If

        'Municipios
        If Dev_LstMunicipio.SelectedItems.Count > 0 Then
            For conta = 0 To Dev_LstMunicipio.SelectedItems.Count - 1
                ' Municipalities have no code part: the trimmed full text is quoted with single
                ' quotes doubled, and there is no _Consulta field.
                VarTerritorio.Var_Municipio = VarTerritorio.Var_Municipio +
                    "'" + Replace(Dev_LstMunicipio.SelectedItems(conta).ToString.Trim, "'", "''") + "',"
            Next
            VarTerritorio.Var_Municipio = VarTerritorio.Var_Municipio.Remove(VarTerritorio.Var_Municipio.Length - 1, 1)
        End If

        'cp
        If Dev_LstCP.SelectedItems.Count > 0 Then
            For conta = 0 To Dev_LstCP.SelectedItems.Count - 1
                ' Postcodes are trimmed and quoted with no quote doubling.
                VarTerritorio.Var_Cp = VarTerritorio.Var_Cp +
                    "'" + Dev_LstCP.SelectedItems(conta).ToString.Trim + "',"
            Next
            VarTerritorio.Var_Cp = VarTerritorio.Var_Cp.Remove(VarTerritorio.Var_Cp.Length - 1, 1)
        End If

        'RENTING
        If Dev_LstRenting.SelectedItems.Count > 0 Then
            For conta = 0 To Dev_LstRenting.SelectedItems.Count - 1
                ' Renting values are trimmed and quoted.
                VarCanales.Var_Renting = VarCanales.Var_Renting +
                    "'" + Dev_LstRenting.SelectedItems(conta).ToString.Trim + "',"
            Next
            VarCanales.Var_Renting = VarCanales.Var_Renting.Remove(VarCanales.Var_Renting.Length - 1, 1)
        End If

        'Canales
        If Dev_LstCanales.SelectedItems.Count > 0 Then
            For conta = 0 To Dev_LstCanales.SelectedItems.Count - 1
                ' Channels are trimmed and quoted.
                VarCanales.Var_Canales = VarCanales.Var_Canales +
                    "'" + Dev_LstCanales.SelectedItems(conta).ToString.Trim + "',"
            Next
            VarCanales.Var_Canales = VarCanales.Var_Canales.Remove(VarCanales.Var_Canales.Length - 1, 1)
        End If

        'SubCanales
        If Dev_LstSubCanales.SelectedItems.Count > 0 Then
            For conta = 0 To Dev_LstSubCanales.SelectedItems.Count - 1
                ' Subchannels fill two fields from the same trimmed text: the full value here, and
                ' below the value without its first four characters.
                VarCanales.Var_SubCanales = VarCanales.Var_SubCanales +
                    "'" + Dev_LstSubCanales.SelectedItems(conta).ToString.Trim + "',"
                ' For "ABC Retail" the second field gets "'Retail'" because Substring(4, Length -
                ' 4) skips "ABC ". An item shorter than four characters after trimming makes
                ' Substring throw.
                VarCanales.Var_SubCanales2 = VarCanales.Var_SubCanales2 +
                    "'" + Dev_LstSubCanales.SelectedItems(conta).ToString.Trim.Substring(4, Dev_LstSubCanales.SelectedItems(conta).ToString.Trim.Length - 4) + "',"

            Next
            VarCanales.Var_SubCanales = VarCanales.Var_SubCanales.Remove(VarCanales.Var_SubCanales.Length - 1, 1)
            VarCanales.Var_SubCanales2 = VarCanales.Var_SubCanales2.Remove(VarCanales.Var_SubCanales2.Length - 1, 1)
        End If

        'tipo matricula
        If Dev_LstTipoMatricula.SelectedItems.Count > 0 Then
            For conta = 0 To Dev_LstTipoMatricula.SelectedItems.Count - 1
                ' Registration type takes the code before " | " like the territory lists, but
                ' quotes each code, so the result is "'A','B'" rather than A,B.
                VarCanales.Var_TipoMatricula = VarCanales.Var_TipoMatricula +
                    "'" + Dev_LstTipoMatricula.SelectedItems(conta).ToString.Substring(0, InStr(Dev_LstTipoMatricula.SelectedItems(conta).ToString, " | ") - 1) + "',"
                VarCanales.Var_TipoMatricula_Consulta = VarCanales.Var_TipoMatricula_Consulta + "'" + Dev_LstTipoMatricula.SelectedItems(conta).ToString + "',"
            Next
            VarCanales.Var_TipoMatricula = VarCanales.Var_TipoMatricula.Remove(VarCanales.Var_TipoMatricula.Length - 1, 1)
            ' Only the _Consulta field is trimmed here; the code field keeps whatever spaces the
            ' items had before the separator.
            VarCanales.Var_TipoMatricula_Consulta = VarCanales.Var_TipoMatricula_Consulta.Remove(VarCanales.Var_TipoMatricula_Consulta.Length - 1, 1).Trim
        End If

        'Actividad
        If Dev_LstActividad.SelectedItems.Count > 0 Then
            For conta = 0 To Dev_LstActividad.SelectedItems.Count - 1
                ' Activity uses the quoted code plus full-text pair, like registration type.
                VarCanales.Var_Actividad = VarCanales.Var_Actividad +
                    "'" + Dev_LstActividad.SelectedItems(conta).ToString.Substring(0, InStr(Dev_LstActividad.SelectedItems(conta).ToString, " | ") - 1) + "',"
                VarCanales.Var_Actividad_Consulta = VarCanales.Var_Actividad_Consulta + "'" + Dev_LstActividad.SelectedItems(conta).ToString + "',"
            Next
            VarCanales.Var_Actividad = VarCanales.Var_Actividad.Remove(VarCanales.Var_Actividad.Length - 1, 1)
            VarCanales.Var_Actividad_Consulta = VarCanales.Var_Actividad_Consulta.Remove(VarCanales.Var_Actividad_Consulta.Length - 1, 1)
        End If

        'Servicios
        If Dev_LstServicio.SelectedItems.Count > 0 Then
            For conta = 0 To Dev_LstServicio.SelectedItems.Count - 1
                ' Service uses the same quoted code plus full-text pair.
                VarCanales.Var_Servicio = VarCanales.Var_Servicio +
                    "'" + Dev_LstServicio.SelectedItems(conta).ToString.Substring(0, InStr(Dev_LstServicio.SelectedItems(conta).ToString, " | ") - 1) + "',"
                VarCanales.Var_Servicio_Consulta = VarCanales.Var_Servicio_Consulta + "'" + Dev_LstServicio.SelectedItems(conta).ToString + "',"
            Next
            VarCanales.Var_Servicio = VarCanales.Var_Servicio.Remove(VarCanales.Var_Servicio.Length - 1, 1)
            VarCanales.Var_Servicio_Consulta = VarCanales.Var_Servicio_Consulta.Remove(VarCanales.Var_Servicio_Consulta.Length - 1, 1)
        End If

        'Eficiencia
        If Dev_LstEficiencia.SelectedItems.Count > 0 Then
            ' Efficiency values are trimmed and quoted, and this is the last field the method
            ' fills.
            For conta = 0 To Dev_LstEficiencia.SelectedItems.Count - 1
                VarEficiencia.Var_Eficiencia = VarEficiencia.Var_Eficiencia +
                    "'" + Dev_LstEficiencia.SelectedItems(conta).ToString.Trim + "',"
            Next
            If VarEficiencia.Var_Eficiencia.Length > 0 Then VarEficiencia.Var_Eficiencia = VarEficiencia.Var_Eficiencia.Remove(VarEficiencia.Var_Eficiencia.Length - 1, 1)
        End If
    End Sub

End Class
