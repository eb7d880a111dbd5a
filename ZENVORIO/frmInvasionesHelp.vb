''' <summary>
''' Once shown, centres itself in the working area of the screen holding its location: a 1920-wide
''' area and 400-wide form give left offset 760.
''' </summary>
Public Class frmInvasionesHelp

    Private Sub frmInvasionesHelp_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        Dim lScreen As Screen
        Dim lTop, lLeft As Integer
        lScreen = Screen.FromPoint(Me.Location)
        lLeft = CInt((lScreen.WorkingArea.Width - Me.Width) / 2 + lScreen.WorkingArea.Left)
        lTop = CInt((lScreen.WorkingArea.Height - Me.Height) / 2 + lScreen.WorkingArea.Top)
        Me.StartPosition = FormStartPosition.Manual
        Me.Location = New Point(lLeft, lTop)
    End Sub

End Class
