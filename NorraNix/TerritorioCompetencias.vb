''' <summary>
''' Same three values as ModelCompetencias under var_ names, without a constructor, so each stays
''' Nothing until assigned.
''' </summary>
Public Class TerritorioCompetencias
    Public Property var_ids_Provincias As String
    Public Property var_Provincias As String
    Public Property var_Municipios As String
End Class
