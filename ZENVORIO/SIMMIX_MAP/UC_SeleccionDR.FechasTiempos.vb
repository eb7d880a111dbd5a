' Builds and drives the year and month list boxes that pick a date range on this control.
' CargarFechasMatriculaciones reads the earliest and latest fecha of the matrix table into
' UserInfo. It then fills the year lists with every year between them and the month lists with all
' twelve names. Clicking a year rebuilds the matching month list, so it offers only months inside
' the data range, or inside the forecast range when isPrevisiones is set. The Tiempos methods
' apply preset ranges by selecting items whose text equals a computed year or Meses entry, and
' they read UserInfo.AñoHasta and MesHasta, so they depend on those values having been set first.
' The "Cerrado" presets fall back to the open ones when the user's data date is the last day of
' the final data month.
Imports ZENVORIO.FechasAnalisis
Imports DevExpress.XtraEditors
Imports ZENVORIO.Funciones
Imports PELRAVEL_Base

Namespace SIMMIX_MAP
Partial Public Class UC_SeleccionDR
    Inherits DevExpress.XtraEditors.XtraUserControl


    ''' <summary>
    ''' Rebuilds the start-month list for the chosen start year, using only the first selected item.
    ''' The bounds come from the ...Prev fields of UserInfo when isPrevisiones is set, and from the
    ''' data range otherwise. A year above the range end matches no branch and leaves the month list
    ''' empty.
    ''' </summary>
    Private Sub Dev_LstAñoDesde_MouseUp(sender As Object, e As MouseEventArgs) Handles Dev_LstAñoDesde.MouseUp

        ' Both year handlers do nothing while cargando is set. Otherwise ultimaConsulta is emptied
        ' on every call, even when nothing ends up selected.
        If cargando Then Exit Sub
        ultimaConsulta = String.Empty

        ' With no year selected, the month list keeps its current items.
        If Me.Dev_LstAñoDesde.SelectedItems.Count = 0 Then Exit Sub

        Me.Dev_LstMesDesde.Items.Clear()
        If isPrevisiones Then
            ' In the first year, months start at MesDesdePrev. For example, MesDesdePrev 4 lists
            ' months 4 to 12. If the first and last year are the same, they stop at MesHastaPrev.
            If Convert.ToInt32(Me.Dev_LstAñoDesde.SelectedItems(0)) = UserInfo.AñoDesdePrev Then
                For i = 0 To 11
                    If i + 1 >= UserInfo.MesDesdePrev AndAlso (UserInfo.AñoDesdePrev <> UserInfo.AñoHastaPrev OrElse i + 1 <= UserInfo.MesHastaPrev) Then Me.Dev_LstMesDesde.Items.Add(MesDesdeNumero(i + 1))
                Next
            ElseIf Convert.ToInt32(Me.Dev_LstAñoDesde.SelectedItems(0)) < UserInfo.AñoHastaPrev Then '7.0.7
                For i = 0 To 11
                    Me.Dev_LstMesDesde.Items.Add(MesDesdeNumero(i + 1))
                Next
            ElseIf Convert.ToInt32(Me.Dev_LstAñoDesde.SelectedItems(0)) = UserInfo.AñoHastaPrev Then '7.0.7
                For i = 0 To 11 '7.0.7
                    If i + 1 <= UserInfo.MesHastaPrev Then Me.Dev_LstMesDesde.Items.Add(MesDesdeNumero(i + 1)) '7.0.7
                Next '7.0.7
            End If
        Else
            ' Same three cases as above, but built from AñoDesde, MesDesde, AñoHasta and MesHasta.
            If Convert.ToInt32(Me.Dev_LstAñoDesde.SelectedItems(0)) = UserInfo.AñoDesde Then
                For i = 0 To 11
                    If i + 1 >= UserInfo.MesDesde AndAlso (UserInfo.AñoDesde <> UserInfo.AñoHasta OrElse i + 1 <= UserInfo.MesHasta) Then Me.Dev_LstMesDesde.Items.Add(MesDesdeNumero(i + 1))
                Next
            ElseIf Convert.ToInt32(Me.Dev_LstAñoDesde.SelectedItems(0)) < UserInfo.AñoHasta Then '7.0.7
                For i = 0 To 11
                    Me.Dev_LstMesDesde.Items.Add(MesDesdeNumero(i + 1))
                Next
            ElseIf Convert.ToInt32(Me.Dev_LstAñoDesde.SelectedItems(0)) = UserInfo.AñoHasta Then '7.0.7
                For i = 0 To 11
                    If i + 1 <= UserInfo.MesHasta Then Me.Dev_LstMesDesde.Items.Add(MesDesdeNumero(i + 1)) '7.0.7
                Next
            End If
        End If

    End Sub


    ''' <summary>
    ''' Keyboard changes on the end-year list rerun the mouse handler, passing Nothing for the event
    ''' args, which that handler never reads.
    ''' </summary>
    Private Sub Dev_LstAñoHasta_KeyUp(sender As Object, e As KeyEventArgs) Handles Dev_LstAñoHasta.KeyUp
        Dev_LstAñoHasta_MouseUp(Me.Dev_LstAñoHasta, Nothing)
    End Sub
    ''' <summary>
    ''' Mirrors the start-year handler but fills Dev_LstMesHasta, so end months follow the same
    ''' bounds and cases.
    ''' </summary>
    Private Sub Dev_LstAñoHasta_MouseUp(sender As Object, e As MouseEventArgs) Handles Dev_LstAñoHasta.MouseUp

        If cargando Then Exit Sub
        ultimaConsulta = String.Empty

        If Me.Dev_LstAñoHasta.SelectedItems.Count = 0 Then Exit Sub

        Me.Dev_LstMesHasta.Items.Clear()
        If isPrevisiones Then
            If Convert.ToInt32(Me.Dev_LstAñoHasta.SelectedItems(0)) = UserInfo.AñoDesdePrev Then
                For i = 0 To 11
                    If i + 1 >= UserInfo.MesDesdePrev AndAlso (UserInfo.AñoDesdePrev <> UserInfo.AñoHastaPrev OrElse i + 1 <= UserInfo.MesHastaPrev) Then Me.Dev_LstMesHasta.Items.Add(MesDesdeNumero(i + 1))
                Next
            ElseIf Convert.ToInt32(Me.Dev_LstAñoHasta.SelectedItems(0)) < UserInfo.AñoHastaPrev Then '7.0.7
                For i = 0 To 11
                    Me.Dev_LstMesHasta.Items.Add(MesDesdeNumero(i + 1))
                Next
            ElseIf Convert.ToInt32(Me.Dev_LstAñoHasta.SelectedItems(0)) = UserInfo.AñoHastaPrev Then '7.0.7
                For i = 0 To 11 '7.0.7
                    If i + 1 <= UserInfo.MesHastaPrev Then Me.Dev_LstMesHasta.Items.Add(MesDesdeNumero(i + 1)) '7.0.7
                Next '7.0.7
            End If
        Else
            If Convert.ToInt32(Me.Dev_LstAñoHasta.SelectedItems(0)) = UserInfo.AñoDesde Then
                For i = 0 To 11
                    If i + 1 >= UserInfo.MesDesde AndAlso (UserInfo.AñoDesde <> UserInfo.AñoHasta OrElse i + 1 <= UserInfo.MesHasta) Then Me.Dev_LstMesHasta.Items.Add(MesDesdeNumero(i + 1))
                Next
            ElseIf Convert.ToInt32(Me.Dev_LstAñoHasta.SelectedItems(0)) < UserInfo.AñoHasta Then
                For i = 0 To 11
                    Me.Dev_LstMesHasta.Items.Add(MesDesdeNumero(i + 1))
                Next
            ElseIf Convert.ToInt32(Me.Dev_LstAñoHasta.SelectedItems(0)) = UserInfo.AñoHasta Then '7.0.7
                For i = 0 To 11
                    If i + 1 <= UserInfo.MesHasta Then Me.Dev_LstMesHasta.Items.Add(MesDesdeNumero(i + 1))
                Next
            End If
        End If
    End Sub

    ''' <summary>
    ''' Resets all four lists from the data. Month lists start with the twelve GetMesName names,
    ''' unfiltered; they are only narrowed when a year is clicked.
    ''' </summary>
    Public Sub CargarFechasMatriculaciones()

        Me.Dev_LstMesDesde.Items.Clear()
        Me.Dev_LstMesHasta.Items.Clear()
        For i = 1 To 12
            Me.Dev_LstMesDesde.Items.Add(GetMesName(i))
            Me.Dev_LstMesHasta.Items.Add(GetMesName(i))
        Next

        Me.Dev_LstAñoHasta.Items.Clear()
        Me.Dev_LstAñoDesde.Items.Clear()

        Try
            ' A single row holds the earliest and latest fecha, and their years and months become
            ' the data range kept in UserInfo.
            Dim dt As DataTable = WebDs.MyReader("
                SELECT MIN(fecha) AS fechaIni,
                       MAX(fecha) AS fechaFin
                FROM matrix ", True, "<PASSWORD>", "Table", UserInfo.DataBase).Tables(0)
            With UserInfo
                .AñoDesde = Year(dt.Rows(0)("FechaIni"))
                .AñoHasta = Year(dt.Rows(0)("FechaFin"))
                .MesDesde = Month(dt.Rows(0)("FechaIni"))
                .MesHasta = Month(dt.Rows(0)("FechaFin"))
            End With
        Catch ex As Exception

        End Try

        ' If the query or a conversion throws, the exception is swallowed and UserInfo keeps its
        ' earlier values, which then build the year lists. The range is inclusive: AñoDesde 2019
        ' and AñoHasta 2023 give i from 0 to 4, so both lists hold five years.
        For i = 0 To UserInfo.AñoHasta - UserInfo.AñoDesde

            Me.Dev_LstAñoDesde.Items.Add(i + UserInfo.AñoDesde)
            Me.Dev_LstAñoHasta.Items.Add(i + UserInfo.AñoDesde)

        Next

        ' Only item 0 of each list is deselected, and each call needs that list to have at least
        ' one item.
        Me.Dev_LstMesDesde.SetSelected(0, False)
        Me.Dev_LstMesHasta.SetSelected(0, False)

        Me.Dev_LstAñoHasta.SetSelected(0, False)
        Me.Dev_LstAñoDesde.SetSelected(0, False)

    End Sub

    ''' <summary>
    ''' Selects a one-month range on the last data month: both year lists select AñoHasta and both
    ''' month lists select Meses(MesHasta - 1), so MesHasta 3 selects Meses(2). Setting a selection
    ''' in code raises no MouseUp, so the month lists are not rebuilt, and a month missing from a
    ''' list stays unselected.
    ''' </summary>
    Public Sub TiemposMesEnCurso()

        ' Any exception is swallowed, leaving whatever selection had been made up to that point.
        Try
            Dim i As Integer
            With Me.Dev_LstAñoDesde
                .UnSelectAll()
                For i = 0 To .Items.Count - 1
                    If (.Items(i).ToString) = UserInfo.AñoHasta Then .SetSelected(i, True)
                Next
            End With

            With Me.Dev_LstMesDesde
                .UnSelectAll()
                For i = 0 To .Items.Count - 1
                    If (.Items(i).ToString) = Meses(UserInfo.MesHasta - 1) Then .SetSelected(i, True)
                Next
            End With

            With Me.Dev_LstAñoHasta
                .UnSelectAll()
                For i = 0 To .Items.Count - 1
                    If (.Items(i).ToString) = UserInfo.AñoHasta Then .SetSelected(i, True)
                Next
            End With

            With Me.Dev_LstMesHasta
                .UnSelectAll()
                For i = 0 To .Items.Count - 1
                    If (.Items(i).ToString) = Meses(UserInfo.MesHasta - 1) Then .SetSelected(i, True)
                Next
            End With


        Catch ex As Exception

        End Try


    End Sub

    ''' <summary>
    ''' Moves only the end of the range to the last data month, and the start lists keep their
    ''' selection.
    ''' </summary>
    Public Sub TiemposHastaDiaHoy()

        Try
            Dim i As Integer
            With Me.Dev_LstAñoHasta
                .UnSelectAll()
                For i = 0 To .Items.Count - 1
                    If (.Items(i).ToString) = UserInfo.AñoHasta Then .SetSelected(i, True)
                Next
            End With

            With Me.Dev_LstMesHasta
                .UnSelectAll()
                For i = 0 To .Items.Count - 1
                    If (.Items(i).ToString) = Meses(UserInfo.MesHasta - 1) Then .SetSelected(i, True)
                Next
            End With
        Catch ex As Exception

        End Try


    End Sub

    ''' <summary>
    ''' Year to date: the range starts at Meses(0) of AñoHasta and ends at Meses(MesHasta - 1) of
    ''' AñoHasta. There is no Try here, so an exception reaches the caller.
    ''' </summary>
    Public Sub TiemposAñoEnCurso()

        Dim i As Integer
        With Me.Dev_LstAñoDesde
            .UnSelectAll()
            For i = 0 To .Items.Count - 1
                If (.Items(i).ToString) = UserInfo.AñoHasta Then .SetSelected(i, True)
            Next
        End With

        With Me.Dev_LstMesDesde
            .UnSelectAll()
            For i = 0 To .Items.Count - 1
                If (.Items(i).ToString) = Meses(0) Then .SetSelected(i, True)
            Next
        End With

        With Me.Dev_LstAñoHasta
            .UnSelectAll()
            For i = 0 To .Items.Count - 1
                If (.Items(i).ToString) = UserInfo.AñoHasta Then .SetSelected(i, True)
            Next
        End With

        With Me.Dev_LstMesHasta
            .UnSelectAll()
            For i = 0 To .Items.Count - 1
                If (.Items(i).ToString) = Meses(UserInfo.MesHasta - 1) Then .SetSelected(i, True)
            Next
        End With

    End Sub
    Public Sub TiemposMesCerrado()

        ' The right side is yyyy-MM-dd for the last day of the final data month. For example,
        ' AñoHasta 2023, MesHasta 2 and GetLastDayMes returning 28 give "2023-02-28". When
        ' DateDataUser equals it, the final month itself is selected through TiemposMesEnCurso.
        If dateUser.DateDataUser = (UserInfo.AñoHasta & "-" & Long.Parse(UserInfo.MesHasta).ToString("00") & "-" & Long.Parse(GetLastDayMes(UserInfo.MesHasta, UserInfo.AñoHasta)).ToString("00")) Then
            TiemposMesEnCurso()
        Else

            Dim AnioDesde As Long
            Dim MesDesde As String
            Dim AnioHasta As Long
            Dim MesHasta As String

            Dim i As Integer

            ' Otherwise the month before MesHasta is used. MesHasta 5 gives Meses(3) of AñoHasta,
            ' while MesHasta 1 wraps to Meses(11) of the previous year.
            If UserInfo.MesHasta = 1 Then
                AnioDesde = UserInfo.AñoHasta - 1
                MesDesde = Meses(11)
            Else
                AnioDesde = UserInfo.AñoHasta
                MesDesde = Meses(UserInfo.MesHasta - 2)
            End If
            ' Start and end name the same single month.
            AnioHasta = AnioDesde
            MesHasta = MesDesde

            With Me.Dev_LstAñoDesde
                .UnSelectAll()
                For i = 0 To .Items.Count - 1
                    ' The Long year is compared against each item's text to find the item to
                    ' select.
                    If (.Items(i).ToString) = AnioDesde Then .SetSelected(i, True)
                Next
            End With

            With Me.Dev_LstMesDesde
                .UnSelectAll()
                For i = 0 To .Items.Count - 1
                    If (.Items(i).ToString) = MesDesde Then .SetSelected(i, True)
                Next
            End With

            With Me.Dev_LstAñoHasta
                .UnSelectAll()
                For i = 0 To .Items.Count - 1
                    If (.Items(i).ToString) = AnioHasta Then .SetSelected(i, True)
                Next
            End With

            With Me.Dev_LstMesHasta
                .UnSelectAll()
                For i = 0 To .Items.Count - 1
                    If (.Items(i).ToString) = MesHasta Then .SetSelected(i, True)
                Next
            End With

        End If


    End Sub

    ''' <summary>
    ''' Uses the same last-day test as TiemposMesCerrado, but only the end lists change; on a match
    ''' it falls back to TiemposHastaDiaHoy.
    ''' </summary>
    Public Sub TiemposHastaMesCerrado()

        If dateUser.DateDataUser = (UserInfo.AñoHasta & "-" & Long.Parse(UserInfo.MesHasta).ToString("00") & "-" & Long.Parse(GetLastDayMes(UserInfo.MesHasta, UserInfo.AñoHasta)).ToString("00")) Then
            TiemposHastaDiaHoy()
        Else

            Dim AnioDesde As Long
            Dim MesDesde As String
            Dim AnioHasta As Long
            Dim MesHasta As String

            Dim i As Integer

            If UserInfo.MesHasta = 1 Then
                AnioDesde = UserInfo.AñoHasta - 1
                MesDesde = Meses(11)
            Else
                AnioDesde = UserInfo.AñoHasta
                MesDesde = Meses(UserInfo.MesHasta - 2)
            End If
            AnioHasta = AnioDesde
            MesHasta = MesDesde

            With Me.Dev_LstAñoHasta
                .UnSelectAll()
                For i = 0 To .Items.Count - 1
                    If (.Items(i).ToString) = AnioHasta Then .SetSelected(i, True)
                Next
            End With

            With Me.Dev_LstMesHasta
                .UnSelectAll()
                For i = 0 To .Items.Count - 1
                    If (.Items(i).ToString) = MesHasta Then .SetSelected(i, True)
                Next
            End With

        End If


    End Sub
    ''' <summary>
    ''' On a last-day match the year-to-date preset is used; otherwise a closed stretch starting at
    ''' Meses(0) is selected.
    ''' </summary>
    Public Sub TiemposAñoCerrado()

        If dateUser.DateDataUser = (UserInfo.AñoHasta & "-" & Long.Parse(UserInfo.MesHasta).ToString("00") & "-" & Long.Parse(GetLastDayMes(UserInfo.MesHasta, UserInfo.AñoHasta)).ToString("00")) Then
            TiemposAñoEnCurso()
        Else

            Dim AnioDesde As Long
            Dim MesDesde As String
            Dim AnioHasta As Long
            Dim MesHasta As String

            Dim i As Integer

            ' MesHasta 1 selects the whole previous year, Meses(0) to Meses(11) of AñoHasta - 1.
            ' Otherwise the range runs from Meses(0) to the month before MesHasta in AñoHasta, so
            ' MesHasta 5 ends at Meses(3).
            If UserInfo.MesHasta = 1 Then
                AnioDesde = UserInfo.AñoHasta - 1
                MesDesde = Meses(0)
                AnioHasta = AnioDesde
                MesHasta = Meses(11)
            Else
                AnioDesde = UserInfo.AñoHasta
                MesDesde = Meses(0)
                AnioHasta = AnioDesde
                MesHasta = Meses(UserInfo.MesHasta - 2)
            End If

            With Me.Dev_LstAñoDesde
                .UnSelectAll()
                For i = 0 To .Items.Count - 1
                    If (.Items(i).ToString) = AnioDesde Then .SetSelected(i, True)
                Next
            End With

            With Me.Dev_LstMesDesde
                .UnSelectAll()
                For i = 0 To .Items.Count - 1
                    If (.Items(i).ToString) = MesDesde Then .SetSelected(i, True)
                Next
            End With

            With Me.Dev_LstAñoHasta
                .UnSelectAll()
                For i = 0 To .Items.Count - 1
                    If (.Items(i).ToString) = AnioHasta Then .SetSelected(i, True)
                Next
            End With

            With Me.Dev_LstMesHasta
                .UnSelectAll()
                For i = 0 To .Items.Count - 1
                    If (.Items(i).ToString) = MesHasta Then .SetSelected(i, True)
                Next
            End With

        End If

    End Sub

End Class

End Namespace
