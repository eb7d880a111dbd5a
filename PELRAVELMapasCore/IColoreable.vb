' Contract for map managers that color a layer or clear its colors.
Imports System.Drawing

Public Interface IColoreable
    Sub Colorear(colorize As ColorizeModel)
    Sub Colorear(tramosColores As List(Of Tuple(Of Single, Single, Color)))
    Sub RemoverColores()
End Interface
