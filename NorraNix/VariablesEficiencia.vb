''' <summary>
''' Holds one string that is empty both when constructed and after InicializarCampos.
''' </summary>
Public Class VariablesEficiencia
    Public Property Var_Eficiencia As String = String.Empty

    Public Sub InicializarCampos()
        Var_Eficiencia = String.Empty
    End Sub
End Class
