' Designer-generated partial Windows Forms user control holding a component container and one
' DevExpress banded-grid band reference.
Imports DevExpress.XtraBars
Imports DevExpress.XtraEditors
Imports DevExpress.XtraGrid
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.XtraGrid.Views.BandedGrid

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class UserC_gridCoberturas
    Inherits System.Windows.Forms.UserControl

    'Requerido por el Diseñador de Windows Forms
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' A single grid band held by reference; as a field it stays Nothing until assigned.
    ''' </summary>
    Private sorted_band As GridBand

End Class
