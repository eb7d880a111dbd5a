Partial Public Class frmPassCoberturas

    ''' <summary>
    ''' Cada intervalo de Timer1 vuelve a comprobar las advertencias de la base de datos (como los
    ''' temporizadores del menú de SIMMIX).
    ''' </summary>
    Private Sub Timer1_Tick(sender As Object, e As EventArgs) Handles Timer1.Tick
        If UserInfo.OpcionAdvertencias Then MostrarAdvertencias()
        Application.DoEvents()
    End Sub

End Class
