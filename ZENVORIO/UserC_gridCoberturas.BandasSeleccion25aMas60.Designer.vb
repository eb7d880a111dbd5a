Partial Class UserC_gridCoberturas
    Inherits System.Windows.Forms.UserControl

    Private WithEvents gridMenos25Seleccion As DevExpress.XtraGrid.Views.BandedGrid.GridBand
    Private WithEvents gridMercMenos25Seleccion As DevExpress.XtraGrid.Views.BandedGrid.GridBand
    Private WithEvents colPorcenMerc25Seleccion As DevExpress.XtraGrid.Views.BandedGrid.BandedGridColumn
    Private WithEvents colMerc25Seleccion As DevExpress.XtraGrid.Views.BandedGrid.BandedGridColumn
    Private WithEvents gridPobMenos25Seleccion As DevExpress.XtraGrid.Views.BandedGrid.GridBand
    Private WithEvents colPorcenPob25Seleccion As DevExpress.XtraGrid.Views.BandedGrid.BandedGridColumn
    Private WithEvents colPob25Seleccion As DevExpress.XtraGrid.Views.BandedGrid.BandedGridColumn

    Private WithEvents gridMenos30Seleccion As DevExpress.XtraGrid.Views.BandedGrid.GridBand
    Private WithEvents gridMercMenos30Seleccion As DevExpress.XtraGrid.Views.BandedGrid.GridBand
    Private WithEvents colPorcenMerc30Seleccion As DevExpress.XtraGrid.Views.BandedGrid.BandedGridColumn
    Private WithEvents colMerc30Seleccion As DevExpress.XtraGrid.Views.BandedGrid.BandedGridColumn
    Private WithEvents gridPobMenos30Seleccion As DevExpress.XtraGrid.Views.BandedGrid.GridBand
    Private WithEvents colPorcenPob30Seleccion As DevExpress.XtraGrid.Views.BandedGrid.BandedGridColumn
    Private WithEvents colPob30Seleccion As DevExpress.XtraGrid.Views.BandedGrid.BandedGridColumn

    Private WithEvents gridMenos35Seleccion As DevExpress.XtraGrid.Views.BandedGrid.GridBand
    Private WithEvents gridMercMenos35Seleccion As DevExpress.XtraGrid.Views.BandedGrid.GridBand
    Private WithEvents colPorcenMerc35Seleccion As DevExpress.XtraGrid.Views.BandedGrid.BandedGridColumn
    Private WithEvents colMerc35Seleccion As DevExpress.XtraGrid.Views.BandedGrid.BandedGridColumn
    Private WithEvents gridPobMenos35Seleccion As DevExpress.XtraGrid.Views.BandedGrid.GridBand
    Private WithEvents colPorcenPob35Seleccion As DevExpress.XtraGrid.Views.BandedGrid.BandedGridColumn
    Private WithEvents colPob35Seleccion As DevExpress.XtraGrid.Views.BandedGrid.BandedGridColumn

    Private WithEvents gridMenos40Seleccion As DevExpress.XtraGrid.Views.BandedGrid.GridBand
    Private WithEvents gridMercMenos40Seleccion As DevExpress.XtraGrid.Views.BandedGrid.GridBand
    Private WithEvents colPorcenMerc40Seleccion As DevExpress.XtraGrid.Views.BandedGrid.BandedGridColumn
    Private WithEvents colMerc40Seleccion As DevExpress.XtraGrid.Views.BandedGrid.BandedGridColumn
    Private WithEvents gridPobMenos40Seleccion As DevExpress.XtraGrid.Views.BandedGrid.GridBand
    Private WithEvents colPorcenPob40Seleccion As DevExpress.XtraGrid.Views.BandedGrid.BandedGridColumn
    Private WithEvents colPob40Seleccion As DevExpress.XtraGrid.Views.BandedGrid.BandedGridColumn

    Private WithEvents gridMenos45Seleccion As DevExpress.XtraGrid.Views.BandedGrid.GridBand
    Private WithEvents gridMercMenos45Seleccion As DevExpress.XtraGrid.Views.BandedGrid.GridBand
    Private WithEvents colPorcenMerc45Seleccion As DevExpress.XtraGrid.Views.BandedGrid.BandedGridColumn
    Private WithEvents colMerc45Seleccion As DevExpress.XtraGrid.Views.BandedGrid.BandedGridColumn
    Private WithEvents gridPobMenos45Seleccion As DevExpress.XtraGrid.Views.BandedGrid.GridBand
    Private WithEvents colPorcenPob45Seleccion As DevExpress.XtraGrid.Views.BandedGrid.BandedGridColumn
    Private WithEvents colPob45Seleccion As DevExpress.XtraGrid.Views.BandedGrid.BandedGridColumn

    Private WithEvents gridMenos50Seleccion As DevExpress.XtraGrid.Views.BandedGrid.GridBand
    Private WithEvents gridMercMenos50Seleccion As DevExpress.XtraGrid.Views.BandedGrid.GridBand
    Private WithEvents colPorcenMerc50Seleccion As DevExpress.XtraGrid.Views.BandedGrid.BandedGridColumn
    Private WithEvents colMerc50Seleccion As DevExpress.XtraGrid.Views.BandedGrid.BandedGridColumn
    Private WithEvents gridPobMenos50Seleccion As DevExpress.XtraGrid.Views.BandedGrid.GridBand
    Private WithEvents colPorcenPob50Seleccion As DevExpress.XtraGrid.Views.BandedGrid.BandedGridColumn
    Private WithEvents colPob50Seleccion As DevExpress.XtraGrid.Views.BandedGrid.BandedGridColumn

    Private WithEvents gridMenos55Seleccion As DevExpress.XtraGrid.Views.BandedGrid.GridBand
    Private WithEvents gridMercMenos55Seleccion As DevExpress.XtraGrid.Views.BandedGrid.GridBand
    Private WithEvents colPorcenMerc55Seleccion As DevExpress.XtraGrid.Views.BandedGrid.BandedGridColumn
    Private WithEvents colMerc55Seleccion As DevExpress.XtraGrid.Views.BandedGrid.BandedGridColumn
    Private WithEvents gridPobMenos55Seleccion As DevExpress.XtraGrid.Views.BandedGrid.GridBand
    Private WithEvents colPorcenPob55Seleccion As DevExpress.XtraGrid.Views.BandedGrid.BandedGridColumn
    Private WithEvents colPob55Seleccion As DevExpress.XtraGrid.Views.BandedGrid.BandedGridColumn

    Private WithEvents gridMenos60Seleccion As DevExpress.XtraGrid.Views.BandedGrid.GridBand
    Private WithEvents gridMercMenos60Seleccion As DevExpress.XtraGrid.Views.BandedGrid.GridBand
    Private WithEvents colPorcenMerc60Seleccion As DevExpress.XtraGrid.Views.BandedGrid.BandedGridColumn
    Private WithEvents colMerc60Seleccion As DevExpress.XtraGrid.Views.BandedGrid.BandedGridColumn
    Private WithEvents gridPobMenos60Seleccion As DevExpress.XtraGrid.Views.BandedGrid.GridBand
    Private WithEvents colPorcenPob60Seleccion As DevExpress.XtraGrid.Views.BandedGrid.BandedGridColumn
    Private WithEvents colPob60Seleccion As DevExpress.XtraGrid.Views.BandedGrid.BandedGridColumn

    Private WithEvents gridMas60Seleccion As DevExpress.XtraGrid.Views.BandedGrid.GridBand
    Private WithEvents gridMercMas60Seleccion As DevExpress.XtraGrid.Views.BandedGrid.GridBand
    Private WithEvents colPorcenMercMas60Seleccion As DevExpress.XtraGrid.Views.BandedGrid.BandedGridColumn
    Private WithEvents colMercMas60Seleccion As DevExpress.XtraGrid.Views.BandedGrid.BandedGridColumn
    Private WithEvents gridPobMas60Seleccion As DevExpress.XtraGrid.Views.BandedGrid.GridBand
    Private WithEvents colPorcenPobMas60Seleccion As DevExpress.XtraGrid.Views.BandedGrid.BandedGridColumn
    Private WithEvents colPobMas60Seleccion As DevExpress.XtraGrid.Views.BandedGrid.BandedGridColumn

End Class
