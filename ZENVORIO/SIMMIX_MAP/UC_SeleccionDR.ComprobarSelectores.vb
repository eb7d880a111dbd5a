' Converts the selections in this control's list boxes into comma-separated SQL value lists held
' in VarProducto, VarTerritorio, VarCanales and VarEficiencia, fills the activity and service
' lists from the claves table, and resets the layout of the filter group boxes.
' ComprobarSelectores drives the flow by reinitialising each holder just before the matching
' ComprobarSelectores* routine fills it. SelectedItemsToSQLString is the shared formatter.
' ItemsToSQLString only supplies every item as a fallback for licences and market when nothing is
' selected. The key and mouse handlers clear ultimaConsulta after user changes, and the cargando
' flag, raised by DeseleccionarCombo, suppresses that during programmatic changes.
Imports PELRAVEL_Base
Imports ZENVORIO.SIMMIX_MAP.Declaraciones

Namespace SIMMIX_MAP
Partial Public Class UC_SeleccionDR
    Inherits DevExpress.XtraEditors.XtraUserControl

    ''' <summary>
    ''' Lists are loaded as "ID | TIPO" so that the "|" splitter in ComprobarSelectoresCanales can
    ''' recover the ID. For the galvaliaVO product the list is not reloaded, but any existing items are
    ''' still deselected.
    ''' </summary>
    Public Sub RellenarActividad()

        ' For galvaliaVO the query block is skipped, so the list keeps whatever items it already
        ' had and only the deselection loop below runs.
        If UserInfo.Product <> "galvaliaVO" Then

            Dim tSql As String = String.Empty
            Dim objDS As DataSet

            Dev_LstActividad.Items.Clear()

            ' The product name has its apostrophes doubled so it stays inside the quoted SQL
            ' literal. ORDER BY ID makes the list order follow the IDs.
            tSql = String.Format("SELECT ID, TIPO FROM administraciononline.dbo.claves where producto='{0}' and clave='PFPJ' ORDER BY ID", Replace(UserInfo.Product, "'", "''"))
            objDS = New DataSet
            ' The result table is requested under the name "Table", which is the name the
            ' following lines read it by.
            objDS = WebDs.MyReader(tSql, True, "PASSWORD_PLACEHOLDER", "Table", UserInfo.DataBase)
            ' When the query returns no rows the list stays empty after the Clear above.
            If objDS.Tables("Table").Rows.Count > 0 Then

                For r As Integer = 0 To objDS.Tables("Table").Rows.Count - 1

                    ' Each row becomes, for example, ID 3 and TIPO "X" giving "3 | X". Splitting
                    ' on "|" and trimming later gives back "3".
                    Dev_LstActividad.Items.Add(String.Format("{0} | {1}", objDS.Tables("Table").Rows(r)(0), objDS.Tables("Table").Rows(r)(1)))


                Next
            End If
        End If

        ' Runs for every product, so no earlier selection carries into the next
        ' ComprobarSelectoresCanales call.
        For i As Int32 = 0 To Dev_LstActividad.ItemCount - 1
            Dev_LstActividad.SetSelected(i, False)
        Next

    End Sub

    ''' <summary>
    ''' Hides every filter group box and restores its caption, position and size. For the products
    ''' "2wm" and "2wm_2012", several groups get different captions or slots in the right-hand
    ''' column, so the layout depends on UserInfo.Product at the time of the call.
    ''' </summary>
    Private Sub OcultarTodos()

        With GrpLicencias
            .Visible = False
            .Text = "Licencias"
            .Location = New Point(3, 8)
            .Size = New Size(130, 87)
        End With

        With GrpMercado
            .Visible = False
            .Text = "Mercado"
            .Location = New Point(3, 97)
            .Size = New Size(130, 87)
        End With

        With GrpSegCC
            .Visible = False
            .Text = "Segmento CC."
            .Location = New Point(3, 186)
            .Size = New Size(130, 87)
        End With

        With GrpSegmento
            .Visible = False
            .Text = "Segmento"
            .Location = New Point(136, 8)
            .Size = New Size(128, 130)
        End With

        With GrpSubSegmento
            .Visible = False
            .Text = "Sub Segmento"
            .Location = New Point(136, 143)
            .Size = New Size(128, 130)
        End With

        With GrpMarca
            .Visible = False
            .Text = "Marca"
            .Location = New Point(267, 8)
            .Size = New Size(130, 381)
        End With

        With GrpModelo
            .Visible = False
            .Text = "Modelo"
            ' For the 2wm products Modelo shrinks to a single-row slot at (533,228) instead of the
            ' tall column at x=399.
            If UserInfo.Product = "2wm" OrElse UserInfo.Product = "2wm_2012" Then
                .Location = New Point(533, 228)
                .Size = New Size(103, 23)
            Else
                .Location = New Point(399, 8)
                .Size = New Size(130, 381)
            End If

        End With

        With GrpModelYear
            .Visible = False
            .Text = "Serie"
            .Location = New Point(533, 8)
            .Size = New Size(103, 23)
        End With

        With GrpSerieAño
            .Visible = False
            ' For the 2wm products this group becomes "Año Cese" in the right-hand column.
            ' Otherwise it is "Año Serie" in the column at x=705.
            If UserInfo.Product = "2wm" OrElse UserInfo.Product = "2wm_2012" Then
                .Text = "Año Cese"
                .Location = New Point(533, 8)
                .Size = New Size(103, 23)
            Else
                .Text = "Año Serie"
                .Location = New Point(705, 130)
                .Size = New Size(103, 23)
            End If

        End With

        With GrpSerieMes
            .Visible = False
            If UserInfo.Product = "2wm" OrElse UserInfo.Product = "2wm_2012" Then
                .Text = "Mes Cese"
                .Location = New Point(533, 28)
                .Size = New Size(103, 23)
            Else
                .Text = "Mes Serie"
                .Location = New Point(705, 105)
                .Size = New Size(103, 23)
            End If
        End With

        With GrpBodytype
            .Visible = False
            .Text = "BodyType"
            .Location = New Point(533, 28)
            .Size = New Size(103, 23)
        End With

        ' The caption depends on the product, but the slot at (533,48) is the same for both.
        With GrpBatalla
            .Visible = False
            If UserInfo.Product = "2wm" OrElse UserInfo.Product = "2wm_2012" Then
                .Text = "Cicl."
            Else
                .Text = "Batalla/NºPuertas"
            End If

            .Location = New Point(533, 48)
            .Size = New Size(103, 23)
        End With

        ' Gets the same caption and slot as GrpBatalla.
        With GrpNPtas
            .Visible = False
            If UserInfo.Product = "2wm" OrElse UserInfo.Product = "2wm_2012" Then
                .Text = "Cicl."
            Else
                .Text = "Batalla/NºPuertas"
            End If
            .Location = New Point(533, 48)
            .Size = New Size(103, 23)
        End With

        With GrpTraccion
            .Visible = False
            .Text = "Tracción"
            .Location = New Point(533, 68)
            .Size = New Size(103, 23)
        End With

        With GrpFuel
            .Visible = False
            If UserInfo.Product = "2wm" OrElse UserInfo.Product = "2wm_2012" Then
                .Text = "Fuel"
            Else
                .Text = "Fuel / Co2"
            End If
            .Location = New Point(533, 88)
            .Size = New Size(103, 23)
        End With

        With GrpEmisiones
            .Visible = False
            .Text = "Emisiones"
            ' Only the position changes with the product. The caption and size are fixed.
            If UserInfo.Product = "2wm" OrElse UserInfo.Product = "2wm_2012" Then
                .Location = New Point(533, 148)
                .Size = New Size(103, 23)
            Else
                .Location = New Point(705, 157)
                .Size = New Size(103, 23)
            End If

        End With

        With GrpCC
            .Visible = False
            .Text = "CC."
            .Location = New Point(533, 108)
            .Size = New Size(103, 23)
        End With

        With GrpNumCil
            .Visible = False
            ' For the 2wm products the cylinder group moves up to y=68. Otherwise it sits at
            ' y=148.
            If UserInfo.Product = "2wm" OrElse UserInfo.Product = "2wm_2012" Then
                .Text = "Cil."
                .Location = New Point(533, 68)
            Else
                .Text = "Nº Cilindros"
                .Location = New Point(533, 148)
            End If

            .Size = New Size(103, 23)
        End With

        With GrpCV
            .Visible = False
            .Text = "CV."
            .Location = New Point(533, 128)
            .Size = New Size(103, 23)
        End With

        With GrpCambio
            .Visible = False
            .Text = "Cambio"
            .Location = New Point(533, 168)
            .Size = New Size(103, 23)
        End With

        With GrpPeso
            .Visible = False
            If UserInfo.Product = "2wm" OrElse UserInfo.Product = "2wm_2012" Then
                .Text = "Peso"
                .Location = New Point(533, 168)
            Else
                .Text = "Peso / PMA"
                .Location = New Point(533, 188)
            End If

            .Size = New Size(103, 23)
        End With

        With GrpPMA
            .Visible = False
            .Text = "Peso / PMA"
            .Location = New Point(533, 188)
            .Size = New Size(103, 23)
        End With

        With GrpPrecio
            .Visible = False
            .Text = "Precio"
            If UserInfo.Product = "2wm" OrElse UserInfo.Product = "2wm_2012" Then
                .Location = New Point(533, 188)
            Else
                .Location = New Point(533, 208)
            End If

            .Size = New Size(103, 23)
        End With

        With GrpPromocion
            .Visible = False
            If UserInfo.Product = "2wm" OrElse UserInfo.Product = "2wm_2012" Then
                .Text = "Promoción"
                .Location = New Point(533, 208)
            Else
                .Text = "Pr. Desc."
                .Location = New Point(533, 228)
            End If
            .Size = New Size(103, 23)
        End With

        With GrpVersion
            ' Unlike the other groups, this caption depends on UserInfo.accesoAcabados rather than
            ' on the product.
            If UserInfo.accesoAcabados Then
                .Text = "Acabado/Versión"
            Else
                .Text = "Versión"
            End If

            .Visible = False
            .Location = New Point(533, 248)
            .Size = New Size(103, 23)
        End With

        ' These five groups are only hidden. Their caption, position and size are left as they
        ' are.
        GrpCanales.Visible = False
        GrpSubCanales.Visible = False
        GrpTipoMatricula.Visible = False
        GrpActividad.Visible = False
        GrpServicio.Visible = False

    End Sub

    ''' <summary>
    ''' Each holder is reinitialised immediately before its fill. The CC segment fields in
    ''' VarProducto are built by appending with += and &amp;=, so what they end up holding depends
    ''' on what InicializarCampos leaves in them.
    ''' </summary>
    Public Sub ComprobarSelectores()

        VarProducto.InicializarCampos()
        ComprobarSelectoresProducto()

        VarTerritorio.InicializarCampos()
        ComprobarSelectoresTerritorio()

        VarCanales.InicializarCampos()
        ComprobarSelectoresCanales()

        VarEficiencia.InicializarCampos()
        ComprobarSelectoresEficiencia()

    End Sub

    ''' <returns>Cadena de texto con los items seleccionados separados por comas</returns>
    Private Function SelectedItemsToSQLString(lb As DevExpress.XtraEditors.ListBoxControl, delimiter As String, Optional splitter As Char = Nothing) As String

        ' Walks the selected items in order. Each item's text has its apostrophes doubled, is cut
        ' at the first splitter and trimmed, then wrapped in the delimiter, with a comma before
        ' every item but the first. For example, with "12 | A" and "7 | B" selected, delimiter "'"
        ' and splitter "|", the result is "'12','7'". With no splitter the text is kept whole. A
        ' Nothing or empty delimiter leaves the values unquoted. No selection returns an empty
        ' string.
        Dim sb As New System.Text.StringBuilder

        Dim seleccionados = lb.SelectedItems
        Dim seleccionado As Object
        Dim i As Integer

        For Each seleccionado In seleccionados

            sb.AppendFormat("{2}{1}{0}{1}",
                            If(String.IsNullOrEmpty(CType(splitter, String)), seleccionado.ToString().Replace("'", "''"), seleccionado.ToString().Replace("'", "''").Split(splitter)(0)).Trim,
                            delimiter,
                            If(i > 0, ",", String.Empty))

            i += 1

        Next

        Return sb.ToString

    End Function

    ''' <summary>
    ''' Same format as SelectedItemsToSQLString, but it covers every item in the list regardless of
    ''' selection. The text is used as is, without apostrophe doubling or trimming. The counter i
    ''' starts at 0, so only the first item has no leading comma.
    ''' </summary>
    Private Function ItemsToSQLString(lb As DevExpress.XtraEditors.ListBoxControl, delimiter As String, Optional splitter As Char = Nothing) As String

        Dim sb As New System.Text.StringBuilder

        Dim seleccionados As IEnumerator = lb.Items.GetEnumerator
        Dim seleccionado As Object
        Dim i As Integer

        While (seleccionados.MoveNext)
            seleccionado = seleccionados.Current
            sb.AppendFormat("{2}{1}{0}{1}", If(String.IsNullOrEmpty(CType(splitter, String)),
                                               seleccionado.ToString(),
                                               seleccionado.ToString().Split(splitter)(0)
                                              ),
                            delimiter,
                            If(i > 0, ",", String.Empty))

            i += 1
        End While

        Return sb.ToString

    End Function

    Private Sub ComprobarSelectoresProducto()

        'licencias
        If UserInfo.Product = "2wm" OrElse UserInfo.Product = "2wm_2012" Then

            ' For the 2wm products an empty licence selection falls back to every licence in the
            ' list, so the value is empty only when the list itself is empty.
            VarProducto.Var_Licencias = SelectedItemsToSQLString(Dev_LstLicencias, "'")
            If String.IsNullOrEmpty(VarProducto.Var_Licencias) Then
                VarProducto.Var_Licencias = ItemsToSQLString(Dev_LstLicencias, "'")
            End If

        End If

        'Mercado
        VarProducto.Var_Mercado = SelectedItemsToSQLString(Dev_LstMercado, "'")
        ' Market uses the same fallback for all products: no selection means every market item.
        If String.IsNullOrEmpty(VarProducto.Var_Mercado) Then
            VarProducto.Var_Mercado = ItemsToSQLString(Dev_LstMercado, "'")
        End If


        'SEGMENTO CC.
        If Dev_LstSegCC.SelectedItems.Count > 0 Then

            Dim scc As String = String.Empty
            Dim sccArray() As String

            ' Each selected item, for example "{1200-1600}", is added quoted to the query list and
            ' to the footer text. Its braces are stripped and it is split on "-", and the first
            ' and last parts pass through CInt, giving " CC between 1200 and 1600 or". A single
            ' value such as "1600" gives "between 1600 and 1600", since UBound is 0. A part that
            ' is not numeric makes CInt throw.
            For k As Integer = 0 To Dev_LstSegCC.SelectedItems.Count - 1

                VarProducto.Var_SEGCC_Consultas += ("'" & Dev_LstSegCC.SelectedItems(k).ToString & "',")
                VarProducto.Var_SEG_CC_footer += (Dev_LstSegCC.SelectedItems(k).ToString & "  ")

                scc = Replace(Dev_LstSegCC.SelectedItems(k).ToString.Trim, "{", String.Empty)
                scc = Replace(scc, "}", String.Empty)
                sccArray = Split(scc, "-")
                scc = " CC between " & CInt(sccArray(0)) & " and " & CInt(sccArray(UBound(sccArray))) & " or"

                VarProducto.Var_SEG_CC &= scc

            Next

            ' Drops the final "or" and wraps the clauses in parentheses. Two segments give "( CC
            ' between 1200 and 1600 or CC between 2000 and 2500 )". This runs only inside the
            ' Count > 0 branch, so the string is never too short to trim.
            VarProducto.Var_SEG_CC = "(" & VarProducto.Var_SEG_CC.Remove(VarProducto.Var_SEG_CC.Length - 2, 2) & ")"
            ' Removes the trailing comma, so "'a','b'," becomes "'a','b'".
            VarProducto.Var_SEGCC_Consultas = VarProducto.Var_SEGCC_Consultas.Remove(VarProducto.Var_SEGCC_Consultas.Length - 1, 1)

        End If


        ' These lists have no fallback, so no selection leaves an empty string. A "'" delimiter
        ' quotes the values, while String.Empty leaves them bare.
        VarProducto.Var_Seg = SelectedItemsToSQLString(Dev_LstSegmento, "'")
        VarProducto.Var_SubSeg = SelectedItemsToSQLString(Dev_LstSubSegmento, "'")
        VarProducto.Var_Marca = SelectedItemsToSQLString(Dev_LstMarca, "'")
        VarProducto.Var_Modelo = SelectedItemsToSQLString(Dev_LstModelo, "'")
        VarProducto.Var_ModelYear = SelectedItemsToSQLString(Dev_LstModelYear, String.Empty)
        VarProducto.Var_SerieAnio = SelectedItemsToSQLString(Dev_LstSerieAño, String.Empty)
        VarProducto.Var_SerieMes = SelectedItemsToSQLString(Dev_LstSerieMes, "'")
        VarProducto.Var_BodyType = SelectedItemsToSQLString(Dev_LstBodyType, "'")
        VarProducto.Var_NPtas = SelectedItemsToSQLString(Dev_LstNPtas, String.Empty)
        VarProducto.Var_Traccion = SelectedItemsToSQLString(Dev_LstTraccion, "'")
        VarProducto.Var_Fuel = SelectedItemsToSQLString(Dev_LstFuel, "'")
        VarProducto.Var_Emisiones = SelectedItemsToSQLString(Dev_LstEmisiones, String.Empty)
        VarProducto.Var_CC = SelectedItemsToSQLString(Dev_LstCC, String.Empty)
        VarProducto.Var_NumCil = SelectedItemsToSQLString(Dev_LstNumCil, String.Empty)
        VarProducto.Var_CV = SelectedItemsToSQLString(Dev_LstCV, String.Empty)
        VarProducto.Var_Cambio = SelectedItemsToSQLString(Dev_LstCambio, "'")
        VarProducto.Var_Peso = SelectedItemsToSQLString(Dev_LstPeso, String.Empty)
        VarProducto.Var_Precio = SelectedItemsToSQLString(Dev_LstPrecio, String.Empty)
        VarProducto.Var_Promocion = SelectedItemsToSQLString(Dev_LstPromocion, String.Empty)
        VarProducto.Var_Acabados = SelectedItemsToSQLString(Dev_LstAcabados, String.Empty)
        VarProducto.Var_Version = SelectedItemsToSQLString(Dev_LstVersion, "'")

    End Sub

    Private Sub ComprobarSelectoresTerritorio()

        ' Each territory list yields two strings. The _Consulta one holds the whole item text
        ' quoted, and the plain one holds the unquoted text before "|". For example "5 | A" gives
        ' "'5 | A'" and "5".
        VarTerritorio.Var_Region_Consulta = SelectedItemsToSQLString(Dev_LstRegiones, "'")
        VarTerritorio.Var_Region = SelectedItemsToSQLString(Dev_LstRegiones, Nothing, "|"c)

        VarTerritorio.Var_AManager_Consulta = SelectedItemsToSQLString(Dev_LstAM, "'")
        VarTerritorio.Var_AManager = SelectedItemsToSQLString(Dev_LstAM, Nothing, "|"c)

        VarTerritorio.Var_Zona_Consulta = SelectedItemsToSQLString(Dev_LstZonas, "'")
        VarTerritorio.Var_Zona = SelectedItemsToSQLString(Dev_LstZonas, Nothing, "|"c)

        VarTerritorio.Var_Concesion_Consulta = SelectedItemsToSQLString(Dev_LstConcesiones, "'")
        VarTerritorio.Var_Concesion = SelectedItemsToSQLString(Dev_LstConcesiones, Nothing, "|"c)

        VarTerritorio.Var_PtosVenta_Consulta = SelectedItemsToSQLString(Dev_LstPtosVenta, "'")
        VarTerritorio.Var_PtosVenta = SelectedItemsToSQLString(Dev_LstPtosVenta, Nothing, "|"c)

        VarTerritorio.Var_Provincia_Consulta = SelectedItemsToSQLString(Dev_LstProvincia, "'")
        VarTerritorio.Var_Provincia = SelectedItemsToSQLString(Dev_LstProvincia, Nothing, "|"c)

        ' Municipality and postcode only get the quoted full-text form.
        VarTerritorio.Var_Municipio = SelectedItemsToSQLString(Dev_LstMunicipio, "'")
        VarTerritorio.Var_Cp = SelectedItemsToSQLString(Dev_LstCP, "'")

    End Sub

    Private Sub ComprobarSelectoresCanales()

        VarCanales.Var_Renting = SelectedItemsToSQLString(Dev_LstRenting, "'")
        VarCanales.Var_Canales = SelectedItemsToSQLString(Dev_LstCanales, "'")
        VarCanales.Var_SubCanales = SelectedItemsToSQLString(Dev_LstSubCanales, "'")

        VarCanales.Var_TipoMatricula_Consulta = SelectedItemsToSQLString(Dev_LstTipoMatricula, "'")
        VarCanales.Var_TipoMatricula = SelectedItemsToSQLString(Dev_LstTipoMatricula, Nothing, "|"c)


        ' Actividad keeps the quotes on its split form, so "3 | X" gives "'3'" here, matching the
        ' "ID | TIPO" items built by RellenarActividad.
        VarCanales.Var_Actividad_Consulta = SelectedItemsToSQLString(Dev_LstActividad, "'")
        VarCanales.Var_Actividad = SelectedItemsToSQLString(Dev_LstActividad, "'", "|"c)

        VarCanales.Var_Servicio_Consulta = SelectedItemsToSQLString(Dev_LstServicio, "'")
        VarCanales.Var_Servicio = SelectedItemsToSQLString(Dev_LstServicio, Nothing, "|"c)

    End Sub

    ''' <summary>
    ''' Sets nothing, so after ComprobarSelectores the VarEficiencia fields keep whatever
    ''' InicializarCampos leaves in them.
    ''' </summary>
    Private Sub ComprobarSelectoresEficiencia()
    End Sub

    ''' <summary>
    ''' Clears ultimaConsulta and raises cargando around UnSelectAll. Handlers that test cargando,
    ''' such as the MouseUp handlers below, then skip their work while the list is cleared by code.
    ''' cargando is lowered again afterwards.
    ''' </summary>
    Private Sub DeseleccionarCombo(Combo As DevExpress.XtraEditors.ListBoxControl)
        ultimaConsulta = String.Empty
        cargando = True
        Combo.UnSelectAll()
        cargando = False
    End Sub

    ''' <summary>
    ''' Mirrors RellenarActividad but reads clave 'SERVICIO'. Items are stored as "ID | TIPO" so
    ''' ComprobarSelectoresCanales can split on "|", and for galvaliaVO the list is not reloaded but
    ''' is still deselected.
    ''' </summary>
    Public Sub RellenarServicio()

        If UserInfo.Product <> "galvaliaVO" Then

            Dim tSql As String = String.Empty
            Dim objDS As DataSet

            Dev_LstServicio.Items.Clear()

            tSql = String.Format("SELECT ID, TIPO FROM administraciononline.dbo.claves where producto='{0}' and clave='SERVICIO' ORDER BY ID", Replace(UserInfo.Product, "'", "''"))
            objDS = New DataSet
            objDS = WebDs.MyReader(tSql, True, "PASSWORD_PLACEHOLDER", "Table", UserInfo.DataBase)
            If objDS.Tables("Table").Rows.Count > 0 Then

                For r As Integer = 0 To objDS.Tables("Table").Rows.Count - 1

                    ' An ID 4 with TIPO "Y" is stored as "4 | Y". The Var_Servicio form keeps only
                    ' the trimmed "4".
                    Dev_LstServicio.Items.Add(String.Format("{0} | {1}", objDS.Tables("Table").Rows(r)(0), objDS.Tables("Table").Rows(r)(1)))


                Next
            End If
        End If

        ' Deselects every item for all products, including galvaliaVO, where the list was not
        ' reloaded.
        For i As Int32 = 0 To Dev_LstServicio.ItemCount - 1
            Dev_LstServicio.SetSelected(i, False)
        Next

    End Sub

    ''' <summary>
    ''' Runs the municipality filter on every key release in the filter box, so the list updates
    ''' while typing.
    ''' </summary>
    Private Sub Dev_txtFiltro_KeyUp(sender As Object, e As KeyEventArgs) Handles Dev_txtFiltro.KeyUp
        RellenarMunicipiosFiltro()
    End Sub

    Private Sub Dev_LstMesDesde_KeyUp(sender As Object, e As KeyEventArgs) Handles Dev_LstMesDesde.KeyUp
        ' Forwards keyboard changes to the MouseUp handler with Nothing as event args. That
        ' handler ignores its arguments, so both paths behave the same.
        Dev_LstMesDesde_MouseUp(Dev_LstMesDesde, Nothing)
    End Sub

    Private Sub Dev_LstMesDesde_MouseUp(sender As Object, e As MouseEventArgs) Handles Dev_LstMesDesde.MouseUp
        ' cargando is True only while code changes the lists, so only user changes clear
        ' ultimaConsulta.
        If Not cargando Then
            ultimaConsulta = String.Empty
        End If
    End Sub

    Private Sub Dev_LstMesHasta_KeyUp(sender As Object, e As KeyEventArgs) Handles Dev_LstMesHasta.KeyUp
        ' Same forwarding as the Desde list: keyboard changes reuse the MouseUp logic with Nothing
        ' as event args.
        Dev_LstMesHasta_MouseUp(Dev_LstMesHasta, Nothing)
    End Sub

    Private Sub Dev_LstMesHasta_MouseUp(sender As Object, e As MouseEventArgs) Handles Dev_LstMesHasta.MouseUp
        If Not cargando Then
            ultimaConsulta = String.Empty
        End If
    End Sub

    Private Sub Dev_LstRenting_KeyUp(sender As Object, e As KeyEventArgs) Handles Dev_LstRenting.KeyUp
        ' Keyboard changes on the renting list are routed to Dev_LstRenting_MouseUp with Nothing
        ' as event args, so both input paths run the same logic.
        Dev_LstRenting_MouseUp(Dev_LstRenting, Nothing)
    End Sub

End Class
End Namespace
