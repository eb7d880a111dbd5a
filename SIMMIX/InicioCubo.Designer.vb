Imports Nevron.UI
Imports Nevron.UI.WinForm.Controls

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class InicioCubo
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
        Me.Producto = New Nevron.UI.WinForm.Controls.NExpander
        Me.BtnSegmento = New Nevron.UI.WinForm.Controls.NRadioButton
        Me.BtnMercado = New Nevron.UI.WinForm.Controls.NRadioButton
        Me.Dimensiones = New Nevron.UI.WinForm.Controls.NExplorerBar
        Me.Geografia = New Nevron.UI.WinForm.Controls.NExpander
        Me.BtnCp = New Nevron.UI.WinForm.Controls.NRadioButton
        Me.BtnMunicipio = New Nevron.UI.WinForm.Controls.NRadioButton
        Me.BtnProvincia = New Nevron.UI.WinForm.Controls.NRadioButton
        Me.Medidas = New Nevron.UI.WinForm.Controls.NExplorerBar
        Me.NevPanel = New Nevron.UI.WinForm.Controls.NUIPanel
        CType(Me.Producto, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Producto.SuspendLayout()
        CType(Me.Dimensiones, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Dimensiones.SuspendLayout()
        CType(Me.Geografia, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Geografia.SuspendLayout()
        CType(Me.Medidas, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.NevPanel.SuspendLayout()
        Me.SuspendLayout()
        '
        'Producto
        '
        Me.Producto.AllowDrop = True
        Me.Producto.AnimationInfo.Fade = True
        Me.Producto.AnimationInfo.Hide = False
        Me.Producto.AnimationInfo.Scroll = False
        Me.Producto.AnimationInfo.Slide = True
        Me.Producto.AnimationInfo.Steps = 20
        Me.Producto.BackColor = System.Drawing.Color.FromArgb(CType(CType(252, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(253, Byte), Integer))
        Me.Producto.Controls.Add(Me.BtnSegmento)
        Me.Producto.Controls.Add(Me.BtnMercado)
        Me.Producto.DrawBorder = True
        Me.Producto.EnableSkinning = False
        Me.Producto.FocusRect = False
        Me.Producto.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Producto.HeaderFont = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Producto.HeaderImageSize = New System.Drawing.Size(32, 32)
        Me.Producto.Location = New System.Drawing.Point(8, 121)
        Me.Producto.Name = "Producto"
        Me.Producto.Palette.BlendStyle = Nevron.UI.BlendStyle.Gel
        Me.Producto.Palette.Scheme = Nevron.UI.WinForm.Controls.ColorScheme.VistaGlass
        Me.Producto.Size = New System.Drawing.Size(142, 85)
        Me.Producto.TabIndex = 3
        Me.Producto.Text = "Producto"
        '
        'BtnSegmento
        '
        Me.BtnSegmento.Appearance = System.Windows.Forms.Appearance.Button
        Me.BtnSegmento.ButtonProperties.BorderOffset = 2
        Me.BtnSegmento.ButtonProperties.ShowFocusRect = False
        Me.BtnSegmento.ButtonProperties.TooltipInfo.ContentText = "Particulares + Empresas"
        Me.BtnSegmento.Cursor = System.Windows.Forms.Cursors.Hand
        Me.BtnSegmento.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BtnSegmento.Location = New System.Drawing.Point(5, 54)
        Me.BtnSegmento.Name = "BtnSegmento"
        Me.BtnSegmento.Palette.BlendStyle = Nevron.UI.BlendStyle.Gel
        Me.BtnSegmento.Palette.Scheme = Nevron.UI.WinForm.Controls.ColorScheme.VistaGlass
        Me.BtnSegmento.Size = New System.Drawing.Size(106, 20)
        Me.BtnSegmento.TabIndex = 1
        Me.BtnSegmento.Text = "Segmento"
        Me.BtnSegmento.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'BtnMercado
        '
        Me.BtnMercado.AllowDrop = True
        Me.BtnMercado.Appearance = System.Windows.Forms.Appearance.Button
        Me.BtnMercado.ButtonProperties.BorderOffset = 2
        Me.BtnMercado.ButtonProperties.ShowFocusRect = False
        Me.BtnMercado.ButtonProperties.TooltipInfo.ContentText = "Todos los canales"
        Me.BtnMercado.Checked = True
        Me.BtnMercado.Cursor = System.Windows.Forms.Cursors.Hand
        Me.BtnMercado.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BtnMercado.Location = New System.Drawing.Point(5, 30)
        Me.BtnMercado.Name = "BtnMercado"
        Me.BtnMercado.Palette.BlendStyle = Nevron.UI.BlendStyle.Gel
        Me.BtnMercado.Palette.Scheme = Nevron.UI.WinForm.Controls.ColorScheme.VistaGlass
        Me.BtnMercado.Size = New System.Drawing.Size(106, 20)
        Me.BtnMercado.TabIndex = 0
        Me.BtnMercado.TabStop = True
        Me.BtnMercado.Text = "Mercado"
        Me.BtnMercado.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.BtnMercado.UseVisualStyleBackColor = False
        '
        'Dimensiones
        '
        Me.Dimensiones.BackColor = System.Drawing.Color.Red
        Me.Dimensiones.Controls.Add(Me.Geografia)
        Me.Dimensiones.Controls.Add(Me.Producto)
        Me.Dimensiones.EnableSkinning = False
        Me.Dimensiones.ForeColor = System.Drawing.Color.Red
        Me.Dimensiones.Location = New System.Drawing.Point(3, 3)
        Me.Dimensiones.Name = "Dimensiones"
        Me.Dimensiones.Palette.BlendStyle = Nevron.UI.BlendStyle.Gel
        Me.Dimensiones.Palette.Scheme = Nevron.UI.WinForm.Controls.ColorScheme.VistaGlass
        Me.Dimensiones.Size = New System.Drawing.Size(158, 321)
        Me.Dimensiones.TabIndex = 6
        Me.Dimensiones.Text = "NExplorerBar1"
        '
        'Geografia
        '
        Me.Geografia.AllowDrop = True
        Me.Geografia.AnimationInfo.Fade = True
        Me.Geografia.AnimationInfo.Hide = False
        Me.Geografia.AnimationInfo.Scroll = False
        Me.Geografia.AnimationInfo.Slide = True
        Me.Geografia.AnimationInfo.Steps = 20
        Me.Geografia.BackColor = System.Drawing.Color.FromArgb(CType(CType(252, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(253, Byte), Integer))
        Me.Geografia.Controls.Add(Me.BtnCp)
        Me.Geografia.Controls.Add(Me.BtnMunicipio)
        Me.Geografia.Controls.Add(Me.BtnProvincia)
        Me.Geografia.DrawBorder = True
        Me.Geografia.EnableSkinning = False
        Me.Geografia.FocusRect = False
        Me.Geografia.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Geografia.HeaderFont = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Geografia.HeaderImageSize = New System.Drawing.Size(32, 32)
        Me.Geografia.Location = New System.Drawing.Point(8, 8)
        Me.Geografia.Name = "Geografia"
        Me.Geografia.Palette.BlendStyle = Nevron.UI.BlendStyle.Gel
        Me.Geografia.Palette.Scheme = Nevron.UI.WinForm.Controls.ColorScheme.VistaGlass
        Me.Geografia.Size = New System.Drawing.Size(142, 105)
        Me.Geografia.TabIndex = 4
        Me.Geografia.Text = "Geografia"
        '
        'BtnCp
        '
        Me.BtnCp.Appearance = System.Windows.Forms.Appearance.Button
        Me.BtnCp.ButtonProperties.BorderOffset = 2
        Me.BtnCp.ButtonProperties.ShowFocusRect = False
        Me.BtnCp.Cursor = System.Windows.Forms.Cursors.Hand
        Me.BtnCp.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BtnCp.Location = New System.Drawing.Point(5, 78)
        Me.BtnCp.Name = "BtnCp"
        Me.BtnCp.Palette.BlendStyle = Nevron.UI.BlendStyle.Gel
        Me.BtnCp.Palette.Scheme = Nevron.UI.WinForm.Controls.ColorScheme.VistaGlass
        Me.BtnCp.Size = New System.Drawing.Size(106, 20)
        Me.BtnCp.TabIndex = 2
        Me.BtnCp.Text = "Cp"
        Me.BtnCp.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'BtnMunicipio
        '
        Me.BtnMunicipio.Appearance = System.Windows.Forms.Appearance.Button
        Me.BtnMunicipio.ButtonProperties.BorderOffset = 2
        Me.BtnMunicipio.ButtonProperties.ShowFocusRect = False
        Me.BtnMunicipio.ButtonProperties.TooltipInfo.ContentText = "Particulares + Empresas"
        Me.BtnMunicipio.Cursor = System.Windows.Forms.Cursors.Hand
        Me.BtnMunicipio.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BtnMunicipio.Location = New System.Drawing.Point(5, 54)
        Me.BtnMunicipio.Name = "BtnMunicipio"
        Me.BtnMunicipio.Palette.BlendStyle = Nevron.UI.BlendStyle.Gel
        Me.BtnMunicipio.Palette.Scheme = Nevron.UI.WinForm.Controls.ColorScheme.VistaGlass
        Me.BtnMunicipio.Size = New System.Drawing.Size(106, 20)
        Me.BtnMunicipio.TabIndex = 1
        Me.BtnMunicipio.Text = "Municipio"
        Me.BtnMunicipio.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'BtnProvincia
        '
        Me.BtnProvincia.Appearance = System.Windows.Forms.Appearance.Button
        Me.BtnProvincia.ButtonProperties.BorderOffset = 2
        Me.BtnProvincia.ButtonProperties.ShowFocusRect = False
        Me.BtnProvincia.ButtonProperties.TooltipInfo.ContentText = "Todos los canales"
        Me.BtnProvincia.Checked = True
        Me.BtnProvincia.Cursor = System.Windows.Forms.Cursors.Hand
        Me.BtnProvincia.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BtnProvincia.Location = New System.Drawing.Point(5, 30)
        Me.BtnProvincia.Name = "BtnProvincia"
        Me.BtnProvincia.Palette.BlendStyle = Nevron.UI.BlendStyle.Gel
        Me.BtnProvincia.Palette.Scheme = Nevron.UI.WinForm.Controls.ColorScheme.VistaGlass
        Me.BtnProvincia.Size = New System.Drawing.Size(106, 20)
        Me.BtnProvincia.TabIndex = 0
        Me.BtnProvincia.TabStop = True
        Me.BtnProvincia.Text = "Provincia"
        Me.BtnProvincia.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.BtnProvincia.UseVisualStyleBackColor = False
        '
        'Medidas
        '
        Me.Medidas.BackColor = System.Drawing.SystemColors.ActiveCaption
        Me.Medidas.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.Medidas.Location = New System.Drawing.Point(681, 3)
        Me.Medidas.Name = "Medidas"
        Me.Medidas.Palette.BlendStyle = Nevron.UI.BlendStyle.Gel
        Me.Medidas.Palette.Scheme = Nevron.UI.WinForm.Controls.ColorScheme.VistaGlass
        Me.Medidas.Size = New System.Drawing.Size(158, 321)
        Me.Medidas.TabIndex = 9
        Me.Medidas.Text = "NExplorerBar2"
        '
        'NevPanel
        '
        Me.NevPanel.Controls.Add(Me.Medidas)
        Me.NevPanel.Controls.Add(Me.Dimensiones)
        Me.NevPanel.FillInfo.FillStyle = Nevron.UI.WinForm.Controls.FillStyle.GradientLinear
        Me.NevPanel.FillInfo.Gradient2 = System.Drawing.Color.FromArgb(CType(CType(185, Byte), Integer), CType(CType(185, Byte), Integer), CType(CType(185, Byte), Integer))
        Me.NevPanel.Location = New System.Drawing.Point(0, 0)
        Me.NevPanel.Margin = New System.Windows.Forms.Padding(0)
        Me.NevPanel.Name = "NevPanel"
        Me.NevPanel.Palette.BlendStyle = Nevron.UI.BlendStyle.Gel
        Me.NevPanel.Palette.Scheme = Nevron.UI.WinForm.Controls.ColorScheme.VistaGlass
        Me.NevPanel.Size = New System.Drawing.Size(844, 332)
        Me.NevPanel.TabIndex = 10
        Me.NevPanel.Text = "NuiPanel1"
        '
        'InicioCubo
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.NevPanel)
        Me.Name = "InicioCubo"
        Me.Size = New System.Drawing.Size(848, 334)
        CType(Me.Producto, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Producto.ResumeLayout(False)
        CType(Me.Dimensiones, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Dimensiones.ResumeLayout(False)
        CType(Me.Geografia, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Geografia.ResumeLayout(False)
        CType(Me.Medidas, System.ComponentModel.ISupportInitialize).EndInit()
        Me.NevPanel.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Producto As Nevron.UI.WinForm.Controls.NExpander
    Friend WithEvents BtnSegmento As Nevron.UI.WinForm.Controls.NRadioButton
    Friend WithEvents BtnMercado As Nevron.UI.WinForm.Controls.NRadioButton
    Friend WithEvents Dimensiones As Nevron.UI.WinForm.Controls.NExplorerBar
    Friend WithEvents Geografia As Nevron.UI.WinForm.Controls.NExpander
    Friend WithEvents BtnCp As Nevron.UI.WinForm.Controls.NRadioButton
    Friend WithEvents BtnMunicipio As Nevron.UI.WinForm.Controls.NRadioButton
    Friend WithEvents BtnProvincia As Nevron.UI.WinForm.Controls.NRadioButton
    Friend WithEvents NevPanel As Nevron.UI.WinForm.Controls.NUIPanel
    Friend WithEvents Medidas As Nevron.UI.WinForm.Controls.NExplorerBar

End Class
