' Fills the selection form's filter lists from one batched SQL query, clears the shared selection
' and export state, and lays out the filter group boxes for the current product. CalcularDatos4wm
' sends seven SELECT statements in a single call. It reads the result sets back by position as
' Table through Table6 and loads each into a DevExpress list control. OcultarTodos hides every
' group box and restores its default caption, position and size. OcultarControlesPorProducto then
' changes visibility, captions and placement depending on whether UserInfo.Product starts with
' "2wm". InicializarVariablesSeleccion empties the VarProducto, VarTerritorio, VarCanales, VarCubo
' and exportConsulta fields.
Imports System.Windows
Imports DevExpress.Utils
Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.Controls
Imports System.Data.SqlClient

Partial Public Class frmSeleccion_new
    Inherits DevExpress.XtraEditors.XtraForm

    ''' <summary>
    ''' Builds one batch whose statement order fixes which result set feeds which list, runs it
    ''' once, then fills the lists; any failure ends in a message box.
    ''' </summary>
    Private Sub CalcularDatos4wm()
        Dim Consulta As String = ""
        Dim ds As New DataSet


        ' Text values are concatenated with apostrophes doubled so an embedded quote cannot end
        ' the literal. The database name has "]" doubled because it sits inside a bracket-quoted
        ' identifier. The first set keeps only the segmentation's markets that also have a
        ' usrMercadosOnline row for this user, password, product and database, ordered by
        ' posmercado.
        Try

            'MERCADO CON USUARIO
            Consulta = "SELECT sis.MERCADO FROM " &
                        "(select distinct mercado from [" & Replace(UserInfo.DataBase, "]", "]]") & "].dbo.Seg_Id_Segmentaciones " &
                        "WHERE ID_SEG = " & UserInfo.idSeg & ") sis," &
                        "administracionOnline.dbo.usrMercadosOnline umo " &
                        "WHERE sis.MERCADO=umo.Mercado and umo.IdUser = '" & Replace(UserInfo.IdUser, "'", "''") &
                        "' and umo.passuser='" & Replace(UserInfo.PassUser, "'", "''") &
                        "' and umo.Product='" & Replace(UserInfo.Product, "'", "''") & "' and umo.BbDd='" & Replace(UserInfo.DataBase, "'", "''") & "' order by posmercado "
            ' Second result set (Table1): the product's distinct channels, alphabetical.
            Consulta = Consulta & "SELECT distinct canal FROM administracionOnline.dbo.CANAL_SUBCANAL "
            Consulta = Consulta & "where product='" & Replace(UserInfo.Product, "'", "''") & "' order by canal "


            ' Table2 comes from different sources by product. For galvaliaVO it holds idmes/meses from
            ' edadusado; otherwise it holds CLAVE rows from claves. Both branches must still
            ' produce exactly one result set, or Table3 onward shift.
            If UserInfo.Product <> "galvaliaVO" Then
                ' Table2 for non-galvaliaVO products: ID/TIPO rows whose clave is 'CLAVE'.
                Consulta = Consulta & "SELECT ID, TIPO FROM administraciononline.dbo.claves "
                Consulta = Consulta & "where producto='" & Replace(UserInfo.Product, "'", "''") & "' and clave='CLAVE' ORDER BY ID "
            Else
                ' idmes is converted to int so the "< 10" and "< 100" tests in the galvaliaVO
                ' branch compare numbers; "order by 1" sorts by that first column.
                Consulta = Consulta & "Select convert(int,idmes) as idmes,meses from edadusado order by 1 "
            End If

            ' Table3: rows with clave 'PFPJ', later shown in the Actividad list.
            Consulta = Consulta & "SELECT ID, TIPO FROM administraciononline.dbo.claves "
            Consulta = Consulta & "where producto='" & Replace(UserInfo.Product, "'", "''") & "' and clave='PFPJ' ORDER BY ID "

            ' Table4: rows with clave 'SERVICIO'.
            Consulta = Consulta & "SELECT ID, TIPO FROM administraciononline.dbo.claves "
            Consulta = Consulta & "where producto='" & Replace(UserInfo.Product, "'", "''") & "' and clave='SERVICIO' ORDER BY ID "

            ' Table5: ID is a constant empty string that only gives the set the same two-column
            ' shape; the loader reads column 1 (RENTING).
            Consulta = Consulta & "SELECT distinct '' as ID ,RENTING FROM administraciononline.dbo.CANAL_SUBCANAL "
            Consulta = Consulta & "where product='" & Replace(UserInfo.Product, "'", "''") & "' "

            ' Table6: rows with clave 'EFICIENCIA', used only for the four products tested further
            ' down.
            Consulta = Consulta & "SELECT distinct ID, TIPO FROM administraciononline.dbo.claves "
            Consulta = Consulta & "where producto='" & Replace(UserInfo.Product, "'", "''") & "' and clave='EFICIENCIA' ORDER BY ID "

            ' All result sets are read below by the names Table, Table1 … Table6, so inserting or
            ' removing a statement above shifts every later list.
            ds = PELRAVEL_Base.WebDs.MyReader(Consulta, True, "YOUR_WEBDS_PASSWORD", "Table", UserInfo.DataBase)

            'CARGAR MERCADO (DUEÑO - USUARIO)------------------------------------------------------------------
            With Dev_LstMercado
                ' Only Mercado, TipoMatricula, Servicio and Eficiencia are cleared in this method.
                ' Renting, Canales and Actividad are appended to, so a second call adds their
                ' items again.
                .Items.Clear()
                If ds.Tables("Table").Rows.Count > 0 Then
                    For r = 0 To ds.Tables("Table").Rows.Count - 1
                        .Items.Add(ds.Tables("Table").Rows(r).Item(0).ToString)
                    Next
                    ' Unselects item 0 once the list has items; the Count check keeps it from
                    ' running on an empty list.
                    .SetSelected(0, False)
                End If
            End With
            '--------------------------------------------------------------------------------------------------


            'CARGAR RENTING (USUARIO)--------------------------------------------------------------------
            With Dev_LstRenting
                ' Column 1 is used because column 0 of Table5 is always the empty constant.
                If ds.Tables("Table5").Rows.Count > 0 Then
                    For r = 0 To ds.Tables("Table5").Rows.Count - 1
                        .Items.Add(ds.Tables("Table5").Rows(r).Item(1).ToString)
                    Next
                    .SetSelected(0, False)
                End If
            End With
            '-------------------------------------------------------------------------------------

            'CARGAR CANALES (USUARIO - DUEÑO)------------------------------------------------------------------
            With Dev_LstCanales
                If ds.Tables("Table1").Rows.Count > 0 Then
                    For r = 0 To ds.Tables("Table1").Rows.Count - 1
                        .Items.Add(ds.Tables("Table1").Rows(r).Item(0).ToString)
                    Next
                    .SetSelected(0, False)
                End If
            End With

            ' Runs after Dev_LstCanales is filled, so it receives the complete channel list.
            seleccionarCanalesUsuario(Dev_LstCanales)
            '------------------------------------------------------------------------------------------------

            'CARGAR TIPO MATRICULA (DUEÑO)--------------------------------------------------------------------
            If UserInfo.Product <> "galvaliaVO" Then

                With Dev_LstTipoMatricula
                    .Items.Clear()

                    ' Entries read "ID | TIPO"; unlike the other lists, no SetSelected call
                    ' follows here.
                    If ds.Tables("Table2").Rows.Count > 0 Then
                        For r = 0 To ds.Tables("Table2").Rows.Count - 1
                            .Items.Add(ds.Tables("Table2").Rows(r).Item(0).ToString & " | " & ds.Tables("Table2").Rows(r).Item(1).ToString)
                        Next
                    End If
                End With

                ' Called after the list is rebuilt, so it works on the new items.
                seleccionarTipoMatriculaUsuario(Dev_LstTipoMatricula)
            ElseIf UserInfo.Product = "galvaliaVO" Then

                With Dev_LstTipoMatricula
                    .Items.Clear()
                    Dim valorID As String = ""
                    If ds.Tables("Table2").Rows.Count > 0 Then
                        For r = 0 To ds.Tables("Table2").Rows.Count - 1
                            ' Pads the month ID to three digits so entries line up: 7 becomes
                            ' "007", 45 becomes "045", and 120 stays "120".
                            If ds.Tables("Table2").Rows(r).Item(0) < 10 Then
                                valorID = "00" & ds.Tables("Table2").Rows(r).Item(0).ToString
                            ElseIf ds.Tables("Table2").Rows(r).Item(0) < 100 Then
                                valorID = "0" & ds.Tables("Table2").Rows(r).Item(0).ToString
                            Else
                                valorID = ds.Tables("Table2").Rows(r).Item(0).ToString
                            End If

                            ' Builds "ID | meses" text, e.g. "045 | " followed by that row's meses
                            ' value.
                            .Items.Add(valorID & " | " & ds.Tables("Table2").Rows(r).Item(1))
                        Next
                    End If
                End With

                seleccionarTipoMatriculaUsuario(Dev_LstTipoMatricula)

            End If

            'CARGAR ACTIVIDAD (DUEÑO)--------------------------------------------------------------------
            With Dev_LstActividad
                ' Actividad is filled for every product from Table3 (PFPJ) and is not cleared
                ' first.
                If ds.Tables("Table3").Rows.Count > 0 Then
                    For r = 0 To ds.Tables("Table3").Rows.Count - 1
                        .Items.Add(ds.Tables("Table3").Rows(r).Item(0).ToString & " | " & ds.Tables("Table3").Rows(r).Item(1).ToString)
                    Next
                    .SetSelected(0, False)
                End If
            End With
            '--------------------------------------------------------------------------------------------------------

            'CARGAR SERVICIO (DUEÑO)--------------------------------------------------------------------
            If UserInfo.Product <> "galvaliaVO" Then
                With Dev_LstServicio
                    .Items.Clear()
                    If ds.Tables("Table4").Rows.Count > 0 Then
                        For r = 0 To ds.Tables("Table4").Rows.Count - 1
                            .Items.Add(ds.Tables("Table4").Rows(r).Item(0).ToString & " | " & ds.Tables("Table4").Rows(r).Item(1).ToString)
                        Next
                        .SetSelected(0, False)
                    End If
                End With
            End If

            ' Eficiencia is loaded only for these four products, even though Table6 is queried for
            ' all of them.
            If UserInfo.Product = "galvalia_2012" Or UserInfo.Product = "galvaliaIXVIVAN_2012" Or UserInfo.Product = "galvaliaNORDEVIO_2012" Or UserInfo.Product = "galvaliaSELROZO_2012" Then
                With Dev_LstEficiencia
                    .Items.Clear()
                    If ds.Tables("Table6").Rows.Count > 0 Then
                        For r = 0 To ds.Tables("Table6").Rows.Count - 1
                            .Items.Add(ds.Tables("Table6").Rows(r).Item(1).ToString)
                        Next
                    End If
                    ' This sits outside the Count check. If Table6 has no rows, SetSelected(0)
                    ' runs on an empty list, and the resulting exception is handled by the Catch
                    ' below.
                    .SetSelected(0, False)
                End With

            End If


        Catch ex As Exception
            ' The error is shown and swallowed; lists loaded before the failing step keep their
            ' items and the caller continues.
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Simmix")
        End Try

    End Sub


    ''' <summary>
    ''' Returns the selection state to "nothing chosen" by setting every filter field to an empty
    ''' string and both export flags to False.
    ''' </summary>
    Sub InicializarVariablesSeleccion()

        ' Clears the last query text held by the form.
        ultimaConsulta = ""

        ' Product filters, from market and segment down to version.
        VarProducto.Var_Mercado = ""
        VarProducto.Var_Seg = ""
        VarProducto.Var_SubSeg = ""
        VarProducto.Var_Marca = ""
        VarProducto.Var_Modelo = ""
        VarProducto.Var_ModelYear = ""
        VarProducto.Var_SerieAnio = ""
        VarProducto.Var_SerieMes = ""
        VarProducto.Var_BodyType = ""
        VarProducto.Var_NPtas = ""
        VarProducto.Var_Traccion = ""
        VarProducto.Var_Fuel = ""
        VarProducto.Var_Emisiones = ""
        VarProducto.Var_CC = ""
        VarProducto.Var_NumCil = ""
        VarProducto.Var_CV = ""
        VarProducto.Var_Cambio = ""
        VarProducto.Var_Peso = ""
        VarProducto.Var_Precio = ""
        VarProducto.Var_Promocion = ""
        VarProducto.Var_Version = ""

        VarTerritorio.Var_Region = ""
        VarTerritorio.Var_AManager = ""
        VarTerritorio.Var_Zona = ""
        VarTerritorio.Var_Concesion = ""
        VarTerritorio.Var_PtosVenta = ""
        VarTerritorio.Var_Provincia = ""
        VarTerritorio.Var_Municipio = ""
        VarTerritorio.Var_Cp = ""

        ' Channel filters, including type of registration, activity and service.
        VarCanales.Var_Renting = ""
        VarCanales.Var_Canales = ""
        VarCanales.Var_SubCanales = ""
        VarCanales.Var_SubCanales2 = ""
        VarCanales.Var_TipoMatricula = ""
        VarCanales.Var_Actividad = ""
        VarCanales.Var_Servicio = ""

        ' Cube axis selections.
        VarCubo.VarCuboH = ""
        VarCubo.VarCuboV = ""
        VarCubo.VarCuboF = ""
        VarCubo.VarCuboM = ""

        ' Export destination and options; both Boolean flags go back to False.
        exportConsulta.Carpeta = ""
        exportConsulta.Consulta = ""
        exportConsulta.Ruta = ""
        exportConsulta.Expand = False
        exportConsulta.SinExportar = False

    End Sub

    ''' <summary>
    ''' Adjusts the layout for the product family. The first three characters of UserInfo.Product
    ''' select the "2wm" branch, so a product name shorter than three characters makes Substring
    ''' throw.
    ''' </summary>
    Private Sub OcultarControlesPorProducto()

        If UserInfo.Product.Substring(0, 3) = "2wm" Then
            GrpPromocion.Text = "Promoción"
            GrpModelYear.Visible = False
            GrpBodytype.Visible = False
            GrpTraccion.Visible = False
            GrpCambio.Visible = False
            GrpVersion.Visible = False
            GrpBatalla.Visible = False
            GrpPMA.Visible = False
            GrpNPtas.Text = "Cicl."
            GrpNumCil.Text = "Cil."
            GrpSerieAño.Text = "Año Cese"
            GrpSerieMes.Text = "Mes Cese"

            ' With Licencias at y=8 and Segmento CC at y=186, Mercado shrinks to 87 px at y=97 and
            ' fills the middle slot of the left column.
            With GrpMercado
                .Size = New Size(130, 87)
                .Location = New Point(3, 97)
            End With

        Else
            ' For non-"2wm" products Licencias and Segmento CC are hidden, so Mercado grows to 265
            ' px from y=8 and takes the whole left column.
            GrpLicencias.Visible = False
            GrpSegCC.Visible = False

            With GrpMercado
                .Size = New Size(130, 265)
                .Location = New Point(3, 8)
            End With

            GrpNumCil.Text = "Nº Cilindros"
            GrpSerieAño.Text = "Año Serie"
            GrpSerieMes.Text = "Mes Serie"
            GrpPromocion.Text = "Pr. Desc."

        End If

        ' TipoMatricula and Servicio are made visible in both branches. Only SubCanales visibility
        ' and the Actividad caption and position differ: x=167 for "2wm", x=494 otherwise.
        If UserInfo.Product.Substring(0, 3) = "2wm" Then
            GrpTipoMatricula.Visible = True
            GrpServicio.Visible = True
            GrpSubCanales.Visible = False
            With GrpActividad
                .Text = "¿Catalogado?"
                .Location = New Point(167, 8)
            End With

        Else
            GrpTipoMatricula.Visible = True
            GrpServicio.Visible = True
            GrpSubCanales.Visible = True
            With GrpActividad
                .Text = "Actividad"
                .Location = New Point(494, 8)
            End With

        End If

        ' These run for every product and come after the branch above. For a "2wm" product
        ' GrpNPtas therefore ends up "Batalla/NºPuertas", not the "Cicl." set earlier.
        GrpNPtas.Text = "Batalla/NºPuertas"
        GrpPeso.Text = "Peso/PMA"

    End Sub

    ''' <summary>
    ''' Hides each group and resets its caption, position and size, with branches for "2wm"
    ''' products. The left column stacks 87 px boxes at y=8, 97 and 186 (8+87+2=97, 97+87+2=186).
    ''' The detail boxes at x=533 are 103×23 and mostly step down 20 px per row.
    ''' </summary>
    Private Sub OcultarTodos()
        With GrpLicencias
            .Visible = False
            .Text = "Licencias"
            .Location = New Point(3, 8)
            .Size = New Size(130, 87)
        End With

        With GrpMercado
            .Visible = False
            .Text = "Mercado"
            .Location = New Point(3, 97)
            .Size = New Size(130, 87)
        End With

        With GrpSegCC
            .Visible = False
            .Text = "Segmento CC."
            .Location = New Point(3, 186)
            .Size = New Size(130, 87)
        End With


        ' Segmento and Sub Segmento split the second column: 130 px each at y=8 and y=143.
        With GrpSegmento
            .Visible = False
            .Text = "Segmento"
            .Location = New Point(136, 8)
            .Size = New Size(128, 130)
        End With


        With GrpSubSegmento
            .Visible = False
            .Text = "Sub Segmento"
            .Location = New Point(136, 143)
            .Size = New Size(128, 130)
        End With

        With GrpMarca
            .Visible = False
            .Text = "Marca"
            .Location = New Point(267, 8)
            .Size = New Size(130, 265)

        End With

        With GrpModelo
            .Visible = False
            .Text = "Modelo"

            ' For "2wm" products Modelo becomes a small 103×23 box in the detail column at y=228.
            ' Otherwise it is a full-height 265 px column at x=399.
            If UserInfo.Product.Substring(0, 3) = "2wm" Then
                .Location = New Point(533, 228)
                .Size = New Size(103, 23)
            Else
                .Location = New Point(399, 8)
                .Size = New Size(130, 265)
            End If
        End With
        With GrpModelYear
            .Visible = False
            .Text = "Serie"
            .Location = New Point(533, 8)
            .Size = New Size(103, 23)
        End With


        ' For non-"2wm" products the series year and month boxes move to x=705, with month (y=105)
        ' placed above year (y=130).
        With GrpSerieAño
            .Visible = False
            If UserInfo.Product.Substring(0, 3) = "2wm" Then
                .Text = "Año Cese"
                .Location = New Point(533, 8)
                .Size = New Size(103, 23)
            Else
                .Text = "Año Serie"
                .Location = New Point(705, 130)
                .Size = New Size(103, 23)
            End If
        End With

        With GrpSerieMes
            .Visible = False
            If UserInfo.Product.Substring(0, 3) = "2wm" Then
                .Text = "Mes Cese"
                .Location = New Point(533, 28)
                .Size = New Size(103, 23)
            Else
                .Text = "Mes Serie"
                .Location = New Point(705, 105)
                .Size = New Size(103, 23)
            End If
        End With

        With GrpBodytype
            .Visible = False
            .Text = "BodyType"
            .Location = New Point(533, 28)
            .Size = New Size(103, 23)
        End With

        ' Batalla and NPtas get the same caption and the same position, (533,48).
        With GrpBatalla
            .Visible = False
            If UserInfo.Product.Substring(0, 3) = "2wm" Then
                .Text = "Cicl."
            Else
                .Text = "Batalla/NºPuertas"
            End If
            .Location = New Point(533, 48)
            .Size = New Size(103, 23)

        End With
        With GrpNPtas
            .Visible = False
            If UserInfo.Product.Substring(0, 3) = "2wm" Then
                .Text = "Cicl."
            Else
                .Text = "Batalla/NºPuertas"
            End If
            .Location = New Point(533, 48)
            .Size = New Size(103, 23)
        End With


        With GrpTraccion
            .Visible = False
            .Text = "Tracción"
            .Location = New Point(533, 68)
            .Size = New Size(103, 23)

        End With

        With GrpFuel
            .Visible = False

            If UserInfo.Product.Substring(0, 3) = "2wm" Then
                .Text = "Fuel"
            Else
                .Text = "Fuel / Co2"
            End If
            .Location = New Point(533, 88)
            .Size = New Size(103, 23)

        End With

        ' For "2wm" products Emisiones sits in the detail column at y=148; otherwise it goes to
        ' x=705, y=157, beside the series boxes.
        With GrpEmisiones
            .Visible = False
            .Text = "Emisiones"
            If UserInfo.Product.Substring(0, 3) = "2wm" Then
                .Location = New Point(533, 148)
                .Size = New Size(103, 23)
            Else
                .Location = New Point(705, 157)
                .Size = New Size(103, 23)
            End If

        End With

        With GrpCC
            .Visible = False
            .Text = "CC."
            .Location = New Point(533, 108)
            .Size = New Size(103, 23)

        End With

        ' For "2wm" products Nº Cilindros takes y=68, the slot Tracción uses, while for other
        ' products it goes to y=148.
        With GrpNumCil
            .Visible = False
            If UserInfo.Product.Substring(0, 3) = "2wm" Then
                .Text = "Cil."
                .Location = New Point(533, 68)
            Else
                .Text = "Nº Cilindros"
                .Location = New Point(533, 148)
            End If
            .Size = New Size(103, 23)

        End With

        ' Both branches give CV the same position, (533,128).
        With GrpCV
            .Visible = False
            .Text = "CV."
            If UserInfo.Product.Substring(0, 3) = "2wm" Then
                .Location = New Point(533, 128)
            Else
                .Location = New Point(533, 128)
            End If
            .Size = New Size(103, 23)

        End With
        With GrpCambio
            .Visible = False
            .Text = "Cambio"
            .Location = New Point(533, 168)
            .Size = New Size(103, 23)

        End With

        ' For "2wm" products Peso takes y=168, the same slot as Cambio; otherwise it drops to
        ' y=188, where GrpPMA is also placed.
        With GrpPeso
            .Visible = False
            If UserInfo.Product.Substring(0, 3) = "2wm" Then
                .Text = "Peso"
                .Location = New Point(533, 168)
            Else
                .Text = "Peso / PMA"
                .Location = New Point(533, 188)
            End If
            .Size = New Size(103, 23)

        End With

        With GrpPMA
            .Visible = False
            .Text = "Peso / PMA"
            .Location = New Point(533, 188)
            .Size = New Size(103, 23)
        End With

        With GrpPrecio
            .Visible = False
            .Text = "Precio"
            If UserInfo.Product.Substring(0, 3) = "2wm" Then
                .Location = New Point(533, 188)
            Else
                .Location = New Point(533, 208)
            End If
            .Size = New Size(103, 23)

        End With

        ' Precio and Promoción each move down one 20 px row for non-"2wm" products: Precio from
        ' 188 to 208, and Promoción from 208 to 228.
        With GrpPromocion
            .Visible = False
            If UserInfo.Product.Substring(0, 3) = "2wm" Then
                .Text = "Promoción"
                .Location = New Point(533, 208)
            Else
                .Text = "Pr. Desc."
                .Location = New Point(533, 228)
            End If
            .Size = New Size(103, 23)

        End With
        ' The Version caption depends on UserInfo.accesoAcabados rather than on the product.
        With GrpVersion
            If UserInfo.accesoAcabados Then
                .Text = "Acabado/Versión"
            Else
                .Text = "Versión"
            End If
            .Visible = False

            .Location = New Point(533, 248)
            .Size = New Size(103, 23)
        End With


        ' The channel groups are only hidden here; their captions and positions are left
        ' unchanged.
        GrpCanales.Visible = False
        GrpSubCanales.Visible = False
        GrpTipoMatricula.Visible = False
        GrpActividad.Visible = False
        GrpServicio.Visible = False

    End Sub


End Class
