' Fills each map path with the HTML color text in its "Color" attribute. Paths whose attribute
' holds a null value are left alone.
Imports System.Drawing
Imports DevExpress.XtraMap

Public Class DefaultColorizer
    Inherits MapColorizer

    Public Sub New()
    End Sub

    Public Overrides Sub ColorizeElement(element As DevExpress.XtraMap.IColorizerElement)
        Dim path As MapPath = TryCast(element, MapPath)
        If path IsNot Nothing Then
            If Not path.Attributes("Color").Value.Equals(System.DBNull.Value) Then
                Dim colorActual As Color = ColorTranslator.FromHtml(CStr(path.Attributes("Color").Value))

                ' Named colors such as "Red" come back as known colors and are skipped, so only
                ' values like "#FF8000" change the fill.
                If Not colorActual.IsKnownColor Then
                    path.Fill = colorActual
                End If
            End If
        End If
    End Sub

End Class
