Imports DevExpress.XtraBars.Navigation
Imports PELRAVEL_Base
Imports SIMMIX.Declaraciones

Namespace SIMMIX_SEG
Partial Public Class frmSegmentacionNew
    Inherits DevExpress.XtraEditors.XtraForm

    Private Sub chkMostrarTodas_CheckedChanged(sender As Object, e As EventArgs) Handles chkMostrarTodas.CheckedChanged
        ' Sin TOP 100 mientras esté marcada, también en las recargas desde las listas.
        todasMarcadas = chkMostrarTodas.Checked
        ' La pestaña visible se recarga como al cambiar chkUnirFilas.
        chkUnirFilas_CheckedChanged(sender, e)
    End Sub

    ''' <summary>
    ''' frmSegBorrar is shown modally with this form as owner, so the reload below runs only after
    ''' the user closes it, and the dialog instance is disposed right away.
    ''' </summary>
    Private Sub navBorrar_ElementClick(sender As Object, e As NavElementEventArgs) Handles navBorrar.ElementClick
        frmSegBorrar.ShowDialog(Me)
        frmSegBorrar.Dispose()
        ' La copia de trabajo puede apuntar a una segmentación borrada.
        CargarSegmentacionActual()
    End Sub

    ''' <summary>
    ''' Only the client and segmentation tabs have a printable grid. Any other selected tab page
    ''' name leaves the method before anything is printed.
    ''' </summary>
    Private Sub navImprimir_ElementClick(sender As Object, e As NavElementEventArgs) Handles navImprimir.ElementClick
        Dim grid As DevExpress.XtraGrid.GridControl
        Dim vista As DevExpress.XtraGrid.Views.Grid.GridView
        Select Case Dev_DockTab.SelectedTabPage.Name
            Case "Dev_TabCliente"
                grid = grdCliente
                vista = gvCliente
            Case "Dev_TabSegmentacion"
                grid = grdAsignacion
                vista = gvAsignacion
            Case Else
                Exit Sub
        End Select

        ' Sin unir celdas, cada fila impresa lleva sus valores.
        Dim merge As Boolean = vista.OptionsView.AllowCellMerge
        vista.OptionsView.AllowCellMerge = False
        ' The link renders the chosen grid into its own printing system: landscape A4 with a
        ' margin of 50 on each side. EnablePageDialog lets the user change page settings from the
        ' preview.
        Dim ps As New DevExpress.XtraPrinting.PrintingSystem
        Dim pcl As New DevExpress.XtraPrinting.PrintableComponentLink(ps)
        With pcl
            .Component = grid
            .Margins.Left = 50
            .Margins.Right = 50
            .Margins.Top = 50
            .Margins.Bottom = 50
            .Landscape = True
            .PaperKind = DevExpress.Drawing.Printing.DXPaperKind.A4
            .EnablePageDialog = True
            .CreateDocument()
        End With

        ' The preview is modal, so the saved merge setting is restored only after the user closes
        ' it.
        ps.PreviewRibbonFormEx.ShowDialog(Me)
        vista.OptionsView.AllowCellMerge = merge
    End Sub

    ''' <summary>
    ''' Publica la copia de trabajo del usuario (SEG, SUBSEG, SEG_ID) sobre la segmentación idSeg ya existente, como
    ''' CrearNuevaSegmentacion lo hace sobre una nueva: sus segmentos, subsegmentos y versiones pasan a ser los de la copia.
    ''' </summary>
    Private Sub ModificarSegmentacion(ByVal idSeg As String)
        ' The database name is wrapped in brackets with any closing bracket doubled. For example,
        ' a name like a]b becomes [a]]b].dbo., so each table name below is qualified with the
        ' user's database.
        Dim bd As String = "[" & Replace(UserInfo.DataBase, "]", "]]") & "].dbo."
        ' The batch first deletes every published row of idSeg from the three tables. It then
        ' copies the user's working rows (IDUNICO = user, ID_SEG = working id) under idSeg.
        ' Deleting before inserting keeps old segments from surviving next to the new ones.
        ' Finally, the user's maintenance row is replaced so it points at idSeg, with the download
        ' date set to now and no last-modified date.
        Dim SQL As String =
            "Delete " & bd & "Seg_Segmentaciones where ID_SEG = @idSeg " &
            "Delete " & bd & "Subseg_Segmentaciones where ID_SEG = @idSeg " &
            "Delete " & bd & "Seg_Id_Segmentaciones where ID_SEG = @idSeg " &
            "Insert into " & bd & "Seg_Segmentaciones (ID_SEG,SEG,N,NOMBRE) " &
            "Select @idSeg,SEG,N,NOMBRE from " & bd & "seg where IDUNICO = @idUnico and ID_SEG = @idSegTrabajo " &
            "Insert into " & bd & "Subseg_Segmentaciones (ID_SEG,SEG,SUBSEG,N,NOMBRE) " &
            "Select @idSeg,SEG,SUBSEG,N,NOMBRE from " & bd & "subseg where IDUNICO = @idUnico and ID_SEG = @idSegTrabajo " &
            "Insert into " & bd & "Seg_Id_Segmentaciones (ID_SEG,PRICARID,MERCADO,SEG,SUBSEG) " &
            "Select @idSeg,PRICARID,MERCADO,SEG,SUBSEG from " & bd & "seg_id where IDUNICO = @idUnico and ID_SEG = @idSegTrabajo " &
            "Delete " & bd & "Segmentaciones_Mantenimiento where ID_USER = @idUnico " &
            "Insert into " & bd & "Segmentaciones_Mantenimiento (ID_USER,ID_SEG,FECHA_DESCARGA,ULTIMA_MOD) values (@idUnico, @idSeg, getdate(), null) "
        Try
            Cursor.Current = Cursors.WaitCursor
            ' The label time is taken on the client just before the call, while the maintenance
            ' row uses the server's getdate(), so the two can differ slightly.
            Dim Fecha = Now()
            ' CInt on idSeg and on UserInfo.idSeg throws for non-numeric text. That exception
            ' falls into the Catch below, like a database error. Values pair with the names by
            ' position.
            Call New SqlBase().executeNonQuery(SQL, {"idSeg", "idUnico", "idSegTrabajo"}, New Object() {CInt(idSeg), UserInfo.IdUnico, CInt(UserInfo.idSeg)})

            ' The labels mirror the new maintenance row: the download date is shown, and the
            ' last-modified pair is hidden because ULTIMA_MOD was just set to null.
            Me.lblFechaDescarga.Visible = True
            Me.lblDatoFechaDesc.Visible = True
            Me.lblDatoFechaDesc.Text = Fecha.ToShortDateString & " " & Fecha.ToShortTimeString

            Me.lblLastMod.Visible = False
            Me.lblDatoLastMod.Visible = False

            Funciones.MostrarInfo("Simmix", "Segmentación modificada corretamente.", Me)
        Catch ex As Exception
            MsgBox("Error modificando la segmentación", MsgBoxStyle.OkOnly, "Simmix")
        End Try
        ' This sits after the Try block, so the cursor is restored both after success and after
        ' the error message.
        Cursor.Current = Cursors.Default
    End Sub

End Class
End Namespace
