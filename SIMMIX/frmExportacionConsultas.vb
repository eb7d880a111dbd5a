' Lets the user pick saved query folders and export every query in them to files in one batch, as
' Excel or cube files depending on the chosen format. The form load reads the export root path
' from the user's online options table (or uses a default). It then lists the user's distinct
' folders from the same per-user query table. Selecting folders fills the grid with each query and
' its target file path. The export button walks those rows, loading each query in frmConsultas and
' generating it through frmSeleccion_new with settings passed in exportConsulta.
Imports PELRAVEL_Base
Imports Export = PELRAVEL_Base.Base
Imports Proc = PELRAVEL_Base.Procedimientos

Public Class frmExportacionConsultas

    ''' <summary>
    ''' True until the form load finishes, so that radio-group changes raised while the form
    ''' initialises do not reload the grid.
    ''' </summary>
    Dim CargandoExport As Boolean = True

    ''' <summary>
    ''' Fills the folder checklist with the distinct folder names stored for the current user,
    ''' product and database.
    ''' </summary>
    Public Sub CargarCarpetas()

        Dim AccionSql As String

        AccionSql = "SELECT distinct carpeta " & _
                        "from administracionOnline.dbo.usrconsultasOnline_7 " & _
                        "WHERE " & _
                        "IDUSER='" & TextoSql(Declaraciones.UserInfo.IdUser) & "' " & _
                        "AND PASSUSER='" & TextoSql(Declaraciones.UserInfo.PassUser) & "' " & _
                        "and PRODUCT='" & TextoSql(Declaraciones.UserInfo.Product) & "' " & _
                        "and BBDD='" & TextoSql(Declaraciones.UserInfo.DataBase) & "'"

        Try
            ' Cleared first so that calling this again does not duplicate entries; on error the
            ' list stays empty.
            ChListCarpetas.Items.Clear()
            Dim ddss As New DataSet

            ddss = WebDs.MyReader(AccionSql, True, "YOUR_WEBDS_KEY", "Table", Declaraciones.UserInfo.DataBase)

            If ddss.Tables("Table").Rows.Count > 0 Then
                Dim K As Integer

                For K = 0 To ddss.Tables("Table").Rows.Count - 1
                    ChListCarpetas.Items.Add(ddss.Tables("Table").Rows(K).Item(0).ToString)
                Next
            End If

            ' Leaves no folder selected, so the grid and export button stay idle until the user
            ' picks one.
            ChListCarpetas.UnSelectAll()

        Catch ex As Exception
            XtraMessageBox.Show("Error cargando carpetas de consultas: " & vbCrLf & ex.Message, "Simmix", MessageBoxButtons.OK)
            Exit Sub
        End Try
    End Sub


    Private Sub BtnSalir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        CargandoExport = False
        Me.Close()
    End Sub

    Private Sub frmConsultas_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load

        ' The export button starts disabled and is only enabled once cargarConsultas sees at least
        ' one selected folder.
        chkSinExportar.Visible = False
        BtnCubeExcel.Enabled = False

        ' The path is loaded before the folders because cargarConsultas builds each file location
        ' from rutaExportacionesCadena.
        RellenarRutaExportacionesCadena()

        CargarCarpetas()

        CargandoExport = False
    End Sub

    ''' <summary>
    ''' Shows the stored export root and copies it into UserInfo; only the first matching row is
    ''' used, and with none it falls back to the application path plus "Informes\".
    ''' </summary>
    Private Sub RellenarRutaExportacionesCadena()

        lblRuta.Text = ""


        Dim QueryRuta As String = "SELECT VALOR FROM administracionOnline.dbo.usrOpcionesOnline WHERE " &
                                            " IdUser='" & TextoSql(Declaraciones.UserInfo.IdUser) & "' and " &
                                            " PassUser='" & TextoSql(Declaraciones.UserInfo.PassUser) & "' and " &
                                            " Product='" & TextoSql(Declaraciones.UserInfo.Product) & "' and " &
                                            " BbDd='" & TextoSql(Declaraciones.UserInfo.DataBase) & "' and " &
                                            " Tipo='RUTAEXPORTCADENA'"

        Dim dds As New DataSet
        dds = WebDs.MyReader(QueryRuta, True, "YOUR_WEBDS_KEY", "Table", Declaraciones.UserInfo.DataBase)

        If dds.Tables("Table").Rows.Count > 0 Then
            lblRuta.Text = dds.Tables("Table").Rows(0).Item(0).ToString


        Else
            lblRuta.Text = Declaraciones.Path & "Informes\"
        End If

        Declaraciones.UserInfo.rutaExportacionesCadena = lblRuta.Text

    End Sub


    ''' <summary>
    ''' Runs on mouse release over the folder list, not on a selection event, and reloads the grid
    ''' for the current file format.
    ''' </summary>
    Private Sub ChListCarpetas_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ChListCarpetas.MouseUp

        Try

            Dim tipoFichero As String

            If RadioGroup1.SelectedIndex = 0 Then
                ' The extension is kept wrapped in single quotes because it is pasted into the SQL
                ' as a string literal.
                tipoFichero = "'.xls'"
            Else
                If Not Declaraciones.UserInfo.accesoCCube Then
                    tipoFichero = "'.pelravelCube'"
                Else
                    tipoFichero = "'.cube'"
                End If
            End If

            cargarConsultas(tipoFichero)

        Catch ex As Exception
            XtraMessageBox.Show("Error cargando consultas: " & vbCrLf & ex.Message, "Simmix", MessageBoxButtons.OK)
            Exit Sub
        End Try

    End Sub

    ''' <summary>
    ''' Builds a quoted, comma-separated folder list for an IN clause, for example folders A and B
    ''' give "'A','B',", and the trailing comma is then removed to leave "'A','B'".
    ''' </summary>
    Private Sub cargarConsultas(ByVal tipoFichero As String)

        Dim Carpetas As String = ""

        For i As Integer = 0 To (ChListCarpetas.SelectedItems.Count - 1)
            Carpetas += "'" & TextoSql(ChListCarpetas.SelectedItems.Item(i).ToString) & "',"
        Next
        If Carpetas <> "" Then Carpetas = Carpetas.Remove(Carpetas.Length - 1, 1)


        ' In Excel mode the button is only switched on for users with ExpExcel; otherwise its
        ' state is left as it was.
        If RadioGroup1.SelectedIndex = 0 Then
            If Declaraciones.UserInfo.ExpExcel Then
                BtnCubeExcel.Enabled = (ChListCarpetas.SelectedItems.Count > 0)
            End If
        Else
            BtnCubeExcel.Enabled = (ChListCarpetas.SelectedItems.Count > 0)
        End If

        Dim ddsConsultas As New DataSet

        ' Returning here leaves the grid with whatever rows it showed before; an empty result
        ' below does the same.
        If ChListCarpetas.SelectedIndex = -1 Then Exit Sub

        Try

            ' UBICACION is computed in SQL as root + folder + "\" + name + extension, e.g.
            ' "C:\Exp\" + "Ventas" + "\" + "Mes" + ".xls" gives "C:\Exp\Ventas\Mes.xls".
            ddsConsultas = WebDs.MyReader("SELECT " &
                                        "CARPETA,NOMBRE," &
                                        "'" & TextoSql(Declaraciones.UserInfo.rutaExportacionesCadena) & "'+CARPETA+'\'+NOMBRE+" & tipoFichero.ToString & " as UBICACION " &
                                        "from administracionOnline.dbo.usrconsultasOnline_7 " &
                                        "where " &
                                        "IDUSER='" & TextoSql(Declaraciones.UserInfo.IdUser) & "' " &
                                        "AND CARPETA in (" & Carpetas & ") " &
                                        "AND PASSUSER='" & TextoSql(Declaraciones.UserInfo.PassUser) & "' " &
                                        "and PRODUCT='" & TextoSql(Declaraciones.UserInfo.Product) & "' " &
                                        "and BBDD='" & TextoSql(Declaraciones.UserInfo.DataBase) & "' " &
                                        "order by CARPETA,NOMBRE", True, "YOUR_WEBDS_KEY", "Consultas", Declaraciones.UserInfo.DataBase)


            If ddsConsultas.Tables("Consultas").Rows.Count > 0 Then
                ' Columns are cleared so the grid rebuilds them from the new DataView.
                GridView1.Columns.Clear()
                Dim dv As DataView = New DataView(ddsConsultas.Tables("Consultas"))
                GdConsulta.DataSource = dv
                GridView1.BestFitColumns()
            End If


        Catch ex As Exception
            XtraMessageBox.Show("Error cargando consultas:" & vbCrLf & ex.Message, "Simmix", MessageBoxButtons.OK)
            Exit Sub
        End Try
    End Sub

    ''' <summary>
    ''' Exports every query in the selected folders. It creates the target folders, re-queries the
    ''' rows, and then loads and generates each one in turn while advancing the progress dialog.
    ''' </summary>
    Private Sub BtnCubeExcel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtnCubeExcel.ItemClick

        Dim Contenido As String
        Dim k As Integer
        Dim AccionSql As String

        If RadioGroup2.SelectedIndex = 0 Then
            Contenido = "Expand"
        Else
            Contenido = "Collapse"
        End If

        exportConsulta.SinExportar = False



        If chkSoloValores.Enabled Then
            exportConsulta.SoloValores = chkSoloValores.Checked
        End If

        ' An empty root would make UBICACION a bare relative path, so the default "Informes\"
        ' folder is used instead.
        If Declaraciones.UserInfo.rutaExportacionesCadena = "" Then
            Declaraciones.UserInfo.rutaExportacionesCadena = Path & "Informes\"
        End If

        If Not exportConsulta.SinExportar Then
            Try
                ' Each file is written under root\folder\, so the root and one subfolder per
                ' selected folder must exist before any export runs.
                If Not My.Computer.FileSystem.DirectoryExists(Declaraciones.UserInfo.rutaExportacionesCadena) Then
                    My.Computer.FileSystem.CreateDirectory(Declaraciones.UserInfo.rutaExportacionesCadena)
                End If

                For k = 0 To (ChListCarpetas.SelectedItems.Count - 1)
                    If Not My.Computer.FileSystem.DirectoryExists(Declaraciones.UserInfo.rutaExportacionesCadena & ChListCarpetas.SelectedItems.Item(k).ToString) Then
                        My.Computer.FileSystem.CreateDirectory(Declaraciones.UserInfo.rutaExportacionesCadena & ChListCarpetas.SelectedItems.Item(k).ToString)
                    End If
                Next


            Catch ex As Exception
                ' Any directory failure stops the whole batch before anything is exported.
                XtraMessageBox.Show("Error al crear los directorios de exportación." & vbCrLf & "Verifique que existe la unidad donde se generarán los informes.", "Simmix", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Exit Sub
            End Try
        End If

        Dim Carpetas As String = ""

        For i As Integer = 0 To (ChListCarpetas.SelectedItems.Count - 1)
            Carpetas += "'" & TextoSql(ChListCarpetas.SelectedItems.Item(i).ToString) & "',"
        Next

        If Carpetas <> "" Then Carpetas = Carpetas.Remove(Carpetas.Length - 1, 1)

        Dim extension As String

        If RadioGroup1.SelectedIndex = 0 Then
            extension = "'.xls'"
        Else
            If Not Declaraciones.UserInfo.accesoCCube Then
                extension = "'.pelravelCube'"
            Else
                extension = "'.cube'"
            End If
        End If

        ' Same query as in cargarConsultas, re-run here so the export uses the current selection
        ' and path rather than the rows shown in the grid.
        AccionSql = "SELECT " &
                    "CARPETA,NOMBRE," &
                    "'" & TextoSql(Declaraciones.UserInfo.rutaExportacionesCadena) & "'+CARPETA+'\'+NOMBRE+" & extension & " as UBICACION " &
                    "from administracionOnline.dbo.usrconsultasOnline_7 " &
                    "where " &
                    "IDUSER='" & TextoSql(Declaraciones.UserInfo.IdUser) & "' " &
                    "AND CARPETA in (" & Carpetas & ") " &
                    "AND PASSUSER='" & TextoSql(Declaraciones.UserInfo.PassUser) & "' " &
                    "and PRODUCT='" & TextoSql(Declaraciones.UserInfo.Product) & "' " &
                    "and BBDD='" & TextoSql(Declaraciones.UserInfo.DataBase) & "' " &
                    "order by CARPETA,NOMBRE"

        Dim ds As New DataSet
        ds = WebDs.MyReader(AccionSql, True, "YOUR_WEBDS_KEY", "Table", Declaraciones.UserInfo.DataBase)

        ' The maximum is one step per query plus one for "Finalizando...": with 3 queries the bar
        ' has 4 steps and PerformStep is called 4 times.
        MostrarProgressBar("Simmix", "Exportando consultas...", ds.Tables("Table").Rows.Count + 1, Me, 0, False)

        Dim NumeroFichero As Integer = 1

        For Each rowConsulta As DataRow In ds.Tables("Table").Rows

            Export.PerformStep("Exportando consulta " & NumeroFichero & " de " & ds.Tables("Table").Rows.Count)

            ' Each query is loaded first, with its position and the total, so that the generation
            ' call below works on it.
            Call frmConsultas.CargarConsulta(rowConsulta("CARPETA").ToString, rowConsulta("NOMBRE").ToString, True, NumeroFichero, ds.Tables("Table").Rows.Count)

            exportConsulta.Carpeta = rowConsulta("CARPETA").ToString
            exportConsulta.Consulta = rowConsulta("NOMBRE").ToString
            exportConsulta.Ruta = rowConsulta("UBICACION").ToString
            ' RadioGroup2 index 0 means expanded output, any other index collapsed.
            If RadioGroup2.SelectedIndex = 0 Then
                exportConsulta.Expand = True
            Else
                exportConsulta.Expand = False
            End If

            If chkSoloValores.Enabled Then
                exportConsulta.SoloValores = chkSoloValores.Checked
            End If

            ' Generation is triggered through the other form's button handler, reusing the current
            ' click's sender and arguments.
            Call frmSeleccion_new.barBtnGenerarDev_ItemClick(sender, e)

            NumeroFichero += 1

        Next

        Export.PerformStep("Finalizando...")
        Cursor.Current = Cursors.WaitCursor

        ' After the loop Ruta holds the last exported file's location; with no rows it keeps
        ' whatever value it had before, which chooses the fourth LimpiarVentana argument.
        If exportConsulta.Ruta <> "" Then
            frmSeleccion_new.LimpiarVentana(False, False, False, True, 0, 0)
        Else
            frmSeleccion_new.LimpiarVentana(False, False, False, False, 0, 0)
        End If

        ' The progress dialog is closed only here, after every query has been processed.
        frmProgressDialog.Close()
        Cursor.Current = Cursors.Default

        XtraMessageBox.Show("Proceso de generación de informes en cadena concluido.", "Simmix", MessageBoxButtons.OK, MessageBoxIcon.Information)
    End Sub

    ''' <summary>
    ''' Switches between Excel (index 0) and cube output, updating the button image, its enabled
    ''' state and the "only values" checkbox, then reloads the grid once loading has finished.
    ''' </summary>
    Private Sub RadioGroup1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioGroup1.SelectedIndexChanged

        Dim tipoFichero As String

        If RadioGroup1.SelectedIndex = 0 Then
            BtnCubeExcel.ImageIndex = 0
            tipoFichero = "'.xls'"
            If Declaraciones.UserInfo.ExpExcel Then
                ' The button needs both the Excel permission and at least one grid row.
                BtnCubeExcel.Enabled = (GridView1.RowCount <> 0)
            Else
                BtnCubeExcel.Enabled = False
            End If

            ' The checkbox is reset to unchecked and is only shown for Excel output.
            chkSoloValores.Checked = False
            chkSoloValores.Visible = True

        Else
            BtnCubeExcel.ImageIndex = 1
            If Not Declaraciones.UserInfo.accesoCCube Then
                tipoFichero = "'.pelravelCube'"
            Else
                tipoFichero = "'.cube'"
            End If
            ' In cube mode the button is only ever disabled here, never enabled; it stays as it
            ' was when the grid has rows.
            If GridView1.RowCount = 0 Then BtnCubeExcel.Enabled = False

            chkSoloValores.Visible = False
        End If

        If CargandoExport = False Then Me.cargarConsultas(tipoFichero)

    End Sub

    ''' <summary>
    ''' Lets the user choose a new export root and saves it as the user's RUTAEXPORTCADENA option.
    ''' </summary>
    Private Sub SimpleButton1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SimpleButton1.Click

        Try

            Dim folderBrowser As New System.Windows.Forms.FolderBrowserDialog
            folderBrowser.ShowNewFolderButton = True


            If folderBrowser.ShowDialog = Windows.Forms.DialogResult.OK Then
                ' The old option row is deleted before inserting, so one row per user, product and
                ' database holds the path.
                WebDs.MyReader("DELETE FROM administracionOnline.dbo.usrOpcionesOnline WHERE Iduser='" & TextoSql(Declaraciones.UserInfo.IdUser) & "' and passuser='" & TextoSql(Declaraciones.UserInfo.PassUser) & "' and product='" & TextoSql(Declaraciones.UserInfo.Product) & "' and bbdd='" & TextoSql(Declaraciones.UserInfo.DataBase) & "' and Tipo='RUTAEXPORTCADENA'", False, "YOUR_WEBDS_KEY", "Table", Declaraciones.UserInfo.DataBase)
                ' The path is saved with a trailing backslash so it joins directly with folder
                ' names when locations are built.
                WebDs.MyReader("INSERT INTO administracionOnline.dbo.usrOpcionesOnline VALUES ('" & TextoSql(Declaraciones.UserInfo.IdUser) & "','" & TextoSql(Declaraciones.UserInfo.PassUser) & "','" & TextoSql(Declaraciones.UserInfo.Product) & "','" & TextoSql(Declaraciones.UserInfo.DataBase) & "','RUTAEXPORTCADENA','" & TextoSql(folderBrowser.SelectedPath) & "\') ", False, "YOUR_WEBDS_KEY", "Table", Declaraciones.UserInfo.DataBase)
                lblRuta.Text = folderBrowser.SelectedPath & "\"
                Declaraciones.UserInfo.rutaExportacionesCadena = folderBrowser.SelectedPath & "\"
            End If

        Catch ex As Exception
            MsgBox(ex.Message, vbExclamation + vbOKOnly, Me.Text)
            Exit Sub
        End Try
    End Sub

    ''' <summary>
    ''' Doubles single quotes so values stay inside their SQL string literals, e.g. O'Neil becomes
    ''' O''Neil; Nothing becomes an empty string.
    ''' </summary>
    Private Function TextoSql(ByVal valor As String) As String
        If valor Is Nothing Then Return ""
        Return valor.Replace("'", "''")
    End Function
End Class
