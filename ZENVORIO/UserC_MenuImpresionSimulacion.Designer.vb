<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class UserC_MenuImpresionSimulacion
    Inherits System.Windows.Forms.UserControl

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
        Me.bGenerarMenu = New DevExpress.XtraEditors.SimpleButton()
        Me.lNombreMenu = New DevExpress.XtraEditors.LabelControl()
        Me.SuspendLayout()
        '
        'bGenerarMenu
        '
        Me.bGenerarMenu.Location = New System.Drawing.Point(27, 58)
        Me.bGenerarMenu.Name = "bGenerarMenu"
        Me.bGenerarMenu.Size = New System.Drawing.Size(126, 43)
        Me.bGenerarMenu.TabIndex = 1
        Me.bGenerarMenu.Text = "Generar documento"
        '
        'lNombreMenu
        '
        Me.lNombreMenu.Location = New System.Drawing.Point(27, 29)
        Me.lNombreMenu.Name = "lNombreMenu"
        Me.lNombreMenu.Size = New System.Drawing.Size(91, 13)
        Me.lNombreMenu.TabIndex = 2
        Me.lNombreMenu.Text = "Menú de Impresión"
        '
        'UserC_MenuImpresion
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.lNombreMenu)
        Me.Controls.Add(Me.bGenerarMenu)
        Me.Name = "UserC_MenuImpresion"
        Me.Size = New System.Drawing.Size(391, 272)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents bGenerarMenu As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents lNombreMenu As DevExpress.XtraEditors.LabelControl

End Class
