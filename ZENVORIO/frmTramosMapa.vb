''' <summary>
''' Every close request is cancelled and the window is hidden instead, and SimpleButton1 also only
''' hides it, so the same instance can be shown again.
''' </summary>
Public Class frmTramosMapa

    Private Sub frmTramosMapa_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        e.Cancel = True
        Me.Hide()

    End Sub

    Private Sub SimpleButton1_Click(sender As Object, e As EventArgs) Handles SimpleButton1.Click
        Me.Hide()

    End Sub
End Class
