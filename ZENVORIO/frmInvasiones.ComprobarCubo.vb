' Builds the brand popup menu for the efficiency report and keeps the cube layout strings in
' VarCubo in step with the form's layout panels. The report title is computed from the latest
' loaded date and average working days, and a cube is generated synchronously according to the
' current report type. ComprobarCubo writes VarCubo.VarCuboV, VarCuboH, VarCuboF and VarCuboM as
' quoted, comma-joined control names. EliminarDimensionesTiempoYMedidas expects that same format,
' because it removes whole quoted names together with their separating commas.
' CalcularTituloReport also sets the form fields fechaUltimaMat, diasTranscurridos, diasFaltan and
' diasTotales as a side effect.
Imports DevExpress.Office.Utils
Imports System.Windows.Forms.VisualStyles.VisualStyleElement
Imports Nevron.Nov.DocumentModel
Imports DevExpress.Utils
Imports DevExpress.XtraBars
Imports DevExpress.XtraEditors
Imports DevExpress.Spreadsheet
Imports DevExpress.XtraSpreadsheet.Model.DigitalSignatures
Imports DevExpress.XtraEditors.ButtonsPanelControl
Imports DevExpress.Pdf
Imports DevExpress.XtraPrinting.Native
Imports DevExpress.Export
Imports DevExpress.XtraSpreadsheet.Model
Imports DevExpress.Utils.Extensions
Imports DevExpress.XtraPrinting.Native.WebClientUIControl
Imports DevExpress.XtraBars.Docking2010
Imports DevExpress.XtraBars.Docking2010.Base.XtraTabbedMdi
Imports DevExpress.XtraSpreadsheet.Menu
Imports PELRAVEL.MapasCore.Controls
Imports ZENVORIO.Declaraciones
Imports System.Runtime.Remoting.Messaging
Imports DevExpress.XtraEditors.Filtering.Templates
Imports PELRAVEL_Base
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraMap


Partial Public Class frmInvasiones
    Inherits DevExpress.XtraEditors.XtraForm

    ''' <summary>
    ''' Chooses brands from one of three sources, in order. If the brand list box is empty, all
    ''' distinct brands come from the datos table. Otherwise the selected items are used, and if
    ''' nothing is selected, every item in the list. The brands then become either flat buttons or
    ''' letter-group submenus, and the popup opens at the mouse.
    ''' </summary>
    Private Sub BarMenuEfectividad_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs)
        Dim PopUp As New DevExpress.XtraBars.PopupMenu
        With PopUp
            .Manager = BarManager1
            .MenuAppearance.MenuCaption.TextOptions.HAlignment = HorzAlignment.Center
            .ShowCaption = True
        End With
        Dim sql As String
        Dim i As Integer
        Dim j As Integer

        ' Starts with one slot and is resized by ReDim. If the query returns no rows, ReDim
        ' marcas(-1) leaves an empty array, UBound is -1, and the popup opens with no items.
        Dim marcas(0) As String
        Dim nombres(0) As String
        ' Eight captions, indexed 0 to 7, that match the group numbers assigned in the Select Case
        ' below. Each caption is used as both the caption and the tag of its submenu.
        Dim grupos() As String = New String() {"{A B C D}", "{E F G H}", "{I J K L}", "{M N Ñ O}", "{P Q R S}", "{T U V W}", "{X Y Z}", "{Otras}"}
        Dim marcasGrupo() As Integer = New Integer() {0, 0, 0, 0, 0, 0, 0}

        Try

            PopUp.ItemLinks.Clear()

            If Dev_LstMarca.Items.Count = 0 Then
                sql = "Select distinct marca from datos order by marca"
                Dim DS As New DataSet
                ' The query returns one column of distinct brand names, already sorted, so the
                ' buttons appear in alphabetical order.
                DS = PELRAVEL_Base.WebDs.MyReader(sql, True, "YOUR_WEBDS_PASSWORD", "marcas", UserInfo.DataBase)
                ReDim marcas(DS.Tables("marcas").Rows.Count - 1)
                For i = 0 To DS.Tables("marcas").Rows.Count - 1
                    marcas(i) = DS.Tables("marcas").Rows(i).Item(0)
                Next i


            Else
                ' When items are selected, the menu offers only those brands instead of the whole
                ' list.
                If Dev_LstMarca.SelectedItems.Count > 0 Then
                    ReDim marcas(Dev_LstMarca.SelectedItems.Count - 1)
                    For i = 0 To Dev_LstMarca.SelectedItems.Count - 1
                        marcas(i) = Dev_LstMarca.SelectedItems(i).ToString
                    Next
                Else
                    ReDim marcas(Dev_LstMarca.Items.Count - 1)
                    For i = 0 To Dev_LstMarca.Items.Count - 1
                        marcas(i) = Dev_LstMarca.Items(i).ToString
                    Next


                End If

            End If
            ' With 15 or fewer brands (UBound below 15) each brand becomes a direct button. With
            ' more, brands go into up to eight submenus keyed by initial letter.
            If UBound(marcas) < 15 Then
                For i = 0 To UBound(marcas)
                    Dim item_marca = New DevExpress.XtraBars.BarButtonItem

                    ' Every brand button has the same Name, "Marca", which marks its kind; the
                    ' brand itself travels in Tag.
                    item_marca.Tag = marcas(i)
                    item_marca.Caption = marcas(i)
                    item_marca.Name = "Marca"
                    PopUp.AddItem(item_marca)
                Next
            Else
                ' Holds one group index (0 to 7) per brand, at the same position as in marcas. The
                ' index is stored as text and converted back with CDbl when the submenus are
                ' filled.
                ReDim Preserve nombres(UBound(marcas))


                ' Flags which of the eight groups contain at least one brand, so that no empty
                ' submenu is created.
                Dim agrupada(7) As Boolean
                agrupada(0) = False
                agrupada(1) = False
                agrupada(2) = False
                agrupada(3) = False
                agrupada(4) = False
                agrupada(5) = False
                agrupada(6) = False
                agrupada(7) = False
                Dim inicial As String
                For i = 0 To UBound(marcas)
                    ' Takes the first character, uppercases it and decomposes it with FormD, then
                    ' keeps the base letter. For example "ávila" gives "Á", which decomposes to
                    ' "A" plus an accent and so goes to group 0. An initial Ñ likewise decomposes
                    ' to N and lands in group 3. An empty brand name makes Substring throw, which
                    ' the Catch reports.
                    inicial = marcas(i).ToString.Substring(0, 1).ToUpper.Normalize(System.Text.NormalizationForm.FormD).Substring(0, 1)
                    ' The initial is uppercased and stripped of accents. Any other initial, such
                    ' as a digit, goes to the last group.
                    Select Case inicial
                        Case "A", "B", "C", "D"
                            agrupada(0) = True
                            nombres(i) = 0
                        Case "E", "F", "G", "H"
                            agrupada(1) = True
                            nombres(i) = 1
                        Case "I", "J", "K", "L"
                            agrupada(2) = True
                            nombres(i) = 2
                        Case "M", "N", "Ñ", "O"
                            agrupada(3) = True
                            nombres(i) = 3
                        Case "P", "Q", "R", "S"
                            agrupada(4) = True
                            nombres(i) = 4
                        Case "T", "U", "V", "W"
                            agrupada(5) = True
                            nombres(i) = 5
                        Case "X", "Y", "Z"
                            agrupada(6) = True
                            nombres(i) = 6
                        Case Else
                            agrupada(7) = True
                            nombres(i) = 7

                    End Select

                Next

                ' Creates one submenu per non-empty group, in group order. For each group it
                ' rescans every brand, so brands keep their original order inside each submenu.
                For i = 0 To 7

                    If agrupada(i) = True Then

                        Dim item_grupo = New DevExpress.XtraBars.BarSubItem
                        ' CargarSubMenu adds the submenu to PopUp and returns it; the brand
                        ' buttons are then attached to that returned item.
                        item_grupo = CargarSubMenu(PopUp, grupos(i), grupos(i), "Grupo")

                        For j = 0 To UBound(marcas)
                            ' Converts the stored group index back to a number to compare it with
                            ' the current group.
                            If CDbl(nombres(j)) = i Then
                                Dim item_marca = New DevExpress.XtraBars.BarButtonItem

                                item_marca.Tag = marcas(j)
                                item_marca.Caption = marcas(j)
                                item_marca.Name = "Marca"
                                item_grupo.AddItem(item_marca)
                            End If
                        Next
                    End If
                Next


            End If

            ' Opens the menu at the mouse cursor's screen position, after all items are attached.
            PopUp.ShowPopup(Cursor.Position)

        Catch ex As Exception
            ' A failed query or a failure while building the menu is shown in a message box, and
            ' the popup is not opened.
            XtraMessageBox.Show("Error cargando menu marcas efectividad: " & vbCrLf & ex.Message, "Simmix", MessageBoxButtons.OK)
        End Try
    End Sub

    ''' <summary>
    ''' Removes every time dimension from the vertical, horizontal and filter lists and clears all
    ''' measures. Each name is removed twice: first with its trailing comma (a middle or leading
    ''' entry), then bare (the last entry). The quotes make only whole names match.
    ''' </summary>
    Private Sub EliminarDimensionesTiempoYMedidas()
        VarCubo.VarCuboV = VarCubo.VarCuboV.Replace("'Año + Mes',", "").Replace("'Año + Mes'", "")
        VarCubo.VarCuboV = VarCubo.VarCuboV.Replace("'Año / Mes',", "").Replace("'Año / Mes'", "")
        VarCubo.VarCuboV = VarCubo.VarCuboV.Replace("'Trimestre + Mes',", "").Replace("'Trimestre + Mes'", "")
        VarCubo.VarCuboV = VarCubo.VarCuboV.Replace("'Año',", "").Replace("'Año'", "")
        VarCubo.VarCuboV = VarCubo.VarCuboV.Replace("'Mes',", "").Replace("'Mes'", "")
        VarCubo.VarCuboV = VarCubo.VarCuboV.Replace("'Acumulado',", "").Replace("'Acumulado'", "")
        VarCubo.VarCuboV = VarCubo.VarCuboV.Replace("'Mes + Semana',", "").Replace("'Mes + Semana'", "")
        VarCubo.VarCuboV = VarCubo.VarCuboV.Replace("'Semana + Dia',", "").Replace("'Semana + Dia'", "")
        VarCubo.VarCuboV = VarCubo.VarCuboV.Replace("'Dia',", "").Replace("'Dia'", "")

        VarCubo.VarCuboH = VarCubo.VarCuboH.Replace("'Año + Mes',", "").Replace("'Año + Mes'", "")
        VarCubo.VarCuboH = VarCubo.VarCuboH.Replace("'Año / Mes',", "").Replace("'Año / Mes'", "")
        VarCubo.VarCuboH = VarCubo.VarCuboH.Replace("'Trimestre + Mes',", "").Replace("'Trimestre + Mes'", "")
        VarCubo.VarCuboH = VarCubo.VarCuboH.Replace("'Año',", "").Replace("'Año'", "")
        VarCubo.VarCuboH = VarCubo.VarCuboH.Replace("'Mes',", "").Replace("'Mes'", "")
        VarCubo.VarCuboH = VarCubo.VarCuboH.Replace("'Acumulado',", "").Replace("'Acumulado'", "")
        VarCubo.VarCuboH = VarCubo.VarCuboH.Replace("'Mes + Semana',", "").Replace("'Mes + Semana'", "")
        VarCubo.VarCuboH = VarCubo.VarCuboH.Replace("'Semana + Dia',", "").Replace("'Semana + Dia'", "")
        VarCubo.VarCuboH = VarCubo.VarCuboH.Replace("'Dia',", "").Replace("'Dia'", "")

        VarCubo.VarCuboF = VarCubo.VarCuboF.Replace("'Año + Mes',", "").Replace("'Año + Mes'", "")
        VarCubo.VarCuboF = VarCubo.VarCuboF.Replace("'Año / Mes',", "").Replace("'Año / Mes'", "")
        VarCubo.VarCuboF = VarCubo.VarCuboF.Replace("'Trimestre + Mes',", "").Replace("'Trimestre + Mes'", "")
        VarCubo.VarCuboF = VarCubo.VarCuboF.Replace("'Año',", "").Replace("'Año'", "")
        VarCubo.VarCuboF = VarCubo.VarCuboF.Replace("'Mes',", "").Replace("'Mes'", "")
        VarCubo.VarCuboF = VarCubo.VarCuboF.Replace("'Acumulado',", "").Replace("'Acumulado'", "")
        VarCubo.VarCuboF = VarCubo.VarCuboF.Replace("'Mes + Semana',", "").Replace("'Mes + Semana'", "")
        VarCubo.VarCuboF = VarCubo.VarCuboF.Replace("'Semana + Dia',", "").Replace("'Semana + Dia'", "")
        VarCubo.VarCuboF = VarCubo.VarCuboF.Replace("'Dia',", "").Replace("'Dia'", "")

        ' Removing a bare last name can leave a trailing comma. For example, "'Provincia','Mes'"
        ' becomes "'Provincia',", and TrimEnd turns it into "'Provincia'".
        VarCubo.VarCuboV = VarCubo.VarCuboV.TrimEnd(","c)
        VarCubo.VarCuboH = VarCubo.VarCuboH.TrimEnd(","c)
        VarCubo.VarCuboF = VarCubo.VarCuboF.TrimEnd(","c)

        ' Measures are dropped entirely rather than filtered by name.
        VarCubo.VarCuboM = ""
    End Sub

    ''' <summary>
    ''' Returns a title such as "Incto. &lt;month&gt; dia 11 de 21". It uses the newest matrix_asm
    ''' date with MMES &gt; 0 and province-averaged working days for that month. When nothing is
    ''' found, or any step throws, it returns an empty string; fields set before the failure keep
    ''' their new values.
    ''' </summary>
    Private Function CalcularTituloReport() As String
        Dim TxtAModificar As String = ""
        Dim sql As String = ""
        Dim ds As New DataSet

        Try

            sql = "SELECT Max(fecha) AS dia, "
            sql = sql & "Year(Max(fecha)) AS año, "
            sql = sql & "Month(Max(fecha)) AS mes "
            sql = sql & "FROM matrix_asm m "
            sql = sql & "WHERE MMES > 0 "


            ds = PELRAVEL_Base.WebDs.MyReader(sql, True, "YOUR_WEBDS_PASSWORD", "Table", UserInfo.DataBase)

            If ds.Tables.Item("Table").Rows.Count > 0 Then
                ' Stores the newest date in the form field fechaUltimaMat. This date is the end of
                ' the "elapsed" range in the working-days query.
                fechaUltimaMat = Convert.ToDateTime(ds.Tables.Item("Table").Rows(0).Item("dia").ToString).ToShortDateString
                Dim año As Integer = Convert.ToInt32(ds.Tables.Item("Table").Rows(0).Item("año").ToString)
                Dim mes As Integer = Convert.ToInt32(ds.Tables.Item("Table").Rows(0).Item("mes").ToString)

                ' Works out the first and last day of the newest month. The last day is the first
                ' of the next month minus one day, so month 2 of a leap year ends on day 29.
                Dim fechaMes As DateTime = New DateTime(año, mes, 1)
                Dim fechaFinMes As DateTime = fechaMes.AddMonths(1).AddDays(-1)


                ' Builds the dates as yyyyMMdd text for the SQL literals, padding month and day to
                ' two digits. For example, month 3 day 5 gives "0305" after the year.
                Dim strFecIni As String = fechaMes.Year.ToString & fechaMes.Month.ToString.PadLeft(2, "0") & fechaMes.Day.ToString.PadLeft(2, "0")
                Dim strFecFin As String = fechaFinMes.Year.ToString & fechaFinMes.Month.ToString.PadLeft(2, "0") & fechaFinMes.Day.ToString.PadLeft(2, "0")
                Dim strFecUltiMat As String = fechaUltimaMat.Year.ToString & fechaUltimaMat.Month.ToString.PadLeft(2, "0") & fechaUltimaMat.Day.ToString.PadLeft(2, "0")


                ' Uses the territory province filter if one is set. Otherwise it builds a list
                ' from the first two characters of each province list item, but only when the list
                ' has fewer than 52 items. With 52 or more, the list stays empty and no IDPROV
                ' filter is applied.
                Dim provincias As String = VarTerritorio.Var_Provincia
                If provincias = "" Then
                    If Dev_LstProvincia.Items.Count < 52 Then
                        For i = 0 To Dev_LstProvincia.Items.Count - 1
                            If provincias.Length > 0 Then provincias = provincias & ","

                            provincias = provincias & Dev_LstProvincia.Items(i).ToString.Substring(0, 2)
                        Next
                    End If
                End If

                ' Subquery a sums working days per province from the month start to the newest
                ' date, and b sums them to the month end. The join averages elapsed, remaining (b
                ' − a) and total days across provinces. Multiplying by 1.0 forces a decimal
                ' average before ROUND. For example, elapsed 10 and 12 with totals 21 and 21 give
                ' 11, 10 and 21.
                sql = "Select round(AVG(dt * 1.0),0) as mediaDt, "
                sql = sql & "round(Avg((b.dtotales - a.dt)* 1.0),0) AS mediaDf, "
                sql = sql & "round(avg(b.dtotales * 1.0),0) as mediaTotal "
                sql = sql & "from ("
                sql = sql & "SELECT idprov, Sum(laborable) AS dt "
                sql = sql & "FROM [administracionOnline].dbo.diaslaborables "
                sql = sql & "WHERE fecha BETWEEN '" & strFecIni & "' AND '" & strFecUltiMat & "' "
                ' The same province filter is applied to both subqueries, so both sides of the
                ' join cover the same provinces.
                If provincias <> "" Then sql = sql & "and IDPROV in (" & provincias & ")"
                sql = sql & "GROUP BY idprov) a, "
                sql = sql & "("
                sql = sql & "SELECT idprov, Sum(laborable) AS dtotales "
                sql = sql & "FROM [administracionOnline].dbo.diaslaborables "
                sql = sql & "WHERE fecha BETWEEN '" & strFecIni & "' AND '" & strFecFin & "' "
                If provincias <> "" Then sql = sql & "and IDPROV in (" & provincias & ") "
                sql = sql & "GROUP BY idprov) b "
                sql = sql & "where a.IDPROV = b.IDPROV "

                ds.Clear()
                ds = PELRAVEL_Base.WebDs.MyReader(sql, True, "YOUR_WEBDS_PASSWORD", "Table", UserInfo.DataBase)
                If ds.Tables(0).Rows.Count > 0 Then
                    ' An aggregate without GROUP BY returns a row even when the join matches
                    ' nothing. In that case the averages are DBNull, CInt throws, and the Catch
                    ' leaves the title empty.
                    diasTranscurridos = CInt(ds.Tables(0).Rows(0).Item("mediaDt"))
                    diasFaltan = CInt(ds.Tables(0).Rows(0).Item("mediaDf"))
                    diasTotales = CInt(ds.Tables(0).Rows(0).Item("mediaTotal"))

                    ' The month name comes from GetMesName, using the month of the newest date.
                    TxtAModificar = "Incto. " & GetMesName(fechaUltimaMat.Month) & " dia " & diasTranscurridos & " de " & diasTotales & " "
                End If
            End If

        Catch ex As Exception

        End Try

        CalcularTituloReport = TxtAModificar
    End Function

    ''' <summary>
    ''' Rebuilds the four VarCubo strings from the Names of the child controls in IC.Vertical,
    ''' IC.Horizontal, IC.Filtros and IC.Medidas_Ex, in control order. For example, controls named
    ''' Provincia and Año give "'Provincia','Año'". A panel with no controls leaves its string
    ''' empty.
    ''' </summary>
    Public Sub ComprobarCubo()
        Dim i As Integer

        VarCubo.VarCuboV = ""
        VarCubo.VarCuboH = ""
        VarCubo.VarCuboF = ""
        VarCubo.VarCuboM = ""

        For i = 0 To IC.Vertical.Controls.Count - 1
            VarCubo.VarCuboV = VarCubo.VarCuboV & "'" & IC.Vertical.Controls(i).Name & "',"
        Next
        ' Strips the comma left by the last appended name; the check stops Substring from running
        ' on an empty string.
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
    ''' Runs the cube generator that matches the current report in informe, passing the
    ''' exportConsulta settings. The increment generator is used for other reports when
    ''' esBtnIncremento is set. Exceptions are passed on to the caller.
    ''' </summary>
    Private Sub generarCuboSincrono()
        Dim Generado As Boolean = False
        Try
            Select Case informe
                Case "InfResumen"
                    ' The name passed to the generator differs from the informe value here and for
                    ' InfPumpOut, and the strings are used exactly as written.
                    If GenerarCubosDev.GenerarCuboDetOtrosDev("InfResumido", exportConsulta.Carpeta, exportConsulta.Consulta, exportConsulta.Ruta, exportConsulta.Expand, exportConsulta.SinExportar) = False Then
                        Generado = True
                    End If

                Case "InfPumpIn"
                    If GenerarCubosDev.GenerarCuboDetalladoDev("InfPumpIn", exportConsulta.Carpeta, exportConsulta.Consulta, exportConsulta.Ruta, exportConsulta.Expand, exportConsulta.SinExportar) = False Then
                        Generado = True
                    End If

                Case "InfPumpOut"
                    If GenerarCubosDev.GenerarCuboDetOtrosDev("InfPumOut", exportConsulta.Carpeta, exportConsulta.Consulta, exportConsulta.Ruta, exportConsulta.Expand, exportConsulta.SinExportar) = False Then
                        Generado = True
                    End If

                Case "Población"
                    ' For Población, Expand is passed as text, together with two extra False
                    ' flags.
                    If GenerarCubosDev.GenerarCuboDev("Población", exportConsulta.Carpeta, exportConsulta.Consulta, exportConsulta.Ruta, CStr(exportConsulta.Expand), exportConsulta.SinExportar, False, False) = False Then
                        Generado = True
                    End If

                Case Else
                    If esBtnIncremento = True Then
                        If GenerarCubosDev.GenerarCuboIncrementoDev("", "", exportConsulta.Carpeta, exportConsulta.Consulta, exportConsulta.Ruta, exportConsulta.Expand, exportConsulta.SinExportar) = False Then
                            Generado = True
                        End If
                    Else
                        If GenerarCubosDev.GenerarCuboDev("", "", exportConsulta.Carpeta, exportConsulta.Consulta, exportConsulta.Ruta, exportConsulta.Expand, exportConsulta.SinExportar, False) = False Then
                            Generado = True
                        End If
                    End If

            End Select

            ' Generado is set when the chosen generator returns False. The grid is collapsed only
            ' when it returned True and the report is not Población.
            If Generado = False Then
                If informe <> "Población" Then
                    GenerarCubosDev.Pgrid.CollapseAll()
                End If
            End If

        Catch ex As Exception
            Throw ex

        End Try
    End Sub

    ''' <summary>
    ''' Adds one button to the popup, with the given tag, caption and name, in the same way as the
    ''' brand buttons are built inline in the efficiency menu.
    ''' </summary>
    Private Sub CargarBotones(ByRef PopUp As DevExpress.XtraBars.PopupMenu, MyTag As String, MyCaption As String, MyName As String)

        Dim item As New DevExpress.XtraBars.BarButtonItem

        item.Tag = MyTag
        item.Caption = MyCaption
        item.Name = MyName
        PopUp.AddItem(item)

    End Sub

End Class
