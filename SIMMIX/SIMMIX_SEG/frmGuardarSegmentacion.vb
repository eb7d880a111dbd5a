' Dialog that collects a name, a visibility choice and a folder for saving a segmentation, and
' hands them back by writing fields of the default frmSegmentacionNew instance. The caller sets
' RedNombre, RedCarpeta and RedVisible before showing it, and Load copies them into the controls.
' Two checkboxes act as exclusive choices between typing a new folder and picking an existing one
' from a list filled from the database. The cargando flag keeps the two checkbox handlers from
' re-entering each other.
Imports PELRAVEL_Base
Namespace SIMMIX_SEG
Public Class frmGuardarSegmentacion
    Public RedNombre As String = ""
    Public RedCarpeta As String = ""
    Public RedVisible As Boolean = False
    Dim cargando As Boolean = False

    Private Sub frmGuardarSegmentacion_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        txtNombreRed.Text = RedNombre
        ' Index 1 means visible and 0 hidden, the same mapping btnAceptar_Click reads back.
        If RedVisible = True Then
            rgVisible.SelectedIndex = 1
        Else
            rgVisible.SelectedIndex = 0
        End If

        If RedNombre <> "" Then
            ' Ticking this fires chkExistente_CheckedChanged, which enables the list and fills it
            ' before the explicit fill below.
            chkExistente.Checked = True
            RellenarCarpetas()
            For i As Integer = 0 To lstCarpetas.Items.Count - 1
                ' Selects only items whose text equals RedCarpeta; if none match, nothing stays
                ' selected.
                lstCarpetas.SetSelected(i, lstCarpetas.Items(i).ToString = RedCarpeta)
            Next i
        Else
            txtNombreRed.Select()
        End If
    End Sub

    Private Sub btnAceptar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAceptar.Click

        If txtNombreRed.Text.Trim.Length = 0 Then
            MsgBox("El nombre de la red no puede estar vacío", vbInformation, "Simmix")
            Exit Sub
        End If

        ' Rejects three cases: neither option ticked, a new folder with an empty name, or an
        ' existing folder with no list selection.
        If (Not chkCarpetaNueva.Checked AndAlso Not chkExistente.Checked) OrElse (chkCarpetaNueva.Checked AndAlso txtCarpeta.Text = "") OrElse (chkExistente.Checked AndAlso lstCarpetas.SelectedItems.Count = 0) Then
            MsgBox("Debe seleccionar una carpeta", vbInformation, "Simmix")
            Exit Sub
        End If

        ' Results go back through fields of the other form, not through a DialogResult.
        My.Forms.frmSegmentacionNew.nombreSeg = txtNombreRed.Text
        My.Forms.frmSegmentacionNew.visibleRed = rgVisible.SelectedIndex <> 0
        If chkCarpetaNueva.Checked Then My.Forms.frmSegmentacionNew.nombreCarpeta = txtCarpeta.Text
        ' SelectedItem is set here because the check above required a selection.
        If chkExistente.Checked Then My.Forms.frmSegmentacionNew.nombreCarpeta = lstCarpetas.SelectedItem.ToString
        Me.Close()
    End Sub

    Private Sub btnCancelar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancelar.Click
        My.Forms.frmSegmentacionNew.procesoCancelado = True
        Me.Close()
    End Sub

    Private Sub RellenarCarpetas()
        Dim sSQL As String = ""
        Dim dts As New DataSet
        Try
            lstCarpetas.Items.Clear()
            ' The token is swapped below; the join limits folders to segmentations linked to the
            ' current user, whose id has its single quotes doubled.
            sSQL = "SELECT DISTINCT a.CARPETA FROM (Select ID_SEG,CARPETA,NOMBRE from Segmentaciones STR*VISIBLE*STR) a, (SELECT * FROM [dbo].[Segmentaciones_Usuarios] where ID_USER='" & Replace(UserInfo.IdUnico, "'", "''") & "') b where a.ID_SEG = b.ID_SEG ORDER BY CARPETA"
            ' Admin users also see folders of segmentations with VISIBLE other than 1.
            If UserInfo.AdminSeg Then
                sSQL = sSQL.Replace("STR*VISIBLE*STR", "")
            Else
                sSQL = sSQL.Replace("STR*VISIBLE*STR", "where VISIBLE=1")
            End If

            dts = WebDs.MyReader(sSQL, True, "WEBDS_PASSWORD_PLACEHOLDER", "Table", UserInfo.DataBase)
            If dts.Tables.Count > 0 Then
                For Each Rs As DataRow In dts.Tables("Table").Rows
                    lstCarpetas.Items.Add(Rs.Item("CARPETA").ToString)
                Next
                ' Clears the first item's selection so the user must choose a folder.
                lstCarpetas.SetSelected(0, False)
            End If
        Catch ex As Exception
            MessageBox.Show("Error cargando la lista de carpetas existentes" & vbCrLf & ex.ToString, "Simmix", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub chkCarpetaNueva_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkCarpetaNueva.CheckedChanged
        ' cargando stops the other handler's work when this one unticks its checkbox.
        If Not cargando Then
            cargando = True
            If chkCarpetaNueva.Checked Then
                txtCarpeta.Enabled = True
                ' The handler this fires returns at once, so the list is disabled here.
                chkExistente.Checked = False
                lstCarpetas.Enabled = False
            Else
                txtCarpeta.Enabled = False
            End If
            cargando = False
        End If
    End Sub

    Private Sub chkExistente_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkExistente.CheckedChanged
        If Not cargando Then
            cargando = True
            If chkExistente.Checked Then
                lstCarpetas.Enabled = True
                chkCarpetaNueva.Checked = False
                txtCarpeta.Enabled = False
                ' The list is reloaded from the database each time this option is ticked.
                RellenarCarpetas()
            Else
                lstCarpetas.Enabled = False
            End If
            cargando = False
        End If
    End Sub
End Class
End Namespace
