Imports DevExpress
Public Class frmProgressDialog

    ''' <summary>
    ''' Runs when the base class raises Load, wired by the Handles clause.
    ''' </summary>
    Private Sub frmProgressDialog_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

    End Sub
End Class
