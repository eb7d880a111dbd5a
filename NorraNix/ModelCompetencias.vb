''' <summary>
''' Holds province ids, province names and municipalities as three strings, the same values
''' TerritorioCompetencias exposes under var_-prefixed names.
''' </summary>
Public Class ModelCompetencias
    Public Sub New()

    End Sub

    Public Sub New(ids_Provincias As String, Provincias As String, Municipios As String)
        Me.Ids_Provincias = ids_Provincias
        Me.Provincias = Provincias
        Me.Municipios = Municipios
    End Sub

    Public Property Ids_Provincias As String
    Public Property Provincias As String
    Public Property Municipios As String
End Class
