<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class UC_SelectorDatosMapa
    Inherits DevExpress.XtraEditors.XtraUserControl

    'UserControl overrides dispose to clean up the component list.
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

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.NavPane = New DevExpress.XtraBars.Navigation.NavigationPane()
        Me.PageSubsegmento = New DevExpress.XtraBars.Navigation.NavigationPage()
        Me.PageMarca = New DevExpress.XtraBars.Navigation.NavigationPage()
        Me.PageTodo = New DevExpress.XtraBars.Navigation.NavigationPage()
        Me.PageMercado = New DevExpress.XtraBars.Navigation.NavigationPage()
        Me.PageSegmento = New DevExpress.XtraBars.Navigation.NavigationPage()
        CType(Me.NavPane, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.NavPane.SuspendLayout()
        Me.SuspendLayout()
        '
        'NavPane
        '
        Me.NavPane.AllowTransitionAnimation = DevExpress.Utils.DefaultBoolean.[True]
        Me.NavPane.AppearanceButton.Hovered.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.NavPane.AppearanceButton.Hovered.Options.UseFont = True
        Me.NavPane.AppearanceButton.Normal.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.NavPane.AppearanceButton.Normal.Options.UseFont = True
        Me.NavPane.AppearanceButton.Pressed.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.NavPane.AppearanceButton.Pressed.Options.UseFont = True
        Me.NavPane.Controls.Add(Me.PageSubsegmento)
        Me.NavPane.Controls.Add(Me.PageMarca)
        Me.NavPane.Controls.Add(Me.PageTodo)
        Me.NavPane.Controls.Add(Me.PageMercado)
        Me.NavPane.Controls.Add(Me.PageSegmento)
        Me.NavPane.Dock = System.Windows.Forms.DockStyle.Fill
        Me.NavPane.Location = New System.Drawing.Point(0, 0)
        Me.NavPane.Name = "NavPane"
        Me.NavPane.PageProperties.ShowCollapseButton = False
        Me.NavPane.PageProperties.ShowExpandButton = False
        Me.NavPane.Pages.AddRange(New DevExpress.XtraBars.Navigation.NavigationPageBase() {Me.PageMercado, Me.PageSegmento, Me.PageSubsegmento, Me.PageMarca, Me.PageTodo})
        Me.NavPane.RegularSize = New System.Drawing.Size(432, 450)
        Me.NavPane.SelectedPage = Me.PageTodo
        Me.NavPane.Size = New System.Drawing.Size(432, 450)
        Me.NavPane.TabIndex = 6
        Me.NavPane.TransitionType = DevExpress.Utils.Animation.Transitions.Dissolve
        '
        'PageSubsegmento
        '
        Me.PageSubsegmento.Caption = " SubSegmento"
        Me.PageSubsegmento.Name = "PageSubsegmento"
        Me.PageSubsegmento.Properties.ShowCollapseButton = DevExpress.Utils.DefaultBoolean.[False]
        Me.PageSubsegmento.Properties.ShowExpandButton = DevExpress.Utils.DefaultBoolean.[False]
        Me.PageSubsegmento.Size = New System.Drawing.Size(295, 404)
        '
        'PageMarca
        '
        Me.PageMarca.Caption = " Marca"
        Me.PageMarca.Name = "PageMarca"
        Me.PageMarca.Properties.ShowCollapseButton = DevExpress.Utils.DefaultBoolean.[False]
        Me.PageMarca.Properties.ShowExpandButton = DevExpress.Utils.DefaultBoolean.[False]
        Me.PageMarca.Size = New System.Drawing.Size(295, 404)
        '
        'PageTodo
        '
        Me.PageTodo.Caption = " Seleccionar Todo"
        Me.PageTodo.Name = "PageTodo"
        Me.PageTodo.Size = New System.Drawing.Size(295, 404)
        '
        'PageMercado
        '
        Me.PageMercado.Caption = " Mercado"
        Me.PageMercado.Name = "PageMercado"
        Me.PageMercado.Properties.ShowCollapseButton = DevExpress.Utils.DefaultBoolean.[False]
        Me.PageMercado.Properties.ShowExpandButton = DevExpress.Utils.DefaultBoolean.[False]
        Me.PageMercado.Size = New System.Drawing.Size(295, 404)
        '
        'PageSegmento
        '
        Me.PageSegmento.Caption = " Segmento"
        Me.PageSegmento.Name = "PageSegmento"
        Me.PageSegmento.Properties.ShowCollapseButton = DevExpress.Utils.DefaultBoolean.[False]
        Me.PageSegmento.Properties.ShowExpandButton = DevExpress.Utils.DefaultBoolean.[False]
        Me.PageSegmento.Size = New System.Drawing.Size(295, 404)
        '
        'UC_SelectorDatosMapa
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.NavPane)
        Me.Name = "UC_SelectorDatosMapa"
        Me.Size = New System.Drawing.Size(432, 450)
        CType(Me.NavPane, System.ComponentModel.ISupportInitialize).EndInit()
        Me.NavPane.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents NavPane As DevExpress.XtraBars.Navigation.NavigationPane
    Friend WithEvents PageMercado As DevExpress.XtraBars.Navigation.NavigationPage
    Friend WithEvents PageSegmento As DevExpress.XtraBars.Navigation.NavigationPage
    Friend WithEvents PageSubsegmento As DevExpress.XtraBars.Navigation.NavigationPage
    Friend WithEvents PageMarca As DevExpress.XtraBars.Navigation.NavigationPage
    Friend WithEvents PageTodo As DevExpress.XtraBars.Navigation.NavigationPage
End Class
