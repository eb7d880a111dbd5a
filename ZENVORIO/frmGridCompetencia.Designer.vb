<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmGridCompetencia
    Inherits DevExpress.XtraEditors.XtraForm

    'Form reemplaza a Dispose para limpiar la lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Requerido por el Diseñador de Windows Forms
    Private components As System.ComponentModel.IContainer

    'NOTA: el Diseñador de Windows Forms necesita el siguiente procedimiento
    'Se puede modificar usando el Diseñador de Windows Forms.  
    'No lo modifique con el editor de código.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmGridCompetencia))
        Me.BarManager1 = New DevExpress.XtraBars.BarManager(Me.components)
        Me.Bar2 = New DevExpress.XtraBars.Bar()
        Me.btnImprimir = New DevExpress.XtraBars.BarButtonItem()
        Me.barDockControlTop = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlBottom = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlLeft = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlRight = New DevExpress.XtraBars.BarDockControl()
        Me.BarCheckItem1 = New DevExpress.XtraBars.BarCheckItem()
        Me.barbtnImprimir = New DevExpress.XtraBars.BarButtonItem()
        Me.XtraTabControl1 = New DevExpress.XtraTab.XtraTabControl()
        Me.XtraTabPage1 = New DevExpress.XtraTab.XtraTabPage()
        Me.pnlDatos = New DevExpress.XtraEditors.PanelControl()
        Me.GridControl1 = New DevExpress.XtraGrid.GridControl()
        Me.GridView1 = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.pnlSeleccion = New DevExpress.XtraEditors.PanelControl()
        Me.btnCalcular = New DevExpress.XtraEditors.SimpleButton()
        Me.grpMunicipios = New DevExpress.XtraEditors.GroupControl()
        Me.lstMunicipios = New DevExpress.XtraEditors.ListBoxControl()
        Me.grpProvincias = New DevExpress.XtraEditors.GroupControl()
        Me.lstProvincias = New DevExpress.XtraEditors.ListBoxControl()
        Me.XtraTabPage2 = New DevExpress.XtraTab.XtraTabPage()
        Me.GridControl2 = New DevExpress.XtraGrid.GridControl()
        Me.GridView2 = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.XtraTabPage3 = New DevExpress.XtraTab.XtraTabPage()
        CType(Me.BarManager1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.XtraTabControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.XtraTabControl1.SuspendLayout()
        Me.XtraTabPage1.SuspendLayout()
        CType(Me.pnlDatos, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlDatos.SuspendLayout()
        CType(Me.GridControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GridView1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pnlSeleccion, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlSeleccion.SuspendLayout()
        CType(Me.grpMunicipios, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpMunicipios.SuspendLayout()
        CType(Me.lstMunicipios, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grpProvincias, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpProvincias.SuspendLayout()
        CType(Me.lstProvincias, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.XtraTabPage2.SuspendLayout()
        CType(Me.GridControl2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GridView2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'BarManager1
        '
        Me.BarManager1.Bars.AddRange(New DevExpress.XtraBars.Bar() {Me.Bar2})
        Me.BarManager1.DockControls.Add(Me.barDockControlTop)
        Me.BarManager1.DockControls.Add(Me.barDockControlBottom)
        Me.BarManager1.DockControls.Add(Me.barDockControlLeft)
        Me.BarManager1.DockControls.Add(Me.barDockControlRight)
        Me.BarManager1.Form = Me
        Me.BarManager1.Items.AddRange(New DevExpress.XtraBars.BarItem() {Me.BarCheckItem1, Me.barbtnImprimir, Me.btnImprimir})
        Me.BarManager1.MainMenu = Me.Bar2
        Me.BarManager1.MaxItemId = 3
        '
        'Bar2
        '
        Me.Bar2.BarName = "Menú principal"
        Me.Bar2.DockCol = 0
        Me.Bar2.DockRow = 0
        Me.Bar2.DockStyle = DevExpress.XtraBars.BarDockStyle.Top
        Me.Bar2.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.btnImprimir)})
        Me.Bar2.OptionsBar.AllowQuickCustomization = False
        Me.Bar2.OptionsBar.MultiLine = True
        Me.Bar2.OptionsBar.UseWholeRow = True
        Me.Bar2.Text = "Menú principal"
        '
        'btnImprimir
        '
        Me.btnImprimir.Alignment = DevExpress.XtraBars.BarItemLinkAlignment.Right
        Me.btnImprimir.Caption = "BarButtonItem1"
        Me.btnImprimir.Glyph = CType(resources.GetObject("btnImprimir.Glyph"), System.Drawing.Image)
        Me.btnImprimir.Id = 2
        Me.btnImprimir.Name = "btnImprimir"
        '
        'barDockControlTop
        '
        Me.barDockControlTop.CausesValidation = False
        Me.barDockControlTop.Dock = System.Windows.Forms.DockStyle.Top
        Me.barDockControlTop.Location = New System.Drawing.Point(0, 0)
        Me.barDockControlTop.Size = New System.Drawing.Size(970, 40)
        '
        'barDockControlBottom
        '
        Me.barDockControlBottom.CausesValidation = False
        Me.barDockControlBottom.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.barDockControlBottom.Location = New System.Drawing.Point(0, 568)
        Me.barDockControlBottom.Size = New System.Drawing.Size(970, 0)
        '
        'barDockControlLeft
        '
        Me.barDockControlLeft.CausesValidation = False
        Me.barDockControlLeft.Dock = System.Windows.Forms.DockStyle.Left
        Me.barDockControlLeft.Location = New System.Drawing.Point(0, 40)
        Me.barDockControlLeft.Size = New System.Drawing.Size(0, 528)
        '
        'barDockControlRight
        '
        Me.barDockControlRight.CausesValidation = False
        Me.barDockControlRight.Dock = System.Windows.Forms.DockStyle.Right
        Me.barDockControlRight.Location = New System.Drawing.Point(970, 40)
        Me.barDockControlRight.Size = New System.Drawing.Size(0, 528)
        '
        'BarCheckItem1
        '
        Me.BarCheckItem1.Caption = "j"
        Me.BarCheckItem1.Id = 0
        Me.BarCheckItem1.Name = "BarCheckItem1"
        '
        'barbtnImprimir
        '
        Me.barbtnImprimir.Caption = "Imprimir"
        Me.barbtnImprimir.Glyph = My.Resources.Resources.printer
        Me.barbtnImprimir.Id = 1
        Me.barbtnImprimir.LargeGlyph = My.Resources.Resources.printer
        Me.barbtnImprimir.Name = "barbtnImprimir"
        '
        'XtraTabControl1
        '
        Me.XtraTabControl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.XtraTabControl1.Location = New System.Drawing.Point(0, 40)
        Me.XtraTabControl1.Name = "XtraTabControl1"
        Me.XtraTabControl1.SelectedTabPage = Me.XtraTabPage1
        Me.XtraTabControl1.Size = New System.Drawing.Size(970, 528)
        Me.XtraTabControl1.TabIndex = 10
        Me.XtraTabControl1.TabPages.AddRange(New DevExpress.XtraTab.XtraTabPage() {Me.XtraTabPage1, Me.XtraTabPage2, Me.XtraTabPage3})
        '
        'XtraTabPage1
        '
        Me.XtraTabPage1.Controls.Add(Me.pnlDatos)
        Me.XtraTabPage1.Controls.Add(Me.pnlSeleccion)
        Me.XtraTabPage1.Name = "XtraTabPage1"
        Me.XtraTabPage1.Size = New System.Drawing.Size(968, 503)
        Me.XtraTabPage1.Text = "Listado"
        '
        'pnlDatos
        '
        Me.pnlDatos.Controls.Add(Me.GridControl1)
        Me.pnlDatos.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlDatos.Location = New System.Drawing.Point(189, 0)
        Me.pnlDatos.Name = "pnlDatos"
        Me.pnlDatos.Size = New System.Drawing.Size(779, 503)
        Me.pnlDatos.TabIndex = 2
        '
        'GridControl1
        '
        Me.GridControl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GridControl1.Location = New System.Drawing.Point(2, 2)
        Me.GridControl1.MainView = Me.GridView1
        Me.GridControl1.MenuManager = Me.BarManager1
        Me.GridControl1.Name = "GridControl1"
        Me.GridControl1.Size = New System.Drawing.Size(775, 499)
        Me.GridControl1.TabIndex = 0
        Me.GridControl1.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.GridView1})
        '
        'GridView1
        '
        Me.GridView1.GridControl = Me.GridControl1
        Me.GridView1.Name = "GridView1"
        Me.GridView1.OptionsBehavior.Editable = False
        '
        'pnlSeleccion
        '
        Me.pnlSeleccion.Controls.Add(Me.btnCalcular)
        Me.pnlSeleccion.Controls.Add(Me.grpMunicipios)
        Me.pnlSeleccion.Controls.Add(Me.grpProvincias)
        Me.pnlSeleccion.Dock = System.Windows.Forms.DockStyle.Left
        Me.pnlSeleccion.Location = New System.Drawing.Point(0, 0)
        Me.pnlSeleccion.Name = "pnlSeleccion"
        Me.pnlSeleccion.Size = New System.Drawing.Size(189, 503)
        Me.pnlSeleccion.TabIndex = 1
        '
        'btnCalcular
        '
        Me.btnCalcular.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCalcular.Appearance.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.btnCalcular.Appearance.Options.UseFont = True
        Me.btnCalcular.Location = New System.Drawing.Point(11, 450)
        Me.btnCalcular.Name = "btnCalcular"
        Me.btnCalcular.Size = New System.Drawing.Size(166, 34)
        Me.btnCalcular.TabIndex = 4
        Me.btnCalcular.Text = "Actualizar datos"
        '
        'grpMunicipios
        '
        Me.grpMunicipios.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grpMunicipios.Controls.Add(Me.lstMunicipios)
        Me.grpMunicipios.Location = New System.Drawing.Point(11, 194)
        Me.grpMunicipios.Name = "grpMunicipios"
        Me.grpMunicipios.Size = New System.Drawing.Size(166, 235)
        Me.grpMunicipios.TabIndex = 1
        Me.grpMunicipios.Text = "Municipios"
        '
        'lstMunicipios
        '
        Me.lstMunicipios.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lstMunicipios.Location = New System.Drawing.Point(2, 21)
        Me.lstMunicipios.Name = "lstMunicipios"
        Me.lstMunicipios.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
        Me.lstMunicipios.Size = New System.Drawing.Size(162, 212)
        Me.lstMunicipios.TabIndex = 1
        '
        'grpProvincias
        '
        Me.grpProvincias.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grpProvincias.Controls.Add(Me.lstProvincias)
        Me.grpProvincias.Location = New System.Drawing.Point(11, 14)
        Me.grpProvincias.Name = "grpProvincias"
        Me.grpProvincias.Size = New System.Drawing.Size(166, 172)
        Me.grpProvincias.TabIndex = 0
        Me.grpProvincias.Text = "Provincias"
        '
        'lstProvincias
        '
        Me.lstProvincias.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lstProvincias.Location = New System.Drawing.Point(2, 21)
        Me.lstProvincias.Name = "lstProvincias"
        Me.lstProvincias.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
        Me.lstProvincias.Size = New System.Drawing.Size(162, 149)
        Me.lstProvincias.TabIndex = 1
        '
        'XtraTabPage2
        '
        Me.XtraTabPage2.Controls.Add(Me.GridControl2)
        Me.XtraTabPage2.Name = "XtraTabPage2"
        Me.XtraTabPage2.Size = New System.Drawing.Size(968, 503)
        Me.XtraTabPage2.Text = "Resumen"
        '
        'GridControl2
        '
        Me.GridControl2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GridControl2.Location = New System.Drawing.Point(0, 0)
        Me.GridControl2.MainView = Me.GridView2
        Me.GridControl2.MenuManager = Me.BarManager1
        Me.GridControl2.Name = "GridControl2"
        Me.GridControl2.Size = New System.Drawing.Size(968, 503)
        Me.GridControl2.TabIndex = 1
        Me.GridControl2.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.GridView2})
        '
        'GridView2
        '
        Me.GridView2.GridControl = Me.GridControl2
        Me.GridView2.Name = "GridView2"
        Me.GridView2.OptionsBehavior.Editable = False
        '
        'XtraTabPage3
        '
        Me.XtraTabPage3.Name = "XtraTabPage3"
        Me.XtraTabPage3.Size = New System.Drawing.Size(968, 503)
        Me.XtraTabPage3.Text = "Mapa"
        '
        'frmGridCompetencia
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(970, 568)
        Me.Controls.Add(Me.XtraTabControl1)
        Me.Controls.Add(Me.barDockControlLeft)
        Me.Controls.Add(Me.barDockControlRight)
        Me.Controls.Add(Me.barDockControlBottom)
        Me.Controls.Add(Me.barDockControlTop)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.LookAndFeel.SkinName = "Office 2013"
        Me.LookAndFeel.UseDefaultLookAndFeel = False
        Me.Name = "frmGridCompetencia"
        Me.Text = "Grid de Competencia"
        CType(Me.BarManager1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.XtraTabControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.XtraTabControl1.ResumeLayout(False)
        Me.XtraTabPage1.ResumeLayout(False)
        CType(Me.pnlDatos, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlDatos.ResumeLayout(False)
        CType(Me.GridControl1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GridView1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pnlSeleccion, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlSeleccion.ResumeLayout(False)
        CType(Me.grpMunicipios, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpMunicipios.ResumeLayout(False)
        CType(Me.lstMunicipios, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grpProvincias, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpProvincias.ResumeLayout(False)
        CType(Me.lstProvincias, System.ComponentModel.ISupportInitialize).EndInit()
        Me.XtraTabPage2.ResumeLayout(False)
        CType(Me.GridControl2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GridView2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents BarManager1 As DevExpress.XtraBars.BarManager
    Friend WithEvents Bar2 As DevExpress.XtraBars.Bar
    Friend WithEvents barDockControlTop As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlBottom As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlLeft As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlRight As DevExpress.XtraBars.BarDockControl
    Friend WithEvents BarCheckItem1 As DevExpress.XtraBars.BarCheckItem
    Friend WithEvents btnImprimir As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents barbtnImprimir As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents XtraTabControl1 As DevExpress.XtraTab.XtraTabControl
    Friend WithEvents XtraTabPage1 As DevExpress.XtraTab.XtraTabPage
    Friend WithEvents XtraTabPage2 As DevExpress.XtraTab.XtraTabPage
    Friend WithEvents GridControl1 As DevExpress.XtraGrid.GridControl
    Friend WithEvents GridView1 As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents GridControl2 As DevExpress.XtraGrid.GridControl
    Friend WithEvents GridView2 As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents XtraTabPage3 As DevExpress.XtraTab.XtraTabPage
    Friend WithEvents pnlDatos As DevExpress.XtraEditors.PanelControl
    Friend WithEvents pnlSeleccion As DevExpress.XtraEditors.PanelControl
    Friend WithEvents grpMunicipios As DevExpress.XtraEditors.GroupControl
    Friend WithEvents grpProvincias As DevExpress.XtraEditors.GroupControl
    Friend WithEvents lstMunicipios As DevExpress.XtraEditors.ListBoxControl
    Friend WithEvents lstProvincias As DevExpress.XtraEditors.ListBoxControl
    Friend WithEvents btnCalcular As DevExpress.XtraEditors.SimpleButton
End Class
