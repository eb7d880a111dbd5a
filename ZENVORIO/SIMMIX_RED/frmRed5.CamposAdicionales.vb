Imports ZENVORIO.SIMMIX_RED.GenRutinas
Imports System.Windows.Forms
Imports ZENVORIO.SIMMIX_RED.VariosPlugIn
Imports DevExpress.XtraEditors
Imports DevExpress.XtraBars
Imports DevExpress.XtraBars.Navigation
Imports DevExpress.Utils.Menu
Imports DevExpress.XtraTab
Imports DevExpress.XtraTab.ViewInfo
Imports DevExpress.XtraEditors.Repository
Imports DevExpress.Utils
Imports DevExpress.Utils.Drawing
Imports System.Drawing
Imports System.Runtime.InteropServices
Imports System.Drawing.Printing
Imports System.Linq
Imports DevExpress.XtraSpreadsheet.Layout
Imports DevExpress.Office.Layout
Imports DevExpress.XtraVerticalGrid
Imports DevExpress.XtraReports.UI
Imports DevExpress.XtraPivotGrid
Imports DevExpress.XtraUserDesigner
Imports DevExpress.Utils.DirectXPaint.Svg
Imports DevExpress.XtraPrinting.Native
Imports DevExpress.XtraEditors.TextEditController
Imports DevExpress.XtraEditors.ImageListBoxControl
Imports DevExpress.XtraEditors.Controls
Imports DevExpress.XtraEditors.StyleFormatCondition

Namespace SIMMIX_RED
Partial Public Class frmRed5
    Inherits DevExpress.XtraEditors.XtraForm

    Private Sub InsertarCamposAdiciones(ByVal tipo As String, ByRef control As Windows.Forms.Control, ByVal Red As String, ByVal IdUnico As String, ByVal ArmaId As String, ByVal ZonaId As String, ByVal ConcesionId As String, Optional ByVal PvId As String = "")
        ' Fields with no stored value get a default: '' for TEXT and '0' for the others. So a new
        ' radio group starts on its first option, and a new check item starts unchecked.
        Dim fuente As String = "Select a.*,VALOR=case when b.VALOR Is null then (case when a.TIPO='TEXT' then '' else '0' end) else VALOR end  from "
        fuente += " ( "
        ' Field and subfield numbers are each zero-padded to 4 digits, so field 3, subfield 12
        ' gives NUM_ID "00030012". The controls built below are named with this suffix, and
        ' BorrarCamposAdicionales matches on it to remove them.
        fuente += " Select [EMPRESA],right('0000' + cast([NUM_CAMPO] as varchar(4)),4) + right('0000' + cast([NUM_SUBCAMPO] as varchar(4)),4) as NUM_ID, "
        fuente += " [NUM_CAMPO], [DEF_CAMPO], [NUM_SUBCAMPO], [DEF_SUBCAMPO], [tipo], [TIPO_ADICIONAL]  from "
        If tipo = constCONCESION Then
            fuente += " administracionOnline.dbo.usrDefConcesionesEmpresa_7"
        Else
            fuente += " administracionOnline.dbo.usrDefPuntosVentaEmpresa_7"
        End If
        ' Takes the definitions for the user's network plus those shared under 'TODAS'.
        fuente += " Where EMPRESA In ('" + UserInfo.Red + "','TODAS') "
        ' The left join keeps every defined field even when this entity has no stored value.
        fuente += " ) a left join  "
        If tipo = constCONCESION Then
            fuente += " concesionAdicionales_7 "
        Else
            fuente += " puntosventaAdicionales_7 "
        End If
        fuente += " b "
        fuente += " On a.NUM_CAMPO=b.NUM_CAMPO And a.NUM_SUBCAMPO=b.NUM_SUBCAMPO "
        ' The entity keys sit in the join condition rather than a WHERE clause. That way
        ' definitions with no stored value still come back, with a null VALOR.
        fuente += " And b.IDUNICO ='" & IdUnico & "' and b.IDARMA=" & ArmaId & " and b.IDZONA=" & ZonaId & " and b.IDCONCESION=" & ConcesionId & " "
        ' Points of sale are keyed one level deeper, so their values are also matched on IDPV.
        If tipo <> constCONCESION Then
            fuente += " and b.IDPV=" & PvId & " "
        End If
        ' Rows of one field arrive together, in subfield order. The grouping below depends on
        ' this, because it only compares each row with the previous one.
        fuente += " order by a.NUM_CAMPO, a.NUM_SUBCAMPO "

        Dim Ds As DataSet = New DataSet
        Dim Ds2 As DataSet = New DataSet

        Ds = MyReader(fuente, True, "Pd37Gs5h", "Table", UserInfo.DataBase)

        ' With no definitions, the container is narrowed to 349. That is the x where the
        ' extra-field column would start.
        If Ds.Tables("Table").Rows.Count > 0 Then

            ' Extra fields go in a second column starting at x 349. The container is widened to
            ' 672 afterwards so that column shows. A start y of 34 matches the default of
            ' BuscarLocY.
            Dim xPos As Int32 = 349
            Dim yPos As Int32 = 34
            ' LLastName holds the name of the last control added, and each new control is placed 5
            ' px below it. lLastGroupName holds the DEF_CAMPO of the group being filled.
            Dim LLastName As String = ""
            Dim lLastGroupName As String = ""

            For f = 0 To Ds.Tables("Table").Rows.Count - 1
                Select Case Ds.Tables("Table").Rows(f)("TIPO").ToString
                    Case "TEXT"
                        Dim xlbl As LabelControl = New LabelControl()
                        xlbl.Appearance.Font = New Font("Tahoma", 8.25!, FontStyle.Bold)
                        xlbl.Appearance.Options.UseFont = True
                        ' On the first row LLastName is empty, so BuscarLocY finds no match and
                        ' returns 34, unless some child of the container has an empty name.
                        yPos = BuscarLocY(control, LLastName)
                        xlbl.Location = New Point(xPos, yPos)
                        ' The caption gets the same 8-character NUM_ID suffix as its editor, e.g.
                        ' "lbl00030012" next to "txt00030012".
                        xlbl.Name = "lbl" + Ds.Tables("Table").Rows(f)("NUM_ID").ToString
                        xlbl.Size = New Size(85, 13)
                        xlbl.Text = Ds.Tables("Table").Rows(f)("DEF_CAMPO").ToString
                        control.Controls.Add(xlbl)
                        LLastName = xlbl.Name

                        Dim xTxt As TextEdit = New TextEdit
                        yPos = BuscarLocY(control, LLastName)
                        xTxt.Location = New Point(xPos, yPos)
                        xTxt.Name = "txt" + Ds.Tables("Table").Rows(f)("NUM_ID").ToString
                        xTxt.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.HotFlat
                        xTxt.Size = New Size(300, 20)
                        xTxt.Text = Ds.Tables("Table").Rows(f)("VALOR").ToString
                        control.Controls.Add(xTxt)
                        LLastName = xTxt.Name
                        lLastGroupName = Ds.Tables("Table").Rows(f)("DEF_CAMPO").ToString

                    Case "RADIOGROUP"
                        ' A new RadioGroup is built for every row, but only the first row of a
                        ' field adds it to the container. Later rows replace it with the group
                        ' already added.
                        Dim xRadG As RadioGroup = New RadioGroup
                        ' A change of DEF_CAMPO starts a new group with its own caption. For
                        ' example, two rows "Tamaño/Pequeño" and "Tamaño/Grande" give one label
                        ' and one group with two items.
                        If lLastGroupName <> Ds.Tables("Table").Rows(f)("DEF_CAMPO").ToString Then
                            lLastGroupName = Ds.Tables("Table").Rows(f)("DEF_CAMPO").ToString
                            Dim xlbl As LabelControl = New LabelControl()
                            xlbl.Appearance.Font = New Font("Tahoma", 8.25!, FontStyle.Bold)
                            xlbl.Appearance.Options.UseFont = True
                            yPos = BuscarLocY(control, LLastName)
                            xlbl.Location = New Point(xPos, yPos)
                            xlbl.Name = "lbl" + Ds.Tables("Table").Rows(f)("NUM_ID").ToString
                            xlbl.Size = New Size(85, 13)
                            xlbl.Text = Ds.Tables("Table").Rows(f)("DEF_CAMPO").ToString
                            control.Controls.Add(xlbl)
                            LLastName = xlbl.Name

                            yPos = BuscarLocY(control, LLastName)
                            xRadG.Location = New Point(xPos, yPos)
                            xRadG.AutoSizeInLayoutControl = True
                            ' The group is named after its first row, which with the ordering
                            ' above is the lowest subfield.
                            xRadG.Name = "RadGrp" + Ds.Tables("Table").Rows(f)("NUM_ID").ToString
                            xRadG.SelectedIndex = 0
                            control.Controls.Add(xRadG)
                            LLastName = xRadG.Name
                        Else
                            ' LLastName still names the group created for this field, because
                            ' nothing else is added between its rows.
                            For Each ctl As Windows.Forms.Control In control.Controls
                                If ctl.Name = LLastName Then
                                    xRadG = ctl
                                End If
                            Next
                        End If
                        Dim xItem As New RadioGroupItem()
                        xItem.Description = Ds.Tables("Table").Rows(f)("DEF_SUBCAMPO").ToString

                        xItem.Tag = "radItem" + Ds.Tables("Table").Rows(f)("NUM_ID").ToString
                        xRadG.Properties.Items.Add(xItem)
                        ' The selection is reset after each item, so the group ends on the VALOR
                        ' of its last subfield row.
                        xRadG.SelectedIndex = CInt(Ds.Tables("Table").Rows(f)("VALOR").ToString)
                        ' The height grows by 20 px per option, e.g. 3 options give 60 px.
                        xRadG.Size = New Size(xRadG.Size.Width, xRadG.Properties.Items.Count * 20)
                        xRadG.AutoSizeInLayoutControl = True

                    Case "CHECKGROUP"
                        Dim xCheckListCtr As CheckedListBoxControl = New CheckedListBoxControl
                        ' Check groups follow the same pattern as radio groups: one caption and
                        ' one list per DEF_CAMPO run, with one item per row.
                        If lLastGroupName <> Ds.Tables("Table").Rows(f)("DEF_CAMPO").ToString Then
                            lLastGroupName = Ds.Tables("Table").Rows(f)("DEF_CAMPO").ToString
                            Dim xlbl As LabelControl = New LabelControl()
                            xlbl.Appearance.Font = New Font("Tahoma", 8.25!, FontStyle.Bold)
                            xlbl.Appearance.Options.UseFont = True
                            yPos = BuscarLocY(control, LLastName)
                            xlbl.Location = New Point(xPos, yPos)
                            xlbl.Name = "lbl" + Ds.Tables("Table").Rows(f)("NUM_ID").ToString
                            xlbl.Size = New Size(85, 13)
                            xlbl.Text = Ds.Tables("Table").Rows(f)("DEF_CAMPO").ToString
                            control.Controls.Add(xlbl)
                            LLastName = xlbl.Name

                            xCheckListCtr.CheckOnClick = False
                            xCheckListCtr.SelectionMode = System.Windows.Forms.SelectionMode.MultiSimple
                            xCheckListCtr.AllowGrayed = False
                            yPos = BuscarLocY(control, LLastName)
                            xCheckListCtr.Location = New Point(xPos, yPos)
                            xCheckListCtr.Name = "CheckListCtr" + Ds.Tables("Table").Rows(f)("NUM_ID").ToString
                            control.Controls.Add(xCheckListCtr)
                            LLastName = xCheckListCtr.Name
                        Else
                            For Each ctl As Windows.Forms.Control In control.Controls
                                If ctl.Name = LLastName Then
                                    xCheckListCtr = ctl
                                End If
                            Next
                        End If
                        Dim xCheckItem As New CheckedListBoxItem()
                        ' Only a stored "1" checks the item; the default '0' and any other value
                        ' leave it unchecked.
                        If Ds.Tables("Table").Rows(f)("VALOR").ToString = "1" Then
                            xCheckItem.CheckState = CheckState.Checked
                        Else
                            xCheckItem.CheckState = CheckState.Unchecked
                        End If
                        xCheckItem.Description = Ds.Tables("Table").Rows(f)("DEF_SUBCAMPO").ToString

                        xCheckItem.Tag = "CheckItem" + Ds.Tables("Table").Rows(f)("NUM_ID").ToString
                        xCheckListCtr.Items.Add(xCheckItem)
                        ' The list grows by 18 px per item, e.g. 4 items give 72 px.
                        xCheckListCtr.Size = New Size(xCheckListCtr.Size.Width, xCheckListCtr.Items.Count * 18)
                        xCheckListCtr.AutoSizeInLayoutControl = True
                End Select

            Next
            ' The container only grows, never shrinks, so it fits the bottom of the last control
            ' created.
            yPos = BuscarLocY(control, LLastName)
            If yPos > control.Height Then
                control.Height = yPos
            End If
            control.Width = 672
        Else
            control.Width = 349
        End If


    End Sub

    ''' <summary>
    ''' Builds the dealership's extra fields inside GC_Concesiones.
    ''' </summary>
    Private Sub CargarAdicionalesConcesion_7(ByVal Red As String, ByVal IdUnico As String, ByVal ArmaId As String, ByVal ZonaId As String, ByVal ConcesionId As String)
        InsertarCamposAdiciones(constCONCESION, GC_Concesiones, UserInfo.Red, IdUnico, ArmaId, ZonaId, ConcesionId)

    End Sub

    ''' <summary>
    ''' Returns the y just below the first child with the given name: its top plus its height plus a
    ''' 5 px gap. For example, a label at y 34 with height 13 gives 52. When no child has that name,
    ''' it returns 34.
    ''' </summary>
    Private Function BuscarLocY(ByVal ctrl As Windows.Forms.Control, ByVal ctrlName As String) As Int32
        BuscarLocY = 34
        For Each ctl As Windows.Forms.Control In ctrl.Controls
            If ctl.Name = ctrlName Then
                BuscarLocY = ctl.Location.Y + ctl.Size.Height + 5
                Return BuscarLocY
            End If
        Next
        Return BuscarLocY
    End Function

    ''' <summary>
    ''' Fills the point-of-sale panel from the current selections. Each of the four lists must have
    ''' a selected item, since Items is indexed by SelectedIndex.
    ''' </summary>
    Private Sub CargarPuntoVenta()
        ' Clears the panel first, so values from a previously shown point of sale are not left
        ' behind.
        LimpiarPuntoVenta()
        Dim strRegion As String = (Dev_lstMantAM.Items(Dev_lstMantAM.SelectedIndex)).ToString.Substring(0, InStr((Dev_lstMantAM.Items(Dev_lstMantAM.SelectedIndex)).ToString, " | ") - 1)

        txtMantPVAM.Text = strRegion
        txtMantPVAM.Enabled = False
        Dim strZona As String = (Dev_lstMantZonas.Items(Dev_lstMantZonas.SelectedIndex)).ToString.Substring(0, InStr((Dev_lstMantZonas.Items(Dev_lstMantZonas.SelectedIndex)).ToString, " | ") - 1)
        Dim strConcesion As String = (Dev_lstMantConcesiones.Items(Dev_lstMantConcesiones.SelectedIndex)).ToString.Substring(0, InStr((Dev_lstMantConcesiones.Items(Dev_lstMantConcesiones.SelectedIndex)).ToString, " | ") - 1)
        Dim strPV As String = (Dev_lstMantPV.Items(Dev_lstMantPV.SelectedIndex)).ToString.Substring(0, InStr((Dev_lstMantPV.Items(Dev_lstMantPV.SelectedIndex)).ToString, " | ") - 1)

        ' InStr is 1-based, so adding 2 gives the 0-based start of the name. For "07 | Centro",
        ' InStr is 3, so intpos is 5 and intTamaño is 11 - 5 = 6, giving "Centro".
        Dim intpos = (InStr((Dev_lstMantPV.Items(Dev_lstMantPV.SelectedIndex)).ToString, " | ") + 2)
        Dim intTamaño = ((Dev_lstMantPV.Items(Dev_lstMantPV.SelectedIndex)).ToString.Length - intpos)
        Dim strPVNombre = (Dev_lstMantPV.Items(Dev_lstMantPV.SelectedIndex)).ToString.Substring(intpos, intTamaño)

        GCMantpv.Text = UserInfo.nivelesRed.Nivel4 & ": " & strPV & " - " & strPVNombre
        ' The region, zone and dealership ids are shown but left disabled, so only the
        ' point-of-sale fields can be edited.
        txtMantPVZona.Enabled = True
        txtMantPVZona.Text = strZona
        txtMantPVZona.Enabled = False
        txtMantPVConcesN.Enabled = True
        txtMantPVConcesN.Text = strConcesion
        txtMantPVConcesN.Enabled = False

        txtMantPVN.Text = strPV
        txtMantPVNombre.Text = strPVNombre

        ' Rellenar Combo Provincias
        RellenarComboProvinciasPV()

        ' The ids are the text of the list items, quoted as strings in the filter.
        Dim queryPV = "select * from puntosventa_7 " _
            & "where empresa='" + UserInfo.Red + "' " _
            & "and idunico='" + UserInfo.IdUnico + "' " _
            & "and idzona='" + strZona _
            & "' and idconcesion='" + strConcesion _
            & "' and idpv='" + strPV + "'"
        Dim dsPV As DataSet = New DataSet
        Dim i As Integer

        dsPV = MyReader(queryPV, True, "Pd37Gs5h", "Table", UserInfo.DataBase)

        If dsPV.Tables("Table").Rows.Count > 0 Then
            ' If several rows match, the values of the last row are the ones left on screen.
            For i = 0 To dsPV.Tables("Table").Rows.Count - 1
                cmbMantPVProvincia.EditValue = dsPV.Tables("Table").Rows(i)(constPROVINCIA).ToString.Trim

                ' Province, municipality and postcode are also kept in the form fields provincia,
                ' localidad and cp.
                provincia = dsPV.Tables("Table").Rows(i)(constPROVINCIA).ToString.Trim

                cmbMantPVLocalidad.EditValue = dsPV.Tables("Table").Rows(i)("MUNICIPIO").ToString.Trim
                localidad = dsPV.Tables("Table").Rows(i)("MUNICIPIO").ToString.Trim

                txtMantPVDireccion.EditValue = dsPV.Tables("Table").Rows(i)("DIRECCION").ToString.Trim

                ' PadLeft restores the leading zero of five-digit postcodes, e.g. 8001 becomes
                ' "08001".
                cmbMantPVCP.Text = dsPV.Tables("Table").Rows(i)("CP").ToString.PadLeft(5, "0").Trim
                cp = dsPV.Tables("Table").Rows(i)("CP").ToString.PadLeft(5, "0").Trim

                txtMantPVTel.Text = dsPV.Tables("Table").Rows(i)("TLFNO").ToString.Trim
                txtMantPVFax.Text = dsPV.Tables("Table").Rows(i)("FAX").ToString.Trim
                txtMantPVMail.Text = dsPV.Tables("Table").Rows(i)("EMAIL").ToString.Trim
                txtMantPVContacto.Text = dsPV.Tables("Table").Rows(i)("CONTACTO").ToString.Trim
                txtMantPVCod.Text = dsPV.Tables("Table").Rows(i)("CODPV").ToString.Trim
            Next
        End If
        ' The extra fields are built only after the fixed fields are filled, inside GC_PV.
        CargarAdicionalesPuntosVenta_7(UserInfo.Red, UserInfo.IdUnico, strRegion, strZona, strConcesion, strPV)

    End Sub


    Private Sub CargarAdicionalesPuntosVenta_7(ByVal Red As String, ByVal IdUnico As String, ByVal ArmaId As String, ByVal ZonaId As String, ByVal ConcesionId As String, ByVal PVId As String)
        InsertarCamposAdiciones(constPUNTOVENTA, GC_PV, UserInfo.Red, IdUnico, ArmaId, ZonaId, ConcesionId, PVId)

    End Sub


    ''' <summary>
    ''' Reloads the dealership list for every selected region and zone, and empties the
    ''' point-of-sale list below it.
    ''' </summary>
    Private Sub RellenarConcesiones()
        Dim strRegiones As String = ""
        Dim strZonas As String = ""
        Dim listaProvincias As List(Of String) = New List(Of String)()

        ' GetList turns each list's selected items into a comma-separated id string, e.g. "1,3",
        ' for the IN filters.
        GetList(Dev_lstMantAM, strRegiones, listaProvincias)
        GetList(Dev_lstMantZonas, strZonas, listaProvincias)

        Dev_lstMantConcesiones.Items.Clear()
        Dev_lstMantPV.Items.Clear()

        ' The longest id found sets the zero-padding width of the list entries.
        Dim query = "SELECT max(len(IDCONCESION)) FROM concesion_7 " _
            & "WHERE " _
            & "EMPRESA='" + UserInfo.Red + "' " _
            & "and IDARMA in (" + strRegiones + ") " _
            & "AND IDZONA in (" + strZonas + ") " _
            & "AND IDUNICO='" + UserInfo.IdUnico + "'"
        Dim ds As DataSet = New DataSet
        Dim numposiciones As Integer = 0

        ds = MyReader(query, True, "Pd37Gs5h", "Table", UserInfo.DataBase)

        If ds.Tables("Table").Rows.Count > 0 Then
            For i = 0 To ds.Tables("Table").Rows.Count - 1
                ' MAX over no rows gives NULL, which reads as an empty string. In that case the
                ' width falls back to 2.
                If ds.Tables("Table").Rows(i)(0).ToString <> "" Then
                    numposiciones = ds.Tables("Table").Rows(i)(0).ToString
                Else
                    numposiciones = 2
                End If
            Next
        End If

        ' Builds numposiciones zeros, e.g. "000" for a width of 3.
        Dim strAux As String = ""
        For i = 0 To numposiciones - 1
            strAux += "0"
        Next

        ' RIGHT pads each id to the same width, e.g. RIGHT('000'+'7',3) gives "007". The entries
        ' then line up as "007 | Name", and the click handlers split them on " | ".
        Dim queryRellenarConcesiones = "SELECT RIGHT('" + strAux & "'+cast(IDCONCESION AS varchar)," & numposiciones & "), NOMBRE FROM concesion_7 " _
            & "WHERE IDARMA in (" + strRegiones + ") " _
            & "AND IDZONA in (" + strZonas + ") " _
            & "AND EMPRESA='" + UserInfo.Red + "' " _
            & "AND IDUNICO='" + UserInfo.IdUnico + "' " _
            & "ORDER BY IDCONCESION"
        ds.Tables.Clear()
        ds = MyReader(queryRellenarConcesiones, True, "Pd37Gs5h", "Table", UserInfo.DataBase)

        If ds.Tables("Table").Rows.Count > 0 Then
            For i = 0 To ds.Tables("Table").Rows.Count - 1
                Dev_lstMantConcesiones.Items.Add(ds.Tables("Table").Rows(i)(0) & " | " & ds.Tables("Table").Rows(i)(1))
            Next
        End If
        ' Leaves the first entry unselected after the list is loaded.
        Dev_lstMantConcesiones.SetSelected(0, False)

    End Sub

    ''' <summary>
    ''' Same two-step load as RellenarConcesiones, one level down. It is also filtered by the
    ''' selected dealerships and ordered by dealership.
    ''' </summary>
    Private Sub RellenarPuntosVenta()

        Dim strRegiones As String = ""
        Dim strZonas As String = ""
        Dim strConcesiones As String = ""
        Dim listaProvincias As List(Of String) = New List(Of String)()

        GetList(Dev_lstMantAM, strRegiones, listaProvincias)
        GetList(Dev_lstMantZonas, strZonas, listaProvincias)
        GetList(Dev_lstMantConcesiones, strConcesiones, listaProvincias)

        Dev_lstMantPV.Items.Clear()
        Dim numposiciones As Integer = 0
        Dim ds As DataSet = New DataSet

        ' The padding width comes from the longest IDPV among the selected dealerships.
        Dim query = "SELECT max(len(IDPV)) FROM puntosventa_7 " _
            & "WHERE " _
            & "EMPRESA='" + UserInfo.Red + "' " _
            & "and IDARMA in (" + strRegiones + ") " _
            & "AND IDZONA in (" + strZonas + ") " _
            & "AND IDCONCESION in (" + strConcesiones + ") " _
            & "AND IDUNICO='" + UserInfo.IdUnico + "'"

        ds = MyReader(query, True, "Pd37Gs5h", "Table", UserInfo.DataBase)


        If ds.Tables("Table").Rows.Count > 0 Then
            For i = 0 To ds.Tables("Table").Rows.Count - 1
                If ds.Tables("Table").Rows(i)(0).ToString <> "" Then
                    ' As above, a NULL maximum falls back to a width of 2.
                    numposiciones = ds.Tables("Table").Rows(i)(0).ToString
                Else
                    numposiciones = 2
                End If
            Next
        End If

        Dim strAux As String = ""
        For i = 0 To numposiciones - 1
            strAux += "0"
        Next

        Dim queryRellenarPV = "SELECT RIGHT('" + strAux & "'+cast(IDPV AS varchar)," & numposiciones & "),NOMBRE FROM puntosventa_7 " _
            & "WHERE " _
            & "IDARMA in (" + strRegiones + ") " _
            & "AND  IDZONA in (" + strZonas + ") " _
            & "AND IDCONCESION in (" + strConcesiones + ")  " _
            & "AND EMPRESA='" + UserInfo.Red + "' " _
            & "AND IDUNICO='" + UserInfo.IdUnico + "' " _
            & "ORDER BY IDCONCESION"

        ds.Tables.Clear()
        ds = MyReader(queryRellenarPV, True, "Pd37Gs5h", "Table", UserInfo.DataBase)

        If ds.Tables("Table").Rows.Count > 0 Then
            For i = 0 To ds.Tables("Table").Rows.Count - 1
                Dev_lstMantPV.Items.Add(ds.Tables("Table").Rows(i)(0) & " | " & ds.Tables("Table").Rows(i)(1))
            Next
        End If

        Dev_lstMantPV.SetSelected(0, False)

    End Sub

    ''' <summary>
    ''' Prepares the form for a new region. It clears and disables the hierarchy lists, shows the
    ''' region panel with provinces loaded for an empty region id, and records the insert mode in
    ''' accionGrupo.
    ''' </summary>
    Private Sub regInsertar_ItemClick(sender As Object, e As NavElementEventArgs) Handles regInsertar.ElementClick
        LimpiarRegion()

        GC_Regiones.Text = "Insertar Región..."
        grdMantenimiento.Visible = False

        For k = 0 To Dev_lstMantZonas.Items.Count - 1
            Dev_lstMantZonas.SetSelected(k, False)
        Next
        Dev_lstMantZonas.Enabled = False

        Dev_lstMantConcesiones.Items.Clear()
        GCMantConcesiones.Text = UserInfo.nivelesRed.Nivel3
        Dev_lstMantConcesiones.Enabled = False

        Dev_lstMantPV.Items.Clear()
        GCMantpv.Text = UserInfo.nivelesRed.Nivel4
        Dev_lstMantPV.Enabled = False

        For k = 0 To Dev_lstMantRegiones.Items.Count - 1
            Dev_lstMantRegiones.SetSelected(k, False)
        Next
        Dev_lstMantRegiones.Enabled = False

        Dev_lstMantProvincias.Items.Clear()
        GCMantConcesiones.Text = "Provincias"
        Dev_lstMantProvincias.Enabled = False

        GC_Regiones.Visible = True
        GC_Regiones.Size = New Size(348, 360)
        MostrarGrupo(GC_Regiones, 216, 5)
        ' An empty region id is passed, since the region being inserted has none yet.
        CargarProvinciasRegion("")
        ' accionGrupo tells later code whether GC_Regiones holds a new region or an edit;
        ' regEditar sets the edit value.
        accionGrupo = constAccionInsertar
    End Sub

    Private Sub regEditar_ItemClick(sender As Object, e As NavElementEventArgs) Handles regEditar.ElementClick
        ' Exactly one region must be selected; zero or several are rejected and the tab's controls
        ' are re-enabled.
        If Dev_lstMantRegiones.SelectedItems.Count <> 1 Then
            XtraMessageBox.Show("Debe seleccionar una única region que quiere editar.", "Simmix", MessageBoxButtons.OK)
            HabilitarControles(constTabMANTENIMIENTO, True)
            Return
        Else
            Dim strRegion As String = (Dev_lstMantRegiones.Items(Dev_lstMantRegiones.SelectedIndex)).ToString.Substring(0, InStr((Dev_lstMantRegiones.Items(Dev_lstMantRegiones.SelectedIndex)).ToString, " | ") - 1)
            ' The id string is compared with a number, so "0" and "00" both count as region 0,
            ' which cannot take provinces.
            If strRegion = 0 Then
                XtraMessageBox.Show("No se pueden agregar provincias a la Región " & (Dev_lstMantRegiones.Items(Dev_lstMantRegiones.SelectedIndex)).ToString, "Simmix", MessageBoxButtons.OK)
                HabilitarControles(constTabMANTENIMIENTO, True)
                Return
            End If
        End If

        ' The selected region is loaded into the panel before the lists are locked and its
        ' provinces are shown.
        CargarRegion()
        grdMantenimiento.Visible = False



        Dev_lstMantZonas.Enabled = False
        Dev_lstMantConcesiones.Enabled = False
        Dev_lstMantPV.Enabled = False
        Dev_lstMantRegiones.Enabled = False
        Dev_lstMantProvincias.Enabled = False

        GC_Regiones.Visible = True
        GC_Regiones.Size = New Size(348, 360)
        MostrarGrupo(GC_Regiones, 216, 5)
        ' Provinces are loaded for the selected region's id, cut from its "id | name" entry the
        ' same way as above.
        CargarProvinciasRegion(Dev_lstMantRegiones.Items(Dev_lstMantRegiones.SelectedIndex).ToString.Substring(0, InStr(Dev_lstMantRegiones.Items(Dev_lstMantRegiones.SelectedIndex).ToString, " | ") - 1))
        accionGrupo = constAccionEditar

    End Sub


End Class
End Namespace
