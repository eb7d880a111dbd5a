''' <summary>
''' Holds ten string settings, all starting as empty strings, with several appearing in pairs of a
''' plain value and a "_Consulta" counterpart. InicializarCampos sets eight of them back to empty,
''' so the object can be reused. Var_SubCanales and Var_SubCanales2 are not touched by that reset
''' and keep whatever was last assigned. Code that relies on a full reset must clear those two
''' itself.
''' </summary>
Public Class VariablesCanales
    Public Property Var_Renting As String = String.Empty
    Public Property Var_Canales As String = String.Empty
    Public Property Var_SubCanales As String = String.Empty
    Public Property Var_SubCanales2 As String = String.Empty
    Public Property Var_TipoMatricula As String = String.Empty
    Public Property Var_TipoMatricula_Consulta As String = String.Empty
    Public Property Var_Actividad As String = String.Empty
    Public Property Var_Actividad_Consulta As String = String.Empty
    Public Property Var_Servicio As String = String.Empty
    Public Property Var_Servicio_Consulta As String = String.Empty

    Public Sub InicializarCampos()
        Var_Renting = String.Empty
        Var_Canales = String.Empty
        Var_TipoMatricula = String.Empty
        Var_TipoMatricula_Consulta = String.Empty
        Var_Actividad = String.Empty
        Var_Actividad_Consulta = String.Empty
        Var_Servicio = String.Empty
        Var_Servicio_Consulta = String.Empty
    End Sub
End Class
