Imports System.Reflection

''' <summary>
''' The dashboard of frmPass_new's main view: CargarEntorno, as the login runs it once the workstation check has passed
''' (the check itself is not passed: the session is set up as in PantallasTests), loads the user's dashboard
''' (usrSimmixDashBoard, its XML among the server's files) into DashboardViewer1 with the user's values in place.
''' </summary>
Public Class DashboardTests
    Implements IDisposable

    Private ReadOnly frm As New frmPass_new()
    Private ReadOnly usuario As String = Datos.Unico("D")
    Private ReadOnly producto As String = Datos.Unico("P")
    Private ReadOnly fichero As String = IO.Path.Combine(PELRAVEL_Base.Configuracion.Ruta("ServerFiles"), "Dashboards", usuario & ".xml")

    Public Sub New()
        Dialogos.Durante(Sub() frm.Show())
        UserInfo = Sesion.Nueva(usuario, "Clave.2024")
        UserInfo.Product = producto
        UserInfo.Red = "Concesionarios"
        Datos.Sql.Run("INSERT INTO administracionOnline.dbo.estadoBD (PRODUCT, BBDD, Actualizando) VALUES (@p0, 'galvalia_2012', 'NO')", producto)
        Datos.Sql.Run("INSERT INTO administracionOnline.dbo.BDactualizaciones (Hora_Actualizacion, fecha_HASTA, Product, BbDd) VALUES (GETDATE(), '2024-03-31', @p0, 'galvalia_2012')", producto)
        Datos.Sql.Run("INSERT INTO administracionOnline.dbo.SimmixDashBoards (IdDashBoard, url, height, width) VALUES (@p0, '', 900, 800)", usuario)
        Datos.Sql.Run("INSERT INTO administracionOnline.dbo.usrSimmixDashBoard (IdDashBoard, ApiDatos, XML, XMLactualizando, IdUser) VALUES (@p0, 'http://127.0.0.1:5080/', @p1, '', @p0)",
                      usuario, "\\servidor\Dashboards\" & usuario & ".xml")
        IO.Directory.CreateDirectory(IO.Path.GetDirectoryName(fichero))
        IO.File.WriteAllText(fichero,
            "<Dashboard><Items><Chart ComponentName=""chartDashboardItem1"" Name=""Matriculaciones de [[iduser]] en [[empresa]]"" />" &
            "<Grid ComponentName=""gridDashboardItem1"" Name=""Detalle"" />" &
            "<ChoroplethMap ComponentName=""choroplethMapDashboardItem1"" Name=""Provincias"" /></Items></Dashboard>")
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        frm.Hide()
        frm.Dispose()
        IO.File.Delete(fichero)
        Datos.Sql.Run("DELETE FROM administracionOnline.dbo.usrSimmixDashBoard WHERE IdUser = @p0", usuario)
        Datos.Sql.Run("DELETE FROM administracionOnline.dbo.SimmixDashBoards WHERE IdDashBoard = @p0", usuario)
        Datos.Sql.Run("DELETE FROM administracionOnline.dbo.BDactualizaciones WHERE Product = @p0", producto)
        Datos.Sql.Run("DELETE FROM administracionOnline.dbo.estadoBD WHERE PRODUCT = @p0", producto)
        Datos.Sql.Run("DELETE FROM administracionOnline.dbo.NewPermisos WHERE IdUser = @p0", usuario)
    End Sub

    <Fact>
    Public Sub Entorno_CargaElDashboardDelUsuarioConSusValores()
        Dim cargarEntorno As MethodInfo = GetType(frmPass_new).GetMethod("CargarEntorno", BindingFlags.Instance Or BindingFlags.NonPublic)
        Dialogos.Durante(Sub() cargarEntorno.Invoke(frm, {New DevExpress.XtraEditors.XtraForm(), 50D}))

        Assert.True(frm.pcDashboard.Visible)
        Dim grafico = CType(frm.DashboardViewer1.Controls.Find("chartDashboardItem1", True).Single(), DevExpress.XtraCharts.ChartControl)
        Assert.Equal("Matriculaciones de " & usuario & " en Concesionarios", grafico.Titles(0).Text)
        ' DashboardViewer1_DashboardItemControlUpdated got each item's control.
        Assert.Equal(DevExpress.XtraCharts.ChartAnimationMode.OnDataProviderChange, grafico.AnimationStartMode)
        Assert.IsType(Of DevExpress.XtraGrid.GridControl)(frm.DashboardViewer1.Controls.Find("gridDashboardItem1", True).Single())
        Assert.True(CType(frm.DashboardViewer1.Controls.Find("choroplethMapDashboardItem1", True).Single(), DevExpress.XtraMap.MapControl).EnableAnimation)
        ' The window takes the dashboard's size (SimmixDashBoards), not the sizes used when it fails to load.
        Assert.Equal(800, frm.Width)
    End Sub

End Class
