' Turns the selections in the filter tab's DevExpress list boxes into comma-separated value lists
' stored in the shared VarProducto and VarTerritorio fields, after clearing those fields and the
' VarCanales and VarEficiencia fields. Each list box is read the same way: its selected items are
' concatenated with a trailing comma, and the last comma is then removed. Text columns are wrapped
' in single quotes, and numeric-looking columns are written bare, with every hyphen turned into
' "0". Territory boxes yield two strings each: the leading code before " | ", and the full quoted
' item text. The segment box also yields a parenthesised "CC between" expression and a display
' footer.
Imports ZENVORIO.Declaraciones
Imports NorraNix
Imports System.Data.SqlClient

Partial Public Class frmInvasiones
    Inherits DevExpress.XtraEditors.XtraForm

#Region "PESTAÑA FILTROS"


    ''' <summary>
    ''' Must run before any code reads the Var* fields for the current filter state, because each
    ''' field is rebuilt from scratch here. Most boxes leave their field empty when nothing is
    ''' selected. Only the Licencias and Mercado boxes fall back to listing every item, so an empty
    ''' field elsewhere means "no filter on this column".
    ''' </summary>
    Public Sub ComprobarSelectores()

        'PRODUCTO
        VarProducto.Var_Licencias = ""
        ' The clearing is required because every block below appends with &. Without it, a second
        ' call would concatenate the new selection onto the previous one, for example
        ' "'A','B''C'".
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
        VarProducto.Var_SEG_CC = ""
        VarProducto.Var_SEG_CC_footer = ""
        VarProducto.Var_SEGCC_Consultas = ""

        'TERRITORIO
        VarTerritorio.Var_Region = ""
        VarTerritorio.Var_Zona = ""
        VarTerritorio.Var_Concesion = ""
        VarTerritorio.Var_PtosVenta = ""
        VarTerritorio.Var_Provincia = ""
        VarTerritorio.Var_Municipio = ""
        VarTerritorio.Var_Cp = ""
        VarTerritorio.Var_Region_Consulta = ""
        VarTerritorio.Var_Zona_Consulta = ""
        VarTerritorio.Var_Concesion_Consulta = ""
        VarTerritorio.Var_PtosVenta_Consulta = ""
        VarTerritorio.Var_Provincia_Consulta = ""

        'CANALES
        VarCanales.Var_Renting = ""
        ' Nothing further down in this method assigns the VarCanales or VarEficiencia fields.
        ' After a call they stay empty until other code fills them.
        VarCanales.Var_Canales = ""
        VarCanales.Var_SubCanales = ""
        VarCanales.Var_TipoMatricula = ""
        VarCanales.Var_TipoMatricula_Consulta = ""
        VarCanales.Var_Actividad = ""
        VarCanales.Var_Actividad_Consulta = ""
        VarCanales.Var_Servicio = ""
        VarCanales.Var_Servicio_Consulta = ""


        'EFICIENCIA
        VarEficiencia.Var_Eficiencia = ""

        'PRODUCTO
        ')))))))))))))))))))))))))))))))))))))))))))))))))))))))))))))))))))))))))))))))))))))))))))
        If ((UserInfo.Product = "2wm") OrElse (UserInfo.Product = "2wm_2012")) Then
            ' Licencias is built only when UserInfo.Product is exactly "2wm" or "2wm_2012"; for
            ' any other product it stays empty. With no selection, every item in the box is used
            ' instead, so the field is never empty while the box has items.
            If Me.Dev_LstLicencias.SelectedItems.Count > 0 Then
                For i = 0 To Me.Dev_LstLicencias.SelectedItems.Count - 1
                    VarProducto.Var_Licencias = VarProducto.Var_Licencias & "'" & Me.Dev_LstLicencias.SelectedItems(i).ToString.Trim & "',"
                Next
            Else
                ' Fallback branch: quotes every trimmed item, for example items A and B give
                ' "'A','B',". The comma is trimmed below.
                For i = 0 To Me.Dev_LstLicencias.Items.Count - 1
                    VarProducto.Var_Licencias = VarProducto.Var_Licencias & "'" & Me.Dev_LstLicencias.Items(i).ToString.Trim & "',"
                Next
            End If
            'Quitamos ultima coma
            If VarProducto.Var_Licencias.Length > 0 Then
                ' The Length check matters here because the fallback loop runs zero times on an
                ' empty box. Remove(Length - 1, 1) on an empty string would then throw.
                VarProducto.Var_Licencias = VarProducto.Var_Licencias.Remove(VarProducto.Var_Licencias.Length - 1, 1)
            End If
        End If

        ' Mercado follows the same rule as Licencias but has no product condition. Selected items
        ' are used when there are any, otherwise all items, each trimmed and single-quoted.
        If Me.Dev_LstMercado.SelectedItems.Count > 0 Then
            For i = 0 To Me.Dev_LstMercado.SelectedItems.Count - 1
                VarProducto.Var_Mercado = VarProducto.Var_Mercado & "'" & Me.Dev_LstMercado.SelectedItems(i).ToString.Trim & "',"
            Next
        Else
            For i = 0 To Me.Dev_LstMercado.Items.Count - 1
                VarProducto.Var_Mercado = VarProducto.Var_Mercado & "'" & Me.Dev_LstMercado.Items(i).ToString.Trim & "',"
            Next
        End If
        'Quitamos ultima coma
        If VarProducto.Var_Mercado.Length > 0 Then
            ' Drops the trailing comma, so "'X','Y'," becomes "'X','Y'". An empty box leaves the
            ' field empty.
            VarProducto.Var_Mercado = VarProducto.Var_Mercado.Remove(VarProducto.Var_Mercado.Length - 1, 1)
        End If

        'SegCC
        ')))))))))))))))))))))))))))))))))))))))))))))))))))))))))))))))))))))))))))))))))))))))))
        If Me.Dev_LstSegCC.SelectedItems.Count > 0 Then
            ' Scratch buffer for one segment item at a time; it is overwritten on each iteration.
            Dim segCC As String = ""

            For i = 0 To Me.Dev_LstSegCC.SelectedItems.Count - 1
                ' Quoted list of the untrimmed item text, for example
                ' "'{1000-1400}','{1401-1600}',". The last comma is removed after the loop.
                VarProducto.Var_SEGCC_Consultas = VarProducto.Var_SEGCC_Consultas & "'" & Me.Dev_LstSegCC.SelectedItems(i).ToString & "',"
                ' Footer text for display: the raw items separated by two spaces. The trailing
                ' spaces are never removed.
                VarProducto.Var_SEG_CC_footer = VarProducto.Var_SEG_CC_footer & Me.Dev_LstSegCC.SelectedItems(i).ToString & "  "

                ' Strips both braces, so "{1000-1400}" becomes "1000-1400" before splitting on the
                ' hyphen.
                segCC = Replace(Me.Dev_LstSegCC.SelectedItems(i).ToString.Trim, "{", "")
                segCC = Replace(segCC, "}", "")
                Dim aux_segCC() As String
                aux_segCC = Split(segCC, "-")
                ' Takes the first and last hyphen-separated parts as integers: "1000-1400" gives "
                ' CC between 1000 and 1400 or". A part with no hyphen, such as "1200", gives
                ' "between 1200 and 1200". A part that is not numeric makes CInt throw
                ' InvalidCastException.
                segCC = " CC between " & CInt(aux_segCC(0)) & " and " & CInt(aux_segCC(UBound(aux_segCC))) & " or"

                VarProducto.Var_SEG_CC = VarProducto.Var_SEG_CC & segCC
            Next
            ' Removing two characters drops the final "or" but keeps its leading space. Two items
            ' give "( CC between 1000 and 1400 or CC between 1401 and 1600 )". This Remove is
            ' reached only when at least one item was selected, so the string is never shorter
            ' than two characters.
            VarProducto.Var_SEG_CC = "(" & VarProducto.Var_SEG_CC.Remove(VarProducto.Var_SEG_CC.Length - 2, 2) & ")"
            VarProducto.Var_SEGCC_Consultas = VarProducto.Var_SEGCC_Consultas.Remove(VarProducto.Var_SEGCC_Consultas.Length - 1, 1)

        Else
        End If

        'Segmento
        ')))))))))))))))))))))))))))))))))))))))))))))))))))))))))))))))))))))))))))))))))))))))))
        If Me.Dev_LstSegmento.SelectedItems.Count > 0 Then
            ' Segmento, SubSegmento, Marca, Modelo, BodyType, Traccion, Fuel and Cambio all use
            ' this pattern. Each item is single-quoted as ToString returns it, without Trim, and
            ' the field stays empty when nothing is selected.
            For i = 0 To Me.Dev_LstSegmento.SelectedItems.Count - 1
                VarProducto.Var_Seg = VarProducto.Var_Seg & "'" & Me.Dev_LstSegmento.SelectedItems(i).ToString & "',"
            Next
            ' Safe without a Length check: the branch runs only with Count > 0, so at least one
            ' "'x'," was appended.
            VarProducto.Var_Seg = VarProducto.Var_Seg.Remove(VarProducto.Var_Seg.Length - 1, 1)
        Else
        End If

        'SubSegmento
        ')))))))))))))))))))))))))))))))))))))))))))))))))))))))))))))))))))))))))))))))))))))))
        If Me.Dev_LstSubSegmento.SelectedItems.Count > 0 Then
            For i = 0 To Me.Dev_LstSubSegmento.SelectedItems.Count - 1
                VarProducto.Var_SubSeg = VarProducto.Var_SubSeg & "'" & Me.Dev_LstSubSegmento.SelectedItems(i).ToString & "',"
            Next
            VarProducto.Var_SubSeg = VarProducto.Var_SubSeg.Remove(VarProducto.Var_SubSeg.Length - 1, 1)
        Else
        End If

        'MARCA
        ')))))))))))))))))))))))))))))))))))))))))))))))))))))))))))))))))))))))))))))))))))))))))
        If Me.Dev_LstMarca.SelectedItems.Count > 0 Then
            For i = 0 To Me.Dev_LstMarca.SelectedItems.Count - 1
                VarProducto.Var_Marca = VarProducto.Var_Marca & "'" & Me.Dev_LstMarca.SelectedItems(i).ToString & "',"
            Next
            VarProducto.Var_Marca = VarProducto.Var_Marca.Remove(VarProducto.Var_Marca.Length - 1, 1)
        Else
        End If

        'MODELO
        ')))))))))))))))))))))))))))))))))))))))))))))))))))))))))))))))))))))))))))))))))))))))))
        If Me.Dev_LstModelo.SelectedItems.Count > 0 Then
            For i = 0 To Me.Dev_LstModelo.SelectedItems.Count - 1
                VarProducto.Var_Modelo = VarProducto.Var_Modelo & "'" & Me.Dev_LstModelo.SelectedItems(i).ToString & "',"
            Next
            VarProducto.Var_Modelo = VarProducto.Var_Modelo.Remove(VarProducto.Var_Modelo.Length - 1, 1)
        Else
        End If


        'MODEL YEAR
        ')))))))))))))))))))))))))))))))))))))))))))))))))))))))))))))))))))))))))))))))))))))))))
        If Me.Dev_LstModelYear.SelectedItems.Count > 0 Then
            For i = 0 To Me.Dev_LstModelYear.SelectedItems.Count - 1
                ' Model years are written bare and untrimmed, for example "2019,2020". The result
                ' suits a numeric IN list rather than a quoted text list.
                VarProducto.Var_ModelYear = VarProducto.Var_ModelYear & Me.Dev_LstModelYear.SelectedItems(i).ToString & ","
            Next
            VarProducto.Var_ModelYear = VarProducto.Var_ModelYear.Remove(VarProducto.Var_ModelYear.Length - 1, 1)
        Else
        End If

        'SERIE AÑO
        ')))))))))))))))))))))))))))))))))))))))))))))))))))))))))))))))))))))))))))))))))))))))))
        If Me.Dev_LstSerieAño.SelectedItems.Count > 0 Then
            For i = 0 To Me.Dev_LstSerieAño.SelectedItems.Count - 1
                ' Bare, trimmed values with every hyphen replaced by "0". An item "-" becomes 0,
                ' so "2018,-" is stored as "2018,0".
                VarProducto.Var_SerieAnio = VarProducto.Var_SerieAnio & Replace(Me.Dev_LstSerieAño.SelectedItems(i).ToString.Trim, "-", "0") & ","
            Next
            VarProducto.Var_SerieAnio = VarProducto.Var_SerieAnio.Remove(VarProducto.Var_SerieAnio.Length - 1, 1)
        Else
        End If

        'SERIE MES
        ')))))))))))))))))))))))))))))))))))))))))))))))))))))))))))))))))))))))))))))))))))))))
        If Me.Dev_LstSerieMes.SelectedItems.Count > 0 Then
            For i = 0 To Me.Dev_LstSerieMes.SelectedItems.Count - 1
                ' SerieMes combines both treatments: each item is trimmed, its hyphens become "0",
                ' and the result is single-quoted, for example "'03','0'".
                VarProducto.Var_SerieMes = VarProducto.Var_SerieMes & "'" & Replace(Me.Dev_LstSerieMes.SelectedItems(i).ToString.Trim, "-", "0") & "',"
            Next
            VarProducto.Var_SerieMes = VarProducto.Var_SerieMes.Remove(VarProducto.Var_SerieMes.Length - 1, 1)
        Else
        End If

        'BODY TYPE
        ')))))))))))))))))))))))))))))))))))))))))))))))))))))))))))))))))))))))))))))))))))))))))
        If Me.Dev_LstBodyType.SelectedItems.Count > 0 Then
            For i = 0 To Me.Dev_LstBodyType.SelectedItems.Count - 1
                VarProducto.Var_BodyType = VarProducto.Var_BodyType & "'" & Me.Dev_LstBodyType.SelectedItems(i).ToString & "',"
            Next
            VarProducto.Var_BodyType = VarProducto.Var_BodyType.Remove(VarProducto.Var_BodyType.Length - 1, 1)
        Else
        End If

        'N Puertas
        ')))))))))))))))))))))))))))))))))))))))))))))))))))))))))))))))))))))))))))))))))))))))))
        If Me.Dev_LstNPtas.SelectedItems.Count > 0 Then
            For i = 0 To Me.Dev_LstNPtas.SelectedItems.Count - 1
                ' Same bare hyphen-to-zero form as SerieAnio; Emisiones, CC, NumCil, CV, Peso,
                ' Precio and Promocion below repeat it exactly.
                VarProducto.Var_NPtas = VarProducto.Var_NPtas & Replace(Me.Dev_LstNPtas.SelectedItems(i).ToString.Trim, "-", "0") & ","
            Next
            VarProducto.Var_NPtas = VarProducto.Var_NPtas.Remove(VarProducto.Var_NPtas.Length - 1, 1)
        Else
        End If

        'Traccion
        ')))))))))))))))))))))))))))))))))))))))))))))))))))))))))))))))))))))))))))))))))))))))))
        If Me.Dev_LstTraccion.SelectedItems.Count > 0 Then
            For i = 0 To Me.Dev_LstTraccion.SelectedItems.Count - 1
                VarProducto.Var_Traccion = VarProducto.Var_Traccion & "'" & Me.Dev_LstTraccion.SelectedItems(i).ToString & "',"
            Next
            VarProducto.Var_Traccion = VarProducto.Var_Traccion.Remove(VarProducto.Var_Traccion.Length - 1, 1)
        Else
        End If

        'Fuel
        ')))))))))))))))))))))))))))))))))))))))))))))))))))))))))))))))))))))))))))))))))))))))))
        If Me.Dev_LstFuel.SelectedItems.Count > 0 Then
            For i = 0 To Me.Dev_LstFuel.SelectedItems.Count - 1
                VarProducto.Var_Fuel = VarProducto.Var_Fuel & "'" & Me.Dev_LstFuel.SelectedItems(i).ToString & "',"
            Next
            VarProducto.Var_Fuel = VarProducto.Var_Fuel.Remove(VarProducto.Var_Fuel.Length - 1, 1)
        Else
        End If

        'Emisiones
        ')))))))))))))))))))))))))))))))))))))))))))))))))))))))))))))))))))))))))))))))))))))))))
        If Me.Dev_LstEmisiones.SelectedItems.Count > 0 Then
            For i = 0 To Me.Dev_LstEmisiones.SelectedItems.Count - 1
                VarProducto.Var_Emisiones = VarProducto.Var_Emisiones & Replace(Me.Dev_LstEmisiones.SelectedItems(i).ToString.Trim, "-", "0") & ","
            Next
            VarProducto.Var_Emisiones = VarProducto.Var_Emisiones.Remove(VarProducto.Var_Emisiones.Length - 1, 1)
        Else
        End If

        'CC
        ')))))))))))))))))))))))))))))))))))))))))))))))))))))))))))))))))))))))))))))))))))))))))
        If Me.Dev_LstCC.SelectedItems.Count > 0 Then
            For i = 0 To Me.Dev_LstCC.SelectedItems.Count - 1
                ' A hyphen anywhere in the text is replaced, not only a lone "-", so an item "1-2"
                ' would become "102".
                VarProducto.Var_CC = VarProducto.Var_CC & Replace(Me.Dev_LstCC.SelectedItems(i).ToString.Trim, "-", "0") & ","
            Next
            VarProducto.Var_CC = VarProducto.Var_CC.Remove(VarProducto.Var_CC.Length - 1, 1)
        Else
        End If

        'NumCil
        ')))))))))))))))))))))))))))))))))))))))))))))))))))))))))))))))))))))))))))))))))))))))))
        If Me.Dev_LstNumCil.SelectedItems.Count > 0 Then
            For i = 0 To Me.Dev_LstNumCil.SelectedItems.Count - 1
                VarProducto.Var_NumCil = VarProducto.Var_NumCil & Replace(Me.Dev_LstNumCil.SelectedItems(i).ToString.Trim, "-", "0") & ","
            Next
            VarProducto.Var_NumCil = VarProducto.Var_NumCil.Remove(VarProducto.Var_NumCil.Length - 1, 1)
        Else
        End If

        'CV
        ')))))))))))))))))))))))))))))))))))))))))))))))))))))))))))))))))))))))))))))))))))))))))
        If Me.Dev_LstCV.SelectedItems.Count > 0 Then
            For i = 0 To Me.Dev_LstCV.SelectedItems.Count - 1
                VarProducto.Var_CV = VarProducto.Var_CV & Replace(Me.Dev_LstCV.SelectedItems(i).ToString.Trim, "-", "0") & ","
            Next
            VarProducto.Var_CV = VarProducto.Var_CV.Remove(VarProducto.Var_CV.Length - 1, 1)
        Else
        End If

        'Cambio
        ')))))))))))))))))))))))))))))))))))))))))))))))))))))))))))))))))))))))))))))))))))))))))
        If Me.Dev_LstCambio.SelectedItems.Count > 0 Then
            For i = 0 To Me.Dev_LstCambio.SelectedItems.Count - 1
                VarProducto.Var_Cambio = VarProducto.Var_Cambio & "'" & Me.Dev_LstCambio.SelectedItems(i).ToString & "',"
            Next
            VarProducto.Var_Cambio = VarProducto.Var_Cambio.Remove(VarProducto.Var_Cambio.Length - 1, 1)
        Else
        End If

        'Peso
        ')))))))))))))))))))))))))))))))))))))))))))))))))))))))))))))))))))))))))))))))))))))))))
        If Me.Dev_LstPeso.SelectedItems.Count > 0 Then
            For i = 0 To Me.Dev_LstPeso.SelectedItems.Count - 1
                VarProducto.Var_Peso = VarProducto.Var_Peso & Replace(Me.Dev_LstPeso.SelectedItems(i).ToString.Trim, "-", "0") & ","
            Next
            VarProducto.Var_Peso = VarProducto.Var_Peso.Remove(VarProducto.Var_Peso.Length - 1, 1)
        Else
        End If

        'Precio
        ')))))))))))))))))))))))))))))))))))))))))))))))))))))))))))))))))))))))))))))))))))))))
        If Me.Dev_LstPrecio.SelectedItems.Count > 0 Then
            For i = 0 To Me.Dev_LstPrecio.SelectedItems.Count - 1
                VarProducto.Var_Precio = VarProducto.Var_Precio & Replace(Me.Dev_LstPrecio.SelectedItems(i).ToString.Trim, "-", "0") & ","
            Next
            VarProducto.Var_Precio = VarProducto.Var_Precio.Remove(VarProducto.Var_Precio.Length - 1, 1)
        Else
        End If

        'Promocion
        ')))))))))))))))))))))))))))))))))))))))))))))))))))))))))))))))))))))))))))))))))))))))))
        If Me.Dev_LstPromocion.SelectedItems.Count > 0 Then
            For i = 0 To Me.Dev_LstPromocion.SelectedItems.Count - 1
                ' Last of the bare numeric lists. As with the others, no selection leaves the
                ' field empty rather than listing all items.
                VarProducto.Var_Promocion = VarProducto.Var_Promocion & Replace(Me.Dev_LstPromocion.SelectedItems(i).ToString.Trim, "-", "0") & ","
            Next
            VarProducto.Var_Promocion = VarProducto.Var_Promocion.Remove(VarProducto.Var_Promocion.Length - 1, 1)
        Else
        End If

        'Version
        ')))))))))))))))))))))))))))))))))))))))))))))))))))))))))))))))))))))))))))))))))))))))))
        If Me.Dev_LstVersion.SelectedItems.Count > 0 Then
            For i = 0 To Me.Dev_LstVersion.SelectedItems.Count - 1
                ' Embedded single quotes are doubled so the value stays inside its own quoted
                ' literal: O'X becomes 'O''X'. The item is not trimmed.
                VarProducto.Var_Version = VarProducto.Var_Version & "'" & Me.Dev_LstVersion.SelectedItems(i).ToString.Replace("'", "''") & "',"
            Next
            VarProducto.Var_Version = VarProducto.Var_Version.Remove(VarProducto.Var_Version.Length - 1, 1)
        Else
        End If

        'TERRITORIO
        ')))))))))))))))))))))))))))))))))))))))))))))))))))))))))))))))))))))))))))))))))))))))))
        'Region
        ')))))))))))))))))))))))))))))))))))))))))))))))))))))))))))))))))))))))))))))))))))))))))))
        If Me.Dev_LstRegiones.SelectedItems.Count > 0 Then
            For i = 0 To Me.Dev_LstRegiones.SelectedItems.Count - 1
                ' Items are expected as "code | description". InStr is 1-based, so for "12 |
                ' Norte" it returns 3, and Substring(0, 2) gives "12". An item without " | " makes
                ' InStr return 0, and Substring(0, -1) then throws ArgumentOutOfRangeException.
                VarTerritorio.Var_Region = VarTerritorio.Var_Region & Me.Dev_LstRegiones.SelectedItems(i).ToString.Substring(0, InStr(Me.Dev_LstRegiones.SelectedItems(i).ToString, " | ") - 1) & ","
                ' The Consulta variant keeps the whole item, separator included, single-quoted:
                ' "'12 | Norte',".
                VarTerritorio.Var_Region_Consulta = VarTerritorio.Var_Region_Consulta & "'" & Me.Dev_LstRegiones.SelectedItems(i).ToString & "',"
            Next
            ' After the comma is removed, the outer Trim only clears spaces at the two ends of the
            ' joined string. Spaces next to inner commas remain.
            VarTerritorio.Var_Region = VarTerritorio.Var_Region.Remove(VarTerritorio.Var_Region.Length - 1, 1).Trim
            VarTerritorio.Var_Region_Consulta = VarTerritorio.Var_Region_Consulta.Remove(VarTerritorio.Var_Region_Consulta.Length - 1, 1).Trim
        Else
        End If

        'Zonas
        ')))))))))))))))))))))))))))))))))))))))))))))))))))))))))))))))))))))))))))))))))))))))))
        If Me.Dev_LstZonas.SelectedItems.Count > 0 Then
            For i = 0 To Me.Dev_LstZonas.SelectedItems.Count - 1
                ' Zonas, Concesiones, PtosVenta and Provincia below repeat the Region logic
                ' exactly. Each needs " | " in every selected item, and each produces a bare code
                ' list plus a quoted full-text list.
                VarTerritorio.Var_Zona = VarTerritorio.Var_Zona & Me.Dev_LstZonas.SelectedItems(i).ToString.Substring(0, InStr(Me.Dev_LstZonas.SelectedItems(i).ToString, " | ") - 1) & ","
                VarTerritorio.Var_Zona_Consulta = VarTerritorio.Var_Zona_Consulta & "'" & Me.Dev_LstZonas.SelectedItems(i).ToString & "',"
            Next
            VarTerritorio.Var_Zona = VarTerritorio.Var_Zona.Remove(VarTerritorio.Var_Zona.Length - 1, 1).Trim
            VarTerritorio.Var_Zona_Consulta = VarTerritorio.Var_Zona_Consulta.Remove(VarTerritorio.Var_Zona_Consulta.Length - 1, 1).Trim
        Else
        End If

        'Concesiones
        ')))))))))))))))))))))))))))))))))))))))))))))))))))))))))))))))))))))))))))))))))))))))))
        If Me.Dev_LstConcesiones.SelectedItems.Count > 0 Then
            For i = 0 To Me.Dev_LstConcesiones.SelectedItems.Count - 1
                VarTerritorio.Var_Concesion = VarTerritorio.Var_Concesion & Me.Dev_LstConcesiones.SelectedItems(i).ToString.Substring(0, InStr(Me.Dev_LstConcesiones.SelectedItems(i).ToString, " | ") - 1) & ","
                VarTerritorio.Var_Concesion_Consulta = VarTerritorio.Var_Concesion_Consulta & "'" & Me.Dev_LstConcesiones.SelectedItems(i).ToString & "',"
            Next
            VarTerritorio.Var_Concesion = VarTerritorio.Var_Concesion.Remove(VarTerritorio.Var_Concesion.Length - 1, 1).Trim
            VarTerritorio.Var_Concesion_Consulta = VarTerritorio.Var_Concesion_Consulta.Remove(VarTerritorio.Var_Concesion_Consulta.Length - 1, 1).Trim
        Else
        End If

        'Puntos de Venta
        ')))))))))))))))))))))))))))))))))))))))))))))))))))))))))))))))))))))))))))))))))))))))))
        If Me.Dev_LstPtosVenta.SelectedItems.Count > 0 Then
            For i = 0 To Me.Dev_LstPtosVenta.SelectedItems.Count - 1
                ' Sales points follow the same code extraction. A description containing " | "
                ' more than once still cuts at the first occurrence.
                VarTerritorio.Var_PtosVenta = VarTerritorio.Var_PtosVenta & Me.Dev_LstPtosVenta.SelectedItems(i).ToString.Substring(0, InStr(Me.Dev_LstPtosVenta.SelectedItems(i).ToString, " | ") - 1) & ","
                VarTerritorio.Var_PtosVenta_Consulta = VarTerritorio.Var_PtosVenta_Consulta & "'" & Me.Dev_LstPtosVenta.SelectedItems(i).ToString & "',"
            Next
            VarTerritorio.Var_PtosVenta = VarTerritorio.Var_PtosVenta.Remove(VarTerritorio.Var_PtosVenta.Length - 1, 1).Trim
            VarTerritorio.Var_PtosVenta_Consulta = VarTerritorio.Var_PtosVenta_Consulta.Remove(VarTerritorio.Var_PtosVenta_Consulta.Length - 1, 1).Trim
        Else
        End If

        'Provincias
        ')))))))))))))))))))))))))))))))))))))))))))))))))))))))))))))))))))))))))))))))))))))))))
        If Me.Dev_LstProvincia.SelectedItems.Count > 0 Then
            For i = 0 To Me.Dev_LstProvincia.SelectedItems.Count - 1
                ' Provinces are the last box parsed with the " | " rule. Municipio and CP below
                ' use plain quoted text instead.
                VarTerritorio.Var_Provincia = VarTerritorio.Var_Provincia & Me.Dev_LstProvincia.SelectedItems(i).ToString.Substring(0, InStr(Me.Dev_LstProvincia.SelectedItems(i).ToString, " | ") - 1) & ","
                VarTerritorio.Var_Provincia_Consulta = VarTerritorio.Var_Provincia_Consulta & "'" & Me.Dev_LstProvincia.SelectedItems(i).ToString & "',"
            Next
            VarTerritorio.Var_Provincia = VarTerritorio.Var_Provincia.Remove(VarTerritorio.Var_Provincia.Length - 1, 1).Trim
            VarTerritorio.Var_Provincia_Consulta = VarTerritorio.Var_Provincia_Consulta.Remove(VarTerritorio.Var_Provincia_Consulta.Length - 1, 1).Trim
        Else
        End If

        'MUNICIPIOS
        ')))))))))))))))))))))))))))))))))))))))))))))))))))))))))))))))))))))))))))))))))))))))))
        If Me.Dev_LstMunicipio.SelectedItems.Count > 0 Then
            For i = 0 To Me.Dev_LstMunicipio.SelectedItems.Count - 1
                ' Municipality names are trimmed, their embedded single quotes are doubled, and
                ' then the whole name is wrapped in quotes. Unlike the other territory boxes there
                ' is no " | " parsing and no Consulta copy.
                VarTerritorio.Var_Municipio = VarTerritorio.Var_Municipio & "'" & Replace(Me.Dev_LstMunicipio.SelectedItems(i).ToString.Trim, "'", "''") & "',"
            Next
            VarTerritorio.Var_Municipio = VarTerritorio.Var_Municipio.Remove(VarTerritorio.Var_Municipio.Length - 1, 1)
        Else
        End If

        'CP
        ')))))))))))))))))))))))))))))))))))))))))))))))))))))))))))))))))))))))))))))))))))))))))
        If Me.Dev_LstCP.SelectedItems.Count > 0 Then
            For i = 0 To Me.Dev_LstCP.SelectedItems.Count - 1
                ' Postal codes are trimmed and quoted as text, so leading zeros survive, for
                ' example '08001'.
                VarTerritorio.Var_Cp = VarTerritorio.Var_Cp & "'" & Me.Dev_LstCP.SelectedItems(i).ToString.Trim & "',"
            Next
            ' Final trailing-comma removal. As with every block except Licencias and Mercado, this
            ' runs only when at least one item is selected.
            VarTerritorio.Var_Cp = VarTerritorio.Var_Cp.Remove(VarTerritorio.Var_Cp.Length - 1, 1)
        Else
        End If

    End Sub

#End Region



End Class
