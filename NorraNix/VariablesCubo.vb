''' <summary>
''' Holds four string settings that start as Nothing. InicializarCampos turns all four into empty
''' strings, so callers see Nothing until it runs.
''' </summary>
Public Class VariablesCubo
    Public Property VarCuboH As String
    Public Property VarCuboV As String
    Public Property VarCuboF As String
    Public Property VarCuboM As String

    Public Sub InicializarCampos()
        VarCuboH = String.Empty
        VarCuboV = String.Empty
        VarCuboF = String.Empty
        VarCuboM = String.Empty
    End Sub
End Class
