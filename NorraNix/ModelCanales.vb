''' <summary>
''' Carries nine string values, several in pairs where a plain field sits beside a _Consulta
''' counterpart. The full constructor copies each argument into the property of the same name, and
''' the empty constructor leaves every property Nothing.
''' </summary>
Public Class ModelCanales
    Public Sub New()

    End Sub

    Public Sub New(Renting As String, Canales As String, SubCanales As String, TipoMatricula As String, TipoMatricula_Consulta As String, Actividad As String, Actividad_Consulta As String, Servicio As String, Servicio_Consulta As String)
        ' Parameters share the property names and VB names are case-insensitive, so Me. is
        ' required: without it each line would assign the parameter to itself.
        Me.Renting = Renting
        Me.Canales = Canales
        Me.SubCanales = SubCanales
        Me.TipoMatricula = TipoMatricula
        Me.TipoMatricula_Consulta = TipoMatricula_Consulta
        Me.Actividad = Actividad
        Me.Actividad_Consulta = Actividad_Consulta
        Me.Servicio = Servicio
        Me.Servicio_Consulta = Servicio_Consulta
    End Sub

    Public Property Renting As String
    Public Property Canales As String
    Public Property SubCanales As String
    Public Property TipoMatricula As String
    Public Property TipoMatricula_Consulta As String
    Public Property Actividad As String
    Public Property Actividad_Consulta As String
    Public Property Servicio As String
    Public Property Servicio_Consulta As String
End Class
