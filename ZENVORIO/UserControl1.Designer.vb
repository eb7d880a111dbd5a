<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class UserControl1
    Inherits DevExpress.XtraEditors.XtraUserControl

    'UserControl reemplaza a Dispose para limpiar la lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Requerido por el Diseñador de Windows Forms
    Private components As System.ComponentModel.IContainer

    'NOTA: el Diseñador de Windows Forms necesita el siguiente procedimiento
    'Se puede modificar usando el Diseñador de Windows Forms.  
    'No lo modifique con el editor de código.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.CircleProgressBar_Target = New ZENVORIO.CircleProgressBar()
        Me.SuspendLayout()
        '
        'CircleProgressBar_Target
        '
        Me.CircleProgressBar_Target.BackColor = System.Drawing.Color.LightBlue
        Me.CircleProgressBar_Target.ForeColor = System.Drawing.Color.DodgerBlue
        Me.CircleProgressBar_Target.Location = New System.Drawing.Point(5, 5)
        Me.CircleProgressBar_Target.Dock = System.Windows.Forms.DockStyle.Fill
        Me.CircleProgressBar_Target.Name = "CircleProgressBar_Target"
        Me.CircleProgressBar_Target.Size = New System.Drawing.Size(300, 300)
        Me.CircleProgressBar_Target.TabIndex = 2
        Me.CircleProgressBar_Target.Value = 42
        '
        'UserControl1
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Name = "UserControl1"
        Me.Size = New System.Drawing.Size(458, 337)
        Me.Controls.Add(Me.CircleProgressBar_Target)
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents CircleProgressBar_Target As CircleProgressBar
End Class
