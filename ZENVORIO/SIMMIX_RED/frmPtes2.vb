' Shows the current user's pending concessions and, when the user has points of sale enabled,
' pending points of sale, each in its own grid tab. Loading starts in Load, which marks the form
' as open in FormsOpen and calls CargarTodoPtes to fill both grids from SQL queries filtered by
' the user's IdUnico and Red. Double-clicking a single row either opens frmMapaConcesion with that
' row's identifiers and address, or looks up coordinates by province, municipality and postal code
' and writes them back to the concession or point-of-sale table. NumeroSql turns text into an
' invariant-culture number literal for that SQL.
Imports System.Globalization
Imports ZENVORIO.Declaraciones
Imports PELRAVEL_Base
Namespace SIMMIX_RED
Public Class frmPtes2

    Private Sub frmPtes_Disposed(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Disposed
        ' The open flag is cleared here and in FormClosed, so it drops whether the form is closed
        ' or only disposed.
        FormsOpen.ConcesionesPtes = False
    End Sub

    Private Sub frmPtes_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        FormsOpen.ConcesionesPtes = False
    End Sub

    Private Sub frmPtes_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        FormsOpen.ConcesionesPtes = True
        ' Tab page index 1 holds the points-of-sale grid; it is hidden for users without
        ' PuntosVenta, and the caption is narrowed to concessions only.
        Me.XtraTabControl1.TabPages(1).PageVisible = UserInfo.PuntosVenta
        If UserInfo.PuntosVenta = False Then
            Me.Text = "Concesiones pendientes"
        End If
        Call CargarTodoPtes()
    End Sub

    Sub CargarTodoPtes()
        ' Concessions always load; points of sale load only under the same PuntosVenta condition
        ' that shows their tab, so a hidden tab is never queried.
        Call CargarConcesPtes()
        If UserInfo.PuntosVenta = True Then
            Call CargarPVPtes()
        End If

    End Sub

    Private Sub CargarPVPtes()
        Dim Sql As String
        ' The ID, province, municipality, postal code and address columns are selected so the
        ' double-click handler can read them from the row, even though the grid hides them.
        Dim aFields As String = "a.IDARMA, a.NOMBRE as A_MANAGER," & _
                                     "z.IDZONA, z.nombre as ZONA, " & _
                                     "c.IDCONCESION, c.nombre as CONCESION, " & _
                                     "p.IDPV,p.NOMBRE as PUNTOVENTA,p.PROVINCIA, p.MUNICIPIO, p.CP, p.DIRECCION "

        ' Joins the pending table to point, concession, zone and manager tables on IDUNICO and
        ' EMPRESA, then on the hierarchy keys down to IDPV; single quotes in the user values are
        ' doubled before being embedded.
        Sql = "select " & aFields & _
              "from puntosventa_Ptes_7 pt, puntosventa_7 p, concesion_7 c, zona_7 z, arma_7 a " & _
              "where p.IDUNICO = '" & Replace(UserInfo.IdUnico, "'", "''") & "' " & _
                "and p.EMPRESA = '" & Replace(UserInfo.Red, "'", "''") & "' " & _
                " and pt.IDUNICO = p.IDUNICO and p.IDUNICO = c.IDUNICO and c.IDUNICO = z.IDUNICO and z.IDUNICO = a.IDUNICO  " & _
                " And pt.EMPRESA = p.EMPRESA And p.EMPRESA = c.EMPRESA And c.EMPRESA = z.EMPRESA And z.EMPRESA = a.EMPRESA " & _
                " And pt.IDARMA = p.IDARMA and p.IDARMA = c.IDARMA and c.IDARMA = z.IDARMA and z.IDARMA = a.IDARMA  " & _
                " And pt.IDZONA = p.IDZONA And p.IDZONA = c.IDZONA And c.IDZONA = z.IDZONA " & _
                " And pt.IDCONCESION = p.IDCONCESION and p.IDCONCESION = c.IDCONCESION  " & _
                " And p.IDPV = pt.IDPV  "

        Try
            Dim ds As New DataSet
            ' The second argument is True for these reads and False for the coordinate writes in
            ' the double-click handlers.
            ds = WebDs.MyReader(Sql, True, "<password>", "Table", UserInfo.DataBase)

            If ds.Tables.Count > 0 Then
                ' Clearing the columns first lets the grid build its columns from whatever fields
                ' the new table has, so the hidden-column lines below find them by field name.
                Me.gvPVPtes.Columns.Clear()
                Me.grdPVPtes.BeginInit()
                Me.grdPVPtes.DataSource = ds
                Me.grdPVPtes.DataMember = "Table"
                Dim col As New DevExpress.XtraGrid.Columns.GridColumn
                Me.grdPVPtes.EndInit()
                ' After initialisation the grid is bound straight to the result table, which is
                ' where GetRow in the double-click handler gets its DataRowView.
                Me.grdPVPtes.DataSource = ds.Tables("Table")
                ' ColumnByFieldName must find each of these fields; if one is missing from the
                ' result, the exception falls to the Catch and the user sees the load error.
                Me.gvPVPtes.Columns.ColumnByFieldName("IDARMA").Visible = False
                Me.gvPVPtes.Columns.ColumnByFieldName("IDZONA").Visible = False
                Me.gvPVPtes.Columns.ColumnByFieldName("IDCONCESION").Visible = False
                Me.gvPVPtes.Columns.ColumnByFieldName("IDPV").Visible = False
                Me.gvPVPtes.Columns.ColumnByFieldName("PROVINCIA").Visible = False
                Me.gvPVPtes.Columns.ColumnByFieldName("MUNICIPIO").Visible = False
                Me.gvPVPtes.Columns.ColumnByFieldName("CP").Visible = False
                Me.gvPVPtes.Columns.ColumnByFieldName("DIRECCION").Visible = False
            End If
        Catch ex As Exception
            MsgBox("Error al obtener los puntos de ventas pendientes", MsgBoxStyle.Information, "Simmix")
        End Try

    End Sub

    Private Sub CargarConcesPtes()
        Dim Sql As String
        ' Unlike the point-of-sale query, the address fields here come from the concession row
        ' itself.
        Dim aFields As String = "a.IDARMA, a.NOMBRE As A_MANAGER,p.IDZONA, z.nombre As ZONA, p.IDCONCESION, c.nombre As CONCESION, c.PROVINCIA, c.MUNICIPIO, c.CP, c.DIRECCION "

        ' Same join pattern as the point-of-sale query, one level shorter: the chain stops at
        ' IDCONCESION.
        Sql = "Select " & aFields & _
              "from concesiones_Ptes_7 p, concesion_7 c, zona_7 z, arma_7 a " & _
              "where p.IDUNICO = '" & Replace(UserInfo.IdUnico, "'", "''") & "' " & _
                "and p.EMPRESA = '" & Replace(UserInfo.Red, "'", "''") & "' " & _
                " and p.IDUNICO = c.IDUNICO and c.IDUNICO = z.IDUNICO and z.IDUNICO = a.IDUNICO  " & _
                " And p.EMPRESA = c.EMPRESA And c.EMPRESA = z.EMPRESA And z.EMPRESA = a.EMPRESA " & _
                " and p.IDARMA = c.IDARMA and c.IDARMA = z.IDARMA and z.IDARMA = a.IDARMA  " & _
                " And p.IDZONA = c.IDZONA And c.IDZONA = z.IDZONA " & _
                " and p.IDCONCESION = c.IDCONCESION  "


        Try
            Dim ds As New DataSet
            ds = WebDs.MyReader(Sql, True, "<password>", "Table", UserInfo.DataBase)

            ' Columns are rebuilt and hidden in the same way as the point-of-sale grid.
            If ds.Tables.Count > 0 Then
                Me.gvConPtes.Columns.Clear()
                Me.grdConPtes.BeginInit()
                Me.grdConPtes.DataSource = ds
                Me.grdConPtes.DataMember = "Table"
                Dim col As New DevExpress.XtraGrid.Columns.GridColumn
                Me.grdConPtes.EndInit()
                Me.grdConPtes.DataSource = ds.Tables("Table")
                Me.gvConPtes.Columns.ColumnByFieldName("IDARMA").Visible = False
                Me.gvConPtes.Columns.ColumnByFieldName("IDZONA").Visible = False
                Me.gvConPtes.Columns.ColumnByFieldName("IDCONCESION").Visible = False
                Me.gvConPtes.Columns.ColumnByFieldName("PROVINCIA").Visible = False
                Me.gvConPtes.Columns.ColumnByFieldName("MUNICIPIO").Visible = False
                Me.gvConPtes.Columns.ColumnByFieldName("CP").Visible = False
                Me.gvConPtes.Columns.ColumnByFieldName("DIRECCION").Visible = False
            End If
        Catch ex As Exception
            MsgBox("Error al obtener las concesiones pendientes", MsgBoxStyle.Information, "Simmix")
        End Try

    End Sub

    Private Sub grdConPtes_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles grdConPtes.DoubleClick
        Dim sql As String
        Dim rowIndex() As Integer
        rowIndex = gvConPtes.GetSelectedRows()
        Dim drw As System.Data.DataRowView
        ' Acts only when exactly one row is selected; none or several selected rows do nothing.
        If rowIndex.Length > 0 Then
            If rowIndex.Length = 1 Then
                drw = gvConPtes.GetRow(rowIndex(0))

                If UserInfo.mapasMappoint Then
                    ' The map form's properties are filled from the row and it is shown modally,
                    ' with tipo telling it that a concession, not a point of sale, is being
                    ' placed.
                    With frmMapaConcesion
                        .tipo = "CONCESION"
                        .nomCon = drw("CONCESION").ToString
                        .IdArma = drw("IDARMA").ToString
                        .IdZona = drw("IDZONA").ToString
                        .IdCon = drw("IDCONCESION").ToString
                        .dirCon = drw("DIRECCION").ToString
                        .localidad = drw("MUNICIPIO").ToString
                        .provincia = drw("PROVINCIA").ToString
                        .cp = drw("CP").ToString
                        frmMapaConcesion.ShowDialog()
                    End With
                Else
                    Try
                    ' NumeroSql on the postal code compares it as a number, so "08001" becomes
                    ' 8001; a blank or non-numeric CP throws a FormatException, which the Catch
                    ' reports as a coordinate update error.
                    sql = "select top 1 latitud,longitud from administracionOnline.dbo.territorio_7 where  PROVINCIA='" & Replace(drw("PROVINCIA").ToString, "'", "''") & "' AND " & _
                          " NMUNI='" & Replace(drw("MUNICIPIO").ToString, "'", "''") & "' AND " & _
                          " CPOST=" & NumeroSql(drw("CP").ToString)

                    Dim dsResul As New DataSet
                    dsResul = WebDs.MyReader(sql, True, "<password>", "Table", UserInfo.DataBase)
                    ' Column 0 of the result is latitud and column 1 is longitud, following the
                    ' select order.
                    If dsResul.Tables("Table").Rows.Count > 0 Then
                        ' Decimal commas become dots before NumeroSql, since its parse allows no
                        ' thousands separator; for example "-3,70" becomes "-3.70", written as is.
                        ' Longitude is written as a number literal and latitude as a quoted
                        ' string; the concession keys are matched as text.
                        sql = "UPDATE CONCESION_7 " & _
                              "SET LONGITUD=" & NumeroSql(Replace(dsResul.Tables("Table").Rows(0)(1), ",", ".")) & ",LATITUD='" & Replace(Replace(dsResul.Tables("Table").Rows(0)(0), ",", "."), "'", "''") & "'" & _
                              " WHERE IDCONCESION='" & Replace(drw("IDCONCESION").ToString, "'", "''") & "' " & _
                              " AND IDZONA='" & Replace(drw("IDZONA").ToString, "'", "''") & "' " & _
                              " AND IDUNICO='" & Replace(UserInfo.IdUnico, "'", "''") & "'"
                    End If
                    WebDs.MyReader(sql, False, "<password>", "Table", UserInfo.DataBase)
                    Catch ex As Exception
                        MsgBox("Error al actualizar las coordenadas de la concesion", MsgBoxStyle.Information, "Simmix")
                    End Try
                End If
            End If
        End If
    End Sub

    Private Sub grdPVPtes_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles grdPVPtes.DoubleClick
        Dim sql As String
        Dim rowIndex() As Integer
        rowIndex = gvPVPtes.GetSelectedRows()
        Dim drw As System.Data.DataRowView
        If rowIndex.Length > 0 Then
            If rowIndex.Length = 1 Then
                drw = gvPVPtes.GetRow(rowIndex(0))

                If UserInfo.mapasMappoint Then
                    ' Same as the concession case, plus the point-of-sale name and IDPV, with tipo
                    ' set to PUNTOVENTA.
                    With frmMapaConcesion

                        .tipo = "PUNTOVENTA"
                        .nomCon = drw("CONCESION").ToString
                        .nomPv = drw("PUNTOVENTA").ToString
                        .IdArma = drw("IDARMA").ToString
                        .IdZona = drw("IDZONA").ToString
                        .IdCon = drw("IDCONCESION").ToString
                        .IdPV = drw("IDPV").ToString
                        .dirCon = drw("DIRECCION").ToString
                        .localidad = drw("MUNICIPIO").ToString
                        .provincia = drw("PROVINCIA").ToString
                        .cp = drw("CP").ToString
                        frmMapaConcesion.ShowDialog()
                    End With
                Else

                    Try
                    ' The same territory lookup as for concessions, keyed by this point's own
                    ' province, municipality and postal code.
                    sql = "select top 1 latitud,longitud from administracionOnline.dbo.territorio_7 where  PROVINCIA='" & Replace(drw("PROVINCIA").ToString, "'", "''") & "' AND " & _
                          " NMUNI='" & Replace(drw("MUNICIPIO").ToString, "'", "''") & "' AND " & _
                          " CPOST=" & NumeroSql(drw("CP").ToString)

                    Dim dsResul As New DataSet
                    dsResul = WebDs.MyReader(sql, True, "<password>", "Table", UserInfo.DataBase)
                    If dsResul.Tables("Table").Rows.Count > 0 Then
                        ' Unlike the concession update, IDPV, IDCONCESION and IDZONA are matched
                        ' as numbers via NumeroSql, so any non-numeric key throws and the Catch
                        ' shows the error.
                        sql = "UPDATE puntosventa_7 " & _
                              "SET LONGITUD=" & NumeroSql(Replace(dsResul.Tables("Table").Rows(0)(1), ",", ".")) & ",LATITUD='" & Replace(Replace(dsResul.Tables("Table").Rows(0)(0), ",", "."), "'", "''") & "'" & _
                              " WHERE IDPV=" & NumeroSql(drw("IDPV").ToString) & _
                             " AND IDCONCESION=" & NumeroSql(drw("IDCONCESION").ToString) & _
                              " AND IDZONA=" & NumeroSql(drw("IDZONA").ToString) & _
                              " AND IDUNICO='" & Replace(UserInfo.IdUnico, "'", "''") & "'"
                    End If
                    WebDs.MyReader(sql, False, "<password>", "Table", UserInfo.DataBase)
                    Catch ex As Exception
                        MsgBox("Error al actualizar las coordenadas del punto de venta", MsgBoxStyle.Information, "Simmix")
                    End Try
                End If

            End If
        End If

    End Sub

    ''' <summary>
    ''' Float allows surrounding white space, a leading sign, a decimal point and an exponent, but
    ''' no thousands separator. For example, "1.5E2" gives "150" and " 40.50 " gives "40.50",
    ''' keeping the written scale. Invariant culture on both the parse and ToString keeps the dot as
    ''' separator whatever the machine's culture.
    ''' </summary>
    Private Shared Function NumeroSql(ByVal valor As String) As String
        Return Decimal.Parse(valor, NumberStyles.Float, CultureInfo.InvariantCulture).ToString(CultureInfo.InvariantCulture)
    End Function

End Class
End Namespace
