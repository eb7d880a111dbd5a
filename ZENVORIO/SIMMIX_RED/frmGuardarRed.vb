' A dialog that collects a network's name, visibility, official flag, folder and one or more
' network types, and passes them to frmRed5. The caller fills the public fields before showing it.
' Load copies them into the controls, lists the folders when a name is given, and loads the type
' list from the database, preselecting the types stored for id_red. Accept validates the input,
' writes the values into frmRed5's members and closes; Cancel sets frmRed5.procesoCancelado
' instead. The two folder checkboxes stay mutually exclusive through the cargando flag.
Option Explicit On
Namespace SIMMIX_RED
Public Class frmGuardarRed

    ''' <summary>
    ''' When non-empty at load, the existing-folder option is checked and the list entry equal to
    ''' RedCarpeta is selected.
    ''' </summary>
    Public RedNombre As String = ""
    Public RedCarpeta As String = ""
    Public tipoRed As String = ""
    ''' <summary>
    ''' Stays -1 for a network with no stored record, so no network types are preselected.
    ''' </summary>
    Public id_red As Integer = -1

    Public RedVisible As Boolean = False
    Public RedOficial As Boolean = False
    ''' <summary>
    ''' Re-entrancy guard: while one folder checkbox handler changes the other checkbox, the other
    ''' handler returns without doing anything.
    ''' </summary>
    Private cargando As Boolean = False
    Private Sub frmGuardarRed_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        System.Windows.Forms.Cursor.Current = Cursors.WaitCursor
        Me.txtNombreRed.Text = Me.RedNombre
        ' Index 1 means visible and 0 hidden; btnAceptar reads the control back with the same
        ' mapping.
        If Me.RedVisible = True Then
            Me.rgVisible.SelectedIndex = 1
        Else
            Me.rgVisible.SelectedIndex = 0
        End If

        ' Users without official-network access get the group disabled and forced to 0, so
        ' RedOficial is ignored for them.
        If Declaraciones.UserInfo.accesoPublicRedOficial = False Then
            rOficialRed.SelectedIndex = 0
            Me.grpRedOfi.Enabled = False
            Me.txtNombreRed.Select()
        Else
            Me.grpRedOfi.Enabled = True
            If Me.RedOficial = True Then
                rOficialRed.SelectedIndex = 1
            Else
                rOficialRed.SelectedIndex = 0
            End If
        End If

        ' Setting Checked may also raise chkExistente_CheckedChanged, which fills the list; the
        ' explicit call clears and refills it. The loop then leaves selected only the entry equal
        ' to RedCarpeta, or no entry if none matches.
        If Me.RedNombre <> "" Then
            Me.chkExistente.Checked = True
            RellenarCarpetas()
            For laCarpeta As Integer = 0 To Me.lstCarpetas.Items.Count - 1
                If Me.lstCarpetas.Items(laCarpeta).ToString = Me.RedCarpeta Then
                    Me.lstCarpetas.SetSelected(laCarpeta, True)
                Else
                    Me.lstCarpetas.SetSelected(laCarpeta, False)
                End If
            Next
        Else
            Me.txtNombreRed.Select()
        End If

        RellenarSubEmpresas(Me.id_red)

        System.Windows.Forms.Cursor.Current = Cursors.Default
    End Sub

    Private Sub RellenarSubEmpresas(ByVal idRed As Integer)
        ' Single quotes are doubled so the product and company values stay inside the SQL string
        ' literals.
        Dim strSql As String = "SELECT distinct tipo FROM administracionOnline.dbo.usrTipoSubempresas where PRODUCT='" & Replace(Declaraciones.UserInfo.Product, "'", "''") & "' AND  Empresa in ('" & Replace(Declaraciones.UserInfo.Red, "'", "''") & "') ORDER BY 1"
        Dim oDs As New DataSet
        oDs = PELRAVEL_Base.WebDs.MyReader(strSql, True, "YOUR_DB_PASSWORD", "Table", Declaraciones.UserInfo.DataBase)

        ' If the user's company has no types, the types configured for the 'DEFAULT' company are
        ' used instead.
        If oDs.Tables.Item("Table").Rows().Count() = 0 Then
            strSql = "SELECT distinct tipo FROM administracionOnline.dbo.usrTipoSubempresas where Empresa in ('DEFAULT') ORDER BY 1"
            oDs = PELRAVEL_Base.WebDs.MyReader(strSql, True, "YOUR_DB_PASSWORD", "Table", Declaraciones.UserInfo.DataBase)
        End If

        Me.lstSubEmpresa.Enabled = True
        Me.lstSubEmpresa.Visible = True

        If oDs.Tables.Item("Table").Rows().Count() > 0 Then
            Me.lstSubEmpresa.Items.Clear()

            ' Reruns whichever query produced rows, so strSql must still hold that query here.
            oDs = PELRAVEL_Base.WebDs.MyReader(strSql, True, "YOUR_DB_PASSWORD", "Table", Declaraciones.UserInfo.DataBase)
            If (oDs.Tables.Count > 0) Then
                Dim rwTab As DataRow
                For Each rwTab In oDs.Tables.Item("Table").Rows
                    Me.lstSubEmpresa.Items.Add(rwTab("tipo").ToString)
                Next
                Me.lstSubEmpresa.SetSelected(0, False)
            End If

            ' The condition tests the field, but the query uses the parameter; Load passes id_red
            ' for both.
            If id_red <> -1 Then
                'Coloco los tipos de red que correspondan
                strSql = "SELECT SUBEMPRESA FROM Redes_7 where ID_RED=" & idRed
                oDs = PELRAVEL_Base.WebDs.MyReader(strSql, True, "YOUR_DB_PASSWORD", "Table", Declaraciones.UserInfo.DataBase)
                If (oDs.Tables.Count > 0) Then
                    ' SUBEMPRESA holds types joined by "|", the format getTipoRed builds. For
                    ' example, "A|B" selects list entries A and B, and a value that matches no
                    ' entry is skipped.
                    Dim listaInd As String = oDs.Tables.Item("Table").Rows.Item(0).Item(0).ToString
                    Dim ind() As String = Split(listaInd, "|")
                    Dim ii As String

                    For Each ii In ind
                        For i As Integer = 0 To Me.lstSubEmpresa.Items.Count - 1
                            If Me.lstSubEmpresa.Items.Item(i).ToString = ii Then
                                Me.lstSubEmpresa.SetSelected(i, True)
                            End If
                        Next
                    Next
                End If
            End If
        End If
    End Sub

    Private Sub btnAceptar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAceptar.Click
        ' Each check shows a message and exits, leaving the dialog open so nothing reaches
        ' frmRed5.
        If Me.txtNombreRed.Text.Trim.Length = 0 Then
            MsgBox("El nombre de la red no puede estar vacío", MsgBoxStyle.Information, "Simmix") : Exit Sub
        End If
        If (Me.chkCarpetaNueva.Checked = False) And (Me.chkExistente.Checked = False) Then MsgBox("Debe seleccionar una carpeta", MsgBoxStyle.Information, "Simmix") : Exit Sub
        If (Me.chkCarpetaNueva.Checked = True And Me.txtCarpeta.Text = "") Or (Me.chkExistente.Checked = True And Me.lstCarpetas.SelectedItems.Count = 0) Then MsgBox("Debe seleccionar una carpeta", MsgBoxStyle.Information, "Simmix") : Exit Sub
        ' SelectedIndex is -1 only when no type is selected.
        If Me.lstSubEmpresa.SelectedIndex = -1 Then MsgBox("Debe seleccionar algun/os tipo de red", MsgBoxStyle.Information, "Simmix") : Exit Sub

        My.Forms.frmRed5.nombreRed = Me.txtNombreRed.Text
        My.Forms.frmRed5.visibleRed = (Me.rgVisible.SelectedIndex <> 0)
        My.Forms.frmRed5.oficialRed = (Me.rOficialRed.SelectedIndex <> 0)
        If Me.chkCarpetaNueva.Checked = True Then My.Forms.frmRed5.nombreCarpeta = Me.txtCarpeta.Text
        If Me.chkExistente.Checked = True Then My.Forms.frmRed5.nombreCarpeta = Me.lstCarpetas.SelectedItem.ToString
        ' The list is made visible by RellenarSubEmpresas, so this condition holds after Load.
        If Me.lstSubEmpresa.Visible = True Then My.Forms.frmRed5.SubEmpresa = getTipoRed()

        Me.Close()
    End Sub

    ''' <summary>
    ''' Joins the selected types with "|". For example, "A" and "B" build "A|B|", and dropping the
    ''' trailing pipe gives "A|B". With no selection the result is "".
    ''' </summary>
    Private Function getTipoRed() As String
        Dim tipoRed As String = ""

        For i As Integer = 0 To Me.lstSubEmpresa.SelectedItems.Count - 1
            tipoRed = tipoRed & Me.lstSubEmpresa.SelectedItems.Item(i).ToString & "|"
        Next

        If tipoRed.ToString.Length > 0 Then
            tipoRed = tipoRed.Substring(0, tipoRed.Length - 1)
        End If


        Return tipoRed
    End Function

    Private Sub btnCancelar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancelar.Click
        ' Only Cancel sets this flag; Accept leaves it unchanged.
        My.Forms.frmRed5.procesoCancelado = True
        Me.Close()
    End Sub
    Private Sub RellenarCarpetas()
        Dim objDs As New DataSet
        Try
            Me.lstCarpetas.Items.Clear()
            ' Lists each distinct folder used by the user's company.
            objDs = PELRAVEL_Base.WebDs.MyReader("Select distinct CARPETA from Redes_7 where EMPRESA = '" & Replace(Declaraciones.UserInfo.Red, "'", "''") & "' order by carpeta ", True, "YOUR_DB_PASSWORD", "Table", Declaraciones.UserInfo.DataBase)
            If (objDs.Tables.Count > 0) Then
                Dim rwTab As DataRow
                For Each rwTab In objDs.Tables.Item("Table").Rows
                    Me.lstCarpetas.Items.Add(rwTab("CARPETA").ToString)
                Next
                If Me.lstCarpetas.Items.Count > 0 Then Me.lstCarpetas.SetSelected(0, False)
            End If
        Catch ex As Exception
            ' On failure the list stays empty, so the existing-folder option cannot pass
            ' validation.
            MessageBox.Show("Error cargando la lista de carpetas existentes" & vbCrLf & ex.ToString, "Simmix", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
    Private Sub chkCarpetaNueva_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkCarpetaNueva.CheckedChanged
        If Me.cargando = False Then
            Me.cargando = True
            ' Checking this box unchecks chkExistente; that handler sees cargando True and
            ' returns, so the folder list is disabled here instead.
            If Me.chkCarpetaNueva.Checked = True Then
                Me.txtCarpeta.Enabled = True
                Me.chkExistente.Checked = False
                Me.lstCarpetas.Enabled = False
            Else
                Me.txtCarpeta.Enabled = False
            End If
            Me.cargando = False
        End If
    End Sub
    Private Sub chkExistente_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkExistente.CheckedChanged
        If Me.cargando = False Then
            Me.cargando = True
            ' Each time the box is checked, the folder list is reloaded from the database.
            If Me.chkExistente.Checked = True Then
                Me.lstCarpetas.Enabled = True
                Me.chkCarpetaNueva.Checked = False
                Me.txtCarpeta.Enabled = False
                RellenarCarpetas()
            Else
                Me.lstCarpetas.Enabled = False
            End If
            Me.cargando = False
        End If
    End Sub
    ''' <summary>
    ''' Returns False if the local file cannot be deleted or the download or write throws; returns
    ''' True otherwise.
    ''' </summary>
    Public Function DescargaIcono(ByVal IconoServidor As String, ByVal iconoLocal As String) As Boolean
        Dim data() As Byte = Nothing
        Dim myStream As System.IO.FileStream
        Try
            ' The delete comes first, so OpenOrCreate below writes into a new file instead of
            ' overwriting part of an older, longer one.
            Try : System.IO.File.Delete(iconoLocal) : Catch ex As Exception : Return False : End Try
            data = PELRAVEL_Base.WebDs.GetIcono("YOUR_DB_PASSWORD", IconoServidor)
            ' When the server returns no data, no file is written, yet the function still returns
            ' True.
            If data Is Nothing = False Then
                myStream = New System.IO.FileStream(iconoLocal, System.IO.FileMode.OpenOrCreate, System.IO.FileAccess.Write)
                Try
                    myStream.Write(data, 0, data.Length)
                Finally
                    myStream.Close()
                End Try
            End If
        Catch ex As Exception
            Return False
        End Try
        Return True
    End Function
End Class
End Namespace
