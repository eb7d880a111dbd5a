''' <summary>
''' Holds four string filters that start as Nothing. The class has no reset method, so a value stays
''' until it is reassigned.
''' </summary>
Public Class VariablesMapas
    Public Property Var_Mercado As String
    Public Property Var_Seg As String
    Public Property Var_SubSeg As String
    Public Property Var_Marca As String
End Class
