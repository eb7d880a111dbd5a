<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmTramosComp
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
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmTramosComp))
        Me.BarManager1 = New DevExpress.XtraBars.BarManager(Me.components)
        Me.Bar2 = New DevExpress.XtraBars.Bar
        Me.BtnBlanco = New DevExpress.XtraBars.BarButtonItem
        Me.BtAgregar = New DevExpress.XtraBars.BarButtonItem
        Me.BtBorrar = New DevExpress.XtraBars.BarButtonItem
        Me.BtSalir = New DevExpress.XtraBars.BarButtonItem
        Me.barDockControlTop = New DevExpress.XtraBars.BarDockControl
        Me.barDockControlBottom = New DevExpress.XtraBars.BarDockControl
        Me.barDockControlLeft = New DevExpress.XtraBars.BarDockControl
        Me.barDockControlRight = New DevExpress.XtraBars.BarDockControl
        Me.Image48 = New System.Windows.Forms.ImageList(Me.components)
        Me.Btn1 = New DevExpress.XtraEditors.SimpleButton
        Me.Btn2 = New DevExpress.XtraEditors.SimpleButton
        Me.Btn3 = New DevExpress.XtraEditors.SimpleButton
        Me.Btn4 = New DevExpress.XtraEditors.SimpleButton
        Me.Btn5 = New DevExpress.XtraEditors.SimpleButton
        Me.Btn6 = New DevExpress.XtraEditors.SimpleButton
        Me.Btn7 = New DevExpress.XtraEditors.SimpleButton
        Me.Btn8 = New DevExpress.XtraEditors.SimpleButton
        Me.Btn9 = New DevExpress.XtraEditors.SimpleButton
        Me.grpTramos = New DevExpress.XtraEditors.GroupControl
        Me.txtHasta = New DevExpress.XtraEditors.TextEdit
        Me.txtDesde = New DevExpress.XtraEditors.TextEdit
        Me.lblHasta = New DevExpress.XtraEditors.LabelControl
        Me.lblDesde = New DevExpress.XtraEditors.LabelControl
        Me.grdTramos = New DevExpress.XtraGrid.GridControl
        Me.gvTramos = New DevExpress.XtraGrid.Views.Grid.GridView
        Me.Btn10 = New DevExpress.XtraEditors.SimpleButton
        Me.Btn11 = New DevExpress.XtraEditors.SimpleButton
        Me.btn12 = New DevExpress.XtraEditors.SimpleButton
        CType(Me.BarManager1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grpTramos, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpTramos.SuspendLayout()
        CType(Me.txtHasta.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtDesde.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grdTramos, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gvTramos, System.ComponentModel.ISupportInitialize).BeginInit()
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
        Me.BarManager1.Images = Me.Image48
        Me.BarManager1.Items.AddRange(New DevExpress.XtraBars.BarItem() {Me.BtAgregar, Me.BtBorrar, Me.BtSalir, Me.BtnBlanco})
        Me.BarManager1.MainMenu = Me.Bar2
        Me.BarManager1.MaxItemId = 4
        '
        'Bar2
        '
        Me.Bar2.BarName = "Main menu"
        Me.Bar2.DockCol = 0
        Me.Bar2.DockRow = 0
        Me.Bar2.DockStyle = DevExpress.XtraBars.BarDockStyle.Top
        Me.Bar2.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.BtnBlanco), New DevExpress.XtraBars.LinkPersistInfo(Me.BtAgregar), New DevExpress.XtraBars.LinkPersistInfo(Me.BtBorrar), New DevExpress.XtraBars.LinkPersistInfo(Me.BtSalir)})
        Me.Bar2.OptionsBar.AllowQuickCustomization = False
        Me.Bar2.OptionsBar.DrawDragBorder = False
        Me.Bar2.OptionsBar.MultiLine = True
        Me.Bar2.OptionsBar.UseWholeRow = True
        Me.Bar2.Text = "Main menu"
        '
        'BtnBlanco
        '
        Me.BtnBlanco.Caption = "                                      "
        Me.BtnBlanco.Id = 3
        Me.BtnBlanco.Name = "BtnBlanco"
        '
        'BtAgregar
        '
        Me.BtAgregar.Caption = "Add"
        Me.BtAgregar.Id = 0
        Me.BtAgregar.ImageIndex = 1
        Me.BtAgregar.Name = "BtAgregar"
        '
        'BtBorrar
        '
        Me.BtBorrar.Caption = "Delete"
        Me.BtBorrar.Id = 1
        Me.BtBorrar.ImageIndex = 2
        Me.BtBorrar.Name = "BtBorrar"
        '
        'BtSalir
        '
        Me.BtSalir.Alignment = DevExpress.XtraBars.BarItemLinkAlignment.Right
        Me.BtSalir.Caption = "Close"
        Me.BtSalir.Id = 2
        Me.BtSalir.ImageIndex = 0
        Me.BtSalir.Name = "BtSalir"
        '
        'barDockControlTop
        '
        Me.barDockControlTop.CausesValidation = False
        Me.barDockControlTop.Dock = System.Windows.Forms.DockStyle.Top
        Me.barDockControlTop.Location = New System.Drawing.Point(0, 0)
        Me.barDockControlTop.Size = New System.Drawing.Size(407, 32)
        '
        'barDockControlBottom
        '
        Me.barDockControlBottom.CausesValidation = False
        Me.barDockControlBottom.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.barDockControlBottom.Location = New System.Drawing.Point(0, 398)
        Me.barDockControlBottom.Size = New System.Drawing.Size(407, 0)
        '
        'barDockControlLeft
        '
        Me.barDockControlLeft.CausesValidation = False
        Me.barDockControlLeft.Dock = System.Windows.Forms.DockStyle.Left
        Me.barDockControlLeft.Location = New System.Drawing.Point(0, 32)
        Me.barDockControlLeft.Size = New System.Drawing.Size(0, 366)
        '
        'barDockControlRight
        '
        Me.barDockControlRight.CausesValidation = False
        Me.barDockControlRight.Dock = System.Windows.Forms.DockStyle.Right
        Me.barDockControlRight.Location = New System.Drawing.Point(407, 32)
        Me.barDockControlRight.Size = New System.Drawing.Size(0, 366)
        '
        'Image48
        '
        Me.Image48.ImageStream = CType(resources.GetObject("Image48.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.Image48.TransparentColor = System.Drawing.Color.Transparent
        Me.Image48.Images.SetKeyName(0, "Windows-Turn-Off-48x48.png")
        Me.Image48.Images.SetKeyName(1, "table-add-icon.png")
        Me.Image48.Images.SetKeyName(2, "table-delete-icon.png")
        Me.Image48.Images.SetKeyName(3, "table-edit-icon.png")
        '
        'Btn1
        '
        Me.Btn1.Location = New System.Drawing.Point(12, 39)
        Me.Btn1.Name = "Btn1"
        Me.Btn1.Size = New System.Drawing.Size(109, 23)
        Me.Btn1.TabIndex = 4
        Me.Btn1.Text = "SimpleButton1"
        '
        'Btn2
        '
        Me.Btn2.Location = New System.Drawing.Point(12, 66)
        Me.Btn2.Name = "Btn2"
        Me.Btn2.Size = New System.Drawing.Size(109, 23)
        Me.Btn2.TabIndex = 5
        Me.Btn2.Text = "SimpleButton2"
        '
        'Btn3
        '
        Me.Btn3.Location = New System.Drawing.Point(12, 93)
        Me.Btn3.Name = "Btn3"
        Me.Btn3.Size = New System.Drawing.Size(109, 23)
        Me.Btn3.TabIndex = 6
        Me.Btn3.Text = "SimpleButton3"
        '
        'Btn4
        '
        Me.Btn4.Location = New System.Drawing.Point(12, 195)
        Me.Btn4.Name = "Btn4"
        Me.Btn4.Size = New System.Drawing.Size(109, 23)
        Me.Btn4.TabIndex = 7
        Me.Btn4.Text = "SimpleButton4"
        '
        'Btn5
        '
        Me.Btn5.Location = New System.Drawing.Point(12, 222)
        Me.Btn5.Name = "Btn5"
        Me.Btn5.Size = New System.Drawing.Size(109, 23)
        Me.Btn5.TabIndex = 8
        Me.Btn5.Text = "SimpleButton5"
        '
        'Btn6
        '
        Me.Btn6.Location = New System.Drawing.Point(12, 249)
        Me.Btn6.Name = "Btn6"
        Me.Btn6.Size = New System.Drawing.Size(109, 23)
        Me.Btn6.TabIndex = 9
        Me.Btn6.Text = "SimpleButton6"
        '
        'Btn7
        '
        Me.Btn7.Location = New System.Drawing.Point(12, 276)
        Me.Btn7.Name = "Btn7"
        Me.Btn7.Size = New System.Drawing.Size(109, 23)
        Me.Btn7.TabIndex = 10
        Me.Btn7.Text = "SimpleButton7"
        '
        'Btn8
        '
        Me.Btn8.Location = New System.Drawing.Point(12, 303)
        Me.Btn8.Name = "Btn8"
        Me.Btn8.Size = New System.Drawing.Size(109, 23)
        Me.Btn8.TabIndex = 11
        Me.Btn8.Text = "SimpleButton8"
        '
        'Btn9
        '
        Me.Btn9.Location = New System.Drawing.Point(12, 330)
        Me.Btn9.Name = "Btn9"
        Me.Btn9.Size = New System.Drawing.Size(109, 23)
        Me.Btn9.TabIndex = 12
        Me.Btn9.Text = "SimpleButton9"
        '
        'grpTramos
        '
        Me.grpTramos.Controls.Add(Me.txtHasta)
        Me.grpTramos.Controls.Add(Me.txtDesde)
        Me.grpTramos.Controls.Add(Me.lblHasta)
        Me.grpTramos.Controls.Add(Me.lblDesde)
        Me.grpTramos.Controls.Add(Me.grdTramos)
        Me.grpTramos.Location = New System.Drawing.Point(135, 39)
        Me.grpTramos.Name = "grpTramos"
        Me.grpTramos.Size = New System.Drawing.Size(262, 315)
        Me.grpTramos.TabIndex = 13
        Me.grpTramos.Text = "GroupControl1"
        Me.grpTramos.Visible = False
        '
        'txtHasta
        '
        Me.txtHasta.Location = New System.Drawing.Point(167, 31)
        Me.txtHasta.MenuManager = Me.BarManager1
        Me.txtHasta.Name = "txtHasta"
        Me.txtHasta.Properties.Appearance.BackColor = System.Drawing.Color.Cornsilk
        Me.txtHasta.Properties.Appearance.Options.UseBackColor = True
        Me.txtHasta.Size = New System.Drawing.Size(65, 20)
        Me.txtHasta.TabIndex = 4
        '
        'txtDesde
        '
        Me.txtDesde.Location = New System.Drawing.Point(47, 31)
        Me.txtDesde.MenuManager = Me.BarManager1
        Me.txtDesde.Name = "txtDesde"
        Me.txtDesde.Properties.Appearance.BackColor = System.Drawing.Color.Cornsilk
        Me.txtDesde.Properties.Appearance.Options.UseBackColor = True
        Me.txtDesde.Size = New System.Drawing.Size(65, 20)
        Me.txtDesde.TabIndex = 3
        '
        'lblHasta
        '
        Me.lblHasta.Location = New System.Drawing.Point(127, 35)
        Me.lblHasta.Name = "lblHasta"
        Me.lblHasta.Size = New System.Drawing.Size(32, 13)
        Me.lblHasta.TabIndex = 2
        Me.lblHasta.Text = "Hasta:"
        '
        'lblDesde
        '
        Me.lblDesde.Location = New System.Drawing.Point(7, 35)
        Me.lblDesde.Name = "lblDesde"
        Me.lblDesde.Size = New System.Drawing.Size(34, 13)
        Me.lblDesde.TabIndex = 1
        Me.lblDesde.Text = "Desde:"
        '
        'grdTramos
        '
        Me.grdTramos.Location = New System.Drawing.Point(6, 62)
        Me.grdTramos.MainView = Me.gvTramos
        Me.grdTramos.MenuManager = Me.BarManager1
        Me.grdTramos.Name = "grdTramos"
        Me.grdTramos.Size = New System.Drawing.Size(251, 248)
        Me.grdTramos.TabIndex = 0
        Me.grdTramos.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.gvTramos})
        '
        'gvTramos
        '
        Me.gvTramos.FocusRectStyle = DevExpress.XtraGrid.Views.Grid.DrawFocusRectStyle.RowFocus
        Me.gvTramos.GridControl = Me.grdTramos
        Me.gvTramos.Name = "gvTramos"
        Me.gvTramos.OptionsBehavior.AllowAddRows = DevExpress.Utils.DefaultBoolean.[False]
        Me.gvTramos.OptionsBehavior.AllowDeleteRows = DevExpress.Utils.DefaultBoolean.[False]
        Me.gvTramos.OptionsCustomization.AllowGroup = False
        Me.gvTramos.OptionsCustomization.AllowRowSizing = True
        Me.gvTramos.OptionsSelection.MultiSelect = True
        Me.gvTramos.OptionsView.ColumnAutoWidth = False
        Me.gvTramos.OptionsView.ShowGroupPanel = False
        '
        'Btn10
        '
        Me.Btn10.Location = New System.Drawing.Point(12, 364)
        Me.Btn10.Name = "Btn10"
        Me.Btn10.Size = New System.Drawing.Size(109, 23)
        Me.Btn10.TabIndex = 18
        Me.Btn10.Text = "SimpleButton10"
        '
        'Btn11
        '
        Me.Btn11.Location = New System.Drawing.Point(12, 148)
        Me.Btn11.Name = "Btn11"
        Me.Btn11.Size = New System.Drawing.Size(109, 23)
        Me.Btn11.TabIndex = 23
        Me.Btn11.Text = "SimpleButton11"
        '
        'btn12
        '
        Me.btn12.Location = New System.Drawing.Point(12, 119)
        Me.btn12.Name = "btn12"
        Me.btn12.Size = New System.Drawing.Size(109, 23)
        Me.btn12.TabIndex = 28
        Me.btn12.Text = "SimpleButton12"
        '
        'frmTramosComp
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(407, 398)
        Me.ControlBox = False
        Me.Controls.Add(Me.btn12)
        Me.Controls.Add(Me.Btn11)
        Me.Controls.Add(Me.Btn10)
        Me.Controls.Add(Me.grpTramos)
        Me.Controls.Add(Me.Btn9)
        Me.Controls.Add(Me.Btn8)
        Me.Controls.Add(Me.Btn7)
        Me.Controls.Add(Me.Btn6)
        Me.Controls.Add(Me.Btn5)
        Me.Controls.Add(Me.Btn4)
        Me.Controls.Add(Me.Btn3)
        Me.Controls.Add(Me.Btn2)
        Me.Controls.Add(Me.Btn1)
        Me.Controls.Add(Me.barDockControlLeft)
        Me.Controls.Add(Me.barDockControlRight)
        Me.Controls.Add(Me.barDockControlBottom)
        Me.Controls.Add(Me.barDockControlTop)
        Me.MaximumSize = New System.Drawing.Size(423, 500)
        Me.MinimumSize = New System.Drawing.Size(423, 400)
        Me.Name = "frmTramosComp"
        Me.ShowIcon = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Edición de tramos por usuario"
        CType(Me.BarManager1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grpTramos, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpTramos.ResumeLayout(False)
        Me.grpTramos.PerformLayout()
        CType(Me.txtHasta.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtDesde.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grdTramos, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gvTramos, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents BarManager1 As DevExpress.XtraBars.BarManager
    Friend WithEvents Bar2 As DevExpress.XtraBars.Bar
    Friend WithEvents barDockControlTop As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlBottom As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlLeft As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlRight As DevExpress.XtraBars.BarDockControl
    Friend WithEvents BtAgregar As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BtBorrar As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BtSalir As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents grpTramos As DevExpress.XtraEditors.GroupControl
    Friend WithEvents Btn9 As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents Btn8 As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents Btn7 As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents Btn6 As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents Btn5 As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents Btn4 As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents Btn3 As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents Btn2 As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents Btn1 As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents grdTramos As DevExpress.XtraGrid.GridControl
    Friend WithEvents gvTramos As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents txtHasta As DevExpress.XtraEditors.TextEdit
    Friend WithEvents txtDesde As DevExpress.XtraEditors.TextEdit
    Friend WithEvents lblHasta As DevExpress.XtraEditors.LabelControl
    Friend WithEvents lblDesde As DevExpress.XtraEditors.LabelControl
    Friend WithEvents Image48 As System.Windows.Forms.ImageList
    Friend WithEvents Btn10 As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents BtnBlanco As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents Btn11 As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents btn12 As DevExpress.XtraEditors.SimpleButton
End Class
