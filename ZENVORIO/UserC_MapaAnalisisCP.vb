Imports DevExpress.XtraMap
Imports PELRAVEL.MapasCore
Imports PELRAVEL_Base

''' <summary>
''' Pestaña "Análisis" del análisis de simulación por cuotas: mapa de códigos postales donde se
''' iluminan los de venta de un posible punto de venta (su radio de conducción), con su chincheta y
''' un panel con las matriculaciones y el potencial de ese código postal.
''' </summary>
Public Class UserC_MapaAnalisisCP
    Inherits System.Windows.Forms.UserControl

    Private components As System.ComponentModel.IContainer
    Friend WithEvents MapCtrl As New MapControl With {.Dock = DockStyle.Fill}
    Friend WithEvents DockManager1 As DevExpress.XtraBars.Docking.DockManager
    Friend WithEvents DockPivotGrid As DevExpress.XtraBars.Docking.DockPanel
    Private _MapControlManager As New MapControlManager
    Private _MapaManager As New MapaManager

    Public Sub New()
        Me.components = New System.ComponentModel.Container()
        Me.DockManager1 = New DevExpress.XtraBars.Docking.DockManager(Me.components) With {.Form = Me}
        Me.Controls.Add(MapCtrl)
        Me.DockPivotGrid = DockManager1.AddPanel(DevExpress.XtraBars.Docking.DockingStyle.Right)
        Me.DockPivotGrid.Width = 450
        Me.DockPivotGrid.Visible = False
    End Sub

    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then components.Dispose()
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    Private Sub UserC_MapaAnalisisCP_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        MapCtrl.ZoomLevel = 6
        MapCtrl.CenterPoint = New GeoPoint(40.5, -3.5)
        _MapControlManager.AñadirMapaBing(MapCtrl, True)
    End Sub

    ''' <summary>Quita las capas de datos y la chincheta.</summary>
    Public Sub limpiarMapa()
        _MapaManager.QuitarMapas(MapCtrl)
        For Each capa In MapCtrl.Layers.OfType(Of VectorItemsLayer).Where(Function(l) l.Name = "Posible_PV").ToList()
            MapCtrl.Layers.Remove(capa)
        Next
        DockPivotGrid.Visible = False
    End Sub

    ''' <summary>Colorea los códigos postales de venta (columna cp_venta) del radio de conducción.</summary>
    Public Sub iluminarRadioDeConducción(cpsVentas As DataTable)
        Dim datos As New DataTable
        datos.Columns.Add("Código Postal", GetType(String))
        datos.Columns.Add("Valor", GetType(Double))
        For Each fila As DataRow In cpsVentas.Rows
            datos.Rows.Add(fila("cp_venta").ToString, 1)
        Next
        If Not _MapControlManager.HayCapa(MapCtrl, NombreCapa.CodPostales) Then _MapaManager.MostrarMapaCodigosPostales(MapCtrl, NombreCapa.CodPostales, CapaBase.ViewModeEnum.Colorizer)
        Dim model As New ColorizeModel With {
            .ColorSet = New List(Of Tuple(Of Single, Single, Color)) From {New Tuple(Of Single, Single, Color)(0, 2, Color.FromArgb(200, 86, 146, 6))},
            .LabelColumnName = "Código Postal",
            .SourceKeyColumnName = "Código Postal",
            .ValueColumnName = "Valor",
            .PercentColumnName = "",
            .ShowNameOnLabel = True,
            .ShowValueOnLabel = False,
            .ShowPercentOnLabel = False,
            .DataSource = datos
        }
        _MapaManager.ColorearMapaCodigosPostales(MapCtrl, NombreCapa.CodPostales, model, Nothing)
    End Sub

    ''' <summary>Chincheta del posible punto de venta en el municipio del código postal.</summary>
    Public Sub ponPushPin(cp As String)
        Dim dtCP As DataTable = New SqlBase().getDataTable("SELECT top 1 CPOST, NMUNI, LATITUD, LONGITUD FROM [AdministracionOnLine].dbo.Territorio_7 WHERE CPOST = @cp", {"cp"}, {cp})
        Dim adapter As New ListSourceDataAdapter With {.DataSource = dtCP}
        adapter.Mappings.Latitude = "LATITUD"
        adapter.Mappings.Longitude = "LONGITUD"
        adapter.AttributeMappings.Add(New MapItemAttributeMapping With {.Name = "Municipio", .Member = "NMUNI", .ValueType = FieldValueType.String})
        MapCtrl.Layers.Add(New VectorItemsLayer With {.Name = "Posible_PV", .Data = adapter, .ToolTipPattern = "{Municipio}"})
    End Sub

    ''' <summary>Panel con las matriculaciones y el potencial del código postal en el periodo.</summary>
    Public Sub mostrarDockPanel(cp As String, desde As String, hasta As String, canal As Integer, mercado As String, idRedSim As Integer)
        DockPivotGrid.Controls.Clear()
        Dim pivotGrid As New PivotGrid_UserControl With {.Dock = DockStyle.Fill}
        Dim tabla = pivotGrid.crearPivotGridMatriculaciones(cp, desde, hasta, canal, mercado, idRedSim)
        If tabla IsNot Nothing Then DockPivotGrid.Controls.Add(tabla)
        DockPivotGrid.Text = "Matriculaciones y potencial CP " & cp
        DockPivotGrid.Visible = True
    End Sub

End Class
