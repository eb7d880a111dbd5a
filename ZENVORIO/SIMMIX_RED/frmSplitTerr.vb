Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraEditors.Repository

Namespace SIMMIX_RED
''' <summary>
''' Form where the user picks provinces, municipalities and postal codes, checks sales points in a
''' grid, and rewrites the red_7 rows for that territory so each chosen sales point gets a
''' percentage split. Selection state lives in the fields below and is rebuilt by ComprobarSeleccion
''' before each query that reads it.
''' </summary>
Public Class frmSplitTerr
    ''' <summary>
    ''' When True before the form loads, Load copies the selections of frmRed5's three assignment
    ''' lists into this form's lists and loads the grid.
    ''' </summary>
    Public desdeAsignacionTerritorio As Boolean

    ''' <summary>
    ''' Comma-separated province codes, unquoted (for example 28,08), ready to drop inside an SQL IN
    ''' (...); rebuilt by ComprobarSeleccion.
    ''' </summary>
    Dim varAsigProvincia As String
    ''' <summary>
    ''' Province names, each quoted with apostrophes doubled, joined by commas for an SQL IN list.
    ''' </summary>
    Dim varAsigProvinciaName As String
    ''' <summary>
    ''' Selected municipality names, quoted and comma-separated; RellenarCP reads it, so it must be
    ''' current before CPs are loaded.
    ''' </summary>
    Dim varAsigMunicipio As String
    ''' <summary>
    ''' Selected postal codes, unquoted and comma-separated, so SQL compares them as numbers.
    ''' </summary>
    Dim varAsigCP As String

    ''' <summary>
    ''' Conditions on red_7 IDPROV, NMUNI and CPOST joined by AND, with no leading WHERE or AND;
    ''' empty when nothing is selected. cargarTerritorio and SimpleButton1_Click append it to their
    ''' own WHERE clauses.
    ''' </summary>
    Dim sqlWhereAsigTerr As String
    ''' <summary>
    ''' A complete WHERE clause on puntosventa_7.PROVINCIA, or empty; RellenarGrid appends it as is,
    ''' so an empty value means no province filter.
    ''' </summary>
    Dim sqlWhereAsigOnlyProv As String

    ''' <summary>
    ''' Switches the grid between every sales point of the network (checked) and only those in the
    ''' selected provinces.
    ''' </summary>
    Private Sub CheckEdit1_CheckedChanged(sender As Object, e As EventArgs) Handles CheckEdit1.CheckedChanged

        ComprobarSeleccion()
        RellenarGrid(CheckEdit1.Checked)

        ' RellenarGrid creates every row with Check set to False, so the check-all handler is run
        ' directly to reapply its current state to the new rows.
        CheckEdit2_CheckedChanged(Nothing, Nothing)
    End Sub


    ''' <summary>
    ''' Setting Text in code does not raise KeyUp, so the municipality list is not requeried until
    ''' the next key release in the box.
    ''' </summary>
    Private Sub lblAsigFiltrar_Click(sender As Object, e As EventArgs) Handles lblAsigFiltrar.Click
        txtAsigFiltro.Text = ""
    End Sub

    ''' <summary>
    ''' Each key release requeries the municipalities whose name starts with the typed text and
    ''' clears the CP list. ComprobarSeleccion then drops the old municipality and CP parts from the
    ''' filters.
    ''' </summary>
    Private Sub txtAsigFiltro_KeyUp(sender As Object, e As KeyEventArgs) Handles txtAsigFiltro.KeyUp
        RellenarMunicipiosFiltro()
        ComprobarSeleccion()
    End Sub

    Private Sub frmSplitTerr_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' The split panel stays hidden until BtnSplit opens it.
        grdSplitsTerr.Visible = False

        RellenarProvincias()
        If desdeAsignacionTerritorio Then
            For i As Integer = 0 To frmRed5.Dev_lstAsigProvincias.SelectedItems.Count - 1
                Dev_lstProvincias.SetSelected(Dev_lstProvincias.Items.IndexOf(frmRed5.Dev_lstAsigProvincias.SelectedItems(i).ToString), True)
            Next
            ' Calling the province handler directly computes varAsigProvincia and fills the
            ' municipality list, so the next loop finds the items it has to select.
            Dev_lstProvincias_MouseUp(Dev_lstProvincias, Nothing)
            For i As Integer = 0 To frmRed5.Dev_lstAsigMunicipios.SelectedItems.Count - 1
                Dev_lstMunicipios.SetSelected(Dev_lstMunicipios.Items.IndexOf(frmRed5.Dev_lstAsigMunicipios.SelectedItems(i).ToString), True)
            Next
            ' Passing the list as sender, not Nothing, makes the handler clear and reload the CP
            ' list through RellenarCP before the CP selections are copied.
            Dev_lstMunicipios_MouseUp(Dev_lstMunicipios, Nothing)

            For i As Integer = 0 To frmRed5.Dev_lstAsigCPs.SelectedItems.Count - 1
                Dev_lstCPs.SetSelected(Dev_lstCPs.Items.IndexOf(frmRed5.Dev_lstAsigCPs.SelectedItems(i).ToString), True)
            Next
            ' The grid uses only the province filter, so it does not matter that the CP selections
            ' just made have not yet gone through ComprobarSeleccion.
            RellenarGrid()
        End If

    End Sub

    Private Sub Dev_lstProvincias_MouseUp(sender As Object, e As MouseEventArgs) Handles Dev_lstProvincias.MouseUp
        ' Lets pending selection messages be processed before SelectedItems is read; refresh is a
        ' late-bound call on an Object sender.
        System.Windows.Forms.Application.DoEvents()
        sender.refresh()
        ' The lower lists are emptied first, so ComprobarSeleccion builds province-only filters.
        ' It has to run before RellenarMunicipios, which reads varAsigProvincia.
        If Dev_lstProvincias.SelectedItems.Count > 0 Then
            Dev_lstMunicipios.Items.Clear()
            txtAsigFiltro.Text = ""
            txtAsigFiltro.Enabled = False
            Dev_lstCPs.Items.Clear()
            ComprobarSeleccion()
            RellenarMunicipios()
            RellenarGrid()
        Else
            Dev_lstMunicipios.Items.Clear()
            txtAsigFiltro.Text = ""
            txtAsigFiltro.Enabled = False
            Dev_lstCPs.Items.Clear()
            grGrid.DataSource = New System.Data.DataSet
            gvGrid.Columns.Clear()
            gvGrid.ViewCaption = " "

        End If

    End Sub

    Private Sub Dev_lstMunicipios_MouseUp(sender As Object, e As MouseEventArgs) Handles Dev_lstMunicipios.MouseUp
        System.Windows.Forms.Application.DoEvents()
        ' sender is Nothing only when the handler is called without a control; in that case the CP
        ' list is kept and only the filters and grid are refreshed.
        If Not sender Is Nothing Then sender.refresh()
        If Dev_lstMunicipios.SelectedItems.Count > 0 Then
            ' This call fills varAsigMunicipio for RellenarCP. The second call after the CP list
            ' is cleared removes the stale CP codes from sqlWhereAsigTerr.
            ComprobarSeleccion()
            If Not sender Is Nothing Then
                Dev_lstCPs.Items.Clear()
                txtAsigFiltro.Text = ""
                txtAsigFiltro.Enabled = True
                RellenarCP()
            End If
            ComprobarSeleccion()
            Me.RellenarGrid()
        Else
            txtAsigFiltro.Text = ""
            txtAsigFiltro.Enabled = False
            Dev_lstCPs.Items.Clear()
            grGrid.DataSource = New System.Data.DataSet
            gvGrid.Columns.Clear()
            gvGrid.ViewCaption = " "
        End If
    End Sub

    ''' <summary>
    ''' Only a non-empty CP selection recomputes the filters and reloads the grid.
    ''' </summary>
    Private Sub Dev_lstCPs_MouseUp(sender As Object, e As MouseEventArgs) Handles Dev_lstCPs.MouseUp
        System.Windows.Forms.Application.DoEvents()
        sender.refresh()
        If Dev_lstCPs.SelectedItems.Count > 0 Then
            ComprobarSeleccion()
            RellenarGrid()

        Else
        End If
    End Sub

    ''' <summary>
    ''' Fills the province list with entries of the form "code | name". The code is padded to two
    ''' digits, so IDPROV 8 gives RIGHT('08',2) = "08" and the entry "08 | Name". ComprobarSeleccion
    ''' splits on " | " to get both parts back.
    ''' </summary>
    Private Sub RellenarProvincias()
        Dev_lstProvincias.Items.Clear()
        Dev_lstMunicipios.Items.Clear()
        Dev_lstCPs.Items.Clear()

        ' Only provinces registered for the current user, product and database in
        ' usrProvinciasOnline are listed; apostrophes in those values are doubled.
        Dim cad As String = "SELECT RIGHT('0'+cast(IDPROV AS varchar),2),PROVINCIA FROM administracionOnline.dbo.usrProvinciasOnline " _
        & " WHERE IdUser='" & Replace(USERINFO.IdUser, "'", "''") & "' and  PassUser='" & Replace(USERINFO.PassUser, "'", "''") & "' and  Product='" & Replace(USERINFO.Product, "'", "''") & "' and  BbDd='" & Replace(USERINFO.DataBase, "'", "''") & "'" _
        & " ORDER BY PROVINCIA "

        Dim ds As DataSet = New System.Data.DataSet
        ds = MyReader(cad, True, , , USERINFO.DataBase)

        ' The code expects the result table to be named "Table".
        If ds.Tables("Table").Rows.Count > 0 Then
            For i As Integer = 0 To ds.Tables("Table").Rows.Count - 1
                Dev_lstProvincias.Items.Add(ds.Tables("Table").Rows(i).Item(0).ToString & " | " &
               ds.Tables("Table").Rows(i).Item(1).ToString)
            Next
        End If
        ' Leaves index 0 unselected after the fill, so no province starts out selected.
        Dev_lstProvincias.SetSelected(0, False)

    End Sub

    ''' <summary>
    ''' With no province codes, it only clears the lower selections and enables the filter box.
    ''' Otherwise it loads the distinct municipality names of the selected provinces from
    ''' territorio_7.
    ''' </summary>
    Private Sub RellenarMunicipios()

        If varAsigProvincia = "" Then
            Dev_lstMunicipios.UnSelectAll()
            Dev_lstCPs.UnSelectAll()
            txtAsigFiltro.Text = ""
            txtAsigFiltro.Enabled = True
            txtAsigFiltro.Focus()

        Else
            Dev_lstMunicipios.Items.Clear()
            Dev_lstCPs.Items.Clear()
            ' varAsigProvincia is inserted unquoted, for example "idprov IN (28,08)".
            Dim cad As String = "SELECT DISTINCT NMUNI FROM administracionOnline.dbo.territorio_7 WHERE idprov IN (" & varAsigProvincia & ") ORDER BY NMUNI"
            Dim ds As DataSet = New System.Data.DataSet
            ' BeginUpdate/EndUpdate suspend redrawing while many items are added.
            Dev_lstMunicipios.BeginUpdate()

            ds = MyReader(cad, True, , , USERINFO.DataBase)
            If ds.Tables("Table").Rows.Count > 0 Then
                For i As Integer = 0 To ds.Tables("Table").Rows.Count - 1
                    Dev_lstMunicipios.Items.Add(ds.Tables("Table").Rows(i).Item(0).ToString)
                Next
            End If
            Dev_lstMunicipios.EndUpdate()
            Dev_lstMunicipios.SetSelected(0, False)

            txtAsigFiltro.Text = ""
            txtAsigFiltro.Enabled = True
            txtAsigFiltro.Focus()

        End If

    End Sub

    ''' <summary>
    ''' Loads the distinct postal codes of the selected provinces and municipalities, padded to five
    ''' digits. CPOST 8001 becomes RIGHT('0'+'8001',5) = "08001", and CPOST 28001 becomes
    ''' RIGHT('028001',5) = "28001".
    ''' </summary>
    Private Sub RellenarCP()
        Dev_lstCPs.Items.Clear()

        Dim cad As String = "SELECT DISTINCT RIGHT('0'+cast(CPOST AS varchar),5) AS CPOST FROM administracionOnline.dbo.territorio_7" _
                & " WHERE idprov  IN (" & varAsigProvincia & ") AND NMUNI IN(" & varAsigMunicipio & ")" _
                & " ORDER BY CPOST"
        Dim ds As DataSet = New System.Data.DataSet
        Dev_lstCPs.BeginUpdate()
        ds = MyReader(cad, True, , , USERINFO.DataBase)

        If ds.Tables("Table").Rows.Count > 0 Then
            For i As Integer = 0 To ds.Tables("Table").Rows.Count - 1
                Dev_lstCPs.Items.Add(ds.Tables("Table").Rows(i).Item(0).ToString)
            Next
        End If
        Dev_lstCPs.EndUpdate()
        Dev_lstCPs.SetSelected(0, False)
    End Sub

    ''' <summary>
    ''' Unlike RellenarMunicipios, it reads red_7 joined to idr_idp_7 for the current Red and
    ''' IdUnico, so only municipalities already present in this network's red_7 rows appear. Typing
    ''' "San" gives LIKE 'San%'; an empty box gives LIKE '%' and lists them all.
    ''' </summary>
    Private Sub RellenarMunicipiosFiltro()

        Dim sqlSelect As String = ""
        Dim sqlWhere As String = ""

        Dev_lstMunicipios.Items.Clear()
        Dev_lstCPs.Items.Clear()

        sqlSelect = "SELECT distinct red_7.NMUNI FROM idr_idp_7 " _
                    & "INNER JOIN red_7 ON idr_idp_7.IDPROV = red_7.IDPROV " _
                    & "AND idr_idp_7.IDUNICO = red_7.IDUNICO "

        ' The filter box is enabled only after the province handler has run, so varAsigProvincia
        ' normally holds the selected codes here.
        sqlWhere = "WHERE idr_idp_7.IDPROV In (" & varAsigProvincia & ") " _
                & "AND red_7.NMUNI LIKE '" & Replace(txtAsigFiltro.Text, "'", "''") & "%' " _
                & " AND idr_idp_7.EMPRESA='" & USERINFO.Red & "'" _
                & " AND idr_idp_7.EMPRESA=red_7.EMPRESA" _
                & " AND red_7.IDUNICO='" & USERINFO.IdUnico & "' " _
                & " AND idr_idp_7.IDUNICO = red_7.IDUNICO "

        sqlSelect += sqlWhere & "ORDER BY red_7.NMUNI"

        Dim ds As DataSet = New System.Data.DataSet
        ds = MyReader(sqlSelect, True, , , USERINFO.DataBase)

        If ds.Tables("Table").Rows.Count > 0 Then
            For i As Integer = 0 To ds.Tables("Table").Rows.Count - 1
                Dev_lstMunicipios.Items.Add(ds.Tables("Table").Rows(i).Item(0).ToString)
            Next
        End If

        Dev_lstMunicipios.SetSelected(0, False)

    End Sub

    ''' <summary>
    ''' Resets all six selection fields and rebuilds them from the three lists, so a deselection is
    ''' reflected too. Each item is prepended with a trailing comma that is trimmed afterwards; the
    ''' reversed order does not matter inside IN.
    ''' </summary>
    Private Sub ComprobarSeleccion()

        Dim i As Integer
        Dim cadProv1, cadProv2 As String
        varAsigProvincia = ""
        varAsigMunicipio = ""
        varAsigCP = ""
        varAsigProvinciaName = ""
        sqlWhereAsigTerr = ""
        sqlWhereAsigOnlyProv = ""

        For i = 0 To Dev_lstProvincias.SelectedItems.Count - 1
            ' InStr is 1-based. For "08 | Name", InStr returns 3, so Substring(0, 2) gives "08".
            ' cadProv2 is Substring(5, 9 - 3 - 2) = "Name".
            cadProv1 = Dev_lstProvincias.SelectedItems(i).ToString.Substring(0, InStr(Dev_lstProvincias.SelectedItems(i).ToString, " | ") - 1)
            cadProv2 = Dev_lstProvincias.SelectedItems(i).ToString.Substring(InStr(Dev_lstProvincias.SelectedItems(i).ToString, " | ") + 2, Dev_lstProvincias.SelectedItems(i).ToString.Length - InStr(Dev_lstProvincias.SelectedItems(i).ToString, " | ") - 2)
            ' Selecting "08" and then "28" builds "28,08,", which the trim below turns into
            ' "28,08".
            varAsigProvincia = cadProv1 & "," & varAsigProvincia
            varAsigProvinciaName = "'" & Replace(cadProv2, "'", "''") & "'," & varAsigProvinciaName

        Next
        If varAsigProvincia <> "" Then
            varAsigProvincia = varAsigProvincia.Substring(0, varAsigProvincia.Length - 1)
            varAsigProvinciaName = varAsigProvinciaName.Substring(0, varAsigProvinciaName.Length - 1)

            ' Province codes stay unquoted; a padded code such as 08 still compares numerically
            ' with IDPROV.
            sqlWhereAsigTerr = sqlWhereAsigTerr & " red_7.IDPROV IN (" & varAsigProvincia & ") AND "

            ' Only uppercase acute vowels are stripped, on both the column and the selected names,
            ' so "ÁVILA" stored either way matches a selected "ÁVILA" or "AVILA".
            sqlWhereAsigOnlyProv = " WHERE REPLACE(REPLACE(REPLACE(REPLACE(REPLACE(puntosventa_7.PROVINCIA,'Á','A'),'É','E'),'Í','I'),'Ó','O'),'Ú','U') " _
                                   & "IN (" & varAsigProvinciaName.Replace("Á", "A").Replace("É", "E").Replace("Í", "I").Replace("Ó", "O").Replace("Ú", "U") & ") "
        End If

        For i = 0 To Dev_lstMunicipios.SelectedItems.Count - 1
            varAsigMunicipio = "'" & Replace(Dev_lstMunicipios.SelectedItems(i).ToString, "'", "''") & "'," & varAsigMunicipio
        Next
        If varAsigMunicipio <> "" Then
            varAsigMunicipio = varAsigMunicipio.Substring(0, varAsigMunicipio.Length - 1)

            ' Municipality names are quoted with apostrophes doubled, so a name like O'X becomes
            ' 'O''X'.
            sqlWhereAsigTerr = sqlWhereAsigTerr & " red_7.NMUNI IN (" & varAsigMunicipio & ") AND "
        End If

        For i = 0 To Dev_lstCPs.SelectedItems.Count - 1
            varAsigCP = Dev_lstCPs.SelectedItems(i).ToString & "," & varAsigCP
        Next
        If varAsigCP <> "" Then
            varAsigCP = varAsigCP.Substring(0, varAsigCP.Length - 1)

            ' Postal codes go in unquoted, so "08001" compares as the number 8001.
            sqlWhereAsigTerr = sqlWhereAsigTerr & " red_7.CPOST IN (" & varAsigCP & ") AND "
        End If

        ' Each clause ends with "AND ", so the last four characters are cut. " red_7.IDPROV IN
        ' (08) AND " becomes " red_7.IDPROV IN (08) ".
        If sqlWhereAsigTerr.Length > 0 Then
            If sqlWhereAsigTerr.Substring(sqlWhereAsigTerr.Length - 4, 4) = "AND " Then
                sqlWhereAsigTerr = sqlWhereAsigTerr.Substring(0, sqlWhereAsigTerr.Length - 4)
            End If
        End If

    End Sub

    ''' <summary>
    ''' Lists zone, concession and sales point rows of the network. When allPV is True, the province
    ''' WHERE is skipped and every sales point is shown. The rows are copied into tblGrid with an
    ''' extra Boolean Check column, which is what cargarPvs reads.
    ''' </summary>
    Private Sub RellenarGrid(Optional allPV As Boolean = False)
        Cursor.Current = Cursors.WaitCursor
        Dim Adap As New System.Data.SqlClient.SqlDataAdapter()
        Dim sqlSelect As String = ""

        sqlSelect = "SELECT zona_7.IDZONA,zona_7.NOMBRE AS ZONA,concesion_7.IDCONCESION,concesion_7.CODCONCESION,concesion_7.NOMBRE AS CONCESION,puntosventa_7.IDPV,puntosventa_7.CODPV,puntosventa_7.NOMBRE AS PUNTOVENTA " _
                & "FROM zona_7" _
                & " INNER JOIN concesion_7 ON zona_7.IDZONA = concesion_7.IDZONA" _
                & " AND zona_7.EMPRESA = concesion_7.EMPRESA" _
                & " AND zona_7.IDUNICO = concesion_7.IDUNICO" _
                & " AND zona_7.IDUNICO='" & USERINFO.IdUnico & "'" _
                & " INNER JOIN puntosventa_7 ON puntosventa_7.IDZONA = concesion_7.IDZONA" _
                & " AND puntosventa_7.IDCONCESION = concesion_7.IDCONCESION" _
                & " AND puntosventa_7.EMPRESA = concesion_7.EMPRESA" _
                & " AND puntosventa_7.IDUNICO = concesion_7.IDUNICO" _
                & " AND puntosventa_7.EMPRESA='" & USERINFO.Red & "'" _
                & " "

        If Not allPV Then
            ' sqlWhereAsigOnlyProv starts with " WHERE", and the fixed text ends with a space, so
            ' ORDER BY follows cleanly whether or not the filter is present.
            sqlSelect += sqlWhereAsigOnlyProv
        End If

        sqlSelect += "ORDER BY zona_7.NOMBRE, concesion_7.NOMBRE,puntosventa_7.NOMBRE"

        Dim dsInstalaciones As New DataSet
        dsInstalaciones = MyReader(sqlSelect, True, , , USERINFO.DataBase)

        Dim tblGrid As New DataTable

        grGrid.DataSource = dsInstalaciones.Tables("table")

        gvGrid.OptionsView.ColumnAutoWidth = True

        tblGrid.Columns.Add("IDZONA", GetType(String))
        tblGrid.Columns.Add("ZONA", GetType(String))
        tblGrid.Columns.Add("IDCONCESION", GetType(String))
        tblGrid.Columns.Add("CODCONCESION", GetType(String))
        tblGrid.Columns.Add("CONCESION", GetType(String))
        tblGrid.Columns.Add("IDPV", GetType(String))
        tblGrid.Columns.Add("CODPV", GetType(String))
        tblGrid.Columns.Add("PUNTOVENTA", GetType(String))

        ' Check does not come from the database; every new row starts as False.
        tblGrid.Columns.Add("Check", GetType(Boolean))
        ' ToString turns DBNull values into empty strings, so null names show as blanks.
        For i As Integer = 0 To dsInstalaciones.Tables("Table").Rows.Count - 1
            tblGrid.Rows.Add(dsInstalaciones.Tables("Table").Rows(i).Item(0).ToString,
                    dsInstalaciones.Tables("Table").Rows(i).Item(1).ToString,
                     dsInstalaciones.Tables("Table").Rows(i).Item(2).ToString,
                    dsInstalaciones.Tables("Table").Rows(i).Item(3).ToString,
                    dsInstalaciones.Tables("Table").Rows(i).Item(4).ToString,
                   dsInstalaciones.Tables("Table").Rows(i).Item(5).ToString,
                    dsInstalaciones.Tables("Table").Rows(i).Item(6).ToString,
                    dsInstalaciones.Tables("Table").Rows(i).Item(7).ToString,
                    False)
        Next

        gvGrid.OptionsView.ColumnAutoWidth = True
        gvGrid.PopulateColumns(tblGrid)
        For Each column As GridColumn In gvGrid.Columns
            column.OptionsColumn.AllowEdit = False
            ' The ID and code columns are hidden but kept in the table because cargarPvs reads
            ' IDZONA, IDCONCESION and IDPV from each row.
            If column.FieldName = "CODPV" Or column.FieldName = "CODCONCESION" Or column.FieldName = "IDZONA" Or column.FieldName = "IDCONCESION" Or column.FieldName = "IDPV" Then
                column.Visible = False
            End If
        Next

        Dim editor As New RepositoryItemCheckEdit
        editor.Caption = "Check"

        gvGrid.PopulateColumns(grGrid)
        grGrid.RepositoryItems.Add(editor)

        ' Check is the only editable column; it is pinned to the right with a fixed width of 45.
        Dim columnacheck As GridColumn = gvGrid.Columns("Check")
        columnacheck.Caption = "Check"
        columnacheck.ColumnEdit = editor
        columnacheck.Width = 45
        columnacheck.OptionsColumn.AllowSize = False
        columnacheck.Fixed = DevExpress.XtraGrid.Columns.FixedStyle.Right
        columnacheck.ShowButtonMode = DevExpress.XtraGrid.Views.Base.ShowButtonModeEnum.ShowOnlyInEditor
        columnacheck.OptionsColumn.AllowEdit = True

        grGrid.DataSource = tblGrid

        gvGrid.Columns("ZONA").Width = gvGrid.CalcColumnBestWidth(gvGrid.Columns("ZONA"))
        gvGrid.Columns("CONCESION").Width = gvGrid.CalcColumnBestWidth(gvGrid.Columns("CONCESION"))
        ' The caption shows the row count with a group separator from the current culture, for
        ' example 1234 as "1,234".
        GroupControl1.Text = Format(dsInstalaciones.Tables("Table").Rows.Count, "#,0") & " puntos de venta."

        Cursor.Current = Cursors.Default
    End Sub

    ''' <summary>
    ''' Sets Check on every row index the grid view reports to the state of CheckEdit2.
    ''' </summary>
    Private Sub CheckEdit2_CheckedChanged(sender As Object, e As EventArgs) Handles CheckEdit2.CheckedChanged

        For i As Integer = 0 To gvGrid.RowCount - 1
            gvGrid.SetRowCellValue(i, "Check", CheckEdit2.Checked)
        Next

    End Sub

    ''' <summary>
    ''' Shows the current red_7 assignments of the selected territory read-only: manager, zone,
    ''' concession, sales point, province, postal code, municipality and SPLIT. Province names come
    ''' from usrProvinciasOnline filtered by the same user columns as RellenarProvincias, so only
    ''' that user's provinces can appear.
    ''' </summary>
    Private Sub cargarTerritorio()
        Cursor.Current = Cursors.WaitCursor
        Dim Adap As New System.Data.SqlClient.SqlDataAdapter()
        Dim sqlSelect As String = ""

        sqlSelect = "SELECT DISTINCT arma_7.IDARMA,arma_7.NOMBRE AS [A Manager],zona_7.IDZONA,zona_7.NOMBRE AS ZONA, concesion_7.IDCONCESION,concesion_7.CODCONCESION,concesion_7.NOMBRE AS CONCESION, "
        sqlSelect += " puntosventa_7.IDPV,puntosventa_7.CODPV,puntosventa_7.NOMBRE as PUNTOVENTA,"
        sqlSelect += " red_7.IDPROV,provincia.PROVINCIA AS PROVINCIA, RIGHT('0'+cast(red_7.CPOST AS varchar),5) AS CP, red_7.NMUNI AS MUNICIPIO "
        sqlSelect += " ,red_7.SPLIT as [SPLIT(%)] "
        sqlSelect += " FROM (arma_7 INNER JOIN zona_7 ON arma_7.IDARMA = zona_7.IDARMA AND arma_7.EMPRESA = zona_7.EMPRESA AND arma_7.IDUNICO = zona_7.IDUNICO "
        sqlSelect += " AND arma_7.IDUNICO ='" & USERINFO.IdUnico & "'"
        sqlSelect += " INNER JOIN concesion_7  ON zona_7.IDZONA = concesion_7.IDZONA AND zona_7.EMPRESA = concesion_7.EMPRESA AND zona_7.IDARMA = concesion_7.IDARMA AND zona_7.IDUNICO = concesion_7.IDUNICO AND zona_7.IDUNICO ='" & USERINFO.IdUnico & "'"
        sqlSelect += " INNER JOIN red_7 ON  red_7.IDARMA = concesion_7.IDARMA AND concesion_7.IDCONCESION = red_7.IDCONCESION AND zona_7.IDZONA = red_7.IDZONA AND concesion_7.EMPRESA = red_7.EMPRESA AND concesion_7.EMPRESA='" & USERINFO.Red & "' "
        sqlSelect += " AND red_7.IDUNICO = concesion_7.IDUNICO AND concesion_7.IDUNICO = zona_7.IDUNICO AND red_7.IDUNICO ='" & USERINFO.IdUnico & "' "
        sqlSelect += " INNER JOIN puntosventa_7 ON puntosventa_7.IDARMA = red_7.IDARMA AND puntosventa_7.IDPV = red_7.IDPV AND puntosventa_7.IDZONA = red_7.IDZONA AND puntosventa_7.IDCONCESION = red_7.IDCONCESION "
        sqlSelect += " AND puntosventa_7.EMPRESA = red_7.EMPRESA AND puntosventa_7.IDUNICO = red_7.IDUNICO"
        sqlSelect += " AND puntosventa_7.EMPRESA='" & USERINFO.Red & "'"
        sqlSelect += " INNER JOIN idr_idp_7 ON idr_idp_7.EMPRESA='" & USERINFO.Red & "' AND idr_idp_7.IDUNICO ='" & USERINFO.IdUnico & "'"
        sqlSelect += " AND idr_idp_7.idprov=red_7.IDPROV)"
        sqlSelect += " INNER JOIN administracionOnline.dbo.usrProvinciasOnline AS PROVINCIA ON red_7.IDPROV = provincia.IDPROV"
        sqlSelect += " WHERE  idr_idp_7.IDUNICO='" & USERINFO.IdUnico & "' " _
             & " and IdUser='" & Replace(USERINFO.IdUser, "'", "''") & "' and  PassUser='" & Replace(USERINFO.PassUser, "'", "''") & "' and  Product='" & Replace(USERINFO.Product, "'", "''") & "' and  BbDd='" & Replace(USERINFO.DataBase, "'", "''") & "' "
        ' sqlWhereAsigTerr names red_7 columns, which is the table name used in this query.
        If sqlWhereAsigTerr <> "" Then sqlSelect += " AND " & sqlWhereAsigTerr
        sqlSelect += " ORDER BY arma_7.NOMBRE,zona_7.NOMBRE, concesion_7.NOMBRE"
        sqlSelect += ",puntosventa_7.NOMBRE"
        sqlSelect += ",provincia.PROVINCIA, RIGHT('0'+cast(red_7.CPOST AS varchar),5), red_7.NMUNI"


        Dim ds As New DataSet
        ds = MyReader(sqlSelect, True, , , USERINFO.DataBase)

        If ds.Tables.Count > 0 Then
            gvTerritorio.Columns.Clear()

            ' The grid is first bound through DataSource and DataMember inside BeginInit/EndInit,
            ' then rebound directly to the table so its columns are generated from it.
            grdTerritorio.BeginInit()
            grdTerritorio.DataSource = ds
            grdTerritorio.DataMember = "Table"
            grdTerritorio.EndInit()

            grdTerritorio.DataSource = ds.Tables("Table")
            gvTerritorio.OptionsView.ColumnAutoWidth = True

            ' The ID columns are hidden and all columns are made read-only.
            For Each columna As GridColumn In gvTerritorio.Columns
                If columna.FieldName = "IDPROV" Or
                    columna.FieldName = "CODPV" Or
                        columna.FieldName = "CODCONCESION" Or
                        columna.FieldName = "IDZONA" Or
                        columna.FieldName = "IDCONCESION" Or
                        columna.FieldName = "IDPV" Or
                        columna.FieldName = "IDARMA" Then
                    columna.Visible = False

                End If

                columna.OptionsColumn.AllowEdit = False
            Next

            gvTerritorio.Columns("A Manager").Width = gvTerritorio.CalcColumnBestWidth(gvTerritorio.Columns("A Manager"))
            gvTerritorio.Columns("ZONA").Width = gvTerritorio.CalcColumnBestWidth(gvTerritorio.Columns("ZONA"))
            gvTerritorio.Columns("CONCESION").Width = gvTerritorio.CalcColumnBestWidth(gvTerritorio.Columns("CONCESION"))
            gvTerritorio.Columns("PUNTOVENTA").Width = gvTerritorio.CalcColumnBestWidth(gvTerritorio.Columns("PUNTOVENTA"))
            gvTerritorio.Columns("PROVINCIA").Width = gvTerritorio.CalcColumnBestWidth(gvTerritorio.Columns("PROVINCIA"))
            gvTerritorio.Columns("CP").Width = gvTerritorio.CalcColumnBestWidth(gvTerritorio.Columns("CP"))
            gvTerritorio.Columns("MUNICIPIO").Width = gvTerritorio.CalcColumnBestWidth(gvTerritorio.Columns("MUNICIPIO"))
            gvTerritorio.Columns("SPLIT(%)").Width = gvTerritorio.CalcColumnBestWidth(gvTerritorio.Columns("SPLIT(%)"))
        End If

        Cursor.Current = Cursors.Default
    End Sub

    ''' <summary>
    ''' Builds an OR of (IDZONA AND IDCONCESION AND IDPV) triples from the checked grid rows. Rows
    ''' (1,5,10) and (1,5,11) give "((…IDPV=10) OR (…IDPV=11) ) " after the trailing "OR " is cut
    ''' and ") " is added. It then loads those sales points into gvPV with a SPLIT column to edit.
    ''' </summary>
    Private Sub cargarPvs()
        Cursor.Current = Cursors.WaitCursor
        Me.Dev_lstProvincias.Focus()
        Dim sqlWhere As String = "("

        For i As Integer = 0 To gvGrid.RowCount - 1
            ' GetRowCellValue returns Object, so the comparison with True is late-bound.
            If gvGrid.GetRowCellValue(i, "Check") = True Then
                sqlWhere += "(puntosventa_7.IDZONA=" & gvGrid.GetRowCellValue(i, "IDZONA") & " AND "
                sqlWhere += "puntosventa_7.IDCONCESION=" & gvGrid.GetRowCellValue(i, "IDCONCESION") & " AND "
                sqlWhere += "puntosventa_7.IDPV=" & gvGrid.GetRowCellValue(i, "IDPV") & ") OR "
            End If

        Next

        ' A length of 1 means only the opening "(" is there, so no row was checked; the method
        ' returns and gvPV is left unchanged.
        If sqlWhere.Length > 1 Then
            sqlWhere = sqlWhere.Substring(0, sqlWhere.Length - 3)

            sqlWhere += ") "

        Else
            Cursor.Current = Cursors.Default
            Exit Sub
        End If

        Dim Adap As New System.Data.SqlClient.SqlDataAdapter()
        Dim sqlSelect As String = ""

        sqlSelect = "SELECT DISTINCT arma_7.IDARMA,arma_7.NOMBRE AS [A Manager],zona_7.IDZONA,zona_7.NOMBRE AS ZONA, concesion_7.IDCONCESION,concesion_7.CODCONCESION,concesion_7.NOMBRE AS CONCESION, "
        sqlSelect += " puntosventa_7.IDPV,puntosventa_7.CODPV,puntosventa_7.NOMBRE as PUNTOVENTA "
        sqlSelect += " FROM (ArMa_7 INNER JOIN zona_7 ON arma_7.IDARMA = zona_7.IDARMA AND arma_7.EMPRESA = zona_7.EMPRESA AND arma_7.IDUNICO = zona_7.IDUNICO "
        sqlSelect += " AND arma_7.IDUNICO ='" & USERINFO.IdUnico & "'"
        sqlSelect += " INNER JOIN concesion_7  ON zona_7.IDZONA = concesion_7.IDZONA AND zona_7.EMPRESA = concesion_7.EMPRESA AND zona_7.IDARMA = concesion_7.IDARMA AND zona_7.IDUNICO = concesion_7.IDUNICO AND zona_7.IDUNICO ='" & USERINFO.IdUnico & "' "
        sqlSelect += " INNER JOIN puntosventa_7 ON puntosventa_7.IDARMA = concesion_7.IDARMA AND puntosventa_7.IDZONA = concesion_7.IDZONA AND puntosventa_7.IDCONCESION = concesion_7.IDCONCESION "
        sqlSelect += " AND puntosventa_7.EMPRESA = concesion_7.EMPRESA AND puntosventa_7.IDUNICO = concesion_7.IDUNICO"
        sqlSelect += " AND puntosventa_7.EMPRESA='" & USERINFO.Red & "'"

        ' The OR group is appended to the puntosventa_7 join condition inside the parenthesized
        ' FROM. The extra ")" closes the parenthesis opened after FROM, and the outer parentheses
        ' keep OR from escaping the AND chain.
        sqlSelect += " AND " & sqlWhere & " )"
        sqlSelect += " ORDER BY arma_7.NOMBRE, zona_7.NOMBRE, concesion_7.NOMBRE,puntosventa_7.NOMBRE"

        Dim ds As New DataSet
        ds = MyReader(sqlSelect, True, , , USERINFO.DataBase)

        If ds.Tables.Count > 0 Then

            Dim tblGrid As New DataTable

            tblGrid.Columns.Add("IDARMA", GetType(String))
            tblGrid.Columns.Add("ARMA", GetType(String))
            tblGrid.Columns.Add("IDZONA", GetType(String))
            tblGrid.Columns.Add("ZONA", GetType(String))
            tblGrid.Columns.Add("IDCONCESION", GetType(String))
            tblGrid.Columns.Add("CODCONCESION", GetType(String))
            tblGrid.Columns.Add("CONCESION", GetType(String))
            tblGrid.Columns.Add("IDPV", GetType(String))
            tblGrid.Columns.Add("CODPV", GetType(String))
            tblGrid.Columns.Add("PUNTOVENTA", GetType(String))
            ' SPLIT starts at 0 for each row; the user types the percentages, and comprobarSUMA100
            ' checks their total.
            tblGrid.Columns.Add("SPLIT(%)", GetType(Double))

            For i As Integer = 0 To ds.Tables("Table").Rows.Count - 1
                tblGrid.Rows.Add(ds.Tables("Table").Rows(i).Item(0).ToString,
                ds.Tables("Table").Rows(i).Item(1).ToString,
                ds.Tables("Table").Rows(i).Item(2).ToString,
                ds.Tables("Table").Rows(i).Item(3).ToString,
                ds.Tables("Table").Rows(i).Item(4).ToString,
                ds.Tables("Table").Rows(i).Item(5).ToString,
                ds.Tables("Table").Rows(i).Item(6).ToString,
                ds.Tables("Table").Rows(i).Item(7).ToString,
                ds.Tables("Table").Rows(i).Item(8).ToString,
                ds.Tables("Table").Rows(i).Item(9).ToString,
                0)
            Next

            gvPV.PopulateColumns(tblGrid)
            For Each column As GridColumn In gvPV.Columns
                ' IDZONA, IDCONCESION and IDPV stay in the table, hidden, because
                ' SimpleButton1_Click reads them for the inserts.
                If column.FieldName = "IDPROV" Or column.FieldName = "CODPV" Or column.FieldName = "CODCONCESION" Or column.FieldName = "IDZONA" Or column.FieldName = "IDCONCESION" Or column.FieldName = "IDPV" Then
                    column.Visible = False
                End If
                column.OptionsColumn.AllowEdit = False
            Next

            Dim editor As New RepositoryItemTextEdit

            grdPV.RepositoryItems.Add(editor)

            ' This is the SPLIT column, the only editable one. The width of 45 set here is
            ' replaced by the best-fit width computed after binding.
            Dim columnacheck As GridColumn = gvPV.Columns("SPLIT(%)")
            columnacheck.Name = "colSPLIT"
            columnacheck.ColumnEdit = editor
            columnacheck.Width = 45
            columnacheck.OptionsColumn.AllowSize = False
            columnacheck.Fixed = DevExpress.XtraGrid.Columns.FixedStyle.Right
            columnacheck.ShowButtonMode = DevExpress.XtraGrid.Views.Base.ShowButtonModeEnum.ShowOnlyInEditor
            columnacheck.OptionsColumn.AllowEdit = True

            grdPV.DataSource = tblGrid

            gvPV.OptionsView.ColumnAutoWidth = True

            gvPV.Columns("ZONA").Width = gvPV.CalcColumnBestWidth(gvPV.Columns("ZONA"))
            gvPV.Columns("CONCESION").Width = gvPV.CalcColumnBestWidth(gvPV.Columns("CONCESION"))
            gvPV.Columns("PUNTOVENTA").Width = gvPV.CalcColumnBestWidth(gvPV.Columns("PUNTOVENTA"))
            gvPV.Columns("SPLIT(%)").Width = gvPV.CalcColumnBestWidth(gvPV.Columns("SPLIT(%)"))
        End If
        Cursor.Current = Cursors.Default
    End Sub

    ''' <summary>
    ''' Closes the split panel and re-enables BtnSplit without writing anything.
    ''' </summary>
    Private Sub SimpleButton2_Click(sender As Object, e As EventArgs) Handles SimpleButton2.Click
        grdSplitsTerr.Visible = False
        BtnSplit.Enabled = True
    End Sub

    ''' <summary>
    ''' Saves the split only when the SPLIT values total 100. It reads every distinct province,
    ''' municipality and postal code combination of the selection from territorio_7, aliased red_7
    ''' so that sqlWhereAsigTerr resolves. It then sends one batch that deletes the network's red_7
    ''' rows for that territory and inserts one row per combination per sales point.
    ''' </summary>
    Private Sub SimpleButton1_Click(sender As Object, e As EventArgs) Handles SimpleButton1.Click

        If comprobarSUMA100() = True Then

            Dim sql As String = ""

            ComprobarSeleccion()
            Dim ds As DataSet = MyReader("select distinct IDPROV,NMUNI as MUNICIPIO,CPOST as CP from administracionOnline.dbo.territorio_7 red_7" _
                & " where " & sqlWhereAsigTerr, True, , , USERINFO.DataBase)

            ' XACT_ABORT ON makes a runtime error roll back the whole transaction, so the delete
            ' and the inserts are applied together or not at all.
            sql = "SET XACT_ABORT ON BEGIN TRANSACTION "

            'Borramos todas las asignaciones que tengas territorio del que vamos a hacer el split
            sql = sql & "DELETE FROM red_7 WHERE IDUNICO='" & USERINFO.IdUnico & "' AND EMPRESA='" & USERINFO.Red & "'  AND " _
                & sqlWhereAsigTerr & " "

            ' The insert count is combinations times sales points: 3 postal code combinations and
            ' 2 sales points give 6 rows, each carrying its sales point's SPLIT.
            For a As Integer = 0 To ds.Tables(0).Rows.Count - 1
                For i As Integer = 0 To gvPV.RowCount - 1
                    ' The INSERT has no column list, so it relies on red_7 columns running in this
                    ' order: IDUNICO, EMPRESA, IDZONA, IDCONCESION, IDPROV, NMUNI, CPOST, IDPV,
                    ' SPLIT, IDARMA. A decimal comma in SPLIT is turned into a dot, so 33,5 is
                    ' written as 33.5.
                    sql = sql + "INSERT INTO red_7 " _
                         & "VALUES ('" & USERINFO.IdUnico & "','" _
                         & USERINFO.Red & "'," _
                         & gvPV.GetRowCellValue(i, "IDZONA") & "," _
                         & gvPV.GetRowCellValue(i, "IDCONCESION") & "," _
                         & ds.Tables(0).Rows(a)("IDPROV") & "," _
                         & "'" & Replace(ds.Tables(0).Rows(a)("MUNICIPIO"), "'", "''") & "'," _
                         & ds.Tables(0).Rows(a)("CP") & "," _
                         & gvPV.GetRowCellValue(i, "IDPV") & "," _
                         & Replace(gvPV.GetRowCellValue(i, "SPLIT(%)"), ",", ".") & "," _
                         & gvPV.GetRowCellValue(i, "IDARMA") & ") "
                Next
            Next
            sql = sql & " COMMIT TRANSACTION "

            ' After the batch is sent, the panel is hidden and BtnSplit is re-enabled, as in
            ' SimpleButton2_Click.
            MyReader(sql, False, , , USERINFO.DataBase)
            grdSplitsTerr.Visible = False
            BtnSplit.Enabled = True

        End If
    End Sub

    ''' <summary>
    ''' Sums SPLIT over every gvPV row and accepts the total if it is within 0.000001 of 100, which
    ''' tolerates floating-point rounding in sums of fractional percentages. An empty grid sums to
    ''' 0, so the message is shown and False is returned.
    ''' </summary>
    Private Function comprobarSUMA100() As Boolean
        Dim vale As Boolean = False

        Dim suma As Double = 0

        For i As Integer = 0 To gvPV.RowCount - 1

            suma = suma + gvPV.GetRowCellValue(i, "SPLIT(%)")
        Next

        If Math.Abs(suma - 100) > 0.000001 Then
            MsgBox("La suma de los split no suman el 100%", vbInformation, "Simmix")
        Else
            vale = True
        End If

        Return vale

    End Function

    ''' <summary>
    ''' Disables BtnSplit while the panel is open. ComprobarSeleccion runs first because
    ''' cargarTerritorio reads sqlWhereAsigTerr, and cargarPvs then fills the split grid from the
    ''' checked rows.
    ''' </summary>
    Private Sub BtnSplit_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles BtnSplit.ItemClick
        BtnSplit.Enabled = False
        grdSplitsTerr.Visible = True
        ComprobarSeleccion()
        cargarTerritorio()
        cargarPvs()


    End Sub

End Class
End Namespace
