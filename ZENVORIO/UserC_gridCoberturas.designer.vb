Partial Class UserC_gridCoberturas
    Inherits System.Windows.Forms.UserControl

    'NOTA: el Diseñador de Windows Forms necesita el siguiente procedimiento
    'Puede modificarse usando el Diseñador de Windows Forms.  
    'No lo modifique con el editor de código.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.grdDatosCompletos = New DevExpress.XtraGrid.GridControl()
        Me.grvDatosCompletos = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.gridControlCompleto = New DevExpress.XtraGrid.GridControl()
        Me.advControlCompleto = New DevExpress.XtraGrid.Views.BandedGrid.AdvBandedGridView()
        Me.gridMarcaCompleto = New DevExpress.XtraGrid.Views.BandedGrid.GridBand()
        Me.colMarcaCompleto = New DevExpress.XtraGrid.Views.BandedGrid.BandedGridColumn()
        Me.gridMenos5Completo = New DevExpress.XtraGrid.Views.BandedGrid.GridBand()
        Me.gridMercMenos5Completo = New DevExpress.XtraGrid.Views.BandedGrid.GridBand()
        Me.colPorcenMerc5Completo = New DevExpress.XtraGrid.Views.BandedGrid.BandedGridColumn()
        Me.colMerc5Completo = New DevExpress.XtraGrid.Views.BandedGrid.BandedGridColumn()
        Me.gridPobMenos5Completo = New DevExpress.XtraGrid.Views.BandedGrid.GridBand()
        Me.colPorcenPob5Completo = New DevExpress.XtraGrid.Views.BandedGrid.BandedGridColumn()
        Me.colPob5Completo = New DevExpress.XtraGrid.Views.BandedGrid.BandedGridColumn()
        Me.gridMenos10Completo = New DevExpress.XtraGrid.Views.BandedGrid.GridBand()
        Me.gridMercMenos10Completo = New DevExpress.XtraGrid.Views.BandedGrid.GridBand()
        Me.colPorcenMerc10Completo = New DevExpress.XtraGrid.Views.BandedGrid.BandedGridColumn()
        Me.colMerc10Completo = New DevExpress.XtraGrid.Views.BandedGrid.BandedGridColumn()
        Me.gridPobMenos10Completo = New DevExpress.XtraGrid.Views.BandedGrid.GridBand()
        Me.colPorcenPob10Completo = New DevExpress.XtraGrid.Views.BandedGrid.BandedGridColumn()
        Me.colPob10Completo = New DevExpress.XtraGrid.Views.BandedGrid.BandedGridColumn()
        Me.gridMenos15Completo = New DevExpress.XtraGrid.Views.BandedGrid.GridBand()
        Me.gridMercMenos15Completo = New DevExpress.XtraGrid.Views.BandedGrid.GridBand()
        Me.colPorcenMerc15Completo = New DevExpress.XtraGrid.Views.BandedGrid.BandedGridColumn()
        Me.colMerc15Completo = New DevExpress.XtraGrid.Views.BandedGrid.BandedGridColumn()
        Me.gridPobMenos15Completo = New DevExpress.XtraGrid.Views.BandedGrid.GridBand()
        Me.colPorcenPob15Completo = New DevExpress.XtraGrid.Views.BandedGrid.BandedGridColumn()
        Me.colPob15Completo = New DevExpress.XtraGrid.Views.BandedGrid.BandedGridColumn()
        Me.gridMenos20Completo = New DevExpress.XtraGrid.Views.BandedGrid.GridBand()
        Me.gridMercMenos20Completo = New DevExpress.XtraGrid.Views.BandedGrid.GridBand()
        Me.colPorcenMerc20Completo = New DevExpress.XtraGrid.Views.BandedGrid.BandedGridColumn()
        Me.colMerc20Completo = New DevExpress.XtraGrid.Views.BandedGrid.BandedGridColumn()
        Me.gridPobMenos20Completo = New DevExpress.XtraGrid.Views.BandedGrid.GridBand()
        Me.colPorcenPob20Completo = New DevExpress.XtraGrid.Views.BandedGrid.BandedGridColumn()
        Me.colPob20Completo = New DevExpress.XtraGrid.Views.BandedGrid.BandedGridColumn()
        Me.gridMenos25Completo = New DevExpress.XtraGrid.Views.BandedGrid.GridBand()
        Me.gridMercMenos25Completo = New DevExpress.XtraGrid.Views.BandedGrid.GridBand()
        Me.colPorcenMerc25Completo = New DevExpress.XtraGrid.Views.BandedGrid.BandedGridColumn()
        Me.colMerc25Completo = New DevExpress.XtraGrid.Views.BandedGrid.BandedGridColumn()
        Me.gridPobMenos25Completo = New DevExpress.XtraGrid.Views.BandedGrid.GridBand()
        Me.colPorcenPob25Completo = New DevExpress.XtraGrid.Views.BandedGrid.BandedGridColumn()
        Me.colPob25Completo = New DevExpress.XtraGrid.Views.BandedGrid.BandedGridColumn()
        Me.gridMenos30Completo = New DevExpress.XtraGrid.Views.BandedGrid.GridBand()
        Me.gridMercMenos30Completo = New DevExpress.XtraGrid.Views.BandedGrid.GridBand()
        Me.colPorcenMerc30Completo = New DevExpress.XtraGrid.Views.BandedGrid.BandedGridColumn()
        Me.colMerc30Completo = New DevExpress.XtraGrid.Views.BandedGrid.BandedGridColumn()
        Me.gridPobMenos30Completo = New DevExpress.XtraGrid.Views.BandedGrid.GridBand()
        Me.colPorcenPob30Completo = New DevExpress.XtraGrid.Views.BandedGrid.BandedGridColumn()
        Me.colPob30Completo = New DevExpress.XtraGrid.Views.BandedGrid.BandedGridColumn()
        Me.gridMenos35Completo = New DevExpress.XtraGrid.Views.BandedGrid.GridBand()
        Me.gridMercMenos35Completo = New DevExpress.XtraGrid.Views.BandedGrid.GridBand()
        Me.colPorcenMerc35Completo = New DevExpress.XtraGrid.Views.BandedGrid.BandedGridColumn()
        Me.colMerc35Completo = New DevExpress.XtraGrid.Views.BandedGrid.BandedGridColumn()
        Me.gridPobMenos35Completo = New DevExpress.XtraGrid.Views.BandedGrid.GridBand()
        Me.colPorcenPob35Completo = New DevExpress.XtraGrid.Views.BandedGrid.BandedGridColumn()
        Me.colPob35Completo = New DevExpress.XtraGrid.Views.BandedGrid.BandedGridColumn()
        Me.gridMenos40Completo = New DevExpress.XtraGrid.Views.BandedGrid.GridBand()
        Me.gridMercMenos40Completo = New DevExpress.XtraGrid.Views.BandedGrid.GridBand()
        Me.colPorcenMerc40Completo = New DevExpress.XtraGrid.Views.BandedGrid.BandedGridColumn()
        Me.colMerc40Completo = New DevExpress.XtraGrid.Views.BandedGrid.BandedGridColumn()
        Me.gridPobMenos40Completo = New DevExpress.XtraGrid.Views.BandedGrid.GridBand()
        Me.colPorcenPob40Completo = New DevExpress.XtraGrid.Views.BandedGrid.BandedGridColumn()
        Me.colPob40Completo = New DevExpress.XtraGrid.Views.BandedGrid.BandedGridColumn()
        Me.gridMenos45Completo = New DevExpress.XtraGrid.Views.BandedGrid.GridBand()
        Me.gridMercMenos45Completo = New DevExpress.XtraGrid.Views.BandedGrid.GridBand()
        Me.colPorcenMerc45Completo = New DevExpress.XtraGrid.Views.BandedGrid.BandedGridColumn()
        Me.colMerc45Completo = New DevExpress.XtraGrid.Views.BandedGrid.BandedGridColumn()
        Me.gridPobMenos45Completo = New DevExpress.XtraGrid.Views.BandedGrid.GridBand()
        Me.colPorcenPob45Completo = New DevExpress.XtraGrid.Views.BandedGrid.BandedGridColumn()
        Me.colPob45Completo = New DevExpress.XtraGrid.Views.BandedGrid.BandedGridColumn()
        Me.gridMenos50Completo = New DevExpress.XtraGrid.Views.BandedGrid.GridBand()
        Me.gridMercMenos50Completo = New DevExpress.XtraGrid.Views.BandedGrid.GridBand()
        Me.colPorcenMerc50Completo = New DevExpress.XtraGrid.Views.BandedGrid.BandedGridColumn()
        Me.colMerc50Completo = New DevExpress.XtraGrid.Views.BandedGrid.BandedGridColumn()
        Me.gridPobMenos50Completo = New DevExpress.XtraGrid.Views.BandedGrid.GridBand()
        Me.colPorcenPob50Completo = New DevExpress.XtraGrid.Views.BandedGrid.BandedGridColumn()
        Me.colPob50Completo = New DevExpress.XtraGrid.Views.BandedGrid.BandedGridColumn()
        Me.gridMenos55Completo = New DevExpress.XtraGrid.Views.BandedGrid.GridBand()
        Me.gridMercMenos55Completo = New DevExpress.XtraGrid.Views.BandedGrid.GridBand()
        Me.colPorcenMerc55Completo = New DevExpress.XtraGrid.Views.BandedGrid.BandedGridColumn()
        Me.colMerc55Completo = New DevExpress.XtraGrid.Views.BandedGrid.BandedGridColumn()
        Me.gridPobMenos55Completo = New DevExpress.XtraGrid.Views.BandedGrid.GridBand()
        Me.colPorcenPob55Completo = New DevExpress.XtraGrid.Views.BandedGrid.BandedGridColumn()
        Me.colPob55Completo = New DevExpress.XtraGrid.Views.BandedGrid.BandedGridColumn()
        Me.gridMenos60Completo = New DevExpress.XtraGrid.Views.BandedGrid.GridBand()
        Me.gridMercMenos60Completo = New DevExpress.XtraGrid.Views.BandedGrid.GridBand()
        Me.colPorcenMerc60Completo = New DevExpress.XtraGrid.Views.BandedGrid.BandedGridColumn()
        Me.colMerc60Completo = New DevExpress.XtraGrid.Views.BandedGrid.BandedGridColumn()
        Me.gridPobMenos60Completo = New DevExpress.XtraGrid.Views.BandedGrid.GridBand()
        Me.colPorcenPob60Completo = New DevExpress.XtraGrid.Views.BandedGrid.BandedGridColumn()
        Me.colPob60Completo = New DevExpress.XtraGrid.Views.BandedGrid.BandedGridColumn()
        Me.gridMas60Completo = New DevExpress.XtraGrid.Views.BandedGrid.GridBand()
        Me.gridMercMas60Completo = New DevExpress.XtraGrid.Views.BandedGrid.GridBand()
        Me.colPorcenMercMas60Completo = New DevExpress.XtraGrid.Views.BandedGrid.BandedGridColumn()
        Me.colMercMas60Completo = New DevExpress.XtraGrid.Views.BandedGrid.BandedGridColumn()
        Me.gridPobMas60Completo = New DevExpress.XtraGrid.Views.BandedGrid.GridBand()
        Me.colPorcenPobMas60Completo = New DevExpress.XtraGrid.Views.BandedGrid.BandedGridColumn()
        Me.colPobMas60Completo = New DevExpress.XtraGrid.Views.BandedGrid.BandedGridColumn()
        Me.SplitContainerControl1 = New DevExpress.XtraEditors.SplitContainerControl()
        Me.grdDatosSeleccion = New DevExpress.XtraGrid.GridControl()
        Me.grvDatosSeleccion = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.gridControlSeleccion = New DevExpress.XtraGrid.GridControl()
        Me.advControlSeleccion = New DevExpress.XtraGrid.Views.BandedGrid.AdvBandedGridView()
        Me.gridMarcaSeleccion = New DevExpress.XtraGrid.Views.BandedGrid.GridBand()
        Me.colMarcaSeleccion = New DevExpress.XtraGrid.Views.BandedGrid.BandedGridColumn()
        Me.gridMenos5Seleccion = New DevExpress.XtraGrid.Views.BandedGrid.GridBand()
        Me.gridMercMenos5Seleccion = New DevExpress.XtraGrid.Views.BandedGrid.GridBand()
        Me.colPorcenMerc5Seleccion = New DevExpress.XtraGrid.Views.BandedGrid.BandedGridColumn()
        Me.colMerc5Seleccion = New DevExpress.XtraGrid.Views.BandedGrid.BandedGridColumn()
        Me.gridPobMenos5Seleccion = New DevExpress.XtraGrid.Views.BandedGrid.GridBand()
        Me.colPorcenPob5Seleccion = New DevExpress.XtraGrid.Views.BandedGrid.BandedGridColumn()
        Me.colPob5Seleccion = New DevExpress.XtraGrid.Views.BandedGrid.BandedGridColumn()
        Me.gridMenos10Seleccion = New DevExpress.XtraGrid.Views.BandedGrid.GridBand()
        Me.gridMercMenos10Seleccion = New DevExpress.XtraGrid.Views.BandedGrid.GridBand()
        Me.colPorcenMerc10Seleccion = New DevExpress.XtraGrid.Views.BandedGrid.BandedGridColumn()
        Me.colMerc10Seleccion = New DevExpress.XtraGrid.Views.BandedGrid.BandedGridColumn()
        Me.gridPobMenos10Seleccion = New DevExpress.XtraGrid.Views.BandedGrid.GridBand()
        Me.colPorcenPob10Seleccion = New DevExpress.XtraGrid.Views.BandedGrid.BandedGridColumn()
        Me.colPob10Seleccion = New DevExpress.XtraGrid.Views.BandedGrid.BandedGridColumn()
        Me.gridMenos15Seleccion = New DevExpress.XtraGrid.Views.BandedGrid.GridBand()
        Me.gridMercMenos15Seleccion = New DevExpress.XtraGrid.Views.BandedGrid.GridBand()
        Me.colPorcenMerc15Seleccion = New DevExpress.XtraGrid.Views.BandedGrid.BandedGridColumn()
        Me.colMerc15Seleccion = New DevExpress.XtraGrid.Views.BandedGrid.BandedGridColumn()
        Me.gridPobMenos15Seleccion = New DevExpress.XtraGrid.Views.BandedGrid.GridBand()
        Me.colPorcenPob15Seleccion = New DevExpress.XtraGrid.Views.BandedGrid.BandedGridColumn()
        Me.colPob15Seleccion = New DevExpress.XtraGrid.Views.BandedGrid.BandedGridColumn()
        Me.gridMenos20Seleccion = New DevExpress.XtraGrid.Views.BandedGrid.GridBand()
        Me.gridMercMenos20Seleccion = New DevExpress.XtraGrid.Views.BandedGrid.GridBand()
        Me.colPorcenMerc20Seleccion = New DevExpress.XtraGrid.Views.BandedGrid.BandedGridColumn()
        Me.colMerc20Seleccion = New DevExpress.XtraGrid.Views.BandedGrid.BandedGridColumn()
        Me.gridPobMenos20Seleccion = New DevExpress.XtraGrid.Views.BandedGrid.GridBand()
        Me.colPorcenPob20Seleccion = New DevExpress.XtraGrid.Views.BandedGrid.BandedGridColumn()
        Me.colPob20Seleccion = New DevExpress.XtraGrid.Views.BandedGrid.BandedGridColumn()
        Me.gridMenos25Seleccion = New DevExpress.XtraGrid.Views.BandedGrid.GridBand()
        Me.gridMercMenos25Seleccion = New DevExpress.XtraGrid.Views.BandedGrid.GridBand()
        Me.colPorcenMerc25Seleccion = New DevExpress.XtraGrid.Views.BandedGrid.BandedGridColumn()
        Me.colMerc25Seleccion = New DevExpress.XtraGrid.Views.BandedGrid.BandedGridColumn()
        Me.gridPobMenos25Seleccion = New DevExpress.XtraGrid.Views.BandedGrid.GridBand()
        Me.colPorcenPob25Seleccion = New DevExpress.XtraGrid.Views.BandedGrid.BandedGridColumn()
        Me.colPob25Seleccion = New DevExpress.XtraGrid.Views.BandedGrid.BandedGridColumn()
        Me.gridMenos30Seleccion = New DevExpress.XtraGrid.Views.BandedGrid.GridBand()
        Me.gridMercMenos30Seleccion = New DevExpress.XtraGrid.Views.BandedGrid.GridBand()
        Me.colPorcenMerc30Seleccion = New DevExpress.XtraGrid.Views.BandedGrid.BandedGridColumn()
        Me.colMerc30Seleccion = New DevExpress.XtraGrid.Views.BandedGrid.BandedGridColumn()
        Me.gridPobMenos30Seleccion = New DevExpress.XtraGrid.Views.BandedGrid.GridBand()
        Me.colPorcenPob30Seleccion = New DevExpress.XtraGrid.Views.BandedGrid.BandedGridColumn()
        Me.colPob30Seleccion = New DevExpress.XtraGrid.Views.BandedGrid.BandedGridColumn()
        Me.gridMenos35Seleccion = New DevExpress.XtraGrid.Views.BandedGrid.GridBand()
        Me.gridMercMenos35Seleccion = New DevExpress.XtraGrid.Views.BandedGrid.GridBand()
        Me.colPorcenMerc35Seleccion = New DevExpress.XtraGrid.Views.BandedGrid.BandedGridColumn()
        Me.colMerc35Seleccion = New DevExpress.XtraGrid.Views.BandedGrid.BandedGridColumn()
        Me.gridPobMenos35Seleccion = New DevExpress.XtraGrid.Views.BandedGrid.GridBand()
        Me.colPorcenPob35Seleccion = New DevExpress.XtraGrid.Views.BandedGrid.BandedGridColumn()
        Me.colPob35Seleccion = New DevExpress.XtraGrid.Views.BandedGrid.BandedGridColumn()
        Me.gridMenos40Seleccion = New DevExpress.XtraGrid.Views.BandedGrid.GridBand()
        Me.gridMercMenos40Seleccion = New DevExpress.XtraGrid.Views.BandedGrid.GridBand()
        Me.colPorcenMerc40Seleccion = New DevExpress.XtraGrid.Views.BandedGrid.BandedGridColumn()
        Me.colMerc40Seleccion = New DevExpress.XtraGrid.Views.BandedGrid.BandedGridColumn()
        Me.gridPobMenos40Seleccion = New DevExpress.XtraGrid.Views.BandedGrid.GridBand()
        Me.colPorcenPob40Seleccion = New DevExpress.XtraGrid.Views.BandedGrid.BandedGridColumn()
        Me.colPob40Seleccion = New DevExpress.XtraGrid.Views.BandedGrid.BandedGridColumn()
        Me.gridMenos45Seleccion = New DevExpress.XtraGrid.Views.BandedGrid.GridBand()
        Me.gridMercMenos45Seleccion = New DevExpress.XtraGrid.Views.BandedGrid.GridBand()
        Me.colPorcenMerc45Seleccion = New DevExpress.XtraGrid.Views.BandedGrid.BandedGridColumn()
        Me.colMerc45Seleccion = New DevExpress.XtraGrid.Views.BandedGrid.BandedGridColumn()
        Me.gridPobMenos45Seleccion = New DevExpress.XtraGrid.Views.BandedGrid.GridBand()
        Me.colPorcenPob45Seleccion = New DevExpress.XtraGrid.Views.BandedGrid.BandedGridColumn()
        Me.colPob45Seleccion = New DevExpress.XtraGrid.Views.BandedGrid.BandedGridColumn()
        Me.gridMenos50Seleccion = New DevExpress.XtraGrid.Views.BandedGrid.GridBand()
        Me.gridMercMenos50Seleccion = New DevExpress.XtraGrid.Views.BandedGrid.GridBand()
        Me.colPorcenMerc50Seleccion = New DevExpress.XtraGrid.Views.BandedGrid.BandedGridColumn()
        Me.colMerc50Seleccion = New DevExpress.XtraGrid.Views.BandedGrid.BandedGridColumn()
        Me.gridPobMenos50Seleccion = New DevExpress.XtraGrid.Views.BandedGrid.GridBand()
        Me.colPorcenPob50Seleccion = New DevExpress.XtraGrid.Views.BandedGrid.BandedGridColumn()
        Me.colPob50Seleccion = New DevExpress.XtraGrid.Views.BandedGrid.BandedGridColumn()
        Me.gridMenos55Seleccion = New DevExpress.XtraGrid.Views.BandedGrid.GridBand()
        Me.gridMercMenos55Seleccion = New DevExpress.XtraGrid.Views.BandedGrid.GridBand()
        Me.colPorcenMerc55Seleccion = New DevExpress.XtraGrid.Views.BandedGrid.BandedGridColumn()
        Me.colMerc55Seleccion = New DevExpress.XtraGrid.Views.BandedGrid.BandedGridColumn()
        Me.gridPobMenos55Seleccion = New DevExpress.XtraGrid.Views.BandedGrid.GridBand()
        Me.colPorcenPob55Seleccion = New DevExpress.XtraGrid.Views.BandedGrid.BandedGridColumn()
        Me.colPob55Seleccion = New DevExpress.XtraGrid.Views.BandedGrid.BandedGridColumn()
        Me.gridMenos60Seleccion = New DevExpress.XtraGrid.Views.BandedGrid.GridBand()
        Me.gridMercMenos60Seleccion = New DevExpress.XtraGrid.Views.BandedGrid.GridBand()
        Me.colPorcenMerc60Seleccion = New DevExpress.XtraGrid.Views.BandedGrid.BandedGridColumn()
        Me.colMerc60Seleccion = New DevExpress.XtraGrid.Views.BandedGrid.BandedGridColumn()
        Me.gridPobMenos60Seleccion = New DevExpress.XtraGrid.Views.BandedGrid.GridBand()
        Me.colPorcenPob60Seleccion = New DevExpress.XtraGrid.Views.BandedGrid.BandedGridColumn()
        Me.colPob60Seleccion = New DevExpress.XtraGrid.Views.BandedGrid.BandedGridColumn()
        Me.gridMas60Seleccion = New DevExpress.XtraGrid.Views.BandedGrid.GridBand()
        Me.gridMercMas60Seleccion = New DevExpress.XtraGrid.Views.BandedGrid.GridBand()
        Me.colPorcenMercMas60Seleccion = New DevExpress.XtraGrid.Views.BandedGrid.BandedGridColumn()
        Me.colMercMas60Seleccion = New DevExpress.XtraGrid.Views.BandedGrid.BandedGridColumn()
        Me.gridPobMas60Seleccion = New DevExpress.XtraGrid.Views.BandedGrid.GridBand()
        Me.colPorcenPobMas60Seleccion = New DevExpress.XtraGrid.Views.BandedGrid.BandedGridColumn()
        Me.colPobMas60Seleccion = New DevExpress.XtraGrid.Views.BandedGrid.BandedGridColumn()
        CType(Me.grdDatosCompletos, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grvDatosCompletos, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gridControlCompleto, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.advControlCompleto, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SplitContainerControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainerControl1.SuspendLayout()
        CType(Me.grdDatosSeleccion, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grvDatosSeleccion, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gridControlSeleccion, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.advControlSeleccion, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'grdDatosCompletos
        '
        Me.grdDatosCompletos.Location = New System.Drawing.Point(0, 0)
        Me.grdDatosCompletos.MainView = Me.grvDatosCompletos
        Me.grdDatosCompletos.Name = "grdDatosCompletos"
        Me.grdDatosCompletos.Size = New System.Drawing.Size(774, 114)
        Me.grdDatosCompletos.TabIndex = 17
        Me.grdDatosCompletos.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.grvDatosCompletos})
        Me.grdDatosCompletos.Visible = False
        '
        'grvDatosCompletos
        '
        Me.grvDatosCompletos.FocusRectStyle = DevExpress.XtraGrid.Views.Grid.DrawFocusRectStyle.RowFocus
        Me.grvDatosCompletos.GridControl = Me.grdDatosCompletos
        Me.grvDatosCompletos.Name = "grvDatosCompletos"
        Me.grvDatosCompletos.OptionsBehavior.AllowAddRows = DevExpress.Utils.DefaultBoolean.[False]
        Me.grvDatosCompletos.OptionsBehavior.AllowDeleteRows = DevExpress.Utils.DefaultBoolean.[False]
        Me.grvDatosCompletos.OptionsBehavior.ReadOnly = True
        Me.grvDatosCompletos.OptionsSelection.UseIndicatorForSelection = False
        Me.grvDatosCompletos.OptionsView.ColumnAutoWidth = False
        Me.grvDatosCompletos.OptionsView.EnableAppearanceEvenRow = True
        Me.grvDatosCompletos.OptionsView.EnableAppearanceOddRow = True
        Me.grvDatosCompletos.OptionsView.ShowGroupPanel = False
        '
        'gridControlCompleto
        '
        Me.gridControlCompleto.Dock = System.Windows.Forms.DockStyle.Fill
        Me.gridControlCompleto.Location = New System.Drawing.Point(0, 0)
        Me.gridControlCompleto.MainView = Me.advControlCompleto
        Me.gridControlCompleto.Name = "gridControlCompleto"
        Me.gridControlCompleto.Size = New System.Drawing.Size(774, 357)
        Me.gridControlCompleto.TabIndex = 16
        Me.gridControlCompleto.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.advControlCompleto})
        '
        'advControlCompleto
        '
        Me.advControlCompleto.Bands.AddRange(New DevExpress.XtraGrid.Views.BandedGrid.GridBand() {Me.gridMarcaCompleto, Me.gridMenos5Completo, Me.gridMenos10Completo, Me.gridMenos15Completo, Me.gridMenos20Completo, Me.gridMenos25Completo, Me.gridMenos30Completo, Me.gridMenos35Completo, Me.gridMenos40Completo, Me.gridMenos45Completo, Me.gridMenos50Completo, Me.gridMenos55Completo, Me.gridMenos60Completo, Me.gridMas60Completo})
        Me.advControlCompleto.Columns.AddRange(New DevExpress.XtraGrid.Views.BandedGrid.BandedGridColumn() {Me.colMarcaCompleto, Me.colPorcenMerc5Completo, Me.colPorcenPob5Completo, Me.colMerc5Completo, Me.colPob5Completo, Me.colPorcenMerc10Completo, Me.colPorcenPob10Completo, Me.colMerc10Completo, Me.colPob10Completo, Me.colPorcenMerc15Completo, Me.colPorcenPob15Completo, Me.colMerc15Completo, Me.colPob15Completo, Me.colPorcenMerc20Completo, Me.colPorcenPob20Completo, Me.colMerc20Completo, Me.colPob20Completo, Me.colPorcenMerc25Completo, Me.colPorcenPob25Completo, Me.colMerc25Completo, Me.colPob25Completo, Me.colPorcenMerc30Completo, Me.colPorcenPob30Completo, Me.colMerc30Completo, Me.colPob30Completo, Me.colPorcenMerc35Completo, Me.colPorcenPob35Completo, Me.colMerc35Completo, Me.colPob35Completo, Me.colPorcenMerc40Completo, Me.colPorcenPob40Completo, Me.colMerc40Completo, Me.colPob40Completo, Me.colPorcenMerc45Completo, Me.colPorcenPob45Completo, Me.colMerc45Completo, Me.colPob45Completo, Me.colPorcenMerc50Completo, Me.colPorcenPob50Completo, Me.colMerc50Completo, Me.colPob50Completo, Me.colPorcenMerc55Completo, Me.colPorcenPob55Completo, Me.colMerc55Completo, Me.colPob55Completo, Me.colPorcenMerc60Completo, Me.colPorcenPob60Completo, Me.colMerc60Completo, Me.colPob60Completo, Me.colPorcenMercMas60Completo, Me.colPorcenPobMas60Completo, Me.colMercMas60Completo, Me.colPobMas60Completo})
        Me.advControlCompleto.GridControl = Me.gridControlCompleto
        Me.advControlCompleto.Name = "advControlCompleto"
        Me.advControlCompleto.OptionsBehavior.AllowAddRows = DevExpress.Utils.DefaultBoolean.[False]
        Me.advControlCompleto.OptionsBehavior.AllowDeleteRows = DevExpress.Utils.DefaultBoolean.[False]
        Me.advControlCompleto.OptionsBehavior.Editable = False
        Me.advControlCompleto.OptionsView.EnableAppearanceEvenRow = True
        Me.advControlCompleto.OptionsView.EnableAppearanceOddRow = True
        Me.advControlCompleto.OptionsView.ShowColumnHeaders = False
        Me.advControlCompleto.OptionsView.ShowGroupPanel = False
        Me.advControlCompleto.RowSeparatorHeight = 1
        '
        'gridMarcaCompleto
        '
        Me.gridMarcaCompleto.Caption = "Marca"
        Me.gridMarcaCompleto.Columns.Add(Me.colMarcaCompleto)
        Me.gridMarcaCompleto.Name = "gridMarcaCompleto"
        Me.gridMarcaCompleto.VisibleIndex = 0
        Me.gridMarcaCompleto.Width = 75
        '
        'colMarcaCompleto
        '
        Me.colMarcaCompleto.FieldName = "MarcaCompleto"
        Me.colMarcaCompleto.Name = "colMarcaCompleto"
        Me.colMarcaCompleto.OptionsColumn.ShowCaption = False
        Me.colMarcaCompleto.Visible = True
        '
        'gridMenos5Completo
        '
        Me.gridMenos5Completo.Caption = "<5min"
        Me.gridMenos5Completo.Children.AddRange(New DevExpress.XtraGrid.Views.BandedGrid.GridBand() {Me.gridMercMenos5Completo, Me.gridPobMenos5Completo})
        Me.gridMenos5Completo.Name = "gridMenos5Completo"
        Me.gridMenos5Completo.VisibleIndex = 1
        Me.gridMenos5Completo.Width = 150
        '
        'gridMercMenos5Completo
        '
        Me.gridMercMenos5Completo.Caption = "Merc."
        Me.gridMercMenos5Completo.Columns.Add(Me.colPorcenMerc5Completo)
        Me.gridMercMenos5Completo.Columns.Add(Me.colMerc5Completo)
        Me.gridMercMenos5Completo.Name = "gridMercMenos5Completo"
        Me.gridMercMenos5Completo.VisibleIndex = 0
        Me.gridMercMenos5Completo.Width = 75
        '
        'colPorcenMerc5Completo
        '
        Me.colPorcenMerc5Completo.DisplayFormat.FormatString = "p"
        Me.colPorcenMerc5Completo.DisplayFormat.FormatType = DevExpress.Utils.FormatType.Numeric
        Me.colPorcenMerc5Completo.FieldName = "PorcenMerc5Completo"
        Me.colPorcenMerc5Completo.Name = "colPorcenMerc5Completo"
        Me.colPorcenMerc5Completo.OptionsColumn.ShowCaption = False
        Me.colPorcenMerc5Completo.Visible = True
        '
        'colMerc5Completo
        '
        Me.colMerc5Completo.FieldName = "Merc5Completo"
        Me.colMerc5Completo.Name = "colMerc5Completo"
        Me.colMerc5Completo.OptionsColumn.ShowCaption = False
        Me.colMerc5Completo.RowIndex = 1
        Me.colMerc5Completo.Visible = True
        '
        'gridPobMenos5Completo
        '
        Me.gridPobMenos5Completo.Caption = "Pob."
        Me.gridPobMenos5Completo.Columns.Add(Me.colPorcenPob5Completo)
        Me.gridPobMenos5Completo.Columns.Add(Me.colPob5Completo)
        Me.gridPobMenos5Completo.Name = "gridPobMenos5Completo"
        Me.gridPobMenos5Completo.VisibleIndex = 1
        Me.gridPobMenos5Completo.Width = 75
        '
        'colPorcenPob5Completo
        '
        Me.colPorcenPob5Completo.DisplayFormat.FormatString = "p"
        Me.colPorcenPob5Completo.DisplayFormat.FormatType = DevExpress.Utils.FormatType.Numeric
        Me.colPorcenPob5Completo.FieldName = "PorcenPob5Completo"
        Me.colPorcenPob5Completo.Name = "colPorcenPob5Completo"
        Me.colPorcenPob5Completo.OptionsColumn.ShowCaption = False
        Me.colPorcenPob5Completo.Visible = True
        '
        'colPob5Completo
        '
        Me.colPob5Completo.FieldName = "Pob5Completo"
        Me.colPob5Completo.Name = "colPob5Completo"
        Me.colPob5Completo.OptionsColumn.ShowCaption = False
        Me.colPob5Completo.RowIndex = 1
        Me.colPob5Completo.Visible = True
        '
        'gridMenos10Completo
        '
        Me.gridMenos10Completo.Caption = "<10min"
        Me.gridMenos10Completo.Children.AddRange(New DevExpress.XtraGrid.Views.BandedGrid.GridBand() {Me.gridMercMenos10Completo, Me.gridPobMenos10Completo})
        Me.gridMenos10Completo.Name = "gridMenos10Completo"
        Me.gridMenos10Completo.VisibleIndex = 2
        Me.gridMenos10Completo.Width = 150
        '
        'gridMercMenos10Completo
        '
        Me.gridMercMenos10Completo.Caption = "Merc."
        Me.gridMercMenos10Completo.Columns.Add(Me.colPorcenMerc10Completo)
        Me.gridMercMenos10Completo.Columns.Add(Me.colMerc10Completo)
        Me.gridMercMenos10Completo.Name = "gridMercMenos10Completo"
        Me.gridMercMenos10Completo.VisibleIndex = 0
        Me.gridMercMenos10Completo.Width = 75
        '
        'colPorcenMerc10Completo
        '
        Me.colPorcenMerc10Completo.DisplayFormat.FormatString = "p"
        Me.colPorcenMerc10Completo.DisplayFormat.FormatType = DevExpress.Utils.FormatType.Numeric
        Me.colPorcenMerc10Completo.FieldName = "PorcenMerc10Completo"
        Me.colPorcenMerc10Completo.Name = "colPorcenMerc10Completo"
        Me.colPorcenMerc10Completo.OptionsColumn.ShowCaption = False
        Me.colPorcenMerc10Completo.Visible = True
        '
        'colMerc10Completo
        '
        Me.colMerc10Completo.FieldName = "Merc10Completo"
        Me.colMerc10Completo.Name = "colMerc10Completo"
        Me.colMerc10Completo.OptionsColumn.ShowCaption = False
        Me.colMerc10Completo.RowIndex = 1
        Me.colMerc10Completo.Visible = True
        '
        'gridPobMenos10Completo
        '
        Me.gridPobMenos10Completo.Caption = "Pob."
        Me.gridPobMenos10Completo.Columns.Add(Me.colPorcenPob10Completo)
        Me.gridPobMenos10Completo.Columns.Add(Me.colPob10Completo)
        Me.gridPobMenos10Completo.Name = "gridPobMenos10Completo"
        Me.gridPobMenos10Completo.VisibleIndex = 1
        Me.gridPobMenos10Completo.Width = 75
        '
        'colPorcenPob10Completo
        '
        Me.colPorcenPob10Completo.DisplayFormat.FormatString = "p"
        Me.colPorcenPob10Completo.DisplayFormat.FormatType = DevExpress.Utils.FormatType.Numeric
        Me.colPorcenPob10Completo.FieldName = "PorcenPob10Completo"
        Me.colPorcenPob10Completo.Name = "colPorcenPob10Completo"
        Me.colPorcenPob10Completo.OptionsColumn.ShowCaption = False
        Me.colPorcenPob10Completo.Visible = True
        '
        'colPob10Completo
        '
        Me.colPob10Completo.FieldName = "Pob10Completo"
        Me.colPob10Completo.Name = "colPob10Completo"
        Me.colPob10Completo.OptionsColumn.ShowCaption = False
        Me.colPob10Completo.RowIndex = 1
        Me.colPob10Completo.Visible = True
        '
        'gridMenos15Completo
        '
        Me.gridMenos15Completo.Caption = "<15min"
        Me.gridMenos15Completo.Children.AddRange(New DevExpress.XtraGrid.Views.BandedGrid.GridBand() {Me.gridMercMenos15Completo, Me.gridPobMenos15Completo})
        Me.gridMenos15Completo.Name = "gridMenos15Completo"
        Me.gridMenos15Completo.VisibleIndex = 3
        Me.gridMenos15Completo.Width = 150
        '
        'gridMercMenos15Completo
        '
        Me.gridMercMenos15Completo.Caption = "Merc."
        Me.gridMercMenos15Completo.Columns.Add(Me.colPorcenMerc15Completo)
        Me.gridMercMenos15Completo.Columns.Add(Me.colMerc15Completo)
        Me.gridMercMenos15Completo.Name = "gridMercMenos15Completo"
        Me.gridMercMenos15Completo.VisibleIndex = 0
        Me.gridMercMenos15Completo.Width = 75
        '
        'colPorcenMerc15Completo
        '
        Me.colPorcenMerc15Completo.DisplayFormat.FormatString = "p"
        Me.colPorcenMerc15Completo.DisplayFormat.FormatType = DevExpress.Utils.FormatType.Numeric
        Me.colPorcenMerc15Completo.FieldName = "PorcenMerc15Completo"
        Me.colPorcenMerc15Completo.Name = "colPorcenMerc15Completo"
        Me.colPorcenMerc15Completo.OptionsColumn.ShowCaption = False
        Me.colPorcenMerc15Completo.Visible = True
        '
        'colMerc15Completo
        '
        Me.colMerc15Completo.FieldName = "Merc15Completo"
        Me.colMerc15Completo.Name = "colMerc15Completo"
        Me.colMerc15Completo.OptionsColumn.ShowCaption = False
        Me.colMerc15Completo.RowIndex = 1
        Me.colMerc15Completo.Visible = True
        '
        'gridPobMenos15Completo
        '
        Me.gridPobMenos15Completo.Caption = "Pob."
        Me.gridPobMenos15Completo.Columns.Add(Me.colPorcenPob15Completo)
        Me.gridPobMenos15Completo.Columns.Add(Me.colPob15Completo)
        Me.gridPobMenos15Completo.Name = "gridPobMenos15Completo"
        Me.gridPobMenos15Completo.VisibleIndex = 1
        Me.gridPobMenos15Completo.Width = 75
        '
        'colPorcenPob15Completo
        '
        Me.colPorcenPob15Completo.DisplayFormat.FormatString = "p"
        Me.colPorcenPob15Completo.DisplayFormat.FormatType = DevExpress.Utils.FormatType.Numeric
        Me.colPorcenPob15Completo.FieldName = "PorcenPob15Completo"
        Me.colPorcenPob15Completo.Name = "colPorcenPob15Completo"
        Me.colPorcenPob15Completo.OptionsColumn.ShowCaption = False
        Me.colPorcenPob15Completo.Visible = True
        '
        'colPob15Completo
        '
        Me.colPob15Completo.FieldName = "Pob15Completo"
        Me.colPob15Completo.Name = "colPob15Completo"
        Me.colPob15Completo.OptionsColumn.ShowCaption = False
        Me.colPob15Completo.RowIndex = 1
        Me.colPob15Completo.Visible = True
        '
        'gridMenos20Completo
        '
        Me.gridMenos20Completo.Caption = "<20min"
        Me.gridMenos20Completo.Children.AddRange(New DevExpress.XtraGrid.Views.BandedGrid.GridBand() {Me.gridMercMenos20Completo, Me.gridPobMenos20Completo})
        Me.gridMenos20Completo.Name = "gridMenos20Completo"
        Me.gridMenos20Completo.VisibleIndex = 4
        Me.gridMenos20Completo.Width = 150
        '
        'gridMercMenos20Completo
        '
        Me.gridMercMenos20Completo.Caption = "Merc."
        Me.gridMercMenos20Completo.Columns.Add(Me.colPorcenMerc20Completo)
        Me.gridMercMenos20Completo.Columns.Add(Me.colMerc20Completo)
        Me.gridMercMenos20Completo.Name = "gridMercMenos20Completo"
        Me.gridMercMenos20Completo.VisibleIndex = 0
        Me.gridMercMenos20Completo.Width = 75
        '
        'colPorcenMerc20Completo
        '
        Me.colPorcenMerc20Completo.DisplayFormat.FormatString = "p"
        Me.colPorcenMerc20Completo.DisplayFormat.FormatType = DevExpress.Utils.FormatType.Numeric
        Me.colPorcenMerc20Completo.FieldName = "PorcenMerc20Completo"
        Me.colPorcenMerc20Completo.Name = "colPorcenMerc20Completo"
        Me.colPorcenMerc20Completo.OptionsColumn.ShowCaption = False
        Me.colPorcenMerc20Completo.Visible = True
        '
        'colMerc20Completo
        '
        Me.colMerc20Completo.FieldName = "Merc20Completo"
        Me.colMerc20Completo.Name = "colMerc20Completo"
        Me.colMerc20Completo.OptionsColumn.ShowCaption = False
        Me.colMerc20Completo.RowIndex = 1
        Me.colMerc20Completo.Visible = True
        '
        'gridPobMenos20Completo
        '
        Me.gridPobMenos20Completo.Caption = "Pob."
        Me.gridPobMenos20Completo.Columns.Add(Me.colPorcenPob20Completo)
        Me.gridPobMenos20Completo.Columns.Add(Me.colPob20Completo)
        Me.gridPobMenos20Completo.Name = "gridPobMenos20Completo"
        Me.gridPobMenos20Completo.VisibleIndex = 1
        Me.gridPobMenos20Completo.Width = 75
        '
        'colPorcenPob20Completo
        '
        Me.colPorcenPob20Completo.DisplayFormat.FormatString = "p"
        Me.colPorcenPob20Completo.DisplayFormat.FormatType = DevExpress.Utils.FormatType.Numeric
        Me.colPorcenPob20Completo.FieldName = "PorcenPob20Completo"
        Me.colPorcenPob20Completo.Name = "colPorcenPob20Completo"
        Me.colPorcenPob20Completo.OptionsColumn.ShowCaption = False
        Me.colPorcenPob20Completo.Visible = True
        '
        'colPob20Completo
        '
        Me.colPob20Completo.FieldName = "Pob20Completo"
        Me.colPob20Completo.Name = "colPob20Completo"
        Me.colPob20Completo.OptionsColumn.ShowCaption = False
        Me.colPob20Completo.RowIndex = 1
        Me.colPob20Completo.Visible = True
        '
        'gridMenos25Completo
        '
        Me.gridMenos25Completo.Caption = "<25min"
        Me.gridMenos25Completo.Children.AddRange(New DevExpress.XtraGrid.Views.BandedGrid.GridBand() {Me.gridMercMenos25Completo, Me.gridPobMenos25Completo})
        Me.gridMenos25Completo.Name = "gridMenos25Completo"
        Me.gridMenos25Completo.VisibleIndex = 5
        Me.gridMenos25Completo.Width = 150
        '
        'gridMercMenos25Completo
        '
        Me.gridMercMenos25Completo.Caption = "Merc."
        Me.gridMercMenos25Completo.Columns.Add(Me.colPorcenMerc25Completo)
        Me.gridMercMenos25Completo.Columns.Add(Me.colMerc25Completo)
        Me.gridMercMenos25Completo.Name = "gridMercMenos25Completo"
        Me.gridMercMenos25Completo.VisibleIndex = 0
        Me.gridMercMenos25Completo.Width = 75
        '
        'colPorcenMerc25Completo
        '
        Me.colPorcenMerc25Completo.DisplayFormat.FormatString = "p"
        Me.colPorcenMerc25Completo.DisplayFormat.FormatType = DevExpress.Utils.FormatType.Numeric
        Me.colPorcenMerc25Completo.FieldName = "PorcenMerc25Completo"
        Me.colPorcenMerc25Completo.Name = "colPorcenMerc25Completo"
        Me.colPorcenMerc25Completo.OptionsColumn.ShowCaption = False
        Me.colPorcenMerc25Completo.Visible = True
        '
        'colMerc25Completo
        '
        Me.colMerc25Completo.FieldName = "Merc25Completo"
        Me.colMerc25Completo.Name = "colMerc25Completo"
        Me.colMerc25Completo.OptionsColumn.ShowCaption = False
        Me.colMerc25Completo.RowIndex = 1
        Me.colMerc25Completo.Visible = True
        '
        'gridPobMenos25Completo
        '
        Me.gridPobMenos25Completo.Caption = "Pob."
        Me.gridPobMenos25Completo.Columns.Add(Me.colPorcenPob25Completo)
        Me.gridPobMenos25Completo.Columns.Add(Me.colPob25Completo)
        Me.gridPobMenos25Completo.Name = "gridPobMenos25Completo"
        Me.gridPobMenos25Completo.VisibleIndex = 1
        Me.gridPobMenos25Completo.Width = 75
        '
        'colPorcenPob25Completo
        '
        Me.colPorcenPob25Completo.DisplayFormat.FormatString = "p"
        Me.colPorcenPob25Completo.DisplayFormat.FormatType = DevExpress.Utils.FormatType.Numeric
        Me.colPorcenPob25Completo.FieldName = "PorcenPob25Completo"
        Me.colPorcenPob25Completo.Name = "colPorcenPob25Completo"
        Me.colPorcenPob25Completo.OptionsColumn.ShowCaption = False
        Me.colPorcenPob25Completo.Visible = True
        '
        'colPob25Completo
        '
        Me.colPob25Completo.FieldName = "Pob25Completo"
        Me.colPob25Completo.Name = "colPob25Completo"
        Me.colPob25Completo.OptionsColumn.ShowCaption = False
        Me.colPob25Completo.RowIndex = 1
        Me.colPob25Completo.Visible = True
        '
        'gridMenos30Completo
        '
        Me.gridMenos30Completo.Caption = "<30min"
        Me.gridMenos30Completo.Children.AddRange(New DevExpress.XtraGrid.Views.BandedGrid.GridBand() {Me.gridMercMenos30Completo, Me.gridPobMenos30Completo})
        Me.gridMenos30Completo.Name = "gridMenos30Completo"
        Me.gridMenos30Completo.VisibleIndex = 6
        Me.gridMenos30Completo.Width = 150
        '
        'gridMercMenos30Completo
        '
        Me.gridMercMenos30Completo.Caption = "Merc."
        Me.gridMercMenos30Completo.Columns.Add(Me.colPorcenMerc30Completo)
        Me.gridMercMenos30Completo.Columns.Add(Me.colMerc30Completo)
        Me.gridMercMenos30Completo.Name = "gridMercMenos30Completo"
        Me.gridMercMenos30Completo.VisibleIndex = 0
        Me.gridMercMenos30Completo.Width = 75
        '
        'colPorcenMerc30Completo
        '
        Me.colPorcenMerc30Completo.DisplayFormat.FormatString = "p"
        Me.colPorcenMerc30Completo.DisplayFormat.FormatType = DevExpress.Utils.FormatType.Numeric
        Me.colPorcenMerc30Completo.FieldName = "PorcenMerc30Completo"
        Me.colPorcenMerc30Completo.Name = "colPorcenMerc30Completo"
        Me.colPorcenMerc30Completo.OptionsColumn.ShowCaption = False
        Me.colPorcenMerc30Completo.Visible = True
        '
        'colMerc30Completo
        '
        Me.colMerc30Completo.FieldName = "Merc30Completo"
        Me.colMerc30Completo.Name = "colMerc30Completo"
        Me.colMerc30Completo.OptionsColumn.ShowCaption = False
        Me.colMerc30Completo.RowIndex = 1
        Me.colMerc30Completo.Visible = True
        '
        'gridPobMenos30Completo
        '
        Me.gridPobMenos30Completo.Caption = "Pob."
        Me.gridPobMenos30Completo.Columns.Add(Me.colPorcenPob30Completo)
        Me.gridPobMenos30Completo.Columns.Add(Me.colPob30Completo)
        Me.gridPobMenos30Completo.Name = "gridPobMenos30Completo"
        Me.gridPobMenos30Completo.VisibleIndex = 1
        Me.gridPobMenos30Completo.Width = 75
        '
        'colPorcenPob30Completo
        '
        Me.colPorcenPob30Completo.DisplayFormat.FormatString = "p"
        Me.colPorcenPob30Completo.DisplayFormat.FormatType = DevExpress.Utils.FormatType.Numeric
        Me.colPorcenPob30Completo.FieldName = "PorcenPob30Completo"
        Me.colPorcenPob30Completo.Name = "colPorcenPob30Completo"
        Me.colPorcenPob30Completo.OptionsColumn.ShowCaption = False
        Me.colPorcenPob30Completo.Visible = True
        '
        'colPob30Completo
        '
        Me.colPob30Completo.FieldName = "Pob30Completo"
        Me.colPob30Completo.Name = "colPob30Completo"
        Me.colPob30Completo.OptionsColumn.ShowCaption = False
        Me.colPob30Completo.RowIndex = 1
        Me.colPob30Completo.Visible = True
        '
        'gridMenos35Completo
        '
        Me.gridMenos35Completo.Caption = "<35min"
        Me.gridMenos35Completo.Children.AddRange(New DevExpress.XtraGrid.Views.BandedGrid.GridBand() {Me.gridMercMenos35Completo, Me.gridPobMenos35Completo})
        Me.gridMenos35Completo.Name = "gridMenos35Completo"
        Me.gridMenos35Completo.VisibleIndex = 7
        Me.gridMenos35Completo.Width = 150
        '
        'gridMercMenos35Completo
        '
        Me.gridMercMenos35Completo.Caption = "Merc."
        Me.gridMercMenos35Completo.Columns.Add(Me.colPorcenMerc35Completo)
        Me.gridMercMenos35Completo.Columns.Add(Me.colMerc35Completo)
        Me.gridMercMenos35Completo.Name = "gridMercMenos35Completo"
        Me.gridMercMenos35Completo.VisibleIndex = 0
        Me.gridMercMenos35Completo.Width = 75
        '
        'colPorcenMerc35Completo
        '
        Me.colPorcenMerc35Completo.DisplayFormat.FormatString = "p"
        Me.colPorcenMerc35Completo.DisplayFormat.FormatType = DevExpress.Utils.FormatType.Numeric
        Me.colPorcenMerc35Completo.FieldName = "PorcenMerc35Completo"
        Me.colPorcenMerc35Completo.Name = "colPorcenMerc35Completo"
        Me.colPorcenMerc35Completo.OptionsColumn.ShowCaption = False
        Me.colPorcenMerc35Completo.Visible = True
        '
        'colMerc35Completo
        '
        Me.colMerc35Completo.FieldName = "Merc35Completo"
        Me.colMerc35Completo.Name = "colMerc35Completo"
        Me.colMerc35Completo.OptionsColumn.ShowCaption = False
        Me.colMerc35Completo.RowIndex = 1
        Me.colMerc35Completo.Visible = True
        '
        'gridPobMenos35Completo
        '
        Me.gridPobMenos35Completo.Caption = "Pob."
        Me.gridPobMenos35Completo.Columns.Add(Me.colPorcenPob35Completo)
        Me.gridPobMenos35Completo.Columns.Add(Me.colPob35Completo)
        Me.gridPobMenos35Completo.Name = "gridPobMenos35Completo"
        Me.gridPobMenos35Completo.VisibleIndex = 1
        Me.gridPobMenos35Completo.Width = 75
        '
        'colPorcenPob35Completo
        '
        Me.colPorcenPob35Completo.DisplayFormat.FormatString = "p"
        Me.colPorcenPob35Completo.DisplayFormat.FormatType = DevExpress.Utils.FormatType.Numeric
        Me.colPorcenPob35Completo.FieldName = "PorcenPob35Completo"
        Me.colPorcenPob35Completo.Name = "colPorcenPob35Completo"
        Me.colPorcenPob35Completo.OptionsColumn.ShowCaption = False
        Me.colPorcenPob35Completo.Visible = True
        '
        'colPob35Completo
        '
        Me.colPob35Completo.FieldName = "Pob35Completo"
        Me.colPob35Completo.Name = "colPob35Completo"
        Me.colPob35Completo.OptionsColumn.ShowCaption = False
        Me.colPob35Completo.RowIndex = 1
        Me.colPob35Completo.Visible = True
        '
        'gridMenos40Completo
        '
        Me.gridMenos40Completo.Caption = "<40min"
        Me.gridMenos40Completo.Children.AddRange(New DevExpress.XtraGrid.Views.BandedGrid.GridBand() {Me.gridMercMenos40Completo, Me.gridPobMenos40Completo})
        Me.gridMenos40Completo.Name = "gridMenos40Completo"
        Me.gridMenos40Completo.VisibleIndex = 8
        Me.gridMenos40Completo.Width = 150
        '
        'gridMercMenos40Completo
        '
        Me.gridMercMenos40Completo.Caption = "Merc."
        Me.gridMercMenos40Completo.Columns.Add(Me.colPorcenMerc40Completo)
        Me.gridMercMenos40Completo.Columns.Add(Me.colMerc40Completo)
        Me.gridMercMenos40Completo.Name = "gridMercMenos40Completo"
        Me.gridMercMenos40Completo.VisibleIndex = 0
        Me.gridMercMenos40Completo.Width = 75
        '
        'colPorcenMerc40Completo
        '
        Me.colPorcenMerc40Completo.DisplayFormat.FormatString = "p"
        Me.colPorcenMerc40Completo.DisplayFormat.FormatType = DevExpress.Utils.FormatType.Numeric
        Me.colPorcenMerc40Completo.FieldName = "PorcenMerc40Completo"
        Me.colPorcenMerc40Completo.Name = "colPorcenMerc40Completo"
        Me.colPorcenMerc40Completo.OptionsColumn.ShowCaption = False
        Me.colPorcenMerc40Completo.Visible = True
        '
        'colMerc40Completo
        '
        Me.colMerc40Completo.FieldName = "Merc40Completo"
        Me.colMerc40Completo.Name = "colMerc40Completo"
        Me.colMerc40Completo.OptionsColumn.ShowCaption = False
        Me.colMerc40Completo.RowIndex = 1
        Me.colMerc40Completo.Visible = True
        '
        'gridPobMenos40Completo
        '
        Me.gridPobMenos40Completo.Caption = "Pob."
        Me.gridPobMenos40Completo.Columns.Add(Me.colPorcenPob40Completo)
        Me.gridPobMenos40Completo.Columns.Add(Me.colPob40Completo)
        Me.gridPobMenos40Completo.Name = "gridPobMenos40Completo"
        Me.gridPobMenos40Completo.VisibleIndex = 1
        Me.gridPobMenos40Completo.Width = 75
        '
        'colPorcenPob40Completo
        '
        Me.colPorcenPob40Completo.DisplayFormat.FormatString = "p"
        Me.colPorcenPob40Completo.DisplayFormat.FormatType = DevExpress.Utils.FormatType.Numeric
        Me.colPorcenPob40Completo.FieldName = "PorcenPob40Completo"
        Me.colPorcenPob40Completo.Name = "colPorcenPob40Completo"
        Me.colPorcenPob40Completo.OptionsColumn.ShowCaption = False
        Me.colPorcenPob40Completo.Visible = True
        '
        'colPob40Completo
        '
        Me.colPob40Completo.FieldName = "Pob40Completo"
        Me.colPob40Completo.Name = "colPob40Completo"
        Me.colPob40Completo.OptionsColumn.ShowCaption = False
        Me.colPob40Completo.RowIndex = 1
        Me.colPob40Completo.Visible = True
        '
        'gridMenos45Completo
        '
        Me.gridMenos45Completo.Caption = "<45min"
        Me.gridMenos45Completo.Children.AddRange(New DevExpress.XtraGrid.Views.BandedGrid.GridBand() {Me.gridMercMenos45Completo, Me.gridPobMenos45Completo})
        Me.gridMenos45Completo.Name = "gridMenos45Completo"
        Me.gridMenos45Completo.VisibleIndex = 9
        Me.gridMenos45Completo.Width = 150
        '
        'gridMercMenos45Completo
        '
        Me.gridMercMenos45Completo.Caption = "Merc."
        Me.gridMercMenos45Completo.Columns.Add(Me.colPorcenMerc45Completo)
        Me.gridMercMenos45Completo.Columns.Add(Me.colMerc45Completo)
        Me.gridMercMenos45Completo.Name = "gridMercMenos45Completo"
        Me.gridMercMenos45Completo.VisibleIndex = 0
        Me.gridMercMenos45Completo.Width = 75
        '
        'colPorcenMerc45Completo
        '
        Me.colPorcenMerc45Completo.DisplayFormat.FormatString = "p"
        Me.colPorcenMerc45Completo.DisplayFormat.FormatType = DevExpress.Utils.FormatType.Numeric
        Me.colPorcenMerc45Completo.FieldName = "PorcenMerc45Completo"
        Me.colPorcenMerc45Completo.Name = "colPorcenMerc45Completo"
        Me.colPorcenMerc45Completo.OptionsColumn.ShowCaption = False
        Me.colPorcenMerc45Completo.Visible = True
        '
        'colMerc45Completo
        '
        Me.colMerc45Completo.FieldName = "Merc45Completo"
        Me.colMerc45Completo.Name = "colMerc45Completo"
        Me.colMerc45Completo.OptionsColumn.ShowCaption = False
        Me.colMerc45Completo.RowIndex = 1
        Me.colMerc45Completo.Visible = True
        '
        'gridPobMenos45Completo
        '
        Me.gridPobMenos45Completo.Caption = "Pob."
        Me.gridPobMenos45Completo.Columns.Add(Me.colPorcenPob45Completo)
        Me.gridPobMenos45Completo.Columns.Add(Me.colPob45Completo)
        Me.gridPobMenos45Completo.Name = "gridPobMenos45Completo"
        Me.gridPobMenos45Completo.VisibleIndex = 1
        Me.gridPobMenos45Completo.Width = 75
        '
        'colPorcenPob45Completo
        '
        Me.colPorcenPob45Completo.DisplayFormat.FormatString = "p"
        Me.colPorcenPob45Completo.DisplayFormat.FormatType = DevExpress.Utils.FormatType.Numeric
        Me.colPorcenPob45Completo.FieldName = "PorcenPob45Completo"
        Me.colPorcenPob45Completo.Name = "colPorcenPob45Completo"
        Me.colPorcenPob45Completo.OptionsColumn.ShowCaption = False
        Me.colPorcenPob45Completo.Visible = True
        '
        'colPob45Completo
        '
        Me.colPob45Completo.FieldName = "Pob45Completo"
        Me.colPob45Completo.Name = "colPob45Completo"
        Me.colPob45Completo.OptionsColumn.ShowCaption = False
        Me.colPob45Completo.RowIndex = 1
        Me.colPob45Completo.Visible = True
        '
        'gridMenos50Completo
        '
        Me.gridMenos50Completo.Caption = "<50min"
        Me.gridMenos50Completo.Children.AddRange(New DevExpress.XtraGrid.Views.BandedGrid.GridBand() {Me.gridMercMenos50Completo, Me.gridPobMenos50Completo})
        Me.gridMenos50Completo.Name = "gridMenos50Completo"
        Me.gridMenos50Completo.VisibleIndex = 10
        Me.gridMenos50Completo.Width = 150
        '
        'gridMercMenos50Completo
        '
        Me.gridMercMenos50Completo.Caption = "Merc."
        Me.gridMercMenos50Completo.Columns.Add(Me.colPorcenMerc50Completo)
        Me.gridMercMenos50Completo.Columns.Add(Me.colMerc50Completo)
        Me.gridMercMenos50Completo.Name = "gridMercMenos50Completo"
        Me.gridMercMenos50Completo.VisibleIndex = 0
        Me.gridMercMenos50Completo.Width = 75
        '
        'colPorcenMerc50Completo
        '
        Me.colPorcenMerc50Completo.DisplayFormat.FormatString = "p"
        Me.colPorcenMerc50Completo.DisplayFormat.FormatType = DevExpress.Utils.FormatType.Numeric
        Me.colPorcenMerc50Completo.FieldName = "PorcenMerc50Completo"
        Me.colPorcenMerc50Completo.Name = "colPorcenMerc50Completo"
        Me.colPorcenMerc50Completo.OptionsColumn.ShowCaption = False
        Me.colPorcenMerc50Completo.Visible = True
        '
        'colMerc50Completo
        '
        Me.colMerc50Completo.FieldName = "Merc50Completo"
        Me.colMerc50Completo.Name = "colMerc50Completo"
        Me.colMerc50Completo.OptionsColumn.ShowCaption = False
        Me.colMerc50Completo.RowIndex = 1
        Me.colMerc50Completo.Visible = True
        '
        'gridPobMenos50Completo
        '
        Me.gridPobMenos50Completo.Caption = "Pob."
        Me.gridPobMenos50Completo.Columns.Add(Me.colPorcenPob50Completo)
        Me.gridPobMenos50Completo.Columns.Add(Me.colPob50Completo)
        Me.gridPobMenos50Completo.Name = "gridPobMenos50Completo"
        Me.gridPobMenos50Completo.VisibleIndex = 1
        Me.gridPobMenos50Completo.Width = 75
        '
        'colPorcenPob50Completo
        '
        Me.colPorcenPob50Completo.DisplayFormat.FormatString = "p"
        Me.colPorcenPob50Completo.DisplayFormat.FormatType = DevExpress.Utils.FormatType.Numeric
        Me.colPorcenPob50Completo.FieldName = "PorcenPob50Completo"
        Me.colPorcenPob50Completo.Name = "colPorcenPob50Completo"
        Me.colPorcenPob50Completo.OptionsColumn.ShowCaption = False
        Me.colPorcenPob50Completo.Visible = True
        '
        'colPob50Completo
        '
        Me.colPob50Completo.FieldName = "Pob50Completo"
        Me.colPob50Completo.Name = "colPob50Completo"
        Me.colPob50Completo.OptionsColumn.ShowCaption = False
        Me.colPob50Completo.RowIndex = 1
        Me.colPob50Completo.Visible = True
        '
        'gridMenos55Completo
        '
        Me.gridMenos55Completo.Caption = "<55min"
        Me.gridMenos55Completo.Children.AddRange(New DevExpress.XtraGrid.Views.BandedGrid.GridBand() {Me.gridMercMenos55Completo, Me.gridPobMenos55Completo})
        Me.gridMenos55Completo.Name = "gridMenos55Completo"
        Me.gridMenos55Completo.VisibleIndex = 11
        Me.gridMenos55Completo.Width = 150
        '
        'gridMercMenos55Completo
        '
        Me.gridMercMenos55Completo.Caption = "Merc."
        Me.gridMercMenos55Completo.Columns.Add(Me.colPorcenMerc55Completo)
        Me.gridMercMenos55Completo.Columns.Add(Me.colMerc55Completo)
        Me.gridMercMenos55Completo.Name = "gridMercMenos55Completo"
        Me.gridMercMenos55Completo.VisibleIndex = 0
        Me.gridMercMenos55Completo.Width = 75
        '
        'colPorcenMerc55Completo
        '
        Me.colPorcenMerc55Completo.DisplayFormat.FormatString = "p"
        Me.colPorcenMerc55Completo.DisplayFormat.FormatType = DevExpress.Utils.FormatType.Numeric
        Me.colPorcenMerc55Completo.FieldName = "PorcenMerc55Completo"
        Me.colPorcenMerc55Completo.Name = "colPorcenMerc55Completo"
        Me.colPorcenMerc55Completo.OptionsColumn.ShowCaption = False
        Me.colPorcenMerc55Completo.Visible = True
        '
        'colMerc55Completo
        '
        Me.colMerc55Completo.FieldName = "Merc55Completo"
        Me.colMerc55Completo.Name = "colMerc55Completo"
        Me.colMerc55Completo.OptionsColumn.ShowCaption = False
        Me.colMerc55Completo.RowIndex = 1
        Me.colMerc55Completo.Visible = True
        '
        'gridPobMenos55Completo
        '
        Me.gridPobMenos55Completo.Caption = "Pob."
        Me.gridPobMenos55Completo.Columns.Add(Me.colPorcenPob55Completo)
        Me.gridPobMenos55Completo.Columns.Add(Me.colPob55Completo)
        Me.gridPobMenos55Completo.Name = "gridPobMenos55Completo"
        Me.gridPobMenos55Completo.VisibleIndex = 1
        Me.gridPobMenos55Completo.Width = 75
        '
        'colPorcenPob55Completo
        '
        Me.colPorcenPob55Completo.DisplayFormat.FormatString = "p"
        Me.colPorcenPob55Completo.DisplayFormat.FormatType = DevExpress.Utils.FormatType.Numeric
        Me.colPorcenPob55Completo.FieldName = "PorcenPob55Completo"
        Me.colPorcenPob55Completo.Name = "colPorcenPob55Completo"
        Me.colPorcenPob55Completo.OptionsColumn.ShowCaption = False
        Me.colPorcenPob55Completo.Visible = True
        '
        'colPob55Completo
        '
        Me.colPob55Completo.FieldName = "Pob55Completo"
        Me.colPob55Completo.Name = "colPob55Completo"
        Me.colPob55Completo.OptionsColumn.ShowCaption = False
        Me.colPob55Completo.RowIndex = 1
        Me.colPob55Completo.Visible = True
        '
        'gridMenos60Completo
        '
        Me.gridMenos60Completo.Caption = "<60min"
        Me.gridMenos60Completo.Children.AddRange(New DevExpress.XtraGrid.Views.BandedGrid.GridBand() {Me.gridMercMenos60Completo, Me.gridPobMenos60Completo})
        Me.gridMenos60Completo.Name = "gridMenos60Completo"
        Me.gridMenos60Completo.VisibleIndex = 12
        Me.gridMenos60Completo.Width = 150
        '
        'gridMercMenos60Completo
        '
        Me.gridMercMenos60Completo.Caption = "Merc."
        Me.gridMercMenos60Completo.Columns.Add(Me.colPorcenMerc60Completo)
        Me.gridMercMenos60Completo.Columns.Add(Me.colMerc60Completo)
        Me.gridMercMenos60Completo.Name = "gridMercMenos60Completo"
        Me.gridMercMenos60Completo.VisibleIndex = 0
        Me.gridMercMenos60Completo.Width = 75
        '
        'colPorcenMerc60Completo
        '
        Me.colPorcenMerc60Completo.DisplayFormat.FormatString = "p"
        Me.colPorcenMerc60Completo.DisplayFormat.FormatType = DevExpress.Utils.FormatType.Numeric
        Me.colPorcenMerc60Completo.FieldName = "PorcenMerc60Completo"
        Me.colPorcenMerc60Completo.Name = "colPorcenMerc60Completo"
        Me.colPorcenMerc60Completo.OptionsColumn.ShowCaption = False
        Me.colPorcenMerc60Completo.Visible = True
        '
        'colMerc60Completo
        '
        Me.colMerc60Completo.FieldName = "Merc60Completo"
        Me.colMerc60Completo.Name = "colMerc60Completo"
        Me.colMerc60Completo.OptionsColumn.ShowCaption = False
        Me.colMerc60Completo.RowIndex = 1
        Me.colMerc60Completo.Visible = True
        '
        'gridPobMenos60Completo
        '
        Me.gridPobMenos60Completo.Caption = "Pob."
        Me.gridPobMenos60Completo.Columns.Add(Me.colPorcenPob60Completo)
        Me.gridPobMenos60Completo.Columns.Add(Me.colPob60Completo)
        Me.gridPobMenos60Completo.Name = "gridPobMenos60Completo"
        Me.gridPobMenos60Completo.VisibleIndex = 1
        Me.gridPobMenos60Completo.Width = 75
        '
        'colPorcenPob60Completo
        '
        Me.colPorcenPob60Completo.DisplayFormat.FormatString = "p"
        Me.colPorcenPob60Completo.DisplayFormat.FormatType = DevExpress.Utils.FormatType.Numeric
        Me.colPorcenPob60Completo.FieldName = "PorcenPob60Completo"
        Me.colPorcenPob60Completo.Name = "colPorcenPob60Completo"
        Me.colPorcenPob60Completo.OptionsColumn.ShowCaption = False
        Me.colPorcenPob60Completo.Visible = True
        '
        'colPob60Completo
        '
        Me.colPob60Completo.FieldName = "Pob60Completo"
        Me.colPob60Completo.Name = "colPob60Completo"
        Me.colPob60Completo.OptionsColumn.ShowCaption = False
        Me.colPob60Completo.RowIndex = 1
        Me.colPob60Completo.Visible = True
        '
        'gridMas60Completo
        '
        Me.gridMas60Completo.Caption = "Resto"
        Me.gridMas60Completo.Children.AddRange(New DevExpress.XtraGrid.Views.BandedGrid.GridBand() {Me.gridMercMas60Completo, Me.gridPobMas60Completo})
        Me.gridMas60Completo.Name = "gridMas60Completo"
        Me.gridMas60Completo.VisibleIndex = 13
        Me.gridMas60Completo.Width = 150
        '
        'gridMercMas60Completo
        '
        Me.gridMercMas60Completo.Caption = "Merc."
        Me.gridMercMas60Completo.Columns.Add(Me.colPorcenMercMas60Completo)
        Me.gridMercMas60Completo.Columns.Add(Me.colMercMas60Completo)
        Me.gridMercMas60Completo.Name = "gridMercMas60Completo"
        Me.gridMercMas60Completo.VisibleIndex = 0
        Me.gridMercMas60Completo.Width = 75
        '
        'colPorcenMercMas60Completo
        '
        Me.colPorcenMercMas60Completo.DisplayFormat.FormatString = "p"
        Me.colPorcenMercMas60Completo.DisplayFormat.FormatType = DevExpress.Utils.FormatType.Numeric
        Me.colPorcenMercMas60Completo.FieldName = "PorcenMercMas60Completo"
        Me.colPorcenMercMas60Completo.Name = "colPorcenMercMas60Completo"
        Me.colPorcenMercMas60Completo.OptionsColumn.ShowCaption = False
        Me.colPorcenMercMas60Completo.Visible = True
        '
        'colMercMas60Completo
        '
        Me.colMercMas60Completo.FieldName = "MercMas60Completo"
        Me.colMercMas60Completo.Name = "colMercMas60Completo"
        Me.colMercMas60Completo.OptionsColumn.ShowCaption = False
        Me.colMercMas60Completo.RowIndex = 1
        Me.colMercMas60Completo.Visible = True
        '
        'gridPobMas60Completo
        '
        Me.gridPobMas60Completo.Caption = "Pob."
        Me.gridPobMas60Completo.Columns.Add(Me.colPorcenPobMas60Completo)
        Me.gridPobMas60Completo.Columns.Add(Me.colPobMas60Completo)
        Me.gridPobMas60Completo.Name = "gridPobMas60Completo"
        Me.gridPobMas60Completo.VisibleIndex = 1
        Me.gridPobMas60Completo.Width = 75
        '
        'colPorcenPobMas60Completo
        '
        Me.colPorcenPobMas60Completo.DisplayFormat.FormatString = "p"
        Me.colPorcenPobMas60Completo.DisplayFormat.FormatType = DevExpress.Utils.FormatType.Numeric
        Me.colPorcenPobMas60Completo.FieldName = "PorcenPobMas60Completo"
        Me.colPorcenPobMas60Completo.Name = "colPorcenPobMas60Completo"
        Me.colPorcenPobMas60Completo.OptionsColumn.ShowCaption = False
        Me.colPorcenPobMas60Completo.Visible = True
        '
        'colPobMas60Completo
        '
        Me.colPobMas60Completo.FieldName = "PobMas60Completo"
        Me.colPobMas60Completo.Name = "colPobMas60Completo"
        Me.colPobMas60Completo.OptionsColumn.ShowCaption = False
        Me.colPobMas60Completo.RowIndex = 1
        Me.colPobMas60Completo.Visible = True
        '
        'SplitContainerControl1
        '
        Me.SplitContainerControl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainerControl1.Horizontal = False
        Me.SplitContainerControl1.Location = New System.Drawing.Point(0, 0)
        Me.SplitContainerControl1.Name = "SplitContainerControl1"
        Me.SplitContainerControl1.Panel1.Controls.Add(Me.grdDatosCompletos)
        Me.SplitContainerControl1.Panel1.Controls.Add(Me.gridControlCompleto)
        Me.SplitContainerControl1.Panel1.Text = "Panel1"
        Me.SplitContainerControl1.Panel2.Controls.Add(Me.grdDatosSeleccion)
        Me.SplitContainerControl1.Panel2.Controls.Add(Me.gridControlSeleccion)
        Me.SplitContainerControl1.Panel2.Text = "Panel2"
        Me.SplitContainerControl1.Size = New System.Drawing.Size(774, 652)
        Me.SplitContainerControl1.SplitterPosition = 357
        Me.SplitContainerControl1.TabIndex = 18
        Me.SplitContainerControl1.Text = "SplitContainerControl1"
        '
        'grdDatosSeleccion
        '
        Me.grdDatosSeleccion.Dock = System.Windows.Forms.DockStyle.Top
        Me.grdDatosSeleccion.Location = New System.Drawing.Point(0, 0)
        Me.grdDatosSeleccion.MainView = Me.grvDatosSeleccion
        Me.grdDatosSeleccion.Name = "grdDatosSeleccion"
        Me.grdDatosSeleccion.Size = New System.Drawing.Size(774, 114)
        Me.grdDatosSeleccion.TabIndex = 18
        Me.grdDatosSeleccion.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.grvDatosSeleccion})
        Me.grdDatosSeleccion.Visible = False
        '
        'grvDatosSeleccion
        '
        Me.grvDatosSeleccion.FocusRectStyle = DevExpress.XtraGrid.Views.Grid.DrawFocusRectStyle.RowFocus
        Me.grvDatosSeleccion.GridControl = Me.grdDatosSeleccion
        Me.grvDatosSeleccion.Name = "grvDatosSeleccion"
        Me.grvDatosSeleccion.OptionsBehavior.AllowAddRows = DevExpress.Utils.DefaultBoolean.[False]
        Me.grvDatosSeleccion.OptionsBehavior.AllowDeleteRows = DevExpress.Utils.DefaultBoolean.[False]
        Me.grvDatosSeleccion.OptionsBehavior.ReadOnly = True
        Me.grvDatosSeleccion.OptionsSelection.UseIndicatorForSelection = False
        Me.grvDatosSeleccion.OptionsView.ColumnAutoWidth = False
        Me.grvDatosSeleccion.OptionsView.EnableAppearanceEvenRow = True
        Me.grvDatosSeleccion.OptionsView.EnableAppearanceOddRow = True
        Me.grvDatosSeleccion.OptionsView.ShowGroupPanel = False
        '
        'gridControlSeleccion
        '
        Me.gridControlSeleccion.Dock = System.Windows.Forms.DockStyle.Fill
        Me.gridControlSeleccion.Location = New System.Drawing.Point(0, 0)
        Me.gridControlSeleccion.MainView = Me.advControlSeleccion
        Me.gridControlSeleccion.Name = "gridControlSeleccion"
        Me.gridControlSeleccion.Size = New System.Drawing.Size(774, 285)
        Me.gridControlSeleccion.TabIndex = 19
        Me.gridControlSeleccion.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.advControlSeleccion})
        '
        'advControlSeleccion
        '
        Me.advControlSeleccion.Bands.AddRange(New DevExpress.XtraGrid.Views.BandedGrid.GridBand() {Me.gridMarcaSeleccion, Me.gridMenos5Seleccion, Me.gridMenos10Seleccion, Me.gridMenos15Seleccion, Me.gridMenos20Seleccion, Me.gridMenos25Seleccion, Me.gridMenos30Seleccion, Me.gridMenos35Seleccion, Me.gridMenos40Seleccion, Me.gridMenos45Seleccion, Me.gridMenos50Seleccion, Me.gridMenos55Seleccion, Me.gridMenos60Seleccion, Me.gridMas60Seleccion})
        Me.advControlSeleccion.Columns.AddRange(New DevExpress.XtraGrid.Views.BandedGrid.BandedGridColumn() {Me.colMarcaSeleccion, Me.colPorcenMerc5Seleccion, Me.colPorcenPob5Seleccion, Me.colMerc5Seleccion, Me.colPob5Seleccion, Me.colPorcenMerc10Seleccion, Me.colPorcenPob10Seleccion, Me.colMerc10Seleccion, Me.colPob10Seleccion, Me.colPorcenMerc15Seleccion, Me.colPorcenPob15Seleccion, Me.colMerc15Seleccion, Me.colPob15Seleccion, Me.colPorcenMerc20Seleccion, Me.colPorcenPob20Seleccion, Me.colMerc20Seleccion, Me.colPob20Seleccion, Me.colPorcenMerc25Seleccion, Me.colPorcenPob25Seleccion, Me.colMerc25Seleccion, Me.colPob25Seleccion, Me.colPorcenMerc30Seleccion, Me.colPorcenPob30Seleccion, Me.colMerc30Seleccion, Me.colPob30Seleccion, Me.colPorcenMerc35Seleccion, Me.colPorcenPob35Seleccion, Me.colMerc35Seleccion, Me.colPob35Seleccion, Me.colPorcenMerc40Seleccion, Me.colPorcenPob40Seleccion, Me.colMerc40Seleccion, Me.colPob40Seleccion, Me.colPorcenMerc45Seleccion, Me.colPorcenPob45Seleccion, Me.colMerc45Seleccion, Me.colPob45Seleccion, Me.colPorcenMerc50Seleccion, Me.colPorcenPob50Seleccion, Me.colMerc50Seleccion, Me.colPob50Seleccion, Me.colPorcenMerc55Seleccion, Me.colPorcenPob55Seleccion, Me.colMerc55Seleccion, Me.colPob55Seleccion, Me.colPorcenMerc60Seleccion, Me.colPorcenPob60Seleccion, Me.colMerc60Seleccion, Me.colPob60Seleccion, Me.colPorcenMercMas60Seleccion, Me.colPorcenPobMas60Seleccion, Me.colMercMas60Seleccion, Me.colPobMas60Seleccion})
        Me.advControlSeleccion.GridControl = Me.gridControlSeleccion
        Me.advControlSeleccion.Name = "advControlSeleccion"
        Me.advControlSeleccion.OptionsBehavior.AllowAddRows = DevExpress.Utils.DefaultBoolean.[False]
        Me.advControlSeleccion.OptionsBehavior.AllowDeleteRows = DevExpress.Utils.DefaultBoolean.[False]
        Me.advControlSeleccion.OptionsBehavior.Editable = False
        Me.advControlSeleccion.OptionsView.EnableAppearanceEvenRow = True
        Me.advControlSeleccion.OptionsView.EnableAppearanceOddRow = True
        Me.advControlSeleccion.OptionsView.ShowColumnHeaders = False
        Me.advControlSeleccion.OptionsView.ShowGroupPanel = False
        Me.advControlSeleccion.RowSeparatorHeight = 1
        '
        'gridMarcaSeleccion
        '
        Me.gridMarcaSeleccion.Caption = "Marca"
        Me.gridMarcaSeleccion.Columns.Add(Me.colMarcaSeleccion)
        Me.gridMarcaSeleccion.Name = "gridMarcaSeleccion"
        Me.gridMarcaSeleccion.VisibleIndex = 0
        Me.gridMarcaSeleccion.Width = 75
        '
        'colMarcaSeleccion
        '
        Me.colMarcaSeleccion.FieldName = "MarcaSeleccion"
        Me.colMarcaSeleccion.Name = "colMarcaSeleccion"
        Me.colMarcaSeleccion.OptionsColumn.ShowCaption = False
        Me.colMarcaSeleccion.Visible = True
        '
        'gridMenos5Seleccion
        '
        Me.gridMenos5Seleccion.Caption = "<5min"
        Me.gridMenos5Seleccion.Children.AddRange(New DevExpress.XtraGrid.Views.BandedGrid.GridBand() {Me.gridMercMenos5Seleccion, Me.gridPobMenos5Seleccion})
        Me.gridMenos5Seleccion.Name = "gridMenos5Seleccion"
        Me.gridMenos5Seleccion.VisibleIndex = 1
        Me.gridMenos5Seleccion.Width = 150
        '
        'gridMercMenos5Seleccion
        '
        Me.gridMercMenos5Seleccion.Caption = "Merc."
        Me.gridMercMenos5Seleccion.Columns.Add(Me.colPorcenMerc5Seleccion)
        Me.gridMercMenos5Seleccion.Columns.Add(Me.colMerc5Seleccion)
        Me.gridMercMenos5Seleccion.Name = "gridMercMenos5Seleccion"
        Me.gridMercMenos5Seleccion.VisibleIndex = 0
        Me.gridMercMenos5Seleccion.Width = 75
        '
        'colPorcenMerc5Seleccion
        '
        Me.colPorcenMerc5Seleccion.DisplayFormat.FormatString = "p"
        Me.colPorcenMerc5Seleccion.DisplayFormat.FormatType = DevExpress.Utils.FormatType.Numeric
        Me.colPorcenMerc5Seleccion.FieldName = "PorcenMerc5Seleccion"
        Me.colPorcenMerc5Seleccion.Name = "colPorcenMerc5Seleccion"
        Me.colPorcenMerc5Seleccion.OptionsColumn.ShowCaption = False
        Me.colPorcenMerc5Seleccion.Visible = True
        '
        'colMerc5Seleccion
        '
        Me.colMerc5Seleccion.FieldName = "Merc5Seleccion"
        Me.colMerc5Seleccion.Name = "colMerc5Seleccion"
        Me.colMerc5Seleccion.OptionsColumn.ShowCaption = False
        Me.colMerc5Seleccion.RowIndex = 1
        Me.colMerc5Seleccion.Visible = True
        '
        'gridPobMenos5Seleccion
        '
        Me.gridPobMenos5Seleccion.Caption = "Pob."
        Me.gridPobMenos5Seleccion.Columns.Add(Me.colPorcenPob5Seleccion)
        Me.gridPobMenos5Seleccion.Columns.Add(Me.colPob5Seleccion)
        Me.gridPobMenos5Seleccion.Name = "gridPobMenos5Seleccion"
        Me.gridPobMenos5Seleccion.VisibleIndex = 1
        Me.gridPobMenos5Seleccion.Width = 75
        '
        'colPorcenPob5Seleccion
        '
        Me.colPorcenPob5Seleccion.DisplayFormat.FormatString = "p"
        Me.colPorcenPob5Seleccion.DisplayFormat.FormatType = DevExpress.Utils.FormatType.Numeric
        Me.colPorcenPob5Seleccion.FieldName = "PorcenPob5Seleccion"
        Me.colPorcenPob5Seleccion.Name = "colPorcenPob5Seleccion"
        Me.colPorcenPob5Seleccion.OptionsColumn.ShowCaption = False
        Me.colPorcenPob5Seleccion.Visible = True
        '
        'colPob5Seleccion
        '
        Me.colPob5Seleccion.FieldName = "Pob5Seleccion"
        Me.colPob5Seleccion.Name = "colPob5Seleccion"
        Me.colPob5Seleccion.OptionsColumn.ShowCaption = False
        Me.colPob5Seleccion.RowIndex = 1
        Me.colPob5Seleccion.Visible = True
        '
        'gridMenos10Seleccion
        '
        Me.gridMenos10Seleccion.Caption = "<10min"
        Me.gridMenos10Seleccion.Children.AddRange(New DevExpress.XtraGrid.Views.BandedGrid.GridBand() {Me.gridMercMenos10Seleccion, Me.gridPobMenos10Seleccion})
        Me.gridMenos10Seleccion.Name = "gridMenos10Seleccion"
        Me.gridMenos10Seleccion.VisibleIndex = 2
        Me.gridMenos10Seleccion.Width = 150
        '
        'gridMercMenos10Seleccion
        '
        Me.gridMercMenos10Seleccion.Caption = "Merc."
        Me.gridMercMenos10Seleccion.Columns.Add(Me.colPorcenMerc10Seleccion)
        Me.gridMercMenos10Seleccion.Columns.Add(Me.colMerc10Seleccion)
        Me.gridMercMenos10Seleccion.Name = "gridMercMenos10Seleccion"
        Me.gridMercMenos10Seleccion.VisibleIndex = 0
        Me.gridMercMenos10Seleccion.Width = 75
        '
        'colPorcenMerc10Seleccion
        '
        Me.colPorcenMerc10Seleccion.DisplayFormat.FormatString = "p"
        Me.colPorcenMerc10Seleccion.DisplayFormat.FormatType = DevExpress.Utils.FormatType.Numeric
        Me.colPorcenMerc10Seleccion.FieldName = "PorcenMerc10Seleccion"
        Me.colPorcenMerc10Seleccion.Name = "colPorcenMerc10Seleccion"
        Me.colPorcenMerc10Seleccion.OptionsColumn.ShowCaption = False
        Me.colPorcenMerc10Seleccion.Visible = True
        '
        'colMerc10Seleccion
        '
        Me.colMerc10Seleccion.FieldName = "Merc10Seleccion"
        Me.colMerc10Seleccion.Name = "colMerc10Seleccion"
        Me.colMerc10Seleccion.OptionsColumn.ShowCaption = False
        Me.colMerc10Seleccion.RowIndex = 1
        Me.colMerc10Seleccion.Visible = True
        '
        'gridPobMenos10Seleccion
        '
        Me.gridPobMenos10Seleccion.Caption = "Pob."
        Me.gridPobMenos10Seleccion.Columns.Add(Me.colPorcenPob10Seleccion)
        Me.gridPobMenos10Seleccion.Columns.Add(Me.colPob10Seleccion)
        Me.gridPobMenos10Seleccion.Name = "gridPobMenos10Seleccion"
        Me.gridPobMenos10Seleccion.VisibleIndex = 1
        Me.gridPobMenos10Seleccion.Width = 75
        '
        'colPorcenPob10Seleccion
        '
        Me.colPorcenPob10Seleccion.DisplayFormat.FormatString = "p"
        Me.colPorcenPob10Seleccion.DisplayFormat.FormatType = DevExpress.Utils.FormatType.Numeric
        Me.colPorcenPob10Seleccion.FieldName = "PorcenPob10Seleccion"
        Me.colPorcenPob10Seleccion.Name = "colPorcenPob10Seleccion"
        Me.colPorcenPob10Seleccion.OptionsColumn.ShowCaption = False
        Me.colPorcenPob10Seleccion.Visible = True
        '
        'colPob10Seleccion
        '
        Me.colPob10Seleccion.FieldName = "Pob10Seleccion"
        Me.colPob10Seleccion.Name = "colPob10Seleccion"
        Me.colPob10Seleccion.OptionsColumn.ShowCaption = False
        Me.colPob10Seleccion.RowIndex = 1
        Me.colPob10Seleccion.Visible = True
        '
        'gridMenos15Seleccion
        '
        Me.gridMenos15Seleccion.Caption = "<15min"
        Me.gridMenos15Seleccion.Children.AddRange(New DevExpress.XtraGrid.Views.BandedGrid.GridBand() {Me.gridMercMenos15Seleccion, Me.gridPobMenos15Seleccion})
        Me.gridMenos15Seleccion.Name = "gridMenos15Seleccion"
        Me.gridMenos15Seleccion.VisibleIndex = 3
        Me.gridMenos15Seleccion.Width = 150
        '
        'gridMercMenos15Seleccion
        '
        Me.gridMercMenos15Seleccion.Caption = "Merc."
        Me.gridMercMenos15Seleccion.Columns.Add(Me.colPorcenMerc15Seleccion)
        Me.gridMercMenos15Seleccion.Columns.Add(Me.colMerc15Seleccion)
        Me.gridMercMenos15Seleccion.Name = "gridMercMenos15Seleccion"
        Me.gridMercMenos15Seleccion.VisibleIndex = 0
        Me.gridMercMenos15Seleccion.Width = 75
        '
        'colPorcenMerc15Seleccion
        '
        Me.colPorcenMerc15Seleccion.DisplayFormat.FormatString = "p"
        Me.colPorcenMerc15Seleccion.DisplayFormat.FormatType = DevExpress.Utils.FormatType.Numeric
        Me.colPorcenMerc15Seleccion.FieldName = "PorcenMerc15Seleccion"
        Me.colPorcenMerc15Seleccion.Name = "colPorcenMerc15Seleccion"
        Me.colPorcenMerc15Seleccion.OptionsColumn.ShowCaption = False
        Me.colPorcenMerc15Seleccion.Visible = True
        '
        'colMerc15Seleccion
        '
        Me.colMerc15Seleccion.FieldName = "Merc15Seleccion"
        Me.colMerc15Seleccion.Name = "colMerc15Seleccion"
        Me.colMerc15Seleccion.OptionsColumn.ShowCaption = False
        Me.colMerc15Seleccion.RowIndex = 1
        Me.colMerc15Seleccion.Visible = True
        '
        'gridPobMenos15Seleccion
        '
        Me.gridPobMenos15Seleccion.Caption = "Pob."
        Me.gridPobMenos15Seleccion.Columns.Add(Me.colPorcenPob15Seleccion)
        Me.gridPobMenos15Seleccion.Columns.Add(Me.colPob15Seleccion)
        Me.gridPobMenos15Seleccion.Name = "gridPobMenos15Seleccion"
        Me.gridPobMenos15Seleccion.VisibleIndex = 1
        Me.gridPobMenos15Seleccion.Width = 75
        '
        'colPorcenPob15Seleccion
        '
        Me.colPorcenPob15Seleccion.DisplayFormat.FormatString = "p"
        Me.colPorcenPob15Seleccion.DisplayFormat.FormatType = DevExpress.Utils.FormatType.Numeric
        Me.colPorcenPob15Seleccion.FieldName = "PorcenPob15Seleccion"
        Me.colPorcenPob15Seleccion.Name = "colPorcenPob15Seleccion"
        Me.colPorcenPob15Seleccion.OptionsColumn.ShowCaption = False
        Me.colPorcenPob15Seleccion.Visible = True
        '
        'colPob15Seleccion
        '
        Me.colPob15Seleccion.FieldName = "Pob15Seleccion"
        Me.colPob15Seleccion.Name = "colPob15Seleccion"
        Me.colPob15Seleccion.OptionsColumn.ShowCaption = False
        Me.colPob15Seleccion.RowIndex = 1
        Me.colPob15Seleccion.Visible = True
        '
        'gridMenos20Seleccion
        '
        Me.gridMenos20Seleccion.Caption = "<20min"
        Me.gridMenos20Seleccion.Children.AddRange(New DevExpress.XtraGrid.Views.BandedGrid.GridBand() {Me.gridMercMenos20Seleccion, Me.gridPobMenos20Seleccion})
        Me.gridMenos20Seleccion.Name = "gridMenos20Seleccion"
        Me.gridMenos20Seleccion.VisibleIndex = 4
        Me.gridMenos20Seleccion.Width = 150
        '
        'gridMercMenos20Seleccion
        '
        Me.gridMercMenos20Seleccion.Caption = "Merc."
        Me.gridMercMenos20Seleccion.Columns.Add(Me.colPorcenMerc20Seleccion)
        Me.gridMercMenos20Seleccion.Columns.Add(Me.colMerc20Seleccion)
        Me.gridMercMenos20Seleccion.Name = "gridMercMenos20Seleccion"
        Me.gridMercMenos20Seleccion.VisibleIndex = 0
        Me.gridMercMenos20Seleccion.Width = 75
        '
        'colPorcenMerc20Seleccion
        '
        Me.colPorcenMerc20Seleccion.DisplayFormat.FormatString = "p"
        Me.colPorcenMerc20Seleccion.DisplayFormat.FormatType = DevExpress.Utils.FormatType.Numeric
        Me.colPorcenMerc20Seleccion.FieldName = "PorcenMerc20Seleccion"
        Me.colPorcenMerc20Seleccion.Name = "colPorcenMerc20Seleccion"
        Me.colPorcenMerc20Seleccion.OptionsColumn.ShowCaption = False
        Me.colPorcenMerc20Seleccion.Visible = True
        '
        'colMerc20Seleccion
        '
        Me.colMerc20Seleccion.FieldName = "Merc20Seleccion"
        Me.colMerc20Seleccion.Name = "colMerc20Seleccion"
        Me.colMerc20Seleccion.OptionsColumn.ShowCaption = False
        Me.colMerc20Seleccion.RowIndex = 1
        Me.colMerc20Seleccion.Visible = True
        '
        'gridPobMenos20Seleccion
        '
        Me.gridPobMenos20Seleccion.Caption = "Pob."
        Me.gridPobMenos20Seleccion.Columns.Add(Me.colPorcenPob20Seleccion)
        Me.gridPobMenos20Seleccion.Columns.Add(Me.colPob20Seleccion)
        Me.gridPobMenos20Seleccion.Name = "gridPobMenos20Seleccion"
        Me.gridPobMenos20Seleccion.VisibleIndex = 1
        Me.gridPobMenos20Seleccion.Width = 75
        '
        'colPorcenPob20Seleccion
        '
        Me.colPorcenPob20Seleccion.DisplayFormat.FormatString = "p"
        Me.colPorcenPob20Seleccion.DisplayFormat.FormatType = DevExpress.Utils.FormatType.Numeric
        Me.colPorcenPob20Seleccion.FieldName = "PorcenPob20Seleccion"
        Me.colPorcenPob20Seleccion.Name = "colPorcenPob20Seleccion"
        Me.colPorcenPob20Seleccion.OptionsColumn.ShowCaption = False
        Me.colPorcenPob20Seleccion.Visible = True
        '
        'colPob20Seleccion
        '
        Me.colPob20Seleccion.DisplayFormat.FormatString = ""
        Me.colPob20Seleccion.DisplayFormat.FormatType = DevExpress.Utils.FormatType.None
        Me.colPob20Seleccion.FieldName = "Pob20Seleccion"
        Me.colPob20Seleccion.Name = "colPob20Seleccion"
        Me.colPob20Seleccion.OptionsColumn.ShowCaption = False
        Me.colPob20Seleccion.RowIndex = 1
        Me.colPob20Seleccion.Visible = True
        '
        'gridMenos25Seleccion
        '
        Me.gridMenos25Seleccion.Caption = "<25min"
        Me.gridMenos25Seleccion.Children.AddRange(New DevExpress.XtraGrid.Views.BandedGrid.GridBand() {Me.gridMercMenos25Seleccion, Me.gridPobMenos25Seleccion})
        Me.gridMenos25Seleccion.Name = "gridMenos25Seleccion"
        Me.gridMenos25Seleccion.VisibleIndex = 5
        Me.gridMenos25Seleccion.Width = 150
        '
        'gridMercMenos25Seleccion
        '
        Me.gridMercMenos25Seleccion.Caption = "Merc."
        Me.gridMercMenos25Seleccion.Columns.Add(Me.colPorcenMerc25Seleccion)
        Me.gridMercMenos25Seleccion.Columns.Add(Me.colMerc25Seleccion)
        Me.gridMercMenos25Seleccion.Name = "gridMercMenos25Seleccion"
        Me.gridMercMenos25Seleccion.VisibleIndex = 0
        Me.gridMercMenos25Seleccion.Width = 75
        '
        'colPorcenMerc25Seleccion
        '
        Me.colPorcenMerc25Seleccion.DisplayFormat.FormatString = "p"
        Me.colPorcenMerc25Seleccion.DisplayFormat.FormatType = DevExpress.Utils.FormatType.Numeric
        Me.colPorcenMerc25Seleccion.FieldName = "PorcenMerc25Seleccion"
        Me.colPorcenMerc25Seleccion.Name = "colPorcenMerc25Seleccion"
        Me.colPorcenMerc25Seleccion.OptionsColumn.ShowCaption = False
        Me.colPorcenMerc25Seleccion.Visible = True
        '
        'colMerc25Seleccion
        '
        Me.colMerc25Seleccion.FieldName = "Merc25Seleccion"
        Me.colMerc25Seleccion.Name = "colMerc25Seleccion"
        Me.colMerc25Seleccion.OptionsColumn.ShowCaption = False
        Me.colMerc25Seleccion.RowIndex = 1
        Me.colMerc25Seleccion.Visible = True
        '
        'gridPobMenos25Seleccion
        '
        Me.gridPobMenos25Seleccion.Caption = "Pob."
        Me.gridPobMenos25Seleccion.Columns.Add(Me.colPorcenPob25Seleccion)
        Me.gridPobMenos25Seleccion.Columns.Add(Me.colPob25Seleccion)
        Me.gridPobMenos25Seleccion.Name = "gridPobMenos25Seleccion"
        Me.gridPobMenos25Seleccion.VisibleIndex = 1
        Me.gridPobMenos25Seleccion.Width = 75
        '
        'colPorcenPob25Seleccion
        '
        Me.colPorcenPob25Seleccion.DisplayFormat.FormatString = "p"
        Me.colPorcenPob25Seleccion.DisplayFormat.FormatType = DevExpress.Utils.FormatType.Numeric
        Me.colPorcenPob25Seleccion.FieldName = "PorcenPob25Seleccion"
        Me.colPorcenPob25Seleccion.Name = "colPorcenPob25Seleccion"
        Me.colPorcenPob25Seleccion.OptionsColumn.ShowCaption = False
        Me.colPorcenPob25Seleccion.Visible = True
        '
        'colPob25Seleccion
        '
        Me.colPob25Seleccion.FieldName = "Pob25Seleccion"
        Me.colPob25Seleccion.Name = "colPob25Seleccion"
        Me.colPob25Seleccion.OptionsColumn.ShowCaption = False
        Me.colPob25Seleccion.RowIndex = 1
        Me.colPob25Seleccion.Visible = True
        '
        'gridMenos30Seleccion
        '
        Me.gridMenos30Seleccion.Caption = "<30min"
        Me.gridMenos30Seleccion.Children.AddRange(New DevExpress.XtraGrid.Views.BandedGrid.GridBand() {Me.gridMercMenos30Seleccion, Me.gridPobMenos30Seleccion})
        Me.gridMenos30Seleccion.Name = "gridMenos30Seleccion"
        Me.gridMenos30Seleccion.VisibleIndex = 6
        Me.gridMenos30Seleccion.Width = 150
        '
        'gridMercMenos30Seleccion
        '
        Me.gridMercMenos30Seleccion.Caption = "Merc."
        Me.gridMercMenos30Seleccion.Columns.Add(Me.colPorcenMerc30Seleccion)
        Me.gridMercMenos30Seleccion.Columns.Add(Me.colMerc30Seleccion)
        Me.gridMercMenos30Seleccion.Name = "gridMercMenos30Seleccion"
        Me.gridMercMenos30Seleccion.VisibleIndex = 0
        Me.gridMercMenos30Seleccion.Width = 75
        '
        'colPorcenMerc30Seleccion
        '
        Me.colPorcenMerc30Seleccion.DisplayFormat.FormatString = "p"
        Me.colPorcenMerc30Seleccion.DisplayFormat.FormatType = DevExpress.Utils.FormatType.Numeric
        Me.colPorcenMerc30Seleccion.FieldName = "PorcenMerc30Seleccion"
        Me.colPorcenMerc30Seleccion.Name = "colPorcenMerc30Seleccion"
        Me.colPorcenMerc30Seleccion.OptionsColumn.ShowCaption = False
        Me.colPorcenMerc30Seleccion.Visible = True
        '
        'colMerc30Seleccion
        '
        Me.colMerc30Seleccion.FieldName = "Merc30Seleccion"
        Me.colMerc30Seleccion.Name = "colMerc30Seleccion"
        Me.colMerc30Seleccion.OptionsColumn.ShowCaption = False
        Me.colMerc30Seleccion.RowIndex = 1
        Me.colMerc30Seleccion.Visible = True
        '
        'gridPobMenos30Seleccion
        '
        Me.gridPobMenos30Seleccion.Caption = "Pob."
        Me.gridPobMenos30Seleccion.Columns.Add(Me.colPorcenPob30Seleccion)
        Me.gridPobMenos30Seleccion.Columns.Add(Me.colPob30Seleccion)
        Me.gridPobMenos30Seleccion.Name = "gridPobMenos30Seleccion"
        Me.gridPobMenos30Seleccion.VisibleIndex = 1
        Me.gridPobMenos30Seleccion.Width = 75
        '
        'colPorcenPob30Seleccion
        '
        Me.colPorcenPob30Seleccion.DisplayFormat.FormatString = "p"
        Me.colPorcenPob30Seleccion.DisplayFormat.FormatType = DevExpress.Utils.FormatType.Numeric
        Me.colPorcenPob30Seleccion.FieldName = "PorcenPob30Seleccion"
        Me.colPorcenPob30Seleccion.Name = "colPorcenPob30Seleccion"
        Me.colPorcenPob30Seleccion.OptionsColumn.ShowCaption = False
        Me.colPorcenPob30Seleccion.Visible = True
        '
        'colPob30Seleccion
        '
        Me.colPob30Seleccion.FieldName = "Pob30Seleccion"
        Me.colPob30Seleccion.Name = "colPob30Seleccion"
        Me.colPob30Seleccion.OptionsColumn.ShowCaption = False
        Me.colPob30Seleccion.RowIndex = 1
        Me.colPob30Seleccion.Visible = True
        '
        'gridMenos35Seleccion
        '
        Me.gridMenos35Seleccion.Caption = "<35min"
        Me.gridMenos35Seleccion.Children.AddRange(New DevExpress.XtraGrid.Views.BandedGrid.GridBand() {Me.gridMercMenos35Seleccion, Me.gridPobMenos35Seleccion})
        Me.gridMenos35Seleccion.Name = "gridMenos35Seleccion"
        Me.gridMenos35Seleccion.VisibleIndex = 7
        Me.gridMenos35Seleccion.Width = 150
        '
        'gridMercMenos35Seleccion
        '
        Me.gridMercMenos35Seleccion.Caption = "Merc."
        Me.gridMercMenos35Seleccion.Columns.Add(Me.colPorcenMerc35Seleccion)
        Me.gridMercMenos35Seleccion.Columns.Add(Me.colMerc35Seleccion)
        Me.gridMercMenos35Seleccion.Name = "gridMercMenos35Seleccion"
        Me.gridMercMenos35Seleccion.VisibleIndex = 0
        Me.gridMercMenos35Seleccion.Width = 75
        '
        'colPorcenMerc35Seleccion
        '
        Me.colPorcenMerc35Seleccion.DisplayFormat.FormatString = "p"
        Me.colPorcenMerc35Seleccion.DisplayFormat.FormatType = DevExpress.Utils.FormatType.Numeric
        Me.colPorcenMerc35Seleccion.FieldName = "PorcenMerc35Seleccion"
        Me.colPorcenMerc35Seleccion.Name = "colPorcenMerc35Seleccion"
        Me.colPorcenMerc35Seleccion.OptionsColumn.ShowCaption = False
        Me.colPorcenMerc35Seleccion.Visible = True
        '
        'colMerc35Seleccion
        '
        Me.colMerc35Seleccion.FieldName = "Merc35Seleccion"
        Me.colMerc35Seleccion.Name = "colMerc35Seleccion"
        Me.colMerc35Seleccion.OptionsColumn.ShowCaption = False
        Me.colMerc35Seleccion.RowIndex = 1
        Me.colMerc35Seleccion.Visible = True
        '
        'gridPobMenos35Seleccion
        '
        Me.gridPobMenos35Seleccion.Caption = "Pob."
        Me.gridPobMenos35Seleccion.Columns.Add(Me.colPorcenPob35Seleccion)
        Me.gridPobMenos35Seleccion.Columns.Add(Me.colPob35Seleccion)
        Me.gridPobMenos35Seleccion.Name = "gridPobMenos35Seleccion"
        Me.gridPobMenos35Seleccion.VisibleIndex = 1
        Me.gridPobMenos35Seleccion.Width = 75
        '
        'colPorcenPob35Seleccion
        '
        Me.colPorcenPob35Seleccion.DisplayFormat.FormatString = "p"
        Me.colPorcenPob35Seleccion.DisplayFormat.FormatType = DevExpress.Utils.FormatType.Numeric
        Me.colPorcenPob35Seleccion.FieldName = "PorcenPob35Seleccion"
        Me.colPorcenPob35Seleccion.Name = "colPorcenPob35Seleccion"
        Me.colPorcenPob35Seleccion.OptionsColumn.ShowCaption = False
        Me.colPorcenPob35Seleccion.Visible = True
        '
        'colPob35Seleccion
        '
        Me.colPob35Seleccion.FieldName = "Pob35Seleccion"
        Me.colPob35Seleccion.Name = "colPob35Seleccion"
        Me.colPob35Seleccion.OptionsColumn.ShowCaption = False
        Me.colPob35Seleccion.RowIndex = 1
        Me.colPob35Seleccion.Visible = True
        '
        'gridMenos40Seleccion
        '
        Me.gridMenos40Seleccion.Caption = "<40min"
        Me.gridMenos40Seleccion.Children.AddRange(New DevExpress.XtraGrid.Views.BandedGrid.GridBand() {Me.gridMercMenos40Seleccion, Me.gridPobMenos40Seleccion})
        Me.gridMenos40Seleccion.Name = "gridMenos40Seleccion"
        Me.gridMenos40Seleccion.VisibleIndex = 8
        Me.gridMenos40Seleccion.Width = 150
        '
        'gridMercMenos40Seleccion
        '
        Me.gridMercMenos40Seleccion.Caption = "Merc."
        Me.gridMercMenos40Seleccion.Columns.Add(Me.colPorcenMerc40Seleccion)
        Me.gridMercMenos40Seleccion.Columns.Add(Me.colMerc40Seleccion)
        Me.gridMercMenos40Seleccion.Name = "gridMercMenos40Seleccion"
        Me.gridMercMenos40Seleccion.VisibleIndex = 0
        Me.gridMercMenos40Seleccion.Width = 75
        '
        'colPorcenMerc40Seleccion
        '
        Me.colPorcenMerc40Seleccion.DisplayFormat.FormatString = "p"
        Me.colPorcenMerc40Seleccion.DisplayFormat.FormatType = DevExpress.Utils.FormatType.Numeric
        Me.colPorcenMerc40Seleccion.FieldName = "PorcenMerc40Seleccion"
        Me.colPorcenMerc40Seleccion.Name = "colPorcenMerc40Seleccion"
        Me.colPorcenMerc40Seleccion.OptionsColumn.ShowCaption = False
        Me.colPorcenMerc40Seleccion.Visible = True
        '
        'colMerc40Seleccion
        '
        Me.colMerc40Seleccion.FieldName = "Merc40Seleccion"
        Me.colMerc40Seleccion.Name = "colMerc40Seleccion"
        Me.colMerc40Seleccion.OptionsColumn.ShowCaption = False
        Me.colMerc40Seleccion.RowIndex = 1
        Me.colMerc40Seleccion.Visible = True
        '
        'gridPobMenos40Seleccion
        '
        Me.gridPobMenos40Seleccion.Caption = "Pob."
        Me.gridPobMenos40Seleccion.Columns.Add(Me.colPorcenPob40Seleccion)
        Me.gridPobMenos40Seleccion.Columns.Add(Me.colPob40Seleccion)
        Me.gridPobMenos40Seleccion.Name = "gridPobMenos40Seleccion"
        Me.gridPobMenos40Seleccion.VisibleIndex = 1
        Me.gridPobMenos40Seleccion.Width = 75
        '
        'colPorcenPob40Seleccion
        '
        Me.colPorcenPob40Seleccion.DisplayFormat.FormatString = "p"
        Me.colPorcenPob40Seleccion.DisplayFormat.FormatType = DevExpress.Utils.FormatType.Numeric
        Me.colPorcenPob40Seleccion.FieldName = "PorcenPob40Seleccion"
        Me.colPorcenPob40Seleccion.Name = "colPorcenPob40Seleccion"
        Me.colPorcenPob40Seleccion.OptionsColumn.ShowCaption = False
        Me.colPorcenPob40Seleccion.Visible = True
        '
        'colPob40Seleccion
        '
        Me.colPob40Seleccion.FieldName = "Pob40Seleccion"
        Me.colPob40Seleccion.Name = "colPob40Seleccion"
        Me.colPob40Seleccion.OptionsColumn.ShowCaption = False
        Me.colPob40Seleccion.RowIndex = 1
        Me.colPob40Seleccion.Visible = True
        '
        'gridMenos45Seleccion
        '
        Me.gridMenos45Seleccion.Caption = "<45min"
        Me.gridMenos45Seleccion.Children.AddRange(New DevExpress.XtraGrid.Views.BandedGrid.GridBand() {Me.gridMercMenos45Seleccion, Me.gridPobMenos45Seleccion})
        Me.gridMenos45Seleccion.Name = "gridMenos45Seleccion"
        Me.gridMenos45Seleccion.VisibleIndex = 9
        Me.gridMenos45Seleccion.Width = 150
        '
        'gridMercMenos45Seleccion
        '
        Me.gridMercMenos45Seleccion.Caption = "Merc."
        Me.gridMercMenos45Seleccion.Columns.Add(Me.colPorcenMerc45Seleccion)
        Me.gridMercMenos45Seleccion.Columns.Add(Me.colMerc45Seleccion)
        Me.gridMercMenos45Seleccion.Name = "gridMercMenos45Seleccion"
        Me.gridMercMenos45Seleccion.VisibleIndex = 0
        Me.gridMercMenos45Seleccion.Width = 75
        '
        'colPorcenMerc45Seleccion
        '
        Me.colPorcenMerc45Seleccion.DisplayFormat.FormatString = "p"
        Me.colPorcenMerc45Seleccion.DisplayFormat.FormatType = DevExpress.Utils.FormatType.Numeric
        Me.colPorcenMerc45Seleccion.FieldName = "PorcenMerc45Seleccion"
        Me.colPorcenMerc45Seleccion.Name = "colPorcenMerc45Seleccion"
        Me.colPorcenMerc45Seleccion.OptionsColumn.ShowCaption = False
        Me.colPorcenMerc45Seleccion.Visible = True
        '
        'colMerc45Seleccion
        '
        Me.colMerc45Seleccion.FieldName = "Merc45Seleccion"
        Me.colMerc45Seleccion.Name = "colMerc45Seleccion"
        Me.colMerc45Seleccion.OptionsColumn.ShowCaption = False
        Me.colMerc45Seleccion.RowIndex = 1
        Me.colMerc45Seleccion.Visible = True
        '
        'gridPobMenos45Seleccion
        '
        Me.gridPobMenos45Seleccion.Caption = "Pob."
        Me.gridPobMenos45Seleccion.Columns.Add(Me.colPorcenPob45Seleccion)
        Me.gridPobMenos45Seleccion.Columns.Add(Me.colPob45Seleccion)
        Me.gridPobMenos45Seleccion.Name = "gridPobMenos45Seleccion"
        Me.gridPobMenos45Seleccion.VisibleIndex = 1
        Me.gridPobMenos45Seleccion.Width = 75
        '
        'colPorcenPob45Seleccion
        '
        Me.colPorcenPob45Seleccion.DisplayFormat.FormatString = "p"
        Me.colPorcenPob45Seleccion.DisplayFormat.FormatType = DevExpress.Utils.FormatType.Numeric
        Me.colPorcenPob45Seleccion.FieldName = "PorcenPob45Seleccion"
        Me.colPorcenPob45Seleccion.Name = "colPorcenPob45Seleccion"
        Me.colPorcenPob45Seleccion.OptionsColumn.ShowCaption = False
        Me.colPorcenPob45Seleccion.Visible = True
        '
        'colPob45Seleccion
        '
        Me.colPob45Seleccion.FieldName = "Pob45Seleccion"
        Me.colPob45Seleccion.Name = "colPob45Seleccion"
        Me.colPob45Seleccion.OptionsColumn.ShowCaption = False
        Me.colPob45Seleccion.RowIndex = 1
        Me.colPob45Seleccion.Visible = True
        '
        'gridMenos50Seleccion
        '
        Me.gridMenos50Seleccion.Caption = "<50min"
        Me.gridMenos50Seleccion.Children.AddRange(New DevExpress.XtraGrid.Views.BandedGrid.GridBand() {Me.gridMercMenos50Seleccion, Me.gridPobMenos50Seleccion})
        Me.gridMenos50Seleccion.Name = "gridMenos50Seleccion"
        Me.gridMenos50Seleccion.VisibleIndex = 10
        Me.gridMenos50Seleccion.Width = 150
        '
        'gridMercMenos50Seleccion
        '
        Me.gridMercMenos50Seleccion.Caption = "Merc."
        Me.gridMercMenos50Seleccion.Columns.Add(Me.colPorcenMerc50Seleccion)
        Me.gridMercMenos50Seleccion.Columns.Add(Me.colMerc50Seleccion)
        Me.gridMercMenos50Seleccion.Name = "gridMercMenos50Seleccion"
        Me.gridMercMenos50Seleccion.VisibleIndex = 0
        Me.gridMercMenos50Seleccion.Width = 75
        '
        'colPorcenMerc50Seleccion
        '
        Me.colPorcenMerc50Seleccion.DisplayFormat.FormatString = "p"
        Me.colPorcenMerc50Seleccion.DisplayFormat.FormatType = DevExpress.Utils.FormatType.Numeric
        Me.colPorcenMerc50Seleccion.FieldName = "PorcenMerc50Seleccion"
        Me.colPorcenMerc50Seleccion.Name = "colPorcenMerc50Seleccion"
        Me.colPorcenMerc50Seleccion.OptionsColumn.ShowCaption = False
        Me.colPorcenMerc50Seleccion.Visible = True
        '
        'colMerc50Seleccion
        '
        Me.colMerc50Seleccion.FieldName = "Merc50Seleccion"
        Me.colMerc50Seleccion.Name = "colMerc50Seleccion"
        Me.colMerc50Seleccion.OptionsColumn.ShowCaption = False
        Me.colMerc50Seleccion.RowIndex = 1
        Me.colMerc50Seleccion.Visible = True
        '
        'gridPobMenos50Seleccion
        '
        Me.gridPobMenos50Seleccion.Caption = "Pob."
        Me.gridPobMenos50Seleccion.Columns.Add(Me.colPorcenPob50Seleccion)
        Me.gridPobMenos50Seleccion.Columns.Add(Me.colPob50Seleccion)
        Me.gridPobMenos50Seleccion.Name = "gridPobMenos50Seleccion"
        Me.gridPobMenos50Seleccion.VisibleIndex = 1
        Me.gridPobMenos50Seleccion.Width = 75
        '
        'colPorcenPob50Seleccion
        '
        Me.colPorcenPob50Seleccion.DisplayFormat.FormatString = "p"
        Me.colPorcenPob50Seleccion.DisplayFormat.FormatType = DevExpress.Utils.FormatType.Numeric
        Me.colPorcenPob50Seleccion.FieldName = "PorcenPob50Seleccion"
        Me.colPorcenPob50Seleccion.Name = "colPorcenPob50Seleccion"
        Me.colPorcenPob50Seleccion.OptionsColumn.ShowCaption = False
        Me.colPorcenPob50Seleccion.Visible = True
        '
        'colPob50Seleccion
        '
        Me.colPob50Seleccion.FieldName = "Pob50Seleccion"
        Me.colPob50Seleccion.Name = "colPob50Seleccion"
        Me.colPob50Seleccion.OptionsColumn.ShowCaption = False
        Me.colPob50Seleccion.RowIndex = 1
        Me.colPob50Seleccion.Visible = True
        '
        'gridMenos55Seleccion
        '
        Me.gridMenos55Seleccion.Caption = "<55min"
        Me.gridMenos55Seleccion.Children.AddRange(New DevExpress.XtraGrid.Views.BandedGrid.GridBand() {Me.gridMercMenos55Seleccion, Me.gridPobMenos55Seleccion})
        Me.gridMenos55Seleccion.Name = "gridMenos55Seleccion"
        Me.gridMenos55Seleccion.VisibleIndex = 11
        Me.gridMenos55Seleccion.Width = 150
        '
        'gridMercMenos55Seleccion
        '
        Me.gridMercMenos55Seleccion.Caption = "Merc."
        Me.gridMercMenos55Seleccion.Columns.Add(Me.colPorcenMerc55Seleccion)
        Me.gridMercMenos55Seleccion.Columns.Add(Me.colMerc55Seleccion)
        Me.gridMercMenos55Seleccion.Name = "gridMercMenos55Seleccion"
        Me.gridMercMenos55Seleccion.VisibleIndex = 0
        Me.gridMercMenos55Seleccion.Width = 75
        '
        'colPorcenMerc55Seleccion
        '
        Me.colPorcenMerc55Seleccion.DisplayFormat.FormatString = "p"
        Me.colPorcenMerc55Seleccion.DisplayFormat.FormatType = DevExpress.Utils.FormatType.Numeric
        Me.colPorcenMerc55Seleccion.FieldName = "PorcenMerc55Seleccion"
        Me.colPorcenMerc55Seleccion.Name = "colPorcenMerc55Seleccion"
        Me.colPorcenMerc55Seleccion.OptionsColumn.ShowCaption = False
        Me.colPorcenMerc55Seleccion.Visible = True
        '
        'colMerc55Seleccion
        '
        Me.colMerc55Seleccion.FieldName = "Merc55Seleccion"
        Me.colMerc55Seleccion.Name = "colMerc55Seleccion"
        Me.colMerc55Seleccion.OptionsColumn.ShowCaption = False
        Me.colMerc55Seleccion.RowIndex = 1
        Me.colMerc55Seleccion.Visible = True
        '
        'gridPobMenos55Seleccion
        '
        Me.gridPobMenos55Seleccion.Caption = "Pob."
        Me.gridPobMenos55Seleccion.Columns.Add(Me.colPorcenPob55Seleccion)
        Me.gridPobMenos55Seleccion.Columns.Add(Me.colPob55Seleccion)
        Me.gridPobMenos55Seleccion.Name = "gridPobMenos55Seleccion"
        Me.gridPobMenos55Seleccion.VisibleIndex = 1
        Me.gridPobMenos55Seleccion.Width = 75
        '
        'colPorcenPob55Seleccion
        '
        Me.colPorcenPob55Seleccion.DisplayFormat.FormatString = "p"
        Me.colPorcenPob55Seleccion.DisplayFormat.FormatType = DevExpress.Utils.FormatType.Numeric
        Me.colPorcenPob55Seleccion.FieldName = "PorcenPob55Seleccion"
        Me.colPorcenPob55Seleccion.Name = "colPorcenPob55Seleccion"
        Me.colPorcenPob55Seleccion.OptionsColumn.ShowCaption = False
        Me.colPorcenPob55Seleccion.Visible = True
        '
        'colPob55Seleccion
        '
        Me.colPob55Seleccion.FieldName = "Pob55Seleccion"
        Me.colPob55Seleccion.Name = "colPob55Seleccion"
        Me.colPob55Seleccion.OptionsColumn.ShowCaption = False
        Me.colPob55Seleccion.RowIndex = 1
        Me.colPob55Seleccion.Visible = True
        '
        'gridMenos60Seleccion
        '
        Me.gridMenos60Seleccion.Caption = "<60min"
        Me.gridMenos60Seleccion.Children.AddRange(New DevExpress.XtraGrid.Views.BandedGrid.GridBand() {Me.gridMercMenos60Seleccion, Me.gridPobMenos60Seleccion})
        Me.gridMenos60Seleccion.Name = "gridMenos60Seleccion"
        Me.gridMenos60Seleccion.VisibleIndex = 12
        Me.gridMenos60Seleccion.Width = 150
        '
        'gridMercMenos60Seleccion
        '
        Me.gridMercMenos60Seleccion.Caption = "Merc."
        Me.gridMercMenos60Seleccion.Columns.Add(Me.colPorcenMerc60Seleccion)
        Me.gridMercMenos60Seleccion.Columns.Add(Me.colMerc60Seleccion)
        Me.gridMercMenos60Seleccion.Name = "gridMercMenos60Seleccion"
        Me.gridMercMenos60Seleccion.VisibleIndex = 0
        Me.gridMercMenos60Seleccion.Width = 75
        '
        'colPorcenMerc60Seleccion
        '
        Me.colPorcenMerc60Seleccion.DisplayFormat.FormatString = "p"
        Me.colPorcenMerc60Seleccion.DisplayFormat.FormatType = DevExpress.Utils.FormatType.Numeric
        Me.colPorcenMerc60Seleccion.FieldName = "PorcenMerc60Seleccion"
        Me.colPorcenMerc60Seleccion.Name = "colPorcenMerc60Seleccion"
        Me.colPorcenMerc60Seleccion.OptionsColumn.ShowCaption = False
        Me.colPorcenMerc60Seleccion.Visible = True
        '
        'colMerc60Seleccion
        '
        Me.colMerc60Seleccion.FieldName = "Merc60Seleccion"
        Me.colMerc60Seleccion.Name = "colMerc60Seleccion"
        Me.colMerc60Seleccion.OptionsColumn.ShowCaption = False
        Me.colMerc60Seleccion.RowIndex = 1
        Me.colMerc60Seleccion.Visible = True
        '
        'gridPobMenos60Seleccion
        '
        Me.gridPobMenos60Seleccion.Caption = "Pob."
        Me.gridPobMenos60Seleccion.Columns.Add(Me.colPorcenPob60Seleccion)
        Me.gridPobMenos60Seleccion.Columns.Add(Me.colPob60Seleccion)
        Me.gridPobMenos60Seleccion.Name = "gridPobMenos60Seleccion"
        Me.gridPobMenos60Seleccion.VisibleIndex = 1
        Me.gridPobMenos60Seleccion.Width = 75
        '
        'colPorcenPob60Seleccion
        '
        Me.colPorcenPob60Seleccion.DisplayFormat.FormatString = "p"
        Me.colPorcenPob60Seleccion.DisplayFormat.FormatType = DevExpress.Utils.FormatType.Numeric
        Me.colPorcenPob60Seleccion.FieldName = "PorcenPob60Seleccion"
        Me.colPorcenPob60Seleccion.Name = "colPorcenPob60Seleccion"
        Me.colPorcenPob60Seleccion.OptionsColumn.ShowCaption = False
        Me.colPorcenPob60Seleccion.Visible = True
        '
        'colPob60Seleccion
        '
        Me.colPob60Seleccion.FieldName = "Pob60Seleccion"
        Me.colPob60Seleccion.Name = "colPob60Seleccion"
        Me.colPob60Seleccion.OptionsColumn.ShowCaption = False
        Me.colPob60Seleccion.RowIndex = 1
        Me.colPob60Seleccion.Visible = True
        '
        'gridMas60Seleccion
        '
        Me.gridMas60Seleccion.Caption = "Resto"
        Me.gridMas60Seleccion.Children.AddRange(New DevExpress.XtraGrid.Views.BandedGrid.GridBand() {Me.gridMercMas60Seleccion, Me.gridPobMas60Seleccion})
        Me.gridMas60Seleccion.Name = "gridMas60Seleccion"
        Me.gridMas60Seleccion.VisibleIndex = 13
        Me.gridMas60Seleccion.Width = 150
        '
        'gridMercMas60Seleccion
        '
        Me.gridMercMas60Seleccion.Caption = "Merc."
        Me.gridMercMas60Seleccion.Columns.Add(Me.colPorcenMercMas60Seleccion)
        Me.gridMercMas60Seleccion.Columns.Add(Me.colMercMas60Seleccion)
        Me.gridMercMas60Seleccion.Name = "gridMercMas60Seleccion"
        Me.gridMercMas60Seleccion.VisibleIndex = 0
        Me.gridMercMas60Seleccion.Width = 75
        '
        'colPorcenMercMas60Seleccion
        '
        Me.colPorcenMercMas60Seleccion.DisplayFormat.FormatString = "p"
        Me.colPorcenMercMas60Seleccion.DisplayFormat.FormatType = DevExpress.Utils.FormatType.Numeric
        Me.colPorcenMercMas60Seleccion.FieldName = "PorcenMercMas60Seleccion"
        Me.colPorcenMercMas60Seleccion.Name = "colPorcenMercMas60Seleccion"
        Me.colPorcenMercMas60Seleccion.OptionsColumn.ShowCaption = False
        Me.colPorcenMercMas60Seleccion.Visible = True
        '
        'colMercMas60Seleccion
        '
        Me.colMercMas60Seleccion.FieldName = "MercMas60Seleccion"
        Me.colMercMas60Seleccion.Name = "colMercMas60Seleccion"
        Me.colMercMas60Seleccion.OptionsColumn.ShowCaption = False
        Me.colMercMas60Seleccion.RowIndex = 1
        Me.colMercMas60Seleccion.Visible = True
        '
        'gridPobMas60Seleccion
        '
        Me.gridPobMas60Seleccion.Caption = "Pob."
        Me.gridPobMas60Seleccion.Columns.Add(Me.colPorcenPobMas60Seleccion)
        Me.gridPobMas60Seleccion.Columns.Add(Me.colPobMas60Seleccion)
        Me.gridPobMas60Seleccion.Name = "gridPobMas60Seleccion"
        Me.gridPobMas60Seleccion.VisibleIndex = 1
        Me.gridPobMas60Seleccion.Width = 75
        '
        'colPorcenPobMas60Seleccion
        '
        Me.colPorcenPobMas60Seleccion.DisplayFormat.FormatString = "p"
        Me.colPorcenPobMas60Seleccion.DisplayFormat.FormatType = DevExpress.Utils.FormatType.Numeric
        Me.colPorcenPobMas60Seleccion.FieldName = "PorcenPobMas60Seleccion"
        Me.colPorcenPobMas60Seleccion.Name = "colPorcenPobMas60Seleccion"
        Me.colPorcenPobMas60Seleccion.OptionsColumn.ShowCaption = False
        Me.colPorcenPobMas60Seleccion.Visible = True
        '
        'colPobMas60Seleccion
        '
        Me.colPobMas60Seleccion.FieldName = "PobMas60Seleccion"
        Me.colPobMas60Seleccion.Name = "colPobMas60Seleccion"
        Me.colPobMas60Seleccion.OptionsColumn.ShowCaption = False
        Me.colPobMas60Seleccion.RowIndex = 1
        Me.colPobMas60Seleccion.Visible = True
        '
        'UserC_gridCoberturas
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoScroll = True
        Me.Controls.Add(Me.SplitContainerControl1)
        Me.Name = "UserC_gridCoberturas"
        Me.Size = New System.Drawing.Size(774, 652)
        CType(Me.grdDatosCompletos, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grvDatosCompletos, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gridControlCompleto, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.advControlCompleto, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SplitContainerControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainerControl1.ResumeLayout(False)
        CType(Me.grdDatosSeleccion, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grvDatosSeleccion, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gridControlSeleccion, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.advControlSeleccion, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
