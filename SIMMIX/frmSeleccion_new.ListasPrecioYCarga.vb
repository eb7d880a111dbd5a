' These handlers drive a chain of list boxes on the selection form. Clicking a group box either
' collapses its list, when the box is already at the expanded width of 170, or moves and resizes
' it into a fixed column and fills the list on first use. Mouse and key releases on a list refill
' the other lists from that list's name and clear selections in the lists after it. Which lists
' are cleared depends on whether the product code starts with "2wm". The comma-separated order in
' lstList decides which lists count as later, and the shared cargando flag mutes list reactions
' while loading.
Imports DevExpress.XtraPivotGrid
Imports DevExpress.Utils
Imports Microsoft.VisualBasic

Imports PELRAVEL_Base
Imports System.Net.Mail
Imports System.Deployment.Application
Imports SIMMIX.Declaraciones


Partial Public Class frmSeleccion_new

    Inherits DevExpress.XtraEditors.XtraForm

    ''' <summary>
    ''' While cargando is set nothing happens, so programmatic changes during loading do not
    ''' cascade. Otherwise the sender's own control name is passed with False, and then later
    ''' selections are cleared.
    ''' </summary>
    Private Sub Dev_LstPeso_MouseUp(sender As Object, e As MouseEventArgs) Handles Dev_LstPeso.MouseUp
        If cargando Then Exit Sub
        RellenarListasProducto(sender.name, sender, False)
        DesmarcarListasDesdePeso()
    End Sub

    ''' <summary>
    ''' Products starting with "2wm" clear promotion and model. Others clear promotion, finishes and
    ''' version, so no selection survives that was made against a different price choice.
    ''' </summary>
    Private Sub DesmarcarListasDesdePrecio()
        If UserInfo.Product.Substring(0, 3) = "2wm" Then
            Me.DesmarcarLista(Dev_LstPromocion)
            Me.DesmarcarLista(Dev_LstModelo)
        Else
            Me.DesmarcarLista(Dev_LstPromocion)
            Me.DesmarcarLista(Dev_LstAcabados)
            Me.DesmarcarLista(Dev_LstVersion)
        End If
    End Sub

    Private Sub DesmarcarListasDesdeAcabado()
        Me.DesmarcarLista(Dev_LstVersion)
    End Sub

    Private Sub GrpPrecio_Click(sender As Object, e As EventArgs) Handles GrpPrecio.Click
        ' A width of 170 is only set by the expand branch below, so a click on an already expanded
        ' box deselects the list. VaciarListas with its default False then empties the lists after
        ' Dev_LstPrecio in lstList, while the price list keeps its items.
        If GrpPrecio.Size.Width = 170 Then
            DeseleccionarCombo(Dev_LstPrecio)
            VaciarListas("Dev_LstPrecio")
        Else
            MostrarControlesPorProducto()
            With GrpPrecio
                .Location = New Point(640, 8)
                .Size = New Size(170, 265)
            End With
            ' An already filled list is not reloaded. This early exit also skips the
            ' DesmarcarListasDesdePrecio call at the end.
            If Me.Dev_LstPrecio.Items.Count > 0 Then Exit Sub
            RellenarListasProducto("Dev_LstPrecio", sender, True)
            ' Index 0 is deselected explicitly after filling, so the list starts with nothing
            ' chosen.
            Dev_LstPrecio.SetSelected(0, False)
        End If
        DesmarcarListasDesdePrecio()
    End Sub

    Private Sub Dev_LstPrecio_KeyUp(sender As Object, e As KeyEventArgs) Handles Dev_LstPrecio.KeyUp
        ' Keyboard navigation forwards to the MouseUp handler with the list itself as sender and
        ' no mouse data. Arrow-key selection therefore refills exactly as a click does.
        Dev_LstPrecio_MouseUp(Dev_LstPrecio, Nothing)
    End Sub

    Private Sub Dev_LstPrecio_MouseUp(sender As Object, e As MouseEventArgs) Handles Dev_LstPrecio.MouseUp
        If cargando Then Exit Sub
        RellenarListasProducto(sender.name, sender, False)
        DesmarcarListasDesdePrecio()
    End Sub

    Private Sub Dev_LstAcabados_KeyUp(sender As Object, e As KeyEventArgs) Handles Dev_LstAcabados.KeyUp
        Dev_LstAcabados_MouseUp(Dev_LstAcabados, Nothing)
    End Sub

    Private Sub Dev_LstAcabados_MouseUp(sender As Object, e As MouseEventArgs) Handles Dev_LstAcabados.MouseUp
        If cargando Then Exit Sub
        RellenarListasProducto(sender.name, sender, False)
        DesmarcarListasDesdeAcabado()
    End Sub

    ''' <summary>
    ''' This follows the same product split as DesmarcarListasDesdePrecio, but promotion keeps its
    ''' own selection.
    ''' </summary>
    Private Sub DesmarcarListasDesdePromocion()
        If UserInfo.Product.Substring(0, 3) = "2wm" Then
            Me.DesmarcarLista(Dev_LstModelo)
        Else
            Me.DesmarcarLista(Dev_LstAcabados)
            Me.DesmarcarLista(Dev_LstVersion)
        End If
    End Sub

    Private Sub GrpPromocion_Click(sender As Object, e As EventArgs) Handles GrpPromocion.Click
        If GrpPromocion.Size.Width = 170 Then
            DeseleccionarCombo(Dev_LstPromocion)
            VaciarListas("Dev_LstPromocion")
        Else
            MostrarControlesPorProducto()

            With GrpPromocion
                .Location = New Point(640, 8)
                .Size = New Size(170, 265)
            End With
            If Me.Dev_LstPromocion.Items.Count > 0 Then Exit Sub
            RellenarListasProducto("Dev_LstPromocion", sender, True)
            Dev_LstPromocion.SetSelected(0, False)
        End If
        DesmarcarListasDesdePromocion()
    End Sub

    Private Sub Dev_LstPromocion_KeyUp(sender As Object, e As KeyEventArgs) Handles Dev_LstPromocion.KeyUp
        Dev_LstPromocion_MouseUp(Dev_LstPromocion, Nothing)
    End Sub

    Private Sub Dev_LstPromocion_MouseUp(sender As Object, e As MouseEventArgs) Handles Dev_LstPromocion.MouseUp
        If cargando Then Exit Sub
        RellenarListasProducto(sender.name, sender, False)
        DesmarcarListasDesdePromocion()
    End Sub

    Private Sub CargarListaVersion(sender As Object, beginInIt As Boolean)
        RellenarListasProducto("Dev_LstVersion", sender, beginInIt)
    End Sub
    ''' <summary>
    ''' Version has no behaviour for "2wm" products. When collapsing, it only deselects and, unlike
    ''' price and promotion, empties no lists.
    ''' </summary>
    Private Sub GrpVersion_Click(sender As Object, e As EventArgs) Handles GrpVersion.Click

        If UserInfo.Product.Substring(0, 3) = "2wm" Then Exit Sub

        If GrpVersion.Size.Width = 170 Then
            DeseleccionarCombo(Dev_LstVersion)
            Exit Sub
        End If

        ' With access to finishes, the 265-pixel column is split. Finishes sits at y=8 with height
        ' 130, ending at 138, and version starts at y=142, leaving a 4-pixel gap. Without that
        ' access, version takes the whole column.
        If UserInfo.accesoAcabados Then
            MostrarControlesPorProducto()

            With GrpAcabados
                .Text = "Acabados"
                .Location = New Point(640, 8)
                .Size = New Size(170, 130)
                .Visible = True
            End With
            With GrpVersion
                .Text = "Versión"
                .Visible = True
                .Location = New Point(640, 142)
                .Size = New Size(170, 130)
            End With

            ' Only the finishes list is filled here, with beginInIt True. Index 0 is then
            ' deselected in both lists, and the version list may still be empty at that point.
            If Me.Dev_LstAcabados.Items.Count <= 0 AndAlso cargando = False Then
                RellenarListasProducto("Dev_LstAcabados", sender, True)
                Dev_LstAcabados.SetSelected(0, False)
                Dev_LstVersion.SetSelected(0, False)
            End If
        Else
            MostrarControlesPorProducto()
            With GrpVersion
                .Location = New Point(640, 8)
                .Size = New Size(170, 265)
            End With
            If Me.Dev_LstVersion.Items.Count <= 0 AndAlso cargando = False Then
                RellenarListasProducto("Dev_LstVersion", sender, True)
                Dev_LstVersion.SetSelected(0, False)
            End If
        End If

    End Sub

    Private Sub CargarLicencias()
        Dim strQry As String


        ' Closing brackets in the database name are doubled for the [..] identifiers, and
        ' apostrophes are doubled in quoted values. The query returns the distinct body types
        ' whose pricarid belongs to the segment and to a market assigned to this user, product and
        ' database.
        strQry = String.Format("Select distinct bodytype as licencias from [{0}].dbo.datos d,administracionOnline.dbo.usrMercadosOnline m,[{1}].dbo.SEG_ID_SEGMENTACIONES s  where m.iduser='{2}' and m.passuser='{3}' and m.Product='{4}' and m.BbDd='{5}' " _
                                  & " and s.id_seg={6}  AND S.MERCADO=M.MERCADO and s.pricarid=d.pricarid order by 1", Replace(UserInfo.DataBase, "]", "]]"), Replace(UserInfo.DataBase, "]", "]]"), Replace(UserInfo.IdUser, "'", "''"), Replace(UserInfo.PassUser, "'", "''"), Replace(UserInfo.Product, "'", "''"), Replace(UserInfo.DataBase, "'", "''"), UserInfo.idSeg)

        Dim dst As New DataSet
        dst = WebDs.MyReader(strQry, True, "WEBDS_KEY_PLACEHOLDER", "Table", UserInfo.DataBase)

        With Dev_LstLicencias
            .Items.Clear()
            ' Only the first column of each row is added, as text. An empty result leaves the list
            ' empty, and UnSelectAll then guarantees no selection either way.
            If dst.Tables("Table").Rows.Count > 0 Then
                For i As Integer = 0 To dst.Tables("Table").Rows.Count - 1
                    .Items.Add(dst.Tables("Table").Rows(i)(0).ToString)
                Next
            End If
            .UnSelectAll()
        End With
    End Sub

    Private Sub CargarMercados()

        Dim strQry As String


        ' The inner query takes the distinct markets of the segment. Joining with the user's
        ' market rows keeps only markets assigned to this user, sorted by posmercado.
        strQry = String.Format("SELECT sis.MERCADO FROM (select distinct mercado from [{0}].dbo.Seg_Id_Segmentaciones WHERE ID_SEG = {1}) sis,administracionOnline.dbo.usrMercadosOnline umo WHERE sis.MERCADO=umo.Mercado and umo.IdUser = '{2}' and umo.passuser='{3}' and umo.Product='{4}' and umo.BbDd='{5}' order by posmercado", Replace(UserInfo.DataBase, "]", "]]"), UserInfo.idSeg, Replace(UserInfo.IdUser, "'", "''"), Replace(UserInfo.PassUser, "'", "''"), Replace(UserInfo.Product, "'", "''"), Replace(UserInfo.DataBase, "'", "''"))
        Dim dst As New DataSet
        dst = WebDs.MyReader(strQry, True, "WEBDS_KEY_PLACEHOLDER", "Table", UserInfo.DataBase)

        With Dev_LstMercado
            .Items.Clear()
            If dst.Tables("Table").Rows.Count > 0 Then
                For i As Integer = 0 To dst.Tables("Table").Rows.Count - 1
                    .Items.Add(dst.Tables("Table").Rows(i)(0).ToString)
                Next
            End If
        End With
        Dev_LstMercado.UnSelectAll()
    End Sub
    Private Sub CargarSegCC()
        Dim strQry As String
        ' Rows of type SEGCC for this user give the ids. Unlike the other loaders, no UnSelectAll
        ' follows.
        strQry = String.Format("Select id from administracionOnline.dbo.usrTramosOnline where iduser='{0}' " _
                                 & " and passuser='{1}' " _
                                 & " and product='{2}' and bbdd='{3}' and tipo='{4}' order by id", Replace(UserInfo.IdUser, "'", "''"), Replace(UserInfo.PassUser, "'", "''"), Replace(UserInfo.Product, "'", "''"), Replace(UserInfo.DataBase, "'", "''"), "SEGCC")

        Dim dst As New DataSet
        dst = WebDs.MyReader(strQry, True, "WEBDS_KEY_PLACEHOLDER", "Table", UserInfo.DataBase)

        With Dev_LstSegCC
            .Items.Clear()
            If dst.Tables("Table").Rows.Count > 0 Then
                For i As Integer = 0 To dst.Tables("Table").Rows.Count - 1
                    .Items.Add(dst.Tables("Table").Rows(i)(0).ToString)
                Next
            End If
        End With
    End Sub

    Private Sub ClearLst()

        ' Clearing ultimaConsulta goes together with dropping every selection below.
        ultimaConsulta = ""
        Dim arrLstName As String() = Nothing
        ' Replace needs the exact substring, including its trailing comma. For "2wm", both
        ' licences and market are removed from the names to clear; otherwise only market is
        ' removed, so market selections are kept in both cases.
        If UserInfo.Product.Substring(0, 3) = "2wm" Then
            arrLstName = Split(Replace(lstList, "Dev_LstLicencias,Dev_LstMercado,", ""), ",")
        Else
            arrLstName = Split(Replace(lstList, "Dev_LstMercado,", ""), ",")
        End If

        For Each dato As String In arrLstName

            Dim _objCtrl As Object

            For Each _objCtrl In Me.Dev_TabProducto.Controls

                ' Controls are matched by their type name as a string and by control name, among
                ' direct children of Dev_TabProducto only. Dev_LstSegCC is always skipped.
                If _objCtrl.GetType.ToString = "DevExpress.XtraEditors.ListBoxControl" AndAlso _
                    _objCtrl.name = dato AndAlso _objCtrl.name <> "Dev_LstSegCC" Then
                    _objCtrl.UnSelectAll()
                End If
            Next
        Next

    End Sub

    Private Sub VaciarListas(senderName As String, Optional beginInIt As Boolean = False)

        Dim listas As String = lstList
        Dim ob As String() = Split(listas, ",")
        Dim desde As Boolean = False
        Dim hastaName As String = ""

        ' This finds the sender in lstList order. beginInIt True starts emptying at the sender
        ' itself, and False starts at the next entry. For example, with "A,B,C" and sender A,
        ' False gives hastaName B, so B and C are emptied.
        For i As Integer = 0 To UBound(ob)

            If senderName = ob(i) Then
                If beginInIt Then
                    hastaName = ob(i)
                Else
                    hastaName = ob(i + 1)
                End If
                Exit For
            End If
        Next
        For Each dato As String In ob
            ' Once the start entry is reached, desde stays True, so every later entry in lstList
            ' is emptied too.
            If dato = hastaName Then desde = True
            If desde Then

                Dim _objCtrl As Object

                For Each _objCtrl In Me.Dev_TabProducto.Controls

                    If _objCtrl.GetType.ToString = "DevExpress.XtraEditors.ListBoxControl" AndAlso _
                        _objCtrl.name = dato Then
                        ' This removes the items, not only the selection, so an emptied list is
                        ' refilled the next time its group box is expanded.
                        _objCtrl.items.clear()
                    End If
                Next
            End If

        Next


    End Sub

End Class
