Imports DevExpress.XtraEditors
Imports DevExpress.Skins
Imports NorraNix.FormulariosCargados
Imports DevExpress.XtraGrid.Views.Base
Imports System.Windows.Forms
Imports PELRAVEL_Base

''' <summary>
''' Editor for per-user options. Each option is one or more rows in
''' administracionOnline.dbo.usrOpcionesOnline, keyed by IdUser, PassUser, Product, BbDd and Tipo,
''' with the choice in VALOR. The Rellenar* methods read the rows into the controls on load, and the
''' grabar* methods replace them when Apply is pressed. Changing the theme combo previews a skin at
''' once; closing the form re-applies the caption colours of the saved theme.
''' </summary>
Public Class frmOpciones
    Dim CargandoOpt As Boolean = False

    ''' <summary>
    ''' Re-applies the caption colours and panel scheme for UserInfo.Tema, the saved theme. After a
    ''' preview in cmbSchema that was never applied, the open forms go back to the stored theme's
    ''' colours.
    ''' </summary>
    Private Sub frmOpciones_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        CargarTemasFormulariosAbiertos(UserInfo.Tema, UserInfo.TemaActual)
    End Sub
    ''' <summary>
    ''' Fills every control in sequence while a progress bar on frmPass_new advances. Any exception
    ''' stops the sequence, disables Apply and keeps the form open, so half-loaded options can't be
    ''' written back.
    ''' </summary>
    Private Sub frmOpciones_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        System.Windows.Forms.Cursor.Current = Cursors.WaitCursor
        System.Windows.Forms.Application.DoEvents()
        Try
            ' Substring(0, 3) throws when Product is shorter than three characters. The Catch
            ' below handles it, like any other load error, by disabling Apply.
            If UserInfo.Product.Substring(0, 3) = "2wm" Then
                ' For products starting with "2wm" the vehicle-type and brand-channel controls are
                ' hidden and the form is shortened. grabarActualizaciones also skips the SEGBT row
                ' for this prefix.
                GcTiposMatricula.Visible = False
                chkCanalesMarca.Visible = False
                Me.Height = 530
            End If
            startProgressChart.mostrarSplashScreen(Me)
            startProgressChart.cambiarSubTitleSplashScreen("Opciones usuario...")
            ' The progress bar belongs to frmPass_new, not to this form, so its steps show behind
            ' the splash screen. Each DoEvents lets it repaint between the blocking queries.
            With frmPass_new
                .LblActualizada.Visible = False
                .LblNoActualizada.Visible = False
                .Pb2.Width = 130
                .Pb2.Visible = True
                .Pb2.EditValue = 0
                .Pb2.Properties.Maximum = 7
                .Pb2.Properties.Step = 1
                .Pb2.PerformStep()
                System.Windows.Forms.Application.DoEvents()
                Call RellenarCanales()

                .Pb2.PerformStep()
                System.Windows.Forms.Application.DoEvents()
                Call RellenarTipoMatricula()

                .Pb2.PerformStep()
                System.Windows.Forms.Application.DoEvents()
                Call RellenarAdvertencias()

                .Pb2.PerformStep()
                System.Windows.Forms.Application.DoEvents()
                Call RellenarGraficos()

                .Pb2.PerformStep()
                System.Windows.Forms.Application.DoEvents()
                Call RellenarTemas()

                .Pb2.PerformStep()
                System.Windows.Forms.Application.DoEvents()
                Call RellenarActualizaciones()

                ' Runs inside the same progress step as RellenarActualizaciones, with no step of
                ' its own.
                Call RellenarMercados()

                .Pb2.PerformStep()
                System.Windows.Forms.Application.DoEvents()
                Call RellenarProvincias()

                .Pb2.PerformStep()
                System.Windows.Forms.Application.DoEvents()
                Call RellenarRutaExportacionesCadena()

                ' The Finally block resets the cursor again and closes the splash screen, on
                ' success and on the early Exit Sub alike.
                .Pb2.PerformStep()
                System.Windows.Forms.Application.DoEvents()
                System.Windows.Forms.Cursor.Current = Cursors.Default
                .Pb2.Visible = False
                GcActualizacion.Visible = False
            End With

        Catch ex As Exception
            BtAplicar.Enabled = False
            XtraMessageBox.Show("Error cargando opciones: " & ex.Message, "Simmix", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        Finally
            System.Windows.Forms.Cursor.Current = Cursors.Default
            DevExpress.XtraSplashScreen.SplashScreenManager.CloseForm(False)
        End Try
    End Sub

    ''' <summary>
    ''' Offers YES/NO, preselects YES, then overrides that with the stored ADVERTENCIAS value. With
    ''' no stored row the default YES stays.
    ''' </summary>
    Private Sub RellenarAdvertencias()
        With cmbAdvertencias.Properties
            .Items.Clear()
            .Items.Add(("YES"))
            .Items.Add(("NO"))
            cmbAdvertencias.SelectedIndex = 0
        End With

        Dim Sql As String
        Sql = "SELECT VALOR FROM administracionOnline.dbo.usrOpcionesOnline WHERE " & _
            " IdUser='" & SqlTexto(UserInfo.IdUser) & "' and " & _
            " PassUser='" & SqlTexto(UserInfo.PassUser) & "' and " & _
            " Product='" & SqlTexto(UserInfo.Product) & "' and " & _
            " BbDd='" & SqlTexto(UserInfo.DataBase) & "' and " & _
            " Tipo='ADVERTENCIAS'"

        Dim ds As New DataSet
        ' Reads with the second argument True and takes the result from the table named "Table".
        ' Every query method in this form follows the same convention, while writes pass False.
        ds = WebDs.MyReader(Sql, True, "<WEBDS_KEY>", "Table", UserInfo.DataBase)

        If ds.Tables("Table").Rows.Count > 0 Then
            ' When several rows match, each one is assigned in turn, so the last row's VALOR ends
            ' up selected.
            For i = 0 To ds.Tables("Table").Rows.Count - 1
                cmbAdvertencias.SelectedItem = ds.Tables("Table").Rows(i)(0).ToString
            Next
        End If

    End Sub
    ''' <summary>
    ''' Shows the stored export folder, or a default of "Informes\" under Path when no
    ''' RUTAEXPORTCADENA row exists. It copies the result into UserInfo at once, so the path takes
    ''' effect on load even without pressing Apply.
    ''' </summary>
    Private Sub RellenarRutaExportacionesCadena()
        lblRuta.Text = String.Empty
        Dim Sql As String
        Sql = "SELECT VALOR FROM administracionOnline.dbo.usrOpcionesOnline WHERE " & _
            " IdUser='" & SqlTexto(UserInfo.IdUser) & "' and " & _
            " PassUser='" & SqlTexto(UserInfo.PassUser) & "' and " & _
            " Product='" & SqlTexto(UserInfo.Product) & "' and " & _
            " BbDd='" & SqlTexto(UserInfo.DataBase) & "' and " & _
            " Tipo='RUTAEXPORTCADENA'"

        Dim ds As New DataSet
        ds = WebDs.MyReader(Sql, True, "<WEBDS_KEY>", "Table", UserInfo.DataBase)

        If ds.Tables("Table").Rows.Count > 0 Then
            lblRuta.Text = ds.Tables("Table").Rows(0)(0).ToString
        Else
            lblRuta.Text = Path & "Informes\"
        End If
        UserInfo.rutaExportacionesCadena = lblRuta.Text
    End Sub
    ''' <summary>
    ''' Both combos default to NO (index 1) before the stored SEGAUT and SEGBT values are applied.
    ''' The same DataSet variable is reused for the second query.
    ''' </summary>
    Private Sub RellenarActualizaciones()

        'SEGMENTACION AUTOMATICA
        With Me.cmbSegAut.Properties
            .Items.Clear()
            .Items.Add(("YES"))
            .Items.Add(("NO"))
            Me.cmbSegAut.SelectedIndex = 1
        End With

        'SEGMENTACION CON BT
        With Me.cmbSegBt.Properties
            .Items.Clear()
            .Items.Add(("YES"))
            .Items.Add(("NO"))
            Me.cmbSegBt.SelectedIndex = 1
        End With

        Dim Sql As String

        Sql = "SELECT VALOR FROM administracionOnline.dbo.usrOpcionesOnline WHERE " & _
            " IdUser='" & SqlTexto(UserInfo.IdUser) & "' and " & _
            " PassUser='" & SqlTexto(UserInfo.PassUser) & "' and " & _
            " Product='" & SqlTexto(UserInfo.Product) & "' and " & _
            " BbDd='" & SqlTexto(UserInfo.DataBase) & "' and " & _
            " Tipo='SEGAUT'"

        Dim ds As New DataSet

        ds = WebDs.MyReader(Sql, True, "<WEBDS_KEY>", "Table", UserInfo.DataBase)

        If ds.Tables("Table").Rows.Count > 0 Then
            For i = 0 To ds.Tables("Table").Rows.Count - 1
                cmbSegAut.SelectedItem = ds.Tables("Table").Rows(i)(0).ToString
            Next
        End If

        Sql = "SELECT VALOR FROM administracionOnline.dbo.usrOpcionesOnline WHERE " & _
                " IdUser='" & SqlTexto(UserInfo.IdUser) & "' and " & _
                " PassUser='" & SqlTexto(UserInfo.PassUser) & "' and " & _
                " Product='" & SqlTexto(UserInfo.Product) & "' and " & _
                " BbDd='" & SqlTexto(UserInfo.DataBase) & "' and " & _
                " Tipo='SEGBT'"

        ds.Tables.Clear()

        ds = WebDs.MyReader(Sql, True, "<WEBDS_KEY>", "Table", UserInfo.DataBase)

        If ds.Tables("Table").Rows.Count > 0 Then
            For i = 0 To ds.Tables("Table").Rows.Count - 1
                cmbSegBt.SelectedItem = ds.Tables("Table").Rows(i)(0).ToString
            Next
        End If

        ' The SEGBT group is always disabled here, so the user can't edit that value in this form.
        ' Users without AdminSeg are also forced to NO, whatever was stored.
        GbSegAut.Enabled = True
        GbSegBt.Enabled = False

        If Not UserInfo.AdminSeg Then
            cmbSegBt.SelectedIndex = 1
        End If

    End Sub
    ''' <summary>
    ''' Lists only the installed skins whose names match the whitelist, ignoring case. Items follow
    ''' the order of SkinManager's skin collection, not the order of the array.
    ''' </summary>
    Private Sub RellenarTemas()
        Dim tema() As String = {"DevExpress Style", "Office 2010 Light Gray", "Visual Studio 2013 Blue", "Foggy", _
           "Sharp Plus", "Whiteprint", "Visual Studio 2013 Dark", "Metropolis"}

        Dim k As Integer

        With cmbSchema.Properties
            For k = 0 To SkinManager.Default.Skins.Count - 1
                ' k never reaches Count, so ind always equals k.
                Dim ind As Integer = k Mod SkinManager.Default.Skins.Count
                For Each itema As String In tema
                    If itema.ToLower.Equals(SkinManager.Default.Skins(ind).SkinName.ToString.ToLower) Then
                        .Items.Add(SkinManager.Default.Skins(ind).SkinName)
                    End If
                Next
            Next
        End With
        ' Setting SelectedIndex, and SelectedItem below, raises cmbSchema_SelectedIndexChanged.
        ' Loading the stored theme therefore also applies it as a preview.
        cmbSchema.SelectedIndex = 0

        Dim Sql As String = "SELECT VALOR FROM administracionOnline.dbo.usrOpcionesOnline WHERE " & _
            " IdUser='" & SqlTexto(UserInfo.IdUser) & "' and " & _
            " PassUser='" & SqlTexto(UserInfo.PassUser) & "' and " & _
            " Product='" & SqlTexto(UserInfo.Product) & "' and " & _
            " BbDd='" & SqlTexto(UserInfo.DataBase) & "' and " & _
            " Tipo='TEMA'"

        Dim ds As New DataSet

        ds = WebDs.MyReader(Sql, True, "<WEBDS_KEY>", "Table", UserInfo.DataBase)

        If ds.Tables("Table").Rows.Count > 0 Then
            For i = 0 To ds.Tables("Table").Rows.Count - 1
                cmbSchema.SelectedItem = ds.Tables("Table").Rows(i)(0).ToString
            Next
        End If
    End Sub
    ''' <summary>
    ''' Sends two statements in one batch. The first result, the distinct channels, lands in "Table"
    ''' and fills the list; the second, the CANALESMARCA row, is read from "Table1".
    ''' </summary>
    Private Sub RellenarCanales()
        Dim Sql As String
        Sql = "SELECT distinct canales FROM matrix_sm order by canales "
        Sql = Sql + "Select * from administracionOnline.dbo.usrOpcionesOnline" & _
            " where iduser='" & SqlTexto(UserInfo.IdUser) & "' and passuser='" & SqlTexto(UserInfo.PassUser) & "' and Product='" & SqlTexto(UserInfo.Product) & "' and BbDd='" & SqlTexto(UserInfo.DataBase) & "' and" & _
            " tipo='CANALESMARCA'"
        LsCanales.Items.Clear()

        Dim ds As New DataSet
        ds = WebDs.MyReader(Sql, True, "<WEBDS_KEY>", "Table", UserInfo.DataBase)
        If ds.Tables("Table").Rows.Count > 0 Then
            For i = 0 To ds.Tables("Table").Rows.Count - 1
                LsCanales.Items.Add(ds.Tables("Table").Rows(i)(0).ToString)
            Next
        End If
        ' The list must be filled before this call so that the stored channels can be matched
        ' against its items.
        Call seleccionarCanalesUsuario(LsCanales)

        ' Only the exact text "YES" checks the box; any other stored value unchecks it. With no
        ' row, the checkbox keeps its designer state.
        If ds.Tables("Table1").Rows.Count > 0 Then
            If ds.Tables("Table1").Rows(0).Item("VALOR") = "YES" Then
                chkCanalesMarca.CheckState = CheckState.Checked
            Else
                chkCanalesMarca.CheckState = CheckState.Unchecked
            End If
        End If
    End Sub

    ''' <summary>
    ''' Each item is built as "ID | TIPO", for example ID 3 with TIPO "X" gives "3 | X".
    ''' grabarTipoMatricula saves that whole string as VALOR, so stored selections must match this
    ''' format to be reselected.
    ''' </summary>
    Private Sub RellenarTipoMatricula()
        Dim Sql As String
        Sql = "SELECT ID, TIPO FROM ADMINISTRACIONONLINE.DBO.CLAVES" & _
        " WHERE PRODUCTO='" & SqlTexto(UserInfo.Product) & "' and clave='CLAVE'" & _
        " ORDER BY ID"
        LsTipoMatricula.Items.Clear()
        Dim ds As New DataSet
        ds = WebDs.MyReader(Sql, True, "<WEBDS_KEY>", "Table", UserInfo.DataBase)
        If ds.Tables("Table").Rows.Count > 0 Then
            For i = 0 To ds.Tables("Table").Rows.Count - 1
                LsTipoMatricula.Items.Add(ds.Tables("Table").Rows(i)(0).ToString + " | " + ds.Tables("Table").Rows(i)(1).ToString)
            Next
        End If

        'SELECCIONAR EL TIPO DE MATRICULA DE LA BBDD
        Call seleccionarTipoMatriculaUsuario(LsTipoMatricula)

    End Sub

    ''' <summary>
    ''' Same pattern as RellenarAdvertencias: YES preselected, then replaced by the last stored
    ''' GRAFICOS row if any.
    ''' </summary>
    Private Sub RellenarGraficos()
        With cmbGraficos.Properties
            .Items.Clear()
            .Items.Add(("YES"))
            .Items.Add(("NO"))
            cmbGraficos.SelectedIndex = 0
        End With

        Dim Sql As String
        Sql = "SELECT VALOR FROM administracionOnline.dbo.usrOpcionesOnline WHERE " & _
            " IdUser='" & SqlTexto(UserInfo.IdUser) & "' and " & _
            " PassUser='" & SqlTexto(UserInfo.PassUser) & "' and " & _
            " Product='" & SqlTexto(UserInfo.Product) & "' and " & _
            " BbDd='" & SqlTexto(UserInfo.DataBase) & "' and " & _
            " Tipo='GRAFICOS'"

        Dim ds As New DataSet
        ds = WebDs.MyReader(Sql, True, "<WEBDS_KEY>", "Table", UserInfo.DataBase)
        If ds.Tables("Table").Rows.Count > 0 Then
            For i = 0 To ds.Tables("Table").Rows.Count - 1
                cmbGraficos.SelectedItem = ds.Tables("Table").Rows(i)(0).ToString
            Next
        End If
    End Sub

    ''' <summary>
    ''' Builds items as a two-digit zero-padded province id, a separator and the name. IDPROV 7
    ''' becomes "07 | " followed by the name. The text is trimmed on load and again on save so both
    ''' sides compare the same string.
    ''' </summary>
    Private Sub RellenarProvincias()
        Dim Sql As String = ""
        Sql = Sql + "Select DISTINCT RIGHT('00'+ convert(nvarchar(2), IDPROV),2) + ' | ' + PROVINCIA "
        Sql += "from administracionOnline.dbo.usrProvinciasOnline "
        Sql += String.Format("where IdUser = '{0}' ", SqlTexto(UserInfo.IdUser))
        Sql += String.Format("and PassUser = '{0}' ", SqlTexto(UserInfo.PassUser))
        Sql += String.Format("and Product = '{0}' ", SqlTexto(UserInfo.Product))
        Sql += String.Format("and BbDd = '{0}' ", SqlTexto(UserInfo.DataBase))

        LstProvincias.Items.Clear()

        Dim ds As New DataSet
        ds = WebDs.MyReader(Sql, True, "<WEBDS_KEY>", "Table", UserInfo.DataBase)
        If ds.Tables("Table").Rows.Count > 0 Then
            For i = 0 To ds.Tables("Table").Rows.Count - 1
                LstProvincias.Items.Add(ds.Tables("Table").Rows(i)(0).ToString.Trim)
            Next
        End If
        Call seleccionarProvinciasUsuario(LstProvincias)

    End Sub
    ''' <summary>
    ''' UserInfo.idSeg is concatenated without quotes, so the query treats it as a numeric literal.
    ''' It lists the markets of the user's current segmentation.
    ''' </summary>
    Private Sub RellenarMercados()
        Dim Sql As String

        Sql = "SELECT distinct MERCADO FROM seg_id_segmentaciones where Id_Seg = " & UserInfo.idSeg & " order by MERCADO "
        lstMercados.Items.Clear()
        Dim ds As New DataSet
        ds = WebDs.MyReader(Sql, True, "<WEBDS_KEY>", "Table", UserInfo.DataBase)
        If ds.Tables("Table").Rows.Count > 0 Then
            For i = 0 To ds.Tables("Table").Rows.Count - 1
                lstMercados.Items.Add(ds.Tables("Table").Rows(i)(0).ToString)
            Next
        End If

        Call seleccionarMercadosUsuario(lstMercados)
    End Sub

    ''' <summary>
    ''' Saves every option in a fixed order and only then closes the form and makes frmPass_new
    ''' reload the options. An exception in any save stops the rest, while the rows already written
    ''' stay, because each write is a separate call.
    ''' </summary>
    Private Sub BtnAplicar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtAplicar.ItemClick
        ' Blocks saving when the theme combo's selection is empty text.
        If cmbSchema.SelectedItem.ToString = "" Then
            MsgBox("Debe elegir un tema para la interfaz del programa", MsgBoxStyle.Information, "Simmix")
            Exit Sub
        End If
        System.Windows.Forms.Cursor.Current = Cursors.WaitCursor

        Try
            Call grabarCanales()
            Call grabarTipoMatricula()
            Call grabarProvincia()
            Call grabarMercado()

            Call grabarAdvertencias()
            Call grabarGraficos()

            ' grabarTema catches its own errors and shows its own message. A failed theme save
            ' therefore does not abort the remaining saves, and the success message still appears.
            Call grabarTema()
            Call grabarActualizaciones()

            MostrarInfo("Simmix", "Los cambios se han realizado " + vbCrLf + "corretamente.", Me)

        Catch ex As Exception
            System.Windows.Forms.Cursor.Current = Cursors.Default
            XtraMessageBox.Show("Error aplicando cambios", "Simmix", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End Try

        ' The form is disposed before the reload below. cargarOpcionesUsuario on frmPass_new then
        ' reads the values just written.
        Me.Dispose()
        Me.Close()

        frmPass_new.cargarOpcionesUsuario()

        System.Windows.Forms.Cursor.Current = Cursors.Default
    End Sub

    ''' <summary>
    ''' Replaces the SEGAUT row with the combo's value and mirrors it into
    ''' UserInfo.OpcionSegAutomatica and the label on frmPass_new. Any value other than "NO" counts
    ''' as automatic.
    ''' </summary>
    Private Sub grabarActualizaciones()
        Dim Sql As String

        Sql = "DELETE FROM administracionOnline.dbo.usrOpcionesOnline WHERE " & _
            " IdUser='" & SqlTexto(UserInfo.IdUser) & "' and " & _
            " PassUser='" & SqlTexto(UserInfo.PassUser) & "' and " & _
            " Product='" & SqlTexto(UserInfo.Product) & "' and " & _
            " BbDd='" & SqlTexto(UserInfo.DataBase) & "' and " & _
            " Tipo='SEGAUT'"

        WebDs.MyReader(Sql, False, "<WEBDS_KEY>", "Table", UserInfo.DataBase)

        ' VALUES has no column list, so these six values must follow the table's column order. The
        ' same holds for every INSERT in this form.
        Sql = "INSERT INTO administracionOnline.dbo.usrOpcionesOnline VALUES ('" & _
            SqlTexto(UserInfo.IdUser) & "','" & _
            SqlTexto(UserInfo.PassUser) & "','" & _
            SqlTexto(UserInfo.Product) & "','" & _
            SqlTexto(UserInfo.DataBase) & "','SEGAUT','" & _
            SqlTexto(cmbSegAut.SelectedItem.ToString) & "')"

        WebDs.MyReader(Sql, False, "<WEBDS_KEY>", "Table", UserInfo.DataBase)

        If cmbSegAut.SelectedItem.ToString = "NO" Then
            UserInfo.OpcionSegAutomatica = False
            frmPass_new.lcTipoSeg.Text = "Segmentación manual"
        Else
            UserInfo.OpcionSegAutomatica = True
            frmPass_new.lcTipoSeg.Text = "Segmentación automática"
        End If

        ' The SEGBT row is rewritten only when the product does not start with "2wm", matching the
        ' controls hidden on load.
        If UserInfo.Product.Substring(0, 3) <> "2wm" Then
            Sql = "DELETE FROM administracionOnline.dbo.usrOpcionesOnline WHERE " & _
           " IdUser='" & SqlTexto(UserInfo.IdUser) & "' and " & _
           " PassUser='" & SqlTexto(UserInfo.PassUser) & "' and " & _
           " Product='" & SqlTexto(UserInfo.Product) & "' and " & _
           " BbDd='" & SqlTexto(UserInfo.DataBase) & "' and " & _
           " Tipo='SEGBT'"

            WebDs.MyReader(Sql, False, "<WEBDS_KEY>", "Table", UserInfo.DataBase)

            Sql = "INSERT INTO administracionOnline.dbo.usrOpcionesOnline VALUES ('" & _
                SqlTexto(UserInfo.IdUser) & "','" & _
                SqlTexto(UserInfo.PassUser) & "','" & _
                SqlTexto(UserInfo.Product) & "','" & _
                SqlTexto(UserInfo.DataBase) & "','SEGBT','" & _
                SqlTexto(cmbSegBt.SelectedItem.ToString) & "')"

            WebDs.MyReader(Sql, False, "<WEBDS_KEY>", "Table", UserInfo.DataBase)

        End If

    End Sub
    ''' <summary>
    ''' After storing the theme it applies the combo's text as UserInfo.Tema and refreshes the open
    ''' forms. FormClosed then keeps this theme instead of reverting a preview.
    ''' </summary>
    Private Sub grabarTema()
        Dim Sql As String
        Try
            Sql = "DELETE FROM administracionOnline.dbo.usrOpcionesOnline WHERE " & _
            " IdUser='" & SqlTexto(UserInfo.IdUser) & "' and " & _
            " PassUser='" & SqlTexto(UserInfo.PassUser) & "' and " & _
            " Product='" & SqlTexto(UserInfo.Product) & "' and " & _
            " BbDd='" & SqlTexto(UserInfo.DataBase) & "' and " & _
            " Tipo='TEMA'"

            WebDs.MyReader(Sql, False, "<WEBDS_KEY>", "Table", UserInfo.DataBase)

            Sql = "INSERT INTO administracionOnline.dbo.usrOpcionesOnline VALUES ('" & _
                SqlTexto(UserInfo.IdUser) & "','" & _
                SqlTexto(UserInfo.PassUser) & "','" & _
                SqlTexto(UserInfo.Product) & "','" & _
                SqlTexto(UserInfo.DataBase) & "','TEMA','" & SqlTexto(cmbSchema.SelectedItem.ToString) & "')"

            WebDs.MyReader(Sql, False, "<WEBDS_KEY>", "Table", UserInfo.DataBase)
            UserInfo.Tema = cmbSchema.Text
            CargarTema(cmbSchema.Text)
            CargarTemasFormulariosAbiertos(UserInfo.Tema, UserInfo.TemaActual)

        Catch ex As Exception
            XtraMessageBox.Show("Error guardando tema", "Simmix", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
    ''' <summary>
    ''' Single-valued options are saved by deleting the Tipo's rows and then inserting one. This
    ''' keeps exactly one ADVERTENCIAS row per user, product and database after a successful save.
    ''' </summary>
    Private Sub grabarAdvertencias()
        Dim Sql As String

        Sql = "DELETE FROM administracionOnline.dbo.usrOpcionesOnline WHERE " & _
            " IdUser='" & SqlTexto(UserInfo.IdUser) & "' and " & _
            " PassUser='" & SqlTexto(UserInfo.PassUser) & "' and " & _
            " Product='" & SqlTexto(UserInfo.Product) & "' and " & _
            " BbDd='" & SqlTexto(UserInfo.DataBase) & "' and " & _
            " Tipo='ADVERTENCIAS'"

        WebDs.MyReader(Sql, False, "<WEBDS_KEY>", "Table", UserInfo.DataBase)

        Sql = "INSERT INTO administracionOnline.dbo.usrOpcionesOnline VALUES ('" & _
            SqlTexto(UserInfo.IdUser) & "','" & _
            SqlTexto(UserInfo.PassUser) & "','" & _
            SqlTexto(UserInfo.Product) & "','" & _
            SqlTexto(UserInfo.DataBase) & "','ADVERTENCIAS','" & _
            SqlTexto(cmbAdvertencias.SelectedItem.ToString) & "')"

        WebDs.MyReader(Sql, False, "<WEBDS_KEY>", "Table", UserInfo.DataBase)
    End Sub
    ''' <summary>
    ''' Rewrites the CANALES rows from the list selection and then the CANALESMARCA flag.
    ''' </summary>
    Private Sub grabarCanales()

        Dim Sql As String
        Dim i As Integer

        Sql = "DELETE FROM administracionOnline.dbo.usrOpcionesOnline WHERE " & _
            " IdUser='" & SqlTexto(UserInfo.IdUser) & "' and " & _
            " PassUser='" & SqlTexto(UserInfo.PassUser) & "' and " & _
            " Product='" & SqlTexto(UserInfo.Product) & "' and " & _
            " BbDd='" & SqlTexto(UserInfo.DataBase) & "' and " & _
            " Tipo='CANALES'"

        WebDs.MyReader(Sql, False, "<WEBDS_KEY>", "Table", UserInfo.DataBase)

        ' Rows are inserted only when the selection differs from the full list. With 5 items and 5
        ' selected, only the DELETE runs; with none selected the loop adds nothing. In both cases
        ' no CANALES rows remain.
        If Me.LsCanales.Items.Count <> Me.LsCanales.SelectedItems.Count Then
            Sql = ""
            For i = 0 To Me.LsCanales.SelectedItems.Count - 1
                ' All INSERTs are concatenated into one batch and sent in a single call. The
                ' trailing space separates the statements.
                Sql = Sql + "INSERT INTO administracionOnline.dbo.usrOpcionesOnline VALUES ('" & _
                    SqlTexto(UserInfo.IdUser) & "','" & _
                    SqlTexto(UserInfo.PassUser) & "','" & _
                    SqlTexto(UserInfo.Product) & "','" & _
                    SqlTexto(UserInfo.DataBase) & "','CANALES','" & _
                    SqlTexto(Me.LsCanales.SelectedItems(i).ToString) & "') "
            Next i
            ' Skips the call when nothing was appended.
            If Sql <> "" Then
                WebDs.MyReader(Sql, False, "<WEBDS_KEY>", "Table", UserInfo.DataBase)
            End If
        End If

        Sql = "DELETE FROM administracionOnline.dbo.usrOpcionesOnline WHERE " & _
            " IdUser='" & SqlTexto(UserInfo.IdUser) & "' and " & _
            " PassUser='" & SqlTexto(UserInfo.PassUser) & "' and " & _
            " Product='" & SqlTexto(UserInfo.Product) & "' and " & _
            " BbDd='" & SqlTexto(UserInfo.DataBase) & "' and " & _
            " Tipo='CANALESMARCA' "

        ' The INSERT is appended to the DELETE above, so both run in one call. A YES or NO row is
        ' always written, and UserInfo.UsarCanalesMarca is updated to match.
        If chkCanalesMarca.CheckState = CheckState.Checked Then
            Sql += "insert into administracionOnline.dbo.usrOpcionesOnline" & _
                   " values( '" & SqlTexto(UserInfo.IdUser) & "','" & _
                   SqlTexto(UserInfo.PassUser) & "','" & _
                   SqlTexto(UserInfo.Product) & "','" & _
                   SqlTexto(UserInfo.DataBase) & "'," & _
                   "'CANALESMARCA'," & _
                   "'YES')"
            UserInfo.UsarCanalesMarca = True
        Else
            Sql += "insert into administracionOnline.dbo.usrOpcionesOnline" & _
                   " values( '" & SqlTexto(UserInfo.IdUser) & "','" & _
                   SqlTexto(UserInfo.PassUser) & "','" & _
                   SqlTexto(UserInfo.Product) & "','" & _
                   SqlTexto(UserInfo.DataBase) & "'," & _
                   "'CANALESMARCA'," & _
                   "'NO')"
            UserInfo.UsarCanalesMarca = False
        End If
        WebDs.MyReader(Sql, False, "<WEBDS_KEY>", "Table", UserInfo.DataBase)
    End Sub
    ''' <summary>
    ''' Same delete-then-batch-insert rule as grabarCanales: selecting every type or none leaves no
    ''' TIPO MATRICULA rows. Values are the full "ID | TIPO" item text.
    ''' </summary>
    Private Sub grabarTipoMatricula()

        Dim Sql As String
        Dim i As Integer

        Sql = "DELETE FROM administracionOnline.dbo.usrOpcionesOnline WHERE " & _
            " IdUser='" & SqlTexto(UserInfo.IdUser) & "' and " & _
            " PassUser='" & SqlTexto(UserInfo.PassUser) & "' and " & _
            " Product='" & SqlTexto(UserInfo.Product) & "' and " & _
            " BbDd='" & SqlTexto(UserInfo.DataBase) & "' and " & _
            " Tipo='TIPO MATRICULA'"

        WebDs.MyReader(Sql, False, "<WEBDS_KEY>", "Table", UserInfo.DataBase)

        If Me.LsTipoMatricula.Items.Count <> Me.LsTipoMatricula.SelectedItems.Count Then
            Sql = ""
            For i = 0 To Me.LsTipoMatricula.SelectedItems.Count - 1
                Sql = Sql + "INSERT INTO administracionOnline.dbo.usrOpcionesOnline VALUES ('" & _
                    SqlTexto(UserInfo.IdUser) & "','" & _
                    SqlTexto(UserInfo.PassUser) & "','" & _
                    SqlTexto(UserInfo.Product) & "','" & _
                    SqlTexto(UserInfo.DataBase) & "','TIPO MATRICULA','" & _
                    SqlTexto(Me.LsTipoMatricula.SelectedItems(i).ToString) & "') "
            Next i
            If Sql <> "" Then
                WebDs.MyReader(Sql, False, "<WEBDS_KEY>", "Table", UserInfo.DataBase)
            End If
        End If

    End Sub
    ''' <summary>
    ''' Same rule as the other list saves. The trimmed "NN | name" item text is stored as VALOR,
    ''' matching what RellenarProvincias produces.
    ''' </summary>
    Private Sub grabarProvincia()
        Dim Sql As String
        Dim i As Integer

        Sql = "DELETE FROM administracionOnline.dbo.usrOpcionesOnline WHERE " & _
            " IdUser='" & SqlTexto(UserInfo.IdUser) & "' and " & _
            " PassUser='" & SqlTexto(UserInfo.PassUser) & "' and " & _
            " Product='" & SqlTexto(UserInfo.Product) & "' and " & _
            " BbDd='" & SqlTexto(UserInfo.DataBase) & "' and " & _
            " Tipo='PROVINCIAS'"

        WebDs.MyReader(Sql, False, "<WEBDS_KEY>", "Table", UserInfo.DataBase)

        If Me.LstProvincias.Items.Count <> Me.LstProvincias.SelectedItems.Count Then
            Sql = ""
            For i = 0 To Me.LstProvincias.SelectedItems.Count - 1
                Sql = Sql + "INSERT INTO administracionOnline.dbo.usrOpcionesOnline VALUES ('" & _
                    SqlTexto(UserInfo.IdUser) & "','" & _
                    SqlTexto(UserInfo.PassUser) & "','" & _
                    SqlTexto(UserInfo.Product) & "','" & _
                    SqlTexto(UserInfo.DataBase) & "','PROVINCIAS','" & _
                    SqlTexto(Me.LstProvincias.SelectedItems(i).ToString.Trim) & "') "
            Next i
            If Sql <> "" Then
                WebDs.MyReader(Sql, False, "<WEBDS_KEY>", "Table", UserInfo.DataBase)
            End If
        End If
    End Sub
    ''' <summary>
    ''' Same rule as the other list saves, using the trimmed market name. The rows are not tied to
    ''' UserInfo.idSeg, although the list itself was loaded for that segmentation.
    ''' </summary>
    Private Sub grabarMercado()
        Dim Sql As String
        Dim i As Integer

        Sql = "DELETE FROM administracionOnline.dbo.usrOpcionesOnline WHERE " & _
            " IdUser='" & SqlTexto(UserInfo.IdUser) & "' and " & _
            " PassUser='" & SqlTexto(UserInfo.PassUser) & "' and " & _
            " Product='" & SqlTexto(UserInfo.Product) & "' and " & _
            " BbDd='" & SqlTexto(UserInfo.DataBase) & "' and " & _
            " Tipo='MERCADOS'"

        WebDs.MyReader(Sql, False, "<WEBDS_KEY>", "Table", UserInfo.DataBase)

        If Me.lstMercados.Items.Count <> Me.lstMercados.SelectedItems.Count Then
            Sql = ""
            For i = 0 To Me.lstMercados.SelectedItems.Count - 1
                Sql = Sql + "INSERT INTO administracionOnline.dbo.usrOpcionesOnline VALUES ('" & _
                    SqlTexto(UserInfo.IdUser) & "','" & _
                    SqlTexto(UserInfo.PassUser) & "','" & _
                    SqlTexto(UserInfo.Product) & "','" & _
                    SqlTexto(UserInfo.DataBase) & "','MERCADOS','" & _
                    SqlTexto(Me.lstMercados.SelectedItems(i).ToString.Trim) & "') "
            Next i
            If Sql <> "" Then
                WebDs.MyReader(Sql, False, "<WEBDS_KEY>", "Table", UserInfo.DataBase)
            End If
        End If
    End Sub
    ''' <summary>
    ''' Single-valued save of the GRAFICOS combo, like grabarAdvertencias.
    ''' </summary>
    Private Sub grabarGraficos()
        Dim Sql As String

        Sql = "DELETE FROM administracionOnline.dbo.usrOpcionesOnline WHERE " & _
            " IdUser='" & SqlTexto(UserInfo.IdUser) & "' and " & _
            " PassUser='" & SqlTexto(UserInfo.PassUser) & "' and " & _
            " Product='" & SqlTexto(UserInfo.Product) & "' and " & _
            " BbDd='" & SqlTexto(UserInfo.DataBase) & "' and " & _
            " Tipo='GRAFICOS'"

        WebDs.MyReader(Sql, False, "<WEBDS_KEY>", "Table", UserInfo.DataBase)

        Sql = "INSERT INTO administracionOnline.dbo.usrOpcionesOnline VALUES ('" & _
            SqlTexto(UserInfo.IdUser) & "','" & _
            SqlTexto(UserInfo.PassUser) & "','" & _
            SqlTexto(UserInfo.Product) & "','" & _
            SqlTexto(UserInfo.DataBase) & "','GRAFICOS','" & _
            SqlTexto(cmbGraficos.SelectedItem.ToString) & "')"

        WebDs.MyReader(Sql, False, "<WEBDS_KEY>", "Table", UserInfo.DataBase)
    End Sub
    ''' <summary>
    ''' Adjusts only the forms flagged as open in FormsOpen. The "Visual Studio 2013 Dark" and
    ''' "Sharp Plus" themes get white grid captions; all others get black.
    ''' </summary>
    Public Sub CargarTemasFormulariosAbiertos(ByVal tema As String, ByVal temaActual As Nevron.UI.WinForm.Controls.ColorScheme)

        With FormsOpen

            If .Segmentacion Then
                If tema = "Visual Studio 2013 Dark" OrElse tema = "Sharp Plus" Then
                    frmSegmentacion2.gvCliente.Appearance.ViewCaption.ForeColor = Color.White
                Else
                    frmSegmentacion2.gvCliente.Appearance.ViewCaption.ForeColor = Color.Black
                End If
            End If

            If .Red_Usuario Then
                If tema = "Visual Studio 2013 Dark" OrElse tema = "Sharp Plus" Then
                    frmRed_Usuario.gvMantenimiento.Appearance.ViewCaption.ForeColor = Color.White
                    frmRed_Usuario.gvAsignacion.Appearance.ViewCaption.ForeColor = Color.White
                Else
                    frmRed_Usuario.gvMantenimiento.Appearance.ViewCaption.ForeColor = Color.Black
                    frmRed_Usuario.gvAsignacion.Appearance.ViewCaption.ForeColor = Color.Black
                End If
            End If

            If .Seleccion Then
                ' The selection form's panel receives the colour scheme passed in, not one derived
                ' from the theme name.
                frmSeleccion_new.NuiPanel1.Palette.Scheme = temaActual

                ' TileColor is reset to its default first and replaced with white only for the two
                ' dark themes, so switching back from a dark theme restores the default.
                TileColor = "#355A9B"

                If tema = "Visual Studio 2013 Dark" OrElse tema = "Sharp Plus" Then
                    TileColor = System.Drawing.ColorTranslator.ToHtml(Color.White)
                End If
                System.Windows.Forms.Application.DoEvents()
            End If

            If .Informacion Then
                Funciones.CargarTema(frmInforUsuario)
            End If
        End With

    End Sub
    ''' <summary>
    ''' Previews the chosen skin on the main look-and-feel and on the open forms without saving.
    ''' UserInfo.TemaActual is saved before Funciones.CargarTema and restored after, so the preview
    ''' leaves the stored scheme unchanged for FormClosed to re-apply.
    ''' </summary>
    Private Sub cmbSchema_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbSchema.SelectedIndexChanged
        ' sender is an Object, so .text is resolved at run time to the combo's Text.
        frmPass_new.DefaultLookAndFeel1.LookAndFeel.SetSkinStyle(sender.text)
        Dim tema = UserInfo.TemaActual
        Funciones.CargarTema(sender.text)
        CargarTemasFormulariosAbiertos(sender.text, UserInfo.TemaActual)
        UserInfo.TemaActual = tema
    End Sub
    ''' <summary>
    ''' Saves the export folder immediately, independent of Apply. It replaces the RUTAEXPORTCADENA
    ''' row with the chosen path plus a trailing backslash, so "D:\Datos" is stored and shown as
    ''' "D:\Datos\".
    ''' </summary>
    Private Sub SimpleButton1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles SimpleButton1.Click
        Dim dfd As FolderBrowserDialog
        Try
            dfd = New FolderBrowserDialog
            dfd.ShowNewFolderButton = True

            ' Cancelling the dialog changes nothing.
            If dfd.ShowDialog() = DialogResult.OK Then
                WebDs.MyReader("DELETE FROM administracionOnline.dbo.usrOpcionesOnline WHERE" & _
                   " Iduser='" & SqlTexto(UserInfo.IdUser) & "' and" & _
                   " passuser='" & SqlTexto(UserInfo.PassUser) & "' and" & _
                   " product='" & SqlTexto(UserInfo.Product) & "' and" & _
                   " bbdd='" & SqlTexto(UserInfo.DataBase) & "' and" & _
                    " Tipo='RUTAEXPORTCADENA'", False, "<WEBDS_KEY>", "Table", UserInfo.DataBase)
                WebDs.MyReader("INSERT INTO administracionOnline.dbo.usrOpcionesOnline VALUES ('" & _
                      SqlTexto(UserInfo.IdUser) & "','" & _
                      SqlTexto(UserInfo.PassUser) & "','" & _
                      SqlTexto(UserInfo.Product) & "','" & _
                      SqlTexto(UserInfo.DataBase) & "','RUTAEXPORTCADENA','" & _
                       SqlTexto(dfd.SelectedPath) & "\') ", False, "<WEBDS_KEY>", "Table", UserInfo.DataBase)
                lblRuta.Text = dfd.SelectedPath & "\"
                UserInfo.rutaExportacionesCadena = dfd.SelectedPath & "\"
            End If
        Catch exc As System.Exception
            ' Any failure, from the dialog or either write, is shown with the form's caption as
            ' title. Label and UserInfo are updated only after both writes return.
            MsgBox(exc.Message, MsgBoxStyle.Exclamation, Text)
        End Try

    End Sub

    ''' <summary>
    ''' Doubles every single quote so a value can sit inside a quoted SQL literal: "a'b" becomes
    ''' "a''b". A Nothing value converts to an empty string.
    ''' </summary>
    Private Shared Function SqlTexto(ByVal valor As Object) As String
        Return Convert.ToString(valor).Replace("'", "''")
    End Function

End Class
