' A DevExpress user control lets the user split a numeric data column into up to nine ranges and
' hands them out as tuples or as a map ColorListLegend. Each range has From and To bounds, a
' colour and a record count. cargarControl must run first: it stores the DatosYPaletas_Model,
' builds the four palettes from its palette table, fills the 1-based control arrays and applies
' the first palette, which triggers Inicializar and the first range calculation. After that, the
' add and remove buttons change numTramos and recompute the bounds through CalculoTramos, while
' palette clicks recolour the pickers and store PaletaActual for ColorUltimo. Ranges can also be
' loaded back from a DataTable or a tuple list.
Imports DevExpress.Utils
Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.Controls
Imports DevExpress.XtraMap
Imports DevExpress.XtraEditors.ButtonsPanelControl

''' <summary>
''' Panel with nine fixed range rows (From, To, colour, record count). Rows are 1-based; only rows 1
''' to numTramos are enabled, and the enabled state of tbD2..tbD9 is what the add and remove buttons use to
''' find the last row.
''' </summary>
Public Class UC_EdTramosMapa

    ''' <summary>
    ''' Runs once for the type, before any instance is built, so form skinning is turned on before
    ''' the first UC_EdTramosMapa appears.
    ''' </summary>
    Shared Sub New()
        DevExpress.Skins.SkinManager.EnableFormSkins()
    End Sub


    ''' <summary>
    ''' Swaps in a new data table and restarts at one range. Before cargarControl has set
    ''' InstanciaCreada, it returns Me without storing dtDatos. Inicializar disables rows 2 to 9 and
    ''' clears all texts, so the previous bounds are lost. Any exception yields Nothing rather than
    ''' Me, so callers that chain on the result must check it.
    ''' </summary>
    Public Function reCargarControl(dtDatos As DataTable) As UC_EdTramosMapa
        Try
            If Not InstanciaCreada Then
                Return Me
            End If
            obj_DatosYPaletas.DtDatos = dtDatos
            ' Must be set before Inicializar, because Inicializar computes ranges for the current
            ' numTramos.
            numTramos = 1 'reinicio el tramo
            Inicializar()
            Return Me
        Catch ex As Exception
            Return Nothing
        End Try
    End Function
    ''' <summary>
    ''' One-time setup; a second call returns Me at once and ignores the new model. The order
    ''' matters: RellenarInfo must fill the arrays before btnPaleta_Click writes to colorArray, and
    ''' that click is what sets PaletaActual and, with Inicializado still False, runs Inicializar.
    ''' If DtDatos is Nothing at this point, CalculoTramos returns early and row 1 stays empty. An
    ''' exception makes the function return Nothing and leaves InstanciaCreada False.
    ''' </summary>
    Public Function cargarControl(_obj_InicioTramos As DatosYPaletas_Model) As UC_EdTramosMapa
        Try
            'cargo los datos del control
            If InstanciaCreada Then
                Return Me
            End If
            numTramos = 1 'tramos actuales
            obj_DatosYPaletas = _obj_InicioTramos
            RellenarPaletas()
            RellenarInfo(tramoDesde, tramoHasta, colorArray, numReg, labels)

            ' Simulated click on the first palette button; btnPaleta_Click picks GroupControl1 by
            ' the sender's name.
            btnPaleta_Click(btnPaleta1, New EventArgs)

            InstanciaCreada = True
            Return Me
        Catch ex As Exception
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Formats alpha first, then red, green and blue, two hex digits each: an opaque colour with
    ''' ARGB 255, 0, 128, 0 gives "#FF008000".
    ''' </summary>
    Private Shared Function ToHex(ByVal color As Color) As String
        Return String.Format("#{0:X2}{1:X2}{2:X2}{3:X2}", color.A, color.R, color.G, color.B)
    End Function
    ''' <summary>
    ''' Reads the first row of DtPaletas, whose columns 0 to 3 each hold a comma-separated colour
    ''' list, and builds one UC_Paleta per column. A list that getPaletaModel cannot parse reaches
    ''' rellenarPaleta as Nothing.
    ''' </summary>
    Private Sub RellenarPaletas()
        UC_Paleta1.rellenarPaleta("Moon",
                                  getPaletaModel(obj_DatosYPaletas.DtPaletas.Rows(0).Item(0).Split(",")))
        UC_Paleta2.rellenarPaleta("Bosque",
                                  getPaletaModel(
                                      obj_DatosYPaletas.DtPaletas.Rows(0).Item(1).Split(",")))
        UC_Paleta3.rellenarPaleta("Mineral",
                                  getPaletaModel(
                                      obj_DatosYPaletas.DtPaletas.Rows(0).Item(2).Split(",")))
        UC_Paleta4.rellenarPaleta("Personalizado",
                                  getPaletaModel(
                                      obj_DatosYPaletas.DtPaletas.Rows(0).Item(3).Split(",")))

        ' Each radio item's value is the raw comma-separated string, in the same order as the four
        ' UC_Paleta controls.
        Dim valOptions As Object() = {obj_DatosYPaletas.DtPaletas.Rows(0).Item(0), obj_DatosYPaletas.DtPaletas.Rows(0).Item(1), obj_DatosYPaletas.DtPaletas.Rows(0).Item(2), obj_DatosYPaletas.DtPaletas.Rows(0).Item(3)}
        Dim textoOptions As String() = {"Moon", "Bosque", "Mineral", "Personalizado"}
        For i As Integer = 0 To valOptions.Length - 1
            rgPaletas.Properties.Items.Add(New RadioGroupItem(valOptions(i), textoOptions(i)))
        Next
    End Sub
    ''' <summary>
    ''' Maps the nine designer rows into slots 1 to 9 of the arrays. Slot 0 is left Nothing, which
    ''' is why every loop over these arrays starts at 1. The arrays are filled in place, so passing
    ''' the fields works even though the parameters are ByVal.
    ''' </summary>
    Private Sub RellenarInfo(tramoDesde() As TextEdit, Tramohasta() As TextEdit, colorArray() As ColorPickEdit, numReg() As LabelControl, labels() As LabelControl)

        tramoDesde(1) = tbD1
        tramoDesde(2) = tbD2
        tramoDesde(3) = tbD3
        tramoDesde(4) = tbD4
        tramoDesde(5) = tbD5
        tramoDesde(6) = tbD6
        tramoDesde(7) = tbD7
        tramoDesde(8) = tbD8
        tramoDesde(9) = tbD9

        Tramohasta(1) = tbH1
        Tramohasta(2) = tbH2
        Tramohasta(3) = tbH3
        Tramohasta(4) = tbH4
        Tramohasta(5) = tbH5
        Tramohasta(6) = tbH6
        Tramohasta(7) = tbH7
        Tramohasta(8) = tbH8
        Tramohasta(9) = tbH9

        colorArray(1) = cp1
        colorArray(2) = cp2
        colorArray(3) = cp3
        colorArray(4) = cp4
        colorArray(5) = cp5
        colorArray(6) = cp6
        colorArray(7) = cp7
        colorArray(8) = cp8
        colorArray(9) = cp9

        numReg(1) = LNreg1
        numReg(2) = LNreg2
        numReg(3) = LNreg3
        numReg(4) = LNreg4
        numReg(5) = LNreg5
        numReg(6) = LNreg6
        numReg(7) = LNreg7
        numReg(8) = LNreg8
        numReg(9) = LNreg9

        labels(1) = Ltramo1
        labels(2) = Ltramo2
        labels(3) = Ltramo3
        labels(4) = Ltramo4
        labels(5) = Ltramo5
        labels(6) = Ltramo6
        labels(7) = Ltramo7
        labels(8) = Ltramo8
        labels(9) = Ltramo9
    End Sub

    ''' <summary>
    ''' Returns the panel to a single range: every row is disabled and emptied, then row 1 is
    ''' re-enabled. Picker colours are not reset. Inicializado is set True here and nothing in this
    ''' class sets it back, so the palette handlers call this only on the first palette choice.
    ''' </summary>
    Private Sub Inicializar()
        For i As Integer = 1 To 9
            tramoDesde(i).Enabled = False
            tramoDesde(i).Text = ""
            tramoHasta(i).Enabled = False
            tramoHasta(i).Text = ""
            colorArray(i).Enabled = False
            numReg(i).Enabled = False
            numReg(i).Text = ""
            labels(i).Enabled = False
        Next

        tramoDesde(1).Enabled = True
        tramoDesde(1).Text = ""
        tramoHasta(1).Enabled = True
        tramoHasta(1).Text = ""
        colorArray(1).Enabled = True
        numReg(1).Text = ""
        labels(1).Enabled = True
        sbRemove.Enabled = True
        sbAdd.Enabled = True
        Inicializado = True
        ' Uses the field numTramos, not a fixed 1.
        CalculoTramos(numTramos)
    End Sub

    ''' <summary>
    ''' Reapplies PaletaActual to all nine pickers, then recolours the last enabled row; the value
    ''' of the selected radio item is not read here. If no palette has been chosen yet, PaletaActual
    ''' is Nothing and UsarPaleta throws, since this handler has no Try.
    ''' </summary>
    Private Sub rgPaletas_SelectedIndexChanged(sender As Object, e As EventArgs) Handles rgPaletas.SelectedIndexChanged
        SepararColores()
        If Not Inicializado Then
            Inicializar()
        End If
        ColorUltimo(numTramos)
    End Sub

    ''' <summary>
    ''' Uses entries 0 to 8 of the split string, each parsed by ColorTranslator.FromHtml; any extra
    ''' entries are ignored. Fewer than nine entries, or one entry that FromHtml rejects, makes the
    ''' whole result Nothing.
    ''' </summary>
    Private Function getPaletaModel(stringColores() As String) As List(Of Paleta_Model)
        Try
            Return New List(Of Paleta_Model)() From {
                 New Paleta_Model("Color_0", ColorTranslator.FromHtml(stringColores(0))),
                    New Paleta_Model("Color_1", ColorTranslator.FromHtml(stringColores(1))),
                    New Paleta_Model("Color_2", ColorTranslator.FromHtml(stringColores(2))),
                    New Paleta_Model("Color_3", ColorTranslator.FromHtml(stringColores(3))),
                    New Paleta_Model("Color_4", ColorTranslator.FromHtml(stringColores(4))),
                    New Paleta_Model("Color_5", ColorTranslator.FromHtml(stringColores(5))),
                    New Paleta_Model("Color_6", ColorTranslator.FromHtml(stringColores(6))),
                    New Paleta_Model("Color_7", ColorTranslator.FromHtml(stringColores(7))),
                    New Paleta_Model("Color_8", ColorTranslator.FromHtml(stringColores(8)))
                }
        Catch ex As Exception
            Return Nothing
        End Try
    End Function

    Private Sub SepararColores()
        UsarPaleta() 'Le meto los colores de la paleta seleccionada
    End Sub

    ''' <summary>
    ''' Copies palette entry i into row i + 1, so row 1 gets Color_0 and row 9 gets Color_8.
    ''' </summary>
    Private Sub UsarPaleta()
        For i As Integer = 0 To 8
            colorArray(i + 1).Color = PaletaActual(i).Color
        Next
    End Sub

    ''' <summary>
    ''' Row tramo uses palette entry tramo - 1. PaletaActual must already be set, which cargarControl does
    ''' through btnPaleta_Click.
    ''' </summary>
    Private Sub ColorUltimo(tramo As Integer)
        ' Example: after a third row is added, tramo is 3 and cp3 gets PaletaActual(2).
        colorArray(tramo).Color = PaletaActual(tramo - 1).Color
    End Sub

    ''' <summary>
    ''' Appends five items in a fixed order: From boxes, To boxes, count labels, colour pickers,
    ''' then numTramos. Readers depend on this position order.
    ''' </summary>
    Private Function Rellenar_ArrTramos(ByRef ArrTramos As ArrayList) As ArrayList
        ' The arrays go in by reference, so a reader of the list sees and changes the live
        ' controls. numTramos is boxed as its value at this moment and does not follow later
        ' changes.
        ArrTramos.Add(tramoDesde)
        ArrTramos.Add(tramoHasta)
        ArrTramos.Add(numReg)
        ArrTramos.Add(colorArray)
        ArrTramos.Add(numTramos)

        Return ArrTramos
    End Function

    ''' <summary>
    ''' Builds the legend from the From text, To text and colour of every row whose text parses,
    ''' whether or not the row is enabled. Rows cleared by Inicializar or sbRemove have empty text
    ''' and drop out. Rows are walked from 9 down to 1, so the highest range is listed first. A row
    ''' with only one numeric bound is still listed, with the other side left blank. On an
    ''' exception, the legend built so far is returned.
    ''' </summary>
    Public Function getLeyenda(Header As String, Description As String, Optional HeaderStyleFont As Font = Nothing, Optional ItemStyleFont As Font = Nothing, Optional numericoOdecimal As String = "N") As ColorListLegend
        'Retorna la tupla con la que se puede luego generar una leyenda del mapa
        Dim nuevaLeyenda As New ColorListLegend
        Try
            nuevaLeyenda.Header = Header
            nuevaLeyenda.Description = Description
            If HeaderStyleFont Is Nothing Then
                nuevaLeyenda.HeaderStyle.Font = New Font("Lucida Sans", 10, FontStyle.Bold)
            Else
                nuevaLeyenda.HeaderStyle.Font = HeaderStyleFont
            End If
            If ItemStyleFont Is Nothing Then
                nuevaLeyenda.ItemStyle.Font = New Font("Lucida Sans", 9, FontStyle.Regular)
            Else
                nuevaLeyenda.ItemStyle.Font = ItemStyleFont
            End If

            For i As Integer = tramoDesde.Count - 1 To 1 Step -1
                Dim valor As Single?
                Dim valorHasta As Single?
                If tramoDesde(i) IsNot Nothing Then
                    If IsNumeric(tramoDesde(i).Text) Then
                        valor = CSng(tramoDesde(i).Text)
                    Else
                        valor = Nothing
                    End If

                End If
                If tramoHasta(i) IsNot Nothing Then
                    If IsNumeric(tramoHasta(i).Text) Then
                        valorHasta = CSng(tramoHasta(i).Text)
                    Else
                        valorHasta = Nothing
                    End If
                End If

                If colorArray(i) IsNot Nothing Then
                    Dim color As Color = colorArray(i).Color
                    If valor IsNot Nothing OrElse valorHasta IsNot Nothing Then
                        Dim textoItem As String = ""
                        ' "D" writes two decimals; any other value uses the N0 pattern, with group
                        ' separators and no decimals. For 1234.56, "D" gives "De 1234.56 --> ..."
                        ' and "N" gives "De 1,235 --> ..." under an English culture.
                        If numericoOdecimal = "D" Then
                            textoItem = $"De {valor:0.00} --> {valorHasta:0.00}"
                        Else
                            textoItem = $"De {valor:N0} --> {valorHasta:N0}"
                        End If
                        nuevaLeyenda.CustomItems.Add(New ColorLegendItem() With {.Text = textoItem, .Color = color})
                    End If
                End If
            Next

            Return nuevaLeyenda
        Catch ex As Exception
            Return nuevaLeyenda
        End Try

    End Function

    ''' <summary>
    ''' Returns rows 1 to 9 in ascending order as (From, To, colour), reading the text rather than
    ''' the enabled state, so a disabled row loaded with numeric text is included. On an exception,
    ''' the tuples collected so far are returned.
    ''' </summary>
    Public Function getTramos() As List(Of Tuple(Of Single, Single, Color))
        Dim tupla As List(Of Tuple(Of Single, Single, Color)) = New List(Of Tuple(Of Single, Single, Color))
        Try
            For i As Integer = 1 To tramoDesde.Count - 1
                Dim valor As Single?
                Dim valorHasta As Single?
                If IsNumeric(tramoDesde(i).Text) Then
                    valor = CSng(tramoDesde(i).Text)
                Else
                    valor = Nothing
                End If
                If IsNumeric(tramoHasta(i).Text) Then
                    valorHasta = CSng(tramoHasta(i).Text)
                Else
                    valorHasta = Nothing
                End If
                Dim color As Color = colorArray(i).Color
                ' Rows where either bound is not numeric are skipped.
                If valor.HasValue AndAlso valorHasta.HasValue Then
                    tupla.Add(New Tuple(Of Single, Single, Color)(valor, valorHasta, color))
                End If
            Next
            Return tupla
        Catch ex As Exception
            Return tupla
        End Try

    End Function

    ''' <summary>
    ''' The parameter shadows the numTramos field. Non-null values from column 0 of DtDatos are
    ''' collected as Decimal and passed to TramosManager.calcularTramosIguales. Item k of the result
    ''' fills row k + 1 with its lower bound, upper bound and record count, and rows past the
    ''' result's length keep their old text. With no data table, the method returns before touching
    ''' any row, so adding or removing rows then changes only enabled state and colour.
    ''' </summary>
    Private Sub CalculoTramos(numTramos As Integer)
        If obj_DatosYPaletas.DtDatos Is Nothing Then Exit Sub
        Dim numVals As Integer = obj_DatosYPaletas.DtDatos.Rows.Count
        Dim lstMedidas As New List(Of Decimal)
        For i As Integer = 0 To numVals - 1
            ' DBNull cells are left out of the values passed on. Every other cell is converted
            ' implicitly to Decimal.
            If Not IsDBNull(obj_DatosYPaletas.DtDatos.Rows(i).Item(0)) Then lstMedidas.Add(obj_DatosYPaletas.DtDatos.Rows(i).Item(0))
        Next
        Dim manager As New TramosManager
        Dim Lista As List(Of TramosModel) = manager.calcularTramosIguales(lstMedidas, numTramos)
        Dim t As Integer = Lista.Count
        For i As Integer = 1 To t
            tramoDesde(i).Text = Lista(i - 1).TramoInferior
            tramoHasta(i).Text = Lista(i - 1).TramoSuperior
            numReg(i).Text = Lista(i - 1).NReg
        Next
    End Sub

    ''' <summary>
    ''' Enables the lowest-numbered disabled row among 2 to 9, so rows fill from the top without
    ''' gaps. The new row is coloured from palette entry numTramos - 1 before the bounds are
    ''' recomputed for the larger count. With all nine rows enabled, a click does nothing. The count
    ''' label's enabled state is not changed.
    ''' </summary>
    Private Sub sbAdd_Click(sender As Object, e As EventArgs) Handles sbAdd.Click 'Añadir rango
        If Not tbD2.Enabled Then
            Ltramo2.Enabled = True
            tbD2.Enabled = True
            tbH2.Enabled = True
            cp2.Enabled = True
            numTramos = 2
            ColorUltimo(numTramos)
            CalculoTramos(numTramos)
        ElseIf Not tbD3.Enabled Then
            Ltramo3.Enabled = True
            tbD3.Enabled = True
            tbH3.Enabled = True
            cp3.Enabled = True
            numTramos = 3
            ColorUltimo(numTramos)
            CalculoTramos(numTramos)
        ElseIf Not tbD4.Enabled Then
            Ltramo4.Enabled = True
            tbD4.Enabled = True
            tbH4.Enabled = True
            cp4.Enabled = True
            numTramos = 4
            ColorUltimo(numTramos)
            CalculoTramos(numTramos)
        ElseIf Not tbD5.Enabled Then
            Ltramo5.Enabled = True
            tbD5.Enabled = True
            tbH5.Enabled = True
            cp5.Enabled = True
            numTramos = 5
            ColorUltimo(numTramos)
            CalculoTramos(numTramos)
        ElseIf Not tbD6.Enabled Then
            Ltramo6.Enabled = True
            tbD6.Enabled = True
            tbH6.Enabled = True
            cp6.Enabled = True
            numTramos = 6
            ColorUltimo(numTramos)
            CalculoTramos(numTramos)
        ElseIf Not tbD7.Enabled Then
            Ltramo7.Enabled = True
            tbD7.Enabled = True
            tbH7.Enabled = True
            cp7.Enabled = True
            numTramos = 7
            ColorUltimo(numTramos)
            CalculoTramos(numTramos)
        ElseIf Not tbD8.Enabled Then
            Ltramo8.Enabled = True
            tbD8.Enabled = True
            tbH8.Enabled = True
            cp8.Enabled = True
            numTramos = 8
            ColorUltimo(numTramos)
            CalculoTramos(numTramos)
        ElseIf Not tbD9.Enabled Then
            Ltramo9.Enabled = True
            tbD9.Enabled = True
            tbH9.Enabled = True
            cp9.Enabled = True
            numTramos = 9
            ColorUltimo(numTramos)
            CalculoTramos(numTramos)
        End If
    End Sub

    ''' <summary>
    ''' Disables the highest enabled row, searching from tbD9 down to tbD2. It clears that row's
    ''' bounds, shows "0" in its count label, then recomputes the bounds for one range fewer. Row 1
    ''' is never removed, so at one range a click does nothing. ColorUltimo gives the new last row
    ''' the palette colour it already holds, unless that colour was changed by hand.
    ''' </summary>
    Private Sub sbRemove_Click(sender As Object, e As EventArgs) Handles sbRemove.Click 'Eliminar rango
        If tbD9.Enabled = True Then
            Ltramo9.Enabled = False
            tbD9.Enabled = False
            tbH9.Enabled = False
            tbD9.Text = Nothing
            tbH9.Text = Nothing
            cp9.Enabled = False
            LNreg9.Text = "0"
            numTramos = 8
            ColorUltimo(numTramos)
            CalculoTramos(numTramos)
        ElseIf tbD8.Enabled = True Then
            Ltramo8.Enabled = False
            tbD8.Enabled = False
            tbH8.Enabled = False
            tbD8.Text = Nothing
            tbH8.Text = Nothing
            cp8.Enabled = False
            LNreg8.Text = "0"
            numTramos = 7
            ColorUltimo(numTramos)
            CalculoTramos(numTramos)
        ElseIf tbD7.Enabled = True Then
            Ltramo7.Enabled = False
            tbD7.Enabled = False
            tbH7.Enabled = False
            tbD7.Text = Nothing
            tbH7.Text = Nothing
            cp7.Enabled = False
            LNreg7.Text = "0"
            numTramos = 6
            ColorUltimo(numTramos)
            CalculoTramos(numTramos)
        ElseIf tbD6.Enabled = True Then
            Ltramo6.Enabled = False
            tbD6.Enabled = False
            tbH6.Enabled = False
            tbD6.Text = Nothing
            tbH6.Text = Nothing
            cp6.Enabled = False
            LNreg6.Text = "0"
            numTramos = 5
            ColorUltimo(numTramos)
            CalculoTramos(numTramos)
        ElseIf tbD5.Enabled = True Then
            Ltramo5.Enabled = False
            tbD5.Enabled = False
            tbH5.Enabled = False
            tbD5.Text = Nothing
            tbH5.Text = Nothing
            cp5.Enabled = False
            LNreg5.Text = "0"
            numTramos = 4
            ColorUltimo(numTramos)
            CalculoTramos(numTramos)
        ElseIf tbD4.Enabled = True Then
            Ltramo4.Enabled = False
            tbD4.Enabled = False
            tbH4.Enabled = False
            tbD4.Text = Nothing
            tbH4.Text = Nothing
            cp4.Enabled = False
            LNreg4.Text = "0"
            numTramos = 3
            ColorUltimo(numTramos)
            CalculoTramos(numTramos)
        ElseIf tbD3.Enabled = True Then
            Ltramo3.Enabled = False
            tbD3.Enabled = False
            tbH3.Enabled = False
            tbD3.Text = Nothing
            tbH3.Text = Nothing
            cp3.Enabled = False
            LNreg3.Text = "0"
            numTramos = 2
            ColorUltimo(numTramos)
            CalculoTramos(numTramos)
        ElseIf tbD2.Enabled = True Then
            Ltramo2.Enabled = False
            tbD2.Enabled = False
            tbH2.Enabled = False
            tbD2.Text = Nothing
            tbH2.Text = Nothing
            cp2.Enabled = False
            LNreg2.Text = "0"
            numTramos = 1
            ColorUltimo(numTramos)
            CalculoTramos(numTramos)
        End If
    End Sub

    ''' <summary>
    ''' Shared handler for a click on any of the four palette group boxes. The group's first child
    ''' control must be a UC_Paleta, whose nine colours go into rows 1 to 9 and become PaletaActual.
    ''' Exceptions, such as a different first child or a list shorter than nine, are caught and
    ''' ignored. Pickers updated before the failure keep their new colours.
    ''' </summary>
    Private Sub GroupControl1_Click(sender As Object, e As EventArgs) Handles GroupControl1.Click, GroupControl2.Click, GroupControl3.Click, GroupControl4.Click
        Try
            Dim ListaColores As List(Of Paleta_Model) = CType(CType(sender, GroupControl).Controls(0), UC_Paleta).recuperarPaleta
            For i As Integer = 0 To 8
                colorArray(i + 1).Color = ListaColores(i).Color
            Next
            PaletaActual = ListaColores
            If Not Inicializado Then
                Inicializar()
            End If
            ColorUltimo(numTramos)
        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' Does the same work as GroupControl1_Click, but picks the group from the button's Name, read
    ''' late-bound from sender. An unknown name leaves gr Nothing, so the next line throws and the
    ''' exception is swallowed with nothing changed. cargarControl calls this directly with
    ''' btnPaleta1.
    ''' </summary>
    Private Sub btnPaleta_Click(sender As Object, e As EventArgs) Handles btnPaleta1.Click, btnPaleta2.Click, btnPaleta3.Click, btnPaleta4.Click
        Try
            Dim gr As GroupControl = Nothing
            Dim ListaColores As List(Of Paleta_Model)
            Select Case sender.name
                Case "btnPaleta1"
                    gr = GroupControl1
                Case "btnPaleta2"
                    gr = GroupControl2
                Case "btnPaleta3"
                    gr = GroupControl3
                Case "btnPaleta4"
                    gr = GroupControl4
            End Select
            ListaColores = CType(gr.Controls(0), UC_Paleta).recuperarPaleta

            For i As Integer = 0 To 8
                colorArray(i + 1).Color = ListaColores(i).Color
            Next
            PaletaActual = ListaColores
            If Not Inicializado Then
                Inicializar()
            End If
            ColorUltimo(numTramos)
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Returns the table held in obj_DatosYPaletas, or Nothing when none is held, for example after
    ''' limpiarDataTable.
    ''' </summary>
    Public Function getDataTable() As DataTable
        Try
            If obj_DatosYPaletas.DtDatos IsNot Nothing Then Return obj_DatosYPaletas.DtDatos

            Return Nothing
        Catch ex As Exception
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Dropping the table makes later CalculoTramos calls return early, so adding or removing rows
    ''' no longer fills bounds until reCargarControl supplies a new table.
    ''' </summary>
    Public Sub limpiarDataTable()
        Try
            If obj_DatosYPaletas.DtDatos IsNot Nothing Then obj_DatosYPaletas.DtDatos = Nothing
        Catch ex As Exception
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Expects columns "Desde", "Hasta" and "Color", with Color in a form ColorTranslator.FromHtml
    ''' accepts. Rows after the ninth are ignored. The enabled state and numTramos are not changed, and rows
    ''' not present in dt keep their old values.
    ''' </summary>
    Public Sub construirTramosDesdeDataTable(dt As DataTable)
        ' Each Case rebinds slot i + 1 to the same designer controls that RellenarInfo uses, so
        ' loading works even on arrays that were never filled. Desde and Hasta reach Text through
        ' an implicit conversion, so a DBNull cell throws, and every exception is rethrown to the
        ' caller. Count labels are rebound, but their text is not set.
        Try
            For i As Integer = 0 To dt.Rows.Count - 1
                Select Case i
                    Case 0
                        tramoDesde(i + 1) = tbD1
                        tramoDesde(i + 1).Text = dt.Rows(i)("Desde")
                        tramoHasta(i + 1) = tbH1
                        tramoHasta(i + 1).Text = dt.Rows(i)("Hasta")
                        colorArray(i + 1) = cp1
                        colorArray(i + 1).Color = ColorTranslator.FromHtml(dt.Rows(i)("Color").ToString)
                        numReg(i + 1) = LNreg1
                        labels(i + 1) = Ltramo1
                    Case 1
                        tramoDesde(i + 1) = tbD2
                        tramoDesde(i + 1).Text = dt.Rows(i)("Desde")
                        tramoHasta(i + 1) = tbH2
                        tramoHasta(i + 1).Text = dt.Rows(i)("Hasta")
                        colorArray(i + 1) = cp2
                        colorArray(i + 1).Color = ColorTranslator.FromHtml(dt.Rows(i)("Color").ToString)
                        numReg(i + 1) = LNreg2
                        labels(i + 1) = Ltramo2
                    Case 2
                        tramoDesde(i + 1) = tbD3
                        tramoDesde(i + 1).Text = dt.Rows(i)("Desde")
                        tramoHasta(i + 1) = tbH3
                        tramoHasta(i + 1).Text = dt.Rows(i)("Hasta")
                        colorArray(i + 1) = cp3
                        colorArray(i + 1).Color = ColorTranslator.FromHtml(dt.Rows(i)("Color").ToString)
                        numReg(i + 1) = LNreg3
                        labels(i + 1) = Ltramo3
                    Case 3
                        tramoDesde(i + 1) = tbD4
                        tramoDesde(i + 1).Text = dt.Rows(i)("Desde")
                        tramoHasta(i + 1) = tbH4
                        tramoHasta(i + 1).Text = dt.Rows(i)("Hasta")
                        colorArray(i + 1) = cp4
                        colorArray(i + 1).Color = ColorTranslator.FromHtml(dt.Rows(i)("Color").ToString)
                        numReg(i + 1) = LNreg4
                        labels(i + 1) = Ltramo4
                    Case 4
                        tramoDesde(i + 1) = tbD5
                        tramoDesde(i + 1).Text = dt.Rows(i)("Desde")
                        tramoHasta(i + 1) = tbH5
                        tramoHasta(i + 1).Text = dt.Rows(i)("Hasta")
                        colorArray(i + 1) = cp5
                        colorArray(i + 1).Color = ColorTranslator.FromHtml(dt.Rows(i)("Color").ToString)
                        numReg(i + 1) = LNreg5
                        labels(i + 1) = Ltramo5
                    Case 5
                        tramoDesde(i + 1) = tbD6
                        tramoDesde(i + 1).Text = dt.Rows(i)("Desde")
                        tramoHasta(i + 1) = tbH6
                        tramoHasta(i + 1).Text = dt.Rows(i)("Hasta")
                        colorArray(i + 1) = cp6
                        colorArray(i + 1).Color = ColorTranslator.FromHtml(dt.Rows(i)("Color").ToString)
                        numReg(i + 1) = LNreg6
                        labels(i + 1) = Ltramo6
                    Case 6
                        tramoDesde(i + 1) = tbD7
                        tramoDesde(i + 1).Text = dt.Rows(i)("Desde")
                        tramoHasta(i + 1) = tbH7
                        tramoHasta(i + 1).Text = dt.Rows(i)("Hasta")
                        colorArray(i + 1) = cp7
                        colorArray(i + 1).Color = ColorTranslator.FromHtml(dt.Rows(i)("Color").ToString)
                        numReg(i + 1) = LNreg7
                        labels(i + 1) = Ltramo7
                    Case 7
                        tramoDesde(i + 1) = tbD8
                        tramoDesde(i + 1).Text = dt.Rows(i)("Desde")
                        tramoHasta(i + 1) = tbH8
                        tramoHasta(i + 1).Text = dt.Rows(i)("Hasta")
                        colorArray(i + 1) = cp8
                        colorArray(i + 1).Color = ColorTranslator.FromHtml(dt.Rows(i)("Color").ToString)
                        numReg(i + 1) = LNreg8
                        labels(i + 1) = Ltramo8
                    Case 8
                        tramoDesde(i + 1) = tbD9
                        tramoDesde(i + 1).Text = dt.Rows(i)("Desde")
                        tramoHasta(i + 1) = tbH9
                        tramoHasta(i + 1).Text = dt.Rows(i)("Hasta")
                        colorArray(i + 1) = cp9
                        colorArray(i + 1).Color = ColorTranslator.FromHtml(dt.Rows(i)("Color").ToString)
                        numReg(i + 1) = LNreg9
                        labels(i + 1) = Ltramo9
                End Select
            Next
        Catch ex As Exception
            Throw
        End Try
    End Sub
    ''' <summary>
    ''' Lets the output of getTramos be fed back in. The tuples become a Desde/Hasta/Color table and
    ''' are loaded through construirTramosDesdeDataTable, subject to its nine-row limit.
    ''' </summary>
    Public Sub construirTramosDesdeListaTupla(ByVal tramos As List(Of Tuple(Of Single, Single, Color)))
        construirTramosDesdeDataTable(listaTramosToDatatable(tramos))
    End Sub
    ''' <summary>
    ''' Colours are stored as ColorTranslator.ToHtml text, which carries only red, green and blue
    ''' for a colour that is not named. For example, ARGB 128, 255, 0, 0 becomes "#FF0000", and
    ''' reading it back with FromHtml gives an opaque colour. The Single bounds are widened into
    ''' Double columns.
    ''' </summary>
    Public Function listaTramosToDatatable(ByVal tramos As List(Of Tuple(Of Single, Single, Color))) As DataTable
        Dim tramosTable As New DataTable
        tramosTable.Columns.Add("Desde", GetType(Double))
        tramosTable.Columns.Add("Hasta", GetType(Double))
        tramosTable.Columns.Add("Color", GetType(String))

        For Each tramo As Tuple(Of Single, Single, Color) In tramos
            tramosTable.Rows.Add(tramo.Item1, tramo.Item2, ColorTranslator.ToHtml(tramo.Item3))
        Next
        Return tramosTable
    End Function
    ''' <summary>
    ''' Number of enabled rows, set only to values from 1 to 9 and equal to the index of the last
    ''' enabled row. ColorUltimo and CalculoTramos depend on that.
    ''' </summary>
    Private numTramos As Integer = 1
    ''' <summary>
    ''' False until the first Inicializar; the palette handlers use it to run Inicializar only once.
    ''' </summary>
    Private Inicializado As Boolean = False
    ''' <summary>
    ''' The palette applied by the last palette click. It is Nothing until then, and both
    ''' ColorUltimo and UsarPaleta read it.
    ''' </summary>
    Private PaletaActual As List(Of Paleta_Model)
    ''' <summary>
    ''' Each control array has slots 0 to 9. Slot 0 stays Nothing, and rows use slots 1 to 9, filled
    ''' by RellenarInfo.
    ''' </summary>
    Dim colorArray(9) As ColorPickEdit
    Dim tramoDesde(9) As TextEdit
    Dim tramoHasta(9) As TextEdit
    Dim numReg(9) As LabelControl
    Dim labels(9) As LabelControl

End Class
