Partial Public Class frmChartfx

    ''' <summary>
    ''' Cierra la pestaña del gráfico cuyo botón se pulsa; sin pestañas, se cierra el formulario.
    ''' </summary>
    Private Sub XtraTab_CloseButtonClick(sender As Object, e As EventArgs)
        Dim pagina As DevExpress.XtraTab.XtraTabPage = CType(e, DevExpress.XtraTab.ClosePageButtonEventArgs).Page
        XtraTab.TabPages.Remove(pagina)
        pagina.Dispose()
        If XtraTab.TabPages.Count = 0 Then Me.Close()
    End Sub

End Class
