Imports System.Reflection

' The screens share SIMMIX's global state (UserInfo, default form instances): one test at a time.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>The rows each test inserts, written straight to the SQL Server stand-in (bash run.sh services).</summary>
Friend Class Datos
    Inherits PELRAVEL_Base.SqlBase

    Friend Shared ReadOnly Sql As New Datos()

    Friend Sub Run(sql As String, ParamArray valores() As Object)
        executeNonQuery(sql, Nombres(valores), valores)
    End Sub

    Friend Function Tabla(sql As String, ParamArray valores() As Object) As DataTable
        Return getDataTable(sql, Nombres(valores), valores)
    End Function

    Private Shared Function Nombres(valores() As Object) As String()
        Return Enumerable.Range(0, valores.Length).Select(Function(i) "p" & i).ToArray()
    End Function

    ''' <summary>A name no other run has used, so each test's rows stay apart.</summary>
    Friend Shared Function Unico(prefijo As String) As String
        Return prefijo & Guid.NewGuid().ToString("N").Substring(0, 8)
    End Function
End Class

''' <summary>
''' The message boxes and dialogs a screen shows while an action runs: each is read (a message box's caption and text, a
''' dialog's form, which responder fills in and closes) and answered (respuesta, where the box offers it) or closed, as the user would.
''' </summary>
Friend Module Dialogos

    Friend Function Durante(accion As Action, Optional responder As Action(Of Form) = Nothing, Optional respuesta As DialogResult = DialogResult.None) As List(Of String)
        Dim vistos As New List(Of String)
        Dim previos As New HashSet(Of Form)(Application.OpenForms.Cast(Of Form)())
        Dim reloj As New Timer With {.Interval = 50}
        AddHandler reloj.Tick,
            Sub()
                For Each f As Form In Application.OpenForms.Cast(Of Form)().ToList()
                    If f.Modal AndAlso f.Visible AndAlso previos.Add(f) Then
                        If f.GetType().Name = "MessageBoxForm" Then
                            vistos.Add(f.Text & ": " & String.Join(" ", TextosDe(f)))
                            ' The button that reads the answer, as the user picks it (Mono's box sets no DialogResult on Yes).
                            Dim boton As Button = f.Controls.OfType(Of Button)().FirstOrDefault(Function(b) b.Text = respuesta.ToString())
                            If respuesta <> DialogResult.None AndAlso boton IsNot Nothing Then boton.PerformClick()
                        Else
                            vistos.Add(f.GetType().Name)
                            ' A dialog the test fills in and closes, as the user would.
                            If responder IsNot Nothing Then
                                responder(f)
                                Continue For
                            End If
                        End If
                        If Not f.IsDisposed Then f.Close()
                    End If
                Next
            End Sub
        reloj.Start()
        Try
            accion()
        Finally
            reloj.Stop()
            reloj.Dispose()
        End Try
        Return vistos
    End Function

    Private Function TextosDe(f As Form) As IEnumerable(Of String)
        Return f.GetType().GetFields(BindingFlags.Instance Or BindingFlags.NonPublic).
            Where(Function(c) c.FieldType Is GetType(String)).
            Select(Function(c) CStr(c.GetValue(f))).Where(Function(t) Not String.IsNullOrEmpty(t))
    End Function

    ''' <summary>A click on a tile, nav button or bar item of the DevExpress stand-in, as its pane or bar raises it.</summary>
    Friend Sub Pulsar(elemento As Object, Optional enlace As DevExpress.XtraBars.BarItemLink = Nothing)
        Dim raise As MethodInfo = elemento.GetType().GetMethod("RaiseClick", BindingFlags.Instance Or BindingFlags.NonPublic)
        raise.Invoke(elemento, If(raise.GetParameters().Length = 0, Nothing, New Object() {enlace}))
    End Sub

End Module
