' Color list legend that also stores a layer name, empty by default.
Imports DevExpress.XtraMap

Public Class ColorListLegendExtended
    Inherits ColorListLegend

    Public Property LeyendLayerName As String

    Public Sub New()
        Me.LeyendLayerName = [String].Empty
    End Sub
End Class
