' Code-behind for a form that captures the layout of the IC cube control, fixes the application
' culture, starts cube generation for the current report, and exports or imports the user's saved
' queries as a text file. ComprobarCubo rebuilds the four VarCubo strings from IC's drop zones
' each time a dimension is dropped, before the screen's enabled state is refreshed. btnBuscar
' fills txtRuta with a save or open path, and btnExportar and btnImportar both read that path.
' Export writes each of the user's rows from usrconsultasOnline_7 as an INSERT line with bracketed
' markers in place of the identity columns. Import checks and parses every line through
' LeerValoresConsulta before it fills those markers with the current user and sends one batch to
' the server.
Imports System.Globalization
Imports DevExpress.XtraEditors
Imports PELRAVEL_Base
Imports Nevron.UI.WinForm.Controls

Partial Public Class frmSeleccion_new
    Inherits DevExpress.XtraEditors.XtraForm

    ''' <summary>
    ''' For each zone of IC (Vertical, Horizontal, Filtros, Medidas_Ex), joins the Name of every
    ''' child control as a quoted, comma-separated list; for example, children named A and B give
    ''' 'A','B'.
    ''' </summary>
    Sub ComprobarCubo()
        VarCubo.VarCuboV = ""
        VarCubo.VarCuboH = ""
        VarCubo.VarCuboF = ""
        VarCubo.VarCuboM = ""

        For i = 0 To IC.Vertical.Controls.Count - 1
            VarCubo.VarCuboV = VarCubo.VarCuboV & "'" & IC.Vertical.Controls(i).Name & "',"
        Next

        ' The trailing comma is cut only when something was appended, because Substring with a
        ' length of -1 on an empty string would throw; an empty zone stays "".
        If VarCubo.VarCuboV <> "" Then VarCubo.VarCuboV = VarCubo.VarCuboV.Substring(0, VarCubo.VarCuboV.Length - 1)

        For i = 0 To IC.Horizontal.Controls.Count - 1
            VarCubo.VarCuboH = VarCubo.VarCuboH & "'" & IC.Horizontal.Controls(i).Name & "',"
        Next

        If VarCubo.VarCuboH <> "" Then VarCubo.VarCuboH = VarCubo.VarCuboH.Substring(0, VarCubo.VarCuboH.Length - 1)

        For i = 0 To IC.Filtros.Controls.Count - 1
            VarCubo.VarCuboF = VarCubo.VarCuboF & "'" & IC.Filtros.Controls(i).Name & "',"
        Next

        If VarCubo.VarCuboF <> "" Then VarCubo.VarCuboF = VarCubo.VarCuboF.Substring(0, VarCubo.VarCuboF.Length - 1)

        For i = 0 To IC.Medidas_Ex.Controls.Count - 1
            VarCubo.VarCuboM = VarCubo.VarCuboM & "'" & IC.Medidas_Ex.Controls(i).Name & "',"
        Next

        If VarCubo.VarCuboM <> "" Then VarCubo.VarCuboM = VarCubo.VarCuboM.Substring(0, VarCubo.VarCuboM.Length - 1)
    End Sub
    ''' <summary>
    ''' Sets both culture and UI culture to es-ES, then makes Monday the first day and
    ''' FirstFourDayWeek the week rule, so week numbers that use the culture's defaults follow that
    ''' scheme.
    ''' </summary>
    Sub cambiarCultura()
        My.Application.ChangeCulture("es-ES")
        My.Application.ChangeUICulture("es-ES")
        My.Application.Culture.DateTimeFormat.FirstDayOfWeek = DayOfWeek.Monday
        My.Application.Culture.DateTimeFormat.CalendarWeekRule = CalendarWeekRule.FirstFourDayWeek
    End Sub

    ''' <summary>
    ''' Runs the generator that matches the value of informe, passing the fields of exportConsulta
    ''' in the same order each time; a False result only sets error_.
    ''' </summary>
    Private Sub generarCuboSincrono()

        Dim error_ As Boolean = False
        Try
            cambiarCultura()

            Select Case informe
                ' InfResumido and InfDetOtros both go through GenerarCuboDetOtrosDev and differ
                ' only in the name passed as the first argument.
                Case "InfResumido"
                    If Not GenerarCubosDev.GenerarCuboDetOtrosDev("InfResumido", exportConsulta.Carpeta, exportConsulta.Consulta, exportConsulta.Ruta, exportConsulta.Expand, exportConsulta.SinExportar) Then
                        error_ = True
                    End If
                Case "InfDetallado"
                    If Not GenerarCubosDev.GenerarCuboDetalladoDev("InfDetallado", exportConsulta.Carpeta, exportConsulta.Consulta, exportConsulta.Ruta, exportConsulta.Expand, exportConsulta.SinExportar) Then
                        error_ = True
                    End If
                Case "InfDetOtros"
                    If Not GenerarCubosDev.GenerarCuboDetOtrosDev("InfDetOtros", exportConsulta.Carpeta, exportConsulta.Consulta, exportConsulta.Ruta, exportConsulta.Expand, exportConsulta.SinExportar) Then
                        error_ = True
                    End If
                Case "Población"
                    If Not GenerarCubosDev.GenerarCuboDev("Población", exportConsulta.Carpeta, exportConsulta.Consulta, exportConsulta.Ruta, exportConsulta.Expand, exportConsulta.SinExportar, False, False) Then
                        error_ = True
                    End If
                Case "InfTotalRedModificada"
                    If Not GenerarCubosDev.GenerarCuboDev("InfTotalRedModificada", exportConsulta.Carpeta, exportConsulta.Consulta, exportConsulta.Ruta, exportConsulta.Expand, exportConsulta.SinExportar, False, False) Then
                        error_ = True
                    End If
                Case "InfTotalRedModificadaMenosRenting"
                    If Not GenerarCubosDev.GenerarCuboDev("InfTotalRedModificadaMenosRenting", exportConsulta.Carpeta, exportConsulta.Consulta, exportConsulta.Ruta, exportConsulta.Expand, exportConsulta.SinExportar, False, False) Then
                        error_ = True
                    End If
                Case "InfTotalRedModificadaMenosNoRenting"
                    If Not GenerarCubosDev.GenerarCuboDev("InfTotalRedModificadaMenosNoRenting", exportConsulta.Carpeta, exportConsulta.Consulta, exportConsulta.Ruta, exportConsulta.Expand, exportConsulta.SinExportar, False, False) Then
                        error_ = True
                    End If
                ' Any other report name passes two empty strings, and esBtnIncremento chooses
                ' between the increment generator and the plain one.
                Case Else
                    If esBtnIncremento Then
                        If Not GenerarCubosDev.GenerarCuboIncrementoDev("", "", exportConsulta.Carpeta, exportConsulta.Consulta, exportConsulta.Ruta, exportConsulta.Expand, exportConsulta.SinExportar) Then
                            error_ = True
                        End If
                    Else
                        If Not GenerarCubosDev.GenerarCuboDev("", "", exportConsulta.Carpeta, exportConsulta.Consulta, exportConsulta.Ruta, exportConsulta.Expand, exportConsulta.SinExportar, False) Then
                            error_ = True
                        End If
                    End If
            End Select

            ' The pivot grid is collapsed only after a successful run, and never for Población.
            If Not error_ AndAlso informe <> "Población" Then
                GenerarCubosDev.Pgrid.CollapseAll()
            End If

        Catch ex As Exception
            ' Exceptions reach the caller, while a False result from a generator is not reported
            ' beyond skipping the collapse.
            Throw ex
        End Try
    End Sub


    ''' <summary>
    ''' The VarCubo strings are rebuilt before the screen's enabled state is worked out again, so
    ''' that step sees the layout after the drop.
    ''' </summary>
    Private Sub IC_DimensionSoltada(ByVal MyDim As Nevron.UI.WinForm.Controls.NButton) Handles IC.DimensionSoltada
        ComprobarCubo()
        Habilitar_Deshabilitar_PantallaSeleccion()
    End Sub

    Private Sub btnBuscar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBuscar.Click
        ' A Tag of 1 asks for a save path (for export) and 2 for an open path (for import); any
        ' other Tag does nothing. Only txtRuta changes here, and no file is touched.
        If btnBuscar.Tag = 1 Then
            Dim diag As New SaveFileDialog
            diag.DefaultExt = "txt"
            diag.Filter = "Ficheros de Consultas | *.con"
            diag.InitialDirectory = Path & "Consultas\"
            diag.RestoreDirectory = True
            If diag.ShowDialog = Windows.Forms.DialogResult.OK Then
                txtRuta.Text = diag.FileName
            End If
        End If
        If btnBuscar.Tag = 2 Then
            Dim diag As New OpenFileDialog
            diag.DefaultExt = "txt"
            diag.Filter = "Ficheros de Consultas | *.con"
            diag.InitialDirectory = Path & "Consultas\"
            diag.RestoreDirectory = True
            If diag.ShowDialog = Windows.Forms.DialogResult.OK Then
                txtRuta.Text = diag.FileName
            End If
        End If
    End Sub

    ''' <summary>
    ''' Turns Nothing into an empty string and doubles each single quote, for example O'Neil becomes
    ''' O''Neil, so the text can sit inside a quoted SQL literal.
    ''' </summary>
    Private Shared Function EscaparSql(ByVal valor As Object) As String
        Return CStr(valor & "").Replace("'", "''")
    End Function

    ''' <summary>
    ''' Accepts only a trimmed line made of the fixed INSERT prefix, quoted values joined by bare
    ''' commas, and ");". It decodes '' to ' and appends each value to valores. For example,
    ''' VALUES('a','b''c'); yields a and b'c. Any other shape returns False, and values read before
    ''' the failure stay in the list.
    ''' </summary>
    Private Shared Function LeerValoresConsulta(ByVal linea As String, ByVal valores As List(Of String)) As Boolean
        Dim prefijo As String = "INSERT INTO administracionOnline.dbo.usrconsultasOnline_7 VALUES("
        Dim texto As String = linea.Trim()
        If Not texto.StartsWith(prefijo, StringComparison.Ordinal) OrElse Not texto.EndsWith(");", StringComparison.Ordinal) Then Return False
        Dim i As Integer = prefijo.Length
        ' fin is the index of the closing parenthesis, so scanning never reaches ");". An empty
        ' VALUES() fails at once, because a value must open with a quote before fin.
        Dim fin As Integer = texto.Length - 2
        Do
            If i >= fin OrElse texto(i) <> "'"c Then Return False
            i += 1
            Dim valor As New System.Text.StringBuilder
            Do
                If i >= fin Then Return False
                If texto(i) = "'"c Then
                    ' A quote followed by another quote is an escaped quote. A single quote, or
                    ' one directly before fin, closes the value.
                    If i + 1 < fin AndAlso texto(i + 1) = "'"c Then
                        valor.Append("'"c)
                        i += 2
                        Continue Do
                    End If
                    Exit Do
                End If
                valor.Append(texto(i))
                i += 1
            Loop
            i += 1
            valores.Add(valor.ToString())
            ' Reaching fin right after a closing quote ends the line successfully; otherwise a
            ' comma must come next, or the line is rejected.
            If i = fin Then Return True
            If texto(i) <> ","c Then Return False
            i += 1
        Loop
    End Function

    Private Sub btnExportar_Click(sender As Object, e As EventArgs) Handles btnExportar.Click

        ' With no path chosen, nothing is opened or written.
        If txtRuta.Text = "" Then Exit Sub

        Dim NumeroFichero As Integer = FreeFile()
        Dim Linea As String = ""

        Try
            ' Output mode creates the file or overwrites it, so an export with no rows still
            ' leaves an empty file.
            FileOpen(NumeroFichero, txtRuta.Text, OpenMode.Output, OpenAccess.Write, OpenShare.LockWrite)
            Dim dsn As New DataSet
            ' Only rows that match the current user, password, product and database are read, and
            ' each filter value is escaped.
            dsn = WebDs.MyReader("select * from administracionOnline.dbo.usrconsultasOnline_7 WHERE IDUSER='" & EscaparSql(UserInfo.IdUser) & "' and PASSUSER='" & EscaparSql(UserInfo.PassUser) & "' and Product='" & EscaparSql(UserInfo.Product) & "' and BbDd='" & EscaparSql(UserInfo.DataBase) & "'", True, "WEBDS_KEY_PLACEHOLDER", "Table", UserInfo.DataBase)
            If dsn.Tables("Table").Rows.Count > 0 Then
                ' The INSERT names no columns, so the values are positional. Each line holds the
                ' four markers followed by these 50 columns in this order, 54 values in all.
                Dim columnas As String() = {"CARPETA", "NOMBRE", "BTNTIEMPOS", "ANODESDE", "MESDESDE", "ANOHASTA", "MESHASTA", "MERCADO", "SEGCC", _
                                            "SEGMENTO", "SUBSEGMENTO", "MARCA", "MODELO", "MODELYEAR", "ANIOSERIE", "MESSERIE", "BODYTYPE", "NUMPUERTAS", _
                                            "TRACCION", "FUEL", "CO2", "CC", "NUMCILINDROS", "CV", "CAMBIO", "PESO", "PRECIO", _
                                            "PRECIODESCUENTO", "VERSION", "TOTALPRODUCTO", "TOTALTERRITORIO", "REGION", "ZONA", "CONCESION", "PROVINCIA", "MUNICIPIO", _
                                            "CP", "CANAL", "SUBCANAL", "TIPOMATRICULA", "ACTIVIDAD", "SERVICIO", "CUBOV", "CUBOH", _
                                            "CUBOF", "CUBOM", "LICENCIAS", "RENTING", "EFICIENCIA", "AMANAGER"}
                For r = 0 To dsn.Tables("Table").Rows.Count - 1
                    Linea = "INSERT INTO administracionOnline.dbo.usrconsultasOnline_7 VALUES(" & _
                            "'[IDUSER]','[PASSUSER]','[PRODUCT]','[BBDD]'"
                    For Each columna As String In columnas
                        ' Values are escaped the same way LeerValoresConsulta decodes them, so
                        ' quotes in names survive a round trip.
                        Linea = Linea & ",'" & EscaparSql(dsn.Tables("Table").Rows(r)(columna)) & "'"
                    Next
                    Linea = Linea & ");"
                    PrintLine(NumeroFichero, Linea)
                Next
            End If
        Catch ex As Exception
            ' On failure the file number is released and the group stays visible; on success the
            ' group is hidden.
            frmDialog.Close()
            XtraMessageBox.Show("Error exportando consultas" & vbCrLf & ex.Message, "Simmix", MessageBoxButtons.OK, MessageBoxIcon.Error)
            FileClose(NumeroFichero)
            Exit Sub
        End Try
        FileClose(NumeroFichero)
        OcultarGrupo(GrpImpExpConsultas)
    End Sub

    Private Sub btnImportar_Click(sender As Object, e As EventArgs) Handles btnImportar.Click

        If txtRuta.Text = "" Then Exit Sub

        ' The user must confirm before anything is read, since a successful import replaces all of
        ' their saved queries.
        If MsgBox("Esta acción borrará todas las consultas existentes del usuario " & vbCrLf & vbCrLf & "¿Está seguro que quiere continuar?", MsgBoxStyle.YesNo, "Simmix") <> MsgBoxResult.Yes Then Exit Sub

        Dim NumeroFichero As Integer = FreeFile()
        Dim Linea As String = ""

        Try
            FileOpen(NumeroFichero, txtRuta.Text, OpenMode.Input, OpenAccess.Read, OpenShare.LockWrite)
            ' A quick check of the first line rejects foreign files before any parsing, and
            ' nothing on the server changes.
            Linea = LineInput(NumeroFichero)
            If InStr(Linea, "INTO administracionOnline.dbo.usrconsultasOnline_7 VALUES") = 0 Then
                XtraMessageBox.Show("Este fichero es incompatible con el SIMMIX.Contacte con Contoso.", "Simmix", MessageBoxButtons.OK, MessageBoxIcon.Error)
                FileClose(NumeroFichero)
                Application.DoEvents()
                OcultarGrupo(GrpImpExpConsultas)
                Exit Sub
            End If

            FileClose(NumeroFichero)
            Dim consultas As New List(Of List(Of String))
            ' The file is reopened so that the full pass starts again at the first line.
            FileOpen(NumeroFichero, txtRuta.Text, OpenMode.Input, OpenAccess.Read, OpenShare.LockWrite)
            Do While Not EOF(NumeroFichero)
                Linea = LineInput(NumeroFichero)
                ' Blank lines are skipped. Any other line that fails to parse rejects the whole
                ' file before the server is contacted.
                If Linea.Trim() <> "" Then
                    Dim valores As New List(Of String)
                    If Not LeerValoresConsulta(Linea, valores) Then
                        XtraMessageBox.Show("Este fichero es incompatible con el SIMMIX.Contacte con Contoso.", "Simmix", MessageBoxButtons.OK, MessageBoxIcon.Error)
                        FileClose(NumeroFichero)
                        Application.DoEvents()
                        OcultarGrupo(GrpImpExpConsultas)
                        Exit Sub
                    End If
                    consultas.Add(valores)
                End If
            Loop
            FileClose(NumeroFichero)
            ' Existing queries are removed only after the whole file parsed, and in one batch and
            ' transaction with the new rows: an insert that fails undoes the removal.
            Dim Lote As String = "SET XACT_ABORT ON" & vbCrLf & "BEGIN TRAN" & vbCrLf & "DELETE from administracionOnline.dbo.usrconsultasOnline_7 WHERE IDUSER='" & EscaparSql(UserInfo.IdUser) & "' and PASSUSER='" & EscaparSql(UserInfo.PassUser) & "' and Product='" & EscaparSql(UserInfo.Product) & "' and BbDd='" & EscaparSql(UserInfo.DataBase) & "'"
            For Each valores As List(Of String) In consultas
                Dim partes As New List(Of String)
                For Each valor As String In valores
                    ' The markers are replaced in every value, not just the first four, and the
                    ' result is escaped again because LeerValoresConsulta removed the doubling.
                    valor = valor.Replace("[IDUSER]", UserInfo.IdUser & "")
                    valor = valor.Replace("[PASSUSER]", UserInfo.PassUser & "")
                    valor = valor.Replace("[PRODUCT]", UserInfo.Product & "")
                    valor = valor.Replace("[BBDD]", UserInfo.DataBase & "")
                    partes.Add("'" & EscaparSql(valor) & "'")
                Next
                Linea = "INSERT INTO administracionOnline.dbo.usrconsultasOnline_7 VALUES(" & String.Join(",", partes) & ");"
                Lote = Lote & vbCrLf & Linea
                ' DoEvents keeps the form painting while a large batch is built.
                Application.DoEvents()
            Next
            ' The whole batch goes out in one call with COMMIT appended; any exception from it
            ' lands in the handler below.
            WebDs.MyReader(Lote & vbCrLf & "COMMIT", False, "WEBDS_KEY_PLACEHOLDER", "Table", UserInfo.DataBase)
        Catch ex As Exception
            XtraMessageBox.Show("Error Importando Consultas", "Simmix", MessageBoxButtons.OK, MessageBoxIcon.Error)
            FileClose(NumeroFichero)
            Exit Sub
        End Try
        Application.DoEvents()
        OcultarGrupo(GrpImpExpConsultas)
    End Sub

    Private Sub btnCerrar_Click(sender As Object, e As EventArgs) Handles btnCerrar.Click
        ' Closing only hides the group, and txtRuta keeps its text.
        OcultarGrupo(GrpImpExpConsultas)
    End Sub

End Class
