Imports DevExpress.LookAndFeel
Imports DevExpress.Utils.Drawing
Imports DevExpress.Utils
Imports System.Drawing.SystemIcons
Imports DevExpress.XtraEditors
Imports System.Drawing
Imports System.Windows.Forms
Imports DevExpress.XtraGrid
Imports DevExpress.Data
Imports DevExpress.XtraBars
Imports DevExpress.XtraBars.Navigation
Imports DevExpress.XtraEditors.TextEdit

Imports System.Deployment.Application
Imports NorraNix

Imports PELRAVEL.MapasCore
Imports _WM.RedesManager
Imports DevExpress.XtraSpreadsheet.Commands
Imports DevExpress.XtraPrinting.Native.ExportOptionsPropertiesNames
Imports DevExpress.Pdf.Native

Namespace SIMMIX_RED
Partial Public Class frmRed5
    Inherits DevExpress.XtraEditors.XtraForm

#Region "Variables"

    'Variables para las redes-----------------------------------------------------

#End Region

#Region "Menú de la galería Naviagation Pane"

    ''' <summary>
    ''' Opens the deletion dialog modally, owned by this form. The VB default instance is used and
    ''' disposed afterwards, so the next click gets a fresh form instead of the closed one.
    ''' </summary>
    Private Sub BarBtnBorrar_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.Navigation.NavElementEventArgs) Handles navBorrar.ElementClick
        Cursor.Current = Cursors.WaitCursor
        Dim fBorradoRedes As frmBorradoRedes = frmBorradoRedes
        fBorradoRedes.ShowDialog(Me)
        fBorradoRedes.Dispose()
        Cursor.Current = Cursors.Default
    End Sub

    ''' <summary>
    ''' Builds a popup with one submenu per CARPETA of the company's Redes_7 rows and one button per
    ''' network inside it. The query sorts by carpeta first so each folder's rows are contiguous.
    ''' That is what lets the loop open a new submenu only when the folder value changes.
    ''' </summary>
    Private Sub navMantener_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.Navigation.NavElementEventArgs) Handles navMantener.ElementClick
        Dim mnu As New PopupMenu
        mnu.Manager = BarManager1
        mnu.MenuAppearance.MenuCaption.TextOptions.HAlignment = HorzAlignment.Center
        mnu.ShowCaption = False


        Dim sqlconsulta As String = "Select * from Redes_7 where EMPRESA = '" & UserInfo.Red & "' order by carpeta, nombre "
        Dim ds As New DataSet
        ds = MyReader(sqlconsulta, , , , UserInfo.DataBase)

        ' Holds the folder of the last submenu created; comparing each row with it detects where
        ' the next folder starts.
        Dim currentCarpeta As String = "" 'para controlar que se cree la nueva carpeta una sola vez
        Dim subItem As New DevExpress.XtraBars.BarSubItem
        mnu.ItemLinks.Clear()
        For i As Integer = 0 To ds.Tables("Table").Rows.Count - 1
            'crear carpetas subitem si procede
            If currentCarpeta <> ds.Tables("Table").Rows(i).Item("CARPETA") Then
                ' CargarSubMenu receives the folder value twice along with the text Carpeta. The
                ' returned submenu takes the buttons that follow until the folder changes.
                subItem = CargarSubMenu(mnu, ds.Tables("Table").Rows(i).Item("CARPETA"), ds.Tables("Table").Rows(i).Item("CARPETA"), "Carpeta")
                currentCarpeta = ds.Tables("Table").Rows(i).Item("CARPETA")
            End If

            'Crear BarButtonItem
            Dim lnkItem As New DevExpress.XtraBars.BarButtonItem
            ' Tag keeps the row's ID_RED so the clicked button can be traced to its Redes_7
            ' record; every such button shares the name Down_Redes.
            lnkItem.Tag = ds.Tables("Table").Rows(i).Item("ID_RED")
            lnkItem.Caption = ds.Tables("Table").Rows(i).Item("NOMBRE")
            lnkItem.Name = "Down_Redes"
            subItem.AddItem(lnkItem)

        Next

        ' The menu opens at the current mouse position.
        mnu.ShowPopup(Cursor.Position)
    End Sub

    ''' <summary>
    ''' Builds the publish popup: a fixed Crear nueva entry tagged crear, then an Asignar a
    ''' existente submenu listing networks by ID_RED. Network administrators see all of the
    ''' company's networks; other users see only those with VISIBLE = 1.
    ''' </summary>
    Private Sub navPublicar_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.Navigation.NavElementEventArgs) Handles navPublicar.ElementClick

        Dim mnu As New PopupMenu
        mnu.Manager = BarManager1
        mnu.MenuAppearance.MenuCaption.TextOptions.HAlignment = HorzAlignment.Center
        mnu.ShowCaption = False

        Dim sqlconsulta As String = ""
        If UserInfo.AdminRed = True Then
            sqlconsulta = "Select * from Redes_7 where EMPRESA = '" & UserInfo.Red & "' "
        Else
            sqlconsulta = "Select * from Redes_7 where EMPRESA = '" & UserInfo.Red & "' and VISIBLE = 1"
        End If

        Dim ds As New DataSet
        ds = MyReader(sqlconsulta, , , , UserInfo.DataBase)
        mnu.ItemLinks.Clear()
        Dim lnkItem As New DevExpress.XtraBars.BarButtonItem
        lnkItem.Tag = "crear"
        lnkItem.Caption = "Crear nueva"
        ' The Up_Redes name is shared with the submenu entries, while the tag crear sets this
        ' entry apart from the numeric ID_RED tags.
        lnkItem.Name = "Up_Redes"
        mnu.AddItem(lnkItem)

        ' The submenu is created only when the query returned rows, so an empty result leaves
        ' Crear nueva as the sole entry.
        If ds.Tables.Count > 0 Then
            If ds.Tables(0).Rows.Count > 0 Then
                Dim subItem As New DevExpress.XtraBars.BarSubItem
                subItem = CargarSubMenu(mnu, "mod", "Asignar a existente", "Up_Redes")

                For i As Integer = 0 To ds.Tables("Table").Rows.Count - 1
                    'Crear BarButtonItem
                    Dim itemSubItem As New DevExpress.XtraBars.BarButtonItem
                    itemSubItem.Tag = ds.Tables("Table").Rows(i).Item("ID_RED")
                    itemSubItem.Caption = ds.Tables("Table").Rows(i).Item("NOMBRE")
                    itemSubItem.Name = "Up_Redes"
                    subItem.AddItem(itemSubItem)

                Next
            End If
        End If
        mnu.ShowPopup(Cursor.Position)


    End Sub

    ''' <summary>
    ''' Creates a network. A blank frmGuardarRed collects the name, folder, type and flags, and a
    ''' Redes_7 row is inserted. Then the official status is settled per type, and the maintenance
    ''' data, the Redes_Mantenimiento entry and the geometry are saved under the new ID_RED. The
    ''' steps run in this order because each later step needs the ID returned by the insert.
    ''' </summary>
    Private Sub CrearNueva()
        ' Reset before the dialog so a True left over from an earlier cancel does not skip this
        ' run. The dialog's outcome is read back from this flag and from nombreRed, nombreCarpeta,
        ' SubEmpresa, visibleRed and oficialRed.
        Me.procesoCancelado = False

        Dim fGuardarRed As frmGuardarRed = frmGuardarRed

        fGuardarRed.GrpGrabarRedes.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.Default

        fGuardarRed.lblRed.Text = " Red nueva"
        fGuardarRed.lblNombre.Text = "Indique el nombre con el que quiere guardar la red nueva:"
        ' Blank defaults make the dialog start as a new network rather than showing an existing
        ' one.
        fGuardarRed.RedNombre = ""
        fGuardarRed.RedVisible = False
        fGuardarRed.RedOficial = False
        fGuardarRed.tipoRed = ""

        fGuardarRed.ShowDialog()
        fGuardarRed.Dispose()

        If Me.procesoCancelado = False Then
            If Me.nombreRed.Length > 0 Then
                Try
                    Cursor.Current = Cursors.WaitCursor
                    Dim sqlconsulta As String = ""
                    sqlconsulta = "Insert into Redes_7 (EMPRESA,SUBEMPRESA,CARPETA,NOMBRE,CREATE_USER,CREATE_DATE,VISIBLE) "
                    ' Text values are trimmed and their apostrophes doubled; visibleRed becomes 1
                    ' or 0 through Convert.ToInt32 and is then converted to bit.
                    sqlconsulta = sqlconsulta & "values ('" & UserInfo.Red.Trim & "','" & Me.SubEmpresa.Trim.Replace("'", "''") & "','" & Me.nombreCarpeta.Trim.Replace("'", "''") & "','" & Me.nombreRed.Trim.Replace("'", "''") & "','" & UserInfo.IdUser.Trim & "',getdate(),convert(bit, " & Convert.ToInt32(Me.visibleRed) & ")) "
                    ' Appended to the INSERT so the same batch returns the new identity value as
                    ' the first cell of the first table.
                    sqlconsulta = sqlconsulta + "Select @@IDENTITY "

                    Dim ds As New DataSet
                    ds = MyReader(sqlconsulta, , , , UserInfo.DataBase)

                    If ds.Tables.Count > 0 Then
                        If ds.Tables(0).Rows.Count > 0 Then

                            Dim idRed As Integer = 0
                            ' The identity value is converted to Integer, and every later step
                            ' keys on it.
                            idRed = ds.Tables(0).Rows(0)(0)
                            If Me.oficialRed = True Then
                                'Hay que deshacer las redes que antes fueran oficiales
                                'validando que sólo exista una red con dicho subempresa oficial
                                Dim arrTipo() As String = Split(Me.SubEmpresa, "|")
                                Dim tipo As String
                                Dim dsRedesIgual As New DataSet
                                Dim strErr As String = ""
                                ' SubEmpresa may hold several types separated by '|'; 'VN|VO', for
                                ' example, is checked as VN and then as VO. Each network the query
                                ' returns for a type is listed in strErr.
                                For Each tipo In arrTipo
                                    dsRedesIgual = _WM_manager.getRedesIgualSubempresa(UserInfo.DataBase, idRed, UserInfo.Red.Trim, Me.SubEmpresa.Trim, tipo)
                                    For i As Integer = 0 To dsRedesIgual.Tables(0).Rows.Count - 1
                                        strErr += " * La red " + dsRedesIgual.Tables(0).Rows(i)("NOMBRE").ToString + " ya tiene tipo " + tipo + vbCrLf
                                    Next
                                Next
                                ' Any conflict aborts the creation. The message lists the
                                ' conflicts, the Redes_7 row just inserted is deleted by its ID,
                                ' and the method returns before anything else is written.
                                If strErr <> "" Then
                                    strErr = "Existen ya redes oficiales de los siguientes tipos, por favor contacte con Contoso para solucionarlo." + vbCrLf + strErr
                                    XtraMessageBox.Show(strErr, "Simmix", MessageBoxButtons.OK, MessageBoxIcon.Error)
                                    MyReader("Delete Redes_7 where ID_RED = " & idRed.ToString, False, , , UserInfo.DataBase)
                                    Return
                                End If

                                'Quita el estado oficial a las rede_7 con el mismo subempresa
                                sqlconsulta = _WM_manager.setRedOficialSubempresaSQL(UserInfo.DataBase, UserInfo.Red.Trim, Me.SubEmpresa.Trim, False)

                                'Reestablece a oficial el subempreda indicado
                                sqlconsulta = sqlconsulta + _WM_manager.setRedOficialSubempresaSQL(UserInfo.DataBase, UserInfo.Red.Trim, Me.SubEmpresa.Trim, idRed.ToString, True)

                            Else
                                ' A non-official network still gets a statement built with False
                                ' for the new ID.
                                sqlconsulta = _WM_manager.setRedOficialSubempresaSQL(UserInfo.DataBase, UserInfo.Red.Trim, Me.SubEmpresa.Trim, idRed.ToString, False)
                            End If

                            ' Runs the official-status statements before the maintenance copy
                            ' below.
                            If sqlconsulta.Length > 0 Then
                                MyReader(sqlconsulta, False, , , UserInfo.DataBase)
                            End If

                            '---------------------------------------------
                            'Graba la info de la red_7 actual en la red_7 
                            '---------------------------------------------
                            sqlconsulta = _WM_manager.grabarRedDesdeMantenimientoSQL(UserInfo.DataBase, UserInfo.Red.Trim, idRed, UserInfo.IdUnico)

                            'MODIFICA LA TABLA DE REDES PARA MANTENIMIENTO
                            Dim fecha As DateTime = Now

                            ' Redes_Mantenimiento keeps this user's current network. The old row
                            ' for IdUnico is deleted and a new one inserted with ULTIMA_MOD null,
                            ' both appended to the copy script so everything goes out in one call.
                            sqlconsulta = sqlconsulta & "Delete Redes_Mantenimiento where ID_USER = '" & UserInfo.IdUnico.Trim & "' "
                            sqlconsulta = sqlconsulta & "Insert into Redes_Mantenimiento (ID_USER, NOMBRE_EMPRESA, NOMBRE_RED, FECHA_DESCARGA,ULTIMA_MOD) "
                            sqlconsulta = sqlconsulta & "values ('" & UserInfo.IdUnico.Trim & "', '" & UserInfo.Red.Trim & "', '" & Me.nombreRed.Trim.Replace("'", "''") & "', getdate(), null) "

                            If sqlconsulta.Length > 0 Then
                                MyReader(sqlconsulta, False, , , UserInfo.DataBase)
                            End If

                            'Se hace una comprovación de la integridad de los campos
                            ComprobarIntegridadCamposAdicionales(idRed.ToString)

                            'REALIZA UN NUEVO COPIADO DE LIMITES, REDES, Y PDVS
                            GrabarGeometria(idRed.ToString)

                            ' The header labels switch to 'company - network' and show the
                            ' download time, taken from the local clock before the writes. The
                            ' last-modified labels are hidden because the network has just been
                            ' saved.
                            lblNombreEmpresa.Text = UserInfo.Red.Trim & " - " & Me.nombreRed.Trim
                            lblFechaDescarga.Visible = True
                            lblDatoFechaDesc.Visible = True
                            lblDatoFechaDesc.Text = fecha.ToShortDateString & " " & fecha.ToShortTimeString
                            lblLastMod.Visible = False
                            lblDatoLastMod.Visible = False

                            MostrarInfo("Simmix", "Red creada corretamente.", Me)
                            Cursor.Current = Cursors.Default
                        End If
                    End If
                Catch ex As Exception
                    ' Any failure after the insert only shows its message; statements already sent
                    ' are not rolled back here.
                    XtraMessageBox.Show("Error creando la red: " & ex.Message, "Simmix", MessageBoxButtons.OK)
                End Try

                Cursor.Current = Cursors.Default

            Else
                ' An empty name from the dialog writes nothing.
                XtraMessageBox.Show("El nombre de la red_7 no puede estar vacío", "Simmix", MessageBoxButtons.OK)
                Cursor.Current = Cursors.Default
            End If
        End If

    End Sub

    ''' <summary>
    ''' Composes a batch for one network's additional fields in concesionAdicionales_Redes_7 and
    ''' puntosventaAdicionales_Redes_7. For each key group with more than one value and a sum of at
    ''' least 1, the group keys go into #a. Rows matching those keys on ID_RED and the level IDs
    ''' with VALOR = 0 are the delete target. For example, values 0, 0 and 1 give count 3 and sum 1,
    ''' so the two zero rows qualify, while a group of 0 and 0 has sum 0 and is left alone.
    ''' </summary>
    Private Sub ComprobarIntegridadCamposAdicionales(ByVal idRed As String)
        Dim sqlconsulta As String = ""
        'Simple comprobación de integridad de campos adicionales
        'Dejando a cero todos aquellos que se duplican
        'Para concesionAdicionales
        sqlconsulta = sqlconsulta & " Select ID_RED,IDARMA,IDZONA,IDCONCESION,NUM_CAMPO,NUM_SUBCAMPO,count(valor) As cont,sum(cast(valor As int)) As _sum "
        ' SELECT INTO creates the temp table #a from the grouped result.
        sqlconsulta = sqlconsulta & " into #a  "
        ' VALOR is cast to int for the sum, so it must hold integers or integer text.
        sqlconsulta = sqlconsulta & " From concesionAdicionales_Redes_7 where ID_RED=" & idRed & " Group By ID_RED, IdArma, IdZona, IDCONCESION, NUM_CAMPO, NUM_SUBCAMPO having count(valor)>1 And sum(cast(valor as int))>=1 "
        sqlconsulta = sqlconsulta & " delete From concesionAdicionales_Redes_7 From #a b "
        sqlconsulta = sqlconsulta & " Where concesionAdicionales_Redes_7.ID_RED = b.ID_RED And concesionAdicionales_Redes_7.IDARMA = b.IDARMA And concesionAdicionales_Redes_7.IDZONA = b.IDZONA  "
        sqlconsulta = sqlconsulta & " And concesionAdicionales_Redes_7.IDCONCESION=b.IDCONCESION "
        sqlconsulta = sqlconsulta & " And concesionAdicionales_Redes_7.VALOR = 0 "
        'Para puntosventaAdicionales
        sqlconsulta = sqlconsulta & " Select ID_RED,IDARMA,IDZONA,IDCONCESION,IDPV,NUM_CAMPO,NUM_SUBCAMPO,count(valor) As cont,sum(cast(valor As int)) As _sum  "
        sqlconsulta = sqlconsulta & " into #a  "
        sqlconsulta = sqlconsulta & " From puntosventaAdicionales_Redes_7  where ID_RED=" & idRed & " Group By ID_RED, IdArma, IdZona, IDCONCESION, IdPv, NUM_CAMPO, NUM_SUBCAMPO having count(valor)>1 And sum(cast(valor as int))>=1 "
        sqlconsulta = sqlconsulta & " delete From puntosventaAdicionales_Redes_7 From #a b "
        sqlconsulta = sqlconsulta & " Where puntosventaAdicionales_Redes_7.ID_RED = b.ID_RED And puntosventaAdicionales_Redes_7.IDARMA = b.IDARMA And puntosventaAdicionales_Redes_7.IDZONA = b.IDZONA  "
        sqlconsulta = sqlconsulta & " And puntosventaAdicionales_Redes_7.IDCONCESION=b.IDCONCESION And puntosventaAdicionales_Redes_7.IDPV=b.IDPV "
        sqlconsulta = sqlconsulta & " And puntosventaAdicionales_Redes_7.VALOR = 0 "
    End Sub
    ''' <summary>
    ''' Edits an existing network. It reads the network's Redes_7 row and prefills frmGuardarRed
    ''' with it. Then it updates the row and repeats CrearNueva's official-status, maintenance copy,
    ''' Redes_Mantenimiento and geometry steps for the same ID. An ID with no row does nothing.
    ''' </summary>
    Private Sub ModificarRed(ByVal idRed As String)

        Dim sqlconsulta As String = ""
        ' idRed is appended without quotes, so it must be numeric text.
        sqlconsulta = sqlconsulta & "Select * from redes_7 where ID_RED = " & idRed

        'Buscamos la carpeta que toca
        Dim ds As New DataSet
        ds = MyReader(sqlconsulta, , , , UserInfo.DataBase)

        If ds.Tables.Count > 0 Then
            If ds.Tables(0).Rows.Count > 0 Then

                ' Cleared before the dialog for the same reason as in CrearNueva: the flag carries
                ' the dialog's cancel result.
                Me.procesoCancelado = False
                Dim fGuardarRed As frmGuardarRed = frmGuardarRed
                fGuardarRed.GrpGrabarRedes.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.Default

                fGuardarRed.lblRed.Text = " " & ds.Tables(0).Rows(0).Item("NOMBRE").ToString().Trim
                fGuardarRed.lblNombre.Text = "Si quiere, puede cambiar el nombre a la red:"
                fGuardarRed.RedCarpeta = ds.Tables(0).Rows(0).Item("CARPETA").ToString().Trim
                fGuardarRed.lblCarpeta.Text = "También puede modificar la carpeta actual:"
                fGuardarRed.RedNombre = ds.Tables(0).Rows(0).Item("NOMBRE").ToString().Trim
                fGuardarRed.RedVisible = ds.Tables(0).Rows(0).Item("VISIBLE").ToString()
                fGuardarRed.RedOficial = ds.Tables(0).Rows(0).Item("ES_OFICIAL").ToString()
                fGuardarRed.tipoRed = ds.Tables(0).Rows(0).Item("SUBEMPRESA").ToString().Trim
                fGuardarRed.id_red = ds.Tables(0).Rows(0).Item("ID_RED").ToString().Trim

                fGuardarRed.ShowDialog()
                fGuardarRed.Dispose()

                If Me.procesoCancelado = False Then
                    If Me.nombreRed.Length > 0 Then
                        Try
                            ' A network saved without a type falls back to VN.
                            If Me.SubEmpresa = "" Then
                                Me.SubEmpresa = "VN"
                            End If
                            Cursor.Current = Cursors.WaitCursor
                            ' The UPDATE is only built here. It is sent together with the
                            ' official-status statements further down, so returning on a conflict
                            ' leaves the row unchanged.
                            sqlconsulta = "Update redes_7 "
                            sqlconsulta = sqlconsulta & "set EMPRESA = '" & UserInfo.Red.Trim & "',"
                            sqlconsulta = sqlconsulta & "    SUBEMPRESA='" & Me.SubEmpresa.Trim.Replace("'", "''") & "',"
                            sqlconsulta = sqlconsulta & "    CARPETA = '" & Me.nombreCarpeta.Trim.Replace("'", "''") & "',"
                            sqlconsulta = sqlconsulta & "    NOMBRE = '" & Me.nombreRed.Replace("'", "''") & "',"
                            ' visibleRed becomes '1' or '0', and SQL Server converts it to bit.
                            sqlconsulta = sqlconsulta & "    VISIBLE = convert(bit, '" & Convert.ToInt32(Me.visibleRed) & "'), "
                            sqlconsulta = sqlconsulta & "    USER_MOD = '" & UserInfo.IdUnico.Trim & "', "
                            sqlconsulta = sqlconsulta & "    LAST_MOD = getdate() "
                            sqlconsulta = sqlconsulta & "where ID_RED = " & idRed & " "

                            ' Split on '|' as in CrearNueva; the array is only used when the
                            ' network is official.
                            Dim arrTipo() As String = Split(Me.SubEmpresa, "|")
                            Dim tipo As String
                            Dim dsRedesIgual As New DataSet
                            If Me.oficialRed = True Then
                                'Hay que deshacer las redes que antes fueran oficiales
                                'validando que sólo exista una red_7 con dicho subempresa oficial
                                Dim strErr As String = ""
                                For Each tipo In arrTipo
                                    dsRedesIgual = _WM_manager.getRedesIgualSubempresa(UserInfo.DataBase, idRed, UserInfo.Red.Trim, Me.SubEmpresa.Trim, tipo)
                                    For i As Integer = 0 To dsRedesIgual.Tables(0).Rows.Count - 1
                                        strErr += " * La red " + dsRedesIgual.Tables(0).Rows(i)("NOMBRE").ToString + " ya tiene tipo " + tipo + vbCrLf
                                    Next
                                Next
                                ' On a conflict the method returns before anything is sent. The
                                ' row keeps its previous values and, unlike in CrearNueva, nothing
                                ' has to be undone.
                                If strErr <> "" Then
                                    strErr = "Existen ya redes oficiales de los siguientes tipos, por favor contacte con Contoso para solucionarlo." + vbCrLf + strErr
                                    XtraMessageBox.Show(strErr, "Simmix", MessageBoxButtons.OK, MessageBoxIcon.Error)
                                    Return
                                End If

                                'Quita el estado oficial a las rede_7 con el mismo subempresa
                                sqlconsulta = sqlconsulta + _WM_manager.setRedOficialSubempresaSQL(UserInfo.DataBase, UserInfo.Red.Trim, Me.SubEmpresa.Trim, False)

                                'Reestablece a oficial el subempreda indicado
                                sqlconsulta = sqlconsulta + _WM_manager.setRedOficialSubempresaSQL(UserInfo.DataBase, UserInfo.Red.Trim, Me.SubEmpresa.Trim, idRed.ToString, True)


                            Else
                                ' A non-official network gets the False statement for its own ID
                                ' appended after the UPDATE.
                                sqlconsulta = sqlconsulta + _WM_manager.setRedOficialSubempresaSQL(UserInfo.DataBase, UserInfo.Red.Trim, Me.SubEmpresa.Trim, idRed.ToString, False)
                            End If

                            If sqlconsulta.Length > 0 Then
                                MyReader(sqlconsulta, False, , , UserInfo.DataBase)
                            End If


                            Cursor.Current = Cursors.WaitCursor

                            '---------------------------------------------
                            'Graba la info de la red_7 actual en la red_7 
                            '---------------------------------------------
                            sqlconsulta = _WM_manager.grabarRedDesdeMantenimientoSQL(UserInfo.DataBase, UserInfo.Red.Trim, idRed, UserInfo.IdUnico)

                            'MODIFICA LA TABLA DE REDES PARA MANTENIMIENTO
                            Dim fecha As DateTime = Now
                            ' Updates the user's existing Redes_Mantenimiento row instead of
                            ' replacing it; if the user has no row yet, no row changes.
                            sqlconsulta = sqlconsulta & "Update Redes_Mantenimiento set NOMBRE_RED = '" & Me.nombreRed.Trim.Replace("'", "''") & "', FECHA_DESCARGA = getdate(), ULTIMA_MOD = null where ID_USER = '" & UserInfo.IdUnico.Trim & "' "

                            If sqlconsulta.Length > 0 Then
                                MyReader(sqlconsulta, False, , , UserInfo.DataBase)
                            End If

                            'Se hace una comprovación de la integridad de los campos
                            ComprobarIntegridadCamposAdicionales(idRed.ToString)

                            'REALIZA UN NUEVO COPIADO DE LIMITES, REDES, Y PDVS
                            GrabarGeometria(idRed.ToString)

                            lblNombreEmpresa.Text = UserInfo.Red.Trim & " - " & Me.nombreRed.Trim
                            lblFechaDescarga.Visible = True
                            lblDatoFechaDesc.Visible = True
                            lblDatoFechaDesc.Text = fecha.ToShortDateString & " " & fecha.ToShortTimeString
                            lblLastMod.Visible = False
                            lblDatoLastMod.Visible = False
                            'Comprobación de que exista una red oficial para el tipo de red
                            Cursor.Current = Cursors.Default
                            ' After saving a non-official network, warns when no official network
                            ' remains for the exact SubEmpresa string. The comparison uses the
                            ' whole value, not each '|' type.
                            If oficialRed = False Then
                                sqlconsulta = "select * from redes_7 where empresa='" & UserInfo.Red.Trim & "' and subempresa='" & SubEmpresa.Trim.Replace("'", "''") & "' and ES_OFICIAL=1"
                                If MyReader(sqlconsulta, , , , UserInfo.DataBase).Tables(0).Rows.Count = 0 Then

                                    Cursor.Current = Cursors.Default
                                    XtraMessageBox.Show("No existe ninguna red oficial para el tipo de red: " & SubEmpresa, "Simmix", MessageBoxButtons.OK, MessageBoxIcon.Information)
                                End If

                            End If


                            MostrarInfo("Simmix", "Red modificada corretamente.", Me)
                        Catch ex As Exception
                            ' Unlike CrearNueva, the exception's message is not shown.
                            XtraMessageBox.Show("Error modificando la red", "Simmix", MessageBoxButtons.OK)

                        End Try

                        Cursor.Current = Cursors.Default
                    Else
                        XtraMessageBox.Show("El nombre de la red no puede estar vacío", "Simmix", MessageBoxButtons.OK)
                        Cursor.Current = Cursors.Default
                    End If
                End If
            End If
        End If

    End Sub

#End Region

End Class
End Namespace
