' Builds DevExpress pivot-grid reports for three report kinds, all following the same path. A
' populate routine prepares the shared SQL text sqlcubo. WebDs.MyReaderEstatistics runs it and
' returns the data plus timing statistics, and results that are empty or larger than
' UserInfo.MaxReg are rejected. The module-level Pgrid is then replaced with a new grid, given
' dimension and measure fields, and bound to the "datos" table. The functions share their state
' through module-level values (sqlcubo, Pgrid, Declaraciones.VarCubo, UserInfo, estadisticas)
' rather than parameters, so callers must read Pgrid only after a True result.
Imports ZENVORIO.Declaraciones
Imports PELRAVEL_Base
Imports ZENVORIO.Funciones
Imports DevExpress.XtraPrinting.BrickExporters
Imports DevExpress.XtraPivotGrid.Data
Imports DevExpress.XtraPivotGrid.Customization
Imports DevExpress.XtraPivotGrid.Localization
Imports DevExpress.XtraSplashScreen
Imports DevExpress.XtraPivotGrid
Imports System.Windows.Forms
Imports DevExpress.Spreadsheet

Partial Public Module GenerarCubosDev


    ''' <summary>
    ''' Builds the incremento cube from whatever field lists are already in Declaraciones.VarCubo.
    ''' It returns False when population fails, the query fails, the query returns no rows, the row
    ''' count exceeds the limit, or grid setup throws.
    ''' </summary>
    Public Function GenerarCuboIncrementoDev(Optional senderName As String = "", Optional MarcaEfectividad As String = "", Optional ExportCarpeta As String = "", Optional ExportConsulta As String = "", Optional ExportRutaTipo As String = "", Optional Expand As Boolean = False, Optional SinExportar As Boolean = False) As Boolean


        Try

            ' This must run first because it prepares sqlcubo and the day counters used below. On
            ' failure the function returns without touching Pgrid.
            If Not GenerarCubos.PopulateRecordsetIncremento() Then
                Return False
            End If

            ' Keeps copies of the four comma-separated field lists as they were before the quote
            ' characters are removed below.
            Dim VarCuboTemp As New NorraNix.VariablesCubo

            VarCuboTemp.VarCuboV = Declaraciones.VarCubo.VarCuboV
            VarCuboTemp.VarCuboF = Declaraciones.VarCubo.VarCuboF
            VarCuboTemp.VarCuboH = Declaraciones.VarCubo.VarCuboH
            VarCuboTemp.VarCuboM = Declaraciones.VarCubo.VarCuboM

            ' Single quotes are stripped from each list so that the names split out on commas
            ' match plain field names. For example, "'a','b'" becomes "a,b".
            Declaraciones.VarCubo.VarCuboV = Replace(Declaraciones.VarCubo.VarCuboV, "'", "")
            Declaraciones.VarCubo.VarCuboF = Replace(Declaraciones.VarCubo.VarCuboF, "'", "")
            Declaraciones.VarCubo.VarCuboH = Replace(Declaraciones.VarCubo.VarCuboH, "'", "")
            Declaraciones.VarCubo.VarCuboM = Replace(Declaraciones.VarCubo.VarCuboM, "'", "")

            '--- Se agregan filtros y Seleccion del Cubo ---------------------------

            UserInfo.StartQuery = Now
            Dim miReader As New DataSet
            Try
                UserInfo.StartQuery = Now


                ' This weighting factor is the total day span divided by the days already elapsed.
                ' For example, 10 days elapsed and 20 remaining give (20+10)/10 = 3. With 30
                ' elapsed and 0 remaining it is exactly 1.
                Dim dt As Double = (diasFaltan + diasTranscurridos) / diasTranscurridos

                ' The factor is exposed to the query as the SQL variable @pond. Any comma decimal
                ' separator from the current culture is turned into a point so SQL parses the
                ' number, for example "1,5" becomes "1.5". This prepends to sqlcubo itself, so the
                ' stored query text grows with each call.
                sqlcubo = "DECLARE  @pond   as float set @pond=" & dt.ToString().Replace(",", ".") & " " & sqlcubo

                ' The returned DataSet carries the result rows in "datos" and one row of execution
                ' statistics in "Estadisticas", which the next lines read by column position.
                miReader = WebDs.MyReaderEstatistics(sqlcubo, True, "CLAVE_SERVICIO", "datos", UserInfo.DataBase)
                ' Columns 0 to 3 of the single statistics row are, in order, execution time,
                ' connection time, network server time and bytes received. Reordering them on the
                ' server side would mislabel these values.
                estadisticas.ExecutionTime = CDbl(miReader.Tables("Estadisticas").Rows(0).Item(0))
                estadisticas.ConnectionTime = CDbl(miReader.Tables("Estadisticas").Rows(0).Item(1))
                estadisticas.NetworkServerTime = CDbl(miReader.Tables("Estadisticas").Rows(0).Item(2))
                estadisticas.BytesReceived = CDbl(miReader.Tables("Estadisticas").Rows(0).Item(3))
                UserInfo.EndQuery = Now

                ' NumReg is stored globally so other code can report it; it is also the value
                ' checked against the two limits below.
                UserInfo.NumReg = miReader.Tables("datos").Rows.Count

                Application.DoEvents()
                ' An empty result is rejected. The message box appears only when ExportCarpeta is
                ' empty, so export runs stay silent and just get False back.
                If UserInfo.NumReg = 0 Then
                    If ExportCarpeta = "" Then
                        MsgBox("La consulta realizada tiene 0 registros.", MsgBoxStyle.Information, "Simmix")
                    End If
                    Return False
                End If
                ' The MaxReg cap is enforced here. For example, 120000 rows with MaxReg 100000 is
                ' refused before any grid is built.
                If UserInfo.NumReg > UserInfo.MaxReg Then
                    If ExportCarpeta = "" Then
                        MsgBox("La consulta realizada tiene " & (UserInfo.NumReg) & " registros y el número máximo son " & UserInfo.MaxReg & ".", MsgBoxStyle.Information, "Simmix")
                    End If
                    Return False
                End If
            Catch ex As Exception
                ' Query and statistics failures, including a missing "Estadisticas" row, land here
                ' and show the raw exception text instead of the wrapped report message.
                MsgBox(ex.Message)
                Return False
            End Try
            '--- Fin Seleccion del Cubo --------------------------------------------


            Application.DoEvents()
            ' Each call replaces the shared grid with a new control, so fields from a previous
            ' report never carry over.
            Pgrid = New DevExpress.XtraPivotGrid.PivotGridControl

            ' Each list is split on commas, and fields are added in that order, so the first name
            ' in VarCuboV becomes the outermost row level.
            AddDimensiones(Split(Declaraciones.VarCubo.VarCuboV, ","), DevExpress.XtraPivotGrid.PivotArea.RowArea)
            AddDimensiones(Split(Declaraciones.VarCubo.VarCuboH, ","), DevExpress.XtraPivotGrid.PivotArea.ColumnArea)
            AddDimensiones(Split(Declaraciones.VarCubo.VarCuboF, ","), DevExpress.XtraPivotGrid.PivotArea.FilterArea)
            ' The measures go into the data area; the loop below tells them apart from dimensions
            ' by that area.
            AddMedidasCuboIncremento()

            ' Double-clicking a cell is handled by the report form's handler, shared by all three
            ' cube builders.
            AddHandler Pgrid.CellDoubleClick, AddressOf frmInformesDev.Pgrid_CellDoubleClick

            With Pgrid
                ' BeginUpdate and EndUpdate bracket all option and field changes so the grid
                ' applies them in one batch.
                .BeginUpdate()
                .OptionsBehavior.ApplyBestFitOnFieldDragging = True
                .OptionsBehavior.UseAsyncMode = True
                .OptionsData.AutoExpandGroups = DevExpress.Utils.DefaultBoolean.False
                .OptionsBehavior.HorizontalScrolling = PivotGridScrolling.CellsArea
                .OptionsHint.ShowHeaderHints = True
                .OptionsMenu.EnableFieldValueMenu = True
                .OptionsMenu.EnableHeaderAreaMenu = True
                .OptionsMenu.EnableHeaderMenu = True

                .HeaderImages = frmInformesDev.ImageMedidaCubo

                ' Measures are locked to the data area and styled. Dimensions can move among rows,
                ' columns and filters, but the user can never drop them into the data area.
                For Each fld As PivotGridField In Pgrid.Fields
                    If fld.Area = DevExpress.XtraPivotGrid.PivotArea.DataArea Then
                        fld.AllowedAreas = PivotGridAllowedAreas.DataArea
                        fld.ImageIndex = 0
                        ' isPrevisiones switches the measure text to a separate colour so forecast
                        ' reports look different from actual ones. Totals and grand totals are
                        ' also set to bold 8-point Arial in both cases.
                        If isPrevisiones Then
                            fld.Appearance.Cell.ForeColor = Color.FromArgb(255, 156, 86)
                            fld.Appearance.CellGrandTotal.ForeColor = Color.FromArgb(255, 156, 86)
                            fld.Appearance.CellTotal.ForeColor = Color.FromArgb(255, 156, 86)
                            fld.Appearance.CellTotal.Font = New Font("Arial", 8, FontStyle.Bold)
                            fld.Appearance.CellGrandTotal.Font = New Font("Arial", 8, FontStyle.Bold)
                        Else
                            fld.Appearance.Cell.ForeColor = Color.FromArgb(14, 66, 121)
                            fld.Appearance.CellGrandTotal.ForeColor = Color.FromArgb(14, 66, 121)
                            fld.Appearance.CellTotal.ForeColor = Color.FromArgb(14, 66, 121)
                            fld.Appearance.CellTotal.Font = New Font("Arial", 8, FontStyle.Bold)
                            fld.Appearance.CellGrandTotal.Font = New Font("Arial", 8, FontStyle.Bold)
                        End If
                    Else
                        fld.AllowedAreas = PivotGridAllowedAreas.RowArea Or PivotGridAllowedAreas.ColumnArea Or PivotGridAllowedAreas.FilterArea
                    End If
                Next

                .OptionsCustomization.CustomizationFormStyle = DevExpress.XtraPivotGrid.Customization.CustomizationFormStyle.Excel2007
                ' AllowHideFieldsType.Always lets the user remove any field to the customization
                ' form, and the Excel2007 style is used for that form.
                .OptionsCustomization.AllowHideFields = AllowHideFieldsType.Always
                .EndUpdate()
                ' Data is bound after EndUpdate, so every field area and option is already
                ' set when the grid first receives rows.
                .DataSource = miReader.Tables("datos")
                .BestFit()
            End With


        Catch ex As Exception
            ' Errors from grid construction are shown through an XtraMessageBox with the report
            ' prefix, unlike the plain MsgBox used for query errors.
            Dim MiMensaje As String
            MiMensaje = "Error Generando Informe: " & vbCrLf & ex.Message
            DevExpress.XtraEditors.XtraMessageBox.Show(MiMensaje, "Simmix", MessageBoxButtons.OK)
            Return False
        End Try
        Return True
    End Function
    ''' <summary>
    ''' Builds the detailed sales cube. The field lists are fixed here rather than read from the
    ''' caller, and the statistics and limit checks are the same as in the incremento cube.
    ''' </summary>
    Public Function GenerarCuboDetalladoDev(Optional senderName As String = "", Optional ExportCarpeta As String = "", Optional ExportConsulta As String = "", Optional ExportRutaTipo As String = "", Optional Expand As Boolean = False, Optional SinExportar As Boolean = False) As Boolean


        Try
            ' The "InfDetallado" key selects the query that PopulateRecordsetVentas places in
            ' sqlcubo.
            If PopulateRecordsetVentas("InfDetallado") = False Then
                Return False
            End If
            ' These assignments overwrite the shared VarCubo, so any code reading VarCubo after
            ' this call sees the detailed layout instead of the user's previous selection.
            Declaraciones.VarCubo.VarCuboV = "zona_territ,nombre_territ,nombre_venta,nmuni_venta"
            Declaraciones.VarCubo.VarCuboH = "propio"

            Declaraciones.VarCubo.VarCuboM = "mmes"

            ' Region, postal code, date, channel and product are available only as filters at
            ' first. The user can still drag them into rows or columns.
            Declaraciones.VarCubo.VarCuboF = "region_venta,region_territ,zona_venta,prov_venta,cp_venta,fecha_venta,canales,producto"

            '--- Se agregan filtros y Seleccion del Cubo ---------------------------

            UserInfo.StartQuery = Now
            Dim miReader As New DataSet
            Try
                UserInfo.StartQuery = Now

                ' This keeps only groups whose mmes sum is positive, dropping rows where only
                ' mmesa is non-zero or where mmes nets to a negative value. The replacement is a
                ' literal text match, so a HAVING clause written with different spacing or case is
                ' left unchanged.
                sqlcubo = sqlcubo.Replace("Having sum(mmes)<>0 or sum(mmesa)<>0", "Having sum(mmes) > 0")
                miReader = WebDs.MyReaderEstatistics(sqlcubo, True, "CLAVE_SERVICIO", "datos", UserInfo.DataBase)
                estadisticas.ExecutionTime = CDbl(miReader.Tables("Estadisticas").Rows(0).Item(0))
                estadisticas.ConnectionTime = CDbl(miReader.Tables("Estadisticas").Rows(0).Item(1))
                estadisticas.NetworkServerTime = CDbl(miReader.Tables("Estadisticas").Rows(0).Item(2))
                estadisticas.BytesReceived = CDbl(miReader.Tables("Estadisticas").Rows(0).Item(3))
                UserInfo.EndQuery = Now

                ' Past this point the row count is validated exactly as in the incremento cube.
                UserInfo.NumReg = miReader.Tables("datos").Rows.Count

                Application.DoEvents()
                If UserInfo.NumReg = 0 Then
                    If ExportCarpeta = "" Then
                        MsgBox("La consulta realizada tiene 0 registros.", MsgBoxStyle.Information, "Simmix")
                    End If
                    Return False
                End If
                If UserInfo.NumReg > UserInfo.MaxReg Then
                    If ExportCarpeta = "" Then
                        MsgBox("La consulta realizada tiene " & (UserInfo.NumReg) & " registros y el número máximo son " & UserInfo.MaxReg & ".", MsgBoxStyle.Information, "Simmix")
                    End If
                    Return False
                End If
            Catch ex As Exception
                MsgBox(ex.Message)
                Return False
            End Try
            '--- Fin Seleccion del Cubo --------------------------------------------

            Application.DoEvents()
            Pgrid = New DevExpress.XtraPivotGrid.PivotGridControl

            ' The column dimension ("propio") is added before the rows and filters. The report key
            ' tells AddDimensionesCuboVentas which field definitions to use.
            AddDimensionesCuboVentas(Split(Declaraciones.VarCubo.VarCuboH, ","), DevExpress.XtraPivotGrid.PivotArea.ColumnArea, "InfDetallado")
            AddDimensionesCuboVentas(Split(Declaraciones.VarCubo.VarCuboV, ","), DevExpress.XtraPivotGrid.PivotArea.RowArea, "InfDetallado")
            AddDimensionesCuboVentas(Split(Declaraciones.VarCubo.VarCuboF, ","), DevExpress.XtraPivotGrid.PivotArea.FilterArea, "InfDetallado")
            ' The measure set is shared with GenerarCuboDetOtrosDev, while the incremento cube
            ' uses its own measure routine.
            AddMedidasCuboDetallado()
            AddHandler Pgrid.CellDoubleClick, AddressOf frmInformesDev.Pgrid_CellDoubleClick
            With Pgrid
                .BeginUpdate()
                .OptionsBehavior.ApplyBestFitOnFieldDragging = True
                .OptionsBehavior.UseAsyncMode = True
                .OptionsData.AutoExpandGroups = DevExpress.Utils.DefaultBoolean.False
                .OptionsBehavior.HorizontalScrolling = PivotGridScrolling.CellsArea
                .OptionsHint.ShowHeaderHints = True
                .OptionsMenu.EnableFieldValueMenu = True
                .OptionsMenu.EnableHeaderAreaMenu = True
                .OptionsMenu.EnableHeaderMenu = True

                .HeaderImages = frmInformesDev.ImageMedidaCubo

                For Each fld As PivotGridField In Pgrid.Fields
                    If fld.Area = DevExpress.XtraPivotGrid.PivotArea.DataArea Then
                        fld.AllowedAreas = PivotGridAllowedAreas.DataArea
                        fld.ImageIndex = 0
                        If isPrevisiones Then
                            fld.Appearance.Cell.ForeColor = Color.FromArgb(255, 156, 86)
                            fld.Appearance.CellGrandTotal.ForeColor = Color.FromArgb(255, 156, 86)
                            fld.Appearance.CellTotal.ForeColor = Color.FromArgb(255, 156, 86)
                            fld.Appearance.CellTotal.Font = New Font("Arial", 8, FontStyle.Bold)
                            fld.Appearance.CellGrandTotal.Font = New Font("Arial", 8, FontStyle.Bold)
                        Else
                            fld.Appearance.Cell.ForeColor = Color.FromArgb(14, 66, 121)
                            fld.Appearance.CellGrandTotal.ForeColor = Color.FromArgb(14, 66, 121)
                            fld.Appearance.CellTotal.ForeColor = Color.FromArgb(14, 66, 121)
                            fld.Appearance.CellTotal.Font = New Font("Arial", 8, FontStyle.Bold)
                            fld.Appearance.CellGrandTotal.Font = New Font("Arial", 8, FontStyle.Bold)
                        End If
                    Else
                        fld.AllowedAreas = PivotGridAllowedAreas.RowArea Or PivotGridAllowedAreas.ColumnArea Or PivotGridAllowedAreas.FilterArea
                    End If
                Next

                .OptionsCustomization.CustomizationFormStyle = DevExpress.XtraPivotGrid.Customization.CustomizationFormStyle.Excel2007
                .OptionsCustomization.AllowHideFields = AllowHideFieldsType.Always
                .EndUpdate()
                .BestFit()
                .DataSource = miReader.Tables("datos")
            End With


        Catch ex As Exception
            ' Any failure while building the grid ends here; the caller gets False and must not
            ' use Pgrid.
            Dim MiMensaje As String
            MiMensaje = "Error Generando Informe: " & vbCrLf & ex.Message
            DevExpress.XtraEditors.XtraMessageBox.Show(MiMensaje, "Simmix", MessageBoxButtons.OK)
            Return False
        End Try
        Return True
    End Function
    ''' <summary>
    ''' Builds the other detailed layouts. senderName chooses both the query prepared by
    ''' PopulateRecordsetVentas and the row list, while the dimension helper always receives
    ''' "InfDetOtros".
    ''' </summary>
    Public Function GenerarCuboDetOtrosDev(Optional senderName As String = "", Optional ExportCarpeta As String = "", Optional ExportConsulta As String = "", Optional ExportRutaTipo As String = "", Optional Expand As Boolean = False, Optional SinExportar As Boolean = False) As Boolean


        Try
            ' Unlike GenerarCuboDetalladoDev, the caller's senderName is passed straight through
            ' as the query key, so an empty or unknown name depends entirely on
            ' PopulateRecordsetVentas.
            If Not PopulateRecordsetVentas(senderName) Then
                Return False
            End If
            ' Only "InfResumido" adds the code columns cod_venta and cod_territ to the rows. Any
            ' other name gets the shorter four-level row list.
            If senderName = "InfResumido" Then
                Declaraciones.VarCubo.VarCuboV = "zona_venta,cod_venta,nombre_venta,cod_territ,nombre_territ,nmuni_venta"
            Else
                Declaraciones.VarCubo.VarCuboV = "zona_venta,nombre_venta,nombre_territ,nmuni_venta"
            End If
            Declaraciones.VarCubo.VarCuboH = "propio"
            Declaraciones.VarCubo.VarCuboM = "mmes"
            ' Compared with the detallado layout, zona_venta leads the rows and zona_territ moves
            ' to the filters.
            Declaraciones.VarCubo.VarCuboF = "region_venta,region_territ,zona_territ,prov_venta,cp_venta,fecha_venta,canales,producto"
            '--- Se agregan filtros y Seleccion del Cubo ---------------------------

            UserInfo.StartQuery = Now
            Dim miReader As New DataSet
            Try
                UserInfo.StartQuery = Now

                ' The same literal HAVING rewrite as in the detallado cube, keeping only groups
                ' with a positive mmes sum.
                sqlcubo = sqlcubo.Replace("Having sum(mmes)<>0 or sum(mmesa)<>0", "Having sum(mmes) > 0")
                miReader = WebDs.MyReaderEstatistics(sqlcubo, True, "CLAVE_SERVICIO", "datos", UserInfo.DataBase)
                estadisticas.ExecutionTime = CDbl(miReader.Tables("Estadisticas").Rows(0).Item(0))
                estadisticas.ConnectionTime = CDbl(miReader.Tables("Estadisticas").Rows(0).Item(1))
                estadisticas.NetworkServerTime = CDbl(miReader.Tables("Estadisticas").Rows(0).Item(2))
                estadisticas.BytesReceived = CDbl(miReader.Tables("Estadisticas").Rows(0).Item(3))
                UserInfo.EndQuery = Now

                UserInfo.NumReg = miReader.Tables("datos").Rows.Count

                Application.DoEvents()
                If UserInfo.NumReg = 0 Then
                    If ExportCarpeta = "" Then
                        MsgBox("La consulta realizada tiene 0 registros.", MsgBoxStyle.Information, "Simmix")
                    End If
                    Return False
                End If
                If UserInfo.NumReg > UserInfo.MaxReg Then
                    If ExportCarpeta = "" Then
                        MsgBox("La consulta realizada tiene " & (UserInfo.NumReg) & " registros y el número máximo son " & UserInfo.MaxReg & ".", MsgBoxStyle.Information, "Simmix")
                    End If
                    Return False
                End If
            Catch ex As Exception
                MsgBox(ex.Message)
                Return False
            End Try
            '--- Fin Seleccion del Cubo --------------------------------------------

            Application.DoEvents()
            Pgrid = New DevExpress.XtraPivotGrid.PivotGridControl

            ' The layout key is fixed at "InfDetOtros" whatever senderName was, so field
            ' definitions do not vary between the resumido and other variants.
            AddDimensionesCuboVentas(Split(Declaraciones.VarCubo.VarCuboH, ","), DevExpress.XtraPivotGrid.PivotArea.ColumnArea, "InfDetOtros")
            AddDimensionesCuboVentas(Split(Declaraciones.VarCubo.VarCuboV, ","), DevExpress.XtraPivotGrid.PivotArea.RowArea, "InfDetOtros")
            AddDimensionesCuboVentas(Split(Declaraciones.VarCubo.VarCuboF, ","), DevExpress.XtraPivotGrid.PivotArea.FilterArea, "InfDetOtros")
            ' These are the same measures as the detallado cube, so both reports share the
            ' data-area styling applied in the loop below.
            AddMedidasCuboDetallado()
            AddHandler Pgrid.CellDoubleClick, AddressOf frmInformesDev.Pgrid_CellDoubleClick
            With Pgrid
                .BeginUpdate()
                .OptionsBehavior.ApplyBestFitOnFieldDragging = True
                .OptionsBehavior.UseAsyncMode = True
                .OptionsData.AutoExpandGroups = DevExpress.Utils.DefaultBoolean.False
                .OptionsBehavior.HorizontalScrolling = PivotGridScrolling.CellsArea
                .OptionsHint.ShowHeaderHints = True
                .OptionsMenu.EnableFieldValueMenu = True
                .OptionsMenu.EnableHeaderAreaMenu = True
                .OptionsMenu.EnableHeaderMenu = True

                .HeaderImages = frmInformesDev.ImageMedidaCubo

                For Each fld As PivotGridField In Pgrid.Fields
                    If fld.Area = DevExpress.XtraPivotGrid.PivotArea.DataArea Then
                        fld.AllowedAreas = PivotGridAllowedAreas.DataArea
                        fld.ImageIndex = 0
                        If isPrevisiones Then
                            fld.Appearance.Cell.ForeColor = Color.FromArgb(255, 156, 86)
                            fld.Appearance.CellGrandTotal.ForeColor = Color.FromArgb(255, 156, 86)
                            fld.Appearance.CellTotal.ForeColor = Color.FromArgb(255, 156, 86)
                            fld.Appearance.CellTotal.Font = New Font("Arial", 8, FontStyle.Bold)
                            fld.Appearance.CellGrandTotal.Font = New Font("Arial", 8, FontStyle.Bold)
                        Else
                            fld.Appearance.Cell.ForeColor = Color.FromArgb(14, 66, 121)
                            fld.Appearance.CellGrandTotal.ForeColor = Color.FromArgb(14, 66, 121)
                            fld.Appearance.CellTotal.ForeColor = Color.FromArgb(14, 66, 121)
                            fld.Appearance.CellTotal.Font = New Font("Arial", 8, FontStyle.Bold)
                            fld.Appearance.CellGrandTotal.Font = New Font("Arial", 8, FontStyle.Bold)
                        End If
                    Else
                        fld.AllowedAreas = PivotGridAllowedAreas.RowArea Or PivotGridAllowedAreas.ColumnArea Or PivotGridAllowedAreas.FilterArea
                    End If
                Next

                .OptionsCustomization.CustomizationFormStyle = DevExpress.XtraPivotGrid.Customization.CustomizationFormStyle.Excel2007
                .OptionsCustomization.AllowHideFields = AllowHideFieldsType.Always
                .EndUpdate()
                .BestFit()
                .DataSource = miReader.Tables("datos")
            End With


        Catch ex As Exception
            ' Grid construction errors are reported with the same prefix and XtraMessageBox as the
            ' other two builders.
            Dim MiMensaje As String
            MiMensaje = "Error Generando Informe: " & vbCrLf & ex.Message
            DevExpress.XtraEditors.XtraMessageBox.Show(MiMensaje, "Simmix", MessageBoxButtons.OK)
            Return False
        End Try
        ' True is reached only after Pgrid has been rebuilt and bound to the "datos" table.
        Return True
    End Function
End Module
