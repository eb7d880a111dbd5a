' Keeps a user's saved selection sets ("consultas") grouped in folders, stored as rows of
' administracionOnline.dbo.usrconsultasOnline_7 keyed by IDUSER, PASSUSER, PRODUCT, BBDD, CARPETA
' and NOMBRE. On load the form lists the distinct folders, and picking a folder lists the query
' names stored in it. GrabarConsulta reads the current selections from frmSeleccion_new and from
' the VarProducto, VarTerritorio, VarCanales, VarCubo and VarEficiencia modules and inserts one
' row. If a row with the same key exists, it deletes that row first, after the user confirms.
' CargarConsulta reads a row into UserInfo.Consulta and pushes each value back into the matching
' list box or cube panel of frmSeleccion_new. Every statement is SQL text built by concatenation,
' with key values passed through SqlTexto and selection strings carrying their single quotes as
' double quotes.
Imports PELRAVEL_Base

Public Class frmConsultas


    ''' <summary>
    ''' Set to True while CargarConsulta fills the selectors on frmSeleccion_new, and set back to
    ''' False on the success path, in the Catch and again after the Try, so it ends False whatever
    ''' happens.
    ''' </summary>
    Dim cargando As Boolean = False


    ''' <summary>
    ''' Turns the value into text with CStr and doubles each apostrophe so it can sit inside a
    ''' single-quoted SQL literal, e.g. O'Neil becomes O''Neil. Callers pass strings and also list
    ''' SelectedItem objects.
    ''' </summary>
    Private Function SqlTexto(ByVal valor As Object) As String
        Return Replace(CStr(valor), "'", "''")
    End Function

    ''' <summary>
    ''' Adds the folder only to the on-screen list and writes nothing to the database. Folders exist
    ''' only as CARPETA values of saved rows, so a new folder survives a reload of
    ''' CargarConsultasUsuario only once a query has been saved into it.
    ''' </summary>
    Private Sub Dev_btnAddCarpeta_Click(sender As Object, e As EventArgs) Handles Dev_btnAddCarpeta.Click
        If Dev_txtCarpeta.Text = "" Then
            MsgBox("Debe escribir un nombre de carpeta", vbExclamation, "Simmix")
            Exit Sub
        End If
        ' IndexOf returns -1 when a character is absent, so each Not(... = -1) is True when one of
        ' < > / \ appears in the name. Or evaluates all four tests, which has no side effect here.
        If Not (Dev_txtCarpeta.Text.IndexOf("<") = -1) Or Not (Dev_txtCarpeta.Text.IndexOf(">") = -1) Or Not (Dev_txtCarpeta.Text.IndexOf("/") = -1) Or Not (Dev_txtCarpeta.Text.IndexOf("\") = -1) Then
            MsgBox("Debe escribir un nombre de carpeta sin caracteres prohibidos", vbExclamation, "Simmix")
            Exit Sub
        End If
        ' Duplicate names are not checked, so the same folder text can appear twice in the list.
        Dev_LstCarpetas.Items.Add(Dev_txtCarpeta.Text)
    End Sub


    ''' <summary>
    ''' Only rejects the four characters here. An empty name is caught inside GrabarConsulta, and
    ''' only when no existing query is selected, because a selected query's name takes priority over
    ''' the text box.
    ''' </summary>
    Private Sub Dev_btnAddConsulta_Click(sender As Object, e As EventArgs) Handles Dev_btnAddConsulta.Click
        If Not (Dev_txtConsulta.Text.IndexOf("<") = -1) Or Not (Dev_txtConsulta.Text.IndexOf(">") = -1) Or Not (Dev_txtConsulta.Text.IndexOf("/") = -1) Or Not (Dev_txtConsulta.Text.IndexOf("\") = -1) Then
            MsgBox("Debe escribir un nombre de consulta sin caracteres prohibidos", vbExclamation, "Simmix")
            Exit Sub
        End If
        GrabarConsulta()
    End Sub
    ''' <summary>
    ''' Blanks the covered UserInfo.Consulta fields before a row is copied in, so a lookup that
    ''' finds no row does not leave those fields holding values from an earlier query.
    ''' </summary>
    Private Sub BorrarRegistroConsultausuario()
        UserInfo.Consulta.BTNTIEMPOS = ""
        UserInfo.Consulta.ANODESDE = ""
        UserInfo.Consulta.MESDESDE = ""
        UserInfo.Consulta.ANOHASTA = ""
        UserInfo.Consulta.MESHASTA = ""
        UserInfo.Consulta.MERCADO = ""
        UserInfo.Consulta.SEGMENTO = ""
        UserInfo.Consulta.SUBSEGMENTO = ""
        UserInfo.Consulta.MARCA = ""
        UserInfo.Consulta.MODELO = ""
        UserInfo.Consulta.MODELYEAR = ""
        UserInfo.Consulta.ANIOSERIE = ""
        UserInfo.Consulta.MESSERIE = ""
        UserInfo.Consulta.BODYTYPE = ""
        UserInfo.Consulta.NUMPUERTAS = ""
        UserInfo.Consulta.TRACCION = ""
        UserInfo.Consulta.FUEL = ""
        UserInfo.Consulta.CO2 = ""
        UserInfo.Consulta.CC = ""
        UserInfo.Consulta.NUMCILINDROS = ""
        UserInfo.Consulta.CV = ""
        UserInfo.Consulta.CAMBIO = ""
        UserInfo.Consulta.PESO = ""
        UserInfo.Consulta.PRECIO = ""
        UserInfo.Consulta.PRECIODESCUENTO = ""
        UserInfo.Consulta.VERSION = ""
        UserInfo.Consulta.TOTALPRODUCTO = ""
        UserInfo.Consulta.TOTALTERRITORIO = ""
        UserInfo.Consulta.REGION = ""
        UserInfo.Consulta.AREAMANAGER = ""
        UserInfo.Consulta.ZONA = ""
        UserInfo.Consulta.CONCESION = ""
        UserInfo.Consulta.PROVINCIA = ""
        UserInfo.Consulta.MUNICIPIO = ""
        UserInfo.Consulta.CP = ""
        UserInfo.Consulta.CANAL = ""
        UserInfo.Consulta.SUBCANAL = ""
        UserInfo.Consulta.TIPOMATRICULA = ""
        UserInfo.Consulta.ACTIVIDAD = ""
        UserInfo.Consulta.SERVICIO = ""
        UserInfo.Consulta.CUBOV = ""
        UserInfo.Consulta.CUBOH = ""
        UserInfo.Consulta.CUBOF = ""
        UserInfo.Consulta.CUBOM = ""
    End Sub
    ''' <summary>
    ''' Rebuilds the selection window from one saved row. It clears the window through
    ''' LimpiarVentana (the only use of esBatch, indice and total), fetches the row and copies every
    ''' column into UserInfo.Consulta. It then restores the time mode, then each selector list, then
    ''' the two total buttons and the cube panels. Finally it records the loaded query's
    ''' description, footer and cube strings on frmSeleccion_new. With no matching row, the window
    ''' stays cleared and only the closing steps after the Try run.
    ''' </summary>
    Public Sub CargarConsulta(ByVal carpeta As String, ByVal consulta As String, Optional ByVal esBatch As Boolean = False, Optional ByVal indice As Integer = 0, Optional ByVal total As Integer = 0)
        frmSeleccion_new.LimpiarVentana(True, False, False, esBatch, indice, total)
        ' Matches on the same six key columns that save, rename and delete use, so a saved query
        ' is identified by user, password, product, database, folder and name together.
        Dim myQuery As String = "SELECT * from administracionOnline.dbo.usrconsultasOnline_7 WHERE IDUSER='" + SqlTexto(UserInfo.IdUser) + "' AND CARPETA='" + SqlTexto(carpeta) + "' AND NOMBRE='" + SqlTexto(consulta) + "' AND PASSUSER='" + SqlTexto(UserInfo.PassUser) + "' and PRODUCT='" + SqlTexto(UserInfo.Product) + "' and BBDD='" + SqlTexto(UserInfo.DataBase) & "'"
        Try
            Dim Myds As New DataSet
            ' In every call shown, MyReader gets True as its second argument when a DataSet is
            ' read back and False for DELETE, INSERT and UPDATE statements; results are read from
            ' the table named "Table".
            Myds = WebDs.MyReader(myQuery, True, "<WEBDS_KEY>", "Table", UserInfo.DataBase)
            ' Runs only after the fetch returned. If MyReader throws, control goes to the Catch
            ' and UserInfo.Consulta keeps whatever it held before.
            BorrarRegistroConsultausuario()

            ' Only row 0 is read, so if several rows share the key, the first one returned wins.
            If Myds.Tables("Table").Rows.Count > 0 Then
                ' Each stored string had its single quotes turned into double quotes by
                ' GrabarConsulta, and this Replace turns them back, e.g. a stored "FORD","SEAT"
                ' becomes 'FORD','SEAT', the quoted form CargarObjetoFromConsulta splits on.
                UserInfo.Consulta.BTNTIEMPOS = Replace(Myds.Tables("Table").Rows(0)("BTNTIEMPOS"), """", "'")
                UserInfo.Consulta.ANODESDE = Replace(Myds.Tables("Table").Rows(0)("ANODESDE"), """", "'")
                UserInfo.Consulta.MESDESDE = Replace(Myds.Tables("Table").Rows(0)("MESDESDE"), """", "'")
                UserInfo.Consulta.ANOHASTA = Replace(Myds.Tables("Table").Rows(0)("ANOHASTA"), """", "'")
                UserInfo.Consulta.MESHASTA = Replace(Myds.Tables("Table").Rows(0)("MESHASTA"), """", "'")
                UserInfo.Consulta.MERCADO = Replace(Myds.Tables("Table").Rows(0)("MERCADO"), """", "'")
                UserInfo.Consulta.SEGCC = Replace(Myds.Tables("Table").Rows(0)("SEGCC"), """", "'")
                UserInfo.Consulta.SEGMENTO = Replace(Myds.Tables("Table").Rows(0)("SEGMENTO"), """", "'")
                UserInfo.Consulta.SUBSEGMENTO = Replace(Myds.Tables("Table").Rows(0)("SUBSEGMENTO"), """", "'")
                UserInfo.Consulta.MARCA = Replace(Myds.Tables("Table").Rows(0)("MARCA"), """", "'")
                UserInfo.Consulta.MODELO = Replace(Myds.Tables("Table").Rows(0)("MODELO"), """", "'")
                UserInfo.Consulta.MODELYEAR = Replace(Myds.Tables("Table").Rows(0)("MODELYEAR"), """", "'")
                UserInfo.Consulta.ANIOSERIE = Replace(Myds.Tables("Table").Rows(0)("ANIOSERIE"), """", "'")
                UserInfo.Consulta.MESSERIE = Replace(Myds.Tables("Table").Rows(0)("MESSERIE"), """", "'")
                UserInfo.Consulta.BODYTYPE = Replace(Myds.Tables("Table").Rows(0)("BODYTYPE"), """", "'")
                UserInfo.Consulta.NUMPUERTAS = Replace(Myds.Tables("Table").Rows(0)("NUMPUERTAS"), """", "'")
                UserInfo.Consulta.TRACCION = Replace(Myds.Tables("Table").Rows(0)("TRACCION"), """", "'")
                UserInfo.Consulta.FUEL = Replace(Myds.Tables("Table").Rows(0)("FUEL"), """", "'")
                UserInfo.Consulta.CO2 = Replace(Myds.Tables("Table").Rows(0)("CO2"), """", "'")
                UserInfo.Consulta.CC = Replace(Myds.Tables("Table").Rows(0)("CC"), """", "'")
                UserInfo.Consulta.NUMCILINDROS = Replace(Myds.Tables("Table").Rows(0)("NUMCILINDROS"), """", "'")
                UserInfo.Consulta.CV = Replace(Myds.Tables("Table").Rows(0)("CV"), """", "'")
                UserInfo.Consulta.CAMBIO = Replace(Myds.Tables("Table").Rows(0)("CAMBIO"), """", "'")
                UserInfo.Consulta.PESO = Replace(Myds.Tables("Table").Rows(0)("PESO"), """", "'")
                UserInfo.Consulta.PRECIO = Replace(Myds.Tables("Table").Rows(0)("PRECIO"), """", "'")
                UserInfo.Consulta.PRECIODESCUENTO = Replace(Myds.Tables("Table").Rows(0)("PRECIODESCUENTO"), """", "'")
                UserInfo.Consulta.VERSION = Replace(Myds.Tables("Table").Rows(0)("VERSION"), """", "'")
                UserInfo.Consulta.TOTALPRODUCTO = Replace(Myds.Tables("Table").Rows(0)("TOTALPRODUCTO"), """", "'")
                UserInfo.Consulta.TOTALTERRITORIO = Replace(Myds.Tables("Table").Rows(0)("TOTALTERRITORIO"), """", "'")
                UserInfo.Consulta.REGION = Replace(Myds.Tables("Table").Rows(0)("REGION"), """", "'")
                ' The column is named AMANAGER while the property is AREAMANAGER; the insert in
                ' GrabarConsulta writes this value as its last positional column.
                UserInfo.Consulta.AREAMANAGER = Replace(Myds.Tables("Table").Rows(0)("AMANAGER"), """", "'")
                UserInfo.Consulta.ZONA = Replace(Myds.Tables("Table").Rows(0)("ZONA"), """", "'")
                UserInfo.Consulta.CONCESION = Replace(Myds.Tables("Table").Rows(0)("CONCESION"), """", "'")
                UserInfo.Consulta.PROVINCIA = Replace(Myds.Tables("Table").Rows(0)("PROVINCIA"), """", "'")
                UserInfo.Consulta.MUNICIPIO = Replace(Myds.Tables("Table").Rows(0)("MUNICIPIO"), """", "'")
                UserInfo.Consulta.CP = Replace(Myds.Tables("Table").Rows(0)("CP"), """", "'")
                UserInfo.Consulta.CANAL = Replace(Myds.Tables("Table").Rows(0)("CANAL"), """", "'")
                UserInfo.Consulta.SUBCANAL = Replace(Myds.Tables("Table").Rows(0)("SUBCANAL"), """", "'")
                UserInfo.Consulta.TIPOMATRICULA = Replace(Myds.Tables("Table").Rows(0)("TIPOMATRICULA"), """", "'")
                UserInfo.Consulta.ACTIVIDAD = Replace(Myds.Tables("Table").Rows(0)("ACTIVIDAD"), """", "'")
                UserInfo.Consulta.SERVICIO = Replace(Myds.Tables("Table").Rows(0)("SERVICIO"), """", "'")
                UserInfo.Consulta.CUBOV = Replace(Myds.Tables("Table").Rows(0)("CUBOV"), """", "'")
                UserInfo.Consulta.CUBOH = Replace(Myds.Tables("Table").Rows(0)("CUBOH"), """", "'")
                UserInfo.Consulta.CUBOF = Replace(Myds.Tables("Table").Rows(0)("CUBOF"), """", "'")
                UserInfo.Consulta.CUBOM = Replace(Myds.Tables("Table").Rows(0)("CUBOM"), """", "'")
                UserInfo.Consulta.LICENCIAS = Replace(Myds.Tables("Table").Rows(0)("LICENCIAS"), """", "'")
                UserInfo.Consulta.RENTING = Replace(Myds.Tables("Table").Rows(0)("RENTING"), """", "'")
                UserInfo.Consulta.EFICIENCIA = Replace(Myds.Tables("Table").Rows(0)("EFICIENCIA"), """", "'")
                Myds.Tables.Clear()

                ' BTNTIEMPOS holds the code GrabarConsulta derived from the checked period button,
                ' and the string is compared with the integer Case values. Code 0 restores the
                ' four saved dates exactly; 1 to 5 call a preset on frmSeleccion_new; 6 and 7 keep
                ' the saved start but move the end to the current data end.
                Select Case UserInfo.Consulta.BTNTIEMPOS
                    Case 0
                        ' Fixed-date mode: each saved date is selected in its list, and then every
                        ' period button is unchecked so the form shows no preset as active.
                        CargarObjetoFromConsulta(frmSeleccion_new.Dev_LstAñoDesde, UserInfo.Consulta.ANODESDE)
                        CargarObjetoFromConsulta(frmSeleccion_new.Dev_LstMesDesde, UserInfo.Consulta.MESDESDE)
                        CargarObjetoFromConsulta(frmSeleccion_new.Dev_LstAñoHasta, UserInfo.Consulta.ANOHASTA)
                        CargarObjetoFromConsulta(frmSeleccion_new.Dev_LstMesHasta, UserInfo.Consulta.MESHASTA)

                        frmSeleccion_new.BarMesCerrado.Checked = False
                        frmSeleccion_new.BarAñoCerrado.Checked = False
                        frmSeleccion_new.BarAñoMovil.Checked = False
                        frmSeleccion_new.BarAñoCurso.Checked = False
                        frmSeleccion_new.BarMesCurso.Checked = False
                        frmSeleccion_new.BarHastaHoy.Checked = False
                        frmSeleccion_new.BarHastaMesCerrado.Checked = False
                    Case 1
                        ' The preset modes ignore the saved ANODESDE..MESHASTA values; the period
                        ' comes from the frmSeleccion_new method alone.
                        frmSeleccion_new.TiemposMesCerrado()

                    Case 2
                        frmSeleccion_new.TiemposAñoCerrado()
                    Case 3
                        frmSeleccion_new.TiemposAñoMovil()
                    Case 4
                        frmSeleccion_new.TiemposMesEnCurso()
                    Case 5
                        frmSeleccion_new.TiemposAñoEnCurso()
                    Case 6
                        ' Keeps the saved start month and year but takes the end from
                        ' UserInfo.AñoHasta and UserInfo.MesHasta. The month number goes through
                        ' GetMesName so it can match the month text shown in the list. Only
                        ' BarHastaHoy is left checked.
                        CargarObjetoFromConsulta(frmSeleccion_new.Dev_LstAñoDesde, UserInfo.Consulta.ANODESDE)
                        CargarObjetoFromConsulta(frmSeleccion_new.Dev_LstMesDesde, UserInfo.Consulta.MESDESDE)
                        CargarObjetoFromConsulta(frmSeleccion_new.Dev_LstAñoHasta, CStr(UserInfo.AñoHasta))
                        CargarObjetoFromConsulta(frmSeleccion_new.Dev_LstMesHasta, GetMesName(UserInfo.MesHasta))
                        frmSeleccion_new.TiemposHastaDiaHoy()
                        frmSeleccion_new.BarMesCerrado.Checked = False
                        frmSeleccion_new.BarAñoCerrado.Checked = False
                        frmSeleccion_new.BarAñoMovil.Checked = False
                        frmSeleccion_new.BarAñoCurso.Checked = False
                        frmSeleccion_new.BarMesCurso.Checked = False
                        frmSeleccion_new.BarHastaHoy.Checked = True
                        frmSeleccion_new.BarHastaMesCerrado.Checked = False
                    Case 7
                        ' Same as code 6 except that TiemposHastaMesCerrado is applied and only
                        ' BarHastaMesCerrado ends up checked.
                        CargarObjetoFromConsulta(frmSeleccion_new.Dev_LstAñoDesde, UserInfo.Consulta.ANODESDE)
                        CargarObjetoFromConsulta(frmSeleccion_new.Dev_LstMesDesde, UserInfo.Consulta.MESDESDE)
                        CargarObjetoFromConsulta(frmSeleccion_new.Dev_LstAñoHasta, CStr(UserInfo.AñoHasta))
                        CargarObjetoFromConsulta(frmSeleccion_new.Dev_LstMesHasta, GetMesName(UserInfo.MesHasta))
                        frmSeleccion_new.TiemposHastaMesCerrado()
                        frmSeleccion_new.BarMesCerrado.Checked = False
                        frmSeleccion_new.BarAñoCerrado.Checked = False
                        frmSeleccion_new.BarAñoMovil.Checked = False
                        frmSeleccion_new.BarAñoCurso.Checked = False
                        frmSeleccion_new.BarMesCurso.Checked = False
                        frmSeleccion_new.BarHastaHoy.Checked = False
                        frmSeleccion_new.BarHastaMesCerrado.Checked = True
                End Select

                ' Carga de selectores
                cargando = True

                ' Each saved string is parsed and selected in its list. Lists outside the fixed
                ' set named in CargarObjetoFromConsulta are emptied and refilled with just the
                ' saved values.
                CargarObjetoFromConsulta(frmSeleccion_new.Dev_LstLicencias, UserInfo.Consulta.LICENCIAS)
                CargarObjetoFromConsulta(frmSeleccion_new.Dev_LstMercado, UserInfo.Consulta.MERCADO)
                CargarObjetoFromConsulta(frmSeleccion_new.Dev_LstSegCC, UserInfo.Consulta.SEGCC)
                CargarObjetoFromConsulta(frmSeleccion_new.Dev_LstSegmento, UserInfo.Consulta.SEGMENTO)
                CargarObjetoFromConsulta(frmSeleccion_new.Dev_LstSubSegmento, UserInfo.Consulta.SUBSEGMENTO)
                CargarObjetoFromConsulta(frmSeleccion_new.Dev_LstMarca, UserInfo.Consulta.MARCA)
                CargarObjetoFromConsulta(frmSeleccion_new.Dev_LstModelo, UserInfo.Consulta.MODELO)
                CargarObjetoFromConsulta(frmSeleccion_new.Dev_LstModelYear, UserInfo.Consulta.MODELYEAR)
                CargarObjetoFromConsulta(frmSeleccion_new.Dev_LstSerieAño, UserInfo.Consulta.ANIOSERIE)
                CargarObjetoFromConsulta(frmSeleccion_new.Dev_LstSerieMes, UserInfo.Consulta.MESSERIE)
                CargarObjetoFromConsulta(frmSeleccion_new.Dev_LstBodyType, UserInfo.Consulta.BODYTYPE)
                CargarObjetoFromConsulta(frmSeleccion_new.Dev_LstNPtas, UserInfo.Consulta.NUMPUERTAS)
                CargarObjetoFromConsulta(frmSeleccion_new.Dev_LstTraccion, UserInfo.Consulta.TRACCION)
                CargarObjetoFromConsulta(frmSeleccion_new.Dev_LstFuel, UserInfo.Consulta.FUEL)
                CargarObjetoFromConsulta(frmSeleccion_new.Dev_LstEmisiones, UserInfo.Consulta.CO2)
                CargarObjetoFromConsulta(frmSeleccion_new.Dev_LstCC, UserInfo.Consulta.CC)
                CargarObjetoFromConsulta(frmSeleccion_new.Dev_LstNumCil, UserInfo.Consulta.NUMCILINDROS)
                CargarObjetoFromConsulta(frmSeleccion_new.Dev_LstCV, UserInfo.Consulta.CV)
                CargarObjetoFromConsulta(frmSeleccion_new.Dev_LstCambio, UserInfo.Consulta.CAMBIO)
                CargarObjetoFromConsulta(frmSeleccion_new.Dev_LstPeso, UserInfo.Consulta.PESO)
                CargarObjetoFromConsulta(frmSeleccion_new.Dev_LstPrecio, UserInfo.Consulta.PRECIO)
                CargarObjetoFromConsulta(frmSeleccion_new.Dev_LstPromocion, UserInfo.Consulta.PRECIODESCUENTO)
                CargarObjetoFromConsulta(frmSeleccion_new.Dev_LstVersion, UserInfo.Consulta.VERSION)
                ' The territory lists from regions to provinces receive True as the third
                ' argument.
                CargarObjetoFromConsulta(frmSeleccion_new.Dev_LstRegiones, UserInfo.Consulta.REGION, True)
                CargarObjetoFromConsulta(frmSeleccion_new.Dev_LstAM, UserInfo.Consulta.AREAMANAGER, True)
                CargarObjetoFromConsulta(frmSeleccion_new.Dev_LstZonas, UserInfo.Consulta.ZONA, True)
                CargarObjetoFromConsulta(frmSeleccion_new.Dev_LstConcesiones, UserInfo.Consulta.CONCESION, True)
                CargarObjetoFromConsulta(frmSeleccion_new.Dev_LstProvincia, UserInfo.Consulta.PROVINCIA, True)
                ' Municipality and postcode are restored only when their lists are enabled on
                ' frmSeleccion_new at this point; otherwise the saved values are not applied.
                If frmSeleccion_new.Dev_LstMunicipio.Enabled Then
                    CargarObjetoFromConsulta(frmSeleccion_new.Dev_LstMunicipio, UserInfo.Consulta.MUNICIPIO)
                End If
                If frmSeleccion_new.Dev_LstCP.Enabled Then
                    CargarObjetoFromConsulta(frmSeleccion_new.Dev_LstCP, UserInfo.Consulta.CP)
                End If
                ' The flag was saved as Convert.ToInt32(Checked), so the stored text is "1" or
                ' "0". Using it as an If condition converts "1" to True and "0" to False.
                If UserInfo.Consulta.TOTALPRODUCTO Then
                    frmSeleccion_new.BarTotalProducto.Checked = True
                Else
                    frmSeleccion_new.BarTotalProducto.Checked = False
                End If
                ' The item-click handler is called directly after Checked is set, so the form's
                ' reaction to the button runs for the restored state. It receives the button as
                ' sender and Nothing as event args.
                frmSeleccion_new.BarTotalProducto_ItemClick(frmSeleccion_new.BarTotalProducto, Nothing)

                If (UserInfo.Consulta.TOTALTERRITORIO) Then
                    frmSeleccion_new.BarTotalTerritorio.Checked = True
                Else
                    frmSeleccion_new.BarTotalTerritorio.Checked = False
                End If
                frmSeleccion_new.BarTotalTerritorio_ItemClick(frmSeleccion_new.BarTotalTerritorio, Nothing)

                CargarObjetoFromConsulta(frmSeleccion_new.Dev_LstCanales, UserInfo.Consulta.CANAL)
                CargarObjetoFromConsulta(frmSeleccion_new.Dev_LstSubCanales, UserInfo.Consulta.SUBCANAL)

                CargarObjetoFromConsulta(frmSeleccion_new.Dev_LstTipoMatricula, UserInfo.Consulta.TIPOMATRICULA)
                CargarObjetoFromConsulta(frmSeleccion_new.Dev_LstActividad, UserInfo.Consulta.ACTIVIDAD)
                CargarObjetoFromConsulta(frmSeleccion_new.Dev_LstServicio, UserInfo.Consulta.SERVICIO)

                CargarObjetoFromConsulta(frmSeleccion_new.Dev_LstRenting, UserInfo.Consulta.RENTING)
                CargarObjetoFromConsulta(frmSeleccion_new.Dev_LstEficiencia, UserInfo.Consulta.EFICIENCIA)

                ' Cube layout goes through the panel overload. Measure names and dimension names
                ' for the vertical, horizontal and filter panels are moved one by one in saved
                ' order.
                CargarObjetoFromConsulta(InicioCubo.Panel.CuboVertical, UserInfo.Consulta.CUBOV)
                CargarObjetoFromConsulta(InicioCubo.Panel.CuboHorizontal, UserInfo.Consulta.CUBOH)
                CargarObjetoFromConsulta(InicioCubo.Panel.CuboFiltros, UserInfo.Consulta.CUBOF)
                CargarObjetoFromConsulta(InicioCubo.Panel.CuboMedidas, UserInfo.Consulta.CUBOM)

                ' Builds the loaded-query label as folder, " --> ", name, e.g. folder Ventas and
                ' query Mensual give "Ventas --> Mensual".
                frmSeleccion_new.consultaCargada = carpeta + " --> " + consulta
                ' Called before the date lists are read below.
                frmSeleccion_new.ComprobarSelectores()
                Dim selectedItems As New List(Of String)
                ' SelectedItem.ToString needs a selection in each date list. If one is empty, the
                ' resulting exception goes to the Catch, which shows the load error.
                selectedItems.Add(frmSeleccion_new.Dev_LstMesDesde.SelectedItem.ToString)
                selectedItems.Add(frmSeleccion_new.Dev_LstAñoDesde.SelectedItem.ToString)
                selectedItems.Add(frmSeleccion_new.Dev_LstMesHasta.SelectedItem.ToString)
                selectedItems.Add(frmSeleccion_new.Dev_LstAñoHasta.SelectedItem.ToString)
                ' When the selected end month (converted back to its number) and end year equal
                ' UserInfo.MesHasta and UserInfo.AñoHasta, dateUser.DateDataUser is added as a
                ' fifth footer item. For example, with MesHasta 3 and the lists ending at month 3
                ' of the same year, the footer gets five items instead of four.
                If GetNumeroDesdeMes(frmSeleccion_new.Dev_LstMesHasta.SelectedItem.ToString) = UserInfo.MesHasta AndAlso CDbl(frmSeleccion_new.Dev_LstAñoHasta.SelectedItem.ToString) = UserInfo.AñoHasta Then
                    selectedItems.Add(dateUser.DateDataUser)
                End If
                ' The footer is built from start month, start year, end month, end year and the
                ' optional data date, in that order. The four raw cube strings are kept alongside
                ' it.
                frmSeleccion_new.filtrosConsultaCargada = CrearFooter(selectedItems)
                frmSeleccion_new.varV_consultaCargada = UserInfo.Consulta.CUBOV
                frmSeleccion_new.varF_consultaCargada = UserInfo.Consulta.CUBOF
                frmSeleccion_new.varH_consultaCargada = UserInfo.Consulta.CUBOH
                frmSeleccion_new.varM_consultaCargada = UserInfo.Consulta.CUBOM
                cargando = False

            End If
        Catch ex As Exception
            cargando = False
            DevExpress.XtraEditors.XtraMessageBox.Show("Error cargando consulta: " & vbCrLf & ex.Message, "Simmix", MessageBoxButtons.OK)
            frmSeleccion_new.IC.Visible = True
        End Try
        ' Runs after success, after an error and when no row matched, and leaves the cursor at its
        ' default shape.
        frmSeleccion_new.IC.ColapsarCubo()
        frmSeleccion_new.IC.Visible = True
        cargando = False
        Cursor.Current = Cursors.Default

    End Sub
    ''' <summary>
    ''' Parses one saved selection string and selects its values in a DevExpress list. Two formats
    ''' are accepted: a quoted list such as 'A, B','C' and a plain comma list such as 1,2. Certain
    ''' fixed lists keep their items and only get selections; every other list is rebuilt to contain
    ''' exactly the saved values.
    ''' </summary>
    Public Sub CargarObjetoFromConsulta(ByRef lst As DevExpress.XtraEditors.ListBoxControl, ByVal items As String, Optional ByVal soloId As Boolean = False)
        Dim Itemarr() As String
        Dim temp As String = ""
        ' Clears every selection first, so an empty or missing saved value leaves the list with
        ' nothing selected.
        For i As Integer = 0 To lst.ItemCount - 1
            lst.SetSelected(i, False)
        Next
        ' In Visual Basic a string compared with Nothing is compared with "", so both Nothing and
        ' "" skip parsing. Length is then used as a Boolean, True when non-zero.
        If items <> Nothing AndAlso items.Length Then
            'tratamiento de las , que estan entre '' ','' 
            If items.Substring(0, 1) <> "'" Then
                ' "ABCDEFGHIJ" serves as a temporary separator. A plain list such as 1,2,3 splits
                ' at every comma into three items, and a value that itself contains that text
                ' would also be split.
                items = items.Replace(",", "ABCDEFGHIJ")
            Else
                ' For the quoted form only the "','" boundaries become separators, so commas
                ' inside a value survive. For example, 'A, B','C' becomes 'A, BABCDEFGHIJC' and,
                ' after the outer quotes are stripped, splits into "A, B" and "C".
                items = items.Replace("','", "ABCDEFGHIJ")
                If items.Substring(0, 1) = "'" Then
                    items = items.Substring(1, items.Length - 1)
                End If
                If items.Substring(items.Length - 1, 1) = "'" Then
                    items = items.Substring(0, items.Length - 1)
                End If
            End If

            Itemarr = Split(items, "ABCDEFGHIJ")
            lst.BeginUpdate()
            ' InStr returns 0 when the list's Name is not inside this text. Any name found in it
            ' (region, province, market and the four date lists) keeps its current items. Because
            ' the match is by substring, a name contained in this text counts as listed.
            If InStr("Dev_LstRegiones,Dev_LstProvincia,Dev_LstMercado,Dev_LstAñoDesde,Dev_LstMesDesde,Dev_LstAñoHasta,Dev_LstMesHasta", lst.Name) = 0 Then
                lst.Items.Clear()
            Else
                For i As Integer = 0 To lst.ItemCount - 1
                    lst.SetSelected(i, False)
                Next
            End If
            For Each temp In Itemarr
                ' For list names not found in this text, a saved "0" is turned into "-" before it
                ' is added and looked up.
                If InStr("Dev_LstRegiones,Dev_LstPtosVenta,Dev_LstConcesiones,Dev_LstZonas,DevLstAM", lst.Name) = 0 AndAlso temp = "0" Then
                    temp = "-"
                End If
                If InStr("Dev_LstRegiones,Dev_LstProvincia,Dev_LstMercado,Dev_LstAñoDesde,Dev_LstMesDesde,Dev_LstAñoHasta,Dev_LstMesHasta", lst.Name) = 0 Then
                    ' Rebuilt lists get the value added just before the search, so it is always
                    ' found. Fixed lists only select values already present, and a saved value
                    ' missing from them is skipped with no message.
                    lst.Items.Add(temp)
                End If

                Dim index As Integer
                ' FindStringExact returns -1 when no item matches exactly; otherwise it gives an
                ' index, and the first such item is the one selected.
                index = lst.FindStringExact(temp)
                If index >= 0 Then
                    lst.SetSelected(index, True)
                End If
            Next
            lst.EndUpdate()
        End If
    End Sub

    ''' <summary>
    ''' Restores one cube panel from a saved string. It turns "','" into commas, strips one leading
    ''' and one trailing quote and splits at every comma, so unlike the list overload, a name
    ''' containing a comma is cut in two. The CuboMedidas panel sends each piece to MoverMedida;
    ''' other panels send it to MoverDimension along with the target panel.
    ''' </summary>
    Public Sub CargarObjetoFromConsulta(ByVal cubo As InicioCubo.Panel, ByVal items As String)
        Dim Itemarr() As String
        Dim temp As String = ""
        If items <> Nothing AndAlso items.Length Then
            items = Replace(items, "','", ",")
            If items.Substring(0, 1) = "'" Then
                items = items.Substring(1, items.Length - 1)
            End If
            If items.Substring(items.Length - 1, 1) = "'" Then
                items = items.Substring(0, items.Length - 1)
            End If
            Itemarr = Split(items, ",")
            For Each temp In Itemarr
                If cubo = InicioCubo.Panel.CuboMedidas Then
                    frmSeleccion_new.IC.MoverMedida(temp)
                Else
                    frmSeleccion_new.IC.MoverDimension(temp, cubo)
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' Saves the current state of frmSeleccion_new under the selected folder. Exactly one folder
    ''' must be selected. The query name is the selected query when exactly one is selected,
    ''' otherwise the text box, which must then be non-empty. On success the form closes; on error
    ''' it stays open with a message.
    ''' </summary>
    Public Sub GrabarConsulta()
        If Dev_LstCarpetas.SelectedItems.Count <> 1 Then
            MsgBox("Debe seleccionar una carpeta", vbExclamation, "Simmix")
            Exit Sub
        End If
        Dim carpeta As String = Dev_LstCarpetas.Items(Dev_LstCarpetas.SelectedIndex).ToString
        Dim consulta As String
        If Dev_LstConsultas.SelectedItems.Count = 1 Then
            consulta = Dev_LstConsultas.Items(Dev_LstConsultas.SelectedIndex).ToString
        Else
            If Dev_txtConsulta.Text = "" Then
                MsgBox("Debe escribir un nombre de consulta", vbExclamation, "Simmix")
                Exit Sub
            End If
            consulta = Dev_txtConsulta.Text
        End If
        ' These two frmSeleccion_new checks run before any selection is read for the insert below.
        frmSeleccion_new.ComprobarSelectores()
        frmSeleccion_new.ComprobarCubo()

        Try
            ' All four date lists need a selection, because their SelectedItem values are written
            ' into the row below.
            If frmSeleccion_new.Dev_LstAñoDesde.SelectedItems.Count = 0 _
            Or frmSeleccion_new.Dev_LstAñoHasta.SelectedItems.Count = 0 _
            Or frmSeleccion_new.Dev_LstMesDesde.SelectedItems.Count = 0 _
            Or frmSeleccion_new.Dev_LstMesHasta.SelectedItems.Count = 0 Then
                MsgBox("Falta alguna selección de tiempo", vbCritical, "Simmix")
                Exit Sub
            End If
            ' Looks for a row with the same six key values to decide between a plain insert and an
            ' overwrite.
            Dim myQuery = "Select * from administracionOnline.dbo.usrconsultasOnline_7 WHERE CARPETA='" + SqlTexto(carpeta) + "' AND NOMBRE='" + SqlTexto(consulta) + "' AND IDUSER='" + SqlTexto(UserInfo.IdUser) + "' AND PASSUSER='" + SqlTexto(UserInfo.PassUser) + "' and PRODUCT='" + SqlTexto(UserInfo.Product) + "' and BBDD='" + SqlTexto(UserInfo.DataBase) & "'"
            Dim Myds As New DataSet
            Myds = WebDs.MyReader(myQuery, True, "<WEBDS_KEY>", "Table", UserInfo.DataBase)
            If Myds.Tables("Table").Rows.Count > 0 Then
                ' The default button is No. Answering No leaves the existing row and returns
                ' without saving or closing. Answering Yes removes the old row so the insert below
                ' replaces it.
                If DevExpress.XtraEditors.XtraMessageBox.Show("Ya existe una consulta con ese nombre en la misma carpeta, " & vbCrLf &
                        "" & "¿está seguro que quiere actualizar la consulta?", "Simmix", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = DialogResult.Yes Then
                    ' The delete and the insert are separate MyReader calls. If the insert then
                    ' throws, the Catch reports it and the old row has already been deleted.
                    WebDs.MyReader("DELETE FROM administracionOnline.dbo.usrconsultasOnline_7 WHERE IDUSER='" + SqlTexto(UserInfo.IdUser) + "' AND CARPETA='" + SqlTexto(carpeta) + "' AND NOMBRE='" + SqlTexto(consulta) + "' AND PASSUSER='" + SqlTexto(UserInfo.PassUser) + "' and PRODUCT='" + SqlTexto(UserInfo.Product) + "' and BBDD='" + SqlTexto(UserInfo.DataBase) & "'", False, "<WEBDS_KEY>", "Table", UserInfo.DataBase)
                Else
                    Exit Sub
                End If
            End If

            ' The checks run in order and each checked button overwrites tiempos, so the highest
            ' code among checked buttons wins. For example, BarAñoMovil and BarHastaHoy both
            ' checked give 6. With none checked the code is 0, fixed dates, matching the Select
            ' Case in CargarConsulta.
            Dim tiempos As Integer = 0
            If frmSeleccion_new.BarMesCerrado.Checked Then tiempos = 1
            If frmSeleccion_new.BarAñoCerrado.Checked Then tiempos = 2
            If frmSeleccion_new.BarAñoMovil.Checked Then tiempos = 3
            If frmSeleccion_new.BarMesCurso.Checked Then tiempos = 4
            If frmSeleccion_new.BarAñoCurso.Checked Then tiempos = 5
            If frmSeleccion_new.BarHastaHoy.Checked Then tiempos = 6
            If frmSeleccion_new.BarHastaMesCerrado.Checked Then tiempos = 7

            ' Values are positional, so their order must match the table's column order: the six
            ' key values, the time code, four dates, the product strings, the two totals as 0 or
            ' 1, territory, channels, the cube strings, licences, renting, efficiency and area
            ' manager last. Key values and dates go through SqlTexto. Selection strings instead
            ' have every ' replaced by ", which CargarConsulta reverses.
            WebDs.MyReader("insert into administracionOnline.dbo.usrconsultasOnline_7 values " + "('" + SqlTexto(UserInfo.IdUser) + "'" _
                           + ",'" + SqlTexto(UserInfo.PassUser) + "'" _
                           + ",'" + SqlTexto(UserInfo.Product) + "'" _
                           + ",'" + SqlTexto(UserInfo.DataBase) + "'" _
                           + ",'" + SqlTexto(carpeta) + "'" _
                           + ",'" + SqlTexto(consulta) + "'" _
                           + "," + tiempos.ToString() _
                           + ",'" + SqlTexto(frmSeleccion_new.Dev_LstAñoDesde.SelectedItem.ToString()) + "'" _
                           + ",'" + SqlTexto(frmSeleccion_new.Dev_LstMesDesde.SelectedItem.ToString()) + "'" _
                           + ",'" + SqlTexto(frmSeleccion_new.Dev_LstAñoHasta.SelectedItem.ToString()) + "'" _
                           + ",'" + SqlTexto(frmSeleccion_new.Dev_LstMesHasta.SelectedItem.ToString()) + "'" _
                           + ",'" + Replace(VarProducto.Var_Mercado, "'", """") + "'" _
                           + ",'" + Replace(VarProducto.Var_SEGCC_Consultas, "'", """") + "'" _
                           + ",'" + Replace(VarProducto.Var_Seg, "'", """") + "'" _
                           + ",'" + Replace(VarProducto.Var_SubSeg, "'", """") + "'" _
                           + ",'" + Replace(VarProducto.Var_Marca, "'", """") + "'" _
                           + ",'" + Replace(VarProducto.Var_Modelo, "'", """") + "'" _
                           + ",'" + Replace(VarProducto.Var_ModelYear, "'", """") + "'" _
                           + ",'" + Replace(VarProducto.Var_SerieAnio, "'", """") + "'" _
                           + ",'" + Replace(VarProducto.Var_SerieMes, "'", """") + "'" _
                           + ",'" + Replace(VarProducto.Var_BodyType, "'", """") + "'" _
                           + ",'" + Replace(VarProducto.Var_NPtas, "'", """") + "'" _
                           + ",'" + Replace(VarProducto.Var_Traccion, "'", """") + "'" _
                           + ",'" + Replace(VarProducto.Var_Fuel, "'", """") + "'" _
                           + ",'" + Replace(VarProducto.Var_Emisiones, "'", """") + "'" _
                           + ",'" + Replace(VarProducto.Var_CC, "'", """") + "'" _
                           + ",'" + Replace(VarProducto.Var_NumCil, "'", """") + "'" _
                           + ",'" + Replace(VarProducto.Var_CV, "'", """") + "'" _
                           + ",'" + Replace(VarProducto.Var_Cambio, "'", """") + "'" _
                           + ",'" + Replace(VarProducto.Var_Peso, "'", """") + "'" _
                           + ",'" + Replace(VarProducto.Var_Precio, "'", """") + "'" _
                           + ",'" + Replace(VarProducto.Var_Promocion, "'", """") + "'" _
                           + ",'" + Replace(VarProducto.Var_Version, "'", """") + "'" _
                           + "," + Convert.ToInt32(frmSeleccion_new.BarTotalProducto.Checked).ToString() _
                           + "," + Convert.ToInt32(frmSeleccion_new.BarTotalTerritorio.Checked).ToString() _
                           + ",'" + Replace(VarTerritorio.Var_Region_Consulta, "'", """") + "'" _
                           + ",'" + Replace(VarTerritorio.Var_Zona_Consulta, "'", """") + "'" _
                           + ",'" + Replace(VarTerritorio.Var_Concesion_Consulta, "'", """") + "'" _
                           + ",'" + Replace(VarTerritorio.Var_Provincia_Consulta, "'", """") + "'" _
                           + ",'" + Replace(VarTerritorio.Var_Municipio, "'", """") + "'" _
                           + ",'" + Replace(VarTerritorio.Var_Cp, "'", """") + "'" _
                           + ",'" + Replace(VarCanales.Var_Canales, "'", """") + "'" _
                           + ",'" + Replace(VarCanales.Var_SubCanales, "'", """") + "'" _
                           + ",'" + Replace(VarCanales.Var_TipoMatricula_Consulta, "'", """") + "'" _
                           + ",'" + Replace(VarCanales.Var_Actividad_Consulta, "'", """") + "'" _
                           + ",'" + Replace(VarCanales.Var_Servicio_Consulta, "'", """") + "'" _
                           + ",'" + Replace(VarCubo.VarCuboV, "'", """") + "'" _
                           + ",'" + Replace(VarCubo.VarCuboH, "'", """") + "'" _
                           + ",'" + Replace(VarCubo.VarCuboF, "'", """") + "'" _
                           + ",'" + Replace(VarCubo.VarCuboM, "'", """") + "'" _
                           + ",'" + Replace(VarProducto.Var_Licencias, "'", """") + "'" _
                            + ",'" + Replace(VarCanales.Var_Renting, "'", """") + "'" _
                        + ",'" + Replace(VarEficiencia.Var_Eficiencia, "'", """") + "'" _
                        + ",'" + Replace(VarTerritorio.Var_AManager_Consulta, "'", """") + "'" _
                           + ")", False, "<WEBDS_KEY>", "Table", UserInfo.DataBase)
            MsgBox("Consulta grabada correctamente", vbInformation, "Simmix")
            Close()
        Catch ex As Exception
            DevExpress.XtraEditors.XtraMessageBox.Show("Error grabando consulta: " & vbCrLf & ex.Message, "Simmix", MessageBoxButtons.OK)
        End Try

    End Sub

    ''' <summary>
    ''' Deletes every saved row whose CARPETA matches under the current user, product and database,
    ''' so all queries in the folder go. A folder added only on screen matches no rows and simply
    ''' leaves the list.
    ''' </summary>
    Private Sub Dev_btnDeleteCarpeta_Click(sender As Object, e As EventArgs) Handles Dev_btnDeleteCarpeta.Click
        If Dev_LstCarpetas.SelectedItems.Count = 0 Then
            MsgBox("Debe seleccionar una carpeta", vbExclamation, "Simmix")
            Exit Sub
        End If
        If DevExpress.XtraEditors.XtraMessageBox.Show("Si borra la carpeta, las consultas que contiene seran eliminadas..., " & vbCrLf &
                                                      "" & "¿está seguro que quiere borrar la carpeta?", "Simmix", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = DialogResult.Yes Then
            Dim carpeta As String = Dev_LstCarpetas.Items(Dev_LstCarpetas.SelectedIndex).ToString

            Dim myquery As String = "DELETE from administracionOnline.dbo.usrconsultasOnline_7 WHERE IDUSER='" + SqlTexto(UserInfo.IdUser) + "' and PRODUCT='" + SqlTexto(UserInfo.Product) + "' and BBDD='" + SqlTexto(UserInfo.DataBase) + "' AND CARPETA='" + SqlTexto(carpeta) + "' AND PASSUSER='" + SqlTexto(UserInfo.PassUser) + "'"
            Try
                WebDs.MyReader(myquery, False, "<WEBDS_KEY>", "Table", UserInfo.DataBase)
            Catch ex As Exception
                DevExpress.XtraEditors.XtraMessageBox.Show("Error borrando consulta: " & vbCrLf & ex.Message, "Simmix", MessageBoxButtons.OK)
            End Try
            ' Runs after the Try whether or not the delete threw, so the folder is removed from
            ' the list even when the database reported an error.
            Dev_LstCarpetas.Items.RemoveAt(Dev_LstCarpetas.SelectedIndex)
        End If
    End Sub

    ''' <summary>
    ''' Requires a folder and exactly one selected query, then deletes the single row identified by
    ''' the six key values after a confirmation that defaults to No.
    ''' </summary>
    Private Sub Dev_btnDeleteConsulta_Click(sender As Object, e As EventArgs) Handles Dev_btnDeleteConsulta.Click
        Dim carpeta As String
        Dim consulta As String
        If Dev_LstCarpetas.SelectedItems.Count = 0 Then
            MsgBox("Debe seleccionar una carpeta", vbExclamation, "Simmix")
            Exit Sub
        End If
        carpeta = Dev_LstCarpetas.SelectedItem.ToString
        If Dev_LstConsultas.SelectedItems.Count = 1 Then
            consulta = Dev_LstConsultas.SelectedItem.ToString
        Else
            MsgBox("Debe seleccionar una consulta", vbExclamation, "Simmix")
            Exit Sub
        End If
        If DevExpress.XtraEditors.XtraMessageBox.Show("¿está seguro que quiere borrar la consulta?", "Simmix", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = DialogResult.Yes Then
            Dim myquery As String = "DELETE from administracionOnline.dbo.usrconsultasOnline_7 WHERE IDUSER='" + SqlTexto(UserInfo.IdUser) + "' and PRODUCT='" + SqlTexto(UserInfo.Product) + "' and BBDD='" + SqlTexto(UserInfo.DataBase) + "' AND CARPETA='" + SqlTexto(carpeta) + "' And NOMBRE ='" + SqlTexto(consulta) + "' AND PASSUSER='" + SqlTexto(UserInfo.PassUser) + "'"
            Try
                WebDs.MyReader(myquery, False, "<WEBDS_KEY>", "Table", UserInfo.DataBase)
            Catch ex As Exception
                DevExpress.XtraEditors.XtraMessageBox.Show("Error borrando consulta: " & vbCrLf & ex.Message, "Simmix", MessageBoxButtons.OK)
            End Try
            ' As with folder deletion, the list entry is removed even if the DELETE raised an
            ' error.
            Dev_LstConsultas.Items.RemoveAt(Dev_LstConsultas.SelectedIndex)
        End If
    End Sub

    ''' <summary>
    ''' Applies the theme and puts the current time mode in the title, then loads the folder list.
    ''' Only codes 0 to 5 are derived here, so when only BarHastaHoy or BarHastaMesCerrado is
    ''' checked the title reads "FECHAS DEFINIDAS".
    ''' </summary>
    Private Sub frmConsultas_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        CargarTema(Me)
        Dim textoTiempos = "Selección de tiempo actual: "
        Dim tiempos As Integer = 0
        If frmSeleccion_new.BarMesCerrado.Checked Then tiempos = 1
        If frmSeleccion_new.BarAñoCerrado.Checked Then tiempos = 2
        If frmSeleccion_new.BarAñoMovil.Checked Then tiempos = 3
        If frmSeleccion_new.BarMesCurso.Checked Then tiempos = 4
        If frmSeleccion_new.BarAñoCurso.Checked Then tiempos = 5

        Select Case tiempos
            Case 0
                textoTiempos &= "FECHAS DEFINIDAS"
            Case 1
                textoTiempos &= "MES CERRADO"
            Case 2
                textoTiempos &= "AÑO CERRADO"

            Case 3
                textoTiempos &= "AÑO MOVIL"
            Case 4
                textoTiempos &= "MES EN CURSO"
            Case 5
                textoTiempos &= "AÑO EN CURSO"

        End Select

        Me.Text = textoTiempos
        ' A single ToolTip instance serves the six folder and query buttons, with a 500 ms initial
        ' delay and a 5000 ms display time.
        Dim ToolT As New ToolTip With {.AutoPopDelay = 5000, .InitialDelay = 500, .ReshowDelay = 500, .ShowAlways = True, .ForeColor = System.Drawing.Color.SteelBlue, .ToolTipIcon = System.Windows.Forms.ToolTipIcon.Info, .ToolTipTitle = "Simmix"}
        ToolT.SetToolTip(Me.Dev_btnAddCarpeta, "Añadir carpeta")
        ToolT.SetToolTip(Me.Dev_btnEditCarpeta, "Editar nombre carpeta")
        ToolT.SetToolTip(Me.Dev_btnDeleteCarpeta, "Borrar carpeta")

        ToolT.SetToolTip(Me.Dev_btnAddConsulta, "Añadir consulta")
        ToolT.SetToolTip(Me.Dev_btnEditConsulta, "Editar nombre consulta")
        ToolT.SetToolTip(Me.Dev_btnDeleteConsulta, "Borrar consulta")
        ' After the folders load, the first folder and the first query are deselected, so nothing
        ' starts out chosen and saving demands an explicit folder choice.
        CargarConsultasUsuario()
        If Dev_LstCarpetas.Items.Count > 0 Then Dev_LstCarpetas.SetSelected(0, False)
        If Dev_LstConsultas.Items.Count > 0 Then Dev_LstConsultas.SetSelected(0, False)
    End Sub
    ''' <summary>
    ''' Reloads the folder list from the distinct CARPETA values of the user's rows, sorted, and
    ''' empties the query list and both name boxes. A folder whose last query was removed or renamed
    ''' away therefore no longer appears.
    ''' </summary>
    Private Sub CargarConsultasUsuario()
        Dev_LstCarpetas.Items.Clear()
        Dev_LstConsultas.Items.Clear()
        Dim myQuery As String = "select CARPETA from administracionOnline.dbo.usrconsultasOnline_7 where IDUSER='" + SqlTexto(UserInfo.IdUser) + "' AND PASSUSER='" + SqlTexto(UserInfo.PassUser) + "' and PRODUCT='" + SqlTexto(UserInfo.Product) + "' and BBDD='" + SqlTexto(UserInfo.DataBase) & "' group by CARPETA order by CARPETA"
        Dev_txtCarpeta.Text = ""
        Dev_txtConsulta.Text = ""

        Try
            Dim Myds As New DataSet
            Myds = WebDs.MyReader(myQuery, True, "<WEBDS_KEY>", "Table", UserInfo.DataBase)
            If Myds.Tables("Table").Rows.Count > 0 Then
                Dev_LstCarpetas.BeginUpdate()
                Dev_LstCarpetas.Items.Clear()
                For i As Integer = 0 To Myds.Tables("Table").Rows.Count - 1
                    Dev_LstCarpetas.Items.Add(Myds.Tables("Table").Rows(i)(0).ToString)
                Next
                Dev_LstCarpetas.EndUpdate()
            End If

        Catch ex As Exception
            DevExpress.XtraEditors.XtraMessageBox.Show("Error cargando consultas: " & vbCrLf & ex.Message, "Simmix", MessageBoxButtons.OK)
        End Try
    End Sub

    ''' <summary>
    ''' Each change of folder selection empties the query list and, if a folder is selected, refills
    ''' it with that folder's query names sorted by NOMBRE. With SelectedIndex -1 the list stays
    ''' empty.
    ''' </summary>
    Private Sub Dev_LstCarpetas_SelectedIndexChanged(sender As Object, e As EventArgs) Handles Dev_LstCarpetas.SelectedIndexChanged
        Dev_LstConsultas.Items.Clear()
        If Dev_LstCarpetas.SelectedIndex = -1 Then
            Exit Sub
        End If
        Dim myQuery As String = "SELECT NOMBRE from administracionOnline.dbo.usrconsultasOnline_7 where IDUSER='" + SqlTexto(UserInfo.IdUser) + "' AND CARPETA='" + SqlTexto(Dev_LstCarpetas.Items(Dev_LstCarpetas.SelectedIndex).ToString) + "' AND PASSUSER='" + SqlTexto(UserInfo.PassUser) + "' and PRODUCT='" + SqlTexto(UserInfo.Product) + "' and BBDD='" + SqlTexto(UserInfo.DataBase) & "' order by NOMBRE"
        Try
            Dim Myds As New DataSet
            Myds = WebDs.MyReader(myQuery, True, "<WEBDS_KEY>", "Table", UserInfo.DataBase)
            If Myds.Tables("Table").Rows.Count > 0 Then
                Dev_LstConsultas.BeginUpdate()
                Dev_LstConsultas.Items.Clear()
                For i As Integer = 0 To Myds.Tables("Table").Rows.Count - 1
                    Dev_LstConsultas.Items.Add(Myds.Tables("Table").Rows(i)(0).ToString)
                Next
                Dev_LstConsultas.EndUpdate()
                ' Deselects the first query after filling, so GrabarConsulta takes the name from
                ' the text box unless the user picks a query.
                Dev_LstConsultas.SetSelected(0, False)
            End If

        Catch ex As Exception
            DevExpress.XtraEditors.XtraMessageBox.Show("Error cargando consultas: " & vbCrLf & ex.Message, "Simmix", MessageBoxButtons.OK)
        End Try
    End Sub

    ''' <summary>
    ''' Renames a folder by rewriting CARPETA on every row of the selected folder for this user,
    ''' product and database. If the new name equals an existing folder, the rows join that folder.
    ''' The whole list is reloaded afterwards, which clears the query list and both text boxes.
    ''' </summary>
    Private Sub Dev_btnEditCarpeta_Click(sender As Object, e As EventArgs) Handles Dev_btnEditCarpeta.Click
        If Dev_LstCarpetas.SelectedItems.Count = 0 Then
            MsgBox("Debe seleccionar una carpeta", vbExclamation, "Simmix")
            Exit Sub
        End If
        If Dev_txtCarpeta.Text = "" Then
            MsgBox("Debe escribir un nombre de carpeta", vbExclamation, "Simmix")
            Exit Sub
        End If


        Dim Myquery As String = "UPDATE administracionOnline.dbo.usrconsultasOnline_7 " _
        + " SET CARPETA='" + SqlTexto(Dev_txtCarpeta.Text) & "'" _
        + " WHERE IDUSER='" + SqlTexto(UserInfo.IdUser) + "'" _
        + " and  PRODUCT='" + SqlTexto(UserInfo.Product) + "'" _
        + " and  BBDD='" + SqlTexto(UserInfo.DataBase) + "'" _
        + " AND PASSUSER='" + SqlTexto(UserInfo.PassUser) + "'" _
        + " AND CARPETA='" & SqlTexto(Dev_LstCarpetas.SelectedItem) & "'"
        Try
            WebDs.MyReader(Myquery, False, "<WEBDS_KEY>", "Table", UserInfo.DataBase)
            CargarConsultasUsuario()
        Catch ex As Exception
            DevExpress.XtraEditors.XtraMessageBox.Show("Error borrando consulta: " & vbCrLf & ex.Message, "Simmix", MessageBoxButtons.OK)
        End Try
    End Sub

    ''' <summary>
    ''' Renames the selected query by rewriting NOMBRE on its row. If another query in the same
    ''' folder already has the new name, both rows end up with the same key and CargarConsulta loads
    ''' whichever row comes first.
    ''' </summary>
    Private Sub Dev_btnEditConsulta_Click(sender As Object, e As EventArgs) Handles Dev_btnEditConsulta.Click
        If Dev_LstCarpetas.SelectedItems.Count = 0 Then
            MsgBox("Debe seleccionar una carpeta", vbExclamation, "Simmix")
            Exit Sub
        End If
        If Dev_LstConsultas.SelectedItems.Count <> 1 Then
            MsgBox("Debe seleccionar una consulta", vbExclamation, "Simmix")
            Exit Sub
        End If
        If Dev_txtConsulta.Text = "" Then
            MsgBox("Debe escribir un nombre de consulta", vbExclamation, "Simmix")
            Exit Sub
        End If

        Dim Myquery As String = "UPDATE administracionOnline.dbo.usrconsultasOnline_7 " _
        + " SET NOMBRE='" + SqlTexto(Dev_txtConsulta.Text) & "'" _
        + " WHERE IDUSER='" + SqlTexto(UserInfo.IdUser) + "'" _
        + " and  PRODUCT='" + SqlTexto(UserInfo.Product) + "'" _
        + " and  BBDD='" + SqlTexto(UserInfo.DataBase) + "'" _
        + " AND PASSUSER='" + SqlTexto(UserInfo.PassUser) + "'" _
        + " AND CARPETA='" & SqlTexto(Dev_LstCarpetas.SelectedItem) & "'" _
        + " AND NOMBRE='" & SqlTexto(Dev_LstConsultas.SelectedItem) & "'"
        Try
            WebDs.MyReader(Myquery, False, "<WEBDS_KEY>", "Table", UserInfo.DataBase)
            ' Reloading resets the form to the folder list with nothing selected, so the renamed
            ' query is shown again only when its folder is picked.
            CargarConsultasUsuario()
        Catch ex As Exception
            DevExpress.XtraEditors.XtraMessageBox.Show("Error borrando consulta: " & vbCrLf & ex.Message, "Simmix", MessageBoxButtons.OK)
        End Try
    End Sub
End Class
