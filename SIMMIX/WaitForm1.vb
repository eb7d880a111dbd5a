Namespace WaitForm_SetDescription

    ''' <summary>
    ''' El formulario de espera del SplashScreenManager de frmPass_new: el de ZENVORIO, con su título y su descripción.
    ''' </summary>
    Public Class WaitForm1
        Inherits ZENVORIO.WaitForm_SetDescription.WaitForm1
    End Class

End Namespace
