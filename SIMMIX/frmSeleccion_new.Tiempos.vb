' Fills the month and year selection lists of the form and sets them to preset time periods such
' as the current month, the last closed month, the year to date, the last closed year or a moving
' twelve-month window. Each period routine turns UserInfo.AñoHasta and UserInfo.MesHasta into
' target years and month names, then selects the matching items in the four Desde and Hasta lists.
' The BarMesCerrado, BarAñoCerrado, BarAñoMovil, BarMesCurso and BarAñoCurso click handlers apply
' one period and uncheck the other period items, with the cargandoFechas flag held True meanwhile.
' Most closed-period routines first test whether dateUser.DateDataUser equals the last day of
' month MesHasta, and if so treat that month as complete. Clicks and key presses on the licence
' list refill the product lists and clear their selections.
Partial Public Class frmSeleccion_new
    Inherits DevExpress.XtraEditors.XtraForm

#Region "Cargar &  Tiempos"

    Public Sub CargarFechasMatriculaciones()
        ' Both month lists get the same twelve entries, from GetMesName(1) through GetMesName(12),
        ' so a given index means the same month in either list.
        Dev_LstMesDesde.Items.Clear()
        Dev_LstMesHasta.Items.Clear()


        For i As Integer = 1 To 12
            Dev_LstMesDesde.Items.Add(GetMesName(i))
            Dev_LstMesHasta.Items.Add(GetMesName(i))
        Next

        Dev_LstAñoHasta.Items.Clear()
        Dev_LstAñoDesde.Items.Clear()
        ' The year lists run from AñoDesde to AñoHasta inclusive. For example, when AñoHasta -
        ' AñoDesde is 3, four consecutive years are added. When AñoHasta is below AñoDesde, the
        ' loop body never runs.
        For i As Integer = 0 To UserInfo.AñoHasta - UserInfo.AñoDesde
            Dev_LstAñoDesde.Items.Add(i + UserInfo.AñoDesde)
            Dev_LstAñoHasta.Items.Add(i + UserInfo.AñoDesde)
        Next
        ' SetSelected with False only removes any selection from the first item of each list, so
        ' nothing is preselected after loading.
        Dev_LstMesDesde.SetSelected(0, False)
        Dev_LstMesHasta.SetSelected(0, False)
        Dev_LstAñoHasta.SetSelected(0, False)
        Dev_LstAñoDesde.SetSelected(0, False)

    End Sub

    ''' <summary>
    ''' Works like CargarFechasMatriculaciones, except the year range comes from AñoDesdePrev and
    ''' AñoHastaPrev.
    ''' </summary>
    Public Sub CargarFechasPrevisiones()
        Dev_LstMesDesde.Items.Clear()
        Dev_LstMesHasta.Items.Clear()

        For i As Integer = 1 To 12
            Dev_LstMesDesde.Items.Add(GetMesName(i))
            Dev_LstMesHasta.Items.Add(GetMesName(i))
        Next

        Dev_LstAñoHasta.Items.Clear()
        Dev_LstAñoDesde.Items.Clear()
        For i As Integer = 0 To UserInfo.AñoHastaPrev - UserInfo.AñoDesdePrev
            Dev_LstAñoDesde.Items.Add(i + UserInfo.AñoDesdePrev)
            Dev_LstAñoHasta.Items.Add(i + UserInfo.AñoDesdePrev)
        Next
        Dev_LstMesDesde.SetSelected(0, False)
        Dev_LstMesHasta.SetSelected(0, False)
        Dev_LstAñoHasta.SetSelected(0, False)
        Dev_LstAñoDesde.SetSelected(0, False)

    End Sub

    ''' <summary>
    ''' Selects month MesHasta of year AñoHasta as both the start and the end of the range. Any
    ''' exception raised while matching is caught and ignored, so the lists can be left partly
    ''' selected.
    ''' </summary>
    Sub TiemposMesEnCurso()
        Dim i As Integer
        Try
            With Dev_LstAñoDesde
                .UnSelectAll()
                For i = 0 To .Items.Count - 1
                    ' Year items are compared numerically through CDbl, so matching does not
                    ' depend on how each item is formatted as text.
                    If CDbl(.Items(i).ToString) = UserInfo.AñoHasta Then
                        .SetSelected(i, True)
                    End If
                Next
            End With
            With Dev_LstMesDesde
                .UnSelectAll()
                For i = 0 To .Items.Count - 1
                    ' Meses is indexed from zero, so Meses(MesHasta - 1) is the name for month
                    ' MesHasta. An item is selected only when its text equals that name exactly.
                    If .Items(i).ToString = Meses(UserInfo.MesHasta - 1) Then
                        .SetSelected(i, True)
                    End If
                Next
            End With
            With Dev_LstAñoHasta
                .UnSelectAll()
                For i = 0 To .Items.Count - 1
                    If CDbl(.Items(i).ToString) = UserInfo.AñoHasta Then
                        .SetSelected(i, True)
                    End If
                Next

            End With
            With Dev_LstMesHasta
                .UnSelectAll()
                For i = 0 To .Items.Count - 1
                    If .Items(i).ToString = Meses(UserInfo.MesHasta - 1) Then
                        .SetSelected(i, True)
                    End If
                Next

            End With
        Catch ex As Exception
        End Try

    End Sub

    ''' <summary>
    ''' Changes only the Hasta lists, to month MesHasta of AñoHasta. The Desde lists keep whatever
    ''' selection they already had.
    ''' </summary>
    Sub TiemposHastaDiaHoy()
        Dim i As Integer
        Try

            With Dev_LstAñoHasta
                .UnSelectAll()
                For i = 0 To .Items.Count - 1
                    If CDbl(.Items(i).ToString) = UserInfo.AñoHasta Then
                        .SetSelected(i, True)
                    End If
                Next

            End With
            With Dev_LstMesHasta
                .UnSelectAll()
                For i = 0 To .Items.Count - 1
                    If .Items(i).ToString = Meses(UserInfo.MesHasta - 1) Then
                        .SetSelected(i, True)
                    End If
                Next

            End With
        Catch ex As Exception
        End Try

    End Sub

    ''' <summary>
    ''' Selects from the first month of AñoHasta up to month MesHasta of the same year. Unlike
    ''' TiemposMesEnCurso, it has no exception handler.
    ''' </summary>
    Sub TiemposAñoEnCurso()
        Dim i As Integer
        With Dev_LstAñoDesde
            .UnSelectAll()
            For i = 0 To .Items.Count - 1
                If CDbl(.Items(i).ToString) = UserInfo.AñoHasta Then
                    .SetSelected(i, True)
                End If
            Next
        End With
        With Dev_LstMesDesde
            .UnSelectAll()
            For i = 0 To .Items.Count - 1
                If .Items(i).ToString = Meses(0) Then
                    .SetSelected(i, True)
                End If
            Next
        End With
        With Dev_LstAñoHasta
            .UnSelectAll()
            For i = 0 To .Items.Count - 1
                If CDbl(.Items(i).ToString) = UserInfo.AñoHasta Then
                    .SetSelected(i, True)
                End If
            Next

        End With
        With Dev_LstMesHasta
            .UnSelectAll()
            For i = 0 To .Items.Count - 1
                If .Items(i).ToString = Meses(UserInfo.MesHasta - 1) Then
                    .SetSelected(i, True)
                End If
            Next

        End With
    End Sub

    Private Sub BarMesCerrado_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles BarMesCerrado.ItemClick
        ' The handler exits while another period is being applied. It also exits when the click
        ' left this item unchecked, so unchecking a period does not recalculate anything.
        If cargandoFechas = True OrElse BarMesCerrado.Checked = False Then Exit Sub

        ' The flag stays True while the range is set and the other period items are unchecked. Any
        ' handler reached in the meantime exits at its first line.
        cargandoFechas = True

        TiemposMesCerrado()
        ' BarMesCerrado itself stays checked, so only one period item remains checked after the
        ' click.
        BarAñoCurso.Checked = False
        BarAñoCerrado.Checked = False
        BarAñoMovil.Checked = False
        BarMesCurso.Checked = False
        BarHastaHoy.Checked = False
        BarHastaMesCerrado.Checked = False

        cargandoFechas = False


    End Sub

    Private Sub BarAñoCerrado_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles BarAñoCerrado.ItemClick
        If cargandoFechas = True OrElse BarAñoCerrado.Checked = False Then Exit Sub

        cargandoFechas = True

        TiemposAñoCerrado()
        BarAñoCurso.Checked = False

        BarMesCerrado.Checked = False
        BarAñoMovil.Checked = False
        BarMesCurso.Checked = False
        BarHastaHoy.Checked = False
        BarHastaMesCerrado.Checked = False

        cargandoFechas = False

    End Sub

    Private Sub BarAñoMovil_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles BarAñoMovil.ItemClick
        If cargandoFechas = True OrElse BarAñoMovil.Checked = False Then Exit Sub

        cargandoFechas = True

        TiemposAñoMovil()
        BarAñoCurso.Checked = False
        BarAñoCerrado.Checked = False
        BarMesCerrado.Checked = False
        BarMesCurso.Checked = False
        BarHastaHoy.Checked = False
        BarHastaMesCerrado.Checked = False

        cargandoFechas = False

    End Sub

    Private Sub BarMesCurso_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles BarMesCurso.ItemClick
        If cargandoFechas = True OrElse BarMesCurso.Checked = False Then Exit Sub

        cargandoFechas = True

        TiemposMesEnCurso()
        BarAñoCurso.Checked = False
        BarAñoCerrado.Checked = False
        BarAñoMovil.Checked = False
        BarMesCerrado.Checked = False
        BarHastaHoy.Checked = False
        BarHastaMesCerrado.Checked = False

        cargandoFechas = False

    End Sub

    Private Sub BarAñoCurso_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles BarAñoCurso.ItemClick
        If cargandoFechas = True OrElse BarAñoCurso.Checked = False Then Exit Sub

        cargandoFechas = True

        TiemposAñoEnCurso()
        BarMesCerrado.Checked = False
        BarAñoCerrado.Checked = False
        BarAñoMovil.Checked = False
        BarMesCurso.Checked = False
        BarHastaHoy.Checked = False
        BarHastaMesCerrado.Checked = False

        cargandoFechas = False

    End Sub

    ''' <summary>
    ''' Selects the last month whose data is taken as complete, as a one-month range.
    ''' </summary>
    Sub TiemposMesCerrado()
        Dim añoDesdeTiempoUsuario As Long
        Dim mesDesdeTiempoUsuario As String
        Dim añoHastaTiempoUsuario As Long
        Dim mesHastaTiempoUsuario As String
        Dim i As Integer

        ' The target is built as AñoHasta, a dash, MesHasta padded to two digits, a dash, and the
        ' last day from GetLastDayMes padded to two digits. For example, month 3 is written as
        ' "03". When DateDataUser equals this text, month MesHasta counts as closed, and the work
        ' is handed to TiemposMesEnCurso.
        If dateUser.DateDataUser = UserInfo.AñoHasta & "-" & Long.Parse(UserInfo.MesHasta).ToString("00") & "-" & Long.Parse(GetLastDayMes(UserInfo.MesHasta, UserInfo.AñoHasta)).ToString("00") Then
            TiemposMesEnCurso()
            Exit Sub
        Else
            ' Otherwise the previous month is closed. For MesHasta 1 this wraps to Meses(11) of
            ' the previous year. For MesHasta 5 it is Meses(3), the name used for month 4, in
            ' AñoHasta.
            If UserInfo.MesHasta = 1 Then
                añoDesdeTiempoUsuario = UserInfo.AñoHasta - 1
                mesDesdeTiempoUsuario = Meses(11)
            Else
                añoDesdeTiempoUsuario = UserInfo.AñoHasta
                mesDesdeTiempoUsuario = Meses(UserInfo.MesHasta - 2)
            End If
            añoHastaTiempoUsuario = añoDesdeTiempoUsuario
            mesHastaTiempoUsuario = mesDesdeTiempoUsuario
        End If

        With Dev_LstAñoDesde
            .UnSelectAll()
            For i = 0 To .Items.Count - 1
                If CDbl(.Items(i).ToString) = añoDesdeTiempoUsuario Then
                    .SetSelected(i, True)
                End If
            Next
        End With
        With Dev_LstMesDesde
            .UnSelectAll()
            For i = 0 To .Items.Count - 1
                If .Items(i).ToString = mesDesdeTiempoUsuario Then
                    .SetSelected(i, True)
                End If
            Next
        End With
        With Dev_LstAñoHasta
            .UnSelectAll()
            For i = 0 To .Items.Count - 1
                If CDbl(.Items(i).ToString) = añoHastaTiempoUsuario Then
                    .SetSelected(i, True)
                End If
            Next

        End With
        With Dev_LstMesHasta
            .UnSelectAll()
            For i = 0 To .Items.Count - 1
                If .Items(i).ToString = mesHastaTiempoUsuario Then
                    .SetSelected(i, True)
                End If
            Next

        End With
    End Sub

    ''' <summary>
    ''' Same test and month arithmetic as TiemposMesCerrado, but only the Hasta lists are set, so
    ''' the start of the range is left unchanged. When month MesHasta is complete,
    ''' TiemposHastaDiaHoy is used instead.
    ''' </summary>
    Sub TiemposHastaMesCerrado()
        Dim añoDesdeTiempoUsuario As Long
        Dim mesDesdeTiempoUsuario As String
        Dim añoHastaTiempoUsuario As Long
        Dim mesHastaTiempoUsuario As String
        Dim i As Integer

        If dateUser.DateDataUser = UserInfo.AñoHasta & "-" & Long.Parse(UserInfo.MesHasta).ToString("00") & "-" & Long.Parse(GetLastDayMes(UserInfo.MesHasta, UserInfo.AñoHasta)).ToString("00") Then
            TiemposHastaDiaHoy()
            Exit Sub
        Else
            If UserInfo.MesHasta = 1 Then
                añoDesdeTiempoUsuario = UserInfo.AñoHasta - 1
                mesDesdeTiempoUsuario = Meses(11)
            Else
                añoDesdeTiempoUsuario = UserInfo.AñoHasta
                mesDesdeTiempoUsuario = Meses(UserInfo.MesHasta - 2)
            End If
            añoHastaTiempoUsuario = añoDesdeTiempoUsuario
            mesHastaTiempoUsuario = mesDesdeTiempoUsuario
        End If

        With Dev_LstAñoHasta
            .UnSelectAll()
            For i = 0 To .Items.Count - 1
                If CDbl(.Items(i).ToString) = añoHastaTiempoUsuario Then
                    .SetSelected(i, True)
                End If
            Next

        End With
        With Dev_LstMesHasta
            .UnSelectAll()
            For i = 0 To .Items.Count - 1
                If .Items(i).ToString = mesHastaTiempoUsuario Then
                    .SetSelected(i, True)
                End If
            Next

        End With
    End Sub
    ''' <summary>
    ''' Selects from the first month of the year up to the last complete month. When month MesHasta
    ''' is complete, TiemposAñoEnCurso gives that range directly.
    ''' </summary>
    Sub TiemposAñoCerrado()
        Dim añoDesdeTiempoUsuario As Long
        Dim mesDesdeTiempoUsuario As String
        Dim añoHastaTiempoUsuario As Long
        Dim mesHastaTiempoUsuario As String
        Dim i As Integer

        If dateUser.DateDataUser = UserInfo.AñoHasta & "-" & Long.Parse(UserInfo.MesHasta).ToString("00") & "-" & Long.Parse(GetLastDayMes(UserInfo.MesHasta, UserInfo.AñoHasta)).ToString("00") Then
            TiemposAñoEnCurso()
            Exit Sub
        Else
            ' With MesHasta 1, the only complete months belong to the previous year, so the range
            ' covers all of it, from Meses(0) to Meses(11). With MesHasta 4, the range is Meses(0)
            ' to Meses(2) of AñoHasta.
            If UserInfo.MesHasta = 1 Then
                añoDesdeTiempoUsuario = UserInfo.AñoHasta - 1
                mesDesdeTiempoUsuario = Meses(0)
                añoHastaTiempoUsuario = UserInfo.AñoHasta - 1
                mesHastaTiempoUsuario = Meses(11)
            Else
                añoDesdeTiempoUsuario = UserInfo.AñoHasta
                mesDesdeTiempoUsuario = Meses(0)
                añoHastaTiempoUsuario = UserInfo.AñoHasta
                mesHastaTiempoUsuario = Meses(UserInfo.MesHasta - 2)
            End If

        End If

        With Dev_LstAñoDesde
            .UnSelectAll()
            For i = 0 To .Items.Count - 1
                If CDbl(.Items(i).ToString) = añoDesdeTiempoUsuario Then
                    .SetSelected(i, True)
                End If
            Next
        End With
        With Dev_LstMesDesde
            .UnSelectAll()
            For i = 0 To .Items.Count - 1
                If .Items(i).ToString = mesDesdeTiempoUsuario Then
                    .SetSelected(i, True)
                End If
            Next
        End With
        With Dev_LstAñoHasta
            .UnSelectAll()
            For i = 0 To .Items.Count - 1
                If CDbl(.Items(i).ToString) = añoHastaTiempoUsuario Then
                    .SetSelected(i, True)
                End If
            Next

        End With
        With Dev_LstMesHasta
            .UnSelectAll()
            For i = 0 To .Items.Count - 1
                If .Items(i).ToString = mesHastaTiempoUsuario Then
                    .SetSelected(i, True)
                End If
            Next

        End With
    End Sub

    ''' <summary>
    ''' Selects a twelve-month window that ends at the last complete month, taken as
    ''' MesTiempoUsuario. It is held as a String, and Visual Basic converts it implicitly wherever
    ''' it is used as a number or an index.
    ''' </summary>
    Sub TiemposAñoMovil()
        Dim MesTiempoUsuario As String = ""
        Dim añoDesdeTiempoUsuario As Long
        Dim mesDesdeTiempoUsuario As String
        Dim añoHastaTiempoUsuario As Long
        Dim mesHastaTiempoUsuario As String
        Dim i As Integer

        If dateUser.DateDataUser = UserInfo.AñoHasta & "-" & Long.Parse(UserInfo.MesHasta).ToString("00") & "-" & Long.Parse(GetLastDayMes(UserInfo.MesHasta, UserInfo.AñoHasta)).ToString("00") Then
            MesTiempoUsuario = UserInfo.MesHasta
        Else
            ' When month MesHasta is incomplete, the window ends one month earlier, and 0 wraps to
            ' 12.
            MesTiempoUsuario = UserInfo.MesHasta - 1
            If CDbl(MesTiempoUsuario) = 0 Then
                MesTiempoUsuario = 12
            End If

        End If

        ' An end month of 12 selects January to December of year AñoHasta - 1.
        If CDbl(MesTiempoUsuario) = 12 Then
            añoDesdeTiempoUsuario = UserInfo.AñoHasta - 1
            mesDesdeTiempoUsuario = Meses(0)
            añoHastaTiempoUsuario = UserInfo.AñoHasta - 1

            mesHastaTiempoUsuario = Meses(11)
        Else
            ' Otherwise the window starts at Meses(M), the month after M, in the previous year,
            ' and ends at Meses(M - 1), month M, in AñoHasta. For example, M = 5 gives the entry
            ' for month 6 of AñoHasta - 1 through month 5 of AñoHasta, which is twelve months.
            añoDesdeTiempoUsuario = UserInfo.AñoHasta - 1
            mesDesdeTiempoUsuario = Meses(MesTiempoUsuario)

            añoHastaTiempoUsuario = UserInfo.AñoHasta

            If CDbl(MesTiempoUsuario) - 1 < 0 Then
                mesHastaTiempoUsuario = 0
            Else
                mesHastaTiempoUsuario = Meses(MesTiempoUsuario - 1)
            End If

        End If

        With Dev_LstAñoDesde
            .UnSelectAll()
            For i = 0 To .Items.Count - 1
                If CDbl(.Items(i).ToString) = añoDesdeTiempoUsuario Then
                    .SetSelected(i, True)
                End If
            Next
        End With
        With Dev_LstMesDesde
            .UnSelectAll()
            For i = 0 To .Items.Count - 1
                If .Items(i).ToString = mesDesdeTiempoUsuario Then
                    .SetSelected(i, True)
                End If
            Next
        End With
        With Dev_LstAñoHasta
            .UnSelectAll()
            For i = 0 To .Items.Count - 1
                If CDbl(.Items(i).ToString) = añoHastaTiempoUsuario Then
                    .SetSelected(i, True)
                End If
            Next

        End With
        With Dev_LstMesHasta
            .UnSelectAll()
            For i = 0 To .Items.Count - 1
                If .Items(i).ToString = mesHastaTiempoUsuario Then
                    .SetSelected(i, True)
                End If
            Next

        End With
    End Sub

#End Region

    ''' <summary>
    ''' Clears the selections of the seventeen product lists that follow licences. When incluida is
    ''' True, it also clears the licence list itself.
    ''' </summary>
    Private Sub DesmarcarListasDesdeLicencias(ByVal incluida As Boolean)

        If incluida = True Then DesmarcarLista(Dev_LstLicencias)
        DesmarcarLista(Dev_LstMercado)
        DesmarcarLista(Dev_LstSegCC)
        DesmarcarLista(Dev_LstSegmento)
        DesmarcarLista(Dev_LstSubSegmento)
        DesmarcarLista(Dev_LstMarca)
        DesmarcarLista(Dev_LstSerieAño)
        DesmarcarLista(Dev_LstSerieMes)
        DesmarcarLista(Dev_LstNPtas)
        DesmarcarLista(Dev_LstNumCil)
        DesmarcarLista(Dev_LstFuel)
        DesmarcarLista(Dev_LstCC)
        DesmarcarLista(Dev_LstCV)
        DesmarcarLista(Dev_LstEmisiones)
        DesmarcarLista(Dev_LstPeso)
        DesmarcarLista(Dev_LstPrecio)
        DesmarcarLista(Dev_LstPromocion)
        DesmarcarLista(Dev_LstModelo)
    End Sub
    Private Sub GrpLicencias_Click(sender As System.Object, e As System.EventArgs) Handles GrpLicencias.Click

        ' The licence and SegCC lists are reloaded, and the Mercado and SegCC selections are
        ' cleared before the product lists are refilled.
        CargarLicencias()
        Dev_LstMercado.UnSelectAll()
        CargarSegCC()
        Dev_LstSegCC.UnSelectAll()

        ' When licences were loaded, the licence list keeps its items, is deselected through
        ' DeseleccionarCombo, and is left out of the clearing. With no licences, True is passed to
        ' both RellenarListasProducto and the clearing, which then also clears the licence list.
        If Dev_LstLicencias.Items.Count > 0 Then

            DeseleccionarCombo(Dev_LstLicencias)
            RellenarListasProducto("Dev_LstLicencias", sender, False)
            DesmarcarListasDesdeLicencias(False)

        Else
            RellenarListasProducto("Dev_LstLicencias", sender, True)
            DesmarcarListasDesdeLicencias(True)
        End If
    End Sub

    Private Sub Dev_LstLicencias_KeyUp(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles Dev_LstLicencias.KeyUp
        ' Keyboard changes reuse the mouse handler, so both kinds of input refill the product
        ' lists the same way. The event arguments are passed as Nothing, which is possible because
        ' the mouse handler never reads them.
        Dev_LstLicencias_MouseUp(Dev_LstLicencias, Nothing)
    End Sub

    Private Sub Dev_LstLicencias_MouseUp(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles Dev_LstLicencias.MouseUp
        ' While cargando is set, selection changes made during loading do not trigger a refill.
        If Not cargando Then
            ' sender.name is resolved through late binding. Here it gives the licence list's
            ' control name, the same text GrpLicencias_Click passes literally.
            RellenarListasProducto(sender.name, sender, False)
            DesmarcarListasDesdeLicencias(False)
        End If
    End Sub
End Class
