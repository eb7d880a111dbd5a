' Builds and fills the assignment grid from a query that joins four network levels with province,
' padded postal code, municipality and split. The grid is then set up according to whether points
' of sale are in use. The file also loads a cascade of lookup combos: provinces, then
' municipalities for the chosen province, then postal codes for that province and municipality.
' The two province combos share the cached dsProvincias set, so only the first to load queries the
' database. MostrarGrupo moves and shows an insertion panel and relabels it with the configured
' level names.
Imports System.Data.SqlClient
Imports PELRAVEL_Base
Imports DevExpress.XtraEditors.Controls
Imports DevExpress.XtraCharts
Imports System.Linq.Expressions
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraBars
Imports DevExpress.XtraEditors.Filtering.Templates
Imports System.Drawing.Design
Imports DevExpress.XtraEditors.Filtering
Imports DevExpress.Utils
Imports DevExpress.XtraEditors
Imports DevExpress.XtraGrid.Views.Base
Imports DevExpress.XtraRichEdit.Model
Imports SIMMIX_COBERTURAS
Imports SIMMIX_COBERTURAS.Declaraciones
Imports DevExpress.XtraPrinting

Namespace SIMMIX_RED
Partial Public Class frmRed5
    Inherits DevExpress.XtraEditors.XtraForm

    ''' <summary>
    ''' Runs one SQL query through WebDs.MyReader and copies the result by position into a new
    ''' DataTable whose column names come from UserInfo.nivelesRed. It binds that table to
    ''' grdAsignacion and then sets visibility, editability, widths and the row-count caption of
    ''' gvAsignacion.
    ''' </summary>
    Private Sub RellenarGridAsignacion(Optional ByVal desdeListMunicipiosAsig As Boolean = False)
        Cursor.Current = Cursors.WaitCursor

        Dim da As SqlClient.SqlDataAdapter = New SqlClient.SqlDataAdapter
        Dim sql As String
        ' Each level column is aliased with the same nivelesRed name that is later used for the
        ' DataTable columns and for the FieldName checks. The select order here is the order in
        ' which rows are copied below.
        sql = " SELECT DISTINCT arma_7.IDARMA as [" & Declaraciones.UserInfo.nivelesRed.Nivel1_Id & "],ArMa_7.NOMBRE AS [" & Declaraciones.UserInfo.nivelesRed.Nivel1 & "],"
        sql = sql & " zona_7.IDZONA as [" & Declaraciones.UserInfo.nivelesRed.Nivel2_Id & "],zona_7.NOMBRE AS [" & Declaraciones.UserInfo.nivelesRed.Nivel2 & "],"
        sql = sql & " concesion_7.IDCONCESION as [" & Declaraciones.UserInfo.nivelesRed.Nivel3_Id & "],concesion_7.CODCONCESION as [" & Declaraciones.UserInfo.nivelesRed.Nivel3_Cod & "],concesion_7.NOMBRE  AS [" & Declaraciones.UserInfo.nivelesRed.Nivel3 & "],"
        sql = sql & " puntosventa_7.IDPV as [" & Declaraciones.UserInfo.nivelesRed.Nivel4_Id & "],puntosventa_7.CODPV as [" & Declaraciones.UserInfo.nivelesRed.Nivel4_Cod & "],puntosventa_7.NOMBRE  AS [" & Declaraciones.UserInfo.nivelesRed.Nivel4 & "],"
        ' The postal code gets one leading zero and then keeps the right five characters, e.g.
        ' 8001 -> '08001' -> '08001' and 28001 -> '028001' -> '28001'. The ORDER BY repeats the
        ' same expression.
        sql = sql & " red_7.IDPROV,provincia.PROVINCIA AS PROVINCIA, RIGHT('0'+cast(red_7.CPOST AS varchar),5) AS CP, red_7.NMUNI AS MUNICIPIO "
        sql = sql & " ,red_7.SPLIT "
        sql = sql & " FROM Arma_7 INNER JOIN zona_7 ON arma_7.IDARMA = zona_7.IDARMA AND arma_7.EMPRESA = zona_7.EMPRESA AND arma_7.IDUNICO = zona_7.IDUNICO "
        ' Every user value is embedded in a quoted literal after doubling its single quotes, so
        ' O'x becomes O''x. The joins tie all levels to the same EMPRESA and IDUNICO, and the
        ' province join is restricted to rows of the current user, password, product and database.
        sql = sql & " AND arma_7.IDUNICO ='" & Replace(UserInfo.IdUnico, "'", "''") & "' INNER JOIN concesion_7 " & _
             " ON zona_7.IDARMA = concesion_7.IDARMA AND zona_7.IDZONA = concesion_7.IDZONA and zona_7.EMPRESA = concesion_7.EMPRESA  and zona_7.IDUNICO = concesion_7.IDUNICO AND zona_7.IDUNICO='" & Replace(UserInfo.IdUnico, "'", "''") & "' " & _
             " INNER JOIN red_7 ON  red_7.IDARMA = concesion_7.IDARMA AND concesion_7.IDCONCESION = red_7.IDCONCESION AND zona_7.IDZONA = red_7.IDZONA AND zona_7.EMPRESA = red_7.EMPRESA  and zona_7.IDUNICO = concesion_7.IDUNICO and zona_7.IDUNICO = red_7.IDUNICO AND zona_7.IDUNICO='" & Replace(UserInfo.IdUnico, "'", "''") & "' " & _
             " INNER JOIN puntosventa_7 ON puntosventa_7.IDARMA = red_7.IDARMA AND puntosventa_7.IDPV = red_7.IDPV AND puntosventa_7.IDZONA = red_7.IDZONA AND puntosventa_7.IDCONCESION = red_7.IDCONCESION  AND puntosventa_7.EMPRESA = red_7.EMPRESA " & _
             "AND puntosventa_7.IDUNICO = red_7.IDUNICO AND puntosventa_7.EMPRESA='" & Replace(UserInfo.Red, "'", "''") & "' INNER JOIN administracionOnline.dbo.usrProvinciasOnline AS provincia " & _
             "ON red_7.IDPROV = provincia.IDPROV  AND PROVINCIA.IDUSER='" & Replace(UserInfo.IdUser, "'", "''") & "' AND PROVINCIA.PASSUSER='" & Replace(UserInfo.PassUser, "'", "''") & "' " & _
             " AND PROVINCIA.PRODUCT='" & Replace(UserInfo.Product, "'", "''") & "' AND PROVINCIA.BBDD='" & Replace(UserInfo.DataBase, "'", "''") & "' "

        ' The filter text in sqlWhereAsigOrMant is appended here. If it ends exactly in the
        ' letters AND, they are cut so the fixed ' and red_7...' below does not give 'AND and'.
        ' Only the last three characters are checked, so a trailing space after AND is not
        ' trimmed.
        sql = sql & sqlWhereAsigOrMant
        If sql.Substring(sql.Length - 3, 3).ToUpper = "AND" Then
            sql = sql.Substring(0, sql.Length - 3)
        End If
        ' Whatever filter was appended, red_7 rows are always limited to the user's Red and
        ' IdUnico.
        sql = sql & " and red_7.EMPRESA='" & Replace(UserInfo.Red, "'", "''") & "' " & _
            " and red_7.IDUNICO='" & Replace(UserInfo.IdUnico, "'", "''") & "' "
        sql = sql & _
             "ORDER BY arma_7.NOMBRE,zona_7.NOMBRE, concesion_7.NOMBRE,"

        sql = sql & "puntosventa_7.NOMBRE,"

        sql = sql & " provincia.PROVINCIA, RIGHT('0'+CAST(red_7.CPOST AS VARCHAR),5), red_7.NMUNI"

        ' This empty DataSet is replaced by the one returned from MyReader.
        Dim registros As DataSet = New DataSet

        registros = WebDs.MyReader(sql, True, "<DB_KEY>", "Table", UserInfo.DataBase)

        ' The typed table is only built when the reader returned at least one table.
        If registros.Tables.Count > 0 Then
            Dim table As New DataTable
            ' All columns are strings except SPLIT(%). Their order must match the SELECT, because
            ' Rows.Add below fills them by position from Item(0) to Item(14).
            table.Columns.Add(Declaraciones.UserInfo.nivelesRed.Nivel1_Id, GetType(String))
            table.Columns.Add(Declaraciones.UserInfo.nivelesRed.Nivel1, GetType(String))
            table.Columns.Add(Declaraciones.UserInfo.nivelesRed.Nivel2_Id, GetType(String))
            table.Columns.Add(Declaraciones.UserInfo.nivelesRed.Nivel2, GetType(String))
            table.Columns.Add(Declaraciones.UserInfo.nivelesRed.Nivel3_Id, GetType(String))
            table.Columns.Add(Declaraciones.UserInfo.nivelesRed.Nivel3_Cod, GetType(String))
            table.Columns.Add(Declaraciones.UserInfo.nivelesRed.Nivel3, GetType(String))
            table.Columns.Add(Declaraciones.UserInfo.nivelesRed.Nivel4_Id, GetType(String))
            table.Columns.Add(Declaraciones.UserInfo.nivelesRed.Nivel4_Cod, GetType(String))
            table.Columns.Add(Declaraciones.UserInfo.nivelesRed.Nivel4, GetType(String))

            table.Columns.Add("IDPROV", GetType(String))
            table.Columns.Add("PROVINCIA", GetType(String))
            table.Columns.Add("CP", GetType(String))
            table.Columns.Add("MUNICIPIO", GetType(String))
            ' Item(14), the SPLIT value from the query, lands in this Double column.
            table.Columns.Add("SPLIT(%)", GetType(Double))


            ' Each source value is passed through ToString, so a database null arrives as an empty
            ' string.
            For I As Integer = 0 To registros.Tables("Table").Rows.Count - 1

                table.Rows.Add(registros.Tables("Table").Rows(I).Item(0).ToString, _
                                            registros.Tables("Table").Rows(I).Item(1).ToString, _
                                                registros.Tables("Table").Rows(I).Item(2).ToString, _
                                                registros.Tables("Table").Rows(I).Item(3).ToString, _
                                                registros.Tables("Table").Rows(I).Item(4).ToString, _
                                                registros.Tables("Table").Rows(I).Item(5).ToString, _
                                                registros.Tables("Table").Rows(I).Item(6).ToString, _
                                                registros.Tables("Table").Rows(I).Item(7).ToString, _
                                                registros.Tables("Table").Rows(I).Item(8).ToString, _
                                                registros.Tables("Table").Rows(I).Item(9).ToString, _
                                                registros.Tables("Table").Rows(I).Item(10).ToString, _
                                                registros.Tables("Table").Rows(I).Item(11).ToString, _
                                                registros.Tables("Table").Rows(I).Item(12).ToString, _
                                                registros.Tables("Table").Rows(I).Item(13).ToString, _
                                                registros.Tables("Table").Rows(I).Item(14).ToString)
            Next
            ' Grid columns are generated from the table before it is bound, so the settings
            ' applied in the loop below act on these columns.
            gvAsignacion.PopulateColumns(table)
            ' Every column starts read-only. The province id and level 1 to 3 ids are hidden.
            ' Without points of sale, the level 4 columns are hidden and the split column follows
            ' the pvMostrarSplitASIG tile. With points of sale, the split column's visibility is
            ' not touched here.
            For Each item As GridColumn In gvAsignacion.Columns
                item.OptionsColumn.AllowEdit = False
                If item.FieldName = "IDPROV" Or
                    item.FieldName = UserInfo.nivelesRed.Nivel1_Id Or
                    item.FieldName = UserInfo.nivelesRed.Nivel2_Id Or
                    item.FieldName = UserInfo.nivelesRed.Nivel3_Id Then
                    item.Visible = False
                End If
                If Not UserInfo.PuntosVenta Then
                    If item.FieldName = UserInfo.nivelesRed.Nivel4 Or
                        item.FieldName = UserInfo.nivelesRed.Nivel4_Id Or
                        item.FieldName = UserInfo.nivelesRed.Nivel4_Cod Then
                        item.Visible = False
                    End If

                    If item.FieldName = "SPLIT(%)" Then
                        item.Visible = pvMostrarSplitASIG.Tile.Checked
                    End If

                End If
            Next

            ' With points of sale, SPLIT(%) becomes the only editable column. It gets a text
            ' editor, a fixed width of 70 and is pinned to the right edge.
            If UserInfo.PuntosVenta Then
                Dim spin As New DevExpress.XtraEditors.Repository.RepositoryItemTextEdit()
                Me.grdAsignacion.RepositoryItems.Add(spin)
                Dim col As DevExpress.XtraGrid.Columns.GridColumn = gvAsignacion.Columns("SPLIT(%)")
                col.Name = "colSPLIT"
                col.ColumnEdit = spin
                col.Width = 70
                col.OptionsColumn.AllowSize = False
                col.Fixed = FixedStyle.Right
                col.ShowButtonMode = DevExpress.XtraGrid.Views.Base.ShowButtonModeEnum.ShowOnlyInEditor
                col.OptionsColumn.AllowEdit = True
            End If

            ' Binding happens after the columns are configured, and ColumnAutoWidth then fits the
            ' visible columns to the view.
            Me.grdAsignacion.DataSource = table
            gvAsignacion.OptionsView.ColumnAutoWidth = True

            Dim colAsig As New GridColumn

            ' The level 3 code column shows only when mostrarIds is set. The level 3 id column is
            ' hidden again and both get a 35-pixel width.
            colAsig = gvAsignacion.Columns.ColumnByFieldName(UserInfo.nivelesRed.Nivel3_Cod)
            colAsig.Caption = UserInfo.nivelesRed.Nivel3_Cod
            colAsig.ToolTip = "Cod " & UserInfo.nivelesRed.Nivel3
            colAsig.Visible = mostrarIds
            colAsig.Width = 35

            colAsig = gvAsignacion.Columns.ColumnByFieldName(UserInfo.nivelesRed.Nivel3_Id)
            colAsig.Caption = UserInfo.nivelesRed.Nivel3_Id
            colAsig.ToolTip = "Id " & UserInfo.nivelesRed.Nivel3
            colAsig.Visible = False
            colAsig.Width = 35


            ' The same code/id treatment is applied to level 4, only when points of sale are in
            ' use.
            If UserInfo.PuntosVenta Then

                colAsig = gvAsignacion.Columns.ColumnByFieldName(UserInfo.nivelesRed.Nivel4_Cod)
                colAsig.Caption = UserInfo.nivelesRed.Nivel4_Cod
                colAsig.ToolTip = "Cod " & UserInfo.nivelesRed.Nivel4
                colAsig.Visible = mostrarIds
                colAsig.Width = 35

                colAsig = gvAsignacion.Columns.ColumnByFieldName(UserInfo.nivelesRed.Nivel4_Id)
                colAsig.Caption = UserInfo.nivelesRed.Nivel4_Id
                colAsig.ToolTip = "Id " & UserInfo.nivelesRed.Nivel4
                colAsig.Visible = False
                colAsig.Width = 35


            End If

        End If

        ' Best widths are measured after binding so they reflect the loaded rows. These lines run
        ' outside the earlier If and look the columns up by name.
        gvAsignacion.Columns(UserInfo.nivelesRed.Nivel1).Width = gvAsignacion.CalcColumnBestWidth(gvAsignacion.Columns(UserInfo.nivelesRed.Nivel1))

        gvAsignacion.Columns(UserInfo.nivelesRed.Nivel2).Width = gvAsignacion.CalcColumnBestWidth(gvAsignacion.Columns(UserInfo.nivelesRed.Nivel2))

        gvAsignacion.Columns(UserInfo.nivelesRed.Nivel3).Width = gvAsignacion.CalcColumnBestWidth(gvAsignacion.Columns(UserInfo.nivelesRed.Nivel3))

        If UserInfo.PuntosVenta Then
            gvAsignacion.Columns(UserInfo.nivelesRed.Nivel4).Width = gvAsignacion.CalcColumnBestWidth(gvAsignacion.Columns(UserInfo.nivelesRed.Nivel4))
        End If


        ' The province column is looked up through the constPROVINCIA constant, while the other
        ' fixed columns use literal names.
        gvAsignacion.Columns(constPROVINCIA).Width = gvAsignacion.CalcColumnBestWidth(gvAsignacion.Columns(constPROVINCIA))

        gvAsignacion.Columns("MUNICIPIO").Width = gvAsignacion.CalcColumnBestWidth(gvAsignacion.Columns("MUNICIPIO"))

        gvAsignacion.Columns("CP").Width = gvAsignacion.CalcColumnBestWidth(gvAsignacion.Columns("CP"))
        If UserInfo.PuntosVenta Then
            gvAsignacion.Columns("SPLIT(%)").Width = gvAsignacion.CalcColumnBestWidth(gvAsignacion.Columns("SPLIT(%)"))
        End If

        ' When chkMostrarID is checked, the code columns are widened to their best fit, replacing
        ' the 35-pixel width set above.
        If chkMostrarID.Checked Then
            gvAsignacion.Columns(UserInfo.nivelesRed.Nivel3_Cod).Width = gvAsignacion.CalcColumnBestWidth(gvAsignacion.Columns(UserInfo.nivelesRed.Nivel3_Cod))
            If UserInfo.PuntosVenta Then
                gvAsignacion.Columns(UserInfo.nivelesRed.Nivel4_Cod).Width = gvAsignacion.CalcColumnBestWidth(gvAsignacion.Columns(UserInfo.nivelesRed.Nivel4_Cod))
            End If
        End If
        ' The caption shows the query row count formatted with a group separator, e.g. 1234 ->
        ' '1,234' under an English culture.
        gvAsignacion.ViewCaption = Format(registros.Tables("Table").Rows.Count, "#,0") & " Registros de Territorio.   "
        ' Cell merging follows mostrarMezclados, and the selection is cleared so no row starts
        ' highlighted after a reload.
        gvAsignacion.OptionsView.AllowCellMerge = mostrarMezclados

        gvAsignacion.ClearSelection()

        Cursor.Current = Cursors.Default
    End Sub


    ''' <summary>
    ''' Acts only when a province item is selected. It clears the postal code and queries
    ''' territorio_7 for the distinct postal codes of the province and municipality as displayed in
    ''' the two combos. The result then becomes the CP combo's list.
    ''' </summary>
    Private Sub cmbMantConcesLocalidad_EditValueChanged(sender As Object, e As EventArgs) Handles cmbMantConcesLocalidad.EditValueChanged
        If cmbMantConcesProvincia.ItemIndex <> -1 Then
            Dim provincia As String = cmbMantConcesProvincia.Text
            Dim municipio As String = cmbMantConcesLocalidad.Text
            Try
                ' The previous postal code is cleared before the query, so a code from another
                ' municipality does not stay selected.
                cmbMantConcesCP.EditValue = ""
                Dim ssql, constDBCONN As String
                Dim registros0 As DataSet = New DataSet
                constDBCONN = "<DB_KEY>"
                ssql = "select distinct cpost from administracionOnline.dbo.territorio_7  " & _
                    "where provincia='" & Replace(provincia, "'", "''") & "' " & _
                    " and nmuni='" & Replace(municipio, "'", "''") & "' " & _
                    "order by 1"
                registros0 = WebDs.MyReader(ssql, True, constDBCONN, "Table", UserInfo.DataBase)
                ' When no codes come back, the combo keeps its previous data source.
                If registros0.Tables("Table").Rows.Count > 0 Then
                    ' The lookup column is added only on the first load, while DataSource is still
                    ' Nothing, so repeated loads do not add duplicate cpost columns.
                    If cmbMantConcesCP.Properties.DataSource Is Nothing Then
                        cmbMantConcesCP.Properties.Columns.Add(New LookUpColumnInfo("cpost"))
                    End If
                    cmbMantConcesCP.Properties.DisplayMember = "cpost"
                    cmbMantConcesCP.Properties.ValueMember = "cpost"
                    cmbMantConcesCP.Properties.DataSource = registros0.Tables("Table")
                    cmbMantConcesCP.Properties.ShowHeader = False
                    cmbMantConcesCP.Properties.ShowFooter = False
                End If
            Catch ex As Exception
                ' Any failure is reported with the full exception text and the combo is left as it
                ' was.
                MessageBox.Show("Error cargando CPs." & vbCrLf &
                                ex.ToString, "Simmix",
                                MessageBoxButtons.OK, MessageBoxIcon.Error)
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Fills the concessions province combo from dsProvincias. The province list is queried only if
    ''' that DataSet has no tables yet, so later calls and RellenarComboProvinciasPV reuse the same
    ''' rows.
    ''' </summary>
    Private Sub RellenarComboProvincias()
        Try
            cmbMantConcesProvincia.EditValue = ""
            If dsProvincias.Tables.Count = 0 Then
                Dim ssql, constDBCONN As String
                constDBCONN = "<DB_KEY>"
                ' Only provinces with IdProv up to 52 are listed, sorted by name.
                ssql = "select distinct provincia from administracionOnline.dbo.provinciasDefaultOnline where IdProv<=52 order by 1"

                dsProvincias = WebDs.MyReader(ssql, True, constDBCONN, "Table", UserInfo.DataBase)
            End If

            If dsProvincias.Tables("Table").Rows.Count > 0 Then
                With cmbMantConcesProvincia
                    ' The single 'provincia' lookup column is added only when the combo has no
                    ' data source yet, so refills do not duplicate it.
                    If .Properties.DataSource Is Nothing Then
                        .Properties.Columns.Add(New LookUpColumnInfo("provincia"))
                    End If
                    .Properties.DisplayMember = "provincia"
                    .Properties.ValueMember = "provincia"
                    .Properties.DataSource = dsProvincias.Tables("Table")
                    .Properties.ShowHeader = False
                    .Properties.ShowFooter = False
                End With

            End If
        Catch ex As Exception
            MessageBox.Show("Error cargando provincias." & vbCrLf & ex.ToString, "Simmix", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
    ''' <summary>
    ''' Works like RellenarComboProvincias but for the points-of-sale province combo. It shares the
    ''' same cached dsProvincias, so whichever method runs first performs the query.
    ''' </summary>
    Private Sub RellenarComboProvinciasPV()
        Try
            cmbMantPVProvincia.EditValue = ""
            If dsProvincias.Tables.Count = 0 Then
                Dim ssql, constDBCONN As String
                constDBCONN = "<DB_KEY>"
                ssql = "select distinct provincia from administracionOnline.dbo.provinciasDefaultOnline where IdProv<=52 order by 1"

                dsProvincias = WebDs.MyReader(ssql, True, constDBCONN, "Table", UserInfo.DataBase)
            End If

            If dsProvincias.Tables("Table").Rows.Count > 0 Then


                With cmbMantPVProvincia
                    If .Properties.DataSource Is Nothing Then
                        .Properties.Columns.Add(New LookUpColumnInfo("provincia"))
                    End If
                    .Properties.DisplayMember = "provincia"
                    .Properties.ValueMember = "provincia"
                    .Properties.DataSource = dsProvincias.Tables("Table")
                    .Properties.ShowHeader = False
                    .Properties.ShowFooter = False
                End With

            End If

        Catch ex As Exception
            MessageBox.Show("Error cargando provincias." & vbCrLf &
                            ex.ToString, "Simmix",
                            MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
    ''' <summary>
    ''' When a province is selected, the municipality combo is cleared and refilled with the
    ''' distinct nmuni values for that province's displayed name. This starts the next step of the
    ''' province, municipality and postal code cascade.
    ''' </summary>
    Private Sub cmbMantConcesProvincia_EditValueChanged(sender As Object, e As EventArgs) Handles cmbMantConcesProvincia.EditValueChanged
        If cmbMantConcesProvincia.ItemIndex <> -1 Then
            Dim provincia As String = cmbMantConcesProvincia.Text
            Try
                cmbMantConcesLocalidad.EditValue = ""
                Dim ssql, constDBCONN As String
                Dim registros0 As DataSet = New DataSet
                constDBCONN = "<DB_KEY>"
                ssql = "select distinct nmuni from administracionOnline.dbo.territorio_7 " & _
                    "where provincia='" & Replace(provincia, "'", "''") & "' order by 1"
                registros0 = WebDs.MyReader(ssql, True, constDBCONN, "Table", UserInfo.DataBase)
                ' With no municipalities returned, the previous list stays bound.
                If registros0.Tables("Table").Rows.Count > 0 Then
                    With cmbMantConcesLocalidad
                        If .Properties.DataSource Is Nothing Then
                            .Properties.Columns.Add(New LookUpColumnInfo("nmuni"))
                        End If
                        .Properties.DisplayMember = "nmuni"
                        .Properties.ValueMember = "nmuni"
                        .Properties.DataSource = registros0.Tables("Table")
                        .Properties.ShowHeader = False
                        .Properties.ShowFooter = False
                    End With
                End If
            Catch ex As Exception
                MessageBox.Show("Error cargando municipios." & vbCrLf &
                                ex.ToString, "Simmix",
                                MessageBoxButtons.OK, MessageBoxIcon.Error)
            End Try
        End If
    End Sub
    ''' <summary>
    ''' MyGb is late-bound, so Location, Visible, update and name are resolved at run time. The
    ''' Point takes MyTop as X and MyLeft as Y, so callers pass the horizontal offset first.
    ''' </summary>
    Private Sub MostrarGrupo(ByVal MyGb As Object, ByVal MyTop As Integer, ByVal MyLeft As Integer)
        With MyGb
            .Location = New Point(MyTop, MyLeft)
            .Visible = True
            .update()
        End With

        ' The panel is matched by control name. Each insertion panel gets the title 'Insertar'
        ' plus its level name, and its labels show the id and code names of that level and all
        ' levels above it. A panel with any other name is only moved and shown.
        Select Case MyGb.name
            Case GC_AM.Name
                GC_AM.Text = "Insertar " & UserInfo.nivelesRed.Nivel1
                lbAMAM.Text = UserInfo.nivelesRed.Nivel1_Id
            Case GC_Zonas.Name
                GC_Zonas.Text = "Insertar " & UserInfo.nivelesRed.Nivel2
                lbZonaAM.Text = UserInfo.nivelesRed.Nivel1_Id
                lbZonaZona.Text = UserInfo.nivelesRed.Nivel2_Id
            Case GC_Concesiones.Name
                GC_Concesiones.Text = "Insertar " & UserInfo.nivelesRed.Nivel3
                lbConcesionAM.Text = UserInfo.nivelesRed.Nivel1_Id
                lbConcesionZona.Text = UserInfo.nivelesRed.Nivel2_Id
                lbConcesionCon.Text = UserInfo.nivelesRed.Nivel3_Id
                lbConcesionCodCon.Text = UserInfo.nivelesRed.Nivel3_Cod
            Case GC_PV.Name
                GC_PV.Text = "Insertar " & UserInfo.nivelesRed.Nivel4
                lbPVAM.Text = UserInfo.nivelesRed.Nivel1_Id
                lbPVZona.Text = UserInfo.nivelesRed.Nivel2_Id
                lbPVCon.Text = UserInfo.nivelesRed.Nivel3_Id
                lbPVPV.Text = UserInfo.nivelesRed.Nivel4_Id
                lbPVCodPv.Text = UserInfo.nivelesRed.Nivel4_Cod
        End Select
    End Sub
End Class
End Namespace
