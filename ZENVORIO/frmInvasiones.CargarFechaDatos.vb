Partial Public Class frmInvasiones

    ''' <summary>
    ''' Fechas de los datos del usuario a partir del día de datos recibido (dateUser.DiaDatos):
    ''' periodo del contrato y meses de ventas de la marca (InicioDll.GetDateUser).
    ''' </summary>
    Private Sub cargarFechaDatos()
        Call New InicioDll().GetDateUser(If(dateUser.DiaDatos, ""))
    End Sub

End Class
