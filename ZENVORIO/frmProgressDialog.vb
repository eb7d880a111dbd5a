''' <summary>
''' Form class whose Load event handler runs no code on loading.
''' </summary>
Public Class frmProgressDialog

    Private Sub frmProgressDialog_Load(sender As Object, e As EventArgs) Handles MyBase.Load

    End Sub
End Class
