Imports PELRAVEL_Base

Partial Public Class frmRed_Usuario
    Inherits DevExpress.XtraEditors.XtraForm

#Region " Constantes "

#End Region
#Region " Declaraciones "

#End Region

    ''' <summary>
    ''' The open-form flag is cleared both here and in FormClosed, so it is reset whichever of the
    ''' two events fires.
    ''' </summary>
    Private Sub frmRed_Usuario_Disposed(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Disposed
        FormsOpen.Red_Usuario = False
    End Sub
    Private Sub frmRed_Usuario_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        FormsOpen.Red_Usuario = False
        ' Closing the form also refreshes the network data.
        ActualizarDatosRed()
    End Sub
    ''' <summary>
    ''' Setup shows progress on frmPass_new's bar Pb2. Load steps it twice itself, and
    ''' CargarRedActual steps it four more times when the user has a saved network.
    ''' </summary>
    Private Sub frmRed_Usuario_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        FormsOpen.Red_Usuario = True

        ' Inside this With block, only the members written with a leading dot belong to
        ' frmPass_new; the group captions belong to this form.
        With frmPass_new
            GCMantAM.Text = UserInfo.nivelesRed.Nivel1
            GCMantZonas.Text = UserInfo.nivelesRed.Nivel2
            GCMantConcesiones.Text = UserInfo.nivelesRed.Nivel3
            GCMantpv.Text = UserInfo.nivelesRed.Nivel4

            .LblActualizada.Visible = False
            .LblNoActualizada.Visible = False
            .Pb2.Width = 130
            .Pb2.Visible = True
            .Pb2.EditValue = 0

            ' The bar's maximum is 2 when the current network id is "0" and 5 otherwise.
            If UserInfo.idRed = "0" Then
                .Pb2.Properties.Maximum = 2
            Else
                .Pb2.Properties.Maximum = 5
            End If

            ' When points of sale are disabled, their group is hidden and the concession group
            ' grows to 250 to use the freed space.
            If UserInfo.PuntosVenta = False Then
                GCMantConcesiones.Height = 250
                GCMantpv.Visible = False
            Else
                GCMantConcesiones.Height = 153
                GCMantpv.Visible = True
            End If

            .Pb2.Properties.Step = 1
            .Pb2.PerformStep()
            ' DoEvents lets the bar repaint between steps, because all this work runs on the UI
            ' thread.
            Application.DoEvents()

            SetTipoLetraToForm(Me)

            .Pb2.PerformStep()
            Application.DoEvents()

            CargarRedActual()

            .Pb2.Visible = False
        End With

    End Sub

    Private Sub lblAsigFiltrar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblAsigFiltrar.Click
        txtAsigFiltro.Text = ""
    End Sub
    ''' <summary>
    ''' The municipality list is refiltered on every key release, then the assignment selection is
    ''' checked again.
    ''' </summary>
    Private Sub txtAsigFiltro_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtAsigFiltro.KeyUp
        RellenarMunicipiosFiltro()
        ComprobarSeleccionAsignacion()
    End Sub

    ''' <summary>
    ''' Enables or disables the filter groups of the tab named by the constant; any other value
    ''' changes nothing.
    ''' </summary>
    Private Sub HabilitarControles(ByVal tab As String, ByVal MyBoolean As Boolean)
        Select Case tab
            Case constTabASIGNACION
                GCAsigProvincias.Enabled = MyBoolean
                GCAsigCPs.Enabled = MyBoolean
                GCAsigMunicipios.Enabled = MyBoolean
                GCAsigFiltro.Enabled = MyBoolean
            Case constTabMANTENIMIENTO
                GCMantZonas.Enabled = MyBoolean
                Dev_lstMantZonas.Enabled = MyBoolean
                GCMantConcesiones.Enabled = MyBoolean
                Dev_lstMantConcesiones.Enabled = MyBoolean
                GCMantRegiones.Enabled = MyBoolean
                Dev_lstMantRegiones.Enabled = MyBoolean
                GCMantProvincias.Enabled = MyBoolean
                Dev_lstMantProvincias.Enabled = MyBoolean
        End Select
    End Sub

    ''' <summary>
    ''' Fills the area-manager list with ids left-padded to the widest IDARMA. Unlike regions, this
    ''' width has no minimum of 2: a widest id of 1 keeps width 1, and only a NULL maximum gives 2.
    ''' It then empties the zone, concession and point-of-sale lists, and resets their captions to
    ''' the level names that RellenarConcesiones overwrites.
    ''' </summary>
    Private Sub RellenarAreasManager()
        Dim Ds As New DataSet
        Dim Longi As Integer = 0
        Dim LongiVar As String = ""
        Dim MyString As String

        Dev_lstMantAM.Items.Clear()
        MyString = "SELECT max(len(IDARMA)) FROM Arma_redes_7 WHERE EMPRESA='" & UserInfo.Red & "' AND ID_RED=" & UserInfo.idRed & " "
        ' The omitted arguments take MyReader's defaults, and the code reads the result from the
        ' table named "Table".
        Ds = MyReader(MyString, True, , , UserInfo.DataBase)
        If Ds.Tables("Table").Rows.Count > 0 Then
            Dim i As Integer
            For i = 0 To Ds.Tables("Table").Rows.Count - 1
                If Ds.Tables("Table").Rows(i).Item(0).ToString <> "" Then
                    Longi = CType(Ds.Tables("Table").Rows(i).Item(0).ToString, Integer)
                Else
                    Longi = 2
                End If
            Next i
        End If
        Dim a As Integer
        For a = 0 To Longi - 1
            LongiVar &= "0"
        Next

        ' With Longi 3, IDARMA 12 is returned as "012"; rows stay ordered by the stored id.
        MyString = "SELECT RIGHT('" & LongiVar & "'+cast(IDARMA AS varchar)," & Longi & "),NOMBRE FROM Arma_redes_7 WHERE EMPRESA='" & UserInfo.Red & "' AND ID_RED=" & UserInfo.idRed & " ORDER BY IDARMA"
        Ds.Tables.Clear()
        Ds = MyReader(MyString, True, , , UserInfo.DataBase)
        If Ds.Tables("Table").Rows.Count > 0 Then
            Dim i As Integer
            For i = 0 To Ds.Tables("Table").Rows.Count - 1
                Dev_lstMantAM.Items.Add(Ds.Tables("Table").Rows(i).Item(0) & " | " & Ds.Tables("Table").Rows(i).Item(1))
            Next i
        End If
        Dev_lstMantZonas.Items.Clear()
        Dev_lstMantConcesiones.Items.Clear()
        Dev_lstMantPV.Items.Clear()

        ' Clears the selected state of the first entry, so no area manager is chosen after the
        ' refill.
        Dev_lstMantAM.SetSelected(0, False)
        GCMantZonas.Text = UserInfo.nivelesRed.Nivel2
        GCMantConcesiones.Text = UserInfo.nivelesRed.Nivel3
        GCMantpv.Text = UserInfo.nivelesRed.Nivel4

    End Sub

    ''' <summary>
    ''' Looks up the network saved for this user in Redes_Usuarios. When one exists, it fills the
    ''' lists, shows the tabs and enables the merge and print buttons; otherwise it shows "Sin red"
    ''' and hides them. The fill methods query with UserInfo.idRed, not with the ID_RED read here.
    ''' Any exception is reported with its full text.
    ''' </summary>
    Private Sub CargarRedActual()
        Dim DsRed As New DataSet

        Try
            DsRed = MyReader("Select ru.ID_USER, ru.ID_RED, r.NOMBRE, r.EMPRESA " & _
                      "from Redes_Usuarios ru, Redes_7 r " & _
                      "where ru.ID_USER = '" & UserInfo.IdUnico & "' " & _
                      "and r.ID_RED = ru.ID_RED ", True, , , UserInfo.DataBase)
            If DsRed.Tables(0).Rows.Count > 0 Then

                RellenarAreasManager()
                frmPass_new.Pb2.PerformStep()
                Application.DoEvents()

                RellenarRegiones()
                frmPass_new.Pb2.PerformStep()
                Application.DoEvents()

                RellenarProvinciasAsignacion()
                frmPass_new.Pb2.PerformStep()
                Application.DoEvents()

                ' The header uses the first joined row only.
                lblNombreEmpresa.Text = DsRed.Tables(0).Rows(0).Item("EMPRESA").ToString & " - " & DsRed.Tables(0).Rows(0).Item("NOMBRE").ToString
                Dev_DockTab.Visible = True
                LimpiarGrids()

                frmPass_new.Pb2.PerformStep()
                Application.DoEvents()

                Dev_DockTab.SelectedTabPageIndex = 0

                BarChkMerge.Visibility = DevExpress.XtraBars.BarItemVisibility.Always
                BarBtnImprimir.Visibility = DevExpress.XtraBars.BarItemVisibility.Always
            Else
                lblNombreEmpresa.Text = "Sin red"
                Dev_DockTab.Visible = False
                BarChkMerge.Visibility = DevExpress.XtraBars.BarItemVisibility.Never
                BarBtnImprimir.Visibility = DevExpress.XtraBars.BarItemVisibility.Never
            End If

        Catch ex As Exception
            DevExpress.XtraEditors.XtraMessageBox.Show("Error cargando la red actual." & vbNewLine & ex.ToString, "Simmix", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub
    ''' <summary>
    ''' Binds an empty DataSet and removes the columns, so the next fill creates columns for its own
    ''' result instead of keeping the previous layout.
    ''' </summary>
    Private Sub LimpiarGrids()
        grdMantenimiento.DataSource = New DataSet
        gvMantenimiento.Columns.Clear()
        gvMantenimiento.ViewCaption = " "

        grdAsignacion.DataSource = New DataSet
        gvAsignacion.Columns.Clear()
        gvAsignacion.ViewCaption = " "
    End Sub
    ''' <summary>
    ''' Shows the grid for a whole zone and rebuilds the concession list beneath it. The
    ''' area-manager list must have a selection too.
    ''' </summary>
    Private Sub Dev_lstMantZonas_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Dev_lstMantZonas.MouseUp
        Dim MyTopPosition As Long

        If Dev_lstMantZonas.SelectedIndex >= 0 Then
            MyTopPosition = Me.Height
            Dim MyStringAM As String = Dev_lstMantAM.Items(Dev_lstMantAM.SelectedIndex).ToString
            ' Substring is 0-based while InStr is 1-based, so InStr - 1 is the id's length: "03 |
            ' Norte" gives "03".
            Dim MyStringArma As String = MyStringAM.Substring(0, InStr(MyStringAM, " | ") - 1)
            Dim MyStringZ As String = Dev_lstMantZonas.Items(Dev_lstMantZonas.SelectedIndex).ToString
            Dim MyStringZon As String = MyStringZ.Substring(0, InStr(MyStringZ, " | ") - 1)
            ' The name starts at InStr + 2: for "03 | Norte", start 5 and length 10 - 3 - 2 = 5
            ' give "Norte".
            Dim MyStrinNombre As String = MyStringZ.Substring(InStr(MyStringZ, " | ") + 2, MyStringZ.Length - InStr(MyStringZ, " | ") - 2)
            ' RellenarConcesiones reads the same two selections again and fills the concession
            ' list for this zone.
            RellenarConcesiones()

            Dim strSql As String
            strSql = " SELECT DISTINCT ArMa.IDARMA as [" & UserInfo.nivelesRed.Nivel1_Id & "],ArMa.NOMBRE AS [" & UserInfo.nivelesRed.Nivel1 & "],"
            strSql &= " zona.IDZONA as [" & UserInfo.nivelesRed.Nivel2_Id & "],zona.NOMBRE AS [" & UserInfo.nivelesRed.Nivel2 & "],"
            strSql &= " concesion.IDCONCESION as [" & UserInfo.nivelesRed.Nivel3_Id & "],concesion.CODCONCESION as [" & UserInfo.nivelesRed.Nivel3_Cod & "],concesion.NOMBRE  AS [" & UserInfo.nivelesRed.Nivel3 & "],"
            strSql &= " PUNTOSVENTA.IDPV as [" & UserInfo.nivelesRed.Nivel4_Id & "],PUNTOSVENTA.CODPV as [" & UserInfo.nivelesRed.Nivel4_Cod & "],PUNTOSVENTA.NOMBRE  AS [" & UserInfo.nivelesRed.Nivel4 & "],red.IDPROV,provincia.PROVINCIA AS PROVINCIA,RIGHT('0'+CAST(red.CPOST AS VARCHAR),5) AS CP,red.NMUNI AS MUNICIPIO,RED.SPLIT AS [SPLIT(%)] "
            strSql &= " FROM Arma_redes_7 Arma ,zona_redes_7 zona ,concesion_redes_7 concesion,puntosventa_redes_7 puntosventa,red_redes_7 red,"
            strSql &= " (select * from administracionOnline.dbo.usrProvinciasOnline AS PROVINCIA where IdUser='" & Replace(UserInfo.IdUser, "'", "''") & "' and PassUser='" & Replace(UserInfo.PassUser, "'", "''") & "' and Product='" & UserInfo.Product & "' and BbDd='" & UserInfo.DataBase & "') provincia"
            strSql &= " WHERE arma.ID_RED = zona.ID_RED AND arma.EMPRESA = zona.EMPRESA AND arma.IDARMA = zona.IDARMA "
            strSql &= " AND zona.ID_RED = concesion.ID_RED AND concesion.EMPRESA = zona.EMPRESA AND zona.IDARMA = concesion.IDARMA AND zona.IDZONA = concesion.IDZONA "
            strSql &= " AND concesion.ID_RED = red.ID_RED AND concesion.EMPRESA = red.EMPRESA AND concesion.IDARMA = red.IDARMA AND zona.IDZONA = red.IDZONA AND concesion.IDCONCESION = red.IDCONCESION "
            strSql &= " AND PUNTOSVENTA.EMPRESA = RED.EMPRESA AND PUNTOSVENTA.ID_RED = RED.ID_RED AND PUNTOSVENTA.IDARMA = RED.IDARMA AND PUNTOSVENTA.IDZONA = RED.IDZONA AND PUNTOSVENTA.IDCONCESION = RED.IDCONCESION AND PUNTOSVENTA.IDPV = RED.IDPV "
            strSql &= " AND red.IDPROV = provincia.IDPROV "
            ' Same joins as the point-of-sale query, but filtered only down to area manager and
            ' zone, so the grid lists every concession and point of sale of the zone.
            strSql &= " AND arma.ID_RED ='" & UserInfo.idRed & "' AND arma.EMPRESA ='" & UserInfo.Red & "'"
            strSql &= " AND ArMa.IDARMA=" & MyStringArma & " "
            strSql &= "  AND zona.IDZONA=" & MyStringZon & " "
            strSql &= " ORDER BY arma.NOMBRE,zona.NOMBRE,concesion.NOMBRE,puntosventa.NOMBRE,provincia.PROVINCIA,RIGHT('0'+CAST(red.CPOST AS VARCHAR),5),red.NMUNI"
            ' The grid is filled at zone level with the zone's name as caption, then the region
            ' and province lists are reset.
            RellenarGrid(constZONA, strSql, MyStrinNombre, "")
            RellenarRegiones()

        End If

    End Sub

End Class
