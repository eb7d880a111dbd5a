' Resets the form's selection state and lays out its filter group boxes according to
' UserInfo.Product, with one arrangement for "2wm" and "2wm_2012" and another for every other
' product. OcultarTodos hides every group box and returns each to a fixed base caption, position
' and size. MostrarControlesPorProducto calls it first and then shows and moves only the boxes
' that product uses, so a new box must be handled in both. MostrarGrupo and OcultarGrupo animate a
' box open or shut one pixel at a time. CargarMarcas fills the brand list from the database, and
' SeleccionarMarcasFavoritasUsuario preselects the user's saved brands in it while the cargando
' flag is set.
Imports DevExpress.XtraCharts
Imports DevExpress.Utils
Imports DevExpress.XtraPivotGrid
Imports DevExpress.XtraGrid
Imports PELRAVEL_Base

Partial Public Class frmInvasiones
    Inherits DevExpress.XtraEditors.XtraForm

#Region "Declaraciones"

#End Region

#Region "Subrutinas generales.."
    ''' <summary>
    ''' Sets every selection string in VarProducto, VarTerritorio, VarCanales and VarCubo to the
    ''' empty string and returns the export settings to no folder, query or path with both flags
    ''' off. Emptying ultimaConsulta is the same reset the month-list handlers below perform when
    ''' the user changes a month.
    ''' </summary>
    Public Sub InicializarVariablesSeleccion()
        ultimaConsulta = ""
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
        VarTerritorio.Var_Zona = ""
        VarTerritorio.Var_Concesion = ""
        VarTerritorio.Var_PtosVenta = ""
        VarTerritorio.Var_Provincia = ""
        VarTerritorio.Var_Municipio = ""
        VarTerritorio.Var_Cp = ""

        'Canales
        VarCanales.Var_Renting = ""
        VarCanales.Var_Canales = ""
        VarCanales.Var_SubCanales = ""
        VarCanales.Var_TipoMatricula = ""
        VarCanales.Var_Actividad = ""
        VarCanales.Var_Servicio = ""

        'Cubo
        VarCubo.VarCuboH = ""
        VarCubo.VarCuboV = ""
        VarCubo.VarCuboF = ""
        VarCubo.VarCuboM = ""

        exportConsulta.Carpeta = ""
        exportConsulta.Consulta = ""
        exportConsulta.Ruta = ""
        exportConsulta.Expand = False
        exportConsulta.SinExportar = False
    End Sub

    ''' <summary>
    ''' Changes captions and visibility, and moves only GrpMercado. For "2wm" and "2wm_2012" it
    ''' hides model year, body type, traction, gearbox and version, and relabels the doors and
    ''' cylinders boxes. For any other product it hides the licence and CC-segment boxes instead.
    ''' </summary>
    Private Sub OcultarControlesPorProducto()
        If UserInfo.Product = "2wm" OrElse UserInfo.Product = "2wm_2012" Then
            GrpPromocion.Text = "Promoción"
            GrpModelYear.Visible = False
            GrpBodytype.Visible = False
            GrpTraccion.Visible = False
            GrpCambio.Visible = False
            GrpVersion.Visible = False
            GrpNPtas.Text = "Cicl."
            GrpNumCil.Text = "Cil."
            GrpSerieAño.Text = "Año Cese"
            GrpSerieMes.Text = "Mes Cese"
            With Me.GrpMercado
                ' At y 97 the market box sits under GrpLicencias, which OcultarTodos places at y 8
                ' with height 87. That box ends at 8 + 87 = 95, so there is a 2-pixel gap.
                .Size = New System.Drawing.Size(130, 87)
                .Location = New System.Drawing.Point(3, 97)
            End With
        Else
            GrpLicencias.Visible = False
            GrpSegCC.Visible = False
            With Me.GrpMercado
                .Size = New System.Drawing.Size(130, 404) ' altura = 404
                ' With licences and CC segment hidden, the market box moves up to y 8 and reaches
                ' y 412, the same span as the 404-high brand column in OcultarTodos.
                .Location = New System.Drawing.Point(3, 8)
            End With

            GrpNPtas.Text = "Nº Puertas"
            GrpNumCil.Text = "Nº Cilindros"
            GrpSerieAño.Text = "Año Serie"
            GrpSerieMes.Text = "Mes Serie"
            GrpPromocion.Text = "Pr. Desc."
        End If

    End Sub
    ''' <summary>
    ''' Sets every product filter group back to a hidden baseline with its default caption, location
    ''' and size; MostrarControlesPorProducto depends on this and overrides only what differs.
    ''' Columns sit at x 3 (licences, market, CC segment), x 136 (segment, subsegment) and x 267
    ''' (brand). Smaller 103x23 boxes stack at x 533 in 20-pixel steps: 8, 28, 48 and so on up to
    ''' 248.
    ''' </summary>
    Private Sub OcultarTodos()
        With Me.GrpLicencias
            .Visible = False
            .Text = "Licencias"
            .Location = New System.Drawing.Point(3, 8)
            .Size = New System.Drawing.Size(130, 87)
        End With
        With Me.GrpMercado
            .Visible = False
            .Text = "Mercado"
            .Location = New System.Drawing.Point(3, 97)
            .Size = New System.Drawing.Size(130, 87)
        End With

        With Me.GrpSegCC
            .Visible = False
            .Text = "Segmento CC."
            .Location = New System.Drawing.Point(3, 186)
            .Size = New System.Drawing.Size(130, 87)
        End With

        With Me.GrpSegmento
            .Visible = False
            .Text = "Segmento"
            .Location = New System.Drawing.Point(136, 8)
            .Size = New System.Drawing.Size(128, 176)
        End With

        With Me.GrpSubSegmento
            .Visible = False
            .Text = "Sub Segmento"
            .Location = New System.Drawing.Point(136, 186)
            .Size = New System.Drawing.Size(128, 224)
        End With

        With Me.GrpMarca
            .Visible = False
            .Text = "Marca"
            .Location = New System.Drawing.Point(267, 8)
            .Size = New System.Drawing.Size(130, 404)
        End With

        With Me.GrpModelo
            .Visible = False
            .Text = "Modelo"
            ' For 2wm products the model box becomes one 23-pixel slot in the x 533 stack.
            ' Otherwise it is a full 404-high column beside the brand column.
            If UserInfo.Product = "2wm" OrElse UserInfo.Product = "2wm_2012" Then
                .Location = New System.Drawing.Point(533, 228)
                .Size = New System.Drawing.Size(103, 23)
            Else
                .Location = New System.Drawing.Point(399, 8)
                .Size = New System.Drawing.Size(130, 404)
            End If
        End With

        ' The model-year box shares 533,8 with the 2wm year box, but the 2wm branch of
        ' MostrarControlesPorProducto never makes GrpModelYear visible, so they are not shown
        ' together.
        With Me.GrpModelYear
            .Visible = False
            .Text = "Serie"
            .Location = New System.Drawing.Point(533, 8)
            .Size = New System.Drawing.Size(103, 23)
        End With

        With Me.GrpSerieAño
            .Visible = False
            If UserInfo.Product = "2wm" OrElse UserInfo.Product = "2wm_2012" Then
                .Text = "Año Cese"
                .Location = New System.Drawing.Point(533, 8)
                .Size = New System.Drawing.Size(103, 23)
            Else
                .Text = "Año Serie"
                .Location = New System.Drawing.Point(705, 130)
                .Size = New System.Drawing.Size(103, 23)
            End If
        End With

        With Me.GrpSerieMes
            .Visible = False
            If UserInfo.Product = "2wm" OrElse UserInfo.Product = "2wm_2012" Then
                .Text = "Mes Cese"
                .Location = New System.Drawing.Point(533, 28)
                .Size = New System.Drawing.Size(103, 23)
            Else
                .Text = "Mes Serie"
                .Location = New System.Drawing.Point(705, 105)
                .Size = New System.Drawing.Size(103, 23)
            End If
        End With

        With Me.GrpBodytype
            .Visible = False
            .Text = "BodyType"
            .Location = New System.Drawing.Point(533, 28)
            .Size = New System.Drawing.Size(103, 23)
        End With

        With Me.GrpNPtas
            .Visible = False
            If UserInfo.Product = "2wm" OrElse UserInfo.Product = "2wm_2012" Then
                .Text = "Cicl."
            Else
                .Text = "Nº Puertas"
            End If
            .Location = New System.Drawing.Point(533, 48)
            .Size = New System.Drawing.Size(103, 23)
        End With

        With Me.GrpTraccion
            .Visible = False
            .Text = "Tracción"
            .Location = New System.Drawing.Point(533, 68)
            .Size = New System.Drawing.Size(103, 23)
        End With

        With Me.GrpFuel
            .Visible = False
            If UserInfo.Product = "2wm" OrElse UserInfo.Product = "2wm_2012" Then
                .Text = "Fuel"
            Else
                .Text = "Fuel / Co2"
            End If
            .Location = New System.Drawing.Point(533, 88)
            .Size = New System.Drawing.Size(103, 23)
        End With

        With Me.GrpEmisiones
            .Visible = False
            .Text = "Emisiones"
            If UserInfo.Product = "2wm" OrElse UserInfo.Product = "2wm_2012" Then
                .Location = New System.Drawing.Point(533, 148)
                .Size = New System.Drawing.Size(103, 23)
            Else
                .Location = New System.Drawing.Point(705, 157)
                .Size = New System.Drawing.Size(103, 23)
            End If
        End With

        With Me.GrpCC
            .Visible = False
            .Text = "CC."
            .Location = New System.Drawing.Point(533, 108)
            .Size = New System.Drawing.Size(103, 23)
        End With

        With Me.GrpNumCil
            .Visible = False
            ' For 2wm the cylinders box takes y 68, the slot GrpTraccion uses for other products,
            ' since traction is not shown for 2wm; otherwise it goes to y 148.
            If UserInfo.Product = "2wm" OrElse UserInfo.Product = "2wm_2012" Then
                .Text = "Cil."
                .Location = New System.Drawing.Point(533, 68)
            Else
                .Text = "Nº Cilindros"
                .Location = New System.Drawing.Point(533, 148)
            End If
            .Size = New System.Drawing.Size(103, 23)
        End With


        With Me.GrpCV
            .Visible = False
            .Text = "CV."
            .Location = New System.Drawing.Point(533, 128)
            .Size = New System.Drawing.Size(103, 23)
        End With

        With Me.GrpCambio
            .Visible = False
            .Text = "Cambio"
            .Location = New System.Drawing.Point(533, 168)
            .Size = New System.Drawing.Size(103, 23)
        End With

        With Me.GrpPeso
            .Visible = False
            .Text = "Peso"
            ' GrpCambio is never shown for 2wm, so weight and price move up one 20-pixel slot to y
            ' 168 and y 188, against 188 and 208 for other products.
            If UserInfo.Product = "2wm" OrElse UserInfo.Product = "2wm_2012" Then
                .Location = New System.Drawing.Point(533, 168)
            Else
                .Location = New System.Drawing.Point(533, 188)
            End If
            .Size = New System.Drawing.Size(103, 23)
        End With

        With Me.GrpPrecio
            .Visible = False
            .Text = "Precio"
            If UserInfo.Product = "2wm" OrElse UserInfo.Product = "2wm_2012" Then
                .Location = New System.Drawing.Point(533, 188)
            Else
                .Location = New System.Drawing.Point(533, 208)
            End If
            .Size = New System.Drawing.Size(103, 23)
        End With

        With Me.GrpPromocion
            .Visible = False
            ' For 2wm the promotion box is placed at y 208, but MostrarControlesPorProducto keeps
            ' it hidden and gives that slot to GrpModelo.
            If UserInfo.Product = "2wm" OrElse UserInfo.Product = "2wm_2012" Then
                .Text = "Promoción"
                .Location = New System.Drawing.Point(533, 208)
            Else
                .Text = "Pr. Desc."
                .Location = New System.Drawing.Point(533, 228)
            End If

            .Size = New System.Drawing.Size(103, 23)
        End With

        With Me.GrpVersion
            .Visible = False
            .Text = "Versión"
            .Location = New System.Drawing.Point(533, 248)
            .Size = New System.Drawing.Size(103, 23)
        End With

    End Sub
    ''' <summary>
    ''' Starts from the hidden baseline of OcultarTodos, then shows the groups for the user's
    ''' product. For 2wm, segment, subsegment and brand become 23-pixel rows across the top at x
    ''' 136, 267 and 399. The remaining boxes form a stack at x 533 from y 8 to y 208, with the
    ''' model box in the last slot. For any other product it shows the full set and sizes the dealer
    ''' boxes by UserInfo.PuntosVenta.
    ''' </summary>
    Private Sub MostrarControlesPorProducto()
        OcultarTodos()
        If UserInfo.Product = "2wm" Or UserInfo.Product = "2wm_2012" Then
            Me.GrpLicencias.Visible = True
            Me.GrpMercado.Visible = True
            Me.GrpSegCC.Visible = True
            With Me.GrpSegmento
                .Visible = True
                ' Only the height changes here; the segment box keeps its baseline location of
                ' 136,8.
                .Size = New System.Drawing.Size(128, 23)
            End With
            With Me.GrpSubSegmento
                .Visible = True
                .Location = New System.Drawing.Point(267, 8)
                .Size = New System.Drawing.Size(130, 23)
            End With
            With Me.GrpMarca
                .Visible = True
                .Location = New System.Drawing.Point(399, 8)
            End With
            With Me.GrpSerieAño
                .Visible = True
                .Text = "Año Cese"
                .Location = New System.Drawing.Point(533, 8)
                .Size = New System.Drawing.Size(103, 23)
            End With
            With Me.GrpSerieMes
                .Visible = True
                .Text = "Mes Cese"
                .Location = New System.Drawing.Point(533, 28)
                .Size = New System.Drawing.Size(103, 23)
            End With
            With Me.GrpNPtas
                .Visible = True
                .Text = "Cicl."
                .Location = New System.Drawing.Point(533, 48)
                .Size = New System.Drawing.Size(103, 23)
            End With
            With Me.GrpNumCil
                .Visible = True
                .Text = "Cil."
                .Location = New System.Drawing.Point(533, 68)
                .Size = New System.Drawing.Size(103, 23)
            End With
            With Me.GrpFuel
                .Visible = True
                .Text = "Fuel"
                .Location = New System.Drawing.Point(533, 88)
                .Size = New System.Drawing.Size(103, 23)
            End With
            With Me.GrpCC
                .Visible = True
                .Location = New System.Drawing.Point(533, 108)
                .Size = New System.Drawing.Size(103, 23)
            End With
            With Me.GrpCV
                .Visible = True
                .Location = New System.Drawing.Point(533, 128)
                .Size = New System.Drawing.Size(103, 23)
            End With
            With Me.GrpEmisiones
                .Visible = True
                .Text = "Emisiones"
                .Location = New System.Drawing.Point(533, 148)
                .Size = New System.Drawing.Size(103, 23)
            End With
            With Me.GrpPeso
                .Visible = True
                .Location = New System.Drawing.Point(533, 168)
                .Size = New System.Drawing.Size(103, 23)
            End With
            With Me.GrpPrecio
                .Visible = True
                .Location = New System.Drawing.Point(533, 188)
                .Size = New System.Drawing.Size(103, 23)
            End With
            ' Promotion stays hidden for 2wm, so GrpModelo below can take the y 208 slot.
            Me.GrpPromocion.Visible = False
            With Me.GrpModelo
                .Visible = True
                .Location = New System.Drawing.Point(533, 208)
                .Size = New System.Drawing.Size(103, 23)
            End With

            ' BringToFront runs after all positioning so these small boxes draw above any sibling
            ' that shares their area. Each call moves one control to the front, so the last one
            ' called (GrpModelo) ends up topmost.
            Me.GrpSerieAño.BringToFront()
            Me.GrpSerieMes.BringToFront()
            Me.GrpNPtas.BringToFront()
            Me.GrpNumCil.BringToFront()
            Me.GrpFuel.BringToFront()
            Me.GrpCC.BringToFront()
            Me.GrpCV.BringToFront()
            Me.GrpEmisiones.BringToFront()
            Me.GrpPeso.BringToFront()
            Me.GrpPrecio.BringToFront()
            Me.GrpPromocion.BringToFront()
            Me.GrpModelo.BringToFront()

        Else
            ' For other products the market box is 265 high from y 8, so it ends at y 273.
            With Me.GrpMercado
                .Visible = True
                .Location = New System.Drawing.Point(3, 8)
                .Size = New System.Drawing.Size(130, 265)
            End With
            Me.GrpSegmento.Visible = True
            Me.GrpSubSegmento.Visible = True
            Me.GrpMarca.Visible = True
            Me.GrpModelo.Visible = True
            Me.GrpModelYear.Visible = True
            Me.GrpBodytype.Visible = True
            Me.GrpNPtas.Visible = True
            Me.GrpTraccion.Visible = True
            Me.GrpFuel.Visible = True
            Me.GrpCC.Visible = True
            Me.GrpNumCil.Visible = True
            Me.GrpCV.Visible = True
            Me.GrpCambio.Visible = True
            Me.GrpPeso.Visible = True
            Me.GrpPrecio.Visible = True
            Me.GrpPromocion.Visible = True
            Me.GrpVersion.Visible = True

            ' Same z-order step as the 2wm branch; GrpVersion ends up topmost because it is called
            ' last.
            Me.GrpModelYear.BringToFront()
            Me.GrpBodytype.BringToFront()
            Me.GrpNPtas.BringToFront()
            Me.GrpTraccion.BringToFront()
            Me.GrpFuel.BringToFront()
            Me.GrpCC.BringToFront()
            Me.GrpCV.BringToFront()
            Me.GrpNumCil.BringToFront()
            Me.GrpCambio.BringToFront()

            Me.GrpPeso.BringToFront()
            Me.GrpPrecio.BringToFront()
            Me.GrpPromocion.BringToFront()
            Me.GrpVersion.BringToFront()

            ' With points of sale enabled, the dealer column splits into 160 for concessions plus
            ' 100 for points of sale. Without them, concessions alone get 265.
            If UserInfo.PuntosVenta = True Then
                Me.grpPtosVenta.Visible = True
                Me.grpPtosVenta.Size = New System.Drawing.Size(194, 100)
                Me.GrpConcesiones.Size = New System.Drawing.Size(194, 160)
            Else
                Me.grpPtosVenta.Visible = False
                Me.GrpConcesiones.Size = New System.Drawing.Size(194, 265)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Shows MyGb at the given point and grows it from zero back to its current height, one pixel
    ''' per pass. It repaints the box and the form on each step so the growth is visible; a box 87
    ''' high takes 87 passes. Point(MyTop, MyLeft) uses MyTop as the x coordinate and MyLeft as y.
    ''' </summary>
    Private Sub MostrarGrupo(ByVal MyGb As DevExpress.XtraEditors.GroupControl, ByVal MyTop As Integer, ByVal MyLeft As Integer)
        Dim Myheight As Long
        With MyGb
            .Visible = True
            .Location = New System.Drawing.Point(MyTop, MyLeft)
            Myheight = .Height
            .Height = 0

            ' The loop tests after the increment, so a box whose saved height was 0 still ends at
            ' height 1.
            Do
                .Height += 1
                .Update()
                Me.Update()
            Loop While .Height < Myheight
        End With
    End Sub

    ''' <summary>
    ''' Shrinks MyGb one pixel per pass until its height is 0, repainting on each step. It then
    ''' hides the box and restores the saved height, so a later MostrarGrupo has the full height to
    ''' grow back to.
    ''' </summary>
    Private Sub OcultarGrupo(ByVal MyGb As DevExpress.XtraEditors.GroupControl)
        Dim Myheight As Long
        With MyGb
            Myheight = .Height
            .Visible = True
            Do
                .Height -= 1
                .Update()
                Me.Update()
            Loop While .Height <> 0
            .Visible = False
            .Height = Myheight
        End With
    End Sub

    ''' <summary>
    ''' Reads the user's saved favourite brands for the current product and database, loading the
    ''' brand list first if needed, and selects each saved brand found in it. cargando stays True
    ''' during the selection so handlers that check it don't take these programmatic selections as
    ''' user changes. It is cleared before the final Dev_LstMarca_MouseUp call, so that call runs as
    ''' a normal selection with the caller's mouse arguments.
    ''' </summary>
    Private Sub SeleccionarMarcasFavoritasUsuario(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        Me.cargando = True

        ' Each user value has its single quotes doubled before it goes into the SQL literal. For
        ' example, ab'c becomes 'ab''c', which keeps the quoted string intact.
        Dim sqlString As String = "SELECT marcas FROM administracionOnline.dbo.usrMarcasfavoritasOnline " & _
                                  " WHERE IdUser='" & Replace(UserInfo.IdUser, "'", "''") & "' and  PassUser='" & Replace(UserInfo.PassUser, "'", "''") & "' and " & _
                                  " Product='" & Replace(UserInfo.Product, "'", "''") & "' and  BbDd='" & Replace(UserInfo.DataBase, "'", "''") & "'"

        Dim marcas As Object

        Dim ds As New DataSet
        ds = WebDs.MyReader(sqlString, True, "WEBDS_PASSWORD_PLACEHOLDER", "Table", UserInfo.DataBase)
        If ds.Tables("Table").Rows.Count > 0 Then
            ' The list is loaded only when it is empty. Existing items and any earlier selections
            ' are kept, and the favourites are added to that selection.
            If Me.Dev_LstMarca.Items.Count = 0 Then
                CargarMarcas()
            End If
            ds.Tables("Table").Rows(0)(0).ToString()
            ' Only the first column of the first row is read, split into its brands as
            ' frmMarcasFavoritas reads what it saves.
            marcas = frmMarcasFavoritas.SepararMarcas(ds.Tables("Table").Rows(0)(0).ToString())

            ' A match needs exact text equality with a list item, so a saved brand absent from the
            ' list is silently skipped. Exit For stops at the first matching item.
            For Each marca As String In marcas
                For i As Integer = 0 To Me.Dev_LstMarca.Items.Count - 1
                    If Me.Dev_LstMarca.Items.Item(i).ToString() = marca Then
                        Me.Dev_LstMarca.SetSelected(i, True)
                        Exit For
                    End If
                Next
            Next
        Else
            ' With no saved row, the list is reloaded from the database, which also leaves nothing
            ' selected.
            CargarMarcas()
        End If
        Me.cargando = False
        Dev_LstMarca_MouseUp(Dev_LstMarca, e)
    End Sub

    ''' <summary>
    ''' Reloads Dev_LstMarca with each distinct brand from datos, in the order ORDER BY marca gives,
    ''' using the first column of each row as the item text. The list is cleared first, so repeated
    ''' calls never duplicate entries; an empty result leaves the list empty with nothing selected.
    ''' </summary>
    Private Sub CargarMarcas()
        Me.Dev_LstMarca.Items.Clear()
        Dim myString As String = "SELECT distinct MARCA  FROM datos order by marca"

        With Me.Dev_LstMarca
            Dim ds As New DataSet
            ds = WebDs.MyReader(myString, True, "WEBDS_PASSWORD_PLACEHOLDER", "Table", UserInfo.DataBase)
            If ds.Tables("Table").Rows.Count > 0 Then
                For i As Integer = 0 To ds.Tables("Table").Rows.Count - 1
                    .Items.Add(ds.Tables("Table").Rows(i)(0).ToString())
                Next
            End If
            Me.Dev_LstMarca.UnSelectAll()
        End With
    End Sub

    ''' <summary>
    ''' Deselects every item in lst one at a time; an empty list does nothing.
    ''' </summary>
    Private Sub DesmarcarLista(ByVal lst As DevExpress.XtraEditors.ListBoxControl)
        For i As Integer = 0 To lst.ItemCount - 1
            lst.SetSelected(i, False)
        Next
    End Sub

    ''' <summary>
    ''' Keyboard changes to the start month go to the mouse handler with no mouse arguments, so both
    ''' kinds of change share one reset.
    ''' </summary>
    Private Sub Dev_LstMesDesde_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Dev_LstMesDesde.KeyUp
        Dev_LstMesDesde_MouseUp(Dev_LstMesDesde, Nothing)
    End Sub

    ''' <summary>
    ''' A user change of the start month empties ultimaConsulta. Changes made while cargando is True
    ''' leave it as it is.
    ''' </summary>
    Private Sub Dev_LstMesDesde_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Dev_LstMesDesde.MouseUp
        If Not Me.cargando Then
            ultimaConsulta = ""
        End If
    End Sub

    ''' <summary>
    ''' Same keyboard-to-mouse routing as the start month, for the end month list.
    ''' </summary>
    Private Sub Dev_LstMesHasta_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Dev_LstMesHasta.KeyUp
        Dev_LstMesHasta_MouseUp(Dev_LstMesHasta, Nothing)
    End Sub

    Private Sub Dev_LstMesHasta_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Dev_LstMesHasta.MouseUp
        If Not Me.cargando Then
            ultimaConsulta = ""
        End If
    End Sub

#End Region


    Private Sub Dev_LstProvincia_SelectedIndexChanged(sender As Object, e As EventArgs) Handles Dev_LstProvincia.SelectedIndexChanged

    End Sub

End Class
