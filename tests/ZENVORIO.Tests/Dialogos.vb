Imports System.Reflection

''' <summary>
''' Answers the message boxes a screen shows while a test drives it (the user's OK or Yes), keeping their
''' texts: a Windows Forms timer on the test's thread, which the boxes' modal loops keep running.
''' </summary>
Friend Class Dialogos
    Implements IDisposable

    Private WithEvents reloj As New Timer With {.Interval = 200}
    Friend ReadOnly Textos As New List(Of String)

    Friend Sub New()
        reloj.Start()
    End Sub

    Private Sub reloj_Tick(sender As Object, e As EventArgs) Handles reloj.Tick
        For Each f As Form In Application.OpenForms.Cast(Of Form)().Where(Function(x) x.GetType().Name = "MessageBoxForm").ToList()
            Textos.Add(CStr(f.GetType().GetField("msgbox_text", BindingFlags.Instance Or BindingFlags.NonPublic).GetValue(f)))
            ' The button that reads OK or Yes, as the user picks it (Mono's box answers through its buttons' clicks).
            Dim si As Button = f.Controls.OfType(Of Button)().FirstOrDefault(Function(b) b.Text = "OK" OrElse b.Text = "Yes")
            If si IsNot Nothing Then si.PerformClick() Else f.Close()
        Next
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        reloj.Stop()
        reloj.Dispose()
    End Sub
End Class
