''' <summary>
''' El panel de condiciones iniciales en el que FilaCondInicialUserControl añade, ordena y revisa sus filas al soltar un campo.
''' </summary>
Public Class UserControlInterface
    Inherits DevExpress.XtraEditors.XtraForm

    Friend WithEvents FlpCondIniciales As New FlowLayoutPanel With {.Dock = DockStyle.Fill, .AllowDrop = True, .FlowDirection = FlowDirection.TopDown, .WrapContents = False, .AutoScroll = True}

    Public Sub New()
        Me.Text = "Condiciones iniciales"
        Me.Controls.Add(FlpCondIniciales)
    End Sub

End Class
