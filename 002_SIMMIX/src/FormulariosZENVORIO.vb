''' <summary>
''' Los formularios de 012 (ZENVORIO) que 002 nombra por su instancia predeterminada (frmProxy.Show(), frmGridPoblacion.sqlPob...):
''' My.Forms solo las da para los formularios del propio proyecto, así que se toman las de 012, las mismas que usa su propio código.
''' </summary>
Public Module FormulariosZENVORIO

    Public ReadOnly Property frmInformesDev As ZENVORIO.frmInformesDev
        Get
            Return ZENVORIO.My.MyProject.Forms.frmInformesDev
        End Get
    End Property

    Public ReadOnly Property frmProxy As ZENVORIO.frmProxy
        Get
            Return ZENVORIO.My.MyProject.Forms.frmProxy
        End Get
    End Property

    Public ReadOnly Property frmGridPoblacion As ZENVORIO.frmGridPoblacion
        Get
            ' Its grid reads the report on 012's user, which is SIMMIX's.
            ZENVORIO.Declaraciones.UserInfo = UserInfo
            Return ZENVORIO.My.MyProject.Forms.frmGridPoblacion
        End Get
    End Property

    Public ReadOnly Property frmGridResumenConcesiones As ZENVORIO.frmGridResumenConcesiones
        Get
            ' Its grid reads the sales of 012's user, which is SIMMIX's.
            ZENVORIO.Declaraciones.UserInfo = UserInfo
            Return ZENVORIO.My.MyProject.Forms.frmGridResumenConcesiones
        End Get
    End Property

    Public ReadOnly Property frmMarcasFavoritas As ZENVORIO.frmMarcasFavoritas
        Get
            Return ZENVORIO.My.MyProject.Forms.frmMarcasFavoritas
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
