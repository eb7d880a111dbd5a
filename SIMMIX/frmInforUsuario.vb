Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.Controls
Imports PELRAVEL_Base

Public Class frmInforUsuario

#Region "Variables"

    Private Const strYES As String = "YES"
    Private Const strNO As String = "NO"

    Private Const strSOLORED As String = "Sólo red"
    Private Const strMAPASyRED As String = "Mapas y Red"
    Private Const strMODELOFUEL As String = "Modelo + Fuel"
    Private Const strMODELOFUELMOTOR As String = "Modelo + Fuel + Motor"
    Private Const strVERSION As String = "Versión"

    Private Const strNACIONAL As String = "Nacional"
    Private Const strPROVINCIAL As String = "Provincial"
    Private Const strMUNICP As String = "Municipio + CP"

#End Region

#Region "Eventos"

    ''' <summary>
    ''' Clears the same FormsOpen.Informacion flag that the Load handler sets, so the flag is reset
    ''' whichever way the form goes away.
    ''' </summary>
    Private Sub frmInforUsuario_Disposed(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Disposed
        FormsOpen.Informacion = False
    End Sub

    ''' <summary>
    ''' Disposes the form as soon as it closes, so this instance cannot be shown again; the Disposed
    ''' handler above then clears the flag a second time.
    ''' </summary>
    Private Sub frmInforUsuario_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles MyBase.FormClosed
        FormsOpen.Informacion = False
        MyBase.Dispose()
    End Sub

    ''' <summary>
    ''' Fills the profile fields from UserInfo, loads the user's provinces and markets in one query
    ''' batch into two combos, shows the contract period and sets the logo.
    ''' </summary>
    Private Sub frmInforUsuario_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load

        Me.Opacity = 1.0

        FormsOpen.Informacion = True

        With UserInfo

            Me.TxNombre.Text = .Nombre
            Me.TxApellidos.Text = .Apellidos
            Me.txEmail.Text = .Emailtxt

            ' On this theme only the name, surname and email fields get dark blue text; these are
            ' the three fields that BtnUpdateUsuario_Click saves.
            If UserInfo.Tema = "Visual Studio 2013 Dark" Then

                Me.TxNombre.ForeColor = Color.DarkBlue
                Me.TxApellidos.ForeColor = Color.DarkBlue
                Me.txEmail.ForeColor = Color.DarkBlue

            End If

            Me.txEmpresa.Text = .Empresa
            Me.txProducto.Text = .Product
            Me.txBBDD.Text = .DataBase
            Me.txUserId.Text = .IdUser

            Me.txPrecios.Text = .PriceKey
            Me.txNivelDatos.Text = .LevelDataKey
            Me.txNivelTerritorio.Text = .TerritoryKey
            Me.txEficiencia.Text = .EfficiencyKey

            Me.TxCanales.Text = .OpcionCanales
            Me.txMapasProv.Text = .mapasProvincia
            Me.txMappoint.Text = .mapasMappoint
            Me.txIndices.Text = .indices
            Me.txOpenCloseReport.Text = .OpenCloseReport
            Me.txGraficos.Text = .Graficos
            Me.txExpExcel.Text = .ExpExcel
            Me.txExpExcelSinFormato.Text = .ExpExcelSinFormato
            Me.txExpExcelPestañas.Text = .ExpExcelPestañas
            Me.txIEmail.Text = .Email

            Me.txTipoRed.Text = .Red
            Me.txAdminRed.Text = .AdminRed
            Me.txTipoSegmentacion.Text = .Segm
            Me.txAdminSegmentacion.Text = .AdminSeg

        End With

        ' Both SELECTs go to the server as one batch, and the DataSet comes back with them as
        ' "Table" (provinces) and "Table1" (markets), which the code below reads by name. Single
        ' quotes in each key are doubled so that a quote cannot end the literal. RIGHT('0'+...,2)
        ' pads the province id to two digits, so 7 becomes '07' and 28 stays '28'.
        Dim strSQL As String = "Select RIGHT('0'+cast(IdProv AS varchar),2),provincia from administracionOnline.dbo.usrProvinciasOnline where " _
                    & "iduser='" & Replace(UserInfo.IdUser, "'", "''") & "'  and passuser='" & Replace(UserInfo.PassUser, "'", "''") & "' and Product='" & Replace(UserInfo.Product, "'", "''") _
                    & "' and BbDd='" & Replace(UserInfo.DataBase, "'", "''") & "' order by provincia  "

        strSQL &= "Select mercado from administracionOnline.dbo.usrMercadosOnline where " _
                     & "iduser='" & Replace(UserInfo.IdUser, "'", "''") & "'  and passuser='" & Replace(UserInfo.PassUser, "'", "''") & "' and Product='" & Replace(UserInfo.Product, "'", "''") _
                     & "' and BbDd='" & Replace(UserInfo.DataBase, "'", "''") & "' order by posmercado"

        Dim dsProvincia As New DataSet
        ' Both queries filter on the same four keys (IdUser, PassUser, Product, DataBase) that the
        ' update below uses in its WHERE clause.
        dsProvincia = WebDs.MyReader(strSQL, True, "WEB_SERVICE_PASSWORD", "Table", UserInfo.DataBase)
        With cmbProvincia.Properties
            .Items.Clear()
            ' Item 0 is a count summary. For example, three rows give "3 provincias", followed by
            ' entries such as "07 | name". SelectedIndex = 0 below shows that summary, and
            ' DisableTextEditor stops the user typing free text.
            .Items.Add(dsProvincia.Tables("Table").Rows.Count & " provincias")
            For i As Integer = 0 To dsProvincia.Tables("Table").Rows.Count - 1
                .Items.Add(dsProvincia.Tables("Table").Rows(i).Item(0).ToString & " | " & dsProvincia.Tables("Table").Rows(i).Item(1).ToString)
            Next

            .ReadOnly = False
            .TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        End With
        cmbProvincia.SelectedIndex = 0

        With CmbMercado.Properties

            .Items.Clear()
            ' Works like the province list, but it reads "Table1" and lists only the market name,
            ' in posmercado order.
            .Items.Add(dsProvincia.Tables("Table1").Rows.Count & " mercados")
            For i As Integer = 0 To dsProvincia.Tables("Table1").Rows.Count - 1
                .Items.Add(dsProvincia.Tables("Table1").Rows(i).Item(0).ToString)
            Next
            .ReadOnly = False
            .TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        End With
        CmbMercado.SelectedIndex = 0

        txTipoActualizacion.EditValue = UserInfo.tipoContrato
        ' The month is parsed and padded, so a MesDesde of "3" gives "<year> - 03". A month that
        ' is not numeric makes Long.Parse throw and stops the rest of Load, including the logo.
        txDesde.EditValue = UserInfo.AñoDesde & " - " & Long.Parse(UserInfo.MesDesde).ToString("00")
        txHasta.EditValue = UserInfo.AñoHasta & " - " & Long.Parse(UserInfo.MesHasta).ToString("00")

        Me.Icono.Image = CargarLogo()

    End Sub

    ''' <summary>
    ''' When wired, snaps the selection back to the count item at index 0, so the combo can be
    ''' browsed but always displays its summary.
    ''' </summary>
    Private Sub cmbProvincias_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        cmbProvincia.SelectedIndex = 0
    End Sub

    Private Sub cmbMercados_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        CmbMercado.SelectedIndex = 0
    End Sub

    ''' <summary>
    ''' Validates the three editable fields, writes them to NewPermisos, and copies them into
    ''' UserInfo only once the write returns without an exception.
    ''' </summary>
    Private Sub BtnUpdateUsuario_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnUpdateUsuario.Click

        ' Doubling quotes never changes whether a string is empty, so this is a plain empty check;
        ' a name made only of spaces passes.
        If TxNombre.Text.Replace("'", "''") = "" Then
            XtraMessageBox.Show("Debe escribir el nombre del usuario.", "Simmix", MessageBoxButtons.OK, MessageBoxIcon.Stop)
            Exit Sub
        ElseIf TxApellidos.Text.Replace("'", "''") = "" Then
            XtraMessageBox.Show("Debe escribir los apellidos del usuario.", "Simmix", MessageBoxButtons.OK, MessageBoxIcon.Stop)
            Exit Sub
        ElseIf txEmail.Text.Replace("'", "''") = "" Then
            XtraMessageBox.Show("Debe escribir una dirección de correo de contacto del usuario.", "Simmix", MessageBoxButtons.OK, MessageBoxIcon.Stop)
            Exit Sub
        End If


        ' The row is matched by the same four keys as the Load queries, so it is the row whose
        ' data the form shows.
        Dim SQL As String = "update administraciononline.dbo.NewPermisos" _
                            & " set Nombre='" & TxNombre.Text.Replace("'", "''") & "', Apellidos='" & TxApellidos.Text.Replace("'", "''") & "', txtEmail='" _
                            & txEmail.Text.Replace("'", "''") & "'" _
                            & " where iduser='" & Replace(UserInfo.IdUser, "'", "''") & "' and PassUser='" _
                            & Replace(UserInfo.PassUser, "'", "''") & "' and Product='" & Replace(UserInfo.Product, "'", "''") _
                            & "' and BbDd='" & Replace(UserInfo.DataBase, "'", "''") & "'"

        Try
            WebDs.MyReader(SQL, False, "WEB_SERVICE_PASSWORD", "Table", UserInfo.DataBase)

            UserInfo.Emailtxt = txEmail.Text
            UserInfo.Nombre = TxNombre.Text
            UserInfo.Apellidos = TxApellidos.Text

            ' The other form's caption is refreshed and this form closes only after a successful
            ' write.
            MostrarInfo("Simmix", "Los cambios se han realizado " & vbNewLine & "corretamente.", Me)

            frmPass_new.TxtUsuario.Text = UserInfo.Nombre + " " + UserInfo.Apellidos
            Me.Close()

        Catch ex As Exception
            ' The error is shown and swallowed; the form stays open with the edits intact, and
            ' UserInfo keeps its old values.
            XtraMessageBox.Show("Error actualizando los datos de usuario.", Me.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub

    ''' <summary>
    ''' Toggles the install-folder panel exactly as Icono_Click does, refilling the path from
    ''' Application.StartupPath each time the panel is shown.
    ''' </summary>
    Private Sub GroupControl32_DoubleClick(sender As Object, e As EventArgs)
        If GCCarpetaInst.Visible = False Then
            GCCarpetaInst.Visible = True
            Me.txtCarpetaInstalacion.Text = Application.StartupPath
        Else
            GCCarpetaInst.Visible = False
        End If
    End Sub

    Private Sub Icono_Click(sender As Object, e As EventArgs) Handles Icono.Click
        If GCCarpetaInst.Visible = False Then
            GCCarpetaInst.Visible = True
            Me.txtCarpetaInstalacion.Text = Application.StartupPath
        Else
            GCCarpetaInst.Visible = False
        End If
    End Sub

    ''' <summary>
    ''' Opens the password form modally through its default instance, so this form waits until it
    ''' closes.
    ''' </summary>
    Private Sub SimpleButton1_Click(sender As Object, e As EventArgs) Handles SimpleButton1.Click
        frmCambiarContraseña.ShowDialog()
    End Sub

#End Region

End Class
