' Turns a list of sales dimension names into pivot grid fields on the shared Pgrid grid, all
' placed in one area chosen by the caller. Each name is passed to TraduceCampo_Ventas to get the
' data column that the field binds to. The caption comes from a fixed table of known names or,
' failing that, from the name itself. A sale date becomes two fields, year and month, over the
' same column. Fields are appended in the order the names arrive, so the caller's array order sets
' their order within the area.
Imports DevExpress.XtraCharts
Imports DevExpress.XtraCharts.Wizard
Imports DevExpress.XtraPivotGrid
Imports DevExpress.XtraPivotGrid.Data
Imports DevExpress.Utils
Imports System.Drawing.Imaging
Imports System.Drawing.Drawing2D

Partial Public Module GenerarCubosDev
    ''' <summary>
    ''' Only appends fields and never removes existing ones, so calling it twice with the same
    ''' names, or passing a name twice, leaves duplicate fields in the grid. For example,
    ''' {"producto","fecha_venta"} with the row area adds Producto, then Año and Mes, for three
    ''' fields in all.
    ''' </summary>
    Private Sub AddDimensionesCuboVentas(MatrizV() As String, areaPivot As DevExpress.XtraPivotGrid.PivotArea, tipoInforme As String)
        ' An empty array returns at once without touching Pgrid.
        If MatrizV.Length = 0 Then Exit Sub
        ' Pgrid is module-level state and must already exist here, since every field built below
        ' is added to its Fields collection.
        With Pgrid
            For Each dim_v As String In MatrizV
                Select Case dim_v
                    ' Blank entries land in this empty case and are skipped, so empty slots in the
                    ' array add nothing.
                    Case ""

                    Case "nombre_territ"
                        ' Each known name follows the same pattern: translate it for the
                        ' constructor and FieldName, set a short fixed caption, then append the
                        ' field to the grid. Only the caption differs between these cases.
                        Dim fieldNombreTerritVentas As New DevExpress.XtraPivotGrid.PivotGridField(TraduceCampo_Ventas(dim_v), areaPivot)
                        fieldNombreTerritVentas.FieldName = TraduceCampo_Ventas(dim_v)
                        fieldNombreTerritVentas.Caption = "Conces_Territ"
                        .Fields.Add(fieldNombreTerritVentas)
                    Case "region_territ"
                        Dim fieldRegionTerritVentas As New DevExpress.XtraPivotGrid.PivotGridField(TraduceCampo_Ventas(dim_v), areaPivot)
                        fieldRegionTerritVentas.FieldName = TraduceCampo_Ventas(dim_v)
                        fieldRegionTerritVentas.Caption = "Region_T"
                        .Fields.Add(fieldRegionTerritVentas)
                    Case "zona_territ"
                        Dim fieldZonaTerritVentas As New DevExpress.XtraPivotGrid.PivotGridField(TraduceCampo_Ventas(dim_v), areaPivot)
                        fieldZonaTerritVentas.FieldName = TraduceCampo_Ventas(dim_v)
                        fieldZonaTerritVentas.Caption = "Zona_T"
                        .Fields.Add(fieldZonaTerritVentas)
                    Case "prov_venta"
                        Dim fieldProvVentas As New DevExpress.XtraPivotGrid.PivotGridField(TraduceCampo_Ventas(dim_v), areaPivot)
                        fieldProvVentas.FieldName = TraduceCampo_Ventas(dim_v)
                        fieldProvVentas.Caption = "Provincia"
                        .Fields.Add(fieldProvVentas)
                    Case "nmuni_venta"
                        Dim fieldMuniVentas As New DevExpress.XtraPivotGrid.PivotGridField(TraduceCampo_Ventas(dim_v), areaPivot)
                        fieldMuniVentas.FieldName = TraduceCampo_Ventas(dim_v)
                        fieldMuniVentas.Caption = "Municipio"
                        .Fields.Add(fieldMuniVentas)
                    Case "cp_venta"
                        Dim fieldCPVentas As New DevExpress.XtraPivotGrid.PivotGridField(TraduceCampo_Ventas(dim_v), areaPivot)
                        fieldCPVentas.FieldName = TraduceCampo_Ventas(dim_v)
                        fieldCPVentas.Caption = "CP"
                        .Fields.Add(fieldCPVentas)
                    Case "zona_venta"
                        Dim fieldZonaVentas As New DevExpress.XtraPivotGrid.PivotGridField(TraduceCampo_Ventas(dim_v), areaPivot)
                        fieldZonaVentas.FieldName = TraduceCampo_Ventas(dim_v)
                        fieldZonaVentas.Caption = "Zona_V"
                        .Fields.Add(fieldZonaVentas)
                    Case "region_venta"
                        Dim fieldRegVentas As New DevExpress.XtraPivotGrid.PivotGridField(TraduceCampo_Ventas(dim_v), areaPivot)
                        fieldRegVentas.FieldName = TraduceCampo_Ventas(dim_v)
                        fieldRegVentas.Caption = "Region_V"
                        .Fields.Add(fieldRegVentas)
                    Case "nombre_venta"
                        Dim fieldNombreVentas As New DevExpress.XtraPivotGrid.PivotGridField(TraduceCampo_Ventas(dim_v), areaPivot)
                        fieldNombreVentas.FieldName = TraduceCampo_Ventas(dim_v)
                        fieldNombreVentas.Caption = "Conces_Venta"
                        .Fields.Add(fieldNombreVentas)
                    Case "producto"
                        Dim fieldProductoVentas As New DevExpress.XtraPivotGrid.PivotGridField(TraduceCampo_Ventas(dim_v), areaPivot)
                        fieldProductoVentas.FieldName = TraduceCampo_Ventas(dim_v)
                        fieldProductoVentas.Caption = "Producto"
                        .Fields.Add(fieldProductoVentas)
                    Case "propio"
                        Dim fieldpropioVentas As New DevExpress.XtraPivotGrid.PivotGridField(TraduceCampo_Ventas(dim_v), areaPivot)
                        fieldpropioVentas.FieldName = TraduceCampo_Ventas(dim_v)
                        fieldpropioVentas.Caption = "Venta_propia"
                        .Fields.Add(fieldpropioVentas)
                    Case "canales"
                        Dim fieldCanalesVentas As New DevExpress.XtraPivotGrid.PivotGridField(TraduceCampo_Ventas(dim_v), areaPivot)
                        fieldCanalesVentas.FieldName = TraduceCampo_Ventas(dim_v)
                        fieldCanalesVentas.Caption = "Canales"
                        .Fields.Add(fieldCanalesVentas)
                    ' One date column yields two fields grouped at different intervals, so the
                    ' same dates can be broken down by year and by month.
                    Case "fecha_venta"
                        Dim fieldAnoVentas As New DevExpress.XtraPivotGrid.PivotGridField(TraduceCampo_Ventas(dim_v), areaPivot)
                        ' Both fields bind to the same translated column, and only their
                        ' GroupInterval settings tell them apart.
                        Dim fieldMesVentas As New DevExpress.XtraPivotGrid.PivotGridField(TraduceCampo_Ventas(dim_v), areaPivot)
                        fieldAnoVentas.GroupInterval = DevExpress.XtraPivotGrid.PivotGroupInterval.DateYear
                        fieldAnoVentas.FieldName = TraduceCampo_Ventas(dim_v)
                        fieldAnoVentas.Caption = "Año"
                        ' Tag holds the same text as the caption, which distinguishes the two date
                        ' fields even though they share FieldName.
                        fieldAnoVentas.Tag = "Año"
                        fieldMesVentas.GroupInterval = DevExpress.XtraPivotGrid.PivotGroupInterval.DateMonth
                        fieldMesVentas.FieldName = TraduceCampo_Ventas(dim_v)
                        fieldMesVentas.Caption = "Mes"
                        fieldMesVentas.Tag = "Mes"
                        ' Year is added before month, so within the area the month field follows
                        ' the year field.
                        .Fields.Add(fieldAnoVentas)
                        .Fields.Add(fieldMesVentas)
                    ' Any name not listed above still becomes a field, bound to its translated
                    ' column.
                    Case Else
                        Dim fieldGenerico As New DevExpress.XtraPivotGrid.PivotGridField(TraduceCampo_Ventas(dim_v), areaPivot)
                        fieldGenerico.FieldName = TraduceCampo_Ventas(dim_v)
                        ' The raw dimension name, untranslated, serves as the caption, so unknown
                        ' names appear in the grid exactly as they were passed in.
                        fieldGenerico.Caption = dim_v
                        .Fields.Add(fieldGenerico)
                End Select
            Next
        End With
    End Sub

End Module
