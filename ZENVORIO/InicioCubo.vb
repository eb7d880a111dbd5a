' Builds a cube layout screen. Dimension and measure buttons are loaded per user from two database
' queries into grouped selector bars, then moved into four target areas (Vertical, Filtros,
' Horizontal and the measures area) and back. Each button keeps its numeric index in its tooltip
' caption and a comma-separated list of dependent indices in its tooltip content. Placing a
' dimension disables the dimensions it lists, and returning it re-enables them; clicking a measure
' brings its listed measures along. Dimensions move by drag and drop through the MouseMove,
' DragEnter and DragDrop handlers, measures by a left click, and a right click sends either back
' to the group its index range selects. After each move the Ordenar methods recompute button
' positions, and the selector bars keep their first child at index 0, so groups are addressed from
' index 1.
Partial Public Class InicioCubo
#Region "Evento para llamar cuando soltemos la dimension"
    ''' <summary>
    ''' Raised with the moved button after a drop, a left click on a measure, or a right-click
    ''' return; MoverDimension and MoverMedida do not raise it.
    ''' </summary>
    Public Event DimensionSoltada(ByVal MyDim As Nevron.UI.WinForm.Controls.NButton)
    ''' <summary>
    ''' Values 0 to 5 also serve as the dom and itemdom codes read from the database:
    ''' CrearGrupoDentroPanel accepts only the two selector values, CrearItemDentroGrupo all six,
    ''' and MoverDimension only 1 to 3.
    ''' </summary>
    Public Enum Panel As Integer
        SelectorDimensiones
        CuboVertical
        CuboFiltros
        CuboHorizontal
        CuboMedidas
        SelectorMedidas
    End Enum
    ''' <summary>
    ''' Chooses which selector bar Enable_Dimension_Medida searches.
    ''' </summary>
    Public Enum DoM As Integer
        Dimension
        Medida
    End Enum

#End Region


#Region "Soltar Dimension"
    Private m_MouseIsDown As Boolean

    ''' <summary>
    ''' Button being clicked or dragged; it is set on MouseDown or at drag start and reset to
    ''' Nothing after the move, and Expander_DragDrop reads it instead of the drag data.
    ''' </summary>
    Private MyBtnTemp As New Nevron.UI.WinForm.Controls.NButton
    ''' <summary>
    ''' Expander the dragged button came from; Expander_DragDrop compares its Name with the target's
    ''' so a drop back onto the same area does nothing.
    ''' </summary>
    Private MyExpTemp As New Nevron.UI.WinForm.Controls.NExpander

    ''' <summary>
    ''' Empties all four target areas and removes every selector group except the child at index 0
    ''' of each bar.
    ''' </summary>
    Public Sub LimpiarTodosPaneles()
        Dim i As Integer
        ' The bound is evaluated once, so the loop runs Count-1 times and each pass removes
        ' whatever now sits at index 1; with 4 children, 3 removals leave only index 0.
        For i = 1 To Dimensiones.Controls.Count - 1
            Dimensiones.Controls.RemoveAt(1)
        Next
        
        For i = 1 To Medidas.Controls.Count - 1
            Medidas.Controls.RemoveAt(1)
        Next
        Horizontal.Controls.Clear()
        Filtros.Controls.Clear()
        Vertical.Controls.Clear()
        Medidas_Ex.Controls.Clear()
    End Sub

    Public Sub ColapsarCubo()
        ' Any error, such as a child that is not an expander, is skipped and the loop carries on.
        On Error Resume Next
        Dim Mynexpander As Nevron.UI.WinForm.Controls.NExpander
        Dim i As Integer
        For i = 1 To Dimensiones.Controls.Count - 1
            Mynexpander = Dimensiones.Controls(i)
            Mynexpander.State = Nevron.UI.WinForm.Controls.ExpanderState.Collapsed
        Next i

        ' Measure groups are collapsed only from index 3, so children 0 to 2 of Medidas keep their
        ' current state.
        For i = 3 To Medidas.Controls.Count - 1
            Mynexpander = Medidas.Controls(i)
            Mynexpander.State = Nevron.UI.WinForm.Controls.ExpanderState.Collapsed
        Next i

    End Sub

    ''' <summary>
    ''' Moves the measure button with this Name into Medidas_Ex; unlike a click, its dependent
    ''' measures stay where they are and no event is raised.
    ''' </summary>
    Public Sub MoverMedida(ByVal MedidaOrigen As String)

        Dim myExpander As Nevron.UI.WinForm.Controls.NExpander = Nothing
        Dim myButton As Nevron.UI.WinForm.Controls.NButton

        Dim i, x As Integer
        For i = 1 To Medidas.Controls.Count - 1
            myExpander = Medidas.Controls(i)
            For Each myButton In myExpander.Controls
                If myButton.Name = MedidaOrigen Then
                    Medidas_Ex.Controls.Add(myButton)
                End If
            Next
        Next
        ' Both layouts are recomputed because the source group now has a gap and the measures area
        ' has a new button.
        OrdenarExpanders()
        OrdenarExpanders_Medidas()

    End Sub

    ''' <summary>
    ''' Places a selector dimension in a target area by name, as a drop would, and disables the
    ''' dimensions its tooltip content lists.
    ''' </summary>
    Public Sub MoverDimension(ByVal DimensionOrigen As String, ByVal PanelDestino As Panel)

        Dim MyDestino As Nevron.UI.WinForm.Controls.NExpander = Nothing
        Select Case PanelDestino
            ' Case values are the Panel numbers: 1 CuboVertical, 2 CuboFiltros, 3 CuboHorizontal;
            ' any other value returns with nothing changed.
            Case 1
                MyDestino = Vertical
            Case 2
                MyDestino = Filtros
            Case 3
                MyDestino = Horizontal
            Case Else
                Exit Sub
        End Select

        Dim myButton As Nevron.UI.WinForm.Controls.NButton
        Dim i, x, j, z As Integer
        For i = 1 To Dimensiones.Controls.Count - 1
            For Each myButton In Dimensiones.Controls(i).Controls
                If myButton.Name = DimensionOrigen Then
                    MyDestino.Controls.Add(myButton)
                    '' Simulamos el Pulsar la Dimension para que haga la inhabilitación
                    If myButton.ButtonProperties.TooltipInfo.ContentText <> "" Then
                        ' The content is split on commas, so "105,230" gives two indices; every
                        ' selector button whose tooltip caption equals one of them is disabled so
                        ' it cannot be placed as well.
                        Dim ArrayDesmarcar = myButton.ButtonProperties.TooltipInfo.ContentText.ToString.Split(",")
                        For j = 0 To UBound(ArrayDesmarcar)
                            For z = 1 To Dimensiones.Controls.Count - 1
                                For Each BtnOther As Nevron.UI.WinForm.Controls.NButton In Dimensiones.Controls(z).Controls
                                    If BtnOther.ButtonProperties.TooltipInfo.CaptionText = ArrayDesmarcar(j).ToString Then
                                        BtnOther.Enabled = False
                                    End If
                                Next BtnOther
                            Next
                        Next
                    End If
                End If
            Next
        Next
        ' Restacks the target areas and then the dimension groups, closing the gap left in the
        ' source group.
        OrdenarExpanders()

        OrdenarExpanders_Dimensiones()

    End Sub
    ''' <summary>
    ''' Sets Enabled on every button named Nombre in any group of the chosen selector bar, so a name
    ''' present in several groups changes in each.
    ''' </summary>
    Public Sub Enable_Dimension_Medida(ByVal Dimension_Medida As DoM, ByVal Nombre As String, ByVal Enabled_Disabled As Boolean)
        ' Errors are skipped, so a child that cannot be read as an expander or button does not
        ' stop the search.
        On Error Resume Next
        Dim MyNExp_Explo As New Nevron.UI.WinForm.Controls.NExplorerBar
        Dim mynexpander As New Nevron.UI.WinForm.Controls.NExpander
        Dim i As Integer
        Dim myButton As New Nevron.UI.WinForm.Controls.NButton
        Select Case Dimension_Medida
            Case DoM.Dimension
                MyNExp_Explo = Dimensiones
            Case DoM.Medida
                MyNExp_Explo = Medidas
        End Select

        For i = 1 To MyNExp_Explo.Controls.Count - 1
            mynexpander = MyNExp_Explo.Controls(i)
            For Each myButton In mynexpander.Controls
                If myButton.Name = Nombre Then
                    myButton.Enabled = Enabled_Disabled
                End If
            Next
        Next i

    End Sub
    ''' <summary>
    ''' MouseDown handler for every item button. The right button returns the button to its home
    ''' group. Any other button moves a measure still inside a selector group into Medidas_Ex.
    ''' </summary>
    Private Sub Btn_Click(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)

        MyBtnTemp = sender

        Dim MyNexpander As Nevron.UI.WinForm.Controls.NExpander

        If e.Button = System.Windows.Forms.MouseButtons.Right Then
            ' The home group comes from the index range in the tooltip caption, so 250 gives
            ' Dimensiones child 3 and 1105 gives Medidas child 2.
            MyNexpander = Saber_folder(MyBtnTemp)
            ' The Name of the group's parent bar tells a measure from a dimension.
            If MyNexpander.Parent.Name = "Medidas" Then
                Dim myButton As Nevron.UI.WinForm.Controls.NButton
                Dim MyButtons() As Nevron.UI.WinForm.Controls.NButton
                Dim i, z As Integer
                i = 0
                ' The array holds one spare trailing slot: it starts with one, and each match
                ' fills the last slot and adds a new one, which is why the return loop stops at
                ' UBound - 1.
                ReDim Preserve MyButtons(i)
                ' Finds measures in the measures area whose dependency list names the measure
                ' being returned; these are the same measures the left-click branch pulls in with
                ' it.
                For Each MyB_Temp As Nevron.UI.WinForm.Controls.NButton In Medidas_Ex.Controls
                    If MyB_Temp.ButtonProperties.TooltipInfo.ContentText <> "" Then
                        Dim ArrayDimensionesDependientes = MyB_Temp.ButtonProperties.TooltipInfo.ContentText.ToString.Split(",")
                        For z = 0 To UBound(ArrayDimensionesDependientes)
                            If MyBtnTemp.ButtonProperties.TooltipInfo.CaptionText = ArrayDimensionesDependientes(z).ToString Then
                                MyButtons(i) = MyB_Temp
                                i += 1
                                ReDim Preserve MyButtons(i)
                            End If
                        Next
                    End If

                Next
                For z = 0 To UBound(MyButtons) - 1
                    ' Each dependent measure goes back to the group its own index selects.
                    Saber_folder(MyButtons(z)).Controls.Add(MyButtons(z))
                Next
            Else

                ' For a dimension, re-enables the dimensions listed in its content, reversing the
                ' disabling done when it was placed.
                If MyBtnTemp.ButtonProperties.TooltipInfo.ContentText <> "" Then

                    Dim ArrayDesmarcar = MyBtnTemp.ButtonProperties.TooltipInfo.ContentText.ToString.Split(",")
                    Dim result As DialogResult
                    Dim i, j As Integer
                    For i = 0 To UBound(ArrayDesmarcar)
                        For j = 1 To Dimensiones.Controls.Count - 1
                            For Each BtnOther As Nevron.UI.WinForm.Controls.NButton In Dimensiones.Controls(j).Controls
                                If BtnOther.ButtonProperties.TooltipInfo.CaptionText = ArrayDesmarcar(i).ToString Then
                                    BtnOther.Enabled = True
                                End If

                            Next
                        Next
                    Next


                End If
            End If

            ' Adding the button to its home group takes it out of the target area it was in.
            MyNexpander.Controls.Add(MyBtnTemp)
            RaiseEvent DimensionSoltada(MyBtnTemp)

            ' All three layouts are redone, since the button may have left any target area and
            ' re-entered either selector bar.
            OrdenarExpanders()

            OrdenarExpanders_Dimensiones()


            OrdenarExpanders_Medidas()

        ElseIf MyBtnTemp.Parent.Parent.Name = "Medidas" Then

            MyNexpander = Medidas_Ex

            If MyBtnTemp.ButtonProperties.TooltipInfo.ContentText <> "" Then

                ' Every measure in any selector group whose caption is in this list moves into
                ' Medidas_Ex ahead of the clicked measure.
                Dim ArrayDimensionesDependientes = MyBtnTemp.ButtonProperties.TooltipInfo.ContentText.ToString.Split(",")
                Dim j, i As Integer
                For j = 0 To UBound(ArrayDimensionesDependientes)
                    For i = 1 To Medidas.Controls.Count - 1
                        Dim MyNexp As Nevron.UI.WinForm.Controls.NExpander
                        MyNexp = Medidas.Controls(i)
                        For Each myButton As Nevron.UI.WinForm.Controls.NButton In MyNexp.Controls
                            If myButton.ButtonProperties.TooltipInfo.CaptionText = ArrayDimensionesDependientes(j).ToString Then
                                MyNexpander.Controls.Add(myButton)

                            End If
                        Next

                    Next
                Next

            End If

            ' The clicked measure is added last, after its dependents.
            MyNexpander.Controls.Add(MyBtnTemp)
            RaiseEvent DimensionSoltada(MyBtnTemp)

            OrdenarExpanders()
            OrdenarExpanders_Medidas()

        End If
        ' Reset so the next MouseDown or drag starts from a fresh button.
        MyBtnTemp = Nothing
    End Sub

    ''' <summary>
    ''' Starts a drag while the left button is held; measure selector items never get this handler,
    ''' so only dimensions and buttons created for the target panels can be dragged.
    ''' </summary>
    Private Sub Btn_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)

        If e.Button = System.Windows.Forms.MouseButtons.Left Then
            MyBtnTemp = sender
            MyExpTemp = MyBtnTemp.Parent
            ' DoDragDrop blocks until the drop ends, so Expander_DragDrop runs while MyBtnTemp and
            ' MyExpTemp still hold this drag's button and source.
            CType(sender, Nevron.UI.WinForm.Controls.NButton).DoDragDrop(MyBtnTemp, DragDropEffects.All)
            MyBtnTemp = Nothing
        End If

    End Sub


    ''' <summary>
    ''' Drop handler for the target areas. It places the button at the next free slot of that area's
    ''' grid, disables dependents if the button came from a selector, adds it, raises the event and
    ''' re-lays out.
    ''' </summary>
    Public Sub Expander_DragDrop(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs)

        Dim MyNExpander As Nevron.UI.WinForm.Controls.NExpander = sender

        If MyNExpander.Name <> MyExpTemp.Name Then

            Dim MyPunto As System.Drawing.Point
            ' Every grid starts at x 9.
            Dim MyX As Integer = 9
            Dim MyY As Integer
            ' Vertical is one column. An empty area puts the button at y 28, and so does a first
            ' child that is not at 28; otherwise it goes 20 below the last child, so a last child
            ' at 68 gives 88.
            If MyNExpander.Name = "Vertical" Then
                MyX = 9
                If MyNExpander.Controls.Count = 0 Then
                    MyY = 28
                Else
                    MyPunto = MyNExpander.Controls(0).Location
                    If MyPunto.Y <> 28 Then
                        MyY = 28
                    Else
                        MyPunto = MyNExpander.Controls(MyNExpander.Controls.Count - 1).Location
                        MyY = MyPunto.Y + 20
                    End If
                End If

            ElseIf MyNExpander.Name = "Horizontal" Or MyNExpander.Name = "Filtros" Then

                ' Two rows: the first two buttons take (9,28) and (9,48), and each later one sits
                ' 106 to the right of the button two before it; with 3 buttons present, child 1 at
                ' (9,48) places the new one at (115,48).
                Select Case MyNExpander.Controls.Count
                    Case 0
                        MyY = 28
                        MyX = 9

                    Case 1
                        MyX = 9
                        MyY = 48

                    Case Is > 1
                        MyPunto = MyNExpander.Controls(MyNExpander.Controls.Count - 2).Location
                        MyX = MyPunto.X + 106
                        MyPunto = MyNExpander.Controls(MyNExpander.Controls.Count - 2).Location
                        MyY = MyPunto.Y

                End Select

            ElseIf MyNExpander.Name = "Medidas" Then
                ' Five rows of 20. With up to 4 buttons present the new one goes at y 28 +
                ' count*20, so 4 gives 108; beyond that it sits 106 right of the button five
                ' before. MyVFHMConstructor does not attach this handler to the expander it names
                ' Medidas.
                Select Case MyNExpander.Controls.Count
                    Case Is <= 4
                        MyY = 28 + MyNExpander.Controls.Count * 20
                        MyX = 9

                    Case Is > 4
                        MyPunto = MyNExpander.Controls(MyNExpander.Controls.Count - 5).Location
                        MyX = MyPunto.X + 106
                        MyPunto = MyNExpander.Controls(MyNExpander.Controls.Count - 5).Location
                        MyY = MyPunto.Y

                End Select

            End If

            ' Set before adding; OrdenarExpanders recomputes every target position at the end with
            ' the same grid.
            MyBtnTemp.Location = New System.Drawing.Point(MyX, MyY)

            ' Dependents are disabled only when the button came from a group of the Dimensiones
            ' bar, not when it moves between target areas.
            If MyBtnTemp.Parent.Parent.Name = "Dimensiones" Then
                If MyBtnTemp.ButtonProperties.TooltipInfo.ContentText <> "" Then
                    Dim ArrayDesmarcar = MyBtnTemp.ButtonProperties.TooltipInfo.ContentText.ToString.Split(",")
                    Dim result As DialogResult
                    Dim i, j As Integer
                    For i = 0 To UBound(ArrayDesmarcar)
                        For j = 1 To Dimensiones.Controls.Count - 1
                            For Each BtnOther As Nevron.UI.WinForm.Controls.NButton In Dimensiones.Controls(j).Controls
                                If BtnOther.ButtonProperties.TooltipInfo.CaptionText = ArrayDesmarcar(i).ToString Then
                                    BtnOther.Enabled = False
                                End If

                            Next
                        Next
                    Next
                End If
            End If
            ' Adding the button takes it out of its source container.
            MyNExpander.Controls.Add(MyBtnTemp)
            RaiseEvent DimensionSoltada(MyBtnTemp)

            '' Esto es un chapu cutre y fino
            '' Es porque cuando se soltaba la Dimension, algunas no se repintaban quedando
            '' el bug visual de que parecia que habia huecos arriba de las que se habian solta y
            '' metiendo abajo de todo. Pues al refresacor a false y a true, las fuerza a pintar
            MyBtnTemp.Enabled = False
            MyBtnTemp.Enabled = True
            MyBtnTemp = Nothing


            ' Restacks the targets and the dimension groups, closing the gap left in the source
            ' group.
            OrdenarExpanders()
            OrdenarExpanders_Dimensiones()
        End If
    End Sub

    ''' <summary>
    ''' Restacks every dimension group from index 1 as a single column at x 9 and y 28, 48, 68 and
    ''' so on, in child order.
    ''' </summary>
    Private Sub OrdenarExpanders_Dimensiones()

        Dim MyNExpander As Nevron.UI.WinForm.Controls.NExpander
        Dim MyX As Integer = 9
        Dim MyY As Integer = 28

        Dim i As Integer
        Dim j As Integer
        For i = 1 To Dimensiones.Controls.Count - 1
            MyNExpander = Dimensiones.Controls(i)
            MyY = 28

            For j = 0 To MyNExpander.Controls.Count - 1

                ' Every child of a group has to be a button, or this cast throws.
                CType(MyNExpander.Controls(j), Nevron.UI.WinForm.Controls.NButton).Location = New System.Drawing.Point(MyX, MyY)
                MyY = MyY + 20
            Next
        Next

    End Sub

    ''' <summary>
    ''' Same single-column restack as for the dimensions, applied to each group of the Medidas bar
    ''' from index 1.
    ''' </summary>
    Private Sub OrdenarExpanders_Medidas()

        Dim MyNExpander As Nevron.UI.WinForm.Controls.NExpander
        Dim MyX As Integer = 9
        Dim MyY As Integer = 28

        Dim i As Integer

        Dim j As Integer
        For i = 1 To Medidas.Controls.Count - 1
            MyNExpander = Medidas.Controls(i)
            MyY = 28

            For j = 0 To MyNExpander.Controls.Count - 1

                CType(MyNExpander.Controls(j), Nevron.UI.WinForm.Controls.NButton).Location = New System.Drawing.Point(MyX, MyY)
                MyY = MyY + 20
            Next
        Next

    End Sub

    ''' <summary>
    ''' Recomputes positions in the four target areas in child order, using the same grids
    ''' Expander_DragDrop uses for one new button.
    ''' </summary>
    Private Sub OrdenarExpanders()

        Dim MyX As Integer = 9
        Dim MyY As Integer = 28
        Dim MyButtTemp As Nevron.UI.WinForm.Controls.NButton = Nothing

        Dim MyNExpander As Nevron.UI.WinForm.Controls.NExpander

        Dim i As Integer
        MyNExpander = Vertical
        'now, lay out the items
        For i = 0 To MyNExpander.Controls.Count - 1

            MyButtTemp = CType(MyNExpander.Controls(i), Nevron.UI.WinForm.Controls.NButton)
            MyButtTemp.Location = New System.Drawing.Point(MyX, MyY)

            MyY = MyY + 20

        Next

        MyNExpander = Filtros
        For i = 0 To MyNExpander.Controls.Count - 1

            MyButtTemp = CType(MyNExpander.Controls(i), Nevron.UI.WinForm.Controls.NButton)

            ' Filtros uses the two-row grid; child 3 is placed from child 1 at (9,48) and lands at
            ' (115,48).
            Select Case i
                Case 0
                    MyY = 28
                    MyX = 9
                    MyButtTemp.Location = New System.Drawing.Point(MyX, MyY)
                Case 1
                    MyX = 9
                    MyY = 48
                    MyButtTemp.Location = New System.Drawing.Point(MyX, MyY)
                Case Is > 1
                    MyX = MyNExpander.Controls(i - 2).Location.X + 106
                    MyY = MyNExpander.Controls(i - 2).Location.Y

                    MyButtTemp.Location = New System.Drawing.Point(MyX, MyY)
            End Select
        Next

        MyNExpander = Horizontal
        'now, lay out the items
        For i = 0 To MyNExpander.Controls.Count - 1

            MyButtTemp = CType(MyNExpander.Controls(i), Nevron.UI.WinForm.Controls.NButton)

            Select Case i
                Case 0
                    MyY = 28
                    MyX = 9
                    MyButtTemp.Location = New System.Drawing.Point(MyX, MyY)
                Case 1
                    MyX = 9
                    MyY = 48
                    MyButtTemp.Location = New System.Drawing.Point(MyX, MyY)
                Case Is > 1
                    MyX = MyNExpander.Controls(i - 2).Location.X + 106
                    MyY = MyNExpander.Controls(i - 2).Location.Y

                    MyButtTemp.Location = New System.Drawing.Point(MyX, MyY)
            End Select

        Next
        MyNExpander = Medidas_Ex
        'now, lay out the items
        For i = 0 To MyNExpander.Controls.Count - 1

            MyButtTemp = CType(MyNExpander.Controls(i), Nevron.UI.WinForm.Controls.NButton)

            ' Five-row grid for measures; child 7 is placed from child 2 at (9,68) and lands at
            ' (115,68).
            Select Case i
                Case Is <= 4
                    MyX = 9
                    MyY = 28 + i * 20

                    MyButtTemp.Location = New System.Drawing.Point(MyX, MyY)
                Case Is > 4
                    MyX = MyNExpander.Controls(i - 5).Location.X + 106
                    MyY = MyNExpander.Controls(i - 5).Location.Y

                    MyButtTemp.Location = New System.Drawing.Point(MyX, MyY)
            End Select
            ' The same Enabled toggle used after a drop, here applied to each measure in the area.
            MyButtTemp.Enabled = False
            MyButtTemp.Enabled = True
        Next

    End Sub

    Private Sub Expander_DragEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs)

        ' Accepts any drag with the Copy effect; the drop handler works from MyBtnTemp, not from
        ' e.Data.
        e.Effect = DragDropEffects.Copy

    End Sub

#End Region


#Region "Constructores"


    ''' <summary>
    ''' Handles the form's Load event despite its name and fills both selector bars.
    ''' </summary>
    Private Sub BtnCargar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load


        Call CargarNevronInicioCubo()

    End Sub

    ''' <summary>
    ''' Doubles each single quote so the value can sit inside a quoted SQL literal, turning a'b into
    ''' a''b.
    ''' </summary>
    Private Shared Function SqlTexto(ByVal Valor As String) As String
        Return Replace(Valor, "'", "''")
    End Function

    ''' <summary>
    ''' Rebuilds both selector bars with two queries filtered by the current user's id, password,
    ''' product and database. First come the groups, ordered by dom and posgrp so child indices
    ''' follow their positions. Then come the items, which are placed into those groups by posgrp.
    ''' </summary>
    Private Sub CargarNevronInicioCubo()

        Dim MyDs As New DataSet
        ' Layout is suspended while many controls are added and resumed at the end.
        Me.Dimensiones.SuspendLayout()
        Me.Medidas.SuspendLayout()
        Call LimpiarTodosPaneles()

        Dim MyQuery As String
        MyQuery = "SELECT u.posgrp, u.dom, u.idgrp, u.grpexpand, g.grupo " & _
                  "FROM administracionOnline.dbo.usrGrpdimsmedsOnline u, administracionOnline.dbo.gruposdims g " & _
                  "WHERE(u.dom = g.dom And u.idgrp = g.idgrp AND " & _
                  "u.iduser='" & SqlTexto(Declaraciones.UserInfo.IdUser) & "' AND u.passuser='" & SqlTexto(Declaraciones.UserInfo.PassUser) & "' AND u.product='" & SqlTexto(Declaraciones.UserInfo.Product) & "' AND u.bbdd='" & SqlTexto(Declaraciones.UserInfo.DataBase) & "') " & _
                  "GROUP BY u.posgrp, u.dom, u.idgrp, u.grpexpand,g.grupo " & _
                  "ORDER BY dom, posgrp"


        MyDs = PELRAVEL_Base.WebDs.MyReader(MyQuery, True, "YOUR_DB_KEY", "Table", Declaraciones.UserInfo.DataBase)


        If MyDs.Tables("Table").Rows.Count > 0 Then

            Dim myRowTable As DataRow
            Dim myRowdims As DataRow

            Dim i, j As Integer

            For i = 0 To MyDs.Tables("Table").Rows.Count - 1
                ' dom becomes the Panel value, so rows whose dom is neither selector code are
                ' skipped by CrearGrupoDentroPanel.
                CrearGrupoDentroPanel(CInt(MyDs.Tables("Table").Rows(i).Item("dom")), CStr(MyDs.Tables("Table").Rows(i).Item("grupo")), CBool(MyDs.Tables("Table").Rows(i).Item("grpexpand")))
            Next
        End If

        MyQuery = "SELECT itemdom,posgrp,itemindex,itemiconindex,d.iddimmed, isnull(itemttag,'') as t,dimmed,itemposgrp " & _
        "FROM administracionOnline.dbo.usrGrpdimsmedsOnline u, administracionOnline.dbo.dimsmeds d " & _
        "WHERE u.dom = d.dom AND u.iddimmed = d.iddimmed AND " & _
        "u.iduser='" & SqlTexto(Declaraciones.UserInfo.IdUser) & "' AND u.passuser='" & SqlTexto(Declaraciones.UserInfo.PassUser) & "' AND u.product='" & SqlTexto(Declaraciones.UserInfo.Product) & "' AND u.bbdd='" & SqlTexto(Declaraciones.UserInfo.DataBase) & "' AND " & _
        "d.producto='" & SqlTexto(Declaraciones.UserInfo.Product) & "' " & _
        "GROUP BY itemdom, posgrp, itemindex, itemiconindex, d.iddimmed, itemttag,dimmed,itemposgrp " & _
        "ORDER BY itemdom, posgrp, itemposgrp"
        ' Tables are cleared before the DataSet variable receives the second query's result.
        MyDs.Tables.Clear()
        MyDs = PELRAVEL_Base.WebDs.MyReader(MyQuery, True, "YOUR_DB_KEY", "Table", Declaraciones.UserInfo.DataBase)

        If MyDs.Tables("Table").Rows.Count > 0 Then

            Dim myRowTable As DataRow
            Dim myRowdims As DataRow

            Dim i, j As Integer

            For i = 0 To MyDs.Tables("Table").Rows.Count - 1
                ' posgrp is used directly as a child index of the selector bar; with the single
                ' child kept at index 0, posgrp 1 selects the first group created above. itemindex
                ' becomes the tooltip caption and t, empty when null, the dependency list.
                CrearItemDentroGrupo(CInt(MyDs.Tables("Table").Rows(i).Item("itemdom")), _
                                     CInt(MyDs.Tables("Table").Rows(i).Item("posgrp")), _
                                     CLng(MyDs.Tables("Table").Rows(i).Item("itemindex")), _
                                     CLng(MyDs.Tables("Table").Rows(i).Item("itemiconindex")), _
                                     CStr(MyDs.Tables("Table").Rows(i).Item("dimmed")), _
                                     CStr(MyDs.Tables("Table").Rows(i).Item("t")))

            Next

        End If
        ' Resumed only after every group and item has been added.
        Me.Dimensiones.ResumeLayout()
        Me.Medidas.ResumeLayout()
    End Sub

    ''' <summary>
    ''' Appends one empty group expander to a selector bar, so a group's position in Controls
    ''' follows the order of calls; any Panel other than the two selectors returns without adding.
    ''' </summary>
    Public Sub CrearGrupoDentroPanel(ByVal TExpander As Panel, ByVal MyCaption As String, Optional ByVal Expand As Boolean = False)

        Dim MyExpBar As Nevron.UI.WinForm.Controls.NExplorerBar
        Dim MyExp As New Nevron.UI.WinForm.Controls.NExpander


        Select Case TExpander

            Case Panel.SelectorDimensiones
                MyExpBar = Me.Dimensiones

            Case Panel.SelectorMedidas
                MyExpBar = Me.Medidas

            Case Else

                Exit Sub

        End Select

        With MyExp
            .AnimationInfo.Fade = True
            .AnimationInfo.Hide = False
            .AnimationInfo.Scroll = False
            .AnimationInfo.Slide = True
            .AnimationInfo.Steps = 20
            .Cursor = Cursors.Hand
            .DrawBorder = True
            .FocusRect = False
            .Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
            .HeaderFont = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
            .HeaderImageSize = New System.Drawing.Size(32, 32)
            ' These are starting values; CrearItemDentroGrupo resets the height as buttons are
            ' added.
            .Location = New System.Drawing.Point(5, 138)
            .Size = New System.Drawing.Size(122, 65)
            ' The caption doubles as the Name, but groups are later found by index, not by name.
            .Name = MyCaption
            .Text = MyCaption
            .AllowDrop = True
        End With

        MyExpBar.Controls.Add(MyExp)

    End Sub

    ''' <summary>
    ''' Creates one item button and appends it to a selector group chosen by Grupo, or to a target
    ''' area, in a column at x 9 below the existing children.
    ''' </summary>
    Public Sub CrearItemDentroGrupo(ByVal TExpander As Panel, ByVal Grupo As Integer, ByVal Index As Long, ByVal IconIndex As Long, ByVal MyCaption As String, Optional ByVal Ttag As String = "")

        Dim MyExp As Nevron.UI.WinForm.Controls.NExpander
        Dim MyBtn As New Nevron.UI.WinForm.Controls.NButton
        Dim y, x As Integer
        Select Case TExpander

            Case Panel.SelectorDimensiones
                MyExp = Me.Dimensiones.Controls(Grupo)
            Case Panel.CuboHorizontal
                MyExp = Me.Horizontal
            Case Panel.CuboFiltros
                MyExp = Me.Filtros
            Case Panel.CuboVertical
                MyExp = Me.Vertical
            Case Panel.CuboMedidas
                MyExp = Me.Medidas_Ex
            Case Panel.SelectorMedidas
                MyExp = Me.Medidas.Controls(Grupo)

            Case Else
                Exit Sub
        End Select

        y = MyExp.Controls.Count
        x = 0
        ' x holds the y coordinate, 28 plus 20 per existing child, so 3 children give 88; the zero
        ' case equals the formula anyway.
        If y = 0 Then
            x = 28
        Else
            x = (((y) * (20))) + 28
        End If

        With MyBtn
            .ButtonProperties.BorderOffset = 2
            .ButtonProperties.ShowFocusRect = False
            .ButtonProperties.TooltipInfo.VisibleDuration = 500
            .Cursor = Cursors.Hand
            .Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
            .Location = New System.Drawing.Point(9, x)
            .Size = New System.Drawing.Size(106, 20)
            .TabStop = True
            .Name = MyCaption
            .Text = MyCaption
            '' Insertamos en el ContentText del tooltip las dimensiones dependientes de esta dimensión.
            .ButtonProperties.TooltipInfo.ContentText = Ttag
            ' The index, stored as text, is the key Saber_folder maps back to a home group and the
            ' value other buttons' dependency lists refer to.
            .ButtonProperties.TooltipInfo.CaptionText = Index
            .TextAlign = System.Drawing.ContentAlignment.MiddleCenter

        End With

        ' MouseDown drives clicks for every item; MouseMove is skipped for measure selector items,
        ' so measures move by click rather than by drag.
        AddHandler MyBtn.MouseDown, AddressOf Btn_Click
        If TExpander <> Panel.SelectorMedidas Then AddHandler MyBtn.MouseMove, AddressOf Btn_MouseMove


        ' The height is set from the count before the add: 3 existing children give 110, which
        ' covers the new button from y 88 to 108 plus a margin.
        MyExp.Height = ((MyExp.Controls.Count) * 20) + 28 + 22
        MyExp.Controls.Add(MyBtn)


    End Sub
    ''' <summary>
    ''' Maps a tooltip caption index to a home group: each block of 100 from 1 to 900 selects
    ''' Dimensiones children 1 to 9, and from 1001 to 1700 Medidas children 1 to 7. Any other value,
    ''' including 901 to 1000, returns Nothing.
    ''' </summary>
    Private Function Saber_folder(ByVal MyBtn As Nevron.UI.WinForm.Controls.NButton) As Nevron.UI.WinForm.Controls.NExpander
        Dim MyNExp As Nevron.UI.WinForm.Controls.NExpander = Nothing
        Dim Th_Index As Integer
        ' The caption text is converted implicitly to Integer, so a non-numeric caption throws
        ' here.
        Th_Index = MyBtn.ButtonProperties.TooltipInfo.CaptionText
        If Th_Index >= 1 And Th_Index <= 100 Then
            MyNExp = Dimensiones.Controls(1)
        ElseIf Th_Index >= 101 And Th_Index <= 200 Then
            MyNExp = Dimensiones.Controls(2)
        ElseIf Th_Index >= 201 And Th_Index <= 300 Then
            MyNExp = Dimensiones.Controls(3)
        ElseIf Th_Index >= 301 And Th_Index <= 400 Then
            MyNExp = Dimensiones.Controls(4)
        ElseIf Th_Index >= 401 And Th_Index <= 500 Then
            MyNExp = Dimensiones.Controls(5)
        ElseIf Th_Index >= 501 And Th_Index <= 600 Then
            MyNExp = Dimensiones.Controls(6)
        ElseIf Th_Index >= 601 And Th_Index <= 700 Then
            MyNExp = Dimensiones.Controls(7)
        ElseIf Th_Index >= 701 And Th_Index <= 800 Then
            MyNExp = Dimensiones.Controls(8)
        ElseIf Th_Index >= 801 And Th_Index <= 900 Then
            MyNExp = Dimensiones.Controls(9)
        ElseIf Th_Index >= 1001 And Th_Index <= 1100 Then
            MyNExp = Medidas.Controls(1)
        ElseIf Th_Index >= 1101 And Th_Index <= 1200 Then
            MyNExp = Medidas.Controls(2)
        ElseIf Th_Index >= 1201 And Th_Index <= 1300 Then
            MyNExp = Medidas.Controls(3)
        ElseIf Th_Index >= 1301 And Th_Index <= 1400 Then
            MyNExp = Medidas.Controls(4)
        ElseIf Th_Index >= 1401 And Th_Index <= 1500 Then
            MyNExp = Medidas.Controls(5)
        ElseIf Th_Index >= 1501 And Th_Index <= 1600 Then
            MyNExp = Medidas.Controls(6)
        ElseIf Th_Index >= 1601 And Th_Index <= 1700 Then
            MyNExp = Medidas.Controls(7)
        End If

        Return MyNExp

    End Function
    ''' <summary>
    ''' Configures one target area with the given left, top, width and height, adds it to NevPanel
    ''' and wires its drag handlers; the Location set here is replaced by Left and Top.
    ''' </summary>
    Private Sub MyVFHMConstructor(ByRef MyExpand As Nevron.UI.WinForm.Controls.NExpander, ByVal MyCaption As String, ByVal l As Integer, ByVal t As Integer, ByVal w As Integer, ByVal h As Integer)

        With MyExpand
            .AnimationInfo.Fade = True
            .AnimationInfo.Hide = False
            .AnimationInfo.Scroll = False
            .AnimationInfo.Slide = True
            .AnimationInfo.Steps = 20
            .Cursor = Cursors.Hand
            .DrawBorder = True
            .FocusRect = False
            .Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
            .HeaderFont = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
            .HeaderImageSize = New System.Drawing.Size(32, 32)
            .Location = New System.Drawing.Point(5, 138)
            .Size = New System.Drawing.Size(w, h)
            .Left = l
            .Top = t
            .Name = MyCaption
            .Text = MyCaption
            .AllowDrop = True
        End With
        Me.NevPanel.Controls.Add(MyExpand)
        ' The area named Medidas, which is Medidas_Ex, gets no drop handlers, so measures reach it
        ' only by click or through MoverMedida.
        If MyExpand.Name <> "Medidas" Then
            AddHandler MyExpand.DragDrop, AddressOf Expander_DragDrop
            AddHandler MyExpand.DragEnter, AddressOf Expander_DragEnter
        End If


    End Sub

#End Region


    ''' <summary>
    ''' Builds the four target areas; this handler and BtnCargar_Click both handle MyBase.Load.
    ''' </summary>
    Private Sub InicioCubo_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Call MyVFHMConstructor(Me.Horizontal, "Horizontal", 299, 93, 349, 73)
        Call MyVFHMConstructor(Me.Vertical, "Vertical", 167, 12, 126, 300)
        Call MyVFHMConstructor(Me.Medidas_Ex, "Medidas", 299, 172, 349, 140)
        Call MyVFHMConstructor(Me.Filtros, "Filtros", 299, 12, 349, 73)

    End Sub

#Region "NotaPerdida"

#End Region


    ''' <summary>
    ''' Created with the form and configured in InicioCubo_Load; the Names given there are what
    ''' Expander_DragDrop tests.
    ''' </summary>
    Public WithEvents Horizontal As New Nevron.UI.WinForm.Controls.NExpander
    Public WithEvents Filtros As New Nevron.UI.WinForm.Controls.NExpander
    Public WithEvents Vertical As New Nevron.UI.WinForm.Controls.NExpander
    ''' <summary>
    ''' The measures target area; InicioCubo_Load names it Medidas, the same Name the Btn_Click and
    ''' Expander_DragDrop branches test.
    ''' </summary>
    Public Medidas_Ex As New Nevron.UI.WinForm.Controls.NExpander
    ''' <summary>
    ''' Returns the live child collection of the Dimensiones bar, including the child at index 0
    ''' that precedes the groups.
    ''' </summary>
    Public ReadOnly Property GrpSelectoresDimensiones() As Control.ControlCollection
        Get
            Return Me.Dimensiones.Controls
        End Get
    End Property
End Class
