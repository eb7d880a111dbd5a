Imports DevExpress.XtraBars
Imports DevExpress.XtraEditors
Imports System.Data
Imports System.Text
Imports DevExpress.Spreadsheet
Imports DevExpress.Utils
Imports PELRAVEL_Base


Partial Public Class frmRed_Usuario
    Inherits DevExpress.XtraEditors.XtraForm


    ''' <summary>
    ''' Refills the point-of-sale list for the area manager, zone and dealership selected in their
    ''' three lists, so each of those lists needs a selection, since SelectedIndex -1 makes
    ''' Items(-1) throw. The ids are zero-padded to a common width, so items read like "007 | name"
    ''' and can be split on " | " like the other lists.
    ''' </summary>
    Private Sub RellenarPuntosVenta()
        Dim str As String
        Dim strAM As String
        Dim strZona As String
        Dim strNZona As String
        Dim strConcesion As String
        Dim strNConcesion As String

        ' Takes the id part of the "id | name" item, up to the separator. It later goes through
        ' CLng into both queries, so a non-numeric id throws InvalidCastException there.
        strAM = Dev_lstMantAM.Items(Dev_lstMantAM.SelectedIndex).ToString.Substring(0, InStr(Dev_lstMantAM.Items(Dev_lstMantAM.SelectedIndex).ToString, " | ") - 1)
        str = Dev_lstMantAM.Items(Dev_lstMantAM.SelectedIndex).ToString.Substring(InStr(Dev_lstMantAM.Items(Dev_lstMantAM.SelectedIndex).ToString, " | ") + 2, Dev_lstMantAM.Items(Dev_lstMantAM.SelectedIndex).ToString.Length - InStr(Dev_lstMantAM.Items(Dev_lstMantAM.SelectedIndex).ToString, " | ") - 2)


        strZona = Dev_lstMantZonas.Items(Dev_lstMantZonas.SelectedIndex).ToString.Substring(0, InStr(Dev_lstMantZonas.Items(Dev_lstMantZonas.SelectedIndex).ToString, " | ") - 1)
        str = Dev_lstMantZonas.Items(Dev_lstMantZonas.SelectedIndex).ToString.Substring(InStr(Dev_lstMantZonas.Items(Dev_lstMantZonas.SelectedIndex).ToString, " | ") + 2, Dev_lstMantZonas.Items(Dev_lstMantZonas.SelectedIndex).ToString.Length - InStr(Dev_lstMantZonas.Items(Dev_lstMantZonas.SelectedIndex).ToString, " | ") - 2)

        ' The dealership id filters both queries, and its name, taken on the next line, becomes
        ' the point-of-sale group caption at the end.
        strConcesion = Dev_lstMantConcesiones.Items(Dev_lstMantConcesiones.SelectedIndex).ToString.Substring(0, InStr(Dev_lstMantConcesiones.Items(Dev_lstMantConcesiones.SelectedIndex).ToString, " | ") - 1)
        strNConcesion = Dev_lstMantConcesiones.Items(Dev_lstMantConcesiones.SelectedIndex).ToString.Substring(InStr(Dev_lstMantConcesiones.Items(Dev_lstMantConcesiones.SelectedIndex).ToString, " | ") + 2, Dev_lstMantConcesiones.Items(Dev_lstMantConcesiones.SelectedIndex).ToString.Length - InStr(Dev_lstMantConcesiones.Items(Dev_lstMantConcesiones.SelectedIndex).ToString, " | ") - 2)


        Dev_lstMantPV.Items.Clear()
        Dim len_pv As Integer = 0
        ' Finds the widest IDPV among this dealership's points of sale to size the zero padding.
        ' An aggregate without GROUP BY returns one row, which is NULL when nothing matches, and
        ' DBNull.ToString gives "", so the width then falls back to 2.
        str = "SELECT max(len(IDPV)) FROM puntosventa_redes_7 WHERE EMPRESA='" & TextoSql(UserInfo.Red) & "' AND IDZONA='" & TextoSql(strZona) & "' AND IDCONCESION='" & TextoSql(strConcesion) _
            & "' and IDARMA=" & CLng(strAM) & " and puntosventa_redes_7.id_red='" & TextoSql(UserInfo.idRed) & "'"
        Dim dts As DataSet = New DataSet
        dts = WebDs.MyReader(str, True, "<WEBDS_KEY>", "Table", UserInfo.DataBase)
        If dts.Tables("Table").Rows.Count > 0 Then
            For i As Integer = 0 To dts.Tables("Table").Rows.Count - 1
                If dts.Tables("Table").Rows(i).Item(0).ToString <> "" Then
                    len_pv = CInt(dts.Tables("Table").Rows(i).Item(0).ToString)
                Else
                    len_pv = 2
                End If
            Next
        End If
        ' Builds a string of len_pv zeros, so a width of 3 gives "000".
        Dim str_pv As String = ""
        For i As Integer = 0 To len_pv - 1
            str_pv = str_pv & "0"
        Next
        ' Left-pads each id to len_pv characters in SQL. With width 3 and IDPV 7, '000'+'7' is
        ' '0007' and RIGHT(...,3) keeps '007'. The widest id is never cut, because the width is
        ' its own length.
        str = "SELECT RIGHT('" & str_pv & "'+cast(IDPV AS varchar)," & len_pv & "),NOMBRE FROM puntosventa_redes_7 WHERE  IDARMA=" & CLng(strAM) & " AND IDZONA='" & TextoSql(strZona) _
            & "' AND IDCONCESION='" & TextoSql(strConcesion) & "'  and puntosventa_redes_7.id_red='" & TextoSql(UserInfo.idRed) _
            & "' AND EMPRESA='" & TextoSql(UserInfo.Red) _
            & "' ORDER BY IDCONCESION"
        dts.Tables.Clear()
        dts = WebDs.MyReader(str, True, "<WEBDS_KEY>", "Table", UserInfo.DataBase)
        If dts.Tables("Table").Rows.Count > 0 Then
            For i As Integer = 0 To dts.Tables("Table").Rows.Count - 1
                ' Each item is stored as "id | name", the format that RefrescarGridMantenimiento
                ' splits with InStr and Substring.
                Dev_lstMantPV.Items.Add((dts.Tables("Table").Rows(i).Item(0)) & " | " & dts.Tables("Table").Rows(i).Item(1))
            Next
        End If
        ' Leaves the first item unselected, so after a refill no point of sale is chosen and
        ' RefrescarGridMantenimiento stops at the dealership level.
        Dev_lstMantPV.SetSelected(0, False)

        ' Concatenating "" turns a Nothing name into an empty caption.
        GCMantpv.Text = strNConcesion & ""

    End Sub

    ''' <summary>
    ''' On right-click in the maintenance grid, shows a hint listing the points of sale that share
    ''' the selected row's province, municipality and postcode and have a positive split. It does
    ''' nothing unless UserInfo.PuntosVenta is True.
    ''' </summary>
    Private Sub grdMantenimiento_MouseUp(sender As Object, e As MouseEventArgs) Handles grdMantenimiento.MouseUp

        If e.Button <> Windows.Forms.MouseButtons.Right Or UserInfo.PuntosVenta = False Then Exit Sub

        ' Hiding the hint first means one from an earlier click disappears even when this query
        ' finds no rows and no new hint is shown.
        toolTipController.HideHint()

        Dim toolTipController1 As ToolTipController = toolTipController

        Dim sbTooltip As StringBuilder = New StringBuilder()

        ' All conversions and the query run inside this Try. An empty GetSelectedRows() gives
        ' IndexOutOfRangeException and a non-numeric cell gives InvalidCastException, and both end
        ' in the error message box instead of leaving the handler.
        Try

            Dim nZona As Integer = gvMantenimiento.GetRowCellDisplayText(gvMantenimiento.GetSelectedRows()(0), UserInfo.nivelesRed.Nivel2_Id)
            Dim nConcesion As Integer = gvMantenimiento.GetRowCellDisplayText(gvMantenimiento.GetSelectedRows()(0), UserInfo.nivelesRed.Nivel3_Id)
            Dim nPV As Integer = gvMantenimiento.GetRowCellDisplayText(gvMantenimiento.GetSelectedRows()(0), UserInfo.nivelesRed.Nivel4_Id)

            Dim dts As DataSet

            ' CLng followed by CStr reduces the province id to a bare number, so "07" becomes "7"
            ' before it goes into the query without quotes.
            Dim idProv As String = CStr(CLng(gvMantenimiento.GetRowCellDisplayText(gvMantenimiento.GetSelectedRows()(0), "IDPROV")))
            Dim strProv As String = gvMantenimiento.GetRowCellDisplayText(gvMantenimiento.GetSelectedRows()(0), constPROVINCIA)
            ' Quotes are doubled because the municipality is placed between single quotes in the
            ' query.
            Dim strMuni As String = Replace(gvMantenimiento.GetRowCellDisplayText(gvMantenimiento.GetSelectedRows()(0), "MUNICIPIO"), "'", "''")
            ' The grid's CP column is zero-padded text. CInt turns "08001" into 8001, which is
            ' compared with CPOST without quotes.
            Dim strCP As Integer = CInt(gvMantenimiento.GetRowCellDisplayText(gvMantenimiento.GetSelectedRows()(0), "CP"))

            ' The level names are aliased with the user's level names, so the loop can read them
            ' back with Item(UserInfo.nivelesRed.Nivel2) and the like. SPLIT>0 leaves out rows
            ' with a zero share.
            Dim str As String = "SELECT r.*,a.NOMBRE as [" & UserInfo.nivelesRed.Nivel1 &
            "],z.NOMBRE as [" & UserInfo.nivelesRed.Nivel2 &
            "],c.NOMBRE as [" & UserInfo.nivelesRed.Nivel3 &
            "],p.NOMBRE as [" & UserInfo.nivelesRed.Nivel4 &
            "] FROM red_redes_7 r,arma_redes_7 a,zona_redes_7 z,concesion_redes_7 c,puntosventa_redes_7 p " &
            "WHERE r.ID_RED='" & TextoSql(UserInfo.idRed) & "' AND r.ID_RED=a.ID_RED AND r.IDARMA=a.IDARMA " &
            "AND r.ID_RED=z.ID_RED AND r.IDZONA=z.IDZONA AND r.IDARMA=z.IDARMA AND r.ID_RED=c.ID_RED " &
            "AND r.IDZONA=c.IDZONA AND r.IDCONCESION=c.IDCONCESION  AND r.IDARMA=c.IDARMA " &
            "AND r.ID_RED=p.ID_RED AND r.IDZONA=p.IDZONA AND r.IDCONCESION=p.IDCONCESION AND r.IDPV=p.IDPV  AND r.IDARMA=p.IDARMA " &
            "AND r.IDPROV=" & idProv & " AND r.NMUNI='" & strMuni & "' AND r.CPOST=" & strCP &
            "  AND R.SPLIT>0"

            ' The title is province, municipality and postcode separated by tabs. The postcode is
            ' the integer, so 08001 shows as 8001.
            Dim titulo1 As String = strProv & vbTab & gvMantenimiento.GetRowCellDisplayText(gvMantenimiento.GetSelectedRows()(0), "MUNICIPIO") & vbTab & strCP

            dts = WebDs.MyReader(str, True, "<WEBDS_KEY>", "Inf", UserInfo.DataBase)

            ' With no rows the handler ends without a hint and without a message.
            If dts.Tables("Inf").Rows.Count > 0 Then

                For i As Integer = 0 To dts.Tables("Inf").Rows.Count - 1

                    sbTooltip.AppendLine("")
                    Dim data As DataTable = dts.Tables("Inf")
                    ' Adds one line per row with zone, dealership, point of sale and split plus a
                    ' percent sign, such as Norte, C1, PV3 and 50% separated by tabs, each line
                    ' preceded by a blank one.
                    sbTooltip.AppendLine(dts.Tables("Inf").Rows(i).Item(UserInfo.nivelesRed.Nivel2) & vbTab & dts.Tables("Inf").Rows(i).Item(UserInfo.nivelesRed.Nivel3) & vbTab & dts.Tables("Inf").Rows(i).Item(UserInfo.nivelesRed.Nivel4) & vbTab & dts.Tables("Inf").Rows(i).Item("SPLIT") & "%")

                Next

                sbTooltip.AppendLine("")

                toolTipController1.ShowHint(sbTooltip.ToString, titulo1)
            End If

        Catch ex As Exception
            XtraMessageBox.Show("Error accediendo a información." & ex.Message, "Simmix", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try


    End Sub


    ''' <summary>
    ''' Builds the same hint as the maintenance grid handler, from the selected row of the
    ''' assignment grid instead.
    ''' </summary>
    Private Sub grdAsignacion_MouseUp(sender As Object, e As MouseEventArgs) Handles grdAsignacion.MouseUp

        If e.Button <> Windows.Forms.MouseButtons.Right Or UserInfo.PuntosVenta = False Then Exit Sub

        toolTipController.HideHint()

        Dim toolTipController1 As ToolTipController = toolTipController

        Dim sbTooltip As StringBuilder = New StringBuilder()

        Try

            Dim nZona As Integer = gvAsignacion.GetRowCellDisplayText(gvAsignacion.GetSelectedRows()(0), UserInfo.nivelesRed.Nivel2_Id)
            Dim nConcesion As Integer = gvAsignacion.GetRowCellDisplayText(gvAsignacion.GetSelectedRows()(0), UserInfo.nivelesRed.Nivel3_Id)
            Dim nPV As Integer = gvAsignacion.GetRowCellDisplayText(gvAsignacion.GetSelectedRows()(0), UserInfo.nivelesRed.Nivel4_Id)

            Dim dts As DataSet

            Dim idProv As String = CStr(CLng(gvAsignacion.GetRowCellDisplayText(gvAsignacion.GetSelectedRows()(0), "IDPROV")))
            Dim strProv As String = gvAsignacion.GetRowCellDisplayText(gvAsignacion.GetSelectedRows()(0), constPROVINCIA)
            Dim strMuni As String = Replace(gvAsignacion.GetRowCellDisplayText(gvAsignacion.GetSelectedRows()(0), "MUNICIPIO"), "'", "''")
            Dim strCP As Integer = CInt(gvAsignacion.GetRowCellDisplayText(gvAsignacion.GetSelectedRows()(0), "CP"))

            Dim str As String = "SELECT r.*,a.NOMBRE as [" & UserInfo.nivelesRed.Nivel1 &
            "],z.NOMBRE as [" & UserInfo.nivelesRed.Nivel2 &
            "],c.NOMBRE as [" & UserInfo.nivelesRed.Nivel3 &
            "],p.NOMBRE as [" & UserInfo.nivelesRed.Nivel4 &
            "] FROM red_redes_7 r,arma_redes_7 a,zona_redes_7 z,concesion_redes_7 c,puntosventa_redes_7 p " &
            "WHERE r.ID_RED='" & TextoSql(UserInfo.idRed) & "' AND r.ID_RED=a.ID_RED AND r.IDARMA=a.IDARMA " &
            "AND r.ID_RED=z.ID_RED AND r.IDZONA=z.IDZONA AND r.IDARMA=z.IDARMA AND r.ID_RED=c.ID_RED " &
            "AND r.IDZONA=c.IDZONA AND r.IDCONCESION=c.IDCONCESION  AND r.IDARMA=c.IDARMA " &
            "AND r.ID_RED=p.ID_RED AND r.IDZONA=p.IDZONA AND r.IDCONCESION=p.IDCONCESION AND r.IDPV=p.IDPV  AND r.IDARMA=p.IDARMA " &
            "AND r.IDPROV=" & idProv & " AND r.NMUNI='" & strMuni & "' AND r.CPOST=" & strCP &
            "  AND R.SPLIT>0"

            Dim titulo1 As String = strProv & vbTab & gvAsignacion.GetRowCellDisplayText(gvAsignacion.GetSelectedRows()(0), "MUNICIPIO") & vbTab & strCP

            dts = WebDs.MyReader(str, True, "<WEBDS_KEY>", "Inf", UserInfo.DataBase)

            If dts.Tables("Inf").Rows.Count > 0 Then

                For i As Integer = 0 To dts.Tables("Inf").Rows.Count - 1

                    sbTooltip.AppendLine("")
                    Dim data As DataTable = dts.Tables("Inf")
                    sbTooltip.AppendLine(dts.Tables("Inf").Rows(i).Item(UserInfo.nivelesRed.Nivel2) & vbTab & dts.Tables("Inf").Rows(i).Item(UserInfo.nivelesRed.Nivel3) & vbTab & dts.Tables("Inf").Rows(i).Item(UserInfo.nivelesRed.Nivel4) & vbTab & dts.Tables("Inf").Rows(i).Item("SPLIT") & "%")


                Next

                sbTooltip.AppendLine("")

                toolTipController1.ShowHint(sbTooltip.ToString, titulo1)
            End If

        Catch ex As Exception
            XtraMessageBox.Show("Error accediendo a información." & ex.Message, "Simmix", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try


    End Sub

    ''' <summary>
    ''' Clicking an area manager calls RellenarZonas, loads the maintenance grid with every network
    ''' row under that area manager, sets the zone group caption to its name and then calls
    ''' RellenarRegiones. It exits when the list has no selection.
    ''' </summary>
    Private Sub Dev_lstMantAM_MouseUp(sender As Object, e As MouseEventArgs) Handles Dev_lstMantAM.MouseUp
        If Dev_lstMantAM.SelectedIndex < 0 Then Exit Sub
        Dim alto As Long
        alto = Me.Height
        Dim strAM As String
        Dim str As String

        strAM = Dev_lstMantAM.Items(Dev_lstMantAM.SelectedIndex).ToString.Substring(0, InStr(Dev_lstMantAM.Items(Dev_lstMantAM.SelectedIndex).ToString, " | ") - 1)
        ' This is the name part of the item, used both as the grid caption and as the zone group's
        ' title.
        str = Dev_lstMantAM.Items(Dev_lstMantAM.SelectedIndex).ToString.Substring(InStr(Dev_lstMantAM.Items(Dev_lstMantAM.SelectedIndex).ToString, " | ") + 2, Dev_lstMantAM.Items(Dev_lstMantAM.SelectedIndex).ToString.Length - InStr(Dev_lstMantAM.Items(Dev_lstMantAM.SelectedIndex).ToString, " | ") - 2)

        RellenarZonas()
        Dim strSQL As String
        ' Builds a query of the same shape as the area-manager level of
        ' RefrescarGridMantenimiento. It returns one row per network entry with its four levels,
        ' province, padded postcode, municipality and split.
        strSQL = " SELECT DISTINCT ArMa.IDARMA as [" & UserInfo.nivelesRed.Nivel1_Id & "],ArMa.NOMBRE AS [" & UserInfo.nivelesRed.Nivel1 & "],"
        strSQL = strSQL & " zona.IDZONA as [" & UserInfo.nivelesRed.Nivel2_Id & "],zona.NOMBRE AS [" & UserInfo.nivelesRed.Nivel2 & "],"
        strSQL = strSQL & " concesion.IDCONCESION as [" & UserInfo.nivelesRed.Nivel3_Id & "],concesion.CODCONCESION as [" & UserInfo.nivelesRed.Nivel3_Cod & "],concesion.NOMBRE  AS [" & UserInfo.nivelesRed.Nivel3 & "],"
        strSQL = strSQL & " PUNTOSVENTA.IDPV as [" & UserInfo.nivelesRed.Nivel4_Id & "],PUNTOSVENTA.CODPV as [" & UserInfo.nivelesRed.Nivel4_Cod & "],PUNTOSVENTA.NOMBRE  AS [" & UserInfo.nivelesRed.Nivel4 & "],red.IDPROV,provincia.PROVINCIA AS PROVINCIA,RIGHT('0'+CAST(red.CPOST AS VARCHAR),5) AS CP,red.NMUNI AS MUNICIPIO,RED.SPLIT AS [SPLIT(%)] "
        strSQL = strSQL & " FROM Arma_redes_7 Arma ,zona_redes_7 zona ,concesion_redes_7 concesion,puntosventa_redes_7 puntosventa,red_redes_7 red,"
        strSQL = strSQL & " (select * from administracionOnline.dbo.usrProvinciasOnline AS PROVINCIA where IdUser='" & TextoSql(UserInfo.IdUser) & "' and PassUser='" & TextoSql(UserInfo.PassUser) & "' and Product='" & TextoSql(UserInfo.Product) & "' and BbDd='" & TextoSql(UserInfo.DataBase) & "') provincia"

        strSQL = strSQL & " WHERE arma.ID_RED = zona.ID_RED AND arma.EMPRESA = zona.EMPRESA AND arma.IDARMA = zona.IDARMA "
        strSQL = strSQL & " AND zona.ID_RED = concesion.ID_RED AND concesion.EMPRESA = zona.EMPRESA AND zona.IDARMA = concesion.IDARMA AND zona.IDZONA = concesion.IDZONA "
        strSQL = strSQL & " AND concesion.ID_RED = red.ID_RED AND concesion.EMPRESA = red.EMPRESA AND concesion.IDARMA = red.IDARMA AND zona.IDZONA = red.IDZONA AND concesion.IDCONCESION = red.IDCONCESION "
        strSQL = strSQL & " AND PUNTOSVENTA.EMPRESA = RED.EMPRESA AND PUNTOSVENTA.ID_RED = RED.ID_RED AND PUNTOSVENTA.IDARMA = RED.IDARMA AND PUNTOSVENTA.IDZONA = RED.IDZONA AND PUNTOSVENTA.IDCONCESION = RED.IDCONCESION AND PUNTOSVENTA.IDPV = RED.IDPV "
        strSQL = strSQL & " AND red.IDPROV = provincia.IDPROV "
        strSQL = strSQL & " AND arma.ID_RED ='" & TextoSql(UserInfo.idRed) & "' AND arma.EMPRESA ='" & TextoSql(UserInfo.Red) & "'"
        ' CLng rejects a non-numeric id with InvalidCastException, and its result goes into the
        ' query as a bare number.
        strSQL = strSQL & " AND ArMa.IDARMA=" & CLng(strAM) & " "
        strSQL = strSQL & " ORDER BY arma.NOMBRE,zona.NOMBRE,concesion.NOMBRE,puntosventa.NOMBRE,provincia.PROVINCIA,RIGHT('0'+CAST(red.CPOST AS VARCHAR),5),red.NMUNI"

        ' Passes the area-manager level constant and the name to RellenarGrid, as
        ' RefrescarGridMantenimiento does for this level.
        RellenarGrid(constAM, strSQL, str, "")
        GCMantZonas.Text = str

        RellenarRegiones()

    End Sub

    Private Sub BarManager1_ItemDoubleClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles BarManager1.ItemDoubleClick

    End Sub


    Private Sub Dev_lstMantAM_SelectedIndexChanged(sender As Object, e As EventArgs) Handles Dev_lstMantAM.SelectedIndexChanged

    End Sub

End Class
