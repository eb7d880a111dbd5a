''' <summary>
''' Valores de la aplicación compartidos entre pantallas: los filtros del mapa de parque
''' (UC_FiltrosParque, enviados a las rutas DalroVan) y la última carpeta de exportación de informes.
''' </summary>
Public Module ConstantesAplicacion
    Public filtrosParque As New DalroVan.FiltrosParque_Model
    Public rutaExportacionesInformes As String = GetSetting("SIMMIX_COBERTURAS", "USUARIO", "DirInformes", "")
End Module
