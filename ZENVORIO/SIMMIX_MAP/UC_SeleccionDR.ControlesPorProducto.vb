' Arranges and fills the product-filter lists of this selection control.
' MostrarControlesPorProducto calls OcultarTodos and then shows, moves, resizes and retitles the
' groups into one of two layouts, chosen by UserInfo.Product. The Cargar methods build a SQL query
' from UserInfo fields, run it through WebDs.MyReader and copy the first column of each returned
' row into a list box. SqlText and SqlName escape the values placed inside quoted literals and
' bracketed names. ClearLst and VaciarListas walk the comma-separated lstList order to drop
' selections or items from the list boxes on Dev_TabProducto.
Imports System.Windows.Forms
Imports NorraNix.Simmix.Kernel
Imports _Mant_Info
Imports PELRAVEL_Base
Imports ZENVORIO.SIMMIX_MAP

Namespace SIMMIX_MAP
Partial Public Class UC_SeleccionDR
    Inherits DevExpress.XtraEditors.XtraUserControl

#Region "Metodos"
    'Muestra los grupos de elementos de forma recolocada debido a la cantidad de elementos referentes al 2wm, galvalia, infoauto
    Private Sub MostrarControlesPorProducto()
        ' OcultarTodos runs before both layouts, so each branch below only sets the groups it
        ' uses.
        OcultarTodos()

        ' The product code must match exactly. Any other value, including "galvaliaVO", takes the Else
        ' layout.
        If (UserInfo.Product = "2wm" Or UserInfo.Product = "2wm_2012") Then
            ''Listas
            GrpCanales.Size = New Size(155, 381)
            ' Canales becomes a full-height column at the left edge. The next columns start at
            ' x=167 (Actividad), 267 (SubSegmento) and 399 (Marca), which leaves x=533 for the
            ' stacked small groups.
            GrpCanales.Location = New Point(3, 8)

            GrpLicencias.Visible = True
            GrpMercado.Visible = True
            GrpSegCC.Visible = True
            GrpSegmento.Visible = True
            GrpSegmento.Size = New Size(128, 381)
            GrpSubSegmento.Visible = True
            GrpSubSegmento.Location = New Point(267, 8)
            GrpSubSegmento.Size = New Size(130, 381)
            GrpMarca.Visible = True
            GrpMarca.Location = New Point(399, 8)
            ''Controles N°1
            With GrpSerieAño
                ' The small groups share the column at x=533, each 103x23. Each one sits 20 pixels
                ' below the previous one (8, 28, 48 … 208), so every 23-pixel box overlaps the
                ' next by 3 pixels.
                .Visible = True
                .Text = "Año Cese"
                .Location = New Point(533, 8)
                .Size = New Size(103, 23)
            End With
            With GrpSerieMes
                .Visible = True
                .Text = "Mes Cese"
                .Location = New Point(533, 28)
                .Size = New Size(103, 23)
            End With
            With GrpNPtas
                .Visible = True
                .Text = "Cicl."
                .Location = New Point(533, 48)
                .Size = New Size(103, 23)
            End With
            With GrpNumCil
                .Visible = True
                .Text = "Cil."
                .Location = New Point(533, 68)
                .Size = New Size(103, 23)
            End With
            With GrpFuel
                .Visible = True
                .Text = "Fuel"
                .Location = New Point(533, 88)
                .Size = New Size(103, 23)
            End With
            With GrpCC
                .Visible = True
                .Location = New Point(533, 108)
                .Size = New Size(103, 23)
            End With
            With GrpCV
                .Visible = True
                .Location = New Point(533, 128)
                .Size = New Size(103, 23)
            End With
            With GrpEmisiones
                .Visible = True
                .Text = "Emisiones"
                .Location = New Point(533, 148)
                .Size = New Size(103, 23)
            End With
            With GrpPeso
                .Visible = True
                .Location = New Point(533, 168)
                .Size = New Size(103, 23)
            End With
            With GrpPrecio
                .Visible = True
                .Location = New Point(533, 188)
                .Size = New Size(103, 23)
            End With
            With GrpPromocion
                .Visible = False
            End With
            With GrpModelo
                .Visible = True
                .Location = New Point(533, 208)
                .Size = New Size(103, 23)
            End With
            ' Acabados is hidden in both layouts.
            GrpAcabados.Visible = False

            ' BringToFront runs from the top box down, so each lower group is drawn over the
            ' 3-pixel strip it shares with the one above.
            GrpSerieAño.BringToFront()
            GrpSerieMes.BringToFront()
            GrpNPtas.BringToFront()
            GrpNumCil.BringToFront()
            GrpFuel.BringToFront()
            GrpCC.BringToFront()
            GrpCV.BringToFront()
            GrpEmisiones.BringToFront()
            GrpPeso.BringToFront()
            GrpPrecio.BringToFront()
            GrpPromocion.BringToFront()
            GrpModelo.BringToFront()

            GrpCanales.Visible = True
            With GrpActividad
                .Visible = True
                ' Actividad gets a new title and moves into the gap between Canales (ends at
                ' x=158) and SubSegmento (starts at 267).
                .Text = "¿Catalogado?"
                .Location = New Point(167, 8)
            End With
        Else
            ' Mercado becomes the full-height first column. The other list groups in this layout
            ' keep the positions and sizes they already had.
            With GrpMercado
                .Visible = True
                .Location = New Point(3, 8)
                .Size = New Size(130, 381)
            End With
            GrpSegmento.Visible = True
            GrpSubSegmento.Visible = True
            GrpMarca.Visible = True
            GrpModelo.Visible = True
            GrpModelYear.Visible = True
            GrpBodytype.Visible = True
            GrpNPtas.Visible = True
            GrpTraccion.Visible = True
            GrpFuel.Visible = True
            GrpCC.Visible = True
            GrpNumCil.Visible = True
            GrpCV.Visible = True
            GrpCambio.Visible = True
            GrpPeso.Visible = True
            GrpPrecio.Visible = True
            GrpPromocion.Visible = True
            ' The title of GrpVersion follows UserInfo.accesoAcabados.
            If UserInfo.accesoAcabados Then
                GrpVersion.Text = "Acabado/Versión"
            Else
                GrpVersion.Text = "Versión"
            End If
            GrpVersion.Visible = True
            ' GrpNPtas and GrpPeso get combined titles in this layout, while GrpBatalla and GrpPMA
            ' stay hidden. The other layout gives these two groups different titles.
            GrpNPtas.Text = "Batalla/NºPuert."
            GrpPeso.Text = "Peso / PMA"
            GrpAcabados.Visible = False
            GrpBatalla.Visible = False
            GrpPMA.Visible = False
            GrpModelYear.BringToFront()
            GrpBodytype.BringToFront()
            GrpNPtas.BringToFront()
            GrpTraccion.BringToFront()
            GrpFuel.BringToFront()
            GrpCC.BringToFront()
            GrpCV.BringToFront()
            GrpNumCil.BringToFront()
            GrpCambio.BringToFront()
            GrpPeso.BringToFront()
            GrpPrecio.BringToFront()
            GrpPromocion.BringToFront()
            GrpVersion.BringToFront()
            ' With UserInfo.PuntosVenta set, grpPtosVenta is shown at height 100 and
            ' GrpConcesiones shrinks to 160. Otherwise GrpConcesiones takes the full 381 height.
            If UserInfo.PuntosVenta Then
                grpPtosVenta.Visible = True
                grpPtosVenta.Size = New Size(194, 100)
                GrpConcesiones.Size = New Size(194, 160)
            Else
                grpPtosVenta.Visible = False
                GrpConcesiones.Size = New Size(194, 381)
            End If
            GrpCanales.Visible = True
            GrpSubCanales.Visible = True
            GrpTipoMatricula.Visible = True
            GrpActividad.Visible = True
            GrpServicio.Visible = True
            ' For galvaliaVO, GrpTipoMatricula is reused as the age filter. It is placed at
            ' GrpSubCanales' current position, which is then hidden, so the two do not overlap.
            If UserInfo.Product = "galvaliaVO" Then
                GrpCanales.Visible = True
                With GrpTipoMatricula
                    .Visible = True
                    .Text = "Edad"
                    .Location = GrpSubCanales.Location
                End With
                GrpSubCanales.Visible = False
                ' Actividad and Servicio, shown a few lines above, are hidden again for this
                ' product.
                GrpActividad.Visible = False
                GrpServicio.Visible = False
            End If
        End If
    End Sub
    ''' <summary>
    ''' Fills Dev_LstLicencias with the distinct bodytype values from datos. Only rows whose
    ''' pricarid belongs to segmentation UserInfo.idSeg are used, in a market assigned to this user,
    ''' product and database. The list ends with nothing selected.
    ''' </summary>
    Private Sub CargarLicencias()
        Dim SQL As String
        Dim ds As New System.Data.DataSet
        ' The database name is bracket-escaped in both places it appears. Text values are
        ' quote-escaped. idSeg goes into the query unquoted.
        SQL = String.Format("Select distinct bodytype as licencias from [{0}].dbo.datos d,administracionOnline.dbo.usrMercadosOnline m,[{1}].dbo.SEG_ID_SEGMENTACIONES s  where m.iduser='{2}' and m.passuser='{3}' and m.Product='{4}' and m.BbDd='{5}'  and s.id_seg={6}  AND S.MERCADO=M.MERCADO and s.pricarid=d.pricarid order by 1", SqlName(UserInfo.DataBase), SqlName(UserInfo.DataBase), SqlText(UserInfo.IdUser), SqlText(UserInfo.PassUser), SqlText(UserInfo.Product), SqlText(UserInfo.DataBase), UserInfo.idSeg)
        ds = WebDs.MyReader(SQL, True, "WEBDS_PASSWORD", "Table", UserInfo.DataBase)

        With Dev_LstLicencias
            .Items.Clear()
            ' With no rows, the list stays empty after Clear.
            If ds.Tables("Table").Rows.Count > 0 Then
                For f = 0 To ds.Tables("Table").Rows.Count - 1
                    .Items.Add(ds.Tables("Table").Rows(f).Item(0).ToString)
                Next
            End If
            .UnSelectAll()
        End With
    End Sub
    ''' <summary>
    ''' Replaces the market list with the markets of segmentation idSeg that are assigned to the
    ''' user for this product and database, in posmercado order, and leaves nothing selected.
    ''' </summary>
    Private Sub CargarMercados()
        Dim SQL As String
        Dim ds As New System.Data.DataSet
        'Cargar los valores iniciales del listado de mercados
        SQL = String.Format("SELECT sis.MERCADO FROM (select distinct mercado from [{0}].dbo.Seg_Id_Segmentaciones WHERE ID_SEG = {1}) sis,administracionOnline.dbo.usrMercadosOnline umo WHERE sis.MERCADO=umo.Mercado and umo.IdUser = '{2}' and umo.passuser='{3}' and umo.Product='{4}' and umo.BbDd='{5}' order by posmercado", SqlName(UserInfo.DataBase), UserInfo.idSeg, SqlText(UserInfo.IdUser), SqlText(UserInfo.PassUser), SqlText(UserInfo.Product), SqlText(UserInfo.DataBase))
        ds = WebDs.MyReader(SQL, True, "WEBDS_PASSWORD", "Table", UserInfo.DataBase)

        With Dev_LstMercado
            .Items.Clear()
            If ds.Tables("Table").Rows.Count > 0 Then
                For f = 0 To ds.Tables("Table").Rows.Count - 1
                    .Items.Add(ds.Tables("Table").Rows(f).Item(0).ToString)
                Next
            End If
        End With

        'Vaciamos seleccion
        Dev_LstMercado.UnSelectAll()
    End Sub

    ''' <summary>
    ''' Loads the ids of the user's SEGCC entries in usrTramosOnline for this product and database,
    ''' in id order. Unlike the other loaders it does not call UnSelectAll, and ClearLst also skips
    ''' this list.
    ''' </summary>
    Private Sub CargarSegCC()
        Dim SQL As String
        Dim ds As New System.Data.DataSet

        SQL = String.Format("Select id from administracionOnline.dbo.usrTramosOnline where iduser='{0}'  and passuser='{1}'  and product='{2}' and bbdd='{3}' and tipo='{4}' order by id", SqlText(UserInfo.IdUser), SqlText(UserInfo.PassUser), SqlText(UserInfo.Product), SqlText(UserInfo.DataBase), "SEGCC")
        ds = WebDs.MyReader(SQL, True, "WEBDS_PASSWORD", "Table", UserInfo.DataBase)

        With Dev_LstSegCC
            .Items.Clear()
            If ds.Tables("Table").Rows.Count > 0 Then
                For f = 0 To ds.Tables("Table").Rows.Count - 1
                    .Items.Add(ds.Tables("Table").Rows(f).Item(0).ToString)
                Next
            End If
        End With
    End Sub

    ''' <summary>
    ''' Doubles each single quote so the value can sit inside a quoted SQL literal; ab'c becomes
    ''' ab''c. Nothing is returned as Nothing.
    ''' </summary>
    Private Shared Function SqlText(ByVal value As String) As String
        If value Is Nothing Then Return value
        Return value.Replace("'", "''")
    End Function

    ''' <summary>
    ''' Doubles each closing bracket so the value can be wrapped in [ ]; a]b becomes a]]b.
    ''' </summary>
    Private Shared Function SqlName(ByVal value As String) As String
        If value Is Nothing Then Return value
        Return value.Replace("]", "]]")
    End Function

    ''' <summary>
    ''' Dado el listado de todas las listas posibles, elimina todas sus selecciones, dejándolas ene estado inicial.
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub ClearLst()
        Dim lstLst As String()
        ultimaConsulta = String.Empty
        ' Quitar el filtro.
        'Se cambia el filtro ya que Licencias y mercados ahora solo se actualizan con el producto
        If UserInfo.Product = "2wm" Or UserInfo.Product = "2wm_2012" Then
            ' Removing the exact substring "Dev_LstLicencias,Dev_LstMercado," keeps both lists'
            ' selections for these products. Other products skip only Mercado. The removal matches
            ' only when the names appear in that order, each followed by a comma.
            lstLst = Split(Replace(lstList, "Dev_LstLicencias,Dev_LstMercado,", ""), ",")
        Else
            lstLst = Split(Replace(lstList, "Dev_LstMercado,", ""), ",")
        End If

        For Each lst As String In lstLst
            'Si la lista no es la de segcc limpiamos el valor
            For Each ctrl In Dev_TabProducto.Controls
                ' The type is compared by its full name, so only ListBoxControl itself matches and
                ' subclasses do not. ctrl is late-bound, so UnSelectAll is resolved at run time.
                ' Dev_LstSegCC is skipped even when lstList names it.
                If ctrl.GetType.ToString = "DevExpress.XtraEditors.ListBoxControl" AndAlso ctrl.name <> "Dev_LstSegCC" AndAlso ctrl.name = lst Then ctrl.UnSelectAll()
            Next
        Next
    End Sub
    ''' <summary>
    ''' Dada una lista que causa una recarga de informacion en alguna de las demas listas estableceria el desbloqueo de datos en función de la
    ''' posición que ocupe en el listado. Es decir, siempre se van recargando de más arriba hacia abajo.
    ''' </summary>
    ''' <param name="senderName">Lista que esta causando las recargas de informacion</param>
    ''' <remarks></remarks>
    Private Sub VaciarListas(ByVal senderName As String, Optional beginInIt As Boolean = False)
        ' Finds where clearing starts: the entry after senderName in lstList, or senderName itself
        ' when beginInIt is true. Clearing then runs to the end of the list. Example: with lstList
        ' "A,B,C,D" and sender B, lists C and D are emptied; with beginInIt, B, C and D are
        ' emptied.
        Dim lstLst As String() = Split(lstList, ",")
        Dim beginDelete As Boolean = False
        Dim strSearch As String = String.Empty
        For i As Integer = 0 To UBound(lstLst)
            If senderName = lstLst(i) Then
                If beginInIt Then
                    strSearch = lstLst(i)
                Else
                    strSearch = lstLst(i + 1)
                End If
                Exit For
            End If
        Next

        For Each lst As String In lstLst
            If lst = strSearch Then
                beginDelete = True
            End If
            ' beginDelete is never reset, so every name from strSearch to the end of lstList is
            ' processed.
            If beginDelete Then
                For Each ctrl In Dev_TabProducto.Controls
                    If ctrl.GetType.ToString = "DevExpress.XtraEditors.ListBoxControl" Then
                        ' Items are removed, not just unselected as in ClearLst, so these lists
                        ' hold nothing until they are loaded again.
                        If ctrl.name = lst Then ctrl.items.clear()
                    End If
                Next
            End If
        Next

    End Sub
#End Region

End Class
End Namespace
