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
    ''' El visor de informes de 012 (frmInformesDev): mientras 012 no lo compila, se crea por su nombre si su ensamblado lo trae
    ''' y se llama en tiempo de ejecución.
    ''' </summary>
    Public ReadOnly Property frmInformesDev As Object
        Get
            Dim frm As Form = Nothing
            If Not instancias.TryGetValue(GetType(FormulariosZENVORIO), frm) OrElse frm.IsDisposed Then
                Dim tipo As Type = GetType(ZENVORIO.frmProxy).Assembly.GetType("ZENVORIO.frmInformesDev", True)
                frm = DirectCast(Activator.CreateInstance(tipo), Form)
                instancias(GetType(FormulariosZENVORIO)) = frm
            End If
            Return frm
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
''' El módulo Export de 012 que 002 llama (Export.PerformStep, Export.Espera, Export.ExportCube): el de SIMMIX_MAP lleva los
''' dos primeros; ExportCube está en el Export raíz de 012, que se llama por su nombre mientras 012 no lo compila.
''' </summary>
Public Module Export

    Public Sub PerformStep(ByVal MyText As String)
        ZENVORIO.SIMMIX_MAP.Export.PerformStep(MyText)
    End Sub

    Public Sub Espera(ByVal Segundos As Single)
        ZENVORIO.SIMMIX_MAP.Export.Espera(Segundos)
    End Sub

    Public Sub ExportCube(ByVal Grid As DevExpress.XtraPivotGrid.PivotGridControl, ByVal FileName As String)
        GetType(ZENVORIO.frmProxy).Assembly.GetType("ZENVORIO.Export", True).GetMethod("ExportCube").Invoke(Nothing, New Object() {Grid, FileName})
    End Sub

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
