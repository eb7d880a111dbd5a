' Loads a territory query into the form's maintenance grid and lays the grid out. RellenarGrid
' runs the given SQL and copies the first fifteen result columns into a new DataTable whose column
' names come from UserInfo.nivelesRed. It binds that table to grdMantenimiento, then sets column
' visibility, captions, widths and the view caption. Visibility depends on the form's mostrarIds
' flag and on UserInfo.PuntosVenta, both read on each call, and cell merging follows
' mostrarMezclados. The caption wording is chosen by tipoClick, and constVACIO gives a caption
' that shows only a zero count.
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraGrid.Views.Grid
Imports PELRAVEL_Base

Partial Public Class frmRed_Usuario
    Inherits DevExpress.XtraEditors.XtraForm

    ''' <summary>
    ''' Value of tipoClick for which the view caption shows a zero count and no territory text.
    ''' </summary>
    Private Const constVACIO As String = "VACIO"

    ''' <summary>
    ''' strCaption1 names the clicked territory, and strCaption2 is read only in the province case,
    ''' where strCaption1 holds the region. An empty sql skips the query and the table rebuild, so
    ''' the grid keeps the columns it already has. In that case only the constVACIO caption avoids
    ''' reading a row count.
    ''' </summary>
    Private Sub RellenarGrid(ByVal tipoClick As String, ByVal sql As String, ByVal strCaption1 As String, Optional ByVal strCaption2 As String = "")
        Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
        Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
        Dim ds As New DataSet

        If sql.Length > 0 Then
            ' The result is read back by the table name "Table" here and again in the caption
            ' step, so the query and this name must match.
            ds = WebDs.MyReader(sql, True, , "Table", UserInfo.DataBase)
            If ds.Tables.Count > 0 Then
                Dim dt As New DataTable
                ' Column names are the configured level labels, so the grid's FieldNames change
                ' with UserInfo.nivelesRed. Every later column lookup uses the same properties,
                ' which keeps them in step with these names.
                dt.Columns.Add(UserInfo.nivelesRed.Nivel1_Id, GetType(String))
                dt.Columns.Add(UserInfo.nivelesRed.Nivel1, GetType(String))
                dt.Columns.Add(UserInfo.nivelesRed.Nivel2_Id, GetType(String))
                dt.Columns.Add(UserInfo.nivelesRed.Nivel2, GetType(String))
                dt.Columns.Add(UserInfo.nivelesRed.Nivel3_Id, GetType(String))
                dt.Columns.Add(UserInfo.nivelesRed.Nivel3_Cod, GetType(String))
                dt.Columns.Add(UserInfo.nivelesRed.Nivel3, GetType(String))
                dt.Columns.Add(UserInfo.nivelesRed.Nivel4_Id, GetType(String))
                dt.Columns.Add(UserInfo.nivelesRed.Nivel4_Cod, GetType(String))
                dt.Columns.Add(UserInfo.nivelesRed.Nivel4, GetType(String))
                dt.Columns.Add("IDPROV", GetType(String))
                dt.Columns.Add(constPROVINCIA, GetType(String))
                dt.Columns.Add("CP", GetType(String))
                dt.Columns.Add("MUNICIPIO", GetType(String))
                ' SPLIT(%) is the only numeric column. Its value is copied as-is, so a database
                ' null stays null, and must be convertible to Double when the row is stored.
                dt.Columns.Add("SPLIT(%)", GetType(Double))
                ' Each source row is copied by position, columns 0 to 14, in the order the columns
                ' were added above. The first fourteen go through ToString, so a database null in
                ' any of them becomes an empty string.
                For i = 0 To ds.Tables("Table").Rows.Count - 1
                    dt.Rows.Add(ds.Tables("Table").Rows(i).Item(0).ToString,
                                ds.Tables("Table").Rows(i).Item(1).ToString,
                                ds.Tables("Table").Rows(i).Item(2).ToString,
                                ds.Tables("Table").Rows(i).Item(3).ToString,
                                ds.Tables("Table").Rows(i).Item(4).ToString,
                                ds.Tables("Table").Rows(i).Item(5).ToString,
                                ds.Tables("Table").Rows(i).Item(6).ToString,
                                ds.Tables("Table").Rows(i).Item(7).ToString,
                                ds.Tables("Table").Rows(i).Item(8).ToString,
                                ds.Tables("Table").Rows(i).Item(9).ToString,
                                ds.Tables("Table").Rows(i).Item(10).ToString,
                                ds.Tables("Table").Rows(i).Item(11).ToString,
                                ds.Tables("Table").Rows(i).Item(12).ToString,
                                ds.Tables("Table").Rows(i).Item(13).ToString,
                                ds.Tables("Table").Rows(i).Item(14))
                Next
                ' Columns are built from dt before binding so their options can be set in the loop
                ' below. PopulateColumns rebuilds the view's column set from dt.
                gvMantenimiento.PopulateColumns(dt)

                Dim objColumn As GridColumn
                ' Every column is made read-only. The Id columns and IDPROV follow mostrarIds.
                ' When UserInfo.PuntosVenta is False, the three level-4 columns and SPLIT(%) also
                ' follow mostrarIds.
                For Each objColumn In gvMantenimiento.Columns
                    objColumn.OptionsColumn.AllowEdit = False
                    If objColumn.FieldName = "IDPROV" Or objColumn.FieldName = UserInfo.nivelesRed.Nivel1_Id Or objColumn.FieldName = UserInfo.nivelesRed.Nivel2_Id Or objColumn.FieldName = UserInfo.nivelesRed.Nivel3_Id Then
                        objColumn.Visible = mostrarIds
                    End If
                    If UserInfo.PuntosVenta = False Then
                        If objColumn.FieldName = UserInfo.nivelesRed.Nivel4 Or objColumn.FieldName = UserInfo.nivelesRed.Nivel4_Id Or objColumn.FieldName = UserInfo.nivelesRed.Nivel4_Cod Or objColumn.FieldName = "SPLIT(%)" Then
                            objColumn.Visible = mostrarIds
                        End If
                    End If
                Next
                grdMantenimiento.DataSource = dt
                gvMantenimiento.OptionsView.ColumnAutoWidth = True

                ' The per-column settings below override the loop. The level-3 Id column is hidden
                ' even when mostrarIds is True. With PuntosVenta True, the level-4 Cod column
                ' follows mostrarIds while the level-4 Id column is always hidden.
                Dim col = New GridColumn
                col = gvMantenimiento.Columns.ColumnByFieldName(UserInfo.nivelesRed.Nivel1_Id)
                col.Caption = UserInfo.nivelesRed.Nivel1_Id
                col.ToolTip = "Id " & UserInfo.nivelesRed.Nivel1
                col.Visible = mostrarIds
                col.Width = 35

                col = gvMantenimiento.Columns.ColumnByFieldName(UserInfo.nivelesRed.Nivel2_Id)
                col.Caption = UserInfo.nivelesRed.Nivel2_Id
                col.ToolTip = "Id " & UserInfo.nivelesRed.Nivel2
                col.Visible = mostrarIds
                col.Width = 35

                col = gvMantenimiento.Columns.ColumnByFieldName(UserInfo.nivelesRed.Nivel3_Cod)
                col.Caption = UserInfo.nivelesRed.Nivel3_Cod
                col.ToolTip = "Cod " & UserInfo.nivelesRed.Nivel3
                col.Visible = mostrarIds
                col.Width = 35

                col = gvMantenimiento.Columns.ColumnByFieldName(UserInfo.nivelesRed.Nivel3_Id)
                col.Caption = UserInfo.nivelesRed.Nivel3_Id
                col.ToolTip = "Id " & UserInfo.nivelesRed.Nivel3
                col.Visible = False
                col.Width = 35

                If UserInfo.PuntosVenta = True Then
                    col = gvMantenimiento.Columns.ColumnByFieldName(UserInfo.nivelesRed.Nivel4_Cod)
                    col.Caption = UserInfo.nivelesRed.Nivel4_Cod
                    col.ToolTip = "Cod " & UserInfo.nivelesRed.Nivel4
                    col.Visible = mostrarIds
                    col.Width = 35

                    col = gvMantenimiento.Columns.ColumnByFieldName(UserInfo.nivelesRed.Nivel4_Id)
                    col.Caption = UserInfo.nivelesRed.Nivel4_Id
                    col.ToolTip = "Id " & UserInfo.nivelesRed.Nivel4
                    col.Visible = False
                    col.Width = 35
                End If

                col = gvMantenimiento.Columns.ColumnByFieldName("IDPROV")
                col.Caption = "IdProv"
                col.ToolTip = "Id de la provincia"
                col.Visible = mostrarIds
                col.Width = 35
                ' Postal codes are right-aligned and start at 45 pixels wide; the best-fit step at
                ' the end replaces that width.
                col = gvMantenimiento.Columns.ColumnByFieldName("CP")
                col.AppearanceCell.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
                col.Width = 45
            End If
        End If

        With gvMantenimiento
            ' Each case ends with the row count formatted with "#,0", so 1234 rows show as 1,234,
            ' using the current culture's group separator.
            Select Case tipoClick
                Case constAM
                    .ViewCaption = "Territorio " & UserInfo.nivelesRed.Nivel1 & ": " & strCaption1 & " --- " & "Registros: " & Format(ds.Tables("Table").Rows.Count, "#,0") & "  "
                Case constZONA
                    .ViewCaption = "Territorio en " & UserInfo.nivelesRed.Nivel2 & ": " & strCaption1 & " --- " & "Registros: " & Format(ds.Tables("Table").Rows.Count, "#,0") & "  "
                Case constCONCESION
                    .ViewCaption = "Territorio en " & UserInfo.nivelesRed.Nivel3 & ": " & strCaption1 & " --- " & "Registros: " & Format(ds.Tables("Table").Rows.Count, "#,0") & "  "
                Case constPUNTOVENTA
                    .ViewCaption = "Territorio en " & UserInfo.nivelesRed.Nivel4 & ": " & strCaption1 & " --- " & "Registros: " & Format(ds.Tables("Table").Rows.Count, "#,0") & "  "
                Case constREGION
                    .ViewCaption = "Territorio en la Región: " & strCaption1 & " --- " & "Registros: " & Format(ds.Tables("Table").Rows.Count, "#,0") & "  "
                Case constPROVINCIA
                    ' This is the only case that uses strCaption2.
                    .ViewCaption = "Territorio en la Región de " & strCaption1 & " y en la Provincia de " & strCaption2 & " --- " & "Registros: " & Format(ds.Tables("Table").Rows.Count, "#,0") & "  "
                Case constVACIO
                    .ViewCaption = Format(0, "#,0") & "  "
            End Select
        End With
        ' With merging on, vertically adjacent cells that hold equal values, such as a level name
        ' repeated across rows, are drawn as one cell.
        gvMantenimiento.OptionsView.AllowCellMerge = mostrarMezclados
        grdMantenimiento.Visible = True
        ' Clearing the selection after rebinding ensures no row stays highlighted from the
        ' previous data.
        gvMantenimiento.ClearSelection()

        ' Best-fit widths are calculated after binding because they measure the cell text that is
        ' now displayed.
        gvMantenimiento.Columns.Item(UserInfo.nivelesRed.Nivel1).Width = gvMantenimiento.CalcColumnBestWidth(gvMantenimiento.Columns.Item(UserInfo.nivelesRed.Nivel1))
        gvMantenimiento.Columns.Item(UserInfo.nivelesRed.Nivel2).Width = gvMantenimiento.CalcColumnBestWidth(gvMantenimiento.Columns.Item(UserInfo.nivelesRed.Nivel2))
        gvMantenimiento.Columns.Item(UserInfo.nivelesRed.Nivel3).Width = gvMantenimiento.CalcColumnBestWidth(gvMantenimiento.Columns.Item(UserInfo.nivelesRed.Nivel3))
        ' The level-4 name column is best-fitted only when PuntosVenta is True, matching the case
        ' in which it was not hidden by the loop.
        If UserInfo.PuntosVenta = True Then
            gvMantenimiento.Columns.Item(UserInfo.nivelesRed.Nivel4).Width = gvMantenimiento.CalcColumnBestWidth(gvMantenimiento.Columns.Item(UserInfo.nivelesRed.Nivel4))
        End If
        gvMantenimiento.Columns.Item(constPROVINCIA).Width = gvMantenimiento.CalcColumnBestWidth(gvMantenimiento.Columns.Item(constPROVINCIA))
        gvMantenimiento.Columns.Item("MUNICIPIO").Width = gvMantenimiento.CalcColumnBestWidth(gvMantenimiento.Columns.Item("MUNICIPIO"))

        gvMantenimiento.Columns.Item("CP").Width = gvMantenimiento.CalcColumnBestWidth(gvMantenimiento.Columns.Item("CP"))
        ' SPLIT(%) is best-fitted under the same PuntosVenta condition as the level-4 name column.
        If UserInfo.PuntosVenta = True Then
            gvMantenimiento.Columns.Item("SPLIT(%)").Width = gvMantenimiento.CalcColumnBestWidth(gvMantenimiento.Columns.Item("SPLIT(%)"))
        End If
        ' Code columns are best-fitted only while they are shown. Otherwise they keep the 35-pixel
        ' width set above.
        If mostrarIds Then
            gvMantenimiento.Columns.Item(UserInfo.nivelesRed.Nivel3_Cod).Width = gvMantenimiento.CalcColumnBestWidth(gvMantenimiento.Columns.Item(UserInfo.nivelesRed.Nivel3_Cod))
            If UserInfo.PuntosVenta = True Then
                gvMantenimiento.Columns.Item(UserInfo.nivelesRed.Nivel4_Cod).Width = gvMantenimiento.CalcColumnBestWidth(gvMantenimiento.Columns.Item(UserInfo.nivelesRed.Nivel4_Cod))
            End If
        End If
        ' Restores the default cursor once the grid has been filled and laid out.
        Cursor.Current = System.Windows.Forms.Cursors.Default
    End Sub
End Class
