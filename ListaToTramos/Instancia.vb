''' <summary>
''' State of the range editor shared by every UC_EdTramosMapa: cargarControl loads the data and
''' palettes once and marks the instance as created; the map forms call IniciarInstancia(False)
''' when they close, so that the next map loads its own data again.
''' </summary>
Friend Module EstadoInstancia
    Friend InstanciaCreada As Boolean = False
    Friend obj_DatosYPaletas As DatosYPaletas_Model
End Module

Public Class Instancia
    Public Sub IniciarInstancia(creada As Boolean)
        InstanciaCreada = creada
    End Sub
End Class
