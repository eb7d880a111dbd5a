' Sets the form's four year and month lists to preset periods, and cascades clears and refills
' through the product filter lists. The period buttons on the bar act as one exclusive group: each
' checked button runs one Tiempos routine and unchecks the others, with cargandoFechas held True
' meanwhile. The closed-period routines first build the last calendar day of UserInfo.MesHasta as
' yyyy-MM-dd and compare it with dateUser.DateDataUser. An equal value counts that month as
' complete and hands off to the in-progress variant. For the filter lists, the group headers,
' mouse-up and key-up handlers call RellenarListasProducto with the list's name, then clear every
' list downstream of it.
Imports CL_SIMMIX
Imports DevExpress.XtraNavBar
Imports System.Data.OleDb
Imports CtrlMsgBox
Imports PivotGridWindow.PivotGridOptionsDlg
Imports System.Windows.Forms.DataVisualization.Charting
Imports DevExpress.Utils.Menu
Imports DevExpress.XtraEditors
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.XtraCharts.Native

Partial Public Class frmInvasiones
    Inherits DevExpress.XtraEditors.XtraForm

    ''' <summary>
    ''' Selects the year-to-date period: from Meses(0) to Meses(UserInfo.MesHasta - 1), both in
    ''' UserInfo.AñoHasta. Meses is indexed from zero, so with MesHasta = 5 the "to" month is
    ''' Meses(4), the fifth entry.
    ''' </summary>
    Public Sub TiemposAñoEnCurso()

        Dim numElem As Integer
        Dim i As Integer

        With Dev_LstAñoDesde
            ' Each list is cleared before it is scanned, so if no item matches it ends with
            ' nothing selected rather than keeping an old choice. The loop does not stop at the
            ' first match, so every duplicate entry is selected.
            Dev_LstAñoDesde.UnSelectAll()
            numElem = .Items.Count - 1

            For i = 0 To numElem
                ' The year lists must hold numeric text, because CDbl throws an
                ' InvalidCastException on any item that does not parse.
                If CDbl(Dev_LstAñoDesde.Items(i).ToString) = UserInfo.AñoHasta Then
                    Dev_LstAñoDesde.SetSelected(i, True)
                End If
            Next

        End With

        With Dev_LstMesDesde

            Dev_LstMesDesde.UnSelectAll()
            numElem = .Items.Count - 1

            For i = 0 To numElem
                If Dev_LstMesDesde.Items(i).ToString = Meses(0) Then
                    Dev_LstMesDesde.SetSelected(i, True)
                End If
            Next
        End With

        With Dev_LstAñoHasta
            Dev_LstAñoHasta.UnSelectAll()
            numElem = .Items.Count - 1

            For i = 0 To numElem
                If CDbl(Dev_LstAñoHasta.Items(i).ToString) = UserInfo.AñoHasta Then
                    Dev_LstAñoHasta.SetSelected(i, True)
                End If
            Next
        End With

        With Dev_LstMesHasta
            Dev_LstMesHasta.UnSelectAll()
            numElem = .Items.Count - 1

            For i = 0 To numElem
                If Dev_LstMesHasta.Items(i).ToString = Meses(UserInfo.MesHasta - 1) Then
                    Dev_LstMesHasta.SetSelected(i, True)
                End If
            Next
        End With



    End Sub

    ''' <summary>
    ''' Runs only when the click leaves the button checked. Clicking an already checked button to
    ''' uncheck it changes no lists and leaves the other buttons as they are.
    ''' </summary>
    Private Sub BarMesCerrado_ItemClick(sender As System.Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles BarMesCerrado.ItemClick
        If Not cargandoFechas Then
            If BarMesCerrado.Checked Then
                ' The flag is raised before the other buttons are unchecked and lowered at the
                ' end. Any of these handlers reached in between returns at once instead of running
                ' its own Tiempos routine.
                cargandoFechas = True
                TiemposMesCerrado()
                BarAñoCurso.Checked = False
                BarAñoCerrado.Checked = False
                BarAñoMovil.Checked = False
                BarMesCurso.Checked = False
                BarHastaHoy.Checked = False
                BarHastaMesCerrado.Checked = False
                cargandoFechas = False
            End If
        End If

    End Sub

    ''' <summary>
    ''' Same pattern as the month handler above; it applies TiemposAñoCerrado and unchecks the other
    ''' six period buttons.
    ''' </summary>
    Private Sub BarAñoCerrado_ItemClick(sender As System.Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles BarAñoCerrado.ItemClick
        If Not cargandoFechas Then
            If BarAñoCerrado.Checked Then
                cargandoFechas = True
                TiemposAñoCerrado()
                BarAñoCurso.Checked = False
                BarMesCerrado.Checked = False
                BarAñoMovil.Checked = False
                BarMesCurso.Checked = False
                BarHastaHoy.Checked = False
                BarHastaMesCerrado.Checked = False
                cargandoFechas = False
            End If
        End If

    End Sub

    ''' <summary>
    ''' Same pattern; it applies TiemposAñoMovil and unchecks the other six period buttons.
    ''' </summary>
    Private Sub BarAñoMovil_ItemClick(sender As System.Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles BarAñoMovil.ItemClick
        If Not cargandoFechas Then
            If BarAñoMovil.Checked Then
                cargandoFechas = True
                TiemposAñoMovil()
                BarAñoCurso.Checked = False
                BarAñoCerrado.Checked = False
                BarMesCerrado.Checked = False
                BarMesCurso.Checked = False
                BarHastaHoy.Checked = False
                BarHastaMesCerrado.Checked = False
                cargandoFechas = False
            End If
        End If

    End Sub

    ''' <summary>
    ''' Same pattern; it applies TiemposMesEnCurso and unchecks the other six period buttons.
    ''' </summary>
    Private Sub BarMesCurso_ItemClick(sender As System.Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles BarMesCurso.ItemClick
        If Not cargandoFechas Then
            If BarMesCurso.Checked Then
                cargandoFechas = True
                TiemposMesEnCurso()
                BarAñoCurso.Checked = False
                BarAñoCerrado.Checked = False
                BarAñoMovil.Checked = False
                BarMesCerrado.Checked = False
                BarHastaHoy.Checked = False
                BarHastaMesCerrado.Checked = False
                cargandoFechas = False
            End If
        End If
    End Sub

    ''' <summary>
    ''' Same pattern; it applies TiemposAñoEnCurso and unchecks the other six period buttons.
    ''' </summary>
    Private Sub BarAñoCurso_ItemClick(sender As System.Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles BarAñoCurso.ItemClick
        If Not cargandoFechas Then
            If BarAñoCurso.Checked Then
                cargandoFechas = True
                TiemposAñoEnCurso()
                BarMesCerrado.Checked = False
                BarAñoCerrado.Checked = False
                BarAñoMovil.Checked = False
                BarMesCurso.Checked = False
                BarHastaHoy.Checked = False
                BarHastaMesCerrado.Checked = False
                cargandoFechas = False
            End If
        End If
    End Sub

    ''' <summary>
    ''' Selects a single month as both the start and the end of the period. If the data reaches the
    ''' last day of MesHasta, the routine defers to TiemposMesEnCurso; otherwise it uses the month
    ''' before MesHasta.
    ''' </summary>
    Public Sub TiemposMesCerrado()

        Dim FechaMax As String = dateUser.DateDataUser
        ' Builds year-MM-dd for the last day of MesHasta. For MesHasta = 2 the middle part is "02"
        ' and the day is whatever GetLastDayMes returns, padded to two digits. The equality test
        ' is a plain string comparison, so DateDataUser must use exactly this format to match.
        Dim FechaActual As String = UserInfo.AñoHasta & "-" & Long.Parse(UserInfo.MesHasta).ToString("00") & "-" & Long.Parse(GetLastDayMes(UserInfo.MesHasta, UserInfo.AñoHasta)).ToString("00")

        If FechaMax = FechaActual Then
            TiemposMesEnCurso()
        Else
            Dim añoDesde As Long
            Dim mesDesde As String
            Dim añoHasta As Long
            Dim mesHasta As String
            Dim numElem As Integer
            Dim i As Integer

            ' January has no earlier month in the same year, so the start moves to Meses(11) of
            ' the previous year. For MesHasta = 5, Meses(3) is the fourth entry, one month back,
            ' because of the zero-based index.
            If UserInfo.MesHasta = 1 Then
                añoDesde = UserInfo.AñoHasta - 1
                mesDesde = Meses(11)
            Else
                añoDesde = UserInfo.AñoHasta
                mesDesde = Meses(UserInfo.MesHasta - 2)
            End If

            ' Start and end are the same month, so the selected span is exactly one month.
            añoHasta = añoDesde
            mesHasta = mesDesde

            With Dev_LstAñoDesde
                Dev_LstAñoDesde.UnSelectAll()
                numElem = .Items.Count - 1

                For i = 0 To numElem
                    If CDbl(Dev_LstAñoDesde.Items(i).ToString) = añoDesde Then
                        Dev_LstAñoDesde.SetSelected(i, True)
                    End If
                Next
            End With

            With Dev_LstMesDesde

                Dev_LstMesDesde.UnSelectAll()
                numElem = .Items.Count - 1

                For i = 0 To numElem
                    If Dev_LstMesDesde.Items(i).ToString = mesDesde Then
                        Dev_LstMesDesde.SetSelected(i, True)
                    End If
                Next
            End With

            With Dev_LstAñoHasta
                Dev_LstAñoHasta.UnSelectAll()
                numElem = .Items.Count - 1

                For i = 0 To numElem
                    If CDbl(Dev_LstAñoHasta.Items(i).ToString) = añoHasta Then
                        Dev_LstAñoHasta.SetSelected(i, True)
                    End If
                Next
            End With

            With Dev_LstMesHasta
                Dev_LstMesHasta.UnSelectAll()
                numElem = .Items.Count - 1

                For i = 0 To numElem
                    If Dev_LstMesHasta.Items(i).ToString = mesHasta Then
                        Dev_LstMesHasta.SetSelected(i, True)
                    End If
                Next
            End With
        End If

    End Sub

    ''' <summary>
    ''' Same as TiemposMesCerrado, but it sets only the "to" year and month lists and leaves the
    ''' "from" lists as the user chose them. A complete current month hands off to
    ''' TiemposHastaDiaHoy.
    ''' </summary>
    Public Sub TiemposHastaMesCerrado()

        Dim FechaMax As String = dateUser.DateDataUser
        Dim FechaActual As String = UserInfo.AñoHasta & "-" & Long.Parse(UserInfo.MesHasta).ToString("00") & "-" & Long.Parse(GetLastDayMes(UserInfo.MesHasta, UserInfo.AñoHasta)).ToString("00")

        If FechaMax = FechaActual Then
            TiemposHastaDiaHoy()
        Else
            Dim añoDesde As Long
            Dim mesDesde As String
            Dim añoHasta As Long
            Dim mesHasta As String
            Dim numElem As Integer
            Dim i As Integer

            If UserInfo.MesHasta = 1 Then
                añoDesde = UserInfo.AñoHasta - 1
                mesDesde = Meses(11)
            Else
                añoDesde = UserInfo.AñoHasta
                mesDesde = Meses(UserInfo.MesHasta - 2)
            End If

            añoHasta = añoDesde
            mesHasta = mesDesde

            ' Only the end lists are touched here. An unchanged "from" selection that lies after
            ' the new end month is left for later code to handle.
            With Dev_LstAñoHasta
                Dev_LstAñoHasta.UnSelectAll()
                numElem = .Items.Count - 1

                For i = 0 To numElem
                    If CDbl(Dev_LstAñoHasta.Items(i).ToString) = añoHasta Then
                        Dev_LstAñoHasta.SetSelected(i, True)
                    End If
                Next
            End With

            With Dev_LstMesHasta
                Dev_LstMesHasta.UnSelectAll()
                numElem = .Items.Count - 1

                For i = 0 To numElem
                    If Dev_LstMesHasta.Items(i).ToString = mesHasta Then
                        Dev_LstMesHasta.SetSelected(i, True)
                    End If
                Next
            End With
        End If


    End Sub

    ''' <summary>
    ''' Selects from Meses(0) through the last completed month of the year. A complete current month
    ''' hands off to TiemposAñoEnCurso.
    ''' </summary>
    Public Sub TiemposAñoCerrado()

        Dim FechaMax As String = dateUser.DateDataUser
        Dim FechaActual As String = UserInfo.AñoHasta & "-" & Long.Parse(UserInfo.MesHasta).ToString("00") & "-" & Long.Parse(GetLastDayMes(UserInfo.MesHasta, UserInfo.AñoHasta)).ToString("00")

        If FechaMax = FechaActual Then
            TiemposAñoEnCurso()
        Else
            Dim añoDesde As Long
            Dim mesDesde As String
            Dim añoHasta As Long
            Dim mesHasta As String
            Dim numElem As Integer
            Dim i As Integer

            ' When MesHasta = 1, no month of the current year is complete, so the whole previous
            ' year is used, from Meses(0) to Meses(11).
            If UserInfo.MesHasta = 1 Then
                añoDesde = UserInfo.AñoHasta - 1
                mesDesde = Meses(0)
                añoHasta = añoDesde
                mesHasta = Meses(11)
            Else
                añoDesde = UserInfo.AñoHasta
                mesDesde = Meses(0)
                añoHasta = añoDesde
                ' For MesHasta = 4, the period runs from Meses(0) to Meses(2) of AñoHasta, the
                ' first three months.
                mesHasta = Meses(UserInfo.MesHasta - 2)

            End If

            With Dev_LstAñoDesde
                Dev_LstAñoDesde.UnSelectAll()
                numElem = .Items.Count - 1

                For i = 0 To numElem
                    If CDbl(Dev_LstAñoDesde.Items(i).ToString) = añoDesde Then
                        Dev_LstAñoDesde.SetSelected(i, True)
                    End If
                Next
            End With

            With Dev_LstMesDesde

                Dev_LstMesDesde.UnSelectAll()
                numElem = .Items.Count - 1

                For i = 0 To numElem
                    If Dev_LstMesDesde.Items(i).ToString = mesDesde Then
                        Dev_LstMesDesde.SetSelected(i, True)
                    End If
                Next
            End With

            With Dev_LstAñoHasta
                Dev_LstAñoHasta.UnSelectAll()
                numElem = .Items.Count - 1

                For i = 0 To numElem
                    If CDbl(Dev_LstAñoHasta.Items(i).ToString) = añoHasta Then
                        Dev_LstAñoHasta.SetSelected(i, True)
                    End If
                Next
            End With

            With Dev_LstMesHasta
                Dev_LstMesHasta.UnSelectAll()
                numElem = .Items.Count - 1

                For i = 0 To numElem
                    If Dev_LstMesHasta.Items(i).ToString = mesHasta Then
                        Dev_LstMesHasta.SetSelected(i, True)
                    End If
                Next
            End With

        End If

    End Sub

    ''' <summary>
    ''' Selects a rolling twelve-month window that ends at the last complete month.
    ''' mesDesdeAñoAnterior is a String that receives numbers through implicit conversion, and it
    ''' holds that last month's 1-based number.
    ''' </summary>
    Public Sub TiemposAñoMovil()
        Dim mesDesdeAñoAnterior As String = ""
        Dim FechaMax As String = dateUser.DateDataUser
        Dim FechaActual As String = UserInfo.AñoHasta & "-" & Long.Parse(UserInfo.MesHasta).ToString("00") & "-" & Long.Parse(GetLastDayMes(UserInfo.MesHasta, UserInfo.AñoHasta)).ToString("00")

        If FechaMax = FechaActual Then
            ' When DateDataUser equals the built last day, MesHasta itself is complete and is the
            ' window's last month. Otherwise the window ends one month earlier, and for January it
            ' wraps to 12.
            mesDesdeAñoAnterior = UserInfo.MesHasta
        Else
            mesDesdeAñoAnterior = UserInfo.MesHasta - 1
            If mesDesdeAñoAnterior = 0 Then mesDesdeAñoAnterior = 12
        End If

        Dim añoDesde As Long
        Dim mesDesde As String
        Dim añoHasta As Long
        Dim mesHasta As String
        Dim numElem As Integer
        Dim i As Integer

        ' A last complete month of 12 is taken as a full calendar year, from Meses(0) to
        ' Meses(11): AñoHasta when MesHasta is 12, otherwise AñoHasta - 1.
        If mesDesdeAñoAnterior = 12 Then
            ' Example: a complete December gives Meses(0) to Meses(11) of AñoHasta. An incomplete
            ' January gives the value 12 and the previous year.
            If Long.Parse(UserInfo.MesHasta) = 12 Then
                añoDesde = UserInfo.AñoHasta
            Else
                añoDesde = UserInfo.AñoHasta - 1
            End If
            mesDesde = Meses(0)
            añoHasta = añoDesde
            mesHasta = Meses(11)
        Else
            ' Using the 1-based last month as a zero-based index picks the month after it.
            ' Example: an incomplete May gives 4, so the window runs from Meses(4) of the previous
            ' year to Meses(3) of AñoHasta, twelve months.
            añoDesde = UserInfo.AñoHasta - 1
            mesDesde = Meses(mesDesdeAñoAnterior)
            añoHasta = UserInfo.AñoHasta
            ' The earlier steps never leave the value at 0 on this path, so the month before it is
            ' always looked up in Meses here.
            If mesDesdeAñoAnterior - 1 < 0 Then
                mesHasta = 0
            Else
                mesHasta = Meses(mesDesdeAñoAnterior - 1)
            End If
        End If

        With Dev_LstAñoDesde
            Dev_LstAñoDesde.UnSelectAll()
            numElem = .Items.Count - 1

            For i = 0 To numElem
                If CDbl(Dev_LstAñoDesde.Items(i).ToString) = añoDesde Then
                    Dev_LstAñoDesde.SetSelected(i, True)
                End If
            Next
        End With

        With Dev_LstMesDesde

            Dev_LstMesDesde.UnSelectAll()
            numElem = .Items.Count - 1

            For i = 0 To numElem
                If Dev_LstMesDesde.Items(i).ToString = mesDesde Then
                    Dev_LstMesDesde.SetSelected(i, True)
                End If
            Next
        End With

        With Dev_LstAñoHasta
            Dev_LstAñoHasta.UnSelectAll()
            numElem = .Items.Count - 1

            For i = 0 To numElem
                If CDbl(Dev_LstAñoHasta.Items(i).ToString) = añoHasta Then
                    Dev_LstAñoHasta.SetSelected(i, True)
                End If
            Next
        End With

        With Dev_LstMesHasta
            Dev_LstMesHasta.UnSelectAll()
            numElem = .Items.Count - 1

            For i = 0 To numElem
                If Dev_LstMesHasta.Items(i).ToString = mesHasta Then
                    Dev_LstMesHasta.SetSelected(i, True)
                End If
            Next
        End With


    End Sub

    ''' <summary>
    ''' Clears the lists below Licencias in the filter order. incluida also clears Licencias itself,
    ''' and is used when the list was empty and has just been refilled.
    ''' </summary>
    Private Sub DesmarcarListasDesdeLicencias(incluida As Boolean)
        ' Desmarcamos todas las posteriores
        If incluida Then DesmarcarLista(Dev_LstLicencias)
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


    ''' <summary>
    ''' Clicking the header reloads Licencias, then reloads SegCC, and drops the Mercado and SegCC
    ''' selections before the downstream lists are rebuilt.
    ''' </summary>
    Private Sub GrpLicencias_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GrpLicencias.Click
        CargarLicencias()
        Dev_LstMercado.UnSelectAll()
        CargarSegCC()
        Dev_LstSegCC.UnSelectAll()
        ' The count is read after CargarLicencias has run. A non-empty list has its selection
        ' reset through DeseleccionarCombo before the refill; an empty one is refilled with True
        ' and cleared including itself.
        If Dev_LstLicencias.Items.Count > 0 Then
            DeseleccionarCombo(Dev_LstLicencias)
            RellenarListasProducto("Dev_LstLicencias", sender, False)
            DesmarcarListasDesdeLicencias(False)
        Else
            RellenarListasProducto("Dev_LstLicencias", sender, True)
            DesmarcarListasDesdeLicencias(True)
        End If

    End Sub

    ''' <summary>
    ''' A keyboard change of selection takes the same path as a mouse click. The list itself is
    ''' passed as sender because MouseUp reads sender.name, and the event arguments are never used.
    ''' </summary>
    Private Sub Dev_LstLicencias_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Dev_LstLicencias.KeyUp
        Dev_LstLicencias_MouseUp(Dev_LstLicencias, Nothing)
    End Sub
    Private Sub Dev_LstLicencias_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Dev_LstLicencias.MouseUp
        If cargando Then Exit Sub
        ' sender.name is late-bound, so sender must expose a Name property. The name tells
        ' RellenarListasProducto which level of the chain changed.
        RellenarListasProducto(sender.name, sender, False)
        DesmarcarListasDesdeLicencias(False)
    End Sub

    ''' <summary>
    ''' The set of downstream lists depends on the product. The two 2wm products include SegCC and
    ''' skip ModelYear, BodyType, Traccion, Cambio and Version, and the other products do the
    ''' reverse.
    ''' </summary>
    Private Sub DesmarcarListasDesdeMercado(incluida As Boolean)
        ' Desmarcamos todas las posteriores
        If incluida Then DesmarcarLista(Dev_LstMercado)
        If UserInfo.Product = "2wm" Or UserInfo.Product = "2wm_2012" Then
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
        Else
            DesmarcarLista(Dev_LstSegmento)
            DesmarcarLista(Dev_LstSubSegmento)
            DesmarcarLista(Dev_LstMarca)
            DesmarcarLista(Dev_LstModelo)
            DesmarcarLista(Dev_LstModelYear)
            DesmarcarLista(Dev_LstSerieAño)
            DesmarcarLista(Dev_LstSerieMes)
            DesmarcarLista(Dev_LstBodyType)
            DesmarcarLista(Dev_LstNPtas)
            DesmarcarLista(Dev_LstTraccion)
            DesmarcarLista(Dev_LstFuel)
            DesmarcarLista(Dev_LstEmisiones)
            DesmarcarLista(Dev_LstCC)
            DesmarcarLista(Dev_LstCV)
            DesmarcarLista(Dev_LstNumCil)
            DesmarcarLista(Dev_LstCambio)
            DesmarcarLista(Dev_LstPeso)
            DesmarcarLista(Dev_LstPrecio)
            DesmarcarLista(Dev_LstPromocion)
            DesmarcarLista(Dev_LstVersion)
        End If

    End Sub


    ''' <summary>
    ''' For products other than the 2wm ones, a non-empty Mercado list empties the entries of every
    ''' downstream list instead of refilling them. The downstream lists stay empty until another
    ''' handler fills them.
    ''' </summary>
    Private Sub GrpMercado_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GrpMercado.Click

        If Dev_LstMercado.Items.Count > 0 Then
            DeseleccionarCombo(Dev_LstMercado)
            If UserInfo.Product = "2wm" Or UserInfo.Product = "2wm_2012" Then
                RellenarListasProducto("Dev_LstMercado", sender, False)
                DesmarcarListasDesdeMercado(False)
            Else
                ' Items.Clear removes the entries themselves, not only the selection, unlike
                ' DesmarcarLista in the 2wm branch.
                Dev_LstSegCC.Items.Clear()
                Dev_LstSegmento.Items.Clear()
                Dev_LstSubSegmento.Items.Clear()
                Dev_LstMarca.Items.Clear()
                Dev_LstModelo.Items.Clear()
                Dev_LstModelYear.Items.Clear()
                Dev_LstSerieAño.Items.Clear()
                Dev_LstSerieMes.Items.Clear()
                Dev_LstBodyType.Items.Clear()
                Dev_LstNPtas.Items.Clear()
                Dev_LstTraccion.Items.Clear()
                Dev_LstFuel.Items.Clear()
                Dev_LstEmisiones.Items.Clear()
                Dev_LstCC.Items.Clear()
                Dev_LstCV.Items.Clear()
                Dev_LstNumCil.Items.Clear()
                Dev_LstCambio.Items.Clear()
                Dev_LstPeso.Items.Clear()
                Dev_LstPrecio.Items.Clear()
                Dev_LstPromocion.Items.Clear()
                Dev_LstVersion.Items.Clear()
            End If
        Else
            ' An empty Mercado list is refilled with True and then cleared including itself, so no
            ' stale selection survives the reload.
            RellenarListasProducto("Dev_LstMercado", sender, True)
            DesmarcarListasDesdeMercado(True)
        End If

    End Sub

    ''' <summary>
    ''' Forwards keyboard changes to the mouse-up path, which returns at once while cargando is set.
    ''' </summary>
    Private Sub Dev_LstMercado_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Dev_LstMercado.KeyUp

        Dev_LstMercado_MouseUp(Dev_LstMercado, Nothing)

    End Sub

    Private Sub Dev_LstMercado_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Dev_LstMercado.MouseUp
        If cargando Then Exit Sub
        RellenarListasProducto(sender.name, sender, False)
        DesmarcarListasDesdeMercado(False)
    End Sub

    ''' <summary>
    ''' Clears the lists below SegCC, the same set used after Licencias without Mercado. incluida
    ''' also clears SegCC itself.
    ''' </summary>
    Private Sub DesmarcarListasDesdeSegCC(incluida As Boolean)
        ' Desmarcamos todas las posteriores
        If incluida Then DesmarcarLista(Dev_LstSegCC)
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

    ''' <summary>
    ''' Follows the same non-empty and empty split as the Licencias header, without reloading SegCC
    ''' first.
    ''' </summary>
    Private Sub GrpSegCC_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GrpSegCC.Click
        If Dev_LstSegCC.Items.Count > 0 Then
            DeseleccionarCombo(Dev_LstSegCC)
            RellenarListasProducto("Dev_LstSegCC", sender, False)
            DesmarcarListasDesdeSegCC(False)
        Else
            RellenarListasProducto("Dev_LstSegCC", sender, True)
            DesmarcarListasDesdeSegCC(True)
        End If

    End Sub

    ''' <summary>
    ''' Reuses the mouse-up path, so both inputs obey the cargando guard.
    ''' </summary>
    Private Sub Dev_LstSegCC_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Dev_LstSegCC.KeyUp
        Dev_LstSegCC_MouseUp(Dev_LstSegCC, Nothing)
    End Sub

    Private Sub Dev_LstSegCC_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Dev_LstSegCC.MouseUp
        If cargando Then Exit Sub
        RellenarListasProducto(sender.name, sender, False)
        DesmarcarListasDesdeSegCC(False)
    End Sub

    ''' <summary>
    ''' Opens the range editor in SEGCC mode as a modal dialog. ShowDialog blocks until the dialog
    ''' closes, so CargarSegCC then rebuilds the list from whatever the dialog saved.
    ''' </summary>
    Private Sub btnISegCC_Click(sender As System.Object, e As System.EventArgs)
        frmTramos.StartPosition = FormStartPosition.CenterScreen
        frmTramos.tipoTramo = "SEGCC"
        frmTramos.ShowDialog()
        CargarSegCC()
    End Sub

End Class
