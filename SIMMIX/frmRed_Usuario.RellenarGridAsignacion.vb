' Loads a form's assignment grid with the network hierarchy and its locations, animates group
' panels open and closed, and fills the zone list for a chosen area. RellenarGridAsignacion builds
' one SQL query from the UserInfo level names and a WHERE fragment held in the form fields
' sqlWhereAsigOrMant or sqlWhereAsigOrMantAll, runs it through MyReader, copies the rows into a
' typed DataTable, binds it and tunes the columns using the mostrarIds and mostrarMezclados flags.
' MostrarPb, MostrarGrupo and OcultarGrupo change a control's height one pixel at a time and
' repaint at each step. RellenarZonas reads the id from the selected area item, pads zone ids to a
' common width and clears the lists below it.
Imports PELRAVEL_Base.WebDs
Imports PELRAVEL_Base.Datos

Imports DevExpress.XtraGrid.Columns

Partial Public Class frmRed_Usuario

    Inherits DevExpress.XtraEditors.XtraForm

#Disable Warning IDE1006 ' Estilos de nombres
#Enable Warning IDE1006 ' Estilos de nombres

    ''' <summary>
    ''' The flag only chooses which stored WHERE fragment is appended; everything else in the query
    ''' is the same.
    ''' </summary>
    Private Sub RellenarGridAsignacion(Optional ByVal desdeListMunicipiosAsig As Boolean = False)
        Cursor.Current = Cursors.WaitCursor
        ' The aliases use the user's level labels, but the rows are later copied by position, so
        ' these names do not decide where values land.
        Dim sqlInsert As String = " SELECT DISTINCT ArMa.IDARMA as [" & UserInfo.nivelesRed.Nivel1_Id & "],ArMa.NOMBRE AS [" & UserInfo.nivelesRed.Nivel1 & "],"
        sqlInsert &= " zona.IDZONA as [" & UserInfo.nivelesRed.Nivel2_Id & "],zona.NOMBRE AS [" & UserInfo.nivelesRed.Nivel2 & "],"
        sqlInsert &= " concesion.IDCONCESION as [" & UserInfo.nivelesRed.Nivel3_Id & "],concesion.CODCONCESION as [" & UserInfo.nivelesRed.Nivel3_Cod & "],concesion.NOMBRE  AS [" & UserInfo.nivelesRed.Nivel3 & "],"
        ' The postal code is padded by one zero and cut to five characters: 8001 gives '08001',
        ' while 28001 gives '028001' and then '28001'.
        sqlInsert &= " PUNTOSVENTA.IDPV as [" & UserInfo.nivelesRed.Nivel4_Id & "],PUNTOSVENTA.CODPV as [" & UserInfo.nivelesRed.Nivel4_Cod & "],PUNTOSVENTA.NOMBRE  AS [" & UserInfo.nivelesRed.Nivel4 & "],red.IDPROV,provincia.PROVINCIA AS PROVINCIA,RIGHT('0'+CAST(red.CPOST AS VARCHAR),5) AS CP,red.NMUNI AS MUNICIPIO,RED.SPLIT AS [SPLIT(%)] "

        ' Tables are listed with commas, so every join condition has to come from the WHERE text
        ' appended below.
        sqlInsert &= " FROM Arma_redes_7 Arma ,zona_redes_7 zona ,concesion_redes_7 concesion,puntosventa_redes_7 puntosventa,red_redes_7 red,"
        ' Each single quote is doubled so the user values stay inside their SQL string literals;
        ' the derived table keeps only the provinces registered for this user, product and
        ' database.
        sqlInsert &= " (select * from administracionOnline.dbo.usrProvinciasOnline AS PROVINCIA where IdUser='" & UserInfo.IdUser.Replace("'", "''") & "' and PassUser='" & UserInfo.PassUser.Replace("'", "''") & "' and Product='" & UserInfo.Product.Replace("'", "''") & "' and BbDd='" & UserInfo.DataBase.Replace("'", "''") & "') provincia "

        ' The lines appended after this start with AND, so the query parses only if this fragment
        ' opens the WHERE clause.
        If desdeListMunicipiosAsig Then
            sqlInsert &= sqlWhereAsigOrMantAll
        Else
            sqlInsert &= sqlWhereAsigOrMant
        End If
        ' A fragment ending in AND is trimmed so it does not run into the next " AND", e.g. "WHERE
        ' x=1 AND" becomes "WHERE x=1 ". The check ignores case.
        If sqlInsert.Substring(sqlInsert.Length - 3, 3).ToUpper = "AND" Then sqlInsert = sqlInsert.Substring(0, sqlInsert.Length - 3)

        ' The join chain goes arma, then zona, then concesion, then red, and puntosventa is
        ' matched to red on all of its keys. Each step repeats EMPRESA and ID_RED so that rows
        ' from other networks never pair up.
        sqlInsert &= " AND arma.ID_RED = zona.ID_RED AND arma.EMPRESA = zona.EMPRESA AND arma.IDARMA = zona.IDARMA "
        sqlInsert &= " AND zona.ID_RED = concesion.ID_RED AND concesion.EMPRESA = zona.EMPRESA AND zona.IDARMA = concesion.IDARMA AND zona.IDZONA = concesion.IDZONA "
        sqlInsert &= " AND concesion.ID_RED = red.ID_RED AND concesion.EMPRESA = red.EMPRESA AND concesion.IDARMA = red.IDARMA AND zona.IDZONA = red.IDZONA AND concesion.IDCONCESION = red.IDCONCESION "
        sqlInsert &= " AND PUNTOSVENTA.EMPRESA = RED.EMPRESA AND PUNTOSVENTA.ID_RED = RED.ID_RED AND PUNTOSVENTA.IDARMA = RED.IDARMA AND PUNTOSVENTA.IDZONA = RED.IDZONA AND PUNTOSVENTA.IDCONCESION = RED.IDCONCESION AND PUNTOSVENTA.IDPV = RED.IDPV "
        sqlInsert &= " AND red.IDPROV = provincia.IDPROV "
        ' Limits the whole result to the current user's network and company.
        sqlInsert &= " AND arma.ID_RED ='" & UserInfo.idRed.Replace("'", "''") & "' AND arma.EMPRESA ='" & UserInfo.Red.Replace("'", "''") & "'"
        ' Ordering follows the hierarchy from top to bottom and sorts the padded postal code text
        ' rather than the raw number.
        sqlInsert &= " ORDER BY arma.NOMBRE,zona.NOMBRE,concesion.NOMBRE,puntosventa.NOMBRE,provincia.PROVINCIA,RIGHT('0'+CAST(red.CPOST AS VARCHAR),5),red.NMUNI"

        Dim ds As New DataSet


        Cursor.Current = Cursors.WaitCursor
        If sqlInsert.Length > 0 Then
            ' MyReader returns the result under the table name "Table", which the loop below looks
            ' up.
            ds = MyReader(sqlInsert, True, "<WEBDS_KEY>", "Table", UserInfo.DataBase)
            ' With no table the grid keeps its previous data, and the width code after this block
            ' still runs against the columns the view already holds.
            If ds.Tables.Count > 0 Then
                ' The order of the columns here must match the order of the fifteen SELECT
                ' columns, because the values are copied by index.
                Dim dt As New DataTable
                dt.Columns.Add(UserInfo.nivelesRed.Nivel1_Id, GetType(String))
                dt.Columns.Add(UserInfo.nivelesRed.Nivel1, GetType(String))
                dt.Columns.Add(UserInfo.nivelesRed.Nivel2_Id, GetType(String))
                dt.Columns.Add(UserInfo.nivelesRed.Nivel2, GetType(String))
                dt.Columns.Add(UserInfo.nivelesRed.Nivel3_Id, GetType(String))
                dt.Columns.Add(UserInfo.nivelesRed.Nivel3_Cod, GetType(String))
                dt.Columns.Add(UserInfo.nivelesRed.Nivel3, GetType(String))
                dt.Columns.Add(UserInfo.nivelesRed.Nivel4_Id, GetType(String))
                dt.Columns.Add(UserInfo.nivelesRed.Nivel4_Cod, GetType(String))
                dt.Columns.Add(UserInfo.nivelesRed.Nivel4, GetType(String))
                dt.Columns.Add("IDPROV", GetType(String))
                dt.Columns.Add(constPROVINCIA, GetType(String))
                dt.Columns.Add("CP", GetType(String))
                dt.Columns.Add("MUNICIPIO", GetType(String))
                ' SPLIT is the only numeric column, so the string copied into it is converted to
                ' Double and it sorts by value.
                dt.Columns.Add("SPLIT(%)", GetType(Double))
                Dim i As Integer
                For i = 0 To ds.Tables("Table").Rows.Count - 1
                    ' Terminando de rellenar la estructura de la tabla
                    dt.Rows.Add(New Object() {ds.Tables("Table").Rows(i).Item(0).ToString(), ds.Tables("Table").Rows(i).Item(1).ToString(), ds.Tables("Table").Rows(i).Item(2).ToString(), ds.Tables("Table").Rows(i).Item(3).ToString(), ds.Tables("Table").Rows(i).Item(4).ToString(), ds.Tables("Table").Rows(i).Item(5).ToString(), ds.Tables("Table").Rows(i).Item(6).ToString(), ds.Tables("Table").Rows(i).Item(7).ToString(), ds.Tables("Table").Rows(i).Item(8).ToString(), ds.Tables("Table").Rows(i).Item(9).ToString(), ds.Tables("Table").Rows(i).Item(10).ToString(), ds.Tables("Table").Rows(i).Item(11).ToString(), ds.Tables("Table").Rows(i).Item(12).ToString(), ds.Tables("Table").Rows(i).Item(13).ToString(), ds.Tables("Table").Rows(i).Item(14).ToString()})
                Next

                ' The grid columns are generated from dt before binding, so the visibility
                ' settings below apply to the columns that the data will fill.
                gvAsignacion.PopulateColumns(dt)
                Dim col As GridColumn
                For Each col In gvAsignacion.Columns
                    col.OptionsColumn.AllowEdit = False
                    ' The province and the three upper level ids are shown or hidden with
                    ' mostrarIds.
                    If col.FieldName = "IDPROV" Or col.FieldName = UserInfo.nivelesRed.Nivel1_Id Or col.FieldName = UserInfo.nivelesRed.Nivel2_Id Or col.FieldName = UserInfo.nivelesRed.Nivel3_Id Then col.Visible = mostrarIds
                    ' When the point-of-sale level is off, its three columns and the split column
                    ' follow mostrarIds instead of always showing.
                    If UserInfo.PuntosVenta = False Then
                        If col.FieldName = UserInfo.nivelesRed.Nivel4 Or col.FieldName = UserInfo.nivelesRed.Nivel4_Id Or col.FieldName = UserInfo.nivelesRed.Nivel4_Cod Or col.FieldName = "SPLIT(%)" Then col.Visible = mostrarIds
                    End If
                Next
                grdAsignacion.DataSource = dt
                gvAsignacion.OptionsView.ColumnAutoWidth = True

                ' ******************* AJUSTAMOS LA COLUMNA IdProv ***************
                Dim newcolDe As New GridColumn
                ' Id and code columns get the label as caption, a descriptive tooltip and a fixed
                ' narrow width of 35.
                newcolDe = gvAsignacion.Columns.ColumnByFieldName(UserInfo.nivelesRed.Nivel1_Id)
                newcolDe.Caption = UserInfo.nivelesRed.Nivel1_Id
                newcolDe.ToolTip = "Id " & UserInfo.nivelesRed.Nivel1
                newcolDe.Visible = mostrarIds
                newcolDe.Width = 35

                newcolDe = gvAsignacion.Columns.ColumnByFieldName(UserInfo.nivelesRed.Nivel2_Id)
                newcolDe.Caption = UserInfo.nivelesRed.Nivel2_Id
                newcolDe.ToolTip = "Id " & UserInfo.nivelesRed.Nivel2
                newcolDe.Visible = mostrarIds
                newcolDe.Width = 35
                newcolDe = gvAsignacion.Columns.ColumnByFieldName(UserInfo.nivelesRed.Nivel3_Cod)
                newcolDe.Caption = UserInfo.nivelesRed.Nivel3_Cod
                newcolDe.ToolTip = "Cod " & UserInfo.nivelesRed.Nivel3
                newcolDe.Visible = mostrarIds
                newcolDe.Width = 35
                newcolDe = gvAsignacion.Columns.ColumnByFieldName(UserInfo.nivelesRed.Nivel3_Id)
                newcolDe.Caption = UserInfo.nivelesRed.Nivel3_Id
                newcolDe.ToolTip = "Id " & UserInfo.nivelesRed.Nivel3
                ' The level-3 id is always hidden, which overrides the mostrarIds setting from the
                ' loop above.
                newcolDe.Visible = False
                newcolDe.Width = 35

                ' The level-4 columns are adjusted only when points of sale are enabled, and the
                ' level-4 id is always hidden.
                If UserInfo.PuntosVenta Then
                    newcolDe = gvAsignacion.Columns.ColumnByFieldName(UserInfo.nivelesRed.Nivel4_Cod)
                    newcolDe.Caption = UserInfo.nivelesRed.Nivel4_Cod
                    newcolDe.ToolTip = "Cod " & UserInfo.nivelesRed.Nivel4
                    newcolDe.Visible = mostrarIds
                    newcolDe.Width = 35
                    newcolDe = gvAsignacion.Columns.ColumnByFieldName(UserInfo.nivelesRed.Nivel4_Id)
                    newcolDe.Caption = UserInfo.nivelesRed.Nivel4_Id
                    newcolDe.ToolTip = "Id " & UserInfo.nivelesRed.Nivel4
                    newcolDe.Visible = False
                    newcolDe.Width = 35
                End If

                newcolDe = gvAsignacion.Columns.ColumnByFieldName("IDPROV")
                newcolDe.Caption = "IdProv"
                newcolDe.ToolTip = "Id de la provincia"
                newcolDe.Visible = mostrarIds
                newcolDe.Width = 35

                newcolDe = gvAsignacion.Columns.ColumnByFieldName("CP")
                ' The postal code is stored as text but right-aligned like a number.
                newcolDe.AppearanceCell.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
                newcolDe.Width = 45

            End If
        End If

        gvAsignacion.OptionsView.AllowCellMerge = mostrarMezclados
        grdAsignacion.Visible = True
        gvAsignacion.ClearSelection()

        ' Best widths are measured after binding, so they fit the loaded values; every column
        ' named here must exist in the view or the indexer fails.
        gvAsignacion.Columns(UserInfo.nivelesRed.Nivel1).Width = gvAsignacion.CalcColumnBestWidth(gvAsignacion.Columns(UserInfo.nivelesRed.Nivel1))
        gvAsignacion.Columns(UserInfo.nivelesRed.Nivel2).Width = gvAsignacion.CalcColumnBestWidth(gvAsignacion.Columns(UserInfo.nivelesRed.Nivel2))
        gvAsignacion.Columns(UserInfo.nivelesRed.Nivel3).Width = gvAsignacion.CalcColumnBestWidth(gvAsignacion.Columns(UserInfo.nivelesRed.Nivel3))
        If UserInfo.PuntosVenta Then gvAsignacion.Columns(UserInfo.nivelesRed.Nivel4).Width = gvAsignacion.CalcColumnBestWidth(gvAsignacion.Columns(UserInfo.nivelesRed.Nivel4))
        gvAsignacion.Columns(constPROVINCIA).Width = gvAsignacion.CalcColumnBestWidth(gvAsignacion.Columns(constPROVINCIA))
        gvAsignacion.Columns("MUNICIPIO").Width = gvAsignacion.CalcColumnBestWidth(gvAsignacion.Columns("MUNICIPIO"))
        gvAsignacion.Columns("CP").Width = gvAsignacion.CalcColumnBestWidth(gvAsignacion.Columns("CP"))
        If UserInfo.PuntosVenta Then gvAsignacion.Columns("SPLIT(%)").Width = gvAsignacion.CalcColumnBestWidth(gvAsignacion.Columns("SPLIT(%)"))
        ' Code columns are sized only when they are visible.
        If mostrarIds Then
            gvAsignacion.Columns(UserInfo.nivelesRed.Nivel3_Cod).Width = gvAsignacion.CalcColumnBestWidth(gvAsignacion.Columns(UserInfo.nivelesRed.Nivel3_Cod))
            If UserInfo.PuntosVenta Then gvAsignacion.Columns(UserInfo.nivelesRed.Nivel4_Cod).Width = gvAsignacion.CalcColumnBestWidth(gvAsignacion.Columns(UserInfo.nivelesRed.Nivel4_Cod))
        End If

        Cursor.Current = Cursors.Default
    End Sub

    ''' <summary>
    ''' Grows the control by Tamaño_a_ampliar pixels, repainting the control and the form at each
    ''' pixel to animate the change. MyGb is late-bound, so it needs Height and Update. For example,
    ''' height 100 with 50 to add runs 50 steps up to 150. The check comes after the step, so an
    ''' amount of 0 still adds one pixel.
    ''' </summary>
    Private Sub MostrarPb(ByVal MyGb As Object, ByVal Tamaño_a_ampliar As Integer)
        'miro el alto total que va a alcanzar el panel
        Dim yAlto As Long
        Dim xx_Size As Object
        xx_Size = MyGb
        yAlto = xx_Size.Height + Tamaño_a_ampliar
        'mientras que el alto del panel sea menor
        'ir ampliando el alto del panel
        Do
            xx_Size.Height += 1
            xx_Size.Update()
            MyBase.Update()
        Loop Until xx_Size.Height >= yAlto
        xx_Size = Nothing
    End Sub

    ''' <summary>
    ''' The first argument is used as the X coordinate of the Point and the second as Y. The panel
    ''' is set to height 0, made visible, then grown back to the height it had. A panel that starts
    ''' at height 0 ends at 1.
    ''' </summary>
    Private Sub MostrarGrupo(ByVal MyGb As Object, ByVal MyTop As Integer, ByVal MyLeft As Integer)
        Dim ylAlto As Long
        Dim xx_Size As Object
        xx_Size = MyGb
        xx_Size.Location = New Point(MyTop, MyLeft)
        ylAlto = xx_Size.Height
        xx_Size.Height = 0
        xx_Size.Visible = True

        Do
            xx_Size.Height += 1
            xx_Size.Update()
            MyBase.Update()
        Loop Until xx_Size.Height >= ylAlto
        xx_Size = Nothing
    End Sub
    ''' <summary>
    ''' Visible is set first so the shrinking can be seen. After reaching 0 the control is hidden
    ''' and its old height is put back, so a later MostrarGrupo grows it to the same size.
    ''' accionGrupo is reset to an empty string.
    ''' </summary>
    Private Sub OcultarGrupo(ByVal MyGb As Object)
        Dim ylAlto As Long
        Dim xx_Size As Object
        xx_Size = MyGb
        ylAlto = xx_Size.Height
        xx_Size.Visible = True
        Do
            xx_Size.Height -= 1
            xx_Size.Update()
            MyBase.Update()
        Loop Until xx_Size.Height = 0
        xx_Size.Visible = False
        xx_Size.Height = ylAlto
        xx_Size = Nothing
        accionGrupo = ""

    End Sub

    ''' <summary>
    ''' The selected area item has the form "id | name".
    ''' </summary>
    Private Sub RellenarZonas()
        ' Saca del Listbox de Areas y Municipios los siguientes datos:
        Dim IdArma_aux As String
        ' el id y el nombre del área
        IdArma_aux = Dev_lstMantAM.Items(Dev_lstMantAM.SelectedIndex).ToString().Substring(0, InStr(Dev_lstMantAM.Items(Dev_lstMantAM.SelectedIndex).ToString(), " | ") - 1)
        Call Dev_lstMantAM.Items(Dev_lstMantAM.SelectedIndex).ToString().Substring(InStr(Dev_lstMantAM.Items(Dev_lstMantAM.SelectedIndex).ToString(), " | ") + 2, Dev_lstMantAM.Items(Dev_lstMantAM.SelectedIndex).ToString().Length - InStr(Dev_lstMantAM.Items(Dev_lstMantAM.SelectedIndex).ToString(), " | ") - 2)
        Dev_lstMantZonas.Items.Clear()
        Dim sqlInsert As String

        ' *** OBTENER RELATIVOS ***

        ' Obtenemos los relativos para el IDZona
        Dim longMaxDigitosIdZona As Integer = 0
        ' Gets the longest zone id length within the selected area, to use as the padding width.
        sqlInsert = "SELECT max(len(IDZONA)) FROM zona_redes_7 WHERE EMPRESA='" & UserInfo.Red.Replace("'", "''") & "' AND ID_RED='" & UserInfo.idRed.Replace("'", "''") & "' and IDARMA='" & IdArma_aux.Replace("'", "''") & "'"

        Dim ds As New DataSet
        ds = MyReader(sqlInsert, True, "<WEBDS_KEY>", "Table", UserInfo.DataBase)
        Dim longMaxDigitosRelativo As String
        ' The aggregate returns a NULL row when the area has no zones; its empty text falls back
        ' to a width of 2. If no row comes back at all, the width stays 0.
        If ds.Tables("Table").Rows.Count > 0 Then
            Dim i As Integer
            For i = 0 To ds.Tables("Table").Rows.Count - 1
                If ds.Tables("Table").Rows(i).Item(0).ToString <> "" Then
                    ' The text value is converted to Integer by implicit conversion.
                    longMaxDigitosIdZona = ds.Tables("Table").Rows(i).Item(0).ToString
                Else
                    longMaxDigitosIdZona = 2
                End If
            Next
        End If
        longMaxDigitosRelativo = ""
        Dim j As Integer
        ' Builds a string of zeros whose length is the padding width.
        For j = 0 To longMaxDigitosIdZona - 1
            longMaxDigitosRelativo &= "0"
        Next
        ' Left-pads each id to the width, e.g. width 3 and IDZONA 7 give RIGHT('0007', 3) = '007',
        ' so the ids line up in the list.
        sqlInsert = "SELECT RIGHT('" & longMaxDigitosRelativo & "'+cast(IDZONA AS varchar)," & longMaxDigitosIdZona & "),NOMBRE FROM zona_redes_7 WHERE EMPRESA='" & UserInfo.Red.Replace("'", "''") & "' " & " AND ID_RED='" & UserInfo.idRed.Replace("'", "''") & "' " & " and IDARMA='" & IdArma_aux.Replace("'", "''") & "' ORDER BY IDZONA"

        ds.Tables.Clear()
        ds = MyReader(sqlInsert, True, "<WEBDS_KEY>", "Table", UserInfo.DataBase)
        If ds.Tables("Table").Rows.Count > 0 Then
            Dim i As Integer
            For i = 0 To ds.Tables("Table").Rows.Count - 1
                ' Zone items use the same "id | name" pattern as the area list.
                Dev_lstMantZonas.Items.Add(ds.Tables("Table").Rows(i).Item(0) & " | " & ds.Tables("Table").Rows(i).Item(1))
            Next
        End If

        ' The concession and point-of-sale lists depend on a zone choice that has just been
        ' cleared, so they are emptied too.
        Dev_lstMantConcesiones.Items.Clear()
        Dev_lstMantPV.Items.Clear()

        ' Deselects the first zone so that no zone starts out chosen.
        Dev_lstMantZonas.SetSelected(0, False)
        ' Captions of the dependent groups are set to the user's level labels.
        GCMantConcesiones.Text = UserInfo.nivelesRed.Nivel3
        GCMantpv.Text = UserInfo.nivelesRed.Nivel4
    End Sub

End Class
