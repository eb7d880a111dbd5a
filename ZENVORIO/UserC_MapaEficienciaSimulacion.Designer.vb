<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class UserC_MapaEficienciaSimulacion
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(UserC_MapaEficienciaSimulacion))
        Me.Image24 = New System.Windows.Forms.ImageList(Me.components)
        Me.MapCtrl = New DevExpress.XtraMap.MapControl()
        Me.ImageCollection1 = New DevExpress.Utils.ImageCollection(Me.components)
        CType(Me.MapCtrl, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ImageCollection1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Image24
        '
        Me.Image24.ImageStream = CType(resources.GetObject("Image24.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.Image24.TransparentColor = System.Drawing.Color.Transparent
        Me.Image24.Images.SetKeyName(0, "excel _2.png")
        Me.Image24.Images.SetKeyName(1, "blue-folder-horizontal-open.png")
        Me.Image24.Images.SetKeyName(2, "disk-black.png")
        Me.Image24.Images.SetKeyName(3, "printer.png")
        Me.Image24.Images.SetKeyName(4, "System-Internet-Search.png")
        Me.Image24.Images.SetKeyName(5, "push-pin_yellow_24.png")
        Me.Image24.Images.SetKeyName(6, "Windows-View-Detail.png")
        Me.Image24.Images.SetKeyName(7, "Misc-Map-2.png")
        Me.Image24.Images.SetKeyName(8, "PushPins.png")
        Me.Image24.Images.SetKeyName(9, "new.ico")
        Me.Image24.Images.SetKeyName(10, "PushPins2.png")
        '
        'MapCtrl
        '
        Me.MapCtrl.Dock = System.Windows.Forms.DockStyle.Fill
        Me.MapCtrl.Location = New System.Drawing.Point(0, 0)
        Me.MapCtrl.Name = "MapCtrl"
        Me.MapCtrl.NavigationPanelOptions.Visible = False
        Me.MapCtrl.Size = New System.Drawing.Size(925, 652)
        Me.MapCtrl.TabIndex = 135
        '
        'ImageCollection1
        '
        Me.ImageCollection1.ImageStream = CType(resources.GetObject("ImageCollection1.ImageStream"), DevExpress.Utils.ImageCollectionStreamer)
        Me.ImageCollection1.Images.SetKeyName(0, "LOGO_NoEficientes.png")
        Me.ImageCollection1.Images.SetKeyName(1, "LOGO_Eficientes.png")
        Me.ImageCollection1.Images.SetKeyName(2, "LOGO_PosiblePV.png")
        '
        'UserC_MapaEficienciaSimulacion
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.MapCtrl)
        Me.Name = "UserC_MapaEficienciaSimulacion"
        Me.Size = New System.Drawing.Size(925, 652)
        CType(Me.MapCtrl, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ImageCollection1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents Image24 As ImageList
    Public WithEvents MapCtrl As DevExpress.XtraMap.MapControl
    Friend WithEvents ImageCollection1 As DevExpress.Utils.ImageCollection
End Class
