' When the control loads, it reads the current user's Cobertura rows twice, once for the 'Base'
' selection and once for 'seleccion', and hands both result sets to RecargarGrid to build the
' grid.
Imports DevExpress.XtraEditors
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraGrid.Views.Base
Imports DevExpress.XtraGrid.Views.BandedGrid
Imports DevExpress.XtraGrid.Views.Grid
Imports PELRAVEL_Base

Partial Public Class UserC_gridCoberturas
    Inherits System.Windows.Forms.UserControl

    Private Sub UserC_gridCoberturas_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' Updates the wait form's text before the two database reads run.
        DevExpress.XtraSplashScreen.SplashScreenManager.Default.SetWaitFormDescription("Generando grid de Coberturas...")
        ' Single quotes in the user id are doubled so the value stays inside its SQL string
        ' literal; both queries select the same six columns.
        Dim dsBase = WebDs.MyReader("select Marca, Radio, Población, por, mmes, porMercado from " & Declaraciones.UserInfo.bbddVentas & ".dbo.Cobertura where ID_USUARIO='" & Replace(Declaraciones.UserInfo.IdUser, "'", "''") & "' and seleccion='Base'", True, "YOUR_WEBDS_KEY", "Table", Declaraciones.UserInfo.DataBase)
        Dim dsSeleccion = WebDs.MyReader("select Marca, Radio, Población, por, mmes, porMercado from " & Declaraciones.UserInfo.bbddVentas & ".dbo.Cobertura where ID_USUARIO='" & Replace(Declaraciones.UserInfo.IdUser, "'", "''") & "' and seleccion='seleccion'", True, "YOUR_WEBDS_KEY", "Table", Declaraciones.UserInfo.DataBase)
        ' The base set is passed first and the selection set second.
        RecargarGrid(dsBase, dsSeleccion)
    End Sub
End Class
