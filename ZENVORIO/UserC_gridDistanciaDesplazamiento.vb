Imports DalroVan
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.DXperience.Demos
Imports DevExpress.Data
Imports DevExpress.XtraTreeList.Columns
Imports DevExpress.XtraTreeList
Imports DevExpress.Utils

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class UserC_gridDistanciaDesplazamiento
    Inherits System.Windows.Forms.UserControl

    'Requerido por el Diseñador de Windows Forms
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' This field is typed GridBand, so it can hold only a band such
    ''' as gridMenos5Completo. A BandedGridColumn cannot be assigned to it. It is Private and not
    ''' WithEvents, so no Handles clause can bind to it, and it stays Nothing until some code
    ''' assigns it.
    ''' </summary>
    Private sorted_band As DevExpress.XtraGrid.Views.BandedGrid.GridBand
End Class
