Imports DevExpress.Spreadsheet
Imports DevExpress.XtraEditors
Imports DevExpress.XtraPivotGrid
Imports DevExpress.XtraSplashScreen
Imports PELRAVEL.MapasCore
Imports PELRAVEL_Base
Imports ZENVORIO.WaitForm_SetDescription

Namespace SIMMIX_RED
Partial Public Class frmRed5
    Inherits DevExpress.XtraEditors.XtraForm

    ''' <summary>
    ''' These strings are passed to RellenarGrid as tags naming the depth of selection that produced
    ''' the grid query: area manager, zone, concession, point of sale or region.
    ''' </summary>
    Private Const constAM As String = "AREA MANAGER"
    Private Const constZONA As String = "ZONA"
    Private Const constCONCESION As String = "CONCESION"
    Private Const constPUNTOVENTA As String = "PUNTOVENTA"
    Private Const constREGION As String = "REGION"

    ''' <summary>
    ''' Moves each selected grid row to the target IDARMA_RED, IDZONA_RED, IDCON_RED and IDPV_RED
    ''' keys in RED_7. For each row it first looks for a target row with the same province,
    ''' municipality and postal code. If there is none, the row is re-keyed in place. If there is
    ''' one, the row's split is added to it and the source row is deleted. If the source and target
    ''' keys already match, nothing changes. Each row's statement is sent on its own, so rows
    ''' handled before a failure keep their changes.
    ''' </summary>
    Private Sub ComprobarSeleccionGrid(grid As DevExpress.XtraGrid.Views.Grid.GridView, IDARMA_RED As Integer, IDZONA_RED As Integer, IDCON_RED As Integer, IDPV_RED As Integer)
        Try
            ' The wait form is opened before the loop and closed both after it and in the Catch,
            ' so an error on any row does not leave it on screen.
            SplashScreenManager.ShowForm(Me, GetType(WaitForm1), True, True, False)
            SplashScreenManager.Default.SetWaitFormDescription("Asignando territorio...")
            Dim Consulta As String
            ' Values are taken from the cells' display text, so CInt and CDbl parse the formatted
            ' text. A blank or non-numeric cell throws and jumps to the Catch, which leaves the
            ' remaining selected rows untouched.
            For i = 0 To grid.GetSelectedRows.Length - 1
                ' The column names come from UserInfo.nivelesRed. These are the same aliases
                ' RefrescarGridMantenimiento gives the four level ID columns, so the grid must
                ' hold that query's columns.
                Dim IDARMA = CInt(grid.GetRowCellDisplayText(grid.GetSelectedRows(i), UserInfo.nivelesRed.Nivel1_Id))
                Dim IDZONA = CInt(grid.GetRowCellDisplayText(grid.GetSelectedRows(i), UserInfo.nivelesRed.Nivel2_Id))
                Dim IDCON = CInt(grid.GetRowCellDisplayText(grid.GetSelectedRows(i), UserInfo.nivelesRed.Nivel3_Id))
                Dim IDPV = CInt(grid.GetRowCellDisplayText(grid.GetSelectedRows(i), UserInfo.nivelesRed.Nivel4_Id))
                Dim IDPROV = CInt(grid.GetRowCellDisplayText(grid.GetSelectedRows(i), "IDPROV"))
                Dim MUNICIPIO = grid.GetRowCellDisplayText(grid.GetSelectedRows(i), "MUNICIPIO")
                ' The refresh query shows CP zero-padded, e.g. '08001'; CInt turns that into 8001,
                ' the numeric form compared with CPOST below.
                Dim CP = CInt(grid.GetRowCellDisplayText(grid.GetSelectedRows(i), "CP"))
                ' SPLIT(%) is the alias the refresh query gives red_7.SPLIT. CDbl reads it with
                ' the current culture, so '12,5' parses as 12.5 where the decimal separator is a
                ' comma.
                Dim SPLIT_PORCENTAJE = CDbl(grid.GetRowCellDisplayText(grid.GetSelectedRows(i), "SPLIT(%)"))

                Consulta = ""
                ' The lookup combines the target keys with this row's province, municipality and
                ' postal code. Apostrophes in the municipality are doubled so a name containing
                ' one stays inside the SQL literal.
                Consulta = "SELECT * FROM RED_7 WHERE IDARMA=" & IDARMA_RED & " AND IDZONA=" & IDZONA_RED & " AND IDCONCESION=" & IDCON_RED & " AND IDPV=" & IDPV_RED & " AND IDPROV=" & IDPROV & " AND NMUNI='" & Replace(MUNICIPIO, "'", "''") & "' AND CPOST=" & CP & " AND IDUNICO='" & UserInfo.IdUnico & "' and EMPRESA='" & UserInfo.Red & "'"
                Dim Ds As DataSet = WebDs.MyReader(Consulta, True, "<SERVICE_KEY>", "Table", UserInfo.DataBase)
                ' No target row exists yet, so the source row itself can simply be re-keyed, which
                ' keeps its SPLIT unchanged.
                If Ds.Tables("Table").Rows.Count = 0 Then
                    ' SET takes the target keys, while WHERE matches the row's current keys read
                    ' from the grid.
                    Consulta = "UPDATE RED_7 SET IDARMA=" & IDARMA_RED & ",IDZONA=" & IDZONA_RED & ",IDCONCESION=" & IDCON_RED & ",IDPV=" & IDPV_RED & " WHERE IDARMA=" & IDARMA & " AND IDZONA=" & IDZONA & " AND IDCONCESION=" & IDCON & " AND IDPV=" & IDPV & " AND IDPROV=" & IDPROV & " AND NMUNI='" & Replace(MUNICIPIO, "'", "''") & "' AND CPOST=" & CP & " AND IDUNICO='" & UserInfo.IdUnico & "' and EMPRESA='" & UserInfo.Red & "'"
                ElseIf (IDARMA_RED <> IDARMA Or IDZONA_RED <> IDZONA Or IDCON_RED <> IDCON Or IDPV_RED <> IDPV) Then
                    ' A target row already exists and differs from the source, so the two are
                    ' merged by adding this row's split to its SPLIT. For example, 40 + 12,5 gives
                    ' 52,5, and the comma is swapped for a dot so SQL reads 52.5.
                    Consulta = "UPDATE RED_7 SET SPLIT=" & (Ds.Tables("Table").Rows(0)("SPLIT") + (SPLIT_PORCENTAJE)).ToString.Replace(",", ".") & " WHERE IDARMA=" & IDARMA_RED & " AND IDZONA=" & IDZONA_RED & " AND IDCONCESION=" & IDCON_RED & " AND IDPV=" & IDPV_RED & " AND IDPROV=" & IDPROV & " AND NMUNI='" & Replace(MUNICIPIO, "'", "''") & "' AND CPOST=" & CP & " AND IDUNICO='" & UserInfo.IdUnico & "' and EMPRESA='" & UserInfo.Red & "' "
                    ' The DELETE is appended to the same batch after the UPDATE's trailing space.
                    ' It removes the source row by its old keys once its split has moved to the
                    ' target.
                    Consulta = Consulta & "DELETE FROM red_7 WHERE IDARMA=" & IDARMA & " AND IDZONA=" & IDZONA & " AND IDCONCESION=" & IDCON & " AND IDPV=" & IDPV & " AND IDPROV=" & IDPROV & " AND NMUNI='" & Replace(MUNICIPIO, "'", "''") & "' AND CPOST=" & CP & " AND IDUNICO='" & UserInfo.IdUnico & "' and EMPRESA='" & UserInfo.Red & "'"
                Else
                    ' Source and target keys are equal, so there is nothing to move; the blank
                    ' text is still passed to MyReader below.
                    Consulta = " "
                End If
                ' Sends whichever statement the branch built; unlike the lookup above, the second
                ' argument is False here.
                WebDs.MyReader(Consulta, False, "<SERVICE_KEY>", "Table", UserInfo.DataBase)
            Next
            SplashScreenManager.CloseForm(False)

        Catch ex As Exception
            SplashScreenManager.CloseForm(False)
            XtraMessageBox.Show(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Rebuilds the maintenance grid query from the list selections and hands it to RellenarGrid
    ''' with a tag for the deepest level used. There are two independent blocks, one rooted at an
    ''' area manager and one at a region. If both varMantAM and varMantReg are non-empty, both run
    ''' and RellenarGrid is called twice, with the region query last. No Try surrounds this, so an
    ''' error reaches the caller with the wait cursor still set.
    ''' </summary>
    Private Sub RefrescarGridMantenimiento()
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
        Dim sql As String
        Dim IDCON As String
        sql = ""
        ComprobarSeleccionMantenimiento()
        If varMantAM.Length > 0 Then
            If Dev_lstMantAM.SelectedIndex >= 0 Then
                ' List items read 'ID | name'. InStr is 1-based, so Substring(0, pos - 1) keeps
                ' the text before the separator: '12 | Norte' gives pos 3 and '12'. An item
                ' without ' | ' makes InStr return 0, and Substring then throws.
                Dim IDAREAM = Dev_lstMantAM.Items(Dev_lstMantAM.SelectedIndex).ToString().Substring(0, InStr(Dev_lstMantAM.Items(Dev_lstMantAM.SelectedIndex).ToString(), " | ") - 1)

                ' The level columns are aliased with the names in UserInfo.nivelesRed, which is
                ' how ComprobarSeleccionGrid later finds them.
                sql = " SELECT DISTINCT arma_7.IDARMA as [" & UserInfo.nivelesRed.Nivel1_Id & "],ArMa_7.NOMBRE AS [" & UserInfo.nivelesRed.Nivel1 & "],"
                sql = sql + " zona_7.IDZONA as [" & UserInfo.nivelesRed.Nivel2_Id & "],zona_7.NOMBRE AS [" & UserInfo.nivelesRed.Nivel2 & "],"
                sql = sql + " concesion_7.IDCONCESION as [" & UserInfo.nivelesRed.Nivel3_Id & "],concesion_7.CODCONCESION as [" & UserInfo.nivelesRed.Nivel3_Cod & "],concesion_7.NOMBRE  AS [" & UserInfo.nivelesRed.Nivel3 & "],"
                sql = sql + " puntosventa_7.IDPV as [" & UserInfo.nivelesRed.Nivel4_Id & "],puntosventa_7.CODPV as [" & UserInfo.nivelesRed.Nivel4_Cod & "],puntosventa_7.NOMBRE  AS [" & UserInfo.nivelesRed.Nivel4 & "],"
                ' CP is rebuilt as text by prefixing one zero and keeping the last five
                ' characters. So 8001 becomes '08001', 28001 stays '28001', and 801 only reaches
                ' '0801'.
                sql = sql + " red_7.IDPROV,provincia.PROVINCIA AS PROVINCIA, RIGHT('0'+cast(red_7.CPOST AS varchar),5) AS CP, red_7.NMUNI AS MUNICIPIO "
                sql = sql + " ,red_7.SPLIT as [SPLIT(%)] "
                sql = sql + " FROM (Arma_7 INNER JOIN zona_7 ON arma_7.IDARMA = zona_7.IDARMA AND Arma_7.EMPRESA = zona_7.EMPRESA AND Arma_7.IDUNICO = zona_7.IDUNICO "
                ' Every join also matches EMPRESA and IDUNICO, and the literals pin these to
                ' UserInfo.Red and UserInfo.IdUnico, so only the current company's and user's rows
                ' appear. Province names come from administracionOnline.dbo.usrProvinciasOnline.
                sql = sql + " AND Arma_7.IDUNICO ='" & UserInfo.IdUnico & "' INNER JOIN concesion_7  ON zona_7.IDZONA = concesion_7.IDZONA AND zona_7.EMPRESA = concesion_7.EMPRESA AND zona_7.IDARMA = concesion_7.IDARMA  AND zona_7.IDUNICO = concesion_7.IDUNICO AND zona_7.IDUNICO ='" & UserInfo.IdUnico & "' INNER JOIN red_7 ON  red_7.IDARMA = concesion_7.IDARMA  AND concesion_7.IDCONCESION = red_7.IDCONCESION AND zona_7.IDZONA = red_7.IDZONA AND concesion_7.EMPRESA = red_7.EMPRESA AND concesion_7.EMPRESA='" & UserInfo.Red & "'  AND red_7.IDUNICO = concesion_7.IDUNICO AND concesion_7.IDUNICO = zona_7.IDUNICO AND red_7.IDUNICO ='" & UserInfo.IdUnico & "'  INNER JOIN puntosventa_7 ON puntosventa_7.IDARMA = red_7.IDARMA  AND puntosventa_7.IDPV = red_7.IDPV AND puntosventa_7.IDZONA = red_7.IDZONA AND puntosventa_7.IDCONCESION = red_7.IDCONCESION  AND puntosventa_7.EMPRESA = red_7.EMPRESA AND puntosventa_7.IDUNICO = red_7.IDUNICO AND puntosventa_7.EMPRESA='" & UserInfo.Red & "')  INNER JOIN administracionOnline.dbo.usrProvinciasOnline AS PROVINCIA ON red_7.IDPROV = provincia.IDPROV WHERE  Arma_7.IDARMA='" & IDAREAM & "'  AND Arma_7.IDUNICO ='" & UserInfo.IdUnico & "' "
                ' Only IdUser and PassUser go through EscaparSql; Product and BbDd are inserted as
                ' they are.
                sql = sql & " and IdUser='" & EscaparSql(UserInfo.IdUser) & "' and  PassUser='" & EscaparSql(UserInfo.PassUser) & "' and  Product='" & UserInfo.Product & "' and  BbDd='" & UserInfo.DataBase & "' "
                ' Each deeper filter needs both a non-empty varMant value and a selected item. The
                ' zone filter must be applied before the concession filter can be, and the
                ' concession filter before the point of sale filter.
                If varMantZona.Length > 0 AndAlso Dev_lstMantZonas.SelectedIndex >= 0 Then
                    Dim IDZONA = Dev_lstMantZonas.Items(Dev_lstMantZonas.SelectedIndex).ToString().Substring(0, InStr(Dev_lstMantZonas.Items(Dev_lstMantZonas.SelectedIndex).ToString(), " | ") - 1)
                    sql = sql + " AND zona_7.IDZONA='" & CStr(IDZONA) & "'  AND zona_7.IDUNICO ='" & UserInfo.IdUnico & "' "
                    If varMantConcesion.Length > 0 AndAlso Dev_lstMantConcesiones.SelectedIndex >= 0 Then
                        Dim stropcional As String
                        ' A point of sale selection is only honoured inside the concession branch;
                        ' without a selected concession it is ignored.
                        If varMantPV.Length > 0 AndAlso Dev_lstMantPV.SelectedIndex >= 0 Then
                            IDCON = Dev_lstMantConcesiones.Items(Dev_lstMantConcesiones.SelectedIndex).ToString().Substring(0, InStr(Dev_lstMantConcesiones.Items(Dev_lstMantConcesiones.SelectedIndex).ToString(), " | ") - 1)
                            Dim IDPV = Dev_lstMantPV.Items(Dev_lstMantPV.SelectedIndex).ToString().Substring(0, InStr(Dev_lstMantPV.Items(Dev_lstMantPV.SelectedIndex).ToString(), " | ") - 1)
                            stropcional = " AND concesion_7.IDCONCESION = '" & IDCON & "' AND concesion_7.IDUNICO = '" & UserInfo.IdUnico & "'"
                            stropcional = stropcional + " AND puntosventa_7.IDPV = '" & IDPV & "' AND puntosventa_7.IDUNICO = '" & UserInfo.IdUnico & "' "
                            sql = sql & stropcional
                            ' Only the point of sale branch sorts by puntosventa_7.NOMBRE; the
                            ' other area manager branches go from concession name straight to
                            ' province.
                            sql = sql + " ORDER BY arma_7.NOMBRE,zona_7.NOMBRE,concesion_7.NOMBRE,puntosventa_7.NOMBRE,provincia.PROVINCIA, RIGHT('0'+cast(red_7.CPOST AS varchar),5), red_7.NMUNI"
                            RellenarGrid(constPUNTOVENTA, sql)
                        Else
                            IDCON = Dev_lstMantConcesiones.Items(Dev_lstMantConcesiones.SelectedIndex).ToString().Substring(0, InStr(Dev_lstMantConcesiones.Items(Dev_lstMantConcesiones.SelectedIndex).ToString(), " | ") - 1)
                            stropcional = " AND concesion_7.IDCONCESION = '" & IDCON & "' AND concesion_7.IDUNICO = '" & UserInfo.IdUnico & "'"
                            sql = sql & stropcional
                            sql = sql + " ORDER BY arma_7.NOMBRE,zona_7.NOMBRE, concesion_7.NOMBRE,provincia.PROVINCIA, RIGHT('0'+cast(red_7.CPOST AS varchar),5), red_7.NMUNI"
                            RellenarGrid(constCONCESION, sql)
                        End If
                    Else
                        sql = sql & " ORDER BY arma_7.NOMBRE,zona_7.NOMBRE, concesion_7.NOMBRE,provincia.PROVINCIA, RIGHT('0'+cast(red_7.CPOST AS varchar),5), red_7.NMUNI"
                        RellenarGrid(constZONA, sql)
                    End If
                Else
                    sql = sql & " ORDER BY arma_7.NOMBRE,zona_7.NOMBRE, concesion_7.NOMBRE,provincia.PROVINCIA, RIGHT('0'+cast(red_7.CPOST AS varchar),5), red_7.NMUNI"
                    RellenarGrid(constAM, sql)
                End If
            End If
        End If
        ' In the region block, instead of an area manager filter, idr_idp_7 is joined to map each
        ' red_7 province to a region, and rows are filtered on IDREGION.
        If varMantReg.Length > 0 Then
            If Dev_lstMantRegiones.SelectedIndex >= 0 Then
                Dim IDREG As String = Dev_lstMantRegiones.Items(Dev_lstMantRegiones.SelectedIndex).ToString().Substring(0, InStr(Dev_lstMantRegiones.Items(Dev_lstMantRegiones.SelectedIndex).ToString(), " | ") - 1)

                sql = " SELECT DISTINCT arma_7.IDARMA as [" & UserInfo.nivelesRed.Nivel1_Id & "],ArMa_7.NOMBRE AS [" & UserInfo.nivelesRed.Nivel1 & "],"
                sql = sql + " zona_7.IDZONA as [" & UserInfo.nivelesRed.Nivel2_Id & "],zona_7.NOMBRE AS [" & UserInfo.nivelesRed.Nivel2 & "],"
                sql = sql + " concesion_7.IDCONCESION as [" & UserInfo.nivelesRed.Nivel3_Id & "],concesion_7.CODCONCESION as [" & UserInfo.nivelesRed.Nivel3_Cod & "],concesion_7.NOMBRE  AS [" & UserInfo.nivelesRed.Nivel3 & "],"
                sql = sql + " puntosventa_7.IDPV as [" & UserInfo.nivelesRed.Nivel4_Id & "],puntosventa_7.CODPV as [" & UserInfo.nivelesRed.Nivel4_Cod & "],puntosventa_7.NOMBRE  AS [" & UserInfo.nivelesRed.Nivel4 & "],"
                sql = sql + " red_7.IDPROV,provincia.PROVINCIA AS PROVINCIA, RIGHT('0'+cast(red_7.CPOST AS varchar),5) AS CP, red_7.NMUNI AS MUNICIPIO "
                sql = sql + " ,red_7.SPLIT as [SPLIT(%)] "
                sql = sql + " FROM (Arma_7 INNER JOIN zona_7 ON arma_7.IDARMA = zona_7.IDARMA AND arma_7.EMPRESA = zona_7.EMPRESA AND arma_7.IDUNICO = zona_7.IDUNICO "
                sql = sql + " AND arma_7.IDUNICO ='" & UserInfo.IdUnico & "' INNER JOIN concesion_7  ON zona_7.IDZONA = concesion_7.IDZONA AND zona_7.EMPRESA = concesion_7.EMPRESA AND zona_7.IDARMA = concesion_7.IDARMA AND zona_7.IDUNICO = concesion_7.IDUNICO AND zona_7.IDUNICO ='" & UserInfo.IdUnico & "' INNER JOIN red_7 ON  red_7.IDARMA = concesion_7.IDARMA AND concesion_7.IDCONCESION = red_7.IDCONCESION AND zona_7.IDZONA = red_7.IDZONA AND concesion_7.EMPRESA = red_7.EMPRESA AND concesion_7.EMPRESA='" & UserInfo.Red & "'  AND red_7.IDUNICO = concesion_7.IDUNICO AND concesion_7.IDUNICO = zona_7.IDUNICO AND red_7.IDUNICO ='" & UserInfo.IdUnico & "'  INNER JOIN puntosventa_7 ON puntosventa_7.IDARMA = red_7.IDARMA AND puntosventa_7.IDPV = red_7.IDPV AND puntosventa_7.IDZONA = red_7.IDZONA AND puntosventa_7.IDCONCESION = red_7.IDCONCESION  AND puntosventa_7.EMPRESA = red_7.EMPRESA AND puntosventa_7.IDUNICO = red_7.IDUNICO AND puntosventa_7.EMPRESA='" & UserInfo.Red & "' INNER JOIN idr_idp_7 idr_idp ON idr_idp.EMPRESA='" & UserInfo.Red & "' AND idr_idp.IDUNICO ='" & UserInfo.IdUnico & "' AND idr_idp.idprov=red_7.IDPROV)  INNER JOIN administracionOnline.dbo.usrProvinciasOnline AS PROVINCIA ON red_7.IDPROV = provincia.IDPROV WHERE  idr_idp.IDREGION='" & IDREG & "' "
                sql = sql & " and IdUser='" & EscaparSql(UserInfo.IdUser) & "' and  PassUser='" & EscaparSql(UserInfo.PassUser) & "' and  Product='" & UserInfo.Product & "' and  BbDd='" & UserInfo.DataBase & "'"
                If varMantProvincia.Length > 0 AndAlso Dev_lstMantProvincias.SelectedIndex >= 0 Then
                    Dim IDPROV As String = Dev_lstMantProvincias.Items(Dev_lstMantProvincias.SelectedIndex).ToString().Substring(0, InStr(Dev_lstMantProvincias.Items(Dev_lstMantProvincias.SelectedIndex).ToString(), " | ") - 1)
                    ' IDPROV is appended without quotes, so it is compared as a number and must be
                    ' numeric text.
                    sql = sql + " AND idr_idp.IDPROV = " & IDPROV

                    sql = sql + " ORDER BY arma_7.NOMBRE,zona_7.NOMBRE, concesion_7.NOMBRE,"
                    sql = sql + "puntosventa_7.NOMBRE,"
                    sql = sql + "provincia.PROVINCIA, RIGHT('0'+cast(red_7.CPOST AS varchar),5), red_7.NMUNI"
                    ' A province selection is passed to RellenarGrid with the concession tag, not
                    ' a tag of its own.
                    RellenarGrid(constCONCESION, sql)
                Else
                    sql = sql + " ORDER BY arma_7.NOMBRE,zona_7.NOMBRE, concesion_7.NOMBRE,"
                    sql = sql + "puntosventa_7.NOMBRE,"
                    sql = sql + "provincia.PROVINCIA, RIGHT('0'+cast(red_7.CPOST AS varchar),5), red_7.NMUNI"
                    RellenarGrid(constREGION, sql)
                End If
            End If
        End If
        ' Cell merging follows mostrarMezclados after whichever query was loaded.
        gvMantenimiento.OptionsView.AllowCellMerge = mostrarMezclados
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
    End Sub
End Class
End Namespace
