Imports DevExpress.XtraGrid.Columns
Imports PELRAVEL_Base

Namespace SIMMIX_RED
Partial Public Class frmRed5

    ''' <summary>
    ''' Carga en la rejilla de mantenimiento el territorio que devuelve sql (niveles de la red,
    ''' provincia, CP, municipio y split) y titula la vista con el nivel pulsado (tipo) y el número
    ''' de registros; los identificadores solo se ven con mostrarIds. Como frmRed_Usuario.RellenarGrid
    ''' de SIMMIX, sin los textos de la selección, que aquí no se pasan.
    ''' </summary>
    Private Sub RellenarGrid(ByVal tipo As String, ByVal sql As String)
        Cursor.Current = Cursors.WaitCursor
        Dim dt As New DataTable
        If sql.Length > 0 Then dt = WebDs.MyReader(sql, True, , "Table", UserInfo.DataBase).Tables("Table")

        gvMantenimiento.Columns.Clear()
        grdMantenimiento.DataSource = dt
        gvMantenimiento.PopulateColumns()
        For Each objColumn As GridColumn In gvMantenimiento.Columns
            objColumn.OptionsColumn.AllowEdit = False
            If objColumn.FieldName = "IDPROV" Or objColumn.FieldName = UserInfo.nivelesRed.Nivel1_Id Or objColumn.FieldName = UserInfo.nivelesRed.Nivel2_Id Or objColumn.FieldName = UserInfo.nivelesRed.Nivel3_Id Or objColumn.FieldName = UserInfo.nivelesRed.Nivel4_Id Then
                objColumn.Visible = mostrarIds
            End If
        Next

        Dim nivel As String = tipo
        Select Case tipo
            Case constAM : nivel = UserInfo.nivelesRed.Nivel1
            Case constZONA : nivel = UserInfo.nivelesRed.Nivel2
            Case constCONCESION : nivel = UserInfo.nivelesRed.Nivel3
            Case constPUNTOVENTA : nivel = UserInfo.nivelesRed.Nivel4
            Case constREGION : nivel = "Región"
            Case constPROVINCIA : nivel = "Provincia"
        End Select
        gvMantenimiento.ViewCaption = "Territorio en " & nivel & " --- " & "Registros: " & Format(dt.Rows.Count, "#,0") & "  "
        gvMantenimiento.OptionsView.AllowCellMerge = mostrarMezclados
        grdMantenimiento.Visible = True
        gvMantenimiento.ClearSelection()
        Cursor.Current = Cursors.Default
    End Sub

End Class
End Namespace
