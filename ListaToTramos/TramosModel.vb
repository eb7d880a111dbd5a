''' <summary>
''' One range of values: its lower and upper bound (both inclusive, as CustomColorizer reads them)
''' and how many values fall in it.
''' </summary>
Public Class TramosModel
    Public Property TramoInferior As Decimal
    Public Property TramoSuperior As Decimal
    Public Property NReg As Integer
End Class
