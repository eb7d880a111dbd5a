Imports DevExpress.XtraEditors
Imports DevExpress.XtraSplashScreen

Namespace SIMMIX_RED
Partial Public Class frmRed5
    Inherits DevExpress.XtraEditors.XtraForm

    ''' <summary>
    ''' Cancel handler for the area-manager edit group. It drops the grid's rows by binding an empty
    ''' DataSet and re-enables the selection lists that were locked during editing. It then puts the
    ''' grid back in place of the edit group box.
    ''' </summary>
    Private Sub btnMantAMCancelar_Click(sender As Object, e As EventArgs) Handles btnMantAMCancelar.Click

        Me.grdMantenimiento.DataSource = New DataSet
        ' The caption is set to a single space, so the title from the previous listing no longer
        ' shows.
        Me.gvMantenimiento.ViewCaption = " "
        Me.Dev_lstMantAM.Enabled = True
        Me.Dev_lstMantZonas.Enabled = True
        Me.Dev_lstMantConcesiones.Enabled = True
        Me.Dev_lstMantPV.Enabled = True
        Me.Dev_lstMantRegiones.Enabled = True
        Me.Dev_lstMantProvincias.Enabled = True
        ' Only the zone, concession and point-of-sale lists are emptied, so they have to be filled
        ' again from a new selection. The area-manager, region and province lists keep their items
        ' and are only re-enabled.
        Me.Dev_lstMantZonas.Items.Clear()
        Me.Dev_lstMantConcesiones.Items.Clear()
        Me.Dev_lstMantPV.Items.Clear()
        ' Showing the grid and hiding GC_AM puts the maintenance tab back in its browsing layout.
        Me.GC_AM.Visible = False
        Me.grdMantenimiento.Visible = True

    End Sub

    ''' <summary>
    ''' Accept handler for the area-manager edit group. It checks the number and name, then inserts
    ''' or updates a row in Arma_7 depending on accionGrupo. It then stamps the maintenance date,
    ''' reloads the dependent lists and resets both grids.
    ''' </summary>
    Private Sub btnMantAMAceptar_Click(sender As Object, e As EventArgs) Handles btnMantAMAceptar.Click

        ' Both fields are required. Or evaluates both comparisons, which is harmless here because
        ' they are plain text reads.
        If Me.txtMantAMN.Text = "" Or Me.txtMantAMNombre.Text = "" Then
            DevExpress.XtraEditors.XtraMessageBox.Show("Se deben rellenar tanto el Nº como el Nombre", "Simmix", MessageBoxButtons.OK)
            Exit Sub
        End If
        If Not IsNumeric(Me.txtMantAMN.Text) Then
            DevExpress.XtraEditors.XtraMessageBox.Show("N. Tiene que ser un número", "Simmix", MessageBoxButtons.OK)
            Exit Sub
        End If
        ' This is a string comparison, so only the exact text "99" is rejected here.
        If Me.txtMantAMN.Text = "99" Then
            DevExpress.XtraEditors.XtraMessageBox.Show("El ID 99 está reservado para el territorio sin asignar, elija otro ID.", "Simmix", MessageBoxButtons.OK)
            Exit Sub
        End If

        ' The wait cursor covers the database round trips that follow and is set back to the
        ' default at the end of the method.
        Cursor.Current = Cursors.WaitCursor

        ' Any apostrophe in the number is turned into a comma before the text is placed inside the
        ' quoted SQL literals below.
        Me.txtMantAMN.Text = Replace(Me.txtMantAMN.Text, "'", ",")
        Dim AhoraMismo As Date = Now

        ' Insert path. A number counts as a duplicate only within the same EMPRESA (UserInfo.Red)
        ' and IDUNICO, so the same IDARMA can exist under another company or user key.
        If Me.accionGrupo = constAccionInsertar Then
            'vemos si existe el Nº en la BBDD
            Dim sSql As String = "select * from Arma_7 where IDARMA='" & Me.txtMantAMN.Text & "' AND EMPRESA='" & UserInfo.Red & "' AND IDUNICO='" & UserInfo.IdUnico & "'"
            Dim Dts As New DataSet
            ' With True, MyReader returns a DataSet, which is read through its table named
            ' "Table". The statement calls made with False ignore the result.
            Dts = PELRAVEL_Base.WebDs.MyReader(sSql, True, "YOUR_WEBDS_KEY", "Table", UserInfo.DataBase)
            ' No duplicate means the row is inserted. The name has its apostrophes doubled so they
            ' survive inside the SQL string literal.
            If Dts.Tables("Table").Rows.Count > 0 Then
                DevExpress.XtraEditors.XtraMessageBox.Show("Ya existe en Nº:" & Me.txtMantAMN.Text & ".Pruebe con otro numero", "Simmix", MessageBoxButtons.OK)
                Exit Sub
            Else
                'lo metemos
                PELRAVEL_Base.WebDs.MyReader("INSERT INTO Arma_7 (IDUNICO,EMPRESA,IDARMA,NOMBRE) VALUES ('" & UserInfo.IdUnico & "','" & UserInfo.Red & "','" & Me.txtMantAMN.Text & "','" & Replace(Me.txtMantAMNombre.Text, "'", "''") & "') ", False, "YOUR_WEBDS_KEY", "Table", UserInfo.DataBase)

            End If
        End If

        ' Edit path. The original ID is cut from the selected item's text, which has the form "ID
        ' | name". For "12 | Norte", InStr returns 3 (1-based), so Substring(0, 2) gives "12". An
        ' item without " | " makes InStr return 0, and the Substring call with length -1 throws.
        If Me.accionGrupo = constAccionEditar Then
            'Recogemos el ID del AM
            Dim IDAM As String = Me.Dev_lstMantAM.Items(Me.Dev_lstMantAM.SelectedIndex).ToString.Substring(0, InStr(Me.Dev_lstMantAM.Items(Me.Dev_lstMantAM.SelectedIndex).ToString, " | ") - 1)
            ' Val compares the numbers, not the text. For example, "07" typed over an existing "7"
            ' counts as unchanged and skips the duplicate lookup. Only a real renumbering is
            ' checked against the other rows.
            If Val(Me.txtMantAMN.Text.Trim) <> Val(IDAM.Trim) Then
                ' The update that follows keys on the old IDAM, so the existing row is renumbered
                ' and renamed in place rather than duplicated.
                Dim DtsEd As DataSet = PELRAVEL_Base.WebDs.MyReader("select * from Arma_7 where IDARMA='" & Me.txtMantAMN.Text.Trim & "' AND EMPRESA='" & UserInfo.Red & "' AND IDUNICO='" & UserInfo.IdUnico & "'", True, "YOUR_WEBDS_KEY", "Table", UserInfo.DataBase)
                If DtsEd.Tables("Table").Rows.Count > 0 Then
                    DevExpress.XtraEditors.XtraMessageBox.Show("Ya existe en Nº:" & Me.txtMantAMN.Text & ".Pruebe con otro numero", "Simmix", MessageBoxButtons.OK)
                    Exit Sub
                End If
            End If

            'Actualizamos los valores
            PELRAVEL_Base.WebDs.MyReader("UPDATE Arma_7 SET IDARMA='" & Me.txtMantAMN.Text.Trim & "' ,NOMBRE='" & Me.txtMantAMNombre.Text.Trim.Replace("'", "''") & "' " &
                              "WHERE  IDARMA='" & IDAM.Trim & "'  AND EMPRESA='" & UserInfo.Red.Trim & "' AND IDUNICO='" & UserInfo.IdUnico.Trim & "' ", False, "YOUR_WEBDS_KEY", "Table", UserInfo.DataBase)
        End If

        'Actualizamos la fecha
        Dim LAST_DATE As Date = Now
        ' This runs after both the insert and the edit path. The database stamp uses the server's
        ' getdate(), while the label below shows LAST_DATE taken from the local clock, so the two
        ' can differ slightly.
        PELRAVEL_Base.WebDs.MyReader("Update Redes_Mantenimiento set ULTIMA_MOD = getdate() where ID_USER = '" & UserInfo.IdUnico & "' ", False, "YOUR_WEBDS_KEY", "Table", UserInfo.DataBase)
        ' The edit groups are hidden and the area-manager list is reloaded first, so the new or
        ' renamed row appears before the region and province lists are refilled.
        OcultarGruposMantenimiento()
        RellenarAreasManager()

        RellenarRegiones()
        RellenarProvinciasAsignacion()
        ' Province, municipality and postal-code lists and the filter text depend on a previous
        ' selection, so they are emptied rather than left pointing at stale choices.
        Me.Dev_lstMantProvincias.Items.Clear()
        Me.GCMantProvincias.Text = ""
        Me.Dev_lstAsigMunicipios.Items.Clear()
        Me.Dev_lstAsigCPs.Items.Clear()
        Me.txtAsigFiltro.Text = ""


        ' The maintenance tab controls are re-enabled now that the edit is finished.
        HabilitarControles(constTabMANTENIMIENTO, True)
        ' One empty DataSet is bound to both grids. Their columns are cleared so old column
        ' layouts do not linger over the empty source.
        Dim Ds As New DataSet
        Me.grdMantenimiento.DataSource = Ds
        Me.gvMantenimiento.Columns.Clear()
        Me.gvMantenimiento.ViewCaption = " "
        Me.grdAsignacion.DataSource = Ds
        Me.gvAsignacion.Columns.Clear()
        Me.gvAsignacion.ViewCaption = " "

        Me.lblLastMod.Visible = True
        Me.lblDatoLastMod.Visible = True
        ' Shows the local date and time in short, culture-dependent formats, joined by one space.
        Me.lblDatoLastMod.Text = LAST_DATE.ToShortDateString & " " & LAST_DATE.ToShortTimeString

        Cursor.Current = Cursors.Default
    End Sub

    Public Sub GrabarGeometria(ByVal IdRed As String)
        'Grabamos los poligonos que cubren el total de la geometría de cada Zona, Concesión, Punto de Venta y Región
        Try
            ' The wait form stays up while the single long batch runs. CloseForm is also called in
            ' Finally, so the form goes away even when the batch throws.
            SplashScreenManager.ShowForm(Me, GetType(WaitForm_SetDescription.WaitForm1), True, True, False)
            SplashScreenManager.Default.SetWaitFormDescription("Grabando geometria de la red...")
            ' IdRed is concatenated straight into "DECLARE @ID_RED INTEGER = ...", so it must be
            ' numeric text. For example, a point of sale covering postal codes A and B gets the
            ' union of A and B. Its concession gets the union of all its points' codes, and so on
            ' up to the area manager.
            Cursor.Current = Cursors.WaitCursor

            'Borramos las geometrias existentes para esta red y las volvemos a grabar
            PELRAVEL_Base.WebDs.MyReader("" & _
                                    " Declare @ID_RED INTEGER = " & IdRed & _
                                    " Select  Arma.ID_RED,Arma.IDARMA As idArma,Arma.nombre As anombre,zona.IDZONA As idzona,zona.nombre As znombre,concesion.nombre As cnombre, " & _
                                    " concesion.idconcesion,concesion.codconcesion,puntos.NOMBRE As pnombre,puntos.idpv,puntos.codpv,red.IDPROV As idprov,red.nmuni,red.cpost,((SPLIT * 1.0) / 100) As split " & _
                                    " INTO #tempT " & _
                                    " FROM (((Red_Redes_7 red INNER JOIN Zona_Redes_7 zona On red.IDARMA = zona.IDARMA " & _
                                    " And red.IDZONA = zona.IDZONA " & _
                                    " And red.ID_RED = zona.ID_RED " & _
                                    " And red.ID_RED = @ID_RED) " & _
                                    " INNER JOIN Concesion_Redes_7 concesion On red.IDCONCESION = concesion.IDCONCESION " & _
                                    " And zona.IDZONA = concesion.IDZONA " & _
                                    " And zona.IDARMA = concesion.IDARMA " & _
                                    " And zona.ID_RED = concesion.ID_RED) " & _
                                    " INNER JOIN puntosventa_Redes_7 puntos On red.IDPV = puntos.IDPV " & _
                                    " And red.IDCONCESION = puntos.IDCONCESION " & _
                                    " And red.IDZONA = puntos.IDZONA " & _
                                    " And red.IDARMA = puntos.IDARMA " & _
                                    " And red.ID_RED = puntos.ID_RED) " & _
                                    " INNER JOIN Arma_Redes_7 Arma On red.IDARMA = Arma.IDARMA " & _
                                    " And red.ID_RED = Arma.ID_RED " & _
                                    " Select t.ID_RED,t.idArma,t.idzona,t.IDCONCESION,t.IDPV,t.pnombre As PuntoVenta, t.cpost, ca.geom  " & _
                                    " INTO #m  " & _
                                    " FROM ( " & _
                                    " Select DISTINCT t.ID_RED,t.idArma,t.idzona,t.IDCONCESION,t.IDPV,t.pnombre,ter.CP_TERR As cpost " & _
                                    " FROM #tempT t,administracionOnline.dbo.territorio_7 ter  " & _
                                    " where t.IDPROV=ter.IDPROV And t.NMUNI=ter.NMUNI And t.cpost=ter.CPOST And IS_MAPPOINT=1 " & _
                                    " ) t, " & _
                                    " mapas.dbo.Cps_all ca " & _
                                    " WHERE t.CPOST = ca.COD_POSTAL " & _
                                    " DELETE [Geom_Arma_Redes_7] WHERE IdRed = @ID_RED " & _
                                    " INSERT INTO [Geom_Arma_Redes_7](IdRed, IdArma, geom) " & _
                                    " Select m.ID_RED, m.IdArma, geometry::UnionAggregate(geom) AS geom " & _
                                    " FROM #m m " & _
                                    " GROUP BY m.ID_RED,m.IdArma " & _
                                    " DELETE [Geom_Zona_Redes_7] WHERE IdRed = @ID_RED " & _
                                    " INSERT INTO [Geom_Zona_Redes_7](IdRed, IdArma, IdZona, geom) " & _
                                    " Select m.ID_RED, m.IdArma, m.IdZona, geometry::UnionAggregate(geom) AS geom " & _
                                    " FROM #m m " & _
                                    " GROUP BY m.ID_RED,m.IdArma, m.IdZona " & _
                                    " DELETE [Geom_Concesion_Redes_7] WHERE IdRed = @ID_RED " & _
                                    " INSERT INTO [Geom_Concesion_Redes_7](IdRed, IdArma, IdZona, IdConcesion, geom) " & _
                                    " Select m.ID_RED, m.IdArma, m.IdZona, m.idConcesion, geometry::UnionAggregate(geom) AS geom " & _
                                    " FROM #m m " & _
                                    " GROUP BY m.ID_RED,m.IdArma, m.IdZona, m.idConcesion " & _
                                    " DELETE [Geom_PuntoVenta_Redes_7] WHERE IdRed = @ID_RED " & _
                                    " INSERT INTO [Geom_PuntoVenta_Redes_7](IdRed, IdArma, IdZona, IdConcesion, IdPuntoVenta, geom) " & _
                                    " Select m.ID_RED, m.IdArma, m.IdZona, m.idConcesion, m.IDPV, geometry::UnionAggregate(geom) AS geom " & _
                                    " FROM #m m " & _
                                    " GROUP BY m.ID_RED,m.IdArma, m.IdZona, m.idConcesion, m.IdPV " & _
                                    " DROP TABLE dbo.#tempT, #m" & _
                                    " DELETE FROM Geom_Region_Redes_7 WHERE IdRed = @ID_RED " & _
                                    " INSERT INTO Geom_Region_Redes_7 (IdRed,IdRegion,geom) " & _
                                    " Select iir.ID_RED As IdRed,iir.IDREGION As IdRegion,geometry::UnionAggregate(pa.geom) AS geom " & _
                                    " FROM Idr_idp_Redes_7 iir,[Mapas].dbo.Provincias_all pa " & _
                                    " WHERE iir.IDPROV = pa.CODPROV  And iir.ID_RED = @ID_RED " & _
                                    " GROUP BY iir.ID_RED,iir.IDREGION " _
                                , False, "YOUR_WEBDS_KEY", "Table", UserInfo.DataBase)

            ' The success path closes the wait form before Finally runs.
            SplashScreenManager.CloseForm(False)

        Catch ex As Exception
            ' Errors are only shown to the user, not rethrown. A failure partway through the batch
            ' leaves whatever deletes and inserts had already run.
            XtraMessageBox.Show(ex.Message)
        Finally
            SplashScreenManager.CloseForm(False)
        End Try
    End Sub

    ''' <summary>
    ''' Same rebuild as the overload above, but on the *_7 tables, scoped by company and IDUNICO
    ''' instead of a network ID. Each field has its apostrophes doubled before it becomes a SQL
    ''' variable. IDUNICO is assembled in SQL as PRODUCT-BBDD-IDUSER-PASSUSER; for example, "P",
    ''' "D", "U", "X" give "P-D-U-X". The variables are VARCHAR(20), and SQL Server truncates longer
    ''' values on assignment before they are joined. VB names are case-insensitive, so inside this
    ''' method userinfo is the parameter, not the form's UserInfo used elsewhere.
    ''' </summary>
    Public Sub GrabarGeometria(ByVal userinfo As NorraNix.UserInformation)
        'Grabamos los poligonos que cubren el total de la geometría de cada Zona, Concesión, Punto de Venta y Región
        Try
            ' Same wait-form handling as the other overload: shown here, closed after the batch
            ' and again in Finally.
            SplashScreenManager.ShowForm(Me, GetType(WaitForm_SetDescription.WaitForm1), True, True, False)
            SplashScreenManager.Default.SetWaitFormDescription("Grabando geometria de la red...")
            ' The deletes in the batch match on EMPRESA and IDUNICO, so only this company and user
            ' key lose their stored geometry before it is rebuilt.
            Cursor.Current = Cursors.WaitCursor

            'Borramos las geometrias existentes para esta red y las volvemos a grabar
            PELRAVEL_Base.WebDs.MyReader("" & _
                                    " Declare @EMPRESA NVARCHAR(50) = '" & userinfo.Empresa.Trim.Replace("'", "''") & "' " & _
                                    " Declare @IDUSER VARCHAR(20) = '" & userinfo.IdUser.Trim.Replace("'", "''") & "' " & _
                                    " Declare @PASSUSER VARCHAR(20) = '" & userinfo.PassUser.Trim.Replace("'", "''") & "' " & _
                                    " Declare @BBDD VARCHAR(20) = '" & userinfo.DataBase.Trim.Replace("'", "''") & "' " & _
                                    " Declare @PRODUCT VARCHAR(20) = '" & userinfo.Product.Trim.Replace("'", "''") & "' " & _
                                    " Declare @IDUNICO VARCHAR(150) = @PRODUCT + '-' + @BBDD + '-' + @IDUSER + '-' + @PASSUSER " & _
                                    " Select Arma.IDUNICO,Arma.EMPRESA,Arma.IDARMA As idArma,Arma.nombre As anombre,zona.IDZONA As idzona,zona.nombre As znombre,concesion.nombre As cnombre, " & _
                                    " concesion.idconcesion,concesion.codconcesion,puntos.NOMBRE As pnombre,puntos.idpv,puntos.codpv,red.IDPROV As idprov,red.nmuni,red.cpost,((SPLIT * 1.0) / 100) As split " & _
                                    " INTO #tempT " & _
                                    " FROM (((Red_7 red INNER JOIN Zona_7 zona On red.IDARMA = zona.IDARMA " & _
                                    " And red.IDZONA = zona.IDZONA " & _
                                    " And red.EMPRESA = zona.EMPRESA " & _
                                    " And red.IDUNICO = zona.IDUNICO " & _
                                    " And red.EMPRESA = @EMPRESA " & _
                                    " And red.IDUNICO = @IDUNICO) " & _
                                    " INNER JOIN Concesion_7 concesion On red.IDCONCESION = concesion.IDCONCESION " & _
                                    " And zona.IDZONA = concesion.IDZONA " & _
                                    " And red.IDARMA = concesion.IDARMA " & _
                                    " And zona.EMPRESA = concesion.EMPRESA " & _
                                    " And zona.IDUNICO = concesion.IDUNICO) " & _
                                    " INNER JOIN puntosventa_7 puntos On red.IDPV = puntos.IDPV " & _
                                    " And red.IDCONCESION = puntos.IDCONCESION " & _
                                    " And red.IDZONA = puntos.IDZONA " & _
                                    " And red.IDARMA = puntos.IDARMA " & _
                                    " And red.EMPRESA = puntos.EMPRESA " & _
                                    " And red.IDUNICO = puntos.IDUNICO) " & _
                                    " INNER JOIN Arma_7 Arma On red.IDARMA = Arma.IDARMA " & _
                                    " And red.EMPRESA = Arma.EMPRESA " & _
                                    " And red.IDUNICO = Arma.IDUNICO " & _
                                    " Select t.IDUNICO,t.EMPRESA,t.idArma,t.idzona,t.IDCONCESION,t.IDPV,t.pnombre As PuntoVenta, t.cpost, ca.geom  " & _
                                    " INTO #m  " & _
                                    " FROM ( " & _
                                    " Select DISTINCT t.IDUNICO,t.EMPRESA,t.idArma,t.idzona,t.IDCONCESION,t.IDPV,t.pnombre,ter.CP_TERR As cpost " & _
                                    " FROM #tempT t,administracionOnline.dbo.territorio_7 ter  " & _
                                    " where t.IDPROV=ter.IDPROV And t.NMUNI=ter.NMUNI And t.cpost=ter.CPOST And IS_MAPPOINT=1 " & _
                                    " ) t, " & _
                                    " mapas.dbo.Cps_all ca " & _
                                    " WHERE t.CPOST = ca.COD_POSTAL " & _
                                    " DELETE [Geom_Arma_7] WHERE EMPRESA=@EMPRESA And IDUNICO=@IDUNICO " & _
                                    " INSERT INTO [Geom_Arma_7](IdUnico,Empresa, IdArma, geom) " & _
                                    " Select m.IDUNICO, m.EMPRESA, m.IdArma, geometry::UnionAggregate(geom) AS geom " & _
                                    " FROM #m m " & _
                                    " GROUP BY m.IDUNICO, m.EMPRESA,m.IdArma " & _
                                    " DELETE [Geom_Zona_7] WHERE EMPRESA=@EMPRESA And IDUNICO=@IDUNICO " & _
                                    " INSERT INTO [Geom_Zona_7](IdUnico,Empresa, IdArma, IdZona, geom) " & _
                                    " Select m.IDUNICO, m.EMPRESA, m.IdArma, m.IdZona, geometry::UnionAggregate(geom) AS geom " & _
                                    " FROM #m m " & _
                                    " GROUP BY m.IDUNICO, m.EMPRESA,m.IdArma, m.IdZona " & _
                                    " DELETE [Geom_Concesion_7] WHERE EMPRESA=@EMPRESA And IDUNICO=@IDUNICO " & _
                                    " INSERT INTO [Geom_Concesion_7](IdUnico,Empresa, IdArma, IdZona, IdConcesion, geom) " & _
                                    " Select m.IDUNICO, m.EMPRESA, m.IdArma, m.IdZona, m.idConcesion, geometry::UnionAggregate(geom) AS geom " & _
                                    " FROM #m m " & _
                                    " GROUP BY m.IDUNICO, m.EMPRESA,m.IdArma, m.IdZona, m.idConcesion " & _
                                    " DELETE [Geom_PuntoVenta_7] WHERE EMPRESA=@EMPRESA And IDUNICO=@IDUNICO " & _
                                    " INSERT INTO [Geom_PuntoVenta_7](IdUnico,Empresa, IdArma, IdZona, IdConcesion, IdPuntoVenta, geom) " & _
                                    " Select m.IDUNICO, m.EMPRESA, m.IdArma, m.IdZona, m.idConcesion, m.IDPV, geometry::UnionAggregate(geom) AS geom " & _
                                    " FROM #m m " & _
                                    " GROUP BY m.IDUNICO, m.EMPRESA,m.IdArma, m.IdZona, m.idConcesion, m.IdPV " & _
                                    " DROP TABLE dbo.#tempT, #m" & _
                                    " DELETE FROM Geom_Region_7 WHERE EMPRESA=@EMPRESA And IDUNICO=@IDUNICO " & _
                                    " INSERT INTO Geom_Region_7 (IdUnico,Empresa,IdRegion,geom) " & _
                                    " Select iir.IDUNICO,iir.EMPRESA,iir.IDREGION As IdRegion,geometry::UnionAggregate(pa.geom) AS geom " & _
                                    " FROM Idr_idp_7 iir,[Mapas].dbo.Provincias_all pa " & _
                                    " WHERE iir.IDPROV = pa.CODPROV  And iir.EMPRESA=@EMPRESA And iir.IDUNICO=@IDUNICO " & _
                                    " GROUP BY iir.IDUNICO,iir.EMPRESA,iir.IDREGION " _
                                , False, "YOUR_WEBDS_KEY", "Table", userinfo.DataBase)
            ' The success path closes the wait form before Finally runs.
            SplashScreenManager.CloseForm(False)
        Catch ex As Exception
            ' Errors are shown and swallowed, so the caller cannot tell that the rebuild failed.
            XtraMessageBox.Show(ex.Message)
        Finally
            ' Guarantees the wait form closes after an exception.
            SplashScreenManager.CloseForm(False)
        End Try
    End Sub


    ''' <summary>
    ''' Replaces the stored extra-field values of one concession or point of sale. It first deletes
    ''' the entity's existing rows, then reads the field definitions for company Red and for
    ''' 'TODAS'. For each definition it looks for the input control whose name or item tag ends with
    ''' the definition's 8-character id and inserts one row with that control's value.
    ''' </summary>
    Private Sub GrabarCamposAdicionales(tipo As String, ByRef control As Control, Red As String, IdUnico As String, ArmaId As String, ZonaId As String, ConcesionId As String, Optional PvId As String = "")
        'Borramos todo
        Dim ssql As String = "delete from "
        ' Any tipo other than constCONCESION is written to the point-of-sale table.
        If tipo = constCONCESION Then
            ssql = ssql & " concesionAdicionales_7 "
        Else
            ssql = ssql & " puntosventaAdicionales_7 "
        End If
        ' ArmaId, ZonaId and ConcesionId go in without quotes, so they must be numeric text.
        ssql = ssql & " where EMPRESA='" & Red & "' and IDUNICO='" & IdUnico & "' and IdARMA=" & ArmaId & " AND IDZONA=" & ZonaId & " AND IDCONCESION=" & ConcesionId
        If tipo = constPUNTOVENTA Then
            ssql = ssql & " AND IDPV=" & PvId
        End If
        ' The delete runs outside the Try and before the definitions are read. An exception later
        ' leaves the entity with only the rows inserted before it.
        PELRAVEL_Base.WebDs.MyReader(ssql, False, "YOUR_WEBDS_KEY", "", UserInfo.DataBase)

        ' NUM_ID pads field and subfield to four digits each and joins them, so NUM_CAMPO 3 with
        ' NUM_SUBCAMPO 12 gives "00030012". This is the suffix the controls are matched on.
        ssql = "Select right('0000' + cast([NUM_CAMPO] as varchar(4)),4) + right('0000' + cast([NUM_SUBCAMPO] as varchar(4)),4) as NUM_ID,*  from "
        If tipo = constCONCESION Then
            ssql = ssql & " administracionOnline.dbo.usrDefConcesionesEmpresa_7"
        Else
            ssql = ssql & " administracionOnline.dbo.usrDefPuntosVentaEmpresa_7"
        End If
        ' Definitions shared under 'TODAS' are included alongside the company's own. The ORDER BY
        ' makes the inserts follow field and subfield order.
        ssql = ssql & " where EMPRESA in ('" & Red & "','TODAS') ORDER BY NUM_CAMPO,NUM_SUBCAMPO"

        Try
            Dim dts As DataSet = PELRAVEL_Base.WebDs.MyReader(ssql, True, "YOUR_WEBDS_KEY", "table", UserInfo.DataBase)


            ' Text starts empty for each definition. A definition with no matching control is
            ' still saved, with an empty value.
            For i As Integer = 0 To dts.Tables("table").Rows.Count - 1
                Dim Text As String = ""
                ' Exit For inside the TEXT and RADIOGROUP cases leaves this loop over controls. In
                ' CHECKGROUP it only leaves the loop over list items, so the control scan
                ' continues.
                For Each tmpControl As Control In control.Controls
                    ' Names of eight characters or fewer are skipped. This also keeps the
                    ' Substring below from starting at a negative index.
                    If tmpControl.Name.ToString.Length > 8 Then

                        Select Case dts.Tables("table").Rows(i).Item("TIPO").ToString
                            Case "TEXT"
                                ' A text field is matched by the last eight characters of the
                                ' editor's name, e.g. a name ending in "00030012".
                                If TypeOf tmpControl Is DevExpress.XtraEditors.TextEdit AndAlso tmpControl.Name.ToString.Substring(tmpControl.Name.ToString.Length - 8, 8) = dts.Tables("table").Rows(i).Item("NUM_ID").ToString Then
                                    Text = tmpControl.Text
                                    Exit For
                                End If
                            Case "RADIOGROUP"
                                If TypeOf tmpControl Is DevExpress.XtraEditors.RadioGroup AndAlso tmpControl.Name.ToString.Substring(tmpControl.Name.ToString.Length - 8, 8) = dts.Tables("table").Rows(i).Item("NUM_ID").ToString Then
                                    ' The selected option's index is stored as text, not the
                                    ' option's label.
                                    Text = CType(tmpControl, DevExpress.XtraEditors.RadioGroup).SelectedIndex
                                    Exit For
                                End If
                            Case "CHECKGROUP"
                                ' A check group is matched by the Tag of each list item rather
                                ' than by the control's name, so every CheckedListBoxControl with
                                ' a long enough name is searched.
                                If TypeOf tmpControl Is DevExpress.XtraEditors.CheckedListBoxControl Then
                                    With CType(tmpControl, DevExpress.XtraEditors.CheckedListBoxControl)
                                        For z As Integer = 0 To .Items.Count - 1
                                            If CType(.Items(z), DevExpress.XtraEditors.Controls.ListBoxItem).Tag.ToString.Substring(CType(.Items(z), DevExpress.XtraEditors.Controls.ListBoxItem).Tag.ToString.Length - 8, 8) = dts.Tables("table").Rows(i).Item("NUM_ID").ToString Then
                                                ' The matching item's CheckState is saved as the
                                                ' field's value.
                                                Text = .Items(z).CheckState
                                                Exit For
                                            End If
                                        Next
                                    End With
                                End If
                        End Select
                    End If
                Next

                'Ahora grabamos
                If tipo = constCONCESION Then
                    ' Company and IDUNICO are sent as Unicode literals. The ids and field numbers
                    ' go in unquoted as numbers.
                    ssql = "INSERT INTO concesionAdicionales_7 ([EMPRESA], [IDUNICO], [IDARMA], [IDZONA], [IDCONCESION], [NUM_CAMPO], [NUM_SUBCAMPO], [VALOR]) " _
                    & " VALUES(N'" & Red.Trim & "', N'" & IdUnico.Trim & "', " & ArmaId.Trim & "," & ZonaId.Trim & "," & ConcesionId.Trim & ","
                    ' The value is trimmed and its apostrophes doubled so it fits inside the
                    ' N'...' literal.
                    ssql = ssql & dts.Tables("table").Rows(i).Item("NUM_CAMPO").ToString.Trim & "," & dts.Tables("table").Rows(i).Item("NUM_SUBCAMPO").ToString.Trim & ", N'" & Text.Trim.Replace("'", "''") & "')"
                Else
                    ssql = "INSERT INTO puntosventaAdicionales_7 ([EMPRESA], [IDUNICO], [IDARMA], [IDZONA], [IDCONCESION], [IDPV], [NUM_CAMPO], [NUM_SUBCAMPO], [VALOR]) " _
                   & " VALUES(N'" & Red.Trim & "', N'" & IdUnico.Trim & "', " & ArmaId.Trim & "," & ZonaId.Trim & "," & ConcesionId.Trim & "," & PvId.Trim & ","
                    ssql = ssql & dts.Tables("table").Rows(i).Item("NUM_CAMPO").ToString.Trim & "," & dts.Tables("table").Rows(i).Item("NUM_SUBCAMPO").ToString.Trim & ", N'" & Text.Trim.Replace("'", "''") & "')"
                End If
                ' One INSERT is issued per definition, inside the loop.
                PELRAVEL_Base.WebDs.MyReader(ssql, False, "YOUR_WEBDS_KEY", "", UserInfo.DataBase)
            Next
            ' This runs only after every definition has been written. An exception in any insert
            ' skips it.
            BorrarCamposAdicionales(tipo, control, UserInfo.Red)
        Catch ex As Exception
            ' Errors are shown and not rethrown. Rows already deleted and inserted stay as they
            ' are.
            XtraMessageBox.Show(ex.Message)
        End Try
    End Sub

End Class
End Namespace
