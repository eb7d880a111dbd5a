Imports System.Deployment.Application

Imports DalroVan
Imports DevExpress
Imports DevExpress.Tile
Imports DevExpress.Utils
Imports DevExpress.Utils.Ribbon
Imports DevExpress.XtraMap
Imports DevExpress.XtraTab
Imports DevExpress.Utils.Design
Imports DevExpress.XtraBars
Imports DevExpress.XtraBars.Navigation
Imports DevExpress.XtraEditors
Imports DevExpress.XtraGrid
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraGrid.Views.Base
Imports DevExpress.XtraGrid.Views.Grid

Imports DevExpress.XtraPrinting
Imports DevExpress.XtraPivotGrid
Imports DevExpress.XtraCharts
Imports System.Drawing.Printing
Imports DevExpress.XtraBars.Docking2010.Views.WindowsUI
Imports DevExpress.XtraBars.Docking2010
Imports DevExpress.Mvvm.Native
Imports DevExpress.XtraEditors.TableLayout
Imports DevExpress.XtraEditors.Repository
Imports DevExpress.XtraSpreadsheet.Commands
Imports DevExpress.XtraSpreadsheet
Imports PELRAVEL_Base.WebDs


Namespace SIMMIX_RED
Partial Public Class frmRed5
    Inherits DevExpress.XtraEditors.XtraForm

    ''' <summary>
    ''' Reopens the territory split form for the assignment tab. If an instance already exists it is
    ''' disposed and closed first, so the form that appears always has desdeAsignacionTerritorio set
    ''' to True before Show. pvSplitTerr2_ItemClick opens the same form with the flag set to False.
    ''' </summary>
    Private Sub pvSplitTerrASIG_ItemClick(sender As Object, e As NavElementEventArgs) Handles pvSplitTerrASIG.ElementClick
        If frmSplitTerr.Created = True Then
            frmSplitTerr.Dispose()
            frmSplitTerr.Close()

        End If

        frmSplitTerr.desdeAsignacionTerritorio = True
        frmSplitTerr.Show()

    End Sub

    ''' <summary>
    ''' Each click flips the tile's checked state by hand and then reloads the grid on the active
    ''' dock tab, so the split display follows the new state. Any other selected tab leaves both
    ''' grids untouched.
    ''' </summary>
    Private Sub pvMostrarSplitASIG_CheckedChanged(sender As Object, e As NavElementEventArgs) Handles pvMostrarSplitASIG.ElementClick
        If pvMostrarSplitASIG.Tile.Checked = False Then
            pvMostrarSplitASIG.Tile.Checked = True
        Else
            pvMostrarSplitASIG.Tile.Checked = False
        End If

        Select Case Dev_DockTab.SelectedTabPage.Name
            Case "Dev_Mantenimiento"
                RefrescarGridMantenimiento()
            Case "Dev_Asignacion"
                RellenarGridAsignacion(False)
        End Select
    End Sub

    ''' <summary>
    ''' Saves a split percentage edited in the maintenance grid by rewriting the red_7 rows for the
    ''' selected row's province, municipality and postcode. All rows for that location are deleted.
    ''' A row with the new split is inserted for the selected four-level hierarchy. When the split
    ''' is below 100, a second row takes the remainder with the fixed IDs the code uses for the
    ''' unassigned territory.
    ''' </summary>
    Private Sub gvMantenimiento_CellValueChanged(sender As Object, e As EventArgs) Handles gvMantenimiento.CellValueChanged

        ' CambioSplitOriginal is True only while this handler cancels the row edit. Cancelling
        ' changes the cell again and re-raises CellValueChanged, and the flag makes that nested
        ' call do nothing.
        If CambioSplitOriginal = False Then

            ' GetSelectedRows returns text, and assigning it to a Double converts it implicitly,
            ' so non-numeric cell text throws here rather than reaching the range check.
            Dim mysplit As Double = GetSelectedRows(gvMantenimiento)

            ' The accepted range is greater than 0 and at most 100. For example, 50 and 100 pass,
            ' while 0 or 120 shows the message, restores the old cell value and exits before any
            ' database access.
            If mysplit <= 0 Or mysplit > 100 Then
                XtraMessageBox.Show("El porcentaje debe estar entre 0% y 100%", "Simmix", MessageBoxButtons.OK)
                CambioSplitOriginal = True
                gvMantenimiento.CancelUpdateCurrentRow()
                CambioSplitOriginal = False
                Exit Sub
            End If

            ' The four hierarchy IDs are read by the column names held in UserInfo.nivelesRed,
            ' taken from the display text of the first selected row and implicitly converted to
            ' Integer.
            Dim myidnivel1 As Integer = gvMantenimiento.GetRowCellDisplayText(gvMantenimiento.GetSelectedRows(0), UserInfo.nivelesRed.Nivel1_Id)
            Dim myidnivel2 As Integer = gvMantenimiento.GetRowCellDisplayText(gvMantenimiento.GetSelectedRows(0), UserInfo.nivelesRed.Nivel2_Id)
            Dim myidnivel3 As Integer = gvMantenimiento.GetRowCellDisplayText(gvMantenimiento.GetSelectedRows(0), UserInfo.nivelesRed.Nivel3_Id)
            Dim myidnivel4 As Integer = gvMantenimiento.GetRowCellDisplayText(gvMantenimiento.GetSelectedRows(0), UserInfo.nivelesRed.Nivel4_Id)

            Dim MyProv As Integer = gvMantenimiento.GetRowCellDisplayText(gvMantenimiento.GetSelectedRows(0), "IDPROV")
            ' Single quotes are doubled so the municipality name can sit inside the quoted SQL
            ' literals of the SELECT, DELETE and INSERT statements built below.
            Dim MyMuni As String = Replace(gvMantenimiento.GetRowCellDisplayText(gvMantenimiento.GetSelectedRows(0), "MUNICIPIO"), "'", "''")
            Dim mycp As Integer = gvMantenimiento.GetRowCellDisplayText(gvMantenimiento.GetSelectedRows(0), "CP")


            ' Fetches every red_7 row with a positive split at this province, municipality and
            ' postcode, joined to the four hierarchy tables. Each level's name is aliased under
            ' the configured level caption so the loop below can read it by that caption.
            Dim Qry As String = "SELECT r.*,a.NOMBRE as [" & UserInfo.nivelesRed.Nivel1 & "],z.NOMBRE as [" & UserInfo.nivelesRed.Nivel2 & "],c.NOMBRE as [" & UserInfo.nivelesRed.Nivel3 & "],p.NOMBRE as [" & UserInfo.nivelesRed.Nivel4 & "] FROM red_7 r,ARMA_7 a,ZONA_7 z,concesion_7 c,puntosventa_7 p WHERE r.IDUNICO='" & UserInfo.IdUnico & "' AND r.EMPRESA='" & UserInfo.Red & "' AND r.IDUNICO=a.IDUNICO AND r.EMPRESA=a.EMPRESA AND r.idarma=a.IDARMA  AND r.IDARMA=z.IDARMA AND r.IDUNICO=z.IDUNICO AND r.EMPRESA=z.EMPRESA AND r.IDARMA=z.IDARMA AND r.IDZONA=z.IDZONA AND r.IDUNICO=c.IDUNICO AND r.EMPRESA=c.EMPRESA AND r.IDARMA=c.IDARMA AND r.IDZONA=c.IDZONA AND r.IDCONCESION=c.IDCONCESION AND r.IDUNICO=p.IDUNICO AND r.EMPRESA=p.EMPRESA AND r.IDARMA=p.IDARMA AND r.IDZONA=p.IDZONA AND r.IDCONCESION=p.IDCONCESION AND r.IDPV=p.IDPV AND r.IDPROV=" & MyProv & " AND r.NMUNI='" & MyMuni & "' AND r.CPOST=" & mycp & " AND R.SPLIT>0 "
            Dim DS As New DataSet
            DS = MyReader(Qry, True, "YOUR_SERVICE_KEY", "Table", UserInfo.DataBase)

            ' When no row exists for the location, nothing else shares it. The Else branch at the
            ' end then writes without asking the user.
            If DS.Tables("Table").Rows.Count > 0 Then

                Dim MyResultados As String = ""

                ' A single row in zone 99 means the whole location is in the unassigned territory.
                ' The message says that territory's split cannot be changed, so the edit is
                ' cancelled under the guard flag.
                If DS.Tables("Table").Rows.Count = 1 = True And DS.Tables("Table").Rows(0).Item("IDZONA") = 99 Then

                    Dim d As DialogResult = MessageBox.Show("No se puede modificar el split del territorio Sin Asignar", "Simmix", MessageBoxButtons.OK, MessageBoxIcon.Warning)

                    CambioSplitOriginal = True
                    gvMantenimiento.CancelUpdateCurrentRow()
                    CambioSplitOriginal = False
                    Exit Sub
                Else


                    ' Lists each row that is outside zone 99 with its four level names and the
                    ' remainder it would drop to. For example, a new split of 70 shows "SPLIT: 30
                    ' %" on every listed line.
                    For i As Integer = 0 To DS.Tables("Table").Rows.Count - 1

                        If DS.Tables("Table").Rows(i).Item("IDZONA") <> 99 Then
                            MyResultados = MyResultados & UserInfo.nivelesRed.Nivel1.ToString & ": " & DS.Tables("Table").Rows(i)(UserInfo.nivelesRed.Nivel1.ToString).ToString
                            MyResultados = MyResultados & "        "

                            MyResultados = MyResultados & UserInfo.nivelesRed.Nivel2.ToString & ": " & DS.Tables("Table").Rows(i)(UserInfo.nivelesRed.Nivel2.ToString).ToString
                            MyResultados = MyResultados & "        "

                            MyResultados = MyResultados & UserInfo.nivelesRed.Nivel3.ToString & ": " & DS.Tables("Table").Rows(i)(UserInfo.nivelesRed.Nivel3.ToString).ToString
                            MyResultados = MyResultados & "        "

                            MyResultados = MyResultados & UserInfo.nivelesRed.Nivel4.ToString & ": " & DS.Tables("Table").Rows(i)(UserInfo.nivelesRed.Nivel4.ToString).ToString
                            MyResultados = MyResultados & "        "

                            MyResultados = MyResultados & "SPLIT: " & 100 - mysplit & " %" & vbNewLine

                        End If

                    Next
                End If


                ' d2 is declared as Object because it holds either a MsgBoxResult or a
                ' DialogResult. Yes has the value 6 in both enumerations, so the comparison below
                ' works for either one.
                Dim d2 As Object

                If MyResultados <> "" Then
                    ' At 100 no remainder goes to the unassigned territory, so the user is not
                    ' asked to confirm.
                    If mysplit = 100 Then
                        d2 = MsgBoxResult.Yes
                    Else
                        d2 = MessageBox.Show("Los siguientes registros de red se asignarán en Territorio sin asignar" & vbNewLine & MyResultados & "¿Esta seguro que quiere continuar?", "Simmix", MessageBoxButtons.YesNo, MessageBoxIcon.Information)
                    End If
                Else
                    d2 = MsgBoxResult.Yes
                End If


                ' On Yes, the DELETE and one or two INSERT statements are joined with spaces into
                ' one command string and sent in a single MyReader call. The location then holds
                ' the new split row plus, below 100, the remainder row.
                If d2 = MsgBoxResult.Yes Then


                    ' Quiere continuar
                    'Hay que borrar los elegidos

                    Qry = "DELETE FROM red_7 where red_7.IDUNICO ='" & UserInfo.IdUnico & "' AND red_7.EMPRESA='" & UserInfo.Red & "' AND red_7.IDPROV=" & MyProv & " AND red_7.NMUNI='" & MyMuni & "' AND red_7.cpost=" & mycp
                    Qry = Qry & " "
                    ' The positional VALUES list fixes the column order: id, network, level 2,
                    ' level 3, province, municipality, postcode, level 4, split, level 1. Any
                    ' decimal comma in the split is replaced by a point, so culture text "62,5"
                    ' becomes the SQL number 62.5.
                    Qry = Qry & "INSERT INTO red_7 VALUES('" & UserInfo.IdUnico.Trim & "','" & UserInfo.Red.Trim & "'," & myidnivel2 & "," & myidnivel3 & "," & MyProv & ",'" & MyMuni & "'," & mycp & "," & myidnivel4 & "," & mysplit.ToString.Replace(",", ".") & "," & myidnivel1 & ")"

                    'Debemos añadir el nuevo registro
                    If mysplit <> 100 Then

                        Qry = Qry & " "
                        ' The remainder row uses the IDs 99, 999 and 9999 and the value 100 -
                        ' mysplit. For example, a split of 62.5 stores 37.5. In this branch the
                        ' last column is 99.
                        Qry = Qry & "INSERT INTO red_7 VALUES('" & UserInfo.IdUnico.Trim & "','" & UserInfo.Red.Trim & "',99,999," & MyProv & ",'" & MyMuni & "'," & mycp & ",9999," & (100 - mysplit).ToString.Replace(",", ".") & ",99)"

                    End If

                    MyReader(Qry, False, "YOUR_SERVICE_KEY", "Table", UserInfo.DataBase)

                Else

                    ' No quiere continuar
                    CambioSplitOriginal = True
                    ' Declining restores the previous cell value, and the guard flag stops the
                    ' re-raised event from writing anything.
                    gvMantenimiento.CancelUpdateCurrentRow()
                    CambioSplitOriginal = False

                End If

            Else

                ' With no existing rows, the same delete and insert batch is written without a
                ' prompt. Here the remainder row's last column takes myidnivel1 instead of 99.
                Qry = "DELETE FROM red_7 where red_7.IDUNICO ='" & UserInfo.IdUnico & "' AND red_7.EMPRESA='" & UserInfo.Red & "' AND red_7.IDPROV=" & MyProv & " AND red_7.NMUNI='" & MyMuni & "' AND red_7.cpost=" & mycp
                Qry = Qry & " "
                Qry = Qry & "INSERT INTO red_7 VALUES('" & UserInfo.IdUnico.Trim & "','" & UserInfo.Red.Trim & "'," & myidnivel2 & "," & myidnivel3 & "," & MyProv & ",'" & MyMuni & "'," & mycp & "," & myidnivel4 & "," & mysplit.ToString.Replace(",", ".") & "," & myidnivel1 & " )"

                'Debemos añadir el nuevo registro
                If mysplit <> 100 Then
                    Qry = Qry & " "
                    Qry = Qry & "INSERT INTO red_7 VALUES('" & UserInfo.IdUnico.Trim & "','" & UserInfo.Red.Trim & "',99,999," & MyProv & ",'" & MyMuni & "'," & mycp & ",9999," & (100 - mysplit).ToString.Replace(",", ".") & "," & myidnivel1 & ")"
                End If
                MyReader(Qry, False, "YOUR_SERVICE_KEY", "Table", UserInfo.DataBase)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Returns the split text to validate, not a list of rows. In cell-selection mode it returns
    ''' the display text of the last selected cell. In row-selection mode it reads the "SPLIT(%)"
    ''' column of the last selected data row.
    ''' </summary>
    Private Function GetSelectedRows(ByVal view As DevExpress.XtraGrid.Views.Grid.GridView) As String
        Dim columnName As String = ""
        If view.OptionsSelection.MultiSelectMode <> GridMultiSelectMode.RowSelect Then
            Dim selectedCells As GridCell() = view.GetSelectedCells()
            For Each cell As GridCell In selectedCells
                columnName = view.GetRowCellDisplayText(cell.RowHandle, cell.Column)

                Dim id As Integer = cell.RowHandle
            Next
        Else
            Dim selectedRows As Integer() = view.GetSelectedRows()
            For Each rowHandle As Integer In selectedRows
                columnName = view.GetDataRow(rowHandle)("SPLIT(%)")
            Next

            ' When the loop leaves the text empty, for example because no row is selected, row 0
            ' is selected and the loop below reads the value again from the new selection.
            If columnName = "" Then

                view.SelectRows(0, 0)

            End If


            Dim selectedRows2 As Integer() = view.GetSelectedRows()
            For Each rowHandle2 As Integer In selectedRows2
                columnName = view.GetDataRow(rowHandle2)("SPLIT(%)")
            Next


        End If
        Return columnName
    End Function

    ''' <summary>
    ''' Performs the same split rewrite as gvMantenimiento_CellValueChanged, but for the assignment
    ''' grid. It uses its own re-entry flag, CambioSplitOriginalAsig, so cancelling an edit in one
    ''' grid never suppresses the other grid's handler.
    ''' </summary>
    Private Sub gvAsignacion_CellValueChanged(sender As Object, e As EventArgs) Handles gvAsignacion.CellValueChanged

        If CambioSplitOriginalAsig = False Then


            Dim mysplit As Double = GetSelectedRows(gvAsignacion)
            ' The accepted range is the same as in the maintenance grid: greater than 0 and at
            ' most 100. Out-of-range input restores the old value and exits before any query runs.
            If mysplit <= 0 Or mysplit > 100 Then
                XtraMessageBox.Show("El porcentaje debe estar entre 0% y 100%", "Simmix", MessageBoxButtons.OK)
                CambioSplitOriginalAsig = True
                gvAsignacion.CancelUpdateCurrentRow()
                CambioSplitOriginalAsig = False
                Exit Sub
            End If


            Dim myidnivel1 As Integer = gvAsignacion.GetRowCellDisplayText(gvAsignacion.GetSelectedRows(0), UserInfo.nivelesRed.Nivel1_Id)
            Dim myidnivel2 As Integer = gvAsignacion.GetRowCellDisplayText(gvAsignacion.GetSelectedRows(0), UserInfo.nivelesRed.Nivel2_Id)
            Dim myidnivel3 As Integer = gvAsignacion.GetRowCellDisplayText(gvAsignacion.GetSelectedRows(0), UserInfo.nivelesRed.Nivel3_Id)
            Dim myidnivel4 As Integer = gvAsignacion.GetRowCellDisplayText(gvAsignacion.GetSelectedRows(0), UserInfo.nivelesRed.Nivel4_Id)

            Dim MyProv As Integer = gvAsignacion.GetRowCellDisplayText(gvAsignacion.GetSelectedRows(0), "IDPROV")
            Dim MyMuni As String = Replace(gvAsignacion.GetRowCellDisplayText(gvAsignacion.GetSelectedRows(0), "MUNICIPIO"), "'", "''")
            Dim mycp As Integer = gvAsignacion.GetRowCellDisplayText(gvAsignacion.GetSelectedRows(0), "CP")

            Dim Qry As String = "SELECT r.*,a.NOMBRE as [" & UserInfo.nivelesRed.Nivel1 & "],z.NOMBRE as [" & UserInfo.nivelesRed.Nivel2 & "],c.NOMBRE as [" & UserInfo.nivelesRed.Nivel3 & "],p.NOMBRE as [" & UserInfo.nivelesRed.Nivel4 & "] FROM red_7 r,ARMA_7 a,ZONA_7 z,concesion_7 c,puntosventa_7 p WHERE r.IDUNICO='" & UserInfo.IdUnico & "' AND r.EMPRESA='" & UserInfo.Red & "' AND r.IDUNICO=a.IDUNICO AND r.EMPRESA=a.EMPRESA AND r.idarma=a.IDARMA  AND r.IDARMA=z.IDARMA AND r.IDUNICO=z.IDUNICO AND r.EMPRESA=z.EMPRESA AND r.IDARMA=z.IDARMA AND r.IDZONA=z.IDZONA AND r.IDUNICO=c.IDUNICO AND r.EMPRESA=c.EMPRESA AND r.IDARMA=c.IDARMA AND r.IDZONA=c.IDZONA AND r.IDCONCESION=c.IDCONCESION AND r.IDUNICO=p.IDUNICO AND r.EMPRESA=p.EMPRESA AND r.IDARMA=p.IDARMA AND r.IDZONA=p.IDZONA AND r.IDCONCESION=p.IDCONCESION AND r.IDPV=p.IDPV AND r.IDPROV=" & MyProv & " AND r.NMUNI='" & MyMuni & "' AND r.CPOST=" & mycp & " AND R.SPLIT>0 "
            Dim DS As New DataSet
            DS = MyReader(Qry, True, "YOUR_SERVICE_KEY", "Table", UserInfo.DataBase)

            If DS.Tables("Table").Rows.Count > 0 Then

                Dim MyResultados As String = ""

                ' A location held only by the unassigned territory (zone 99) cannot be re-split,
                ' so the edit is rolled back under CambioSplitOriginalAsig.
                If DS.Tables("Table").Rows.Count = 1 = True And DS.Tables("Table").Rows(0).Item("IDZONA") = 99 Then

                    Dim d As DialogResult = MessageBox.Show("No se puede modificar el split del territorio Sin Asignar", "Simmix", MessageBoxButtons.OK, MessageBoxIcon.Warning)

                    CambioSplitOriginalAsig = True
                    gvAsignacion.CancelUpdateCurrentRow()
                    CambioSplitOriginalAsig = False
                    Exit Sub
                Else


                    ' Builds the confirmation text from each row outside zone 99. Each line shows
                    ' the remainder 100 - mysplit, for example 25 % when the new split is 75.
                    For i As Integer = 0 To DS.Tables("Table").Rows.Count - 1

                        If DS.Tables("Table").Rows(i).Item("IDZONA") <> 99 Then

                            MyResultados = MyResultados & UserInfo.nivelesRed.Nivel1.ToString & ": " & DS.Tables("Table").Rows(i)(UserInfo.nivelesRed.Nivel1.ToString).ToString
                            MyResultados = MyResultados & "        "

                            MyResultados = MyResultados & UserInfo.nivelesRed.Nivel2.ToString & ": " & DS.Tables("Table").Rows(i)(UserInfo.nivelesRed.Nivel2.ToString).ToString
                            MyResultados = MyResultados & "        "

                            MyResultados = MyResultados & UserInfo.nivelesRed.Nivel3.ToString & ": " & DS.Tables("Table").Rows(i)(UserInfo.nivelesRed.Nivel3.ToString).ToString
                            MyResultados = MyResultados & "        "

                            MyResultados = MyResultados & UserInfo.nivelesRed.Nivel4.ToString & ": " & DS.Tables("Table").Rows(i)(UserInfo.nivelesRed.Nivel4.ToString).ToString
                            MyResultados = MyResultados & "        "

                            MyResultados = MyResultados & "SPLIT: " & 100 - mysplit & " %" & vbNewLine
                        End If

                    Next
                End If


                Dim d2 As Object

                If MyResultados <> "" Then
                    If mysplit = 100 Then
                        d2 = MsgBoxResult.Yes
                    Else
                        d2 = MessageBox.Show("Los siguientes registros de red se asignarán en Territorio sin asignar" & vbNewLine & MyResultados & "¿Esta seguro que quiere continuar?", "Simmix", MessageBoxButtons.YesNo, MessageBoxIcon.Information)
                    End If
                Else
                    d2 = MsgBoxResult.Yes
                End If


                ' On Yes, the delete and inserts are sent together as one command string. The
                ' remainder row in this branch uses untrimmed user and network values and 99 as
                ' its last column.
                If d2 = MsgBoxResult.Yes Then


                    ' Quiere continuar
                    'Hay que borrar los elegidos

                    Qry = "DELETE FROM red_7 where red_7.IDUNICO ='" & UserInfo.IdUnico.Trim & "' AND red_7.EMPRESA='" & UserInfo.Red.Trim & "' AND red_7.IDPROV=" & MyProv & " AND red_7.NMUNI='" & MyMuni & "' AND red_7.cpost=" & mycp
                    Qry = Qry & " "
                    Qry = Qry & "INSERT INTO red_7 VALUES('" & UserInfo.IdUnico.Trim & "','" & UserInfo.Red.Trim & "'," & myidnivel2 & "," & myidnivel3 & "," & MyProv & ",'" & MyMuni & "'," & mycp & "," & myidnivel4 & "," & mysplit.ToString.Replace(",", ".") & ", " & myidnivel1 & ")"

                    'Debemos añadir el nuevo registro
                    If mysplit <> 100 Then

                        Qry = Qry & " "
                        Qry = Qry & "INSERT INTO red_7 VALUES('" & UserInfo.IdUnico & "','" & UserInfo.Red & "',99,999," & MyProv & ",'" & MyMuni & "'," & mycp & ",9999," & (100 - mysplit).ToString.Replace(",", ".") & ",99)"

                    End If

                    MyReader(Qry, False, "YOUR_SERVICE_KEY", "Table", UserInfo.DataBase)

                Else

                    ' No quiere continuar

                    CambioSplitOriginalAsig = True
                    ' Declining restores the previous cell value, and the flag keeps the nested
                    ' CellValueChanged from saving.
                    gvAsignacion.CancelUpdateCurrentRow()
                    CambioSplitOriginalAsig = False

                End If

            Else

                ' With no existing rows the batch is written directly. Here MyMuni is also trimmed
                ' in the DELETE filter and in the remainder row, and the remainder row ends with
                ' myidnivel1.
                Qry = "DELETE FROM red_7 where red_7.IDUNICO ='" & UserInfo.IdUnico.Trim & "' AND red_7.EMPRESA='" & UserInfo.Red.Trim & "' AND red_7.IDPROV=" & MyProv & " AND red_7.NMUNI='" & MyMuni.Trim & "' AND red_7.cpost=" & mycp

                Qry = Qry & " "
                Qry = Qry & "INSERT INTO red_7 VALUES('" & UserInfo.IdUnico.Trim & "','" & UserInfo.Red.Trim & "'," & myidnivel2 & "," & myidnivel3 & "," & MyProv & ",'" & MyMuni & "'," & mycp & "," & myidnivel4 & "," & mysplit.ToString.Replace(",", ".") & "," & myidnivel1 & ")"

                'Debemos añadir el nuevo registro
                If mysplit <> 100 Then

                    Qry = Qry & " "
                    Qry = Qry & "INSERT INTO red_7 VALUES('" & UserInfo.IdUnico.Trim & "','" & UserInfo.Red.Trim & "',99,999," & MyProv & ",'" & MyMuni.Trim & "'," & mycp & ",9999," & (100 - mysplit).ToString.Replace(",", ".") & "," & myidnivel1 & ")"

                End If

                MyReader(Qry, False, "YOUR_SERVICE_KEY", "Table", UserInfo.DataBase)


            End If

        End If

    End Sub

End Class
End Namespace
