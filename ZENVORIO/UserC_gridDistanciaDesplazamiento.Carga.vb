' On load, fetches the current user's coverage rows twice, once for 'Base' and once for
' 'seleccion', and passes both sets to RecargarGrid.
Imports NorraNix
Imports DalroVan
Imports DevExpress.XtraSplashScreen

Partial Public Class UserC_gridDistanciaDesplazamiento
    Inherits System.Windows.Forms.UserControl

    Private Sub UserC_gridDistanciaDesplazamiento_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' Sets the text of the shared wait form while the queries run.
        SplashScreenManager.Default.SetWaitFormDescription("Generando grid de Coberturas...")
        ' Doubling single quotes keeps a user id containing an apostrophe inside the SQL literal.
        Dim dSBase As DataSet = PELRAVEL_Base.WebDs.MyReader("select Marca, Radio, Población, por, mmes, porMercado from " & Declaraciones.UserInfo.bbddVentas & ".dbo.Cobertura where ID_USUARIO='" & Replace(Declaraciones.UserInfo.IdUser, "'", "''") & "' and seleccion='Base'", True, "YOUR_PASSWORD", "Table", Declaraciones.UserInfo.DataBase)
        ' Same columns as above, so both sets reach RecargarGrid with matching shape.
        Dim dSSeleccion As DataSet = PELRAVEL_Base.WebDs.MyReader("select Marca, Radio, Población, por, mmes, porMercado from " & Declaraciones.UserInfo.bbddVentas & ".dbo.Cobertura where ID_USUARIO='" & Replace(Declaraciones.UserInfo.IdUser, "'", "''") & "' and seleccion='seleccion'", True, "YOUR_PASSWORD", "Table", Declaraciones.UserInfo.DataBase)
        RecargarGrid(dSBase, dSSeleccion)
    End Sub
End Class
