''' <summary>
''' La barra de progreso circular de UserControl1: la de APP_Launcher, bajo el nombre que usa el diseñador.
''' </summary>
Public Class CircleProgressBar
    Inherits APP_Launcher.CircleProgressBar
End Class
