<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FilaCondInicialUserControl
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
        Me.components = New System.ComponentModel.Container()
        Me.cmbCampos = New System.Windows.Forms.ComboBox()
        Me.ComboOperador = New System.Windows.Forms.ComboBox()
        Me.ComboBoxValor = New System.Windows.Forms.ComboBox()
        Me.txtValor = New System.Windows.Forms.TextBox()
        Me.ComboBoxValorS = New System.Windows.Forms.ComboBox()
        Me.CheckBoxTodos = New DevExpress.XtraEditors.CheckEdit()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        CType(Me.CheckBoxTodos.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'cmbCampos
        '
        Me.cmbCampos.FormattingEnabled = True
        Me.cmbCampos.Location = New System.Drawing.Point(18, 9)
        Me.cmbCampos.Name = "cmbCampos"
        Me.cmbCampos.Size = New System.Drawing.Size(112, 21)
        Me.cmbCampos.TabIndex = 0
        '
        'ComboOperador
        '
        Me.ComboOperador.FormattingEnabled = True
        Me.ComboOperador.Location = New System.Drawing.Point(134, 9)
        Me.ComboOperador.Name = "ComboOperador"
        Me.ComboOperador.Size = New System.Drawing.Size(74, 21)
        Me.ComboOperador.TabIndex = 1
        '
        'ComboBoxValor
        '
        Me.ComboBoxValor.FormattingEnabled = True
        Me.ComboBoxValor.Location = New System.Drawing.Point(212, 9)
        Me.ComboBoxValor.Name = "ComboBoxValor"
        Me.ComboBoxValor.Size = New System.Drawing.Size(243, 21)
        Me.ComboBoxValor.TabIndex = 2
        '
        'txtValor
        '
        Me.txtValor.Location = New System.Drawing.Point(212, 8)
        Me.txtValor.Name = "txtValor"
        Me.txtValor.Size = New System.Drawing.Size(243, 20)
        Me.txtValor.TabIndex = 3
        '
        'ComboBoxValorS
        '
        Me.ComboBoxValorS.FormattingEnabled = True
        Me.ComboBoxValorS.Location = New System.Drawing.Point(212, 8)
        Me.ComboBoxValorS.Name = "ComboBoxValorS"
        Me.ComboBoxValorS.Size = New System.Drawing.Size(193, 21)
        Me.ComboBoxValorS.TabIndex = 4
        '
        'CheckBoxTodos
        '
        Me.CheckBoxTodos.EditValue = True
        Me.CheckBoxTodos.Location = New System.Drawing.Point(412, 8)
        Me.CheckBoxTodos.Name = "CheckBoxTodos"
        Me.CheckBoxTodos.Properties.Caption = "Todos"
        Me.CheckBoxTodos.Size = New System.Drawing.Size(82, 19)
        Me.CheckBoxTodos.TabIndex = 5
        Me.ToolTip1.SetToolTip(Me.CheckBoxTodos, "Marcar sin seleccionar, para buscador en el campo")
        '
        'FilaCondInicialUserControl
        '
        Me.AllowDrop = True
        Me.Controls.Add(Me.CheckBoxTodos)
        Me.Controls.Add(Me.ComboBoxValorS)
        Me.Controls.Add(Me.txtValor)
        Me.Controls.Add(Me.ComboBoxValor)
        Me.Controls.Add(Me.ComboOperador)
        Me.Controls.Add(Me.cmbCampos)
        Me.Name = "FilaCondInicialUserControl"
        Me.Size = New System.Drawing.Size(498, 38)
        CType(Me.CheckBoxTodos.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents cmbCampos As System.Windows.Forms.ComboBox
    Friend WithEvents ComboOperador As System.Windows.Forms.ComboBox
    Friend WithEvents ComboBoxValor As System.Windows.Forms.ComboBox
    Friend WithEvents txtValor As System.Windows.Forms.TextBox
    Friend WithEvents ComboBoxValorS As System.Windows.Forms.ComboBox
    Friend WithEvents CheckBoxTodos As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip

End Class
