' Shows the territory rows for one postal code in a read-only grid, and builds a cascading popup
' menu from a four-level hierarchy read from the database. CargarTerritorio keeps the postal code
' in CPOSTAL, shows the form on its first call and rebinds the grid on every call. The toolbar
' button handler runs a joined query, walks its ordered rows and nests three levels of submenus.
' Each row ends as one button whose Tag holds its four ids.
Imports PELRAVEL_Base

Namespace SIMMIX_RED
Public Class frmMapaAsignacionPopup

    Public CPOSTAL As String = ""
    Public mapa As String = ""

    ''' <summary>
    ''' Only the first call, while the form is not yet created, centres it, sizes it and shows it.
    ''' Later calls just refresh the caption and the grid.
    ''' </summary>
    Public Sub CargarTerritorio(ByVal Myds As DataSet, ByVal cp As String)
        CPOSTAL = cp
        If Me.Created = False Then
            Me.StartPosition = FormStartPosition.CenterScreen
            ' The width is copied from frmRed5's current width.
            Me.Width = frmRed5.Width
            Me.Show()
        End If
        grpTerritorio.Text = "Territorio del CP --> " & cp

        ' Drops the previous binding, then binds the table named Table from the passed dataset.
        grdTerr.DataSource = Nothing
        grdTerr.DataSource = Myds.Tables("Table")
        ' Every column is made read-only. The listed id columns are hidden but stay in the data
        ' source.
        For Each Col As DevExpress.XtraGrid.Columns.GridColumn In gvTerr.Columns
            Col.OptionsColumn.AllowEdit = False
            If Col.FieldName = "IDPROV" Or Col.FieldName = "CODPV" Or
Col.FieldName = "CODCONCESION" Or Col.FieldName = "IDZONA" Or
Col.FieldName = "IDCONCESION" Or Col.FieldName = "IDPV" Or
Col.FieldName = "IDARMA" Then
                Col.Visible = False
            End If
        Next
        gvTerr.OptionsView.ColumnAutoWidth = True
        ' These lookups by field name expect the table to contain these columns. A missing one
        ' makes Columns return Nothing, and setting its Width fails.
        gvTerr.Columns("A Manager").Width = gvTerr.CalcColumnBestWidth(gvTerr.Columns("A Manager"))
        gvTerr.Columns("Zona").Width = gvTerr.CalcColumnBestWidth(gvTerr.Columns("Zona"))
        gvTerr.Columns("Conces").Width = gvTerr.CalcColumnBestWidth(gvTerr.Columns("Conces"))
        gvTerr.Columns("PV").Width = gvTerr.CalcColumnBestWidth(gvTerr.Columns("PV"))
        gvTerr.Columns("MUNICIPIO").Width = gvTerr.CalcColumnBestWidth(gvTerr.Columns("MUNICIPIO"))
        ' SPLIT gets a fixed 45-pixel width instead of a best-fit width.
        gvTerr.Columns("SPLIT").Width = 45
        gvTerr.Columns("CP").Width = gvTerr.CalcColumnBestWidth(gvTerr.Columns("CP"))
        gvTerr.Columns("PROVINCIA").Width = gvTerr.CalcColumnBestWidth(gvTerr.Columns("PROVINCIA"))

    End Sub

    ''' <summary>
    ''' A new popup menu is built from the database on every click, so it reflects the current rows.
    ''' </summary>
    Private Sub BarButtonItem1_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles BarButtonItem1.ItemClick
        Dim Popup As New DevExpress.XtraBars.PopupMenu()

        With Popup
            .Manager = BarManager1
            .MenuAppearance.MenuCaption.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center

            .ShowCaption = True

            ' Joins the four tables on EMPRESA, IDUNICO and parent ids, filtered to the user's Red
            ' and IdUnico. Single quotes in those values are doubled so they stay inside the SQL
            ' literals. The ORDER BY is what the loop below relies on to find group boundaries.
            Dim sqlstring As String = "SELECT arma_7.IDARMA,arma_7.NOMBRE as ANOMBRE,zona_7.IDZONA,zona_7.NOMBRE AS ZNOMBRE,concesion_7.IDCONCESION,concesion_7.NOMBRE AS CNOMBRE,puntosventa_7.IDPV,puntosventa_7.NOMBRE AS PVNOMBRE" & _
" FROM arma_7, zona_7, concesion_7, puntosventa_7 WHERE arma_7.IDARMA <> 99 AND " & _
"arma_7.EMPRESA='" & Replace(UserInfo.Red, "'", "''") & "' AND arma_7.IDUNICO='" & Replace(UserInfo.IdUnico, "'", "''") & "'" & _
" AND arma_7.EMPRESA=zona_7.EMPRESA AND arma_7.IDUNICO=zona_7.IDUNICO AND arma_7.IDARMA=zona_7.IDARMA" & _
" AND zona_7.EMPRESA=concesion_7.EMPRESA AND zona_7.IDZONA=concesion_7.IDZONA AND zona_7.IDUNICO=concesion_7.IDUNICO" & _
" AND concesion_7.IDUNICO=puntosventa_7.IDUNICO AND concesion_7.EMPRESA=puntosventa_7.EMPRESA AND concesion_7.IDZONA=puntosventa_7.IDZONA AND concesion_7.IDCONCESION=puntosventa_7.IDCONCESION" & _
" ORDER BY arma_7.IDARMA,zona_7.IDZONA,concesion_7.IDCONCESION,puntosventa_7.IDPV"


            Dim Mydsx As New DataSet()
            ' The result is read as the table named Table.
            Mydsx = WebDs.MyReader(sqlstring, True, "CLAVE_PLACEHOLDER", "Table", UserInfo.DataBase)

            ' MantenerMenu is passed as False to every CargarSubMenuBasket call below.
            Dim MantenerMenu As Boolean = False
            'creamos el menu
            Dim submenu1 As New DevExpress.XtraBars.BarSubItem
            Dim valor1 As String = ""
            Dim submenu2 As New DevExpress.XtraBars.BarSubItem
            Dim valor2 As String = ""
            Dim submenu3 As New DevExpress.XtraBars.BarSubItem
            Dim valor3 As String = ""
            ' The row order keeps the rows of a group adjacent, so comparing each name with the
            ' previous row's name marks where a group starts. Example: rows (A1,Z1,C1),
            ' (A1,Z1,C2), (A1,Z2,C3), (A2,Z3,C4) give a new top menu on rows 1 and 4, a new zone
            ' submenu on rows 1, 3 and 4, and a new concession submenu on every row. A name that
            ' reappears later, not adjacent, gets a duplicate submenu.
            For c As Integer = 0 To Mydsx.Tables("Table").Rows.Count - 1 Step 1
                ' A new top-level name clears valor2 and valor3, so the zone and concession levels
                ' are rebuilt under the new top menu.
                If valor1 <> Mydsx.Tables("Table").Rows(c).Item("ANOMBRE") Then
                    valor2 = ""
                    valor3 = ""
                    If valor2 <> Mydsx.Tables("Table").Rows(c).Item("ZNOMBRE") Then
                        valor3 = ""
                        submenu1 = CargarSubMenuBasket(Popup, Mydsx.Tables("Table").Rows(c).Item("ANOMBRE"), Mydsx.Tables("Table").Rows(c).Item("ANOMBRE"), "ANOMBRE", MantenerMenu)
                        valor1 = Mydsx.Tables("Table").Rows(c).Item("ANOMBRE")
                        submenu2 = CargarSubMenuBasket(submenu1, Mydsx.Tables("Table").Rows(c).Item("ZNOMBRE"), Mydsx.Tables("Table").Rows(c).Item("ZNOMBRE"), "ZNOMBRE", MantenerMenu)
                        valor2 = Mydsx.Tables("Table").Rows(c).Item("ZNOMBRE")
                        submenu3 = CargarSubMenuBasket(submenu2, Mydsx.Tables("Table").Rows(c).Item("ZNOMBRE"), Mydsx.Tables("Table").Rows(c).Item("CNOMBRE"), "CNOMBRE", MantenerMenu)
                        valor3 = Mydsx.Tables("Table").Rows(c).Item("CNOMBRE")
                    Else
                        If valor3 <> Mydsx.Tables("Table").Rows(c).Item("CNOMBRE") Then
                            submenu3 = CargarSubMenuBasket(submenu2, Mydsx.Tables("Table").Rows(c).Item("ZNOMBRE"), Mydsx.Tables("Table").Rows(c).Item("CNOMBRE"), "CNOMBRE", MantenerMenu)
                            valor3 = Mydsx.Tables("Table").Rows(c).Item("CNOMBRE")
                        End If
                    End If
                Else
                    ' Same top level but a new zone: a zone submenu and its first concession
                    ' submenu are added under the current top menu.
                    If valor2 <> Mydsx.Tables("Table").Rows(c).Item("ZNOMBRE") Then
                        submenu2 = CargarSubMenuBasket(submenu1, Mydsx.Tables("Table").Rows(c).Item("ZNOMBRE"), Mydsx.Tables("Table").Rows(c).Item("ZNOMBRE"), "ZNOMBRE", MantenerMenu)
                        valor2 = Mydsx.Tables("Table").Rows(c).Item("ZNOMBRE")
                        submenu3 = CargarSubMenuBasket(submenu2, Mydsx.Tables("Table").Rows(c).Item("ZNOMBRE"), Mydsx.Tables("Table").Rows(c).Item("CNOMBRE"), "CNOMBRE", MantenerMenu)
                        valor3 = Mydsx.Tables("Table").Rows(c).Item("CNOMBRE")
                    Else
                        ' Same zone: a new concession submenu is added only when the concession
                        ' name changes.
                        If valor3 <> Mydsx.Tables("Table").Rows(c).Item("CNOMBRE") Then
                            submenu3 = CargarSubMenuBasket(submenu2, Mydsx.Tables("Table").Rows(c).Item("ZNOMBRE"), Mydsx.Tables("Table").Rows(c).Item("CNOMBRE"), "CNOMBRE", MantenerMenu)
                            valor3 = Mydsx.Tables("Table").Rows(c).Item("CNOMBRE")
                        End If
                    End If
                End If
                Dim BotonPV As New DevExpress.XtraBars.BarButtonItem
                ' Four ids joined by "***". For example, ids 3, 12, 5 and 40 give
                ' "3***12***5***40".
                BotonPV.Tag = String.Format("{0}***{1}***{2}***{3}", Mydsx.Tables("Table").Rows(c).Item("IDARMA"), Mydsx.Tables("Table").Rows(c).Item("IDZONA"), Mydsx.Tables("Table").Rows(c).Item("IDCONCESION"), Mydsx.Tables("Table").Rows(c).Item("IDPV"))
                BotonPV.Caption = Mydsx.Tables("Table").Rows(c).Item("PVNOMBRE")
                BotonPV.Name = "PV"
                submenu3.AddItem(BotonPV)
            Next


            ' The popup opens at the current mouse position.
            .ShowPopup(Cursor.Position)
        End With
    End Sub


    Private Sub BarManager1_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles BarManager1.ItemClick

    End Sub

End Class
End Namespace
