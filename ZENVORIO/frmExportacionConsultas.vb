Friend Class frmExportacionConsultas

    ''' <summary>
    ''' Controls stay Nothing until InitializeComponent runs, so call it first.
    ''' </summary>
    Public Sub New()

        ' Llamada necesaria para el diseñador.
        InitializeComponent()
 
    End Sub
End Class
