' Colors map paths by value band. The value in each MapPath's "Valor" attribute is checked against
' the (min, max, color) list given at construction, and the first band that contains it sets the
' fill.
Imports System.Drawing
Imports DevExpress.XtraMap
Public Class CustomColorizer
    Inherits MapColorizer

    Private _tramosColores As List(Of Tuple(Of Single, Single, Color))

    Public Sub New(tramosColores As List(Of Tuple(Of Single, Single, Color)))
        _tramosColores = tramosColores
    End Sub

    Public Overrides Sub ColorizeElement(element As DevExpress.XtraMap.IColorizerElement)
        Dim colorActual As Color

        Dim path As MapPath = TryCast(element, MapPath)
        If path IsNot Nothing Then
            'Si el atributo "Valor" tiene valor nulo lo ignoramos, seguirá con el color por defecto
            If Not path.Attributes("Valor").Value.Equals(System.DBNull.Value) Then
                Dim value As Single = CSng(path.Attributes("Valor").Value)
                ' Both bounds are inclusive and list order settles overlaps: with bands (0,10,red)
                ' then (10,20,blue), a value of 10 gets red. With no match, the result is an empty
                ' Color and the fill stays as it is.
                colorActual = (From c In _tramosColores
                               Where value >= c.Item1 And value <= c.Item2
                               Select c.Item3).FirstOrDefault

                If Not colorActual.IsEmpty Then
                    path.Fill = colorActual
                End If
            End If
        End If
    End Sub

End Class
