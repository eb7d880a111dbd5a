Imports DevExpress.XtraGrid.Views.Grid

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class UserC_gridEficienciaPV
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
        Me.grcEficienciaPV = New DevExpress.XtraGrid.GridControl()
        Me.grvEficienciaPV = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.grcEficienciaConcesion = New DevExpress.XtraGrid.GridControl()
        Me.grvEficienciaConcesion = New DevExpress.XtraGrid.Views.Grid.GridView()
        CType(Me.grcEficienciaPV, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grvEficienciaPV, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grcEficienciaConcesion, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grvEficienciaConcesion, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'grcEficienciaPV
        '
        Me.grcEficienciaPV.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.grcEficienciaPV.Location = New System.Drawing.Point(0, 328)
        Me.grcEficienciaPV.MainView = Me.grvEficienciaPV
        Me.grcEficienciaPV.Name = "grcEficienciaPV"
        Me.grcEficienciaPV.Size = New System.Drawing.Size(774, 324)
        Me.grcEficienciaPV.TabIndex = 1
        Me.grcEficienciaPV.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.grvEficienciaPV})
        '
        'grvEficienciaPV
        '
        Me.grvEficienciaPV.GridControl = Me.grcEficienciaPV
        Me.grvEficienciaPV.Name = "grvEficienciaPV"
        Me.grvEficienciaPV.OptionsBehavior.Editable = False
        Me.grvEficienciaPV.OptionsView.ShowViewCaption = True
        Me.grvEficienciaPV.ViewCaption = "Eficiencia por Punto de Venta"
        '
        'grcEficienciaConcesion
        '
        Me.grcEficienciaConcesion.Dock = System.Windows.Forms.DockStyle.Top
        Me.grcEficienciaConcesion.Location = New System.Drawing.Point(0, 0)
        Me.grcEficienciaConcesion.MainView = Me.grvEficienciaConcesion
        Me.grcEficienciaConcesion.Name = "grcEficienciaConcesion"
        Me.grcEficienciaConcesion.Size = New System.Drawing.Size(774, 322)
        Me.grcEficienciaConcesion.TabIndex = 6
        Me.grcEficienciaConcesion.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.grvEficienciaConcesion})
        '
        'grvEficienciaConcesion
        '
        Me.grvEficienciaConcesion.GridControl = Me.grcEficienciaConcesion
        Me.grvEficienciaConcesion.Name = "grvEficienciaConcesion"
        Me.grvEficienciaConcesion.OptionsBehavior.Editable = False
        Me.grvEficienciaConcesion.OptionsView.ShowViewCaption = True
        Me.grvEficienciaConcesion.ViewCaption = "Eficiencia por Concesión"
        '
        'UserC_gridEficienciaPV
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.grcEficienciaConcesion)
        Me.Controls.Add(Me.grcEficienciaPV)
        Me.Name = "UserC_gridEficienciaPV"
        Me.Size = New System.Drawing.Size(774, 652)
        CType(Me.grcEficienciaPV, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grvEficienciaPV, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grcEficienciaConcesion, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grvEficienciaConcesion, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents grcEficienciaPV As DevExpress.XtraGrid.GridControl
    Friend WithEvents grvEficienciaPV As GridView
    Friend WithEvents grcEficienciaConcesion As DevExpress.XtraGrid.GridControl
    Friend WithEvents grvEficienciaConcesion As GridView
End Class
