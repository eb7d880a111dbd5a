' Builds popup menus of networks and segmentations read from the database, and checks a month
' range before opening a summary grid. Both menu handlers read rows sorted by folder and open a
' new folder submenu whenever a row's folder differs from the previous row's, so the grouping
' depends on that sort order. Each button keeps its row id in Tag and gets a shared Name
' ("Down_Redes" or "Down_Seg") that marks which kind of item it is. Admin flags on UserInfo decide
' whether rows not marked VISIBLE are included.
Imports DevExpress.XtraBars
Imports DevExpress.XtraEditors

Partial Public Class frmInvasiones
    Inherits DevExpress.XtraEditors.XtraForm

#Region "SubMenu Redes y Segmentaciones"

    Private Sub BarButtonItem1_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs)
        Dim RedMenu As New PopupMenu
        RedMenu.Manager = BarManager1
        RedMenu.MenuAppearance.MenuCaption.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        RedMenu.ShowCaption = False

        Dim SQL As String = ""
        ' Network admins get every network of their company; other users get only rows with
        ' VISIBLE = 1. Single quotes in the company value are doubled so it stays one SQL string
        ' literal.
        If UserInfo.AdminRed Then
            SQL = "Select * from redes_7 where EMPRESA = '" & UserInfo.Red.Replace("'", "''") & "' order by carpeta, nombre "
        Else
            SQL = "Select * from redes_7 where EMPRESA = '" & UserInfo.Red.Replace("'", "''") & "' and VISIBLE = 1 order by carpeta, nombre "
        End If
        Dim Ds As DataSet = New DataSet
        Ds = PELRAVEL_Base.WebDs.MyReader(SQL, True, "PLACEHOLDER_KEY", "Table", UserInfo.DataBase)
        ' When no rows come back, a message is shown and no popup opens.
        If Ds.Tables("Table").Rows.Count > 0 Then
            ' Admins see the networks grouped into folder submenus; other users get a flat list
            ' built by CargarBotones, with no folders.
            If UserInfo.AdminRed Then
                Dim Carpeta As String = ""
                Dim SubMenuCarpeta As New BarSubItem
                RedMenu.ItemLinks.Clear()
                For i As Integer = 0 To Ds.Tables("Table").Rows.Count - 1 Step 1
                    ' Because the query sorts by carpeta, rows of one folder are adjacent. For
                    ' example, folders A, A, B give two submenus, with the first two buttons under
                    ' A.
                    If Carpeta <> Ds.Tables("Table").Rows(i).Item("CARPETA") Then
                        SubMenuCarpeta = CargarSubMenu(RedMenu, Ds.Tables("Table").Rows(i).Item("CARPETA"), Ds.Tables("Table").Rows(i).Item("CARPETA"), "Carpeta")
                        Carpeta = Ds.Tables("Table").Rows(i).Item("CARPETA")
                    End If
                    Dim BarBut As New DevExpress.XtraBars.BarButtonItem
                    ' ID_RED is kept in Tag as the item's identifier; the caption is only the
                    ' display name.
                    BarBut.Tag = Ds.Tables("Table").Rows(i).Item("ID_RED")
                    BarBut.Caption = Ds.Tables("Table").Rows(i).Item("NOMBRE")
                    BarBut.Name = "Down_Redes"
                    BarBut.Glyph = My.Resources.Territories
                    CType(SubMenuCarpeta, BarLinkContainerItem).AddItem(BarBut)
                Next

                RedMenu.ShowPopup(Cursor.Position)
            Else
                RedMenu.ItemLinks.Clear()
                For i As Integer = 0 To Ds.Tables("Table").Rows.Count - 1 Step 1
                    CargarBotones(RedMenu, Ds.Tables("Table").Rows(i).Item("ID_RED"), Ds.Tables("Table").Rows(i).Item("NOMBRE"), "Down_Redes")
                Next
                RedMenu.ShowPopup(Cursor.Position)
            End If

        Else
            XtraMessageBox.Show("No hay redes disponibles", "Simmix", MessageBoxButtons.OK, MessageBoxIcon.Information)
        End If
    End Sub

    Private Sub BarButtonItem2_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles BarButtonItem2.ItemClick
        Dim SegMenu As New PopupMenu

        Dim RedMenu As PopupMenu = SegMenu
        RedMenu.Manager = BarManager1
        RedMenu.MenuAppearance.MenuCaption.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        RedMenu.ShowCaption = True

        ' The token STR*VISIBLE*STR is replaced below. The join keeps only segmentations linked to
        ' the current user's IdUnico in Segmentaciones_Usuarios.
        Dim SQL As String = "SELECT a.* FROM " _
                          & "(Select ID_SEG,CARPETA,NOMBRE from Segmentaciones STR*VISIBLE*STR) a, " _
                          & "(SELECT * FROM [dbo].[Segmentaciones_Usuarios] where ID_USER='" & UserInfo.IdUnico.Replace("'", "''") & "') b " _
                          & "where a.ID_SEG = b.ID_SEG ORDER BY CARPETA,ID_SEG"
        ' Segmentation admins see hidden segmentations too; other users are limited to VISIBLE=1.
        If UserInfo.AdminSeg = True Then
            SQL = SQL.Replace("STR*VISIBLE*STR", "")
        Else
            SQL = SQL.Replace("STR*VISIBLE*STR", "where VISIBLE=1")
        End If

        Dim Ds As DataSet = New DataSet
        Ds = PELRAVEL_Base.WebDs.MyReader(SQL, True, "PLACEHOLDER_KEY", "Table", UserInfo.DataBase)

        Dim Carpeta As String = ""
        Dim SubMenuCarpeta As New BarSubItem
        SegMenu.ItemLinks.Clear()
        ' Unlike the networks menu, there is no check for an empty result here; the popup at the
        ' end is shown whatever the row count.
        For i As Integer = 0 To Ds.Tables("Table").Rows.Count - 1 Step 1
            If Carpeta <> Ds.Tables("Table").Rows(i).Item("CARPETA") Then
                SubMenuCarpeta = CargarSubMenu(SegMenu, Ds.Tables("Table").Rows(i).Item("CARPETA"), Ds.Tables("Table").Rows(i).Item("CARPETA"), "CARPETA")
                ' Only the folder with this exact name gets the product logo; every other folder
                ' gets the database icon.
                If Ds.Tables("Table").Rows(i).Item("CARPETA").ToString = "* Mantenimiento PELRAVEL" Then
                    SubMenuCarpeta.Glyph = My.Resources.logo_pelravel_transparente
                Else
                    SubMenuCarpeta.Glyph = My.Resources.database
                End If
                Carpeta = Ds.Tables("Table").Rows(i).Item("CARPETA")
            End If

            Dim BarBut As New DevExpress.XtraBars.BarButtonItem
            BarBut.Glyph = My.Resources.Segmentacion
            BarBut.Tag = Ds.Tables("Table").Rows(i).Item("ID_SEG")
            BarBut.Caption = Ds.Tables("Table").Rows(i).Item("NOMBRE")
            BarBut.Name = "Down_Seg"

            CType(SubMenuCarpeta, BarLinkContainerItem).AddItem(BarBut)
        Next


        SegMenu.ShowPopup(Cursor.Position)
    End Sub

    Private Sub TablaResumen()

        'Compruebo que estén todas las fechas seleccionadas
        If Dev_LstAñoDesde.SelectedItems.Count = 0 _
            Or Dev_LstAñoHasta.SelectedItems.Count = 0 _
            Or Dev_LstMesDesde.SelectedItems.Count = 0 _
            Or Dev_LstMesHasta.SelectedItems.Count = 0 Then
            MsgBox("Falta alguna selección de tiempo", MsgBoxStyle.Critical, "Simmix")
            Exit Sub
        End If

        'Me aseguro que la fecha desde es menor que la fecha hasta
        Dim Desdefechita As Date = New Date(Convert.ToInt32(Dev_LstAñoDesde.SelectedItem.ToString), Convert.ToInt32(Funciones.NumeroDesdeMes(Dev_LstMesDesde.SelectedItem.ToString)), 1)
        Dim Hastafechita As Date = New Date(Convert.ToInt32(Dev_LstAñoHasta.SelectedItem.ToString), Convert.ToInt32(Funciones.NumeroDesdeMes(Dev_LstMesHasta.SelectedItem.ToString)), 1)

        ' Equal months are accepted, so a range of a single month is valid.
        If Desdefechita > Hastafechita Then
            MsgBox("Compruebe que la fecha final es mayor o igual que la fecha inicial", MsgBoxStyle.Critical, "Simmix")
            Exit Sub
        End If

        'Puesto que quiero el último día del mes añadiremos un mes y le restaremos 1 día
        Hastafechita = Hastafechita.AddMonths(1).AddDays(-1)

        ' Hastafechita now holds the last day of its month. A February selection goes from 1
        ' February to 1 March and back one day, giving 28 or 29 depending on the year. The dialog
        ' is modal and takes both bounds as text.
        With frmGridResumenConcesiones
            ' CStr formats the dates with the current culture, so the dialog gets
            ' culture-dependent date strings.
            .desde = CStr(Desdefechita)
            .hasta = CStr(Hastafechita)
            .ShowDialog()
        End With
    End Sub

#End Region
End Class
