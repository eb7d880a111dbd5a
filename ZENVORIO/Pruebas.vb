''' <summary>
''' Holds a project-wide map render mode setting that starts as AutoDetect.
''' </summary>
Public Module Pruebas
    Public MapRenderMode As DevExpress.XtraMap.RenderMode = DevExpress.XtraMap.RenderMode.AutoDetect
End Module
