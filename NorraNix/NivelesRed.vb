''' <summary>
''' Holds four levels, each with a name and an Id; levels 3 and 4 also carry Cod and DimConc. All
''' are strings, with no links between levels.
''' </summary>
Public Class NivelesRed
    Public Property Nivel1 As String
    Public Property Nivel1_Id As String
    Public Property Nivel2 As String
    Public Property Nivel2_Id As String
    Public Property Nivel3 As String
    Public Property Nivel3_Id As String
    Public Property Nivel3_Cod As String
    Public Property Nivel3_DimConc As String
    Public Property Nivel4 As String
    Public Property Nivel4_Id As String
    Public Property Nivel4_Cod As String
    Public Property Nivel4_DimConc As String
End Class
