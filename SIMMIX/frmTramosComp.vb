Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.Repository
Imports DevExpress.XtraGrid
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.Data
Imports PELRAVEL_Base


''' <summary>
''' Lets a user define numeric ranges (tramos) for one measure at a time, such as CC, price or
''' emissions, and manage named profiles that bundle those ranges with grouping and favourite-brand
''' settings. Every range is stored in administracionOnline.dbo.usrTramosOnline, keyed by the
''' UserInfo identity, product, database and the current tipoTramo, so adding, deleting and
''' reloading all depend on Btn1_Click having set tipoTramo and maxTramo first. AgregarTramo inserts
''' a row whose ID comes from GenerarIdTramo and whose CASE fragment comes from GenerarSelectTramo,
''' and FillSqlTramos later joins those fragments into one CASE expression. ComprobarTramos blocks
''' switching measure or closing while the visible ranges do not cover 0 to maxTramo without gaps.
''' Profiles are copied between the working tables and their *Grupos counterparts by
''' GuardarGruposTramos and CargarGruposTramos, and UserInfo.grTramos holds the active profile name.
''' </summary>
Public Class frmTramosComp
    ''' <summary>
    ''' Range type code for the measure being edited, set by Btn1_Click from the caption of the
    ''' pressed button. It filters every usrTramosOnline query here and selects the widths and
    ''' column names in GenerarIdTramo and GenerarSelectTramo. FillSqlTramos takes its own parameter
    ''' of the same name instead of reading this field.
    ''' </summary>
    Public tipoTramo As String
    ''' <summary>
    ''' Highest value a range may reach for the current type, kept as text ("9999", "999999" or
    ''' "999") and converted to a number where ComprobarTramos and AgregarTramo compare against it.
    ''' </summary>
    Public maxTramo As String
    ''' <summary>
    ''' Check editor for the Check column, created on the first RellenarGrid call and reused
    ''' afterwards, so repeated reloads do not add another repository item to grdTramos.
    ''' </summary>
    Private ri As RepositoryItemCheckEdit

    ''' <summary>
    ''' The captions assigned here decide behaviour, because Btn1_Click dispatches on sender.Text.
    ''' For a product starting with "2wm" the same button therefore does something else: Btn2 opens
    ''' the brand form and Btn6 edits emissions. Only the first three characters are compared,
    ''' case-sensitively, and UserInfo.Product must have at least three characters or Substring
    ''' throws.
    ''' </summary>
    Private Sub frmTramosComp_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        If UserInfo.Product.Substring(0, 3) = "2wm" Then
            Btn0.Text = "Mercado"
            Btn1.Text = "SegmentoCC"
            Btn2.Text = "Marca"
            Btn3.Text = "Canales"
            Btn11.Visible = False
            btn12.Text = "SubSegmentos"
            btn17.Text = "Segmentos"
            Btn4.Text = "CC."
            Btn5.Text = "CV."
            Btn6.Text = "Emisiones"
            Btn7.Text = "Peso"
            Btn8.Text = "Precio"
            Btn9.Visible = False
            btn16.text = "Modelos"

            btn13.Visible = False
            btn14.Visible = False
            btn15.Visible = False
            ' btn16 stays visible in this layout while the other optional buttons are hidden, so
            ' Modelos is offered for both product layouts.
            btn16.Visible = True
            btn18.visible = False
            btn19.visible = False
            btn20.visible = False
            btn21.visible = False
            btn22.visible = False
            btn23.visible = False
            btn24.visible = False
            Btn10.Text = "Marcas favoritas"
        Else
            Btn0.Text = "Mercado"
            Btn1.Text = "Marca"
            Btn2.Text = "Bodytype"
            Btn3.Text = "Canales"
            ' Btn11 is set visible in this branch because the other branch hides it.
            Btn11.Visible = True : Btn11.Text = "Subcanales"
            btn12.Text = "SubSegmentos"
            btn17.Text = "Segmentos"

            btn13.Text = "Cambio"
            btn14.Text = "Fuel"
            btn15.Text = "Tracción"
            btn16.Text = "Modelos"
            Btn4.Text = "CC."
            Btn5.Text = "CV."
            Btn6.Text = "Peso"
            Btn7.Text = "Precio"
            Btn8.Text = "Promoción"
            Btn9.Text = "Emisiones"
            btn24.Text = "Emisiones WLTP"
            btn18.Text = "Batalla"
            btn19.Text = "PMA"
            btn20.Text = "Altura"
            btn21.Text = "Anchura"
            btn22.Text = "Longitud"
            btn23.Text = "Auton.Elect."
            Btn10.Text = "Marcas favoritas"
        End If

        ' The range panel stays hidden until a range type is chosen, and Btn1_Click and
        ' BtnSalir_Click run ComprobarTramos only while it is visible, so nothing is validated
        ' before the first selection.
        grpTramos.Visible = False
        Me.Text = "Tramos --> " & UserInfo.grTramos
        lblGrupoElegido.ForeColor = Color.Blue
        lblGrupoElegido.Text = UserInfo.grTramos.ToString
    End Sub

    ''' <summary>
    ''' One handler serves all 25 buttons and picks the action from the button caption, not from the
    ''' control. Grouping captions open a modal dialog and return. Range captions set tipoTramo,
    ''' size the input boxes and reload the grid. If a caption in Load is renamed without changing
    ''' the matching Case, that button falls through with tipoTramo unchanged.
    ''' </summary>
    Private Sub Btn1_Click(ByVal sender As Object, ByVal e As EventArgs) Handles _
    Btn10.Click, Btn9.Click, Btn8.Click, Btn7.Click, Btn6.Click, Btn5.Click, Btn4.Click, Btn3.Click, Btn2.Click, Btn1.Click, _
    Btn11.Click, btn12.Click, btn13.Click, btn14.Click, btn15.Click, btn16.Click, btn17.Click, Btn18.Click, Btn19.Click, Btn20.Click, Btn21.Click, Btn22.Click, Btn23.Click, Btn24.Click, Btn0.Click

        Dim msjError As String = ""
        ' The user cannot move to another type or open a dialog until the visible ranges run from
        ' 0 to maxTramo without gaps.
        If grpTramos.Visible = True Then
            ComprobarTramos(msjError)
            If msjError <> "" Then
                MsgBox(msjError, MsgBoxStyle.Information, "Simmix")
                Exit Sub
            End If
        End If

        ' sender is an Object, so .Text is resolved at run time. A caption with no matching Case
        ' does nothing here, and the code below reuses the previous tipoTramo.
        Select Case sender.Text
            Case "Mercado"
                frmAgrupados.StartPosition = FormStartPosition.CenterScreen
                frmAgrupados.tipoAgrupado = "MERCADOS"
                frmAgrupados.ShowDialog()
                Exit Sub
            Case "SegmentoCC"
                tipoTramo = "SEGCC"
            Case "Marca"
                frmAgrupadosMarcas.StartPosition = FormStartPosition.CenterScreen
                frmAgrupadosMarcas.tipoAgrupado = "MARCAS"
                frmAgrupadosMarcas.ShowDialog()
                ' Disposing the brand dialog after it closes means the next access to the default
                ' instance frmAgrupadosMarcas builds a fresh form.
                frmAgrupadosMarcas.Dispose()

                Exit Sub
            Case "Bodytype"
                frmAgrupados.StartPosition = FormStartPosition.CenterScreen
                frmAgrupados.tipoAgrupado = "BODYTYPE"
                frmAgrupados.ShowDialog()
                Exit Sub
            Case "Cambio"
                frmAgrupados.StartPosition = FormStartPosition.CenterScreen
                frmAgrupados.tipoAgrupado = "CAMBIO"
                frmAgrupados.ShowDialog()
                Exit Sub
            Case "Fuel"
                frmAgrupados.StartPosition = FormStartPosition.CenterScreen
                frmAgrupados.tipoAgrupado = "FUEL"
                frmAgrupados.ShowDialog()
                Exit Sub
            Case "Tracción"
                frmAgrupados.StartPosition = FormStartPosition.CenterScreen
                frmAgrupados.tipoAgrupado = "TRACCION"
                frmAgrupados.ShowDialog()
                Exit Sub
            Case "Modelos"
                frmAgrupados.StartPosition = FormStartPosition.CenterScreen
                frmAgrupados.tipoAgrupado = "MODELO"
                frmAgrupados.ShowDialog()
                Exit Sub
            Case "CC."
                tipoTramo = "CC"
            Case "CV."
                tipoTramo = "CV"
            Case "Peso"
                tipoTramo = "PESO"
            Case "Precio"
                tipoTramo = "PRECIO"
            ' Both captions map to the same type, so either label on the button edits the
            ' PROMOCIÓN ranges.
            Case "Promoción", "Pr. Desc."
                tipoTramo = "PROMOCIÓN"
            Case "Canales"
                frmAgrupados.StartPosition = FormStartPosition.CenterScreen
                frmAgrupados.tipoAgrupado = "CANALES"
                frmAgrupados.ShowDialog()
                Exit Sub
            Case "Subcanales"
                frmAgrupados.StartPosition = FormStartPosition.CenterScreen
                frmAgrupados.tipoAgrupado = "SUBCANALES"
                frmAgrupados.ShowDialog()
                Exit Sub
            Case "SubSegmentos"
                frmAgrupados.StartPosition = FormStartPosition.CenterScreen
                frmAgrupados.tipoAgrupado = "SUBSEGMENTOS"
                frmAgrupados.ShowDialog()
                Exit Sub
            Case "Segmentos"
                frmAgrupados.StartPosition = FormStartPosition.CenterScreen
                frmAgrupados.tipoAgrupado = "SEGMENTOS"
                frmAgrupados.ShowDialog()
                Exit Sub
            Case "Emisiones"
                tipoTramo = "EMISIONES"
            Case "Emisiones WLTP"
                tipoTramo = "EMISIONESWLTP"
            Case "Batalla"
                tipoTramo = "BATALLA"
            Case "PMA"
                tipoTramo = "PMA"
            Case "Altura"
                tipoTramo = "ALTURA"
            Case "Anchura"
                tipoTramo = "ANCHURA"
            Case "Longitud"
                tipoTramo = "LONGITUD"
            Case "Auton.Elect."
                tipoTramo = "AUTONOMIA ELECTRICOS"
            Case "Marcas favoritas"
                frmMarcasFavoritas.ShowDialog()
                Exit Sub
        End Select
        ' Add and delete are hidden first and shown again only for the types listed below. For a
        ' type missing from this Select, the user cannot add or delete ranges.
        BtAgregar.Visibility = DevExpress.XtraBars.BarItemVisibility.Never
        BtBorrar.Visibility = DevExpress.XtraBars.BarItemVisibility.Never

        ' Each group sets maxTramo together with the matching MaxLength, so the user cannot type
        ' more digits than the upper bound has: four for 9999, six for 999999. "EDAD USADO" has a
        ' case here although Btn1_Click never assigns it.
        Select Case tipoTramo
            Case "CC", "CV", "EMISIONES", "EMISIONESWLTP", "SEGCC", "BATALLA", "ALTURA", "ANCHURA", "AUTONOMIA ELECTRICOS"
                maxTramo = "9999"
                txtDesde.Properties.MaxLength = 4
                txtHasta.Properties.MaxLength = 4
                BtAgregar.Visibility = DevExpress.XtraBars.BarItemVisibility.Always
                BtBorrar.Visibility = DevExpress.XtraBars.BarItemVisibility.Always
            Case "PRECIO", "PROMOCIÓN", "PESO", "PMA", "LONGITUD"
                maxTramo = "999999"
                txtDesde.Properties.MaxLength = 6
                txtHasta.Properties.MaxLength = 6
                BtAgregar.Visibility = DevExpress.XtraBars.BarItemVisibility.Always
                BtBorrar.Visibility = DevExpress.XtraBars.BarItemVisibility.Always
            Case "EDAD USADO"
                maxTramo = "999"
                txtDesde.Properties.MaxLength = 3
                txtHasta.Properties.MaxLength = 3
                BtAgregar.Visibility = DevExpress.XtraBars.BarItemVisibility.Always
                BtBorrar.Visibility = DevExpress.XtraBars.BarItemVisibility.Always
        End Select
        ' The panel caption is the button caption, and RellenarGrid loads the saved ranges for the
        ' new tipoTramo.
        grpTramos.Visible = True
        grpTramos.Text = sender.Text
        RellenarGrid()
    End Sub

    ''' <summary>
    ''' The Check column is not editable (AllowEdit is False in RellenarGrid), so a click anywhere
    ''' in the row toggles the flag here instead. The flag only marks rows for BtnBorrar_Click and
    ''' is never saved.
    ''' </summary>
    Private Sub gvTramos_RowCellClick(ByVal sender As Object, ByVal e As DevExpress.XtraGrid.Views.Grid.RowCellClickEventArgs) Handles gvTramos.RowCellClick
        If DirectCast(gvTramos.GetRow(e.RowHandle), DataRowView).Row("Check") = True Then
            gvTramos.SetFocusedRowCellValue("Check", False)
        Else
            gvTramos.SetFocusedRowCellValue("Check", True)
        End If
    End Sub

    Private Sub BtnAgregar_Click_1(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtAgregar.ItemClick
        AgregarTramo()
    End Sub

    ''' <summary>
    ''' Deletes every checked row, one per pass. Each pass finds the first checked row, removes its
    ''' database record and its grid row, then restarts the scan because DeleteRow shifts the
    ''' handles of the rows after it. The loop ends when a full scan finds no checked row, so with
    ''' none checked nothing is deleted.
    ''' </summary>
    Private Sub BtnBorrar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtBorrar.ItemClick
        Dim todosSinMarcar = False
        With gvTramos
            While todosSinMarcar = False
                todosSinMarcar = True
                For s As Integer = 0 To gvTramos.RowCount - 1
                    If DirectCast(.GetRow(s), DataRowView).Row("Check") = True Then
                        todosSinMarcar = False
                        Exit For
                    End If
                Next
                If todosSinMarcar = True Then Exit While
                For s As Integer = 0 To gvTramos.RowCount - 1
                    If DirectCast(.GetRow(s), DataRowView).Row("Check") = True Then
                        ' The record is found by the ID that AgregarTramo stored, rebuilt from the
                        ' row's Desde and Hasta with the current tipoTramo. GenerarIdTramo must
                        ' therefore keep producing the same text for the same pair; for CC, 100 to
                        ' 999 gives "{0100 - 0999}" in both calls.
                        WebDs.MyReader("DELETE FROM administracionOnline.dbo.usrTramosOnline where iduser='" & SqlTexto(UserInfo.IdUser) & "' " & _
                                       " and passuser='" & SqlTexto(UserInfo.PassUser) & "' and tipo='" & SqlTexto(tipoTramo) & "' and product='" & SqlTexto(UserInfo.Product) & "' and bbdd='" & SqlTexto(UserInfo.DataBase) & "' AND ID='" & _
                                       GenerarIdTramo(.GetRowCellValue(s, "Desde"), .GetRowCellValue(s, "Hasta")) & "'", False, "YOUR_SERVICE_KEY", "Table", UserInfo.DataBase)
                        ' Removing the grid row also removes it from the bound DataTable, so the
                        ' next scan sees one row fewer.
                        .DeleteRow(s)
                        Exit For
                    End If
                Next
            End While
        End With
    End Sub

    ''' <summary>
    ''' Closing is allowed only when no range type is open or the open ranges pass ComprobarTramos.
    ''' Otherwise the error is shown and the form stays open.
    ''' </summary>
    Private Sub BtnSalir_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtSalir.ItemClick
        If grpTramos.Visible = True Then
            Dim msjError As String = ""
            ComprobarTramos(msjError)
            If msjError = "" Then
                txtDesde.Text = "" : txtHasta.Text = ""
                Me.Dispose() : Me.Close()
            Else
                MsgBox(msjError, MsgBoxStyle.Information, "Simmix")
            End If
        Else
            Me.Dispose()
            Me.Close()
        End If
    End Sub

    ''' <summary>
    ''' Loads the saved ranges of the current tipoTramo ordered by Desde then Hasta, copies them
    ''' into a new table with an extra Check column that starts unchecked, and binds it to the grid.
    ''' ComprobarTramos relies on this order when it compares each row with the one before it.
    ''' </summary>
    Private Sub RellenarGrid()
        Try
            Dim sql As String = "Select Desde,Hasta from administracionOnline.dbo.usrTramosOnline where iduser='" & SqlTexto(UserInfo.IdUser) & "' " & _
                    " and passuser='" & SqlTexto(UserInfo.PassUser) & "' " & _
                    " and product='" & SqlTexto(UserInfo.Product) & "' and bbdd='" & SqlTexto(UserInfo.DataBase) & "' and tipo='" & SqlTexto(tipoTramo) & "' order by desde,hasta"

            Dim ds As New DataSet
            ds = WebDs.MyReader(sql, True, "YOUR_SERVICE_KEY", "Table", UserInfo.DataBase)

            ' If the reader returns no tables, the grid keeps its previous contents.
            If ds.Tables.Count > 0 Then
                Dim colCheck As String = "Check"
                Dim colDesde As String = "Desde"
                Dim colHasta As String = "Hasta"

                ' Desde and Hasta are copied as text. ComprobarTramos and BtnBorrar_Click convert
                ' them back to numbers implicitly when they read them.
                Dim dt As New DataTable
                dt.Columns.Add(colCheck, GetType(Boolean))
                dt.Columns.Add(colDesde, GetType(String))
                dt.Columns.Add(colHasta, GetType(String))

                'Traspaso de valores desde la bbdd a la tabla temporal
                For Each row As DataRow In ds.Tables("Table").Rows
                    dt.Rows.Add(False, row(colDesde).ToString, row(colHasta).ToString)
                Next

                ' PopulateColumns creates the grid columns from the new table, so the column
                ' settings below can refer to Check, Desde and Hasta by name.
                gvTramos.PopulateColumns(dt)

                If ri Is Nothing Then
                    ri = New RepositoryItemCheckEdit
                    grdTramos.RepositoryItems.Add(ri)
                End If
                With gvTramos.Columns(colCheck)
                    .Caption = colCheck
                    .ColumnEdit = ri
                    .Width = 50
                    .OptionsColumn.AllowSize = False
                    .AppearanceHeader.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
                    .ShowButtonMode = DevExpress.XtraGrid.Views.Base.ShowButtonModeEnum.ShowOnlyInEditor
                    .OptionsColumn.AllowEdit = False
                End With
                grdTramos.DataSource = dt
                With gvTramos
                    .Columns(colDesde).OptionsColumn.AllowEdit = False
                    .Columns(colDesde).Width = 60 + 22 'CHECK TIENE UN ANCHO DE 50
                    .Columns(colDesde).Caption = colDesde
                    .Columns(colDesde).AppearanceHeader.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
                    .Columns(colDesde).AppearanceCell.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
                    .Columns(colHasta).OptionsColumn.AllowEdit = False
                    .Columns(colHasta).Width = 60 + 22 'CHECK TIENE UN ANCHO DE 50
                    .Columns(colHasta).Caption = colHasta
                    .Columns(colHasta).AppearanceHeader.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
                    .Columns(colHasta).AppearanceCell.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
                End With
            End If
        Catch ex As SqlClient.SqlException
            ' Only SqlException is caught. Any other exception from the reader or the grid setup
            ' leaves this method.
            XtraMessageBox.Show("Error rellenando tramos: " & ex.Message)
        End Try
    End Sub


    ''' <summary>
    ''' Pushes the active cell editor's pending value into the grid's data.
    ''' </summary>
    Private Sub ActualizaRegistroGrid()
        gvTramos.PostEditor()
    End Sub

    ''' <summary>
    ''' Joins the saved CASE fragments for one type into a single SQL assignment. The stored sel
    ''' texts are concatenated, prefixed with the result column name and "= CASE", then closed with
    ''' an ELSE branch and END. The parameter, not the tipoTramo field, selects the rows, so any
    ''' type can be requested regardless of what the form is showing.
    ''' </summary>
    Public Function FillSqlTramos(ByVal tipoTramo As String) As String
        Dim sql As String = ""
        Try
            Dim sqlQuery As String = "Select sel from administracionOnline.dbo.usrTramosOnline where iduser='" & SqlTexto(UserInfo.IdUser) & "' " & _
                                " and passuser='" & SqlTexto(UserInfo.PassUser) & "' " & _
                                " and product='" & SqlTexto(UserInfo.Product) & "' and bbdd='" & SqlTexto(UserInfo.DataBase) & "' and tipo='" & SqlTexto(tipoTramo) & "'"

            Dim ds As New DataSet
            ds = WebDs.MyReader(sqlQuery, True, "YOUR_SERVICE_KEY", "Table", UserInfo.DataBase)

            ' No rows means no ranges for this type, and the function returns an empty string
            ' instead of a CASE with only the ELSE branch.
            If ds.Tables("Table").Rows.Count = 0 Then Return ""

            ' Each sel value already has the form ' WHEN col>=a and col<=b THEN "id" ' written by
            ' GenerarSelectTramo, so a space-separated join gives a run of WHEN branches.
            For r As Integer = 0 To ds.Tables("Table").Rows.Count - 1
                sql = sql & ds.Tables("Table").Rows(r)(0).ToString & " "
            Next r

            Dim nomColumna As String = ""
            ' This is the name the CASE result is assigned to, unlike the names in
            ' GenerarSelectTramo, which are the columns tested inside each WHEN.
            Select Case tipoTramo
                Case "EDAD USADO"
                    nomColumna = "trUsadoAg"
                Case "EDAD VN"
                    nomColumna = "trVNAg"

                Case "EMISIONES"
                    nomColumna = "trEmisionesAg"
                Case "EMISIONESWLTP"
                    nomColumna = "trEmisionesWLTPAg"

                Case "CC"
                    nomColumna = "trCCAg"
                Case "CV"
                    nomColumna = "trCVAg"

                Case "PRECIO"
                    nomColumna = "trPrecioAg"
                Case "PESO"
                    nomColumna = "trPesoAg"

                Case "BATALLA"
                    nomColumna = "trBatallaAg"
                Case "PMA"
                    nomColumna = "trPMAAg"

                Case "PROMOCIÓN"
                    nomColumna = "trPrecioDescAg"

                Case "SEGCC"
                    nomColumna = "trSegCCAg"

                Case "AUTONOMIA ELECTRICOS"
                    nomColumna = "trAutonElectrAg"

            End Select

            ' Example for CC with one saved range from 100 to 999: sql becomes 'trCCAg= CASE  WHEN
            ' cc>=100 and cc<=999 THEN "{0100 - 0999}"  ', and the next line changes the quotes
            ' and adds the ELSE branch.
            sql = nomColumna & "= CASE " & sql
            ' The double quotes written by GenerarSelectTramo become single quotes, which turns
            ' each id into a SQL string literal. Values outside every range fall to the ELSE
            ' label, a Chr(158) character followed by " RESTO".
            sql = Replace(sql, Chr(34), "'") & "ELSE  '" + Chr(158) + " RESTO' END"


        Catch ex As SqlClient.SqlException
            XtraMessageBox.Show("Error construyendo sql tramos: " & ex.Message)
        End Try
        ' When a SqlException is caught, whatever text was built so far is returned.
        Return sql
    End Function
    ''' <summary>
    ''' Builds the range ID "{ini - fin}" by formatting each bound with digit grouping and
    ''' left-padding it with zeros to the width of its type, three by default. For CC, 100 and 999
    ''' become "0100" and "0999", giving "{0100 - 0999}". Bounds of 1000 or more get a group
    ''' separator from the current culture and are not padded once they are longer than the width.
    ''' The same text is stored as ID and used by the duplicate check and BtnBorrar_Click, so
    ''' changing this format stops existing rows from matching.
    ''' </summary>
    Private Function GenerarIdTramo(ByVal aIni As Integer, ByVal aFin As Integer) As String
        Dim tam As Integer = 3
        Select Case tipoTramo
            Case "EDAD USADO"
                tam = 3
            Case "CC", "CV", "EMISIONES", "EMISIONESWLTP", "SEGCC", "BATALLA", "ALTURA", "ANCHURA", "LONGITUD"

                tam = 4
            Case "PRECIO", "PROMOCIÓN", "PESO", "PMA", "AUTONOMIA ELECTRICOS"

                tam = 6
        End Select
        Dim sIni, sFin As String
        sIni = aIni.ToString
        ' The text is converted back to a Double so Format applies the numeric pattern. "##,###"
        ' shows no decimals and groups thousands, so 1500 becomes "1,500" or "1.500" depending on
        ' the culture.
        sIni = Format(CDbl(sIni), "##,###")
        sIni = sIni.PadLeft(tam, "0")

        sFin = aFin.ToString
        sFin = Format(CDbl(sFin), "##,###")
        sFin = sFin.PadLeft(tam, "0")
        Return "{" & sIni & " - " & sFin & "}"
    End Function

    ''' <summary>
    ''' Returns one WHEN branch that tests the source column for the current type against inclusive
    ''' bounds and yields the range ID in double quotes. For CV from 91 to 120 it gives ' WHEN
    ''' cv&gt;=91 and cv&lt;=120 THEN "{0091 - 0120}" '. AgregarTramo stores this text as sel, and
    ''' FillSqlTramos later swaps the double quotes for single ones.
    ''' </summary>
    Private Function GenerarSelectTramo(ByVal aIni As Int64, ByVal aFin As Int64) As String
        Dim texto As String = ""
        Select Case tipoTramo
            Case "CC", "SEGCC"
                texto = "cc"
            Case "CV"
                texto = "cv"
            Case "PRECIO"
                texto = "precio"
            Case "PROMOCIÓN"
                texto = "promocion"
            Case "EMISIONES"
                texto = "emisiones"
            Case "EMISIONESWLTP"
                texto = "emisiones_WLTP"
            Case "PESO"
                texto = "peso"
            Case "BATALLA"
                texto = "batalla"
            Case "PMA"
                texto = "pma"
            Case "ALTURA"
                texto = "altura"
            Case "ANCHURA"
                texto = "anchura"
            Case "LONGITUD"
                texto = "longitud"
            Case "EDAD USADO"
                texto = "edad_usado"
            Case "AUTONOMIA ELECTRICOS"
                texto = "KMRange"

        End Select
        Dim id As String = GenerarIdTramo(aIni, aFin)
        ' Both bounds are inclusive, so adjacent ranges must meet at n and n+1 as ComprobarTramos
        ' requires; otherwise a value between them would match no branch.
        Return " WHEN " & texto & ">=" & aIni & " and " & texto & "<=" & aFin & " THEN " & ControlChars.Quote & id & ControlChars.Quote & " "
    End Function

    ''' <summary>
    ''' Validates the grid as a whole and reports the first problem through msjError, which is left
    ''' unchanged when the ranges are valid, so callers pass "" and test for it. Rows are read in
    ''' grid order, which RellenarGrid sets by Desde. With maxTramo 9999, 0–999 plus 1000–9999
    ''' passes, while 0–999 plus 1001–9999 fails the continuity check at the second row.
    ''' </summary>
    Private Sub ComprobarTramos(ByRef msjError As String)
        'COMPROBAR QUE EL PRIMER TRAMO EMPIECE EN CERO
        'COMPROBAR QUE EL ÚLTIMO TRAMO LLEGUE AL INFINITO
        'PARA CADA FILA COMPROBAR QUE LA DESDE SEA IGUAL A LA ANTERIOR HASTA+1

        Dim SegTramos(2) As Integer
        ' An empty grid fails, and the message suggests the single range from 0 to maxTramo.
        If gvTramos.RowCount = 0 Then msjError = "Debe añadir por lo menos el rango {0-" & maxTramo & "}" : Exit Sub
        If gvTramos.RowCount = 1 Then
            ' The cell values come back as text and are converted to Integer on assignment.
            SegTramos(0) = gvTramos.GetRowCellValue(0, "Desde").ToString
            SegTramos(1) = gvTramos.GetRowCellValue(0, "Hasta").ToString
            If SegTramos(0) <> 0 Then msjError = "Los rangos deben empezar por 0" : Exit Sub
            If SegTramos(1) <> CInt(maxTramo) Then msjError = "Los rangos deben terminar en " & maxTramo : Exit Sub
        Else
            SegTramos(0) = gvTramos.GetRowCellValue(0, "Desde")
            SegTramos(1) = gvTramos.GetRowCellValue(gvTramos.RowCount - 1, "Hasta")
            If SegTramos(0) <> 0 Then msjError = "Los rangos deben empezar por 0" : Exit Sub
            If SegTramos(1) <> CInt(maxTramo) Then msjError = "Los rangos deben terminar en " & maxTramo : Exit Sub

            ' From the second row on, each Desde must be exactly one more than the previous Hasta,
            ' so both gaps and overlaps are rejected.
            For t As Integer = 1 To gvTramos.RowCount - 1
                SegTramos(0) = gvTramos.GetRowCellValue(t - 1, "Hasta")
                SegTramos(1) = gvTramos.GetRowCellValue(t, "Desde")
                If SegTramos(1) <> SegTramos(0) + 1 Then msjError = "Compruebe la continuidad de los rangos" : Exit Sub
            Next
        End If
    End Sub

    ''' <summary>
    ''' Validates the two text boxes, rejects a range already stored for this type by ID, inserts
    ''' the new row with its ID and CASE fragment, then clears the inputs and reloads the grid. The
    ''' checks run in order and stop at the first failure with a message. Overlap with other ranges
    ''' is not tested here; ComprobarTramos reports it when the user leaves the type.
    ''' </summary>
    Private Sub AgregarTramo()
        'SE DEBE INSERTAR EL TRAMO
        If txtDesde.Text = "" Or txtHasta.Text = "" Then
            MsgBox("El valor inicial o final del tramo no esta definido", MsgBoxStyle.Information, "Simmix") : Exit Sub
        End If
        If Not IsNumeric(txtDesde.Text) Then
            MsgBox("El valor introducido en el 'campo desde' " & ControlChars.NewLine & "no puede ser convertido a número", MsgBoxStyle.Information, "Simmix") : Exit Sub
        End If
        If Not IsNumeric(txtHasta.Text) Then
            MsgBox("El valor introducido en el 'campo hasta' " & ControlChars.NewLine & "no puede ser convertido a número", MsgBoxStyle.Information, "Simmix") : Exit Sub
        End If
        ' Equal bounds pass, which gives a range of a single value.
        If CLng(txtHasta.Text) < CLng(txtDesde.Text) Then
            MsgBox("El valor inicial debe ser menor que el valor final", MsgBoxStyle.Information, "Simmix") : Exit Sub
        End If
        Select Case tipoTramo
            Case "CC", "CV", "EMISIONES", "EMISIONESWLTP", "SEGCC", "PESO", "EDAD USADO", "PRECIO", "PROMOCIÓN", "BATALLA", "PMA", "ALTURA", "ANCHURA", "LONGITUD", "AUTONOMIA ELECTRICOS"
                If CLng(txtDesde.Text) < 0 Then
                    MsgBox("El valor inicial debe ser igual o mayor que 0", MsgBoxStyle.Information, "Simmix") : Exit Sub
                End If
                ' maxTramo is text, so this comparison converts it to a number implicitly.
                If CLng(txtHasta.Text) > maxTramo Then
                    MsgBox("El valor final debe ser menor o igual a " & maxTramo, MsgBoxStyle.Information, "Simmix") : Exit Sub
                End If
        End Select

        Try
            'COMPROBAR QUE NO SE CARGA EL MISMO TRAMO
            Dim sql As String = "SELECT * FROM administracionOnline.dbo.usrTramosOnline where iduser='" & SqlTexto(UserInfo.IdUser) & "' " & _
                                " and passuser='" & SqlTexto(UserInfo.PassUser) & "' and product='" & SqlTexto(UserInfo.Product) & "' and bbdd='" & SqlTexto(UserInfo.DataBase) & "' and tipo='" & SqlTexto(tipoTramo) & "' AND ID='" & SqlTexto(GenerarIdTramo(CInt(txtDesde.Text), CInt(txtHasta.Text))) & "'"
            Dim ds As New DataSet
            ds = WebDs.MyReader(sql, True, "YOUR_SERVICE_KEY", "Table", UserInfo.DataBase)
            ' The duplicate test matches on the formatted ID only; since the bounds go through
            ' CInt first, "0100" and "100" give the same ID. The INSERT that follows lists values
            ' in the column order IdUser, PassUser, Product, BbDd, Tipo, Id, Sel, Desde, Hasta,
            ' items, the same order CargarGruposTramos copies, and leaves items empty.
            If ds.Tables("Table").Rows.Count > 0 Then
                MsgBox("El tramo ya existe", MsgBoxStyle.Information, "Simmix") : Exit Sub
            Else

                'GRABAMOS EL TRAMO QUE INTRODUCIMOS
                WebDs.MyReader("INSERT INTO administracionOnline.dbo.usrTramosOnline VALUES ('" & SqlTexto(UserInfo.IdUser) & "','" & SqlTexto(UserInfo.PassUser) & "','" & SqlTexto(UserInfo.Product) & "','" & SqlTexto(UserInfo.DataBase) & "','" & SqlTexto(tipoTramo) & "','" & SqlTexto(GenerarIdTramo(CInt(txtDesde.Text), CInt(txtHasta.Text))) & "', '" & SqlTexto(GenerarSelectTramo(CLng(txtDesde.Text), CLng(txtHasta.Text))) & "', " & _
                               CLng(txtDesde.Text) & ", " & CLng(txtHasta.Text) & ",'')", False, "YOUR_SERVICE_KEY", "Table", UserInfo.DataBase)

                ' Clearing and refocusing lets the next range be typed straight away, and
                ' RellenarGrid shows the new row in its sorted place.
                txtDesde.Text = ""
                txtHasta.Text = ""
                txtDesde.Focus()
                RellenarGrid()
            End If

        Catch ex As Exception
            ' Unlike RellenarGrid, every exception type is caught here, including failed
            ' conversions of the typed bounds.
            XtraMessageBox.Show("Error grabando tramos: " & vbNewLine & ex.Message, "Simmix", MessageBoxButtons.OK)
        End Try
    End Sub

    ''' <summary>
    ''' Pressing Enter in the upper-bound box adds the range, the same as the Add button.
    ''' </summary>
    Private Sub txtHasta_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtHasta.KeyUp
        If e.KeyCode = Keys.Enter Then AgregarTramo()
    End Sub

    ''' <summary>
    ''' Lists the saved profile names for this user, product and database in a popup at the cursor.
    ''' Each entry gets Name "Grupos" and carries the profile name in Tag and Caption, which lets
    ''' BarManager1_ItemClick tell these items apart from the form's other bar items.
    ''' </summary>
    Private Sub BarButtonItem1_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles BarButtonItem1.ItemClick

        Dim p As New DevExpress.XtraBars.PopupMenu
        p.Manager = Me.BarManager1
        p.MenuAppearance.MenuCaption.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        p.ShowCaption = False

        Dim sql As String = "Select distinct NOMBREGRUPOCOMBINACION from administracionOnline.dbo.usrTramosOnlineGrupos  where iduser='" & SqlTexto(UserInfo.IdUser) & "' " & _
                                " and passuser='" & SqlTexto(UserInfo.PassUser) & "'" & _
                                " and product='" & SqlTexto(UserInfo.Product) & "' and bbdd='" & SqlTexto(UserInfo.DataBase) & "' order by 1 "

        Dim ds As New DataSet
        ds = WebDs.MyReader(sql, True, "YOUR_SERVICE_KEY", "Table", UserInfo.DataBase)

        If ds.Tables("Table").Rows.Count > 0 Then
            p.ItemLinks.Clear()
            For k As Integer = 0 To ds.Tables("Table").Rows.Count - 1
                Dim bGrupo As New DevExpress.XtraBars.BarButtonItem
                bGrupo.Tag = ds.Tables("Table").Rows(k)("NOMBREGRUPOCOMBINACION")
                bGrupo.Caption = ds.Tables("Table").Rows(k)("NOMBREGRUPOCOMBINACION")
                bGrupo.Name = "Grupos"
                p.AddItem(bGrupo)
            Next
            p.ShowPopup(Cursor.Position)
        Else
            ' With no saved profile names, a message is shown instead of an empty menu.
            XtraMessageBox.Show("No hay perfiles de tramos y agrupados disponibles", "Simmix", MessageBoxButtons.OK, MessageBoxIcon.Information)
        End If
    End Sub


    ''' <summary>
    ''' Handles clicks on every bar item of the manager. It returns early for items without a link
    ''' or Tag and for sub-menus, and acts only on items named "Grupos" built in
    ''' BarButtonItem1_ItemClick.
    ''' </summary>
    Private Sub BarManager1_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles BarManager1.ItemClick
        If e.Link Is Nothing Then
            Exit Sub
        End If
        If e.Link.Item.Tag Is Nothing Then
            Exit Sub
        End If
        If e.Link.Item.ToString = "DevExpress.XtraBars.BarSubItem" Then
            Exit Sub
        End If
        Select Case e.Link.Item.Name
            Case "Grupos"
                ' Selecting a profile makes it current and replaces the working ranges, favourites
                ' and brand groups with its saved copy. The range panel is hidden so the next type
                ' choice reloads from the new data.
                UserInfo.grTramos = e.Link.Item.Caption
                Me.Text = "Tramos --> " & UserInfo.grTramos
                lblGrupoElegido.ForeColor = Color.Blue
                lblGrupoElegido.Text = UserInfo.grTramos.ToString

                CargarGruposTramos()
                grpTramos.Visible = False
        End Select
    End Sub

    ''' <summary>
    ''' Doubles each single quote so the value can sit inside a '...' literal in the concatenated
    ''' SQL; for example, a'b becomes a''b.
    ''' </summary>
    Private Function SqlTexto(ByVal valor As String) As String
        Return Replace(valor, "'", "''")
    End Function

    ''' <summary>
    ''' Runs one batch that empties the user's three working tables, copies the rows of profile
    ''' UserInfo.grTramos from the matching *Grupos tables, and records that profile as the one in
    ''' use. The deletes come before the inserts, so the copy replaces the working set instead of
    ''' adding to it. If no profile rows match, the working tables end up empty.
    ''' </summary>
    Private Sub CargarGruposTramos()
        'BORRAMOS LOS TRAMOS Y LOS AGRUPADOS USADOS
        Dim sqlborrar As String = "DELETE FROM administracionOnline.dbo.usrTramosOnline  where iduser='" & SqlTexto(UserInfo.IdUser) & "' " & _
                                " and passuser='" & SqlTexto(UserInfo.PassUser) & "'" & _
                                " and product='" & SqlTexto(UserInfo.Product) & "' and bbdd='" & SqlTexto(UserInfo.DataBase) & "' "
        sqlborrar = sqlborrar & "DELETE FROM administracionOnline.dbo.usrMarcasfavoritasOnline  where iduser='" & SqlTexto(UserInfo.IdUser) & "' " & _
                                " and passuser='" & SqlTexto(UserInfo.PassUser) & "'" & _
                                " and product='" & SqlTexto(UserInfo.Product) & "' and bbdd='" & SqlTexto(UserInfo.DataBase) & "' "
        sqlborrar = sqlborrar & "DELETE FROM administracionOnline.dbo.usrGruposmarcasOnline  where iduser='" & SqlTexto(UserInfo.IdUser) & "' " & _
                                " and passuser='" & SqlTexto(UserInfo.PassUser) & "'" & _
                                " and product='" & SqlTexto(UserInfo.Product) & "' and bbdd='" & SqlTexto(UserInfo.DataBase) & "' "

        Dim sqlGrp As String = sqlborrar
        ' The INSERT names no target columns, so this select list must follow the column order of
        ' usrTramosOnline. NOMBREGRUPOCOMBINACION is used as a filter but not copied.
        sqlGrp = sqlGrp & "INSERT INTO administracionOnline.dbo.usrTramosOnline " & _
        "select [IdUser], [PassUser], [Product], [BbDd], [Tipo], [Id], [Sel], [Desde], [Hasta], [items] " & _
        "FROM administracionOnline.dbo.usrTramosOnlineGrupos  where iduser='" & SqlTexto(UserInfo.IdUser) & "' " & _
        " and passuser='" & SqlTexto(UserInfo.PassUser) & "'" & _
        " and product='" & SqlTexto(UserInfo.Product) & "' and bbdd='" & SqlTexto(UserInfo.DataBase) & "' " & _
        " AND NOMBREGRUPOCOMBINACION='" & SqlTexto(UserInfo.grTramos) & "' "


        sqlGrp = sqlGrp & "INSERT INTO administracionOnline.dbo.usrMarcasfavoritasOnline " & _
        "select [IdUser], [PassUser], [Product], [BbDd], [marcas]  " & _
        "FROM administracionOnline.dbo.usrMarcasfavoritasOnlineGrupos  where iduser='" & SqlTexto(UserInfo.IdUser) & "' " & _
        " and passuser='" & SqlTexto(UserInfo.PassUser) & "'" & _
        " and product='" & SqlTexto(UserInfo.Product) & "' and bbdd='" & SqlTexto(UserInfo.DataBase) & "' " & _
        " AND NOMBREGRUPOCOMBINACION='" & SqlTexto(UserInfo.grTramos) & "' "

        sqlGrp = sqlGrp & "INSERT INTO administracionOnline.dbo.usrGruposmarcasOnline " & _
        "select [IdUser], [PassUser], [Product], [BbDd], [NombreGrupo], [NombreSubGrupo], [Sel], [items] " & _
        "FROM administracionOnline.dbo.usrGruposmarcasOnlineGrupos  where iduser='" & SqlTexto(UserInfo.IdUser) & "' " & _
        " and passuser='" & SqlTexto(UserInfo.PassUser) & "'" & _
        " and product='" & SqlTexto(UserInfo.Product) & "' and bbdd='" & SqlTexto(UserInfo.DataBase) & "' " & _
        " AND NOMBREGRUPOCOMBINACION='" & SqlTexto(UserInfo.grTramos) & "' "

        ' Deleting before inserting keeps a single UserUsed row per user, product and database,
        ' holding the current profile name.
        sqlGrp = sqlGrp & "DELETE FROM administracionOnline.dbo.usrTramosOnlineGruposUserUsed  where iduser='" & SqlTexto(UserInfo.IdUser) & "' " & _
                                " and passuser='" & SqlTexto(UserInfo.PassUser) & "'" & _
                                " and product='" & SqlTexto(UserInfo.Product) & "' and bbdd='" & SqlTexto(UserInfo.DataBase) & "'"
        sqlGrp = sqlGrp & "INSERT INTO administracionOnline.dbo.usrTramosOnlineGruposUserUsed VALUES ('" & SqlTexto(UserInfo.grTramos) & "' ,'" & SqlTexto(UserInfo.IdUser) & "', '" & SqlTexto(UserInfo.PassUser) & "','" & SqlTexto(UserInfo.Product) & "','" & SqlTexto(UserInfo.DataBase) & "')"

        WebDs.MyReader(sqlGrp, False, "YOUR_SERVICE_KEY", "Table", UserInfo.DataBase)

        Me.Text = "Tramos --> " & UserInfo.grTramos
        lblGrupoElegido.ForeColor = Color.Blue
        lblGrupoElegido.Text = UserInfo.grTramos.ToString
    End Sub

    ''' <summary>
    ''' Opens the save panel prefilled with the current profile name, so saving without editing
    ''' overwrites that profile after confirmation.
    ''' </summary>
    Private Sub btnAddGrupoAgrupado_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles btnAddGrupoAgrupado.ItemClick
        txtNewGroup.Text = UserInfo.grTramos
        grpNuevoGrupoAgrupados.Visible = True
    End Sub

    Private Sub SimpleButton2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SimpleButton2.Click
        grpNuevoGrupoAgrupados.Visible = False
    End Sub

    ''' <summary>
    ''' Saves the working set under the typed name. A new name is saved at once. An existing name
    ''' asks first and, on Yes, GuardarGruposTramos deletes the old copy before writing. On No
    ''' nothing is saved and the panel stays open.
    ''' </summary>
    Private Sub SimpleButton1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SimpleButton1.Click
        'GUARDAR EN NUEVA TABLAS CON EL NOMBRE ELEGIDO CON TODOS LOS VALORES ACTUALES
        If txtNewGroup.Text = "" Then
            XtraMessageBox.Show("Debe escribir un nombre", "Simmix", MessageBoxButtons.OK, MessageBoxIcon.Stop)
            Exit Sub
        End If

        'PRIMERO COMPROBAMOS QUE NO EXISTA
        Dim ds As New DataSet
        Dim sql As String = "Select NOMBREGRUPOCOMBINACION from administracionOnline.dbo.usrTramosOnlineGrupos  where iduser='" & SqlTexto(UserInfo.IdUser) & "' " & _
                                " and passuser='" & SqlTexto(UserInfo.PassUser) & "'" & _
                                " and product='" & SqlTexto(UserInfo.Product) & "' and bbdd='" & SqlTexto(UserInfo.DataBase) & "' and NOMBREGRUPOCOMBINACION='" & SqlTexto(txtNewGroup.Text) & "'"
        ds = WebDs.MyReader(sql, True, "YOUR_SERVICE_KEY", "GRTR", UserInfo.DataBase)
        Dim respuesta As Object = Nothing
        If ds.Tables("GRTR").Rows.Count > 0 Then
            respuesta = XtraMessageBox.Show("Ya hay un perfil de tramos y agrupados con ese nombre" & ControlChars.NewLine & "¿desea sobreescribirla?", "Simmix", MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation)
        Else
            GuardarGruposTramos("", txtNewGroup.Text)
        End If
        ' DialogResult and MsgBoxResult share numeric values, so a Yes from XtraMessageBox matches
        ' here. respuesta stays Nothing when the name was new, and Nothing never equals Yes, so no
        ' second save happens.
        If respuesta = MsgBoxResult.Yes Then
            GuardarGruposTramos(txtNewGroup.Text, txtNewGroup.Text) 'ESCRIBIMOS PARA ELIMINAR EL ANTIGUO GRUPO Y PASAR A ACTUALIZAR EL NUEVO
        End If
        respuesta = Nothing
    End Sub


    ''' <summary>
    ''' Copies the working ranges, favourite brands and brand groups into the profile tables under
    ''' nombreNew, first deleting the rows stored under nombreAnt when it is not empty. It then sets
    ''' UserInfo.grTramos to nombreNew and calls CargarGruposTramos, which reloads the working
    ''' tables from the copy just written and rewrites the UserUsed row.
    ''' </summary>
    Private Sub GuardarGruposTramos(ByVal nombreAnt As String, ByVal nombreNew As String)
        Dim sqlGrp As String = ""
        If nombreAnt <> "" Then
            sqlGrp = "DELETE FROM administracionOnline.dbo.usrTramosOnlineGrupos  where iduser='" & SqlTexto(UserInfo.IdUser) & "' " & _
                                " and passuser='" & SqlTexto(UserInfo.PassUser) & "'" & _
                                " and product='" & SqlTexto(UserInfo.Product) & "' and bbdd='" & SqlTexto(UserInfo.DataBase) & "'  AND NOMBREGRUPOCOMBINACION='" & SqlTexto(nombreAnt) & "' "
            sqlGrp = sqlGrp & "DELETE FROM administracionOnline.dbo.usrMarcasfavoritasOnlineGrupos  where iduser='" & SqlTexto(UserInfo.IdUser) & "' " & _
                                    " and passuser='" & SqlTexto(UserInfo.PassUser) & "'" & _
                                    " and product='" & SqlTexto(UserInfo.Product) & "' and bbdd='" & SqlTexto(UserInfo.DataBase) & "'  AND NOMBREGRUPOCOMBINACION='" & SqlTexto(nombreAnt) & "' "
            sqlGrp = sqlGrp & "DELETE FROM administracionOnline.dbo.usrGruposmarcasOnlineGrupos  where iduser='" & SqlTexto(UserInfo.IdUser) & "' " & _
                                    " and passuser='" & SqlTexto(UserInfo.PassUser) & "'" & _
                                    " and product='" & SqlTexto(UserInfo.Product) & "' and bbdd='" & SqlTexto(UserInfo.DataBase) & "'  AND NOMBREGRUPOCOMBINACION='" & SqlTexto(nombreAnt) & "' "
        End If


        ' Each profile table takes the name as its first column, followed by the working columns
        ' in the same order that CargarGruposTramos reads back by name.
        sqlGrp = sqlGrp & "INSERT INTO administracionOnline.dbo.usrTramosOnlineGrupos " & _
        "select '" & SqlTexto(nombreNew) & "',[IdUser], [PassUser], [Product], [BbDd], [Tipo], [Id], [Sel], [Desde], [Hasta], [items] " & _
        "FROM administracionOnline.dbo.usrTramosOnline  where iduser='" & SqlTexto(UserInfo.IdUser) & "' " & _
        " and passuser='" & SqlTexto(UserInfo.PassUser) & "'" & _
        " and product='" & SqlTexto(UserInfo.Product) & "' and bbdd='" & SqlTexto(UserInfo.DataBase) & "' "


        sqlGrp = sqlGrp & "INSERT INTO administracionOnline.dbo.usrMarcasfavoritasOnlineGrupos " & _
        "select '" & SqlTexto(nombreNew) & "',[IdUser], [PassUser], [Product], [BbDd], [marcas]  " & _
        "FROM administracionOnline.dbo.usrMarcasfavoritasOnline  where iduser='" & SqlTexto(UserInfo.IdUser) & "' " & _
        " and passuser='" & SqlTexto(UserInfo.PassUser) & "'" & _
        " and product='" & SqlTexto(UserInfo.Product) & "' and bbdd='" & SqlTexto(UserInfo.DataBase) & "' "

        sqlGrp = sqlGrp & "INSERT INTO administracionOnline.dbo.usrGruposmarcasOnlineGrupos " & _
        "select '" & SqlTexto(nombreNew) & "',[IdUser], [PassUser], [Product], [BbDd], [NombreGrupo], [NombreSubGrupo], [Sel], [items] " & _
        "FROM administracionOnline.dbo.usrGruposmarcasOnline  where iduser='" & SqlTexto(UserInfo.IdUser) & "' " & _
        " and passuser='" & SqlTexto(UserInfo.PassUser) & "'" & _
        " and product='" & SqlTexto(UserInfo.Product) & "' and bbdd='" & SqlTexto(UserInfo.DataBase) & "' "

        sqlGrp = sqlGrp & "DELETE FROM administracionOnline.dbo.usrTramosOnlineGruposUserUsed  where iduser='" & SqlTexto(UserInfo.IdUser) & "' " & _
                                " and passuser='" & SqlTexto(UserInfo.PassUser) & "'" & _
                                " and product='" & SqlTexto(UserInfo.Product) & "' and bbdd='" & SqlTexto(UserInfo.DataBase) & "'"
        sqlGrp = sqlGrp & "INSERT INTO administracionOnline.dbo.usrTramosOnlineGruposUserUsed VALUES ('" & SqlTexto(UserInfo.grTramos) & "' ,'" & SqlTexto(UserInfo.IdUser) & "', '" & SqlTexto(UserInfo.PassUser) & "','" & SqlTexto(UserInfo.Product) & "','" & SqlTexto(UserInfo.DataBase) & "')"
        UserInfo.grTramos = nombreNew
        ' The batch must run before CargarGruposTramos, because that method reads back the rows
        ' this batch inserts.
        WebDs.MyReader(sqlGrp, False, "YOUR_SERVICE_KEY", "Table", UserInfo.DataBase)

        CargarGruposTramos()
        grpNuevoGrupoAgrupados.Visible = False
        Me.Text = "Tramos --> " & UserInfo.grTramos
        lblGrupoElegido.ForeColor = Color.Blue
        lblGrupoElegido.Text = UserInfo.grTramos.ToString
    End Sub

    ''' <summary>
    ''' After confirmation, one batch deletes the current profile from the three profile tables and
    ''' empties the user's working tables and the UserUsed row. The form is then marked as having no
    ''' profile loaded, while UserInfo.grTramos keeps the deleted name.
    ''' </summary>
    Private Sub btnDelGrupoAgrupado_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles btnDelGrupoAgrupado.ItemClick
        Dim rst = XtraMessageBox.Show("Seguro que quiere borrar el perfil de tramos y agrupados --> & " & UserInfo.grTramos & "?", "Simmix", MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation)
        ' Any answer other than Yes cancels without touching the database.
        If rst <> MsgBoxResult.Yes Then Exit Sub
        'LO ELIMINAMOS DE LAS TABLAS DE LOS GRUPOS DE TRAMOS
        Dim sqlGrp As String
        sqlGrp = "DELETE FROM administracionOnline.dbo.usrTramosOnlineGrupos  where iduser='" & SqlTexto(UserInfo.IdUser) & "' " & _
                                " and passuser='" & SqlTexto(UserInfo.PassUser) & "'" & _
                                " and product='" & SqlTexto(UserInfo.Product) & "' and bbdd='" & SqlTexto(UserInfo.DataBase) & "'  AND NOMBREGRUPOCOMBINACION='" & SqlTexto(UserInfo.grTramos) & "' "
        sqlGrp = sqlGrp & "DELETE FROM administracionOnline.dbo.usrMarcasfavoritasOnlineGrupos  where iduser='" & SqlTexto(UserInfo.IdUser) & "' " & _
                                " and passuser='" & SqlTexto(UserInfo.PassUser) & "'" & _
                                " and product='" & SqlTexto(UserInfo.Product) & "' and bbdd='" & SqlTexto(UserInfo.DataBase) & "'  AND NOMBREGRUPOCOMBINACION='" & SqlTexto(UserInfo.grTramos) & "' "
        sqlGrp = sqlGrp & "DELETE FROM administracionOnline.dbo.usrGruposmarcasOnlineGrupos  where iduser='" & SqlTexto(UserInfo.IdUser) & "' " & _
                                " and passuser='" & SqlTexto(UserInfo.PassUser) & "'" & _
                                " and product='" & SqlTexto(UserInfo.Product) & "' and bbdd='" & SqlTexto(UserInfo.DataBase) & "'  AND NOMBREGRUPOCOMBINACION='" & SqlTexto(UserInfo.grTramos) & "' "

        'BORRAMOS LOS TRAMOS Y LOS AGRUPADOS USADOS
        sqlGrp = sqlGrp & "DELETE FROM administracionOnline.dbo.usrTramosOnline  where iduser='" & SqlTexto(UserInfo.IdUser) & "' " & _
                                " and passuser='" & SqlTexto(UserInfo.PassUser) & "'" & _
                                " and product='" & SqlTexto(UserInfo.Product) & "' and bbdd='" & SqlTexto(UserInfo.DataBase) & "' "
        sqlGrp = sqlGrp & "DELETE FROM administracionOnline.dbo.usrMarcasfavoritasOnline  where iduser='" & SqlTexto(UserInfo.IdUser) & "' " & _
                                " and passuser='" & SqlTexto(UserInfo.PassUser) & "'" & _
                                " and product='" & SqlTexto(UserInfo.Product) & "' and bbdd='" & SqlTexto(UserInfo.DataBase) & "' "
        sqlGrp = sqlGrp & "DELETE FROM administracionOnline.dbo.usrGruposmarcasOnline  where iduser='" & SqlTexto(UserInfo.IdUser) & "' " & _
                                " and passuser='" & SqlTexto(UserInfo.PassUser) & "'" & _
                                " and product='" & SqlTexto(UserInfo.Product) & "' and bbdd='" & SqlTexto(UserInfo.DataBase) & "' "
        sqlGrp = sqlGrp & "DELETE FROM administracionOnline.dbo.usrTramosOnlineGruposUserUsed  where iduser='" & SqlTexto(UserInfo.IdUser) & "' " & _
                                " and passuser='" & SqlTexto(UserInfo.PassUser) & "'" & _
                                " and product='" & SqlTexto(UserInfo.Product) & "' and bbdd='" & SqlTexto(UserInfo.DataBase) & "' "
        WebDs.MyReader(sqlGrp, False, "YOUR_SERVICE_KEY", "Table", UserInfo.DataBase)
        ' The red label and title distinguish this empty state from the blue display used whenever
        ' a profile is loaded.
        Me.Text = "Tramos -->  No hay cargada ningún perfil"
        lblGrupoElegido.ForeColor = Color.Red
        lblGrupoElegido.Text = "No hay cargado ningún perfil de tramos y agrupados"
    End Sub
End Class
