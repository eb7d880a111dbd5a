' Sets up the frmInvasiones window on load and keeps its year and month pickers inside the user's
' available date range. Load sets FormsOpen.Seleccion to True, and Disposed and FormClosed set it
' back to False. Load also chooses the product's picker list order, runs the data and theme setup,
' and enables the geographic and network groups from UserInfo flags. CargarFechasMatriculaciones
' and CargarFechasPrevisiones fill the year lists from the UserInfo bounds or the ...Prev bounds.
' The year handlers then rebuild the matching month list so it offers only months inside those
' bounds, using the ...Prev bounds when isPrevisiones is set. TiemposMesEnCurso and
' TiemposHastaDiaHoy preselect the last year and month of the range.
Imports System.Data.OleDb
Imports DevExpress.XtraPivotGrid
Partial Public Class frmInvasiones
    Inherits DevExpress.XtraEditors.XtraForm

    Public WithEvents Logo1 As System.Windows.Forms.PictureBox
    Private Property barBtnGenerarDev As Object

    ''' <summary>
    ''' Both Disposed and FormClosed clear the flag that Load sets, so it ends up False whichever of
    ''' the two events fires.
    ''' </summary>
    Private Sub frmInvasiones_Disposed(sender As Object, e As System.EventArgs) Handles Me.Disposed
        FormsOpen.Seleccion = False
    End Sub

    Private Sub frmInvasiones_FormClosed(sender As Object, e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        FormsOpen.Seleccion = False
    End Sub

    Private Sub frmInvasiones_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load

        FormsOpen.Seleccion = True

        Logo1.Image = CargarLogo()

        ' Default picker list. The 2wm editions below use a list that starts with Dev_LstLicencias
        ' and has a different order. The galvalia and galvaliaVO branches are empty, so those editions keep
        ' this default.
        lstList = "Dev_LstMercado,Dev_LstSegCC,Dev_LstSegmento,Dev_LstSubSegmento,Dev_LstMarca,Dev_LstModelo,Dev_LstModelYear,Dev_LstSerieAño,Dev_LstSerieMes,Dev_LstBodyType,Dev_LstNPtas,Dev_LstTraccion,Dev_LstFuel,Dev_LstEmisiones,Dev_LstCC,Dev_LstNumCil,Dev_LstCV,Dev_LstCambio,Dev_LstPeso,Dev_LstPrecio,Dev_LstPromocion,Dev_LstVersion"
        If UserInfo.Product = "2wm" Or UserInfo.Product = "2wm_2012" Then
            lstList = "Dev_LstLicencias,Dev_LstMercado,Dev_LstSegCC,Dev_LstSegmento,Dev_LstSubSegmento,Dev_LstMarca,Dev_LstSerieAño,Dev_LstSerieMes,Dev_LstNPtas,Dev_LstNumCil,Dev_LstFuel,Dev_LstCC,Dev_LstCV,Dev_LstEmisiones,Dev_LstPeso,Dev_LstPrecio,Dev_LstPromocion,Dev_LstModelo,Dev_LstBodyType,Dev_LstTraccion,Dev_LstCambio,Dev_LstModelYear,Dev_LstVersion"
        ElseIf UserInfo.Product = "galvalia" Or UserInfo.Product = "galvalia_2012" Or UserInfo.Product = "galvaliaVELTADEX" Or UserInfo.Product = "galvaliaIXVIVAN" Or UserInfo.Product = "galvaliaNORDEVIO" _
        Or UserInfo.Product = "galvaliaSELROZO" Or UserInfo.Product = "galvaliaIXVIVAN_2012" Or UserInfo.Product = "galvaliaNORDEVIO_2012" Or UserInfo.Product = "galvaliaSELROZO_2012" Then
        ElseIf UserInfo.Product = "galvaliaVO" Then
        Else

        End If

        Call MostrarControlesPorProducto()

        cargarFechaDatos()
        Call ActualizarDatosRed()
        ActualizarDatosSegmentación()
        BarDataUntil.Caption = "Data until: " & dateUser.DiaDatos

        ' For galvaliaVO the caption shows the bare date with no "Data until:" prefix.
        If UserInfo.Product = "galvaliaVO" Then
            BarDataUntil.Caption = dateUser.DiaDatos
        End If

        BarUser.Caption = "User: " & UserInfo.IdUser

        Call CargarTema(Me)

        ' Lets pending window messages run before the window is reset and the splash screen
        ' closes.
        Application.DoEvents()

        Call LimpiarVentana(False, True, False, False, 0, 0)

        DevExpress.XtraSplashScreen.SplashScreenManager.CloseForm(False)

        ' The municipality and postcode groups are enabled only when the provincial breakdown is
        ' also on. When desgloseProvincial is False, every group here keeps its designer state.
        If UserInfo.desgloseProvincial = True Then
            GrpProvincia.Enabled = True
            If UserInfo.desgloseMuniCp = True Then
                GrpMunicipio.Enabled = True
                GrpCP.Enabled = True

                Dev_txtFiltro.Enabled = Dev_LstMunicipio.Items.Count > 0 'Si no hay municipios el filtro tb
                Dev_lblFiltro.Enabled = True
            End If

            ' The network groups need three things: the provincial breakdown, redes set, and an
            ' idRed other than the string "0".
            If UserInfo.redes = True Then
                If UserInfo.idRed <> "0" Then
                    GrpRegiones.Enabled = True
                    GrpZonas.Enabled = True
                    GrpConcesiones.Enabled = True
                    grpPtosVenta.Enabled = True
                End If
            End If
        End If
        ' These handlers are attached in code rather than with Handles. The lambdas ignore the
        ' event arguments and call the report methods directly.
        AddHandler GenerarPumpIn.ElementClick, Sub() InformePumpIn()
        AddHandler GenerarPumpOut.ElementClick, Sub() InformePumpOut()
        AddHandler NavConcesiones.ElementClick, Sub() TablaResumen()

    End Sub

    ''' <summary>
    ''' Keyboard selection reuses the mouse handler. It passes Nothing as the event args, which the
    ''' handler never reads, so arrow keys refresh the months just as a click does.
    ''' </summary>
    Private Sub Dev_LstAñoDesde_KeyUp(sender As Object, e As KeyEventArgs) Handles Dev_LstAñoDesde.KeyUp
        Call Dev_LstAñoDesde_MouseUp(Dev_LstAñoDesde, Nothing)
    End Sub

    ''' <summary>
    ''' Rebuilds Dev_LstMesDesde so it lists only the months that lie inside the allowed range for
    ''' the selected year. Example: for a range of March 2019 to June 2021, choosing 2019 gives
    ''' March–December, 2020 gives all twelve months and 2021 gives January–June.
    ''' </summary>
    Private Sub Dev_LstAñoDesde_MouseUp(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles Dev_LstAñoDesde.MouseUp
        ' Skips the rebuild while cargando is set, so lists filled by code don't trigger it.
        If Not cargando Then
            ultimaConsulta = ""
            ' Only the first selected year is used. When no year is selected, the month list is
            ' left as it was, not cleared.
            If Dev_LstAñoDesde.SelectedItems.Count <> 0 Then
                Dev_LstMesDesde.Items.Clear()
                Dim i As Integer
                If isPrevisiones Then

                    ' The start year is tested first, so it also covers a range that lies inside
                    ' one year. For March–June 2021, the condition keeps month numbers 3 to 6
                    ' only.
                    If (Dev_LstAñoDesde.SelectedItems(0)).ToString = UserInfo.AñoDesdePrev Then
                        For i = 0 To 11
                            ' i is a zero-based index, so i + 1 is the month number passed to
                            ' MesDesdeNumero and compared with the bounds.
                            If i + 1 >= UserInfo.MesDesdePrev AndAlso (UserInfo.AñoDesdePrev <> UserInfo.AñoHastaPrev OrElse i + 1 <= UserInfo.MesHastaPrev) Then
                                Dev_LstMesDesde.Items.Add(MesDesdeNumero(i + 1))
                            End If
                        Next
                    ElseIf (Dev_LstAñoDesde.SelectedItems(0)).ToString < UserInfo.AñoHastaPrev Then
                        For i = 0 To 11
                            Dev_LstMesDesde.Items.Add(MesDesdeNumero(i + 1))
                        Next
                    ElseIf (Dev_LstAñoDesde.SelectedItems(0)).ToString = UserInfo.AñoHastaPrev Then
                        For i = 0 To 11
                            If i + 1 <= UserInfo.MesHastaPrev Then
                                Dev_LstMesDesde.Items.Add(MesDesdeNumero(i + 1))
                            End If
                        Next
                    End If
                Else
                    ' Same three cases as the ...Prev branch above, using the ordinary
                    ' AñoDesde/MesDesde and AñoHasta/MesHasta bounds.
                    If (Dev_LstAñoDesde.SelectedItems(0)).ToString = UserInfo.AñoDesde Then
                        For i = 0 To 11
                            If i + 1 >= UserInfo.MesDesde AndAlso (UserInfo.AñoDesde <> UserInfo.AñoHasta OrElse i + 1 <= UserInfo.MesHasta) Then
                                Dev_LstMesDesde.Items.Add(MesDesdeNumero(i + 1))
                            End If
                        Next
                    ElseIf (Dev_LstAñoDesde.SelectedItems(0)).ToString < UserInfo.AñoHasta Then
                        For i = 0 To 11
                            Dev_LstMesDesde.Items.Add(MesDesdeNumero(i + 1))
                        Next
                    ElseIf (Dev_LstAñoDesde.SelectedItems(0)).ToString = UserInfo.AñoHasta Then
                        For i = 0 To 11
                            If i + 1 <= UserInfo.MesHasta Then
                                Dev_LstMesDesde.Items.Add(MesDesdeNumero(i + 1))
                            End If
                        Next
                    End If
                End If

            End If
        End If
    End Sub


    Private Sub Dev_LstAñoHasta_KeyUp(sender As Object, e As KeyEventArgs) Handles Dev_LstAñoHasta.KeyUp
        Call Dev_LstAñoHasta_MouseUp(Dev_LstAñoHasta, Nothing)
    End Sub

    ''' <summary>
    ''' Mirrors the Desde handler but fills Dev_LstMesHasta. The end picker is held to the same
    ''' range bounds as the start picker, not to the year chosen for the start.
    ''' </summary>
    Private Sub Dev_LstAñoHasta_MouseUp(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles Dev_LstAñoHasta.MouseUp
        If Not cargando Then
            ultimaConsulta = ""
            If Dev_LstAñoHasta.SelectedItems.Count <> 0 Then
                Dev_LstMesHasta.Items.Clear()
                Dim i As Integer
                If isPrevisiones Then
                    If (Dev_LstAñoHasta.SelectedItems(0)).ToString = UserInfo.AñoDesdePrev Then
                        For i = 0 To 11
                            If i + 1 >= UserInfo.MesDesdePrev AndAlso (UserInfo.AñoDesdePrev <> UserInfo.AñoHastaPrev OrElse i + 1 <= UserInfo.MesHastaPrev) Then
                                Dev_LstMesHasta.Items.Add(MesDesdeNumero(i + 1))
                            End If
                        Next
                    ElseIf (Dev_LstAñoHasta.SelectedItems(0)).ToString < UserInfo.AñoHastaPrev Then
                        For i = 0 To 11
                            Dev_LstMesHasta.Items.Add(MesDesdeNumero(i + 1))
                        Next
                    ElseIf (Dev_LstAñoHasta.SelectedItems(0)).ToString = UserInfo.AñoHastaPrev Then
                        For i = 0 To 11
                            If i + 1 <= UserInfo.MesHastaPrev Then
                                Dev_LstMesHasta.Items.Add(MesDesdeNumero(i + 1))
                            End If
                        Next
                    End If
                Else
                    If (Dev_LstAñoHasta.SelectedItems(0)).ToString = UserInfo.AñoDesde Then
                        For i = 0 To 11
                            If i + 1 >= UserInfo.MesDesde AndAlso (UserInfo.AñoDesde <> UserInfo.AñoHasta OrElse i + 1 <= UserInfo.MesHasta) Then
                                Dev_LstMesHasta.Items.Add(MesDesdeNumero(i + 1))
                            End If
                        Next
                    ElseIf (Dev_LstAñoHasta.SelectedItems(0)).ToString < UserInfo.AñoHasta Then
                        For i = 0 To 11
                            Dev_LstMesHasta.Items.Add(MesDesdeNumero(i + 1))
                        Next
                    ElseIf (Dev_LstAñoHasta.SelectedItems(0)).ToString = UserInfo.AñoHasta Then
                        For i = 0 To 11
                            If i + 1 <= UserInfo.MesHasta Then
                                Dev_LstMesHasta.Items.Add(MesDesdeNumero(i + 1))
                            End If
                        Next
                    End If
                End If

            End If
        End If
    End Sub


    ''' <summary>
    ''' Fills all four pickers from the ordinary range. Both month lists get the full twelve
    ''' GetMesName entries, and both year lists get every year from AñoDesde to AñoHasta.
    ''' </summary>
    Public Sub CargarFechasMatriculaciones()

        Dev_LstMesDesde.Items.Clear()
        Dev_LstMesHasta.Items.Clear()
        For i As Integer = 1 To 12
            Dev_LstMesDesde.Items.Add(GetMesName(i))
            Dev_LstMesHasta.Items.Add(GetMesName(i))
        Next

        Dev_LstAñoHasta.Items.Clear()
        Dev_LstAñoDesde.Items.Clear()

        ' The bounds are inclusive. With AñoDesde 2018 and AñoHasta 2021, i runs from 0 to 3 and
        ' adds 2018, 2019, 2020 and 2021.
        For i As Integer = 0 To UserInfo.AñoHasta - UserInfo.AñoDesde
            ' Building a one-element array and taking element 0 gives back the same value, so each
            ' item added is a plain Integer year.
            Dev_LstAñoDesde.Items.Add(New Integer() {i + UserInfo.AñoDesde}(0))
            Dev_LstAñoHasta.Items.Add(New Integer() {i + UserInfo.AñoDesde}(0))
        Next

        ' Assumes every list has at least one item. If AñoHasta is below AñoDesde, the year lists
        ' stay empty and SetSelected(0, ...) raises an exception.
        Dev_LstMesDesde.SetSelected(0, False)
        Dev_LstMesHasta.SetSelected(0, False)
        Dev_LstAñoHasta.SetSelected(0, False)
        Dev_LstAñoDesde.SetSelected(0, False)

    End Sub

    ''' <summary>
    ''' Same filling as CargarFechasMatriculaciones, but the years come from AñoDesdePrev to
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
            Dev_LstAñoDesde.Items.Add(New Integer() {i + UserInfo.AñoDesdePrev}(0))
            Dev_LstAñoHasta.Items.Add(New Integer() {i + UserInfo.AñoDesdePrev}(0))
        Next

        Dev_LstMesDesde.SetSelected(0, False)
        Dev_LstMesHasta.SetSelected(0, False)
        Dev_LstAñoHasta.SetSelected(0, False)
        Dev_LstAñoDesde.SetSelected(0, False)

    End Sub



    ''' <summary>
    ''' Selects AñoHasta and MesHasta in both the start pickers and the end pickers, giving a
    ''' one-month period. It only selects entries already present and does not rebuild the month
    ''' lists. Any exception is swallowed, so a failure partway leaves the pickers that come later
    ''' unselected.
    ''' </summary>
    Public Sub TiemposMesEnCurso()
        Try
            Dim i As Integer
            'Periodo Desde
            With Dev_LstAñoDesde
                .UnSelectAll()
                For i = 0 To .Items.Count - 1
                    If (.Items(i)).ToString = UserInfo.AñoHasta Then ' año en curso
                        .SetSelected(i, True)
                    End If
                Next i
            End With

            With Dev_LstMesDesde
                .UnSelectAll()
                For i = 0 To .Items.Count - 1
                    ' Meses is indexed from zero, so MesHasta 1 reads Meses(0). A month name that
                    ' is missing from the list leaves that picker with no selection.
                    If (.Items(i)).ToString = Meses(UserInfo.MesHasta - 1) Then ' mes en curso
                        .SetSelected(i, True)
                    End If
                Next i
            End With

            'Periodo HASTA
            With Dev_LstAñoHasta
                .UnSelectAll()
                For i = 0 To .Items.Count - 1
                    If (.Items(i)).ToString = UserInfo.AñoHasta Then ' año en curso
                        .SetSelected(i, True)
                    End If
                Next i
            End With

            With Dev_LstMesHasta
                .UnSelectAll()
                For i = 0 To .Items.Count - 1
                    If (.Items(i)).ToString = Meses(UserInfo.MesHasta - 1) Then ' mes en curso
                        .SetSelected(i, True)
                    End If
                Next i
            End With

        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Like TiemposMesEnCurso, but it sets only the end year and end month. The start pickers keep
    ''' whatever selection they already had.
    ''' </summary>
    Public Sub TiemposHastaDiaHoy()
        Try
            Dim i As Integer
            With Dev_LstAñoHasta
                .UnSelectAll()
                For i = 0 To .Items.Count - 1
                    If (.Items(i)).ToString = UserInfo.AñoHasta Then ' año en curso
                        .SetSelected(i, True)
                    End If
                Next i
            End With

            With Dev_LstMesHasta
                .UnSelectAll()
                For i = 0 To .Items.Count - 1
                    If (.Items(i)).ToString = Meses(UserInfo.MesHasta - 1) Then ' mes en curso
                        .SetSelected(i, True)
                    End If
                Next i
            End With

        Catch ex As Exception

        End Try

    End Sub


End Class
