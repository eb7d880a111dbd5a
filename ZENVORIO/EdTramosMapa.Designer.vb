<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class EdTramosMapa
    Inherits System.Windows.Forms.Form

    'Form reemplaza a Dispose para limpiar la lista de componentes.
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
        Me.UC_EdTramosMapa1 = New ZENVORIO.UC_EdTramosMapa()
        Me.SuspendLayout()
        '
        'UC_EdTramosMapa1
        '
        Me.UC_EdTramosMapa1.Location = New System.Drawing.Point(12, 9)
        Me.UC_EdTramosMapa1.Name = "UC_EdTramosMapa1"
        Me.UC_EdTramosMapa1.Size = New System.Drawing.Size(435, 440)
        Me.UC_EdTramosMapa1.TabIndex = 0
        '
        'EdTramosMapa
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(447, 461)
        Me.Controls.Add(Me.UC_EdTramosMapa1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Name = "EdTramosMapa"
        Me.Text = "EdTramosMapa"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents UC_EdTramosMapa1 As ZENVORIO.UC_EdTramosMapa
End Class
