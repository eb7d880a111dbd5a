''' <summary>
''' Aviso de espera mientras se exportan las consultas guardadas (frmSeleccion_new.btnExportar_Click lo cierra si la exportación falla).
''' </summary>
Public Class frmDialog
    Inherits DevExpress.XtraEditors.XtraForm

    Public Sub New()
        Me.Text = "Simmix"
        Me.FormBorderStyle = FormBorderStyle.FixedDialog
        Me.StartPosition = FormStartPosition.CenterParent
        Me.ClientSize = New Size(260, 60)
        Me.Controls.Add(New Label With {.Dock = DockStyle.Fill, .Text = "Exportando consultas...", .TextAlign = ContentAlignment.MiddleCenter})
    End Sub

End Class
