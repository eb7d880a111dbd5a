Imports DevExpress.Data
Imports DevExpress.XtraEditors
Imports DevExpress.XtraGrid
Imports DevExpress.XtraGrid.Views.Base
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.XtraSplashScreen

''' <summary>
''' Shows, in up to two DevExpress grids, the market share, network share and efficiency of each
''' brand for the current user: a "completo" grid and an optional "seleccion" grid. Both are read
''' from the EficienciaRed table. Each grid's footer does not sum its rows. Instead it shows the
''' share values of the separately queried 'Otros' row, which are held in the four fields below and
''' returned by the CustomSummaryCalculate handlers. Editing a row of the complete grid recomputes
''' its efficiency, re-sorts the grid and writes the new values back to the database.
''' </summary>
Public Class UserC_gridMSNS
    ''' <summary>
    ''' 'Otros' share values for the complete grid. -1 marks that no 'Otros' row was found, so the
    ''' footer then reads "Otros: -1.00".
    ''' </summary>
    Dim NS_Completo_Otros_NS As Double = -1
    Dim MS_Completo_Otros_MS As Double = -1

    ''' <summary>
    ''' 'Otros' share values for the selection grid. They keep -1 when the selection grid is not
    ''' built.
    ''' </summary>
    Dim NS_Seleccion_Otros_NS As Double = -1
    Dim MS_Seleccion_Otros_MS As Double = -1


    Private Sub UserC_gridMSNS_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        ' Chr(13) & Chr(10) splits the wait-form text over two lines.
        SplashScreenManager.Default.SetWaitFormDescription("Generando grid de Market Share" + (Chr(13) & Chr(10)) + "y Network Share...")

        ' 'Otros' is excluded here so it appears only in the footer, not as a grid row. Brands are
        ' upper-cased so the row highlighting in RowStyle can match them.
        Dim ds As DataSet = PELRAVEL_Base.WebDs.MyReader("select UPPER(Marca) As Marca, MS as 'Market Share', NS as 'Network Share', CONVERT(DECIMAL(10,2),Eficiencia) as Eficiencia from " & Declaraciones.UserInfo.bbddVentas & ".dbo.EficienciaRed where ID_USUARIO='" & Replace(Declaraciones.UserInfo.IdUser, "'", "''") & "' and seleccion='completo' and marca<>'Otros' order by MS desc", True, "DB_PASSWORD_PLACEHOLDER", "Table", Declaraciones.UserInfo.DataBase)
        ' With these two columns read-only and the view made editable below, only Network Share
        ' and Eficiencia can be edited.
        ds.Tables("Table").Columns("Marca").ReadOnly = True
        ds.Tables("Table").Columns("Market Share").ReadOnly = True



        GridBase.cargarDataGridDesdeDataTable(ds.Tables("Table"), grdMSNSCompleto, grvMSNSCompleto, False, Nothing)
        Dim dsNS_MSCompleto_Otros As DataSet = PELRAVEL_Base.WebDs.MyReader("select  UPPER(Marca) As Marca, MS as 'Market Share', NS as 'Network Share', CONVERT(DECIMAL(10,2),Eficiencia) as Eficiencia from " & Declaraciones.UserInfo.bbddVentas & ".dbo.EficienciaRed where ID_USUARIO='" & Replace(Declaraciones.UserInfo.IdUser, "'", "''") & "' and seleccion='completo' and marca='Otros' ", True, "DB_PASSWORD_PLACEHOLDER", "Table", Declaraciones.UserInfo.DataBase)
        ' Only the first 'Otros' row is used. With none, the sentinel -1 is stored again.
        If dsNS_MSCompleto_Otros.Tables("Table").Rows.Count > 0 Then
            NS_Completo_Otros_NS = dsNS_MSCompleto_Otros.Tables("Table").Rows(0)("Network Share")
            MS_Completo_Otros_MS = dsNS_MSCompleto_Otros.Tables("Table").Rows(0)("Market Share")
        Else
            NS_Completo_Otros_NS = -1
            MS_Completo_Otros_MS = -1
        End If

        With grvMSNSCompleto
            .OptionsView.ShowViewCaption = True

            If frmSeleccionRedSimulacion.rgOperacion.SelectedIndex = 2 Then
                .ViewCaption = "Red: " + frmSeleccionRedSimulacion.cmbRedes.EditValue + ", " + frmSeleccionRedSimulacion.strFiltro
            Else
                .ViewCaption = frmSeleccionRedSimulacion.regionesDefectoMarca
            End If


            ' Custom summaries get their values from grvMSNSCompletoOtros rather than from the
            ' grid rows.
            GridBase.singleTotalSummary(grvMSNSCompleto, SummaryItemType.Custom, "Market Share", "Otros: {0:n2}")
            GridBase.singleTotalSummary(grvMSNSCompleto, SummaryItemType.Custom, "Network Share", "Otros: {0:n2}")
        End With


        grvMSNSCompleto.OptionsCustomization.AllowFilter = True
        grvMSNSCompleto.BestFitColumns()
        grvMSNSCompleto.OptionsBehavior.Editable = True

        ' And binds tighter than Or, so this is true when SelectedIndex is 2, or when it is 0 and
        ' the filter differs from the default regions. Example: if strFiltro from its fifth
        ' character is "'A','B'", it becomes "A, B" before the comparison.
        If frmSeleccionRedSimulacion.strFiltro.Substring(4).Replace(",'", ", ").Replace("'", "").Replace(".", "") <> frmSeleccionRedSimulacion.regionesDefectoMarca And frmSeleccionRedSimulacion.rgOperacion.SelectedIndex = 0 Or frmSeleccionRedSimulacion.rgOperacion.SelectedIndex = 2 Then

            GridBase.cargarDataGridDesdeDataTable(PELRAVEL_Base.WebDs.MyReader("select UPPER(Marca) As Marca, MS as 'Market Share', NS as 'Network Share', CONVERT(DECIMAL(10,2),Eficiencia) as Eficiencia from " & Declaraciones.UserInfo.bbddVentas & ".dbo.EficienciaRed where ID_USUARIO='" & Replace(Declaraciones.UserInfo.IdUser, "'", "''") & "' and seleccion='seleccion' and marca<>'Otros' order by MS desc", True, "DB_PASSWORD_PLACEHOLDER", "Table", Declaraciones.UserInfo.DataBase).Tables("Table"), grdMSNSSeleccion, grvMSNSSeleccion, False, Nothing)


            Dim dsNS_MSSeleccion_Otros As DataSet = PELRAVEL_Base.WebDs.MyReader("select  UPPER(Marca) As Marca, MS as 'Market Share', NS as 'Network Share', CONVERT(DECIMAL(10,2),Eficiencia) as Eficiencia from " & Declaraciones.UserInfo.bbddVentas & ".dbo.EficienciaRed where ID_USUARIO='" & Replace(Declaraciones.UserInfo.IdUser, "'", "''") & "' and seleccion='seleccion' and marca='Otros' ", True, "DB_PASSWORD_PLACEHOLDER", "Table", Declaraciones.UserInfo.DataBase)
            If dsNS_MSSeleccion_Otros.Tables("Table").Rows.Count > 0 Then
                NS_Seleccion_Otros_NS = dsNS_MSSeleccion_Otros.Tables("Table").Rows(0)("Network Share")
                MS_Seleccion_Otros_MS = dsNS_MSSeleccion_Otros.Tables("Table").Rows(0)("Market Share")
            Else
                NS_Seleccion_Otros_NS = -1
                MS_Seleccion_Otros_MS = -1

            End If

            With grvMSNSSeleccion

                .OptionsView.ShowViewCaption = True
                ' Only the selection grid drops the Orden column.
                .Columns.Remove(.Columns("Orden"))
                If frmSeleccionRedSimulacion.rgOperacion.SelectedIndex = 2 Then
                    .ViewCaption = "Red: " + frmSeleccionRedSimulacion.cmbRedesSim.EditValue + ", " + frmSeleccionRedSimulacion.strFiltro
                Else
                    .ViewCaption = frmSeleccionRedSimulacion.strFiltro
                End If

                GridBase.singleTotalSummary(grvMSNSSeleccion, SummaryItemType.Custom, "Market Share", "Otros: {0:n2}")
                GridBase.singleTotalSummary(grvMSNSSeleccion, SummaryItemType.Custom, "Network Share", "Otros: {0:n2}")
            End With


            grvMSNSSeleccion.OptionsCustomization.AllowFilter = True

            grvMSNSSeleccion.BestFitColumns()
        Else
            SplitContainerControl1.PanelVisibility = SplitPanelVisibility.Panel1
            Me.grdMSNSSeleccion.Dispose()
        End If
    End Sub
    ''' <summary>
    ''' Summary values are set only at the Finalize stage, so the Start and Calculate passes over
    ''' the rows contribute nothing. The footer shows the stored 'Otros' value for whichever field
    ''' the summary item is bound to.
    ''' </summary>
    Private Sub grvMSNSSeleccionOtros(sender As System.Object, e As CustomSummaryEventArgs) Handles grvMSNSSeleccion.CustomSummaryCalculate
        Dim item As GridSummaryItem = e.Item

        Select Case e.SummaryProcess
            Case CustomSummaryProcess.Finalize

                If item.FieldName IsNot Nothing Then
                    Select Case item.FieldName.ToString
                        Case "Network Share"
                            e.TotalValue = NS_Seleccion_Otros_NS
                        Case "Market Share"
                            e.TotalValue = MS_Seleccion_Otros_MS
                    End Select
                End If
        End Select
    End Sub
    ''' <summary>
    ''' Same as the selection handler, but it reads the complete-grid 'Otros' fields.
    ''' </summary>
    Private Sub grvMSNSCompletoOtros(sender As System.Object, e As CustomSummaryEventArgs) Handles grvMSNSCompleto.CustomSummaryCalculate
        Dim item As GridSummaryItem = e.Item

        Select Case e.SummaryProcess
            Case CustomSummaryProcess.Finalize

                If item.FieldName IsNot Nothing Then
                    Select Case item.FieldName.ToString
                        Case "Network Share"
                            e.TotalValue = NS_Completo_Otros_NS
                        Case "Market Share"
                            e.TotalValue = MS_Completo_Otros_MS
                    End Select
                End If
        End Select

    End Sub


    ''' <summary>
    ''' Runs after an edited row of the complete grid is committed. It recomputes that row's
    ''' efficiency, re-sorts and persists the change.
    ''' </summary>
    Private Sub grvRed_Updated(sender As Object, e As DevExpress.XtraGrid.Views.Base.RowObjectEventArgs) Handles grvMSNSCompleto.RowUpdated
        Dim view As GridView = sender
        Dim row As DataRow = view.GetDataRow(e.RowHandle)
        Dim strEficiencia As Double = 0
        ' Efficiency is Market Share divided by Network Share, for example 12 / 8 = 1.5. A zero
        ' Network Share leaves it at 0 instead of dividing.
        If row("Network Share") <> 0 Then strEficiencia = row("Market Share") / row("Network Share")
        ' The cell receives the value rounded to 2 decimals. For example, 12 / 7 shows 1.71, while
        ' the update below sends the unrounded value.
        view.SetRowCellValue(e.RowHandle, "Eficiencia", Math.Round(strEficiencia, 2).ToString)

        ' Wrapping the sort in Try/Finally makes EndSort run even if the column lookup throws. The
        ' order switches from the initial Market Share order to Eficiencia descending.
        grvMSNSCompleto.BeginSort()
        Try
            grvMSNSCompleto.ClearSorting()
            grvMSNSCompleto.Columns.Item("Eficiencia").SortOrder = DevExpress.Data.ColumnSortOrder.Descending
        Finally
            grvMSNSCompleto.EndSort()
        End Try

        ' Commas are replaced with dots so that decimals formatted in a comma culture become valid
        ' SQL numeric literals. Only NS and Eficiencia are written, matched by user, the
        ' 'completo' selection and brand.
        PELRAVEL_Base.WebDs.MyReader(" update " + Declaraciones.UserInfo.bbddVentas + ".dbo.EficienciaRed set NS=" + row("Network Share").ToString.Replace(",", ".") + ", Eficiencia= " + strEficiencia.ToString.Replace(",", ".") + " where ID_USUARIO='" + Replace(Declaraciones.UserInfo.IdUser, "'", "''") + "' and seleccion='completo' and Marca='" & row("Marca").ToString.Replace("'", "''") & "'", True, "DB_PASSWORD_PLACEHOLDER", "Table", Declaraciones.UserInfo.DataBase)
    End Sub

    ''' <summary>
    ''' Shared by both grids. It colors the row whose displayed brand equals the user's brand,
    ''' upper-cased to match the query output.
    ''' </summary>
    Private Sub GridView1_RowStyle(sender As Object, e As RowStyleEventArgs) Handles grvMSNSCompleto.RowStyle, grvMSNSSeleccion.RowStyle
        Dim View As GridView = sender

        ' Negative handles, such as group rows, are skipped.
        If e.RowHandle >= 0 Then
            Dim category As String = View.GetRowCellDisplayText(e.RowHandle, View.Columns("Marca"))
            If category = UCase(Declaraciones.UserInfo.nombreMarca) Then
                e.Appearance.BackColor = Color.LightBlue

            End If
        End If
    End Sub

    Private Sub gridControl1_ProcessGridKey(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles grdMSNSCompleto.ProcessGridKey
        Dim KeyCode As Integer = e.KeyCode
    End Sub


End Class
