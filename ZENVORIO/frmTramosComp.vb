Imports NorraNix
Imports DevExpress
Imports PELRAVEL_Base.WebDs

''' <summary>
''' Lets the current user keep a set of numeric ranges for one range type at a time, stored in
''' usrTramosOnline under the user, password, product, database and type. The buttons choose the
''' type, the grid lists the stored ranges, and add and delete write to the table directly.
''' Switching type or exiting is blocked until the ranges cover 0 to maxTramo without gaps.
''' </summary>
Public Class frmTramosComp
    ''' <summary>
    ''' Type code chosen by the last range button, used as the tipo value in every query and to pick
    ''' padding widths and column names. Buttons that only open another dialog leave it unchanged.
    ''' </summary>
    Public tipoTramo As String
    ''' <summary>
    ''' Upper bound, held as text and set together with tipoTramo: "9999" for CC, CV, EMISIONES and
    ''' SEGCC, and "999999" for PRECIO, PROMOCIÓN and PESO. ComprobarTramos requires the last Hasta
    ''' to equal it.
    ''' </summary>
    Public maxTramo As String
    ''' <summary>
    ''' Check-box editor created on the first grid fill and reused, so later reloads do not add more
    ''' repository items to the grid.
    ''' </summary>
    Private ri As DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit

    ''' <summary>
    ''' Sets the button captions by product. Btn1_Click dispatches on these captions, so a caption
    ''' decides what its button does: under "2wm", Btn1 reads "SegmentoCC" and selects type SEGCC;
    ''' otherwise it reads "Marca" and opens the brand grouping dialog.
    ''' </summary>
    Private Sub frmTramosComp_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load


        ' Both "2wm" products share one layout, which hides the Subcanales button.
        If (Declaraciones.UserInfo.Product = "2wm") Or (Declaraciones.UserInfo.Product = "2wm_2012") Then
            '***********Cambio para tramos 2wm
            Btn1.Text = "SegmentoCC"
            Btn2.Text = "Marca"
            Btn3.Text = "Canales"
            Btn11.Visible = False
            btn12.Text = "SubSegmentos"
            Btn4.Text = "CC."
            Btn5.Text = "CV."
            Btn6.Text = "Emisiones"
            Btn7.Text = "Peso"
            Btn8.Text = "Precio"
            Btn9.Text = "Promoción"
            Btn10.Text = "Marcas favoritas"
            '***********Cambio para tramos 2wm
        Else
            Btn1.Text = "Marca"
            Btn2.Text = "Bodytype"
            Btn3.Text = "Canales"
            Btn11.Visible = True
            Btn11.Text = "Subcanales"
            btn12.Text = "SubSegmentos"
            Btn4.Text = "CC."
            Btn5.Text = "CV."
            Btn6.Text = "Peso"
            Btn7.Text = "Precio"
            Btn8.Text = "Pr. Desc."
            Btn9.Text = "Emisiones"
            Btn10.Text = "Marcas favoritas"
        End If

        ' Stays hidden until a range type is chosen, and Btn1_Click and BtnSalir_Click validate
        ' ranges only while it is visible.
        grpTramos.Visible = False
    End Sub

    ''' <summary>
    ''' Shared handler for all twelve buttons. It first refuses to leave a range type whose ranges
    ''' are incomplete. Then it maps the caption either to a range type, which is loaded into the
    ''' grid, or to a grouping dialog, which returns early.
    ''' </summary>
    Private Sub Btn1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Btn1.Click, Btn2.Click, Btn3.Click, Btn4.Click, Btn5.Click, Btn6.Click, Btn7.Click, Btn8.Click, Btn9.Click, _
                Btn10.Click, Btn11.Click, btn12.Click
        Dim msjError As String = ""

        ' On the first click the group is still hidden, so there is no loaded type to validate.
        If grpTramos.Visible = True Then
            ComprobarTramos(msjError)
            If msjError <> "" Then
                MsgBox(msjError, MsgBoxStyle.Information, "Simmix")
                Exit Sub
            End If
        End If

        ''marcas favoritas

        Select Case sender.Text
            ' Cases match the captions set in Load, so a caption changed there must be changed
            ' here too. "Promoción" (2wm) and "Pr. Desc." both select PROMOCIÓN.
            Case "SegmentoCC"
                tipoTramo = "SEGCC"
            Case "Marca"
                frmAgrupadosMarcas.StartPosition = FormStartPosition.CenterScreen
                frmAgrupadosMarcas.tipoAgrupado = "MARCAS"
                frmAgrupadosMarcas.ShowDialog()
                ' Disposing the default form instance makes the next access create a fresh one.
                frmAgrupadosMarcas.Dispose()
                Exit Sub
            Case "Bodytype"
                frmAgrupados.StartPosition = FormStartPosition.CenterScreen
                frmAgrupados.tipoAgrupado = "BODYTYPE"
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
            Case "Emisiones"
                tipoTramo = "EMISIONES"
            Case "Marcas favoritas"
                frmMarcasFavoritas.ShowDialog()
                Exit Sub
        End Select

        ' Sets the bound ComprobarTramos checks against. For example, PRECIO gives maxTramo
        ' "999999", so the last stored range must end at 999999.
        Select Case tipoTramo
            Case "CV", "CC", "EMISIONES", "SEGCC"
                maxTramo = "9999"
                txtDesde.SelectionLength = 4
                txtHasta.SelectionLength = 4
            Case "PRECIO", "PROMOCIÓN", "PESO"
                maxTramo = "999999"
                txtDesde.SelectionLength = 6
                txtHasta.SelectionLength = 6
            Case "EDAD USADO"
                maxTramo = "999"
                txtDesde.SelectionLength = 3
                txtHasta.SelectionLength = 3
        End Select

        ' The group caption shows the clicked button's text, and the grid is reloaded for the new
        ' tipoTramo.
        grpTramos.Visible = True
        grpTramos.Text = sender.Text
        RellenarGrid()
    End Sub

    ''' <summary>
    ''' Clicking any cell toggles the row's Check value, because the Check column itself is not
    ''' editable (see RellenarGrid). The value is read from the clicked row and written to the
    ''' focused row.
    ''' </summary>
    Private Sub gvTramos_RowCellClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraGrid.Views.Grid.RowCellClickEventArgs) Handles gvTramos.RowCellClick
        If CType(gvTramos.GetRow(e.RowHandle), DataRowView).Row.Item("Check") = True Then
            gvTramos.SetFocusedRowCellValue("Check", False)
        Else
            gvTramos.SetFocusedRowCellValue("Check", True)
        End If
    End Sub

    Private Sub BtnAgregar_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtAgregar.ItemClick
        AgregarTramo()
    End Sub

    ''' <summary>
    ''' Each pass scans for any checked row, stops if none is found, and otherwise deletes only the
    ''' first one from the table and the grid before rescanning, because DeleteRow shifts later row
    ''' indices. For example, with rows 0 and 2 checked: pass 1 deletes row 0, the old row 2 becomes
    ''' row 1, pass 2 deletes it, and pass 3 finds nothing.
    ''' </summary>
    Private Sub BtnBorrar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtBorrar.ItemClick
        Dim quedanRowsChecked As Boolean = False

        With gvTramos
            While quedanRowsChecked = False
                ' The loop runs while the flag is False: it is set True before each scan and reset
                ' to False when a checked row is found.
                quedanRowsChecked = True 'suponemos que ya no quedan rowsChecked

                For i = 0 To gvTramos.RowCount - 1
                    If CType(.GetRow(i), DataRowView).Row.Item("Check") = True Then
                        quedanRowsChecked = False 'quedan rowsChecked
                        Exit For
                    End If
                Next

                If quedanRowsChecked = True Then Exit While

                For f = 0 To gvTramos.RowCount - 1
                    If CType(.GetRow(f), DataRowView).Row.Item("Check") = True Then
                        ' The row's ID is rebuilt from its Desde/Hasta text, which is converted to
                        ' Integer on the call, so it matches the ID AgregarTramo stored for the
                        ' same bounds.
                        MyReader("DELETE FROM administracionOnline.dbo.usrTramosOnline where iduser='" & SqlTexto(UserInfo.IdUser) & "'  and passuser='" & SqlTexto(UserInfo.PassUser) & "' and tipo='" & SqlTexto(tipoTramo) & "' and product='" & SqlTexto(UserInfo.Product) & "' and bbdd='" & SqlTexto(UserInfo.DataBase) & "' AND ID='" & _
                                            GenerarIdTramo(.GetRowCellValue(f, "Desde"), .GetRowCellValue(f, "Hasta")) & "'", False, "YOUR_DB_KEY", "Table", UserInfo.DataBase)

                        .DeleteRow(f)

                        Exit For
                    End If
                Next
            End While
        End With

    End Sub

    ''' <summary>
    ''' While a type is open, the form closes only if its ranges pass ComprobarTramos; otherwise the
    ''' reason is shown and the form stays open.
    ''' </summary>
    Private Sub BtnSalir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtSalir.ItemClick
        If grpTramos.Visible = True Then
            Dim msjError As String = ""

            ComprobarTramos(msjError)

            If msjError = "" Then
                txtDesde.Text = ""
                txtHasta.Text = ""
                Me.Dispose()
                Me.Close()
            Else
                MsgBox(msjError, MsgBoxStyle.Information, "Simmix")
            End If
        Else
            Me.Dispose()
            Me.Close()
        End If
    End Sub

    ''' <summary>
    ''' Loads the stored bounds for the current user and tipoTramo, sorted by desde and hasta, into
    ''' a new DataTable with a leading Check column. ComprobarTramos relies on this order to take
    ''' the first Desde and the last Hasta. Only SqlException is caught here.
    ''' </summary>
    Private Sub RellenarGrid()

        Dim strSql As String
        strSql = "Select Desde,Hasta from administracionOnline.dbo.usrTramosOnline where iduser='" & SqlTexto(UserInfo.IdUser) & "'  and passuser='" & SqlTexto(UserInfo.PassUser) & "'  and product='" & SqlTexto(UserInfo.Product) & "' and bbdd='" & SqlTexto(UserInfo.DataBase) & "' and tipo='" & SqlTexto(tipoTramo) & "' order by desde,hasta"

        Try
            Dim ds As New DataSet
            ds = MyReader(strSql, True, "YOUR_DB_KEY", "Table", UserInfo.DataBase)

            ' If the query returns no tables, the grid keeps its previous contents.
            If ds.Tables.Count > 0 Then
                'Preparamos nuestra tabla de datos, que guardará los datos que se mostrarán en el datagrid
                Dim strCheck As String = "Check"
                Dim strDesde As String = "Desde"
                Dim strHasta As String = "Hasta"

                'Creación del datatable que mostrará el datagrid
                Dim dtTramos As New DataTable

                'generación de columnas del datatable creado
                dtTramos.Columns.Add(strCheck, GetType(Boolean))
                dtTramos.Columns.Add(strDesde, GetType(String))
                dtTramos.Columns.Add(strHasta, GetType(String))

                'Rellenado del datatable con la lista de los tramos
                For Each dr As DataRow In ds.Tables("Table").Rows
                    ' Every row starts unchecked, so any check marks are lost on each reload.
                    dtTramos.Rows.Add(New Object() {False, dr(strDesde).ToString, dr(strHasta).ToString})
                Next

                'Generacion de columnas en el gridview a partir del datatable generado
                gvTramos.PopulateColumns(dtTramos)

                'generamos una repository item de tipo checkbox
                If ri Is Nothing Then
                    ' Created only once and registered with the grid so the column can use it.
                    ri = New DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit
                    grdTramos.RepositoryItems.Add(ri)
                End If

                'Formateamos la columna chek para que sólo muestre el checkbox
                With gvTramos.Columns(strCheck)
                    .Caption = strCheck
                    .ColumnEdit = ri
                    .Width = 50
                    .OptionsColumn.AllowSize = False
                    .AppearanceHeader.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
                    .ShowButtonMode = DevExpress.XtraGrid.Views.Base.ShowButtonModeEnum.ShowOnlyInEditor
                    ' With editing off, the check box cannot toggle by itself;
                    ' gvTramos_RowCellClick does the toggling.
                    .OptionsColumn.AllowEdit = False
                End With

                'Volvemos a asignar el datasource del grid a nuestro datatable que ya tendrá todas las columnas visibles
                grdTramos.DataSource = dtTramos

                'Formateamos la columna desde                
                gvTramos.Columns(strDesde).OptionsColumn.AllowEdit = False
                gvTramos.Columns(strDesde).Width = 82
                gvTramos.Columns(strDesde).Caption = strDesde
                gvTramos.Columns(strDesde).AppearanceHeader.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
                gvTramos.Columns(strDesde).AppearanceCell.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center

                'Formateamos la columna hasta
                gvTramos.Columns(strHasta).OptionsColumn.AllowEdit = False
                gvTramos.Columns(strHasta).Width = 82
                gvTramos.Columns(strHasta).Caption = strHasta
                gvTramos.Columns(strHasta).AppearanceHeader.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
                gvTramos.Columns(strHasta).AppearanceCell.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
            End If

        Catch ex As SqlClient.SqlException
            MessageBox.Show("Error rellenando tramos: " + ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' PostEditor writes the value pending in the active cell editor into the bound row.
    ''' </summary>
    Private Sub ActualizaRegistroGrid()
        gvTramos.PostEditor()
    End Sub

    ''' <summary>
    ''' Builds an assignment fragment of the form "column= CASE &lt;stored WHEN clauses&gt; ELSE
    ''' '{RESTO}' END" from the sel values saved for the given type, and returns "" when none are
    ''' stored. The parameter shadows the field, so any type can be built whatever the form
    ''' currently shows. For example, one CC range 0–9999 gives trCCAg= CASE  WHEN cc&gt;=0 and
    ''' cc&lt;=9999 THEN '{0000 - 9,999}'  ELSE '{RESTO}' END (with a comma group separator).
    ''' </summary>
    Public Function FillSqlTramos(ByVal tipoTramo As String) As String
        Dim strSql As String = ""

        Try
            Dim strSelect As String = "Select sel from administracionOnline.dbo.usrTramosOnline where iduser='" & SqlTexto(UserInfo.IdUser) & "'  and passuser='" & SqlTexto(UserInfo.PassUser) & "'  and product='" & SqlTexto(UserInfo.Product) & "' and bbdd='" & SqlTexto(UserInfo.DataBase) & "' and tipo='" & SqlTexto(tipoTramo) & "'"


            Dim ds As New DataSet
            ds = MyReader(strSelect, True, "YOUR_DB_KEY", "Table", UserInfo.DataBase)

            ' Returning early avoids a CASE with no WHEN branches.
            If ds.Tables("Table").Rows.Count = 0 Then Return ""

            For i As Integer = 0 To ds.Tables("Table").Rows.Count - 1
                ' The trailing space keeps the concatenated clauses separate.
                strSql = strSql & ds.Tables("Table").Rows(i).Item(0).ToString & " "
            Next

            Dim campoTramo As String = ""

            Select Case tipoTramo
                Case "EDAD USADO"
                    campoTramo = "trUsadoAg"
                Case "EDAD VN"
                    campoTramo = "trVNAg"
                Case "EMISIONES"
                    campoTramo = "trEmisionesAg"
                Case "CC"
                    campoTramo = "trCCAg"
                Case "CV"
                    campoTramo = "trCVAg"
                Case "PRECIO"
                    campoTramo = "trPrecioAg"
                Case "PESO"
                    campoTramo = "trPesoAg"
                Case "PROMOCIÓN"
                    campoTramo = "trPrecioDescAg"
                Case "SEGCC"
                    campoTramo = "trSegCCAg"
            End Select

            strSql = campoTramo & "= CASE " & strSql
            ' The stored clauses wrap labels in double quotes so they can sit inside the
            ' single-quoted INSERT value. Here they become SQL string literals.
            strSql = Replace(strSql, Chr(34), "'")
            strSql = strSql & "ELSE '{RESTO}' END"

        Catch ex As SqlClient.SqlException
            MessageBox.Show("Error construyendo sql tramos: " + ex.Message)
        End Try

        Return strSql
    End Function

    ''' <summary>
    ''' Builds the range ID "{desde - hasta}". Each bound is formatted with group separators and
    ''' left-padded with zeros to a width set by tipoTramo, and the padding counts the separator.
    ''' Zero formats as empty and becomes all zeros. For example, PRECIO with 1500–25000 gives
    ''' "{01,500 - 25,000}" under a comma culture.
    ''' </summary>
    Private Function GenerarIdTramo(ByVal aIni As Integer, ByVal aFin As Integer) As String
        Dim lDesde As String 'formateado y con ceros añadidos por la izquierda
        Dim lHasta As String 'formateado y con ceros añadidos por la izquierda
        ' Types not listed keep a width of 3.
        Dim longGeneral As Integer = 3

        Select Case tipoTramo
            Case "EDAD USADO"
                longGeneral = 3
            Case "CC", "CV", "EMISIONES", "SEGCC"
                longGeneral = 4
            Case "PRECIO", "PROMOCIÓN", "PESO"
                longGeneral = 6
        End Select

        lDesde = aIni.ToString
        lDesde = Format(CDbl(lDesde), "##,###")
        lDesde = lDesde.PadLeft(longGeneral, "0"c)

        lHasta = aFin.ToString
        lHasta = Format(CDbl(lHasta), "##,###")
        lHasta = lHasta.PadLeft(longGeneral, "0"c)

        Return "{" & lDesde & " - " & lHasta & "}"
    End Function

    ''' <summary>
    ''' Builds one WHEN clause, inclusive at both ends, on the column for tipoTramo (SEGCC also
    ''' tests cc). Its label is the double-quoted range ID, which FillSqlTramos later converts. For
    ''' example, CC with 0–1000 gives  WHEN cc&gt;=0 and cc&lt;=1000 THEN "{0000 - 1,000}" .
    ''' </summary>
    Private Function GenerarSelectTramo(ByVal aIni As Long, ByVal aFin As Long) As String
        Dim campoTramo As String = ""

        Select Case tipoTramo
            Case "EDAD USADO"
                campoTramo = "edad_usado"
            Case "EMISIONES"
                campoTramo = "emisiones"
            Case "CC"
                campoTramo = "cc"
            Case "CV"
                campoTramo = "cv"
            Case "PRECIO"
                campoTramo = "precio"
            Case "PESO"
                campoTramo = "peso"
            Case "PROMOCIÓN"
                campoTramo = "promocion"
            Case "SEGCC"
                campoTramo = "cc"
        End Select


        Return " WHEN " & campoTramo & ">=" & aIni & " and " & campoTramo & "<=" & aFin & " THEN " & Chr(34) & GenerarIdTramo(aIni, aFin) & Chr(34) & " "
    End Function

    ''' <summary>
    ''' Requires the grid rows, in their query order, to start at 0, end at maxTramo, and have each
    ''' Desde equal the previous Hasta plus 1. It sets msjError on the first failure and leaves it
    ''' unchanged when all checks pass. With maxTramo 9999, ranges 0–999 and 1000–9999 pass. Ranges
    ''' 0–999 and 1001–9999 fail, and so do overlapping ranges such as 0–999 and 500–9999.
    ''' </summary>
    Private Sub ComprobarTramos(ByRef msjError As String)
        Dim x As Integer
        Dim aTramos(2) As Integer

        If gvTramos.RowCount = 0 Then
            ' With no rows, the message asks for the whole span from 0 to maxTramo.
            msjError = "Debe añadir por lo menos el rango {0-" & maxTramo & "}"
        Else
            If gvTramos.RowCount = 1 Then
                ' A single row must be exactly 0 to maxTramo. The cell text is converted to
                ' Integer on assignment.
                aTramos(0) = gvTramos.GetRowCellValue(0, "Desde").ToString
                aTramos(1) = gvTramos.GetRowCellValue(0, "Hasta").ToString

                If aTramos(0) <> 0 Then
                    msjError = "Los rangos deben empezar por 0"
                    Exit Sub
                End If

                If aTramos(1) <> CInt(maxTramo) Then
                    msjError = "Los rangos deben terminar en " & maxTramo
                End If
            Else
                aTramos(0) = gvTramos.GetRowCellValue(0, "Desde")
                aTramos(1) = gvTramos.GetRowCellValue(gvTramos.RowCount - 1, "Hasta")

                If aTramos(0) <> 0 Then
                    msjError = "Los rangos deben empezar por 0"
                    Exit Sub
                End If

                If aTramos(1) <> CInt(maxTramo) Then
                    msjError = "Los rangos deben terminar en " & maxTramo
                    Exit Sub
                End If

                ' Compares each row's Desde with the previous row's Hasta.
                For x = 1 To gvTramos.RowCount - 1
                    aTramos(0) = gvTramos.GetRowCellValue(x - 1, "Hasta")
                    aTramos(1) = gvTramos.GetRowCellValue(x, "Desde")
                    If aTramos(1) <> aTramos(0) + 1 Then
                        msjError = "Compruebe la continuidad de los rangos"
                        Exit Sub
                    End If
                Next x

            End If
        End If

    End Sub

    ''' <summary>
    ''' Validates the two boxes, rejects a range whose ID is already stored, inserts the new row and
    ''' reloads the grid. Overlap and continuity are checked only later, by ComprobarTramos. A range
    ''' with equal bounds is accepted, because only Hasta below Desde is rejected.
    ''' </summary>
    Private Sub AgregarTramo()
        If txtDesde.Text = "" Or txtHasta.Text = "" Then
            MsgBox("El valor inicial o final del tramo no esta definido", MsgBoxStyle.Information, "Simmix")
            Exit Sub
        End If

        If IsNumeric(txtDesde.Text) = False Then
            MsgBox("El valor introducido en el 'campo desde' " & Chr(13) & Chr(10) & "no puede ser convertido a número", MsgBoxStyle.Information, "Simmix")
            Exit Sub
        End If

        If IsNumeric(txtHasta.Text) = False Then
            MsgBox("El valor introducido en el 'campo hasta' " & Chr(13) & Chr(10) & "no puede ser convertido a número", MsgBoxStyle.Information, "Simmix")
            Exit Sub
        End If

        ' CLng makes the comparison numeric, so "900" to "1000" is accepted.
        If CLng(txtHasta.Text) < CLng(txtDesde.Text) Then
            MsgBox("El valor inicial debe ser menor que el valor final", MsgBoxStyle.Information, "Simmix")
            Exit Sub
        End If

        Try

            'mirar si ya esta

            Dim sqlExistente As String = "SELECT * FROM administracionOnline.dbo.usrTramosOnline " _
             & "where iduser='" & SqlTexto(UserInfo.IdUser) & "'  and passuser='" & SqlTexto(UserInfo.PassUser) & "'" _
             & " and product='" & SqlTexto(UserInfo.Product) & "' and bbdd='" & SqlTexto(UserInfo.DataBase) & "'" _
             & " and tipo='" & SqlTexto(tipoTramo) & "' AND ID='" & GenerarIdTramo(CInt(txtDesde.Text), CInt(txtHasta.Text)) & "'"

            Dim ds As New DataSet

            ' Duplicates are detected by ID, so the same bounds entered again are reported as
            ' existing. A value above Integer.MaxValue passes IsNumeric but fails in CInt, and the
            ' Catch below reports it as a save error.
            ds = MyReader(sqlExistente, True, "YOUR_DB_KEY", "Table", UserInfo.DataBase)

            If ds.Tables("Table").Rows.Count > 0 Then
                MsgBox("El tramo ya existe", MsgBoxStyle.Information, "Simmix")
                Exit Sub
            End If

            ' Values are positional: user, password, product, database, type, ID, WHEN clause, the
            ' two numeric bounds, then an empty final value.
            MyReader("INSERT INTO administracionOnline.dbo.usrTramosOnline " _
                & "VALUES ('" & SqlTexto(UserInfo.IdUser) & "','" & SqlTexto(UserInfo.PassUser) & "','" & SqlTexto(UserInfo.Product) & "','" & SqlTexto(UserInfo.DataBase) & "','" & SqlTexto(tipoTramo) & "','" & _
                        GenerarIdTramo(CInt(txtDesde.Text), CInt(txtHasta.Text)) & "', '" & _
                        GenerarSelectTramo(CLng(txtDesde.Text), CLng(txtHasta.Text)) & "', " & CLng(txtDesde.Text) & ", " & CLng(txtHasta.Text) & ",'')", False, "YOUR_DB_KEY", "Table", UserInfo.DataBase)

            txtDesde.Text = ""
            txtHasta.Text = ""
            txtDesde.Focus()
            ' Reloading shows the new range in its sorted place.
            RellenarGrid()

        Catch ex As Exception
            MessageBox.Show("Error grabando tramos: " + vbNewLine + ex.Message, "Simmix", MessageBoxButtons.OK)
        End Try

    End Sub

    ''' <summary>
    ''' Doubles single quotes so a value stays inside its SQL string literal; for example, O'Neil
    ''' becomes O''Neil.
    ''' </summary>
    Private Function SqlTexto(ByVal valor As String) As String
        Return Replace(valor, "'", "''")
    End Function

    ''' <summary>
    ''' Pressing Enter in the Hasta box adds the range.
    ''' </summary>
    Private Sub txtHasta_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtHasta.KeyUp
        If e.KeyCode = Keys.Enter Then
            AgregarTramo()
        End If
    End Sub

    Private Sub btn12_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn12.Click

    End Sub

End Class
