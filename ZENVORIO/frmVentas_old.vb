' Limits both date pickers to the user's allowed sales months when the form loads. The
' detailed-report button then checks the chosen month range and, if it is valid, sets the brand
' filter. The click handler turns each selected month into a start on day 1 and an end on day 28,
' both as text and as DateTime, and rejects a start later than the end.
Option Strict Off

Imports NorraNix

Public Class frmVentas_old
    Dim informe As String = ""

    Private Sub frmVentas_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        limitarFechas()
    End Sub

    Private Sub limitarFechas()
        ' Both pickers get the same bounds, each set to the first day of the configured month.
        FechaIniValue.MinValue = New DateTime(UserInfo.VentasAñoDesde, UserInfo.VentasMesDesde, 1) ' Carga el minimo año y mes del usuario
        FechaIniValue.MaxValue = New DateTime(UserInfo.VentasAñoHasta, UserInfo.VentasMesHasta, 1) ' Carga el maximo año y mes del usuario
        FechaFinValue.MinValue = New DateTime(UserInfo.VentasAñoDesde, UserInfo.VentasMesDesde, 1) ' Carga el minimo año y mes del usuario
        FechaFinValue.MaxValue = New DateTime(UserInfo.VentasAñoHasta, UserInfo.VentasMesHasta, 1) ' Carga el maximo año y mes del usuario
    End Sub

    Private Sub InfDetallado_Click(sender As Object, e As EventArgs) Handles InfDetallado.Click
        informe = "InfDetallado"
        Cursor.Current = Cursors.WaitCursor
        InfDetallado.Enabled = False
        UserInfo.NumReg = 0
        ' DoEvents lets the wait cursor and the disabled button appear before the handler
        ' continues.
        Application.DoEvents()

        Dim f1 As New Fecha
        Dim f2 As New Fecha
        Dim fIni, fFin As String

        If IsNothing(FechaIni.EditValue) OrElse IsNothing(FechaFin.EditValue) Then
            MsgBox("Falta alguna selección de tiempo", MsgBoxStyle.Critical, "Simmix")
            InfDetallado.Enabled = True
            Exit Sub
        End If

        fIni = "#01/" & FechaIni.EditValue.Month & "/" & FechaIni.EditValue.Year & "#"
        ' Day 28 exists in every month, so an end in February never produces an invalid date.
        fFin = "#28/" & FechaFin.EditValue.Month & "/" & FechaFin.EditValue.Year & "#"
        f1.strDate = fIni
        f2.strDate = fFin

        Dim dIni As DateTime = New DateTime(FechaIni.EditValue.Year, FechaIni.EditValue.Month, 1)
        Dim dFin As DateTime = New DateTime(FechaFin.EditValue.Year, FechaFin.EditValue.Month, 28)

        ' Because the start uses day 1 and the end uses day 28, choosing the same month for both
        ' passes, e.g. March 1 is not after March 28.
        If dIni > dFin Then
            Cursor.Current = Cursors.Default
            InfDetallado.Enabled = True
            MsgBox("Compruebe que la fecha final es mayor o igual que la fecha inicial.", MsgBoxStyle.Critical, "Simmix")
            If exportConsulta.Carpeta = "" Then
                Exit Sub
            End If
        Else
            ' The brand name is wrapped in single quotes for use as a text literal, e.g. X becomes
            ' 'X'.
            VarProducto.Var_Marca = "'" & UserInfo.nombreMarca & "'"
            Application.DoEvents()

            Cursor.Current = Cursors.Default
            InfDetallado.Enabled = True
        End If
    End Sub


End Class
