' Builds the dimension fields of the sales pivot grid `Pgrid` from a list of dimension names,
' adding each one to the area the caller chooses. Each name goes through `TraduceCampo_Ventas` to
' get the bound column name, and known names get a fixed caption. The sale date dimension is split
' into two fields, one grouped by year and one by month. Fields are appended in the order of
' `MatrizV`, so that order decides their nesting within the area.
Imports System.Data.SqlClient
Imports DevExpress.XtraPivotGrid
Imports SIMMIX.Funciones
Imports SIMMIX.FuncionesGlobales
Imports Microsoft.VisualBasic
Imports DevExpress.XtraCharts

Partial Public Module GenerarCubosDev


    ''' <summary>
    ''' Adds one field per non-empty name, or two for `fecha_venta`, to the shared grid `Pgrid`, all
    ''' in `areaPivot`. For example, {"", "producto", "fecha_venta"} adds three fields captioned
    ''' Producto, Año and Mes, in that order.
    ''' </summary>
    Private Sub AddDimensionesCuboVentas(MatrizV() As String, areaPivot As PivotArea, tipoInforme As String)
        ' An empty array adds nothing. An array of only empty strings also adds nothing, through
        ' the check inside the loop.
        If MatrizV.Length = 0 Then Exit Sub
        ' Every `.Fields.Add` below targets the module-level `Pgrid`, so repeated calls keep
        ' adding to the same field collection.
        With Pgrid

            For Each str As String In MatrizV

                ' Empty entries are skipped, which lets callers pass arrays with unused slots.
                If str = "" Then
                Else
                    ' Names are matched exactly against the cases below. Any name not listed falls
                    ' through to `Case Else` and is still added.
                    Select Case str
                        Case "nombre_territ"
                            ' The constructor takes the translated column name and the target
                            ' area. `FieldName` is then set again to the same translated value, so
                            ' the binding does not depend on the constructor alone.
                            Dim PGFieldNombreTerritCV As New DevExpress.XtraPivotGrid.PivotGridField(TraduceCampo_Ventas(str), areaPivot)
                            PGFieldNombreTerritCV.FieldName = (TraduceCampo_Ventas(str))
                            ' The caption is what the user sees in the grid header. The data
                            ' binding uses only `FieldName`.
                            PGFieldNombreTerritCV.Caption = "Conces_Territ"

                            .Fields.Add(PGFieldNombreTerritCV)
                        Case "region_territ"
                            Dim PGFieldRegionTerritCV As New DevExpress.XtraPivotGrid.PivotGridField(TraduceCampo_Ventas(str), areaPivot)
                            PGFieldRegionTerritCV.FieldName = (TraduceCampo_Ventas(str))
                            PGFieldRegionTerritCV.Caption = "Region_T"

                            .Fields.Add(PGFieldRegionTerritCV)
                        Case "zona_territ"
                            Dim PGFieldZonaTerritCV As New DevExpress.XtraPivotGrid.PivotGridField(TraduceCampo_Ventas(str), areaPivot)
                            PGFieldZonaTerritCV.FieldName = (TraduceCampo_Ventas(str))
                            PGFieldZonaTerritCV.Caption = "Zona_T"

                            .Fields.Add(PGFieldZonaTerritCV)
                        Case "prov_venta"
                            Dim PGFieldProvVentaCV As New DevExpress.XtraPivotGrid.PivotGridField(TraduceCampo_Ventas(str), areaPivot)
                            PGFieldProvVentaCV.FieldName = (TraduceCampo_Ventas(str))
                            PGFieldProvVentaCV.Caption = "Provincia"

                            .Fields.Add(PGFieldProvVentaCV)
                        Case "nmuni_venta"
                            Dim PGFieldMuniVentaCV As New DevExpress.XtraPivotGrid.PivotGridField(TraduceCampo_Ventas(str), areaPivot)
                            PGFieldMuniVentaCV.FieldName = (TraduceCampo_Ventas(str))
                            PGFieldMuniVentaCV.Caption = "Municipio"

                            .Fields.Add(PGFieldMuniVentaCV)

                        Case "cp_venta"
                            Dim PGFieldCPVentaCV As New DevExpress.XtraPivotGrid.PivotGridField(TraduceCampo_Ventas(str), areaPivot)
                            PGFieldCPVentaCV.FieldName = (TraduceCampo_Ventas(str))
                            PGFieldCPVentaCV.Caption = "CP"

                            .Fields.Add(PGFieldCPVentaCV)
                        Case "zona_venta"
                            Dim PGFieldZonaVentaCV As New DevExpress.XtraPivotGrid.PivotGridField(TraduceCampo_Ventas(str), areaPivot)
                            PGFieldZonaVentaCV.FieldName = (TraduceCampo_Ventas(str))
                            PGFieldZonaVentaCV.Caption = "Zona_V"

                            .Fields.Add(PGFieldZonaVentaCV)

                        Case "region_venta"
                            Dim PGFieldRegionVentaCV As New DevExpress.XtraPivotGrid.PivotGridField(TraduceCampo_Ventas(str), areaPivot)
                            PGFieldRegionVentaCV.FieldName = (TraduceCampo_Ventas(str))
                            PGFieldRegionVentaCV.Caption = "Region_V"

                            .Fields.Add(PGFieldRegionVentaCV)
                        Case "nombre_venta"
                            Dim PGFieldNombreVentaCV As New DevExpress.XtraPivotGrid.PivotGridField(TraduceCampo_Ventas(str), areaPivot)
                            PGFieldNombreVentaCV.FieldName = (TraduceCampo_Ventas(str))
                            PGFieldNombreVentaCV.Caption = "Conces_Venta"

                            .Fields.Add(PGFieldNombreVentaCV)
                        Case "producto"
                            Dim PGFieldCodProductoCV As New DevExpress.XtraPivotGrid.PivotGridField(TraduceCampo_Ventas(str), areaPivot)
                            PGFieldCodProductoCV.FieldName = (TraduceCampo_Ventas(str))
                            PGFieldCodProductoCV.Caption = "Producto"

                            .Fields.Add(PGFieldCodProductoCV)
                        Case "propio"
                            Dim PGFieldVentaPropiaCV As New DevExpress.XtraPivotGrid.PivotGridField(TraduceCampo_Ventas(str), areaPivot)
                            PGFieldVentaPropiaCV.FieldName = (TraduceCampo_Ventas(str))
                            PGFieldVentaPropiaCV.Caption = "Venta_propia"

                            .Fields.Add(PGFieldVentaPropiaCV)
                        Case "canales"
                            Dim PGFieldCanalesCV As New DevExpress.XtraPivotGrid.PivotGridField(TraduceCampo_Ventas(str), areaPivot)
                            PGFieldCanalesCV.FieldName = (TraduceCampo_Ventas(str))
                            PGFieldCanalesCV.Caption = "Canales"

                            .Fields.Add(PGFieldCanalesCV)
                        Case "fecha_venta"
                            ' Both fields bind to the same translated date column. They differ
                            ' only in `GroupInterval`, so one source value is shown at two levels.
                            Dim FieldAñoVenta As New DevExpress.XtraPivotGrid.PivotGridField(TraduceCampo_Ventas(str), areaPivot)
                            Dim FieldMesVenta As New DevExpress.XtraPivotGrid.PivotGridField(TraduceCampo_Ventas(str), areaPivot)

                            ' `DateYear` grouping collapses every date in the same year into one
                            ' value. `DateMonth` groups by month number, so the same month in
                            ' different years shares a value unless the year field sits above it.
                            FieldAñoVenta.GroupInterval = DevExpress.XtraPivotGrid.PivotGroupInterval.DateYear
                            FieldAñoVenta.FieldName = (TraduceCampo_Ventas(str))
                            FieldAñoVenta.Caption = "Año"
                            ' `Tag` gives other code a way to find the year and month fields,
                            ' which share the same `FieldName`.
                            FieldAñoVenta.Tag = "Año"
                            FieldMesVenta.GroupInterval = DevExpress.XtraPivotGrid.PivotGroupInterval.DateMonth
                            FieldMesVenta.FieldName = (TraduceCampo_Ventas(str))
                            FieldMesVenta.Caption = "Mes"
                            FieldMesVenta.Tag = "Mes"

                            ' The year field is added before the month field, so in a row or
                            ' column area the year is the outer level and months nest under it.
                            .Fields.Add(FieldAñoVenta)
                            .Fields.Add(FieldMesVenta)

                        ' Unknown names still become fields, bound through `TraduceCampo_Ventas`,
                        ' with the raw dimension name as the caption.
                        Case Else
                            Dim PGField2CV As New DevExpress.XtraPivotGrid.PivotGridField(TraduceCampo_Ventas(str), areaPivot)
                            PGField2CV.FieldName = (TraduceCampo_Ventas(str))
                            PGField2CV.Caption = str

                            .Fields.Add(PGField2CV)
                    End Select
                End If
            Next
        End With
    End Sub

End Module
