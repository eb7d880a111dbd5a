' Holds the banded grid view and toolbar bar fields with event wiring, and on FormClosing sets the
' shared Declaraciones.FormsOpen.GridCoberturas flag to False.
Partial Public Class frmGridCoberturas
    Inherits DevExpress.XtraEditors.XtraForm

    Private WithEvents advBandedGridView1 As DevExpress.XtraGrid.Views.BandedGrid.AdvBandedGridView
    Private WithEvents Bar2 As DevExpress.XtraBars.Bar

    Private Sub frmGridCoberturas_FormClosing(sender As Object, e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Declaraciones.FormsOpen.GridCoberturas = False

    End Sub
End Class
