Imports DevExpress.Map
Imports DevExpress.XtraEditors.Repository
Imports System.Data.OleDb
Imports PELRAVEL_Base
Imports System.Math
''' <summary>
''' Window for editing one user's value ranges of a single kind, chosen by tipoTramo; each range is
''' stored as a server row that also carries a ready-made SQL WHEN fragment, which FillSqlTramos
''' later joins into a CASE expression.
''' </summary>
Public Class frmTramos

    ''' <summary>
    ''' Kind of range being edited; the caller must set it before the form loads, since Load, every
    ''' query and both SQL-building functions branch on it.
    ''' </summary>
    Public tipoTramo As String
    ''' <summary>
    ''' Upper bound that the ranges must reach, set in Load by kind; BtnSalir compares the last
    ''' Hasta against it.
    ''' </summary>
    Public maxTramo As String
    ''' <summary>
    ''' Created on the first RellenarGrid call and reused afterwards, so later reloads neither
    ''' register a second repository item nor attach a second EditValueChanged handler.
    ''' </summary>
    Private CheckBoxItem1 As RepositoryItemCheckEdit

    Private Sub InicializarGrid()

    End Sub

    ''' <summary>
    ''' Doubles every single quote so the value can sit inside a quoted SQL literal, e.g. ab'c
    ''' becomes ab''c.
    ''' </summary>
    Private Function EscaparSql(ByVal valor As String) As String

        Return Replace(valor, "'", "''")

    End Function


    ''' <summary>
    ''' Validates the typed bounds, rejects a range whose ID already exists for this user, kind,
    ''' product and database, inserts it, and then reloads the grid.
    ''' </summary>
    Private Sub BtnAgregar_Click_1(sender As Object, e As EventArgs) Handles BtAgregar.ItemClick

        If (TxDesde.Text = "" Or TxHasta.Text = "") Then

            MsgBox("El valor inicial o final del tramo no esta definido", MsgBoxStyle.Information, "Simmix")
            Exit Sub
        End If

        If Not IsNumeric(TxDesde.Text) Then

            MsgBox("El valor introducido en el 'campo desde' " & vbNewLine & "no puede ser convertido a número", MsgBoxStyle.Information, "Simmix")
            Exit Sub
        End If

        If Not IsNumeric(TxHasta.Text) Then

            MsgBox("El valor introducido en el 'campo hasta' " & vbNewLine & "no puede ser convertido a número", MsgBoxStyle.Information, "Simmix")
            Exit Sub
        End If

        ' Compared as Long rather than as text, so 10 against 9 orders correctly; Desde 10 with
        ' Hasta 5 is rejected, while equal bounds are accepted.
        If CLng(TxHasta.Text) < CLng(TxDesde.Text) Then
            MsgBox("El valor inicial debe ser menor que el valor final", MsgBoxStyle.Information, "Simmix")
            Exit Sub
        End If


        Try

            ' Duplicates are found by the formatted ID, so any two bounds that format to the same
            ' text count as the same range.
            Dim sql As String = "SELECT * FROM administracionOnline.dbo.usrTramosOnline where iduser='" & EscaparSql(UserInfo.IdUser) & "' " _
            & " and passuser='" & EscaparSql(UserInfo.PassUser) & "' and product='" & EscaparSql(UserInfo.Product) & "' and bbdd='" & EscaparSql(UserInfo.DataBase) & "' and tipo='" & EscaparSql(tipoTramo) & "' AND ID='" & GenerarIdTramo(CInt(TxDesde.Text), CInt(TxHasta.Text)) & "'"
            Dim ds2 As New DataSet

            Dim dt As DataTable = WebDs.MyReader(sql, True, "Pd37Gs5h", "Table", UserInfo.DataBase).Tables("Table")

            If dt.Rows.Count > 0 Then

                MsgBox("El tramo ya existe", MsgBoxStyle.Information, "Simmix")
                Exit Sub
            End If

            ' Values in order: user, password, product, database, kind, ID, WHEN fragment, Desde,
            ' Hasta and an empty last column; the numbers are written in invariant culture.
            WebDs.MyReader("INSERT INTO administracionOnline.dbo.usrTramosOnline VALUES ('" & EscaparSql(UserInfo.IdUser) & "','" & EscaparSql(UserInfo.PassUser) & "','" & EscaparSql(UserInfo.Product) & "','" & EscaparSql(UserInfo.DataBase) & "','" & _
                            EscaparSql(tipoTramo) & "','" & GenerarIdTramo(CInt(TxDesde.Text), CInt(TxHasta.Text)) & "', '" & GenerarSelectTramo(CLng(TxDesde.Text), CLng(TxHasta.Text)) & "', " & _
                            CLng(TxDesde.Text).ToString(System.Globalization.CultureInfo.InvariantCulture) & ", " & CLng(TxHasta.Text).ToString(System.Globalization.CultureInfo.InvariantCulture) & ",'')", False, "Pd37Gs5h", "Table", UserInfo.DataBase)


            ' The reload brings the new row into Desde/Hasta order, which BtnSalir's continuity
            ' check depends on.
            RellenarGrid()


        Catch ex As Exception
            MessageBox.Show("Error grabando tramos: " & vbNewLine & ex.Message, "Simmix", MessageBoxButtons.OK)
        End Try

    End Sub

    ''' <summary>
    ''' Deletes every checked row, one per pass: DeleteRow shifts the row indexes, so after each
    ''' deletion the scan starts again from the top.
    ''' </summary>
    Private Sub BtnBorrar_Click(sender As Object, e As EventArgs) Handles BtBorrar.ItemClick

        Dim bEncontrado As Boolean = False

        With GridView1

            While (Not bEncontrado)
                ' True here means no checked row remains; the first scan sets it back to False
                ' when it finds a checked row, which keeps the loop going.
                bEncontrado = True
                Dim i As Integer, iReg As Integer

                For i = 0 To GridView1.RowCount - 1


                    If CType(.GetRow(i), DataRowView).Row("Check") = True Then
                        bEncontrado = False
                        Exit For
                    End If


                Next

                If bEncontrado Then Exit While

                For iReg = 0 To GridView1.RowCount - 1

                    If CType(.GetRow(iReg), DataRowView).Row(("Check").ToString) = True Then

                        ' Deletes the server row by rebuilding its ID from the grid's Desde and
                        ' Hasta through the same GenerarIdTramo that produced it on insert.
                        WebDs.MyReader("DELETE FROM administracionOnline.dbo.usrTramosOnline where iduser='" & EscaparSql(UserInfo.IdUser) & "' " _
                            & " and passuser='" & EscaparSql(UserInfo.PassUser) & "' and tipo='" & EscaparSql(tipoTramo) & "'" _
                            & " and product='" & EscaparSql(UserInfo.Product) & "' and bbdd='" & EscaparSql(UserInfo.DataBase) & "' AND ID='" & GenerarIdTramo(CInt(.GetRowCellValue(iReg, "Desde")), CInt(.GetRowCellValue(iReg, "Hasta"))) & "'", False, "Pd37Gs5h", "Table", UserInfo.DataBase)

                        .DeleteRow(iReg)

                        Exit For
                    End If
                Next

            End While

        End With

    End Sub

    ''' <summary>
    ''' Sets the bound and the input length for each known kind; for any other kind maxTramo stays
    ''' unset.
    ''' </summary>
    Private Sub frmTramos_Load(sender As Object, e As EventArgs) Handles Me.Load

        Me.Text = "{" & tipoTramo & "}. Edición de tramos por usuario"

        Select Case tipoTramo

            Case "CC", "CV", "EMISIONES", "SEGCC"

                maxTramo = "9999"

                TxDesde.SelectionLength = 4
                TxHasta.SelectionLength = 4

            Case "PRECIO", "PROMOCIÓN", "PESO"

                maxTramo = "999999"

                TxDesde.SelectionLength = 6
                TxHasta.SelectionLength = 6

            Case "EDAD USADO"

                maxTramo = "999"

                TxDesde.SelectionLength = 3
                TxHasta.SelectionLength = 3
        End Select

        RellenarGrid()

    End Sub

    Private Sub RellenarGrid()
        InicializarGrid()
        Try

            ' Check is produced by the query as bit 0, so every reload clears all ticks; only
            ' Desde and Hasta come from the stored row.
            Dim sql As String = "Select convert(bit,0) as [Check],Desde,Hasta from administracionOnline.dbo.usrTramosOnline where iduser='" & EscaparSql(UserInfo.IdUser) & "' " _
        & " and passuser='" & EscaparSql(UserInfo.PassUser) & "'  and product='" & EscaparSql(UserInfo.Product) & "' and bbdd='" & EscaparSql(UserInfo.DataBase) & "' and tipo='" & EscaparSql(tipoTramo) & "' order by desde,hasta"
            Dim ds As New DataSet

            ds = WebDs.MyReader(sql, True, "Pd37Gs5h", "Table", UserInfo.DataBase)

            With GridView1

                ' Columns are generated from the result table, so the Check, Desde and Hasta
                ' columns referenced below exist only because the query returns them.
                .PopulateColumns(ds.Tables("Table"))

                If CheckBoxItem1 Is Nothing Then
                    CheckBoxItem1 = New RepositoryItemCheckEdit()

                    AddHandler CheckBoxItem1.EditValueChanged, AddressOf ActualizaRegistroGrid

                    Grid.RepositoryItems.Add(CheckBoxItem1)
                End If
                With .Columns("Check")
                    .ColumnEdit = CheckBoxItem1
                    .ShowButtonMode = DevExpress.XtraGrid.Views.Base.ShowButtonModeEnum.ShowOnlyInEditor
                    .OptionsColumn.AllowEdit = True
                End With

                With Grid
                    .DataSource = ds
                    .DataMember = "Table"
                End With

                .OptionsBehavior.Editable = True
                .OptionsBehavior.ReadOnly = False

                .OptionsView.ShowIndicator = False

                ' Only Check stays editable; the bounds can be changed only by deleting a range
                ' and adding it again.
                .Columns("Hasta").OptionsColumn.AllowEdit = False
                .Columns("Desde").OptionsColumn.AllowEdit = False

            End With

        Catch ex As SqlClient.SqlException
            MessageBox.Show("Error rellenando tramos: " & ex.Message)
        End Try

    End Sub

    Private Sub GridView1_RowCellClick(sender As Object, e As DevExpress.XtraGrid.Views.Grid.RowCellClickEventArgs)

    End Sub

    ''' <summary>
    ''' Returns "" when the user has no ranges of that kind; otherwise it returns an assignment such
    ''' as trCCAg= CASE  WHEN cc&gt;=0 and cc&lt;=1500 THEN '{0000 - 1,500}'  ... ELSE '{RESTO}'
    ''' END.
    ''' </summary>
    Public Function FillSqlTramos(ByVal tipoTramo As String) As String

        Dim sal As String = ""

        Dim campo As String

        Try

            Dim sql As String = "Select sel from administracionOnline.dbo.usrTramosOnline where iduser='" & EscaparSql(UserInfo.IdUser) & "' " _
        & " and passuser='" & EscaparSql(UserInfo.PassUser) & "'  and product='" & EscaparSql(UserInfo.Product) & "' and bbdd='" & EscaparSql(UserInfo.DataBase) & "' and tipo='" & EscaparSql(tipoTramo) & "'"

            Dim ds As New DataSet

            ds = WebDs.MyReader(sql, True, "Pd37Gs5h", "Table", UserInfo.DataBase)

            If ds.Tables("Table").Rows.Count = 0 Then
                Return ""
            End If

            For i As Integer = 0 To ds.Tables("Table").Rows.Count - 1

                ' Fragments are joined in whatever order the server returns them, since this query
                ' has no ORDER BY.
                sal = sal & ds.Tables("Table").Rows(i)(0).ToString & " "

            Next

            campo = ""

            ' Unlike Load and the other builders, this function also maps "EDAD VN"; an unlisted
            ' kind leaves campo empty, giving "= CASE ...".
            Select Case tipoTramo
                Case "EDAD USADO"
                    campo = "trUsadoAg"
                Case "EDAD VN"
                    campo = "trVNAg"
                Case "EMISIONES"
                    campo = "trEmisionesAg"
                Case "CC"
                    campo = "trCCAg"
                Case "CV"
                    campo = "trCVAg"
                Case "PRECIO"
                    campo = "trPrecioAg"
                Case "PESO"
                    campo = "trPesoAg"
                Case "PROMOCIÓN"
                    campo = "trPrecioDescAg"
                Case "SEGCC"
                    campo = "trSegCCAg"

            End Select

            sal = campo & "= CASE " & sal
            ' The stored fragments quote the label with double quotes, written that way by
            ' GenerarSelectTramo; here they become SQL single quotes.
            sal = Replace(sal, ControlChars.Quote, "'")
            sal = sal & "ELSE '{RESTO}' END"

        Catch ex As SqlClient.SqlException
            MessageBox.Show("Error construyendo sql tramos: " & ex.Message)
        End Try

        Return sal

    End Function

    ''' <summary>
    ''' Builds the label "{ini - fin}": each bound is grouped by thousands and left-padded with
    ''' zeros to the kind's width (3 by default). For CC, 0 formats as "" and pads to "0000", 150
    ''' becomes "0150", and 9999 becomes "9,999" with the current culture's group separator; it is
    ''' already wider than 4, so it stays unpadded.
    ''' </summary>
    Private Function GenerarIdTramo(ByVal aIni As Integer, ByVal aFin As Integer) As String


        Dim sal As String
        Dim strIni As String
        Dim strFin As String


        Dim nChar As Integer = 3

        Select Case tipoTramo

            Case "EDAD USADO"
                nChar = 3

            Case "CC", "CV", "EMISIONES", "SEGCC"
                nChar = 4

            Case "PRECIO", "PROMOCIÓN", "PESO"
                nChar = 6
        End Select

        strIni = aIni.ToString

        ' Because the '#' placeholders drop zeros, 0 becomes an empty string here; the padding on
        ' the next line is what turns it into zeros.
        strIni = Format(CDbl(strIni), "##,###")

        strIni = strIni.PadLeft(nChar, "0"c)

        strFin = aFin.ToString

        strFin = Format(CDbl(strFin), "##,###")

        strFin = strFin.PadLeft(nChar, "0"c)


        sal = "{" & strIni & " - " & strFin & "}"

        GenerarIdTramo = sal


    End Function

    ''' <summary>
    ''' Builds one WHEN clause for the kind's column; for CC with 0 and 1500 it gives  WHEN cc&gt;=0
    ''' and cc&lt;=1500 THEN "{0000 - 1,500}"  with double quotes. SEGCC also tests the cc column.
    ''' </summary>
    Private Function GenerarSelectTramo(ByVal aIni As Long, ByVal aFin As Long) As String



        Dim sal As String

        Dim campo As String = ""

        Select Case tipoTramo
            Case "EDAD USADO"
                campo = "edad_usado"
            Case "CC"
                campo = "cc"
            Case "CV"
                campo = "cv"
            Case "EMISIONES"
                campo = "emisiones"
            Case "PRECIO"
                campo = "precio"
            Case "PESO"
                campo = "peso"
            Case "PROMOCIÓN"
                campo = "promocion"
            Case "SEGCC"
                campo = "cc"
        End Select

        sal = " WHEN " & campo & ">=" & aIni & " and " & campo & "<=" & aFin & " THEN """ & GenerarIdTramo(CInt(aIni), CInt(aFin)) & """ "

        GenerarSelectTramo = sal

    End Function


    ''' <summary>
    ''' Lets the form close only when the ranges cover 0 to maxTramo with no gaps or overlaps, using
    ''' the grid's Desde/Hasta order from RellenarGrid.
    ''' </summary>
    Private Sub BtnSalir_Click(sender As Object, e As EventArgs) Handles BtSalir.ItemClick

        Dim i As Integer
        Dim valores As Integer() = New Integer(2) {}

        If GridView1.RowCount = 0 Then
            MsgBox("Debe añadir por lo menos el rango {0-" & maxTramo & "}", MsgBoxStyle.Information, "Simmix")
            Exit Sub
        End If

        ' A single row must be exactly 0 to maxTramo, e.g. 0-9999 for CC.
        If GridView1.RowCount = 1 Then
            valores(0) = CInt((GridView1.GetRowCellValue(0, "Desde").ToString()))
            valores(1) = CInt(GridView1.GetRowCellValue(0, "Hasta").ToString())

            If valores(0) <> 0 Then

                MsgBox("Los rangos deben empezar por 0", MsgBoxStyle.Information, "Simmix")
                Exit Sub

            End If

            If valores(1) <> CInt(maxTramo) Then

                MsgBox("Los rangos deben terminar en " & maxTramo, MsgBoxStyle.Information, "Simmix")
                Exit Sub

            End If
        Else

            valores(0) = CInt(GridView1.GetRowCellValue(0, "Desde"))
            valores(1) = CInt(GridView1.GetRowCellValue(GridView1.RowCount - 1, "Hasta"))


            If valores(0) <> 0 Then

                MsgBox("Los rangos deben empezar por 0", MsgBoxStyle.Information, "Simmix")
                Exit Sub

            End If

            If valores(1) <> CInt(maxTramo) Then

                MsgBox("Los rangos deben terminar en " & maxTramo, MsgBoxStyle.Information, "Simmix")
                Exit Sub

            End If


            ' Each Desde must be the previous Hasta plus one: 0-1500 followed by 1501-9999 passes,
            ' while 0-1500 followed by 1500-9999 or 1502-9999 fails.
            For i = 1 To GridView1.RowCount - 1

                valores(0) = CInt(GridView1.GetRowCellValue(i - 1, "Hasta"))
                valores(1) = CInt(GridView1.GetRowCellValue(i, "Desde"))

                If valores(1) <> valores(0) + 1 Then

                    MsgBox("Compruebe la continuidad de los rangos", MsgBoxStyle.Information, "Simmix")
                    Exit Sub

                End If

            Next

        End If


        TxDesde.Text = ""
        TxHasta.Text = ""
        Me.Dispose()
        Me.Close()

    End Sub

    ''' <summary>
    ''' Called when a checkbox changes; posting the editor writes the tick into the row at once, so
    ''' BtnBorrar sees it even while the cell is still in edit mode.
    ''' </summary>
    Private Sub ActualizaRegistroGrid()

        GridView1.PostEditor()

    End Sub


End Class
