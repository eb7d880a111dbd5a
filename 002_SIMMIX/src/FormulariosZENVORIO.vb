''' <summary>
''' Los formularios de 012 (ZENVORIO) que 002 nombra por su instancia predeterminada (frmProxy.Show(), frmGridPoblacion.sqlPob...):
''' My.Forms solo las da para los formularios del propio proyecto. Como él, cada una se crea al usarla y otra vez tras cerrarla.
''' </summary>
Public Module FormulariosZENVORIO

    Private ReadOnly instancias As New Dictionary(Of Type, Form)

    Private Function Instancia(Of T As {Form, New})() As T
        Dim frm As Form = Nothing
        If Not instancias.TryGetValue(GetType(T), frm) OrElse frm.IsDisposed Then
            frm = New T
            instancias(GetType(T)) = frm
        End If
        Return DirectCast(frm, T)
    End Function

    ''' <summary>
    ''' El visor de informes de 012. Sus controles (XtraTab, ChartDev, BtnExcel...) son Friend en 012: se llega a ellos en
    ''' tiempo de ejecución mientras 012 no los deja ver a SIMMIX.
    ''' </summary>
    Public ReadOnly Property frmInformesDev As Object
        Get
            Return Instancia(Of ZENVORIO.frmInformesDev)()
        End Get
    End Property

    Public ReadOnly Property frmProxy As ZENVORIO.frmProxy
        Get
            Return Instancia(Of ZENVORIO.frmProxy)()
        End Get
    End Property

    Public ReadOnly Property frmGridPoblacion As ZENVORIO.frmGridPoblacion
        Get
            Return Instancia(Of ZENVORIO.frmGridPoblacion)()
        End Get
    End Property

    Public ReadOnly Property frmGridResumenConcesiones As ZENVORIO.frmGridResumenConcesiones
        Get
            Return Instancia(Of ZENVORIO.frmGridResumenConcesiones)()
        End Get
    End Property

    Public ReadOnly Property frmMarcasFavoritas As ZENVORIO.frmMarcasFavoritas
        Get
            Return Instancia(Of ZENVORIO.frmMarcasFavoritas)()
        End Get
    End Property

End Module

''' <summary>
''' Los datos de la red y la segmentación activas: los lee el App_Informacion de 012, sobre el usuario de SIMMIX (012 guarda
''' el suyo en su Declaraciones.UserInfo), de modo que RedName y SegmName quedan en el UserInfo de 002.
''' </summary>
Public Module App_Informacion

    Public Sub ActualizarDatosRed()
        ZENVORIO.Declaraciones.UserInfo = UserInfo
        ZENVORIO.App_Informacion.ActualizarDatosRed()
    End Sub

    Public Sub ActualizarDatosSegmentación()
        ZENVORIO.Declaraciones.UserInfo = UserInfo
        ZENVORIO.App_Informacion.ActualizarDatosSegmentación()
    End Sub

End Module
