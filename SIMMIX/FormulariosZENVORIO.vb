''' <summary>
''' Los formularios de ZENVORIO que SIMMIX nombra por su instancia predeterminada (frmProxy.Show(), frmGridPoblacion.sqlPob...):
''' My.Forms solo las da para los formularios del propio proyecto, así que se toman las de ZENVORIO, las mismas que usa su propio código.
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
            ' Its grid reads the report on ZENVORIO's user, which is SIMMIX's.
            ZENVORIO.Declaraciones.UserInfo = UserInfo
            Return ZENVORIO.My.MyProject.Forms.frmGridPoblacion
        End Get
    End Property

    Public ReadOnly Property frmGridResumenConcesiones As ZENVORIO.frmGridResumenConcesiones
        Get
            ' Its grid reads the sales of ZENVORIO's user, which is SIMMIX's.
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
''' Los datos de la red y la segmentación activas: los lee el App_Informacion de ZENVORIO, sobre el usuario de SIMMIX (ZENVORIO guarda
''' el suyo en su Declaraciones.UserInfo), de modo que RedName y SegmName quedan en el UserInfo de SIMMIX.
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
