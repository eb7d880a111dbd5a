' Drives the network-hierarchy selector of the map form. Four cascading list boxes show area
' managers, zones, concessions and points of sale. Each is filled by a database query filtered by
' the user's company, the user's unique id and the IDs selected in the lists above it. Each
' Rellenar method first queries the longest ID so it can zero-pad IDs to one width, then loads "ID
' | Name" items and empties every list below it so stale children never remain. Lower levels
' recover IDs by cutting each selected item at " | " and normalizing it with CodigoNumerico before
' building SQL IN lists.
Imports System.Globalization
Imports System.Windows
Imports System.Windows.Forms
Imports DevExpress.Map
Imports DevExpress.Map.Kml.Model
Imports DevExpress.Utils
Imports DevExpress.XtraBars.Navigation
Imports DevExpress.XtraEditors
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraMap
Imports DevExpress.XtraPivotGrid
Imports DevExpress.XtraSpreadsheet.Commands.Runtime
Imports PELRAVEL.MapasCore
Imports PELRAVEL_Base

Partial Public Class frmMapaSeleccion
    Inherits DevExpress.XtraEditors.XtraUserControl

    ''' <summary>
    ''' Resets the map view: removes the loaded maps and forces a collection. If the data panel
    ''' hosts a UC_InforConc, it also resets that control's template and clears the selection on
    ''' every vector layer.
    ''' </summary>
    Private Sub btnInicializa_ElementClick(sender As Object, e As NavElementEventArgs) Handles btnInicializa.ElementClick
        Try
            System.Windows.Forms.Cursor.Current = Cursors.WaitCursor
            _MapaManager.QuitarMapas(MapCtrl, Nothing)
            MemoriaHelper.ejecutaGC(True)

            ' Exit Sub inside Try still runs Finally, so the cursor is restored; on this path
            ' DockDatos keeps its current visibility.
            If PanelDatos.Controls.Count = 0 Then Exit Sub

            ' The flag stays raised while the layer selections are cleared below, and Finally
            ' lowers it on every path, including exceptions.
            deseleccionarTodosLosItemsDelMapa = True

            ' Only the panel's first control is checked; any other type skips the template reset
            ' and the selection clearing, but the dock is still hidden.
            Dim InforConc As UC_InforConc = TryCast(PanelDatos.Controls(0), UC_InforConc)

            If InforConc IsNot Nothing Then
                InforConc.inicializaPlantilla()

                Dim _Layer As VectorItemsLayer = Nothing
                For Each Layer As DevExpress.XtraMap.LayerBase In MapCtrl.Layers
                    _Layer = TryCast(Layer, VectorItemsLayer)
                    If _Layer IsNot Nothing Then
                        _Layer.SelectedItems.Clear()
                    End If
                Next
            End If
            DockDatos.Visible = False
        Catch ex As Exception
            XtraMessageBox.Show(ex.Message)
        Finally
            deseleccionarTodosLosItemsDelMapa = False
            System.Windows.Forms.Cursor.Current = Cursors.Default
        End Try
    End Sub
    ''' <summary>
    ''' Switches from the map to the network selector: hides the search and radius groups, empties
    ''' all four lists, hides the map, slides GCred in near the right edge, then loads the area
    ''' managers.
    ''' </summary>
    Private Sub btnBoundaryPv_ElementClick(sender As Object, e As NavElementEventArgs) Handles btnBoundaryPv.ElementClick
        Try
            System.Windows.Forms.Cursor.Current = Cursors.WaitCursor
            OcultarGrupo(GCBuscar)
            OcultarGrupo(GCInstalacionPorRadio)

            crearMapaDesdeMantenimiento = False
            lstAM.Items.Clear()
            lstZonas.Items.Clear()
            lstConces.Items.Clear()
            lstPv.Items.Clear()

            MapCtrl.Visible = False
            ' The first coordinate is used as X: GCred's right edge ends 27 px left of this
            ' control's right edge, 35 px from the top.
            MostrarGrupo(GCred, Me.Size.Width - GCred.Size.Width - 27, 35)
            CargarRed()

        Catch ex As Exception
            ' Any failure during loading is reported using the user's level-4 label rather than
            ' the exception text.
            XtraMessageBox.Show("Error al mostrar los " & Declaraciones.UserInfo.nivelesRed.Nivel4, "SIMMIX", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            System.Windows.Forms.Cursor.Current = Cursors.Default
        End Try
    End Sub


    ''' <summary>
    ''' Grows the group from 0 toward its current height in 25 px steps, repainting after each step
    ''' so the growth is visible. The target comes from Height, so the group must be at full height
    ''' before the call. The loop stops at the first multiple of 25 that reaches the target, so 110
    ''' stops at 125. MyTop is used as X and MyLeft as Y.
    ''' </summary>
    Private Sub MostrarGrupo(MyGb As DevExpress.XtraEditors.GroupControl, MyTop As Integer, MyLeft As Integer)
        MyGb.Location = New Drawing.Point(MyTop, MyLeft)
        Dim MyHeight As Long = MyGb.Height
        MyGb.Height = 0
        MyGb.Visible = True
        Do
            MyGb.Height += 25
            MyGb.Update()
            Update()
        Loop Until MyGb.Height >= MyHeight

    End Sub
    ''' <summary>
    ''' The parameter is untyped, so its members are late-bound; nothing happens when the group is
    ''' already hidden.
    ''' </summary>
    Private Sub OcultarGrupo(MyGb)
        If MyGb.visible Then
            Dim MyHeight As Long = MyGb.Height
            MyGb.Visible = True
            Do
                ' Shrinks in 15 px steps until the height is exactly zero.
                MyGb.Height -= 15
                MyGb.Update()
                Update()
            Loop Until MyGb.Height = 0
            MyGb.Visible = False
            ' Restores the full height after hiding so the next MostrarGrupo call reads the right
            ' target.
            MyGb.Height = MyHeight
        End If

    End Sub
    Private Sub CargarRed()

        RellenarAreaManager()

    End Sub
    ''' <summary>
    ''' Loads the first level (area managers) for the user's company and unique id, then empties the
    ''' three dependent lists and relabels their groups.
    ''' </summary>
    Private Sub RellenarAreaManager()
        Dim NumCar As Integer

        lstAM.Items.Clear()
        NumCar = 0

        ' MAX over the matching rows returns one row; when nothing matches its value is NULL,
        ' which reads as empty, and the width falls back to 2.
        Dim sql = "SELECT max(len(IDARMA)) FROM arma_7 WHERE EMPRESA='" & Replace(Declaraciones.UserInfo.Red, "'", "''") & "' AND IDUNICO='" & Replace(Declaraciones.UserInfo.IdUnico, "'", "''") & "'"
        Dim Ds As New DataSet
        Ds = WebDs.MyReader(sql, True, "YOUR_DB_KEY", "Table", Declaraciones.UserInfo.DataBase)
        If Ds.Tables("Table").Rows.Count > 0 Then
            For i As Integer = 0 To Ds.Tables("Table").Rows.Count - 1
                If Ds.Tables("Table").Rows(i)(0).ToString() <> "" Then
                    NumCar = Ds.Tables("Table").Rows(i)(0).ToString()
                Else
                    NumCar = 2
                End If
            Next
        End If


        ' NumCar zeros serve as the padding source for the SQL RIGHT below.
        Dim Ceros As String = ""
        For i = 0 To NumCar - 1
            Ceros = Ceros & "0"
        Next

        ' RIGHT(zeros + id, NumCar) left-pads every id to a common width. With NumCar 3, id 7
        ' becomes '000'+'7' = '0007', trimmed to '007' and shown as "007 | Name".
        Dim orden As String = "SELECT RIGHT('" & Ceros & "'+cast(IDARMA AS varchar)," & NumCar & "),NOMBRE FROM arma_7 WHERE EMPRESA='" & Replace(Declaraciones.UserInfo.Red, "'", "''") & "' " & " AND IDUNICO='" & Replace(Declaraciones.UserInfo.IdUnico, "'", "''") & "' ORDER BY IDARMA"
        Ds.Tables.Clear()
        Ds = WebDs.MyReader(orden, True, "YOUR_DB_KEY", "Table", Declaraciones.UserInfo.DataBase)
        If Ds.Tables("Table").Rows.Count > 0 Then
            For i = 0 To Ds.Tables("Table").Rows.Count - 1
                lstAM.Items.Add(Ds.Tables("Table").Rows(i)(0) & " | " & Ds.Tables("Table").Rows(i)(1))
            Next
        End If
        ' SetSelected with False leaves item 0 unselected, so loading selects nothing by itself.
        If lstAM.Items.Count > 0 Then lstAM.SetSelected(0, False)

        lstZonas.Items.Clear()
        lstConces.Items.Clear()
        lstPv.Items.Clear()

        ' Appending "" turns a Nothing label into an empty caption.
        Me.GCZona.Text = Declaraciones.UserInfo.nivelesRed.Nivel2 & ""
        Me.GCCon.Text = Declaraciones.UserInfo.nivelesRed.Nivel3 & ""
        Me.GCPvs.Text = Declaraciones.UserInfo.nivelesRed.Nivel4 & ""
    End Sub


    ''' <summary>
    ''' Loads the zones under every selected area manager. At least one area manager must be
    ''' selected: with none, the trailing-comma trim calls Substring with length -1 and throws.
    ''' </summary>
    Private Sub RellenarZonas()
        Dim CadenaAMS = ""
        For i = 0 To lstAM.SelectedItems.Count - 1
            ' InStr is 1-based, so subtracting 1 gives the length of the code before " | ";
            ' CodigoNumerico then strips the padding, so "007 | North" contributes 7.
            CadenaAMS = CadenaAMS & CodigoNumerico(lstAM.SelectedItems(i).ToString.Substring(0, InStr(lstAM.SelectedItems(i).ToString(), " | ") - 1)) & ","
        Next
        CadenaAMS = CadenaAMS.Substring(0, CadenaAMS.Length - 1)

        lstZonas.Items.Clear()
        Dim NumCar As Integer = 0
        Dim SqlSt = "SELECT max(len(IDZONA)) FROM zona_7 WHERE EMPRESA='" & Replace(Declaraciones.UserInfo.Red, "'", "''") & "' AND IDUNICO='" & Replace(Declaraciones.UserInfo.IdUnico, "'", "''") & "' AND IDARMA in (" & CadenaAMS & ")"
        Dim Ds = New DataSet
        Ds = WebDs.MyReader(SqlSt, True, "YOUR_DB_KEY", "Table", Declaraciones.UserInfo.DataBase)

        If Ds.Tables("Table").Rows.Count > 0 Then
            For i = 0 To Ds.Tables("Table").Rows.Count - 1
                If Ds.Tables("Table").Rows(i)(0).ToString() <> "" Then
                    NumCar = Ds.Tables("Table").Rows(i)(0).ToString()
                Else
                    NumCar = 2
                End If
            Next
        End If

        Dim Ceros As String = ""
        For i = 0 To NumCar - 1
            Ceros = Ceros & "0"
        Next

        ' Same padding as the area managers, but the width is measured only over zones of the
        ' selected managers.
        SqlSt = "SELECT RIGHT('" & Ceros & "'+cast(IDZONA AS varchar)," & NumCar & "),NOMBRE FROM zona_7 WHERE EMPRESA='" & Replace(Declaraciones.UserInfo.Red, "'", "''") & "' " & " AND IDUNICO='" & Replace(Declaraciones.UserInfo.IdUnico, "'", "''") & "' AND IDARMA in (" & CadenaAMS & ") ORDER BY IDZONA"
        Ds.Tables.Clear()
        Ds = WebDs.MyReader(SqlSt, True, "YOUR_DB_KEY", "Table", Declaraciones.UserInfo.DataBase)
        If Ds.Tables("Table").Rows.Count > 0 Then
            For i = 0 To Ds.Tables("Table").Rows.Count - 1
                lstZonas.Items.Add(Ds.Tables("Table").Rows(i)(0) & " | " & Ds.Tables("Table").Rows(i)(1))
            Next
        End If
        If lstZonas.Items.Count > 0 Then lstZonas.SetSelected(0, False)

        ' The lower levels depend on the zone selection, which has just been replaced.
        lstConces.Items.Clear()
        lstPv.Items.Clear()

        Me.GCCon.Text = Declaraciones.UserInfo.nivelesRed.Nivel3 & ""
        Me.GCPvs.Text = Declaraciones.UserInfo.nivelesRed.Nivel4 & ""
    End Sub
    Private Sub lstZonas_MouseUp(sender As Object, e As MouseEventArgs) Handles lstZonas.MouseUp
        ' RellenarConcesiones needs both a zone and an area manager selected.
        If lstZonas.SelectedIndex >= 0 AndAlso lstAM.SelectedIndex >= 0 Then
            RellenarConcesiones()
        End If
    End Sub
    ''' <summary>
    ''' RellenarPuntosVenta also builds IN lists from lstAM and lstZonas, so those need selections
    ''' too; only lstConces is checked here.
    ''' </summary>
    Private Sub lstConces_MouseUp(sender As Object, e As MouseEventArgs) Handles lstConces.MouseUp
        If lstConces.SelectedIndex >= 0 Then
            RellenarPuntosVenta()
        End If
    End Sub


    ''' <summary>
    ''' Loads the concessions that match both the selected area managers and the selected zones.
    ''' Each list needs at least one selection, for the same Substring reason as in RellenarZonas.
    ''' </summary>
    Private Sub RellenarConcesiones()
        Dim NumCar As Integer
        Dim SqlSt As String
        Dim CadenaAMS = ""
        For i = 0 To lstAM.SelectedItems.Count - 1
            CadenaAMS = CadenaAMS & CodigoNumerico(lstAM.SelectedItems(i).ToString.Substring(0, InStr(lstAM.SelectedItems(i).ToString(), " | ") - 1)) & ","
        Next
        CadenaAMS = CadenaAMS.Substring(0, CadenaAMS.Length - 1)
        Dim CadenaZonas = ""
        For i = 0 To lstZonas.SelectedItems.Count - 1
            CadenaZonas = CadenaZonas & CodigoNumerico(lstZonas.SelectedItems(i).ToString.Substring(0, InStr(lstZonas.SelectedItems(i).ToString(), " | ") - 1)) & ","
        Next
        CadenaZonas = CadenaZonas.Substring(0, CadenaZonas.Length - 1)


        lstConces.Items.Clear()
        lstPv.Items.Clear()

        NumCar = 0
        ' The padding width is measured only over concessions within the chosen managers and
        ' zones.
        SqlSt = "SELECT max(len(IDCONCESION)) FROM concesion_7 WHERE EMPRESA='" & Replace(Declaraciones.UserInfo.Red, "'", "''") & "' AND IDARMA in (" & CadenaAMS & ") AND IDZONA in (" & CadenaZonas & ") AND IDUNICO='" & Replace(Declaraciones.UserInfo.IdUnico, "'", "''") & "'"
        Dim Ds = New DataSet
        Ds = WebDs.MyReader(SqlSt, True, "YOUR_DB_KEY", "Table", Declaraciones.UserInfo.DataBase)

        If Ds.Tables("Table").Rows.Count > 0 Then
            For i = 0 To Ds.Tables("Table").Rows.Count - 1
                If Ds.Tables("Table").Rows(i)(0).ToString() <> "" Then
                    NumCar = Ds.Tables("Table").Rows(i)(0).ToString()
                Else
                    NumCar = 2
                End If
            Next
        End If

        Dim Ceros As String = ""
        For i = 0 To NumCar - 1
            Ceros = Ceros & "0"
        Next

        SqlSt = "SELECT RIGHT('" & Ceros & "'+cast(IDCONCESION AS varchar)," & NumCar & "), NOMBRE FROM concesion_7 WHERE  IDARMA in (" & CadenaAMS & ") AND IDZONA in (" & CadenaZonas & ") AND EMPRESA='" & Replace(Declaraciones.UserInfo.Red, "'", "''") & "' AND IDUNICO='" & Replace(Declaraciones.UserInfo.IdUnico, "'", "''") & "' ORDER BY IDCONCESION"
        Ds.Tables.Clear()
        Ds = WebDs.MyReader(SqlSt, True, "YOUR_DB_KEY", "Table", Declaraciones.UserInfo.DataBase)
        If Ds.Tables("Table").Rows.Count > 0 Then
            For i = 0 To Ds.Tables("Table").Rows.Count - 1
                lstConces.Items.Add(Ds.Tables("Table").Rows(i)(0) & " | " & Ds.Tables("Table").Rows(i)(1))
            Next
        End If
        If lstConces.Items.Count > 0 Then lstConces.SetSelected(0, False)

    End Sub
    ''' <summary>
    ''' Turns a displayed code into the number text placed in the SQL IN lists. Only unsigned
    ''' decimals parse, with optional surrounding whitespace and a dot, under invariant culture so a
    ''' comma is never a separator. Anything else throws a FormatException carrying the text.
    ''' Leading zeros vanish, so "007" returns "7" and list padding never reaches a query.
    ''' </summary>
    Private Shared Function CodigoNumerico(codigo As String) As String
        Dim valor As Decimal
        If Not Decimal.TryParse(codigo, NumberStyles.AllowLeadingWhite Or NumberStyles.AllowTrailingWhite Or NumberStyles.AllowDecimalPoint, CultureInfo.InvariantCulture, valor) Then
            Throw New FormatException(codigo)
        End If
        Return valor.ToString(CultureInfo.InvariantCulture)
    End Function
    ''' <summary>
    ''' Loads the points of sale filtered by all three upper levels; lstAM, lstZonas and lstConces
    ''' each need a selection or the trim throws.
    ''' </summary>
    Private Sub RellenarPuntosVenta()
        Dim NumCar As Integer
        Dim SqlSt As String
        Dim CadenaAMS = ""
        For i = 0 To lstAM.SelectedItems.Count - 1
            CadenaAMS = CadenaAMS & CodigoNumerico(lstAM.SelectedItems(i).ToString.Substring(0, InStr(lstAM.SelectedItems(i).ToString(), " | ") - 1)) & ","
        Next
        CadenaAMS = CadenaAMS.Substring(0, CadenaAMS.Length - 1)
        Dim CadenaZonas = ""
        For i = 0 To lstZonas.SelectedItems.Count - 1
            CadenaZonas = CadenaZonas & CodigoNumerico(lstZonas.SelectedItems(i).ToString.Substring(0, InStr(lstZonas.SelectedItems(i).ToString(), " | ") - 1)) & ","
        Next
        CadenaZonas = CadenaZonas.Substring(0, CadenaZonas.Length - 1)
        Dim CadenaConces = ""
        For i = 0 To lstConces.SelectedItems.Count - 1
            CadenaConces = CadenaConces & CodigoNumerico(lstConces.SelectedItems(i).ToString.Substring(0, InStr(lstConces.SelectedItems(i).ToString(), " | ") - 1)) & ","
        Next
        CadenaConces = CadenaConces.Substring(0, CadenaConces.Length - 1)

        lstPv.Items.Clear()

        NumCar = 0
        SqlSt = "SELECT max(len(IDPV)) FROM puntosventa_7 WHERE EMPRESA='" & Replace(Declaraciones.UserInfo.Red, "'", "''") & "' AND IDARMA in (" & CadenaAMS & ") AND IDZONA in (" & CadenaZonas & ") AND IDCONCESION in (" & CadenaConces & ") AND IDUNICO='" & Replace(Declaraciones.UserInfo.IdUnico, "'", "''") & "'"
        Dim Ds = New DataSet
        Ds = WebDs.MyReader(SqlSt, True, "YOUR_DB_KEY", "Table", Declaraciones.UserInfo.DataBase)

        If Ds.Tables("Table").Rows.Count > 0 Then
            For i = 0 To Ds.Tables("Table").Rows.Count - 1
                If Ds.Tables("Table").Rows(i)(0).ToString() <> "" Then
                    NumCar = Ds.Tables("Table").Rows(i)(0).ToString()
                Else
                    NumCar = 2
                End If
            Next
        End If

        Dim Ceros As String = ""
        For i = 0 To NumCar - 1
            Ceros = Ceros & "0"
        Next
        ' Same zero padding applied to IDPV, with rows ordered by IDPV.
        SqlSt = "SELECT RIGHT('" & Ceros & "'+cast(IDPV AS varchar)," & NumCar & "),NOMBRE FROM puntosventa_7 WHERE  IDARMA in (" & CadenaAMS & ") AND  IDZONA in (" & CadenaZonas & ") AND " & " IDCONCESION in (" & CadenaConces & ") " & " AND EMPRESA='" & Replace(Declaraciones.UserInfo.Red, "'", "''") & "' AND IDUNICO='" & Replace(Declaraciones.UserInfo.IdUnico, "'", "''") & "' ORDER BY IDPV"
        Ds.Tables.Clear()
        Ds = WebDs.MyReader(SqlSt, True, "YOUR_DB_KEY", "Table", Declaraciones.UserInfo.DataBase)
        If Ds.Tables("Table").Rows.Count > 0 Then
            For i = 0 To Ds.Tables("Table").Rows.Count - 1
                lstPv.Items.Add(Ds.Tables("Table").Rows(i)(0) & " | " & Ds.Tables("Table").Rows(i)(1))
            Next
        End If
        ' Leaves the first point of sale unselected, as in the other lists.
        If lstPv.Items.Count > 0 Then lstPv.SetSelected(0, False)

    End Sub

End Class
