' Holds the settings for coloring map shapes. These are a source table, the columns for key,
' label, value and percent, flags for what labels show, and a list of value bands, each paired
' with a color.
Imports System.Drawing

Public Class ColorizeModel
    Public Property DataSource As DataTable
    Public Property ColorSet As List(Of Tuple(Of Single, Single, Color))

    Public Property SourceKeyColumnName As String
    Public Property LabelColumnName As String
    Public Property ValueColumnName As String
    Public Property PercentColumnName As String

    Public Property ShowNameOnLabel As String
    Public Property ShowValueOnLabel As Boolean
    Public Property ShowPercentOnLabel As Boolean

    Public Property ShowValueDecimals As Boolean = False
    Public Property ShowPercentDecimals As Boolean = True

    ''' <summary>
    ''' Creates the band list on first use, so ColorSet stays Nothing until a band is added. Bands
    ''' keep the order in which they are added.
    ''' </summary>
    Public Sub AddColor(minValue As Single, maxValue As Single, color As Color)
        If ColorSet Is Nothing Then ColorSet = New List(Of Tuple(Of Single, Single, Color))
        ColorSet.Add(New Tuple(Of Single, Single, Color)(minValue, maxValue, color))
    End Sub
End Class
