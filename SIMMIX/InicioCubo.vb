Imports Nevron.UI
Imports Nevron.UI.WinForm.Controls
Imports System.Windows.Forms.ListView
Imports system.data.oleDb
Imports DevExpress.Skins
Imports System.Windows.Forms
Imports PELRAVEL_Base
Imports System.Data
Imports System.Drawing

''' <summary>
''' A panel for building a cube layout from dimension and measure buttons. CargarNevronInicioCubo
''' reads the user's groups and items from two queries and builds buttons in groups on the
''' Dimensiones and Medidas explorer bars. Dimensions are dragged into the Vertical, Filtros or
''' Horizontal expanders, and measures are clicked into Medidas_Ex. Each button keeps its numeric
''' index in its tooltip CaptionText and a comma list of related indexes in its ContentText: placing
''' a dimension disables the dimensions it lists, and placing a measure pulls the measures it lists
''' along with it. A right click sends a button back to the group Saber_folder picks and undoes
''' those effects; every move raises DimensionSoltada and lays the buttons out again.
''' </summary>
Public Class InicioCubo


    Private m_MouseIsDown As Boolean
    ''' <summary>
    ''' Button being dragged or clicked. Btn_MouseMove or Btn_Click sets it, Expander_DragDrop reads
    ''' it, and each of them sets it back to Nothing when done.
    ''' </summary>
    Private MyBtnTemp As New NButton
    ''' <summary>
    ''' Expander the dragged button came from. Expander_DragDrop compares names with it so that
    ''' dropping a button back onto its own expander does nothing.
    ''' </summary>
    Private MyExpTemp As New Nevron.UI.WinForm.Controls.NExpander
    ''' <summary>
    ''' Horizontal, Filtros, Vertical and Medidas_Ex are placed on NevPanel and styled by
    ''' MyVFHMConstructor when the form loads.
    ''' </summary>
    Public WithEvents Horizontal As New Nevron.UI.WinForm.Controls.NExpander
    Public WithEvents Filtros As New Nevron.UI.WinForm.Controls.NExpander
    Public WithEvents Vertical As New Nevron.UI.WinForm.Controls.NExpander
    ''' <summary>
    ''' Its Name is set to "Medidas" at load, so MyVFHMConstructor gives it no drop handlers, and
    ''' measures reach it only through Btn_Click or MoverMedida.
    ''' </summary>
    Public Medidas_Ex As New Nevron.UI.WinForm.Controls.NExpander

    ''' <summary>
    ''' Returns the live collection of the dimension bar, so callers see groups added or removed
    ''' later.
    ''' </summary>
    Public ReadOnly Property GrpSelectoresDimensiones() As System.Windows.Forms.Control.ControlCollection
        Get
            Return Me.Dimensiones.Controls
        End Get
    End Property

    ''' <summary>
    ''' Sets the state and then spins until the expander reports that collapsing has finished, so
    ''' the caller continues only after the animation ends.
    ''' </summary>
    Private Sub Colapsar_Medidas()

        Me.Medidas_Ex.State = ExpanderState.Collapsed
        Do While Me.Medidas_Ex.Collapsing = True
        Loop
    End Sub
    Private Sub Expandir_Medidas()
        Me.Medidas_Ex.State = ExpanderState.Expanded
        Do While Me.Medidas_Ex.Expanding = True
        Loop
    End Sub
    ''' <summary>
    ''' Runs on MouseDown of every button. A right click sends the button back to its group, and a
    ''' click on a measure in the measure selector moves it into Medidas_Ex.
    ''' </summary>
    Private Sub Btn_Click(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        MyBtnTemp = sender

        Dim MyExpandTemp As Nevron.UI.WinForm.Controls.NExpander
        ' Right click: the home group is found from the button's index, not from its current
        ' parent, so this works from any expander.
        If e.Button = Windows.Forms.MouseButtons.Right Then
            MyExpandTemp = Saber_folder(MyBtnTemp)
            ' The home group lies on the measure bar, so measures in Medidas_Ex that list this
            ' button's index in their ContentText are sent back to their own groups first.
            If MyExpandTemp.Parent.Name = "Medidas" Then
                'Listar las medidas que hay en el folder medidas_Ex que deben quedarse antes de sacar el listado de medidas que hay que quitar
                Dim vCountArray As Integer = 0
                ' The array starts with one empty slot, and each match fills the last slot and
                ' grows the array by one, so the final slot always stays empty. For example, two
                ' matches give UBound 2 with slots 0 and 1 filled.
                Dim MyArrayButtons(vCountArray) As NButton
                For Each Ctrl As NButton In Me.Medidas_Ex.Controls
                    If Ctrl.ButtonProperties.TooltipInfo.ContentText <> "" Then
                        Dim MyTValues
                        MyTValues = Ctrl.ButtonProperties.TooltipInfo.ContentText.ToString.Split(",")
                        For i As Integer = 0 To UBound(MyTValues)
                            If MyBtnTemp.ButtonProperties.TooltipInfo.CaptionText = MyTValues(i).ToString Then
                                MyArrayButtons(vCountArray) = Ctrl
                                vCountArray = vCountArray + 1
                                ReDim Preserve MyArrayButtons(vCountArray)
                            End If
                        Next
                    End If
                Next
                ' The loop stops at UBound - 1 so the always-empty last slot is skipped.
                For i As Integer = 0 To UBound(MyArrayButtons) - 1
                    Saber_folder(MyArrayButtons(i)).Controls.Add(MyArrayButtons(i))
                Next
            Else
                'Miramos a ver si la medida seleccionada hay que sacar de medidas_Ex si es que recurre en otras medidas
                If MyBtnTemp.ButtonProperties.TooltipInfo.ContentText <> "" Then
                    Dim MyTValues
                    MyTValues = MyBtnTemp.ButtonProperties.TooltipInfo.ContentText.ToString.Split(",")
                    For i As Integer = 0 To UBound(MyTValues)
                        ' The groups from index 1 on are searched, and every dimension whose index
                        ' is listed here is enabled again, which undoes what Expander_DragDrop or
                        ' MoverDimension disabled.
                        For j As Integer = 1 To Me.Dimensiones.Controls.Count - 1
                            For Each Ctrl As NButton In Me.Dimensiones.Controls.Item(j).Controls
                                If Ctrl.ButtonProperties.TooltipInfo.CaptionText = MyTValues(i).ToString Then
                                    Ctrl.Enabled = True
                                End If
                            Next
                        Next
                    Next
                End If

            End If
            ' Adding the button to its home group takes it out of whichever cube expander held it
            ' before.
            MyExpandTemp.Controls.Add(MyBtnTemp)
            RaiseEvent DimensionSoltada(MyBtnTemp)
            OrdenarExpanders()
            OrdenarExpanders_Dimensiones()
            OrdenarExpanders_Medidas()

        Else
            ' Measure buttons get no MouseMove handler, so a click is the only way they move. The
            ' test is on the grandparent because the parent is the group expander inside the bar.
            If Me.MyBtnTemp.Parent.Parent.Name = "Medidas" Then

                MyExpandTemp = Me.Medidas_Ex
                If MyBtnTemp.ButtonProperties.TooltipInfo.ContentText <> "" Then
                    Dim MyTValues
                    MyTValues = MyBtnTemp.ButtonProperties.TooltipInfo.ContentText.ToString.Split(",")
                    For i As Integer = 0 To UBound(MyTValues)

                        ' For each index in the clicked measure's ContentText, matching buttons in
                        ' the measure groups are moved into Medidas_Ex along with it.
                        For j As Integer = 1 To Me.Medidas.Controls.Count - 1
                            Dim MIEXP As NExpander
                            MIEXP = Me.Medidas.Controls.Item(j)
                            For Each Ctrl As NButton In MIEXP.Controls
                                If Ctrl.ButtonProperties.TooltipInfo.CaptionText = MyTValues(i).ToString Then
                                    MyExpandTemp.Controls.Add(Ctrl)

                                End If
                            Next
                        Next
                    Next
                    ' Medidas_Ex is collapsed, paused and expanded again only when related
                    ' measures were moved.
                    Colapsar_Medidas()
                    Espera(0.0005)
                    Expandir_Medidas()
                End If
                MyExpandTemp.Controls.Add(MyBtnTemp)
                RaiseEvent DimensionSoltada(MyBtnTemp)
                OrdenarExpanders()

                OrdenarExpanders_Medidas()
            End If
        End If

        ' Cleared so that a later drop cannot act on a button from an earlier event.
        MyBtnTemp = Nothing

    End Sub


    ''' <summary>
    ''' Fires while the mouse moves with the left button held and starts the drag at once. The
    ''' source expander is stored for the check in Expander_DragDrop.
    ''' </summary>
    Private Sub Btn_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        If e.Button = Windows.Forms.MouseButtons.Left Then
            MyBtnTemp = sender
            MyExpTemp = CType(MyBtnTemp.Parent, Nevron.UI.WinForm.Controls.NExpander)
            ' DoDragDrop returns only after the drop ends, so Expander_DragDrop still sees
            ' MyBtnTemp before the next line clears it.
            MyBtnTemp.DoDragDrop(MyBtnTemp, DragDropEffects.All)
            MyBtnTemp = Nothing
        End If
    End Sub
    ''' <summary>
    ''' The values match the dom and itemdom columns that CargarNevronInicioCubo casts to this enum:
    ''' 0 and 5 are the selector bars, 1 to 4 the cube expanders.
    ''' </summary>
    Public Enum Panel As Integer
        ''' <summary>
        ''' Corresponde al selector de la izquierda con Todas las Dimensiones
        ''' </summary>
        ''' <remarks></remarks>
        SelectorDimensiones = 0
        ''' <summary>
        ''' Corresponde al Cubo Verticar
        ''' </summary>
        ''' <remarks></remarks>
        CuboVertical = 1
        ''' <summary>
        ''' Corresponde al Cubo Filtros
        ''' </summary>
        ''' <remarks></remarks>
        CuboFiltros = 2
        ''' <summary>
        ''' Corresponde al Cubo Horizontal
        ''' </summary>
        ''' <remarks></remarks>
        CuboHorizontal = 3
        ''' <summary>
        ''' Corresponde al Cubo Medidas
        ''' </summary>
        ''' <remarks></remarks>
        CuboMedidas = 4
        ''' <summary>
        ''' Corresponde al selector de la Derecha con todas las Medidass
        ''' </summary>
        ''' <remarks></remarks>
        SelectorMedidas = 5
    End Enum
    Public Enum DoM As Integer
        Dimension = 0
        Medida = 1
    End Enum
    ''' <summary>
    ''' The loop bound is taken once, so removing index 1 repeatedly Count - 1 times leaves only the
    ''' control at index 0. For example, with four controls, three removals leave one.
    ''' </summary>
    Public Sub LimpiarTodosPaneles()
        For i As Integer = 1 To Me.Dimensiones.Controls.Count - 1
            Me.Dimensiones.Controls.RemoveAt(1)
        Next
        For i As Integer = 1 To Me.Medidas.Controls.Count - 1
            Me.Medidas.Controls.RemoveAt(1)
        Next
        Me.Horizontal.Controls.Clear()
        Me.Filtros.Controls.Clear()
        Me.Vertical.Controls.Clear()
        Me.Medidas_Ex.Controls.Clear()
    End Sub
    ''' <summary>
    ''' Builds the four cube expanders with fixed bounds; for example, Horizontal sits at left 299
    ''' and top 93 with size 349 by 73.
    ''' </summary>
    Private Sub InicioCubo_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        MyVFHMConstructor(Horizontal, "Horizontal", 299, 93, 349, 73)
        MyVFHMConstructor(Vertical, "Vertical", 167, 12, 126, 300)
        MyVFHMConstructor(Medidas_Ex, "Medidas", 299, 172, 349, 140)
        MyVFHMConstructor(Filtros, "Filtros", 299, 12, 349, 73)

    End Sub
    ''' <summary>
    ''' Dimension groups from index 1 and measure groups from index 3 are collapsed. On Error Resume
    ''' Next skips any control that is not an NExpander.
    ''' </summary>
    Public Sub ColapsarCubo()
        On Error Resume Next

        Dim MyExp As NExpander
        For i As Integer = 1 To Me.Dimensiones.Controls.Count - 1
            MyExp = Me.Dimensiones.Controls.Item(i)
            MyExp.State = ExpanderState.Collapsed
        Next
        For i As Integer = 3 To Me.Medidas.Controls.Count - 1
            MyExp = Me.Medidas.Controls.Item(i)
            MyExp.State = ExpanderState.Collapsed
        Next

    End Sub
#Region "Constructores de Controles Nevron"


    ''' <summary>
    ''' Creates one button in the group or cube expander chosen by TExpander. Grupo is an index into
    ''' the bar's Controls and is used only for the two selector panels.
    ''' </summary>
    Public Sub CrearItemDentroGrupo(ByVal TExpander As Panel, ByVal Grupo As Integer, ByVal Index As Long, ByVal IconIndex As Long, ByVal MyCaption As String, Optional ByVal Ttag As String = "")
        Dim MyBtn As New Nevron.UI.WinForm.Controls.NButton
        Dim MyExp As Nevron.UI.WinForm.Controls.NExpander
        Select Case TExpander
            Case Panel.SelectorDimensiones
                MyExp = Me.Dimensiones.Controls(Grupo)
            Case Panel.CuboVertical
                MyExp = Me.Vertical
            Case Panel.CuboFiltros
                MyExp = Me.Filtros
            Case Panel.CuboHorizontal
                MyExp = Me.Horizontal
            Case Panel.CuboMedidas
                MyExp = Me.Medidas_Ex
            Case Panel.SelectorMedidas
                MyExp = Me.Medidas.Controls(Grupo)
            Case Else
                Exit Sub
        End Select

        Dim TotalControles As Integer = MyExp.Controls.Count
        Dim Top As Integer = 0
        ' Both branches give the same result, 28 + 20 per button already present; for example, the
        ' third button gets top 68.
        If TotalControles = 0 Then
            Top = 28
        Else
            Top = TotalControles * 20 + 28
        End If
        With MyBtn
            .ButtonProperties.BorderOffset = 2
            .ButtonProperties.ShowFocusRect = False
            .ButtonProperties.TooltipInfo.VisibleDuration = 500
            .Cursor = Cursors.Hand
            .Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
            .Location = New System.Drawing.Point(9, Top)
            .Size = New System.Drawing.Size(106, 20)
            .TabStop = True
            .Name = MyCaption
            .Text = MyCaption
            ' The tooltip is never shown and only stores data: ContentText holds the comma list of
            ' related indexes and CaptionText the button's own index.
            .ButtonProperties.TooltipInfo.ContentText = Ttag
            .ButtonProperties.TooltipInfo.CaptionText = Index
            .ButtonProperties.TooltipInfo.CanDisplay = False
            .TextAlign = ContentAlignment.MiddleCenter
        End With
        AddHandler MyBtn.MouseDown, AddressOf Btn_Click
        ' Only measure selector buttons lack a drag handler, so measures are moved by clicking.
        If Not TExpander = Panel.SelectorMedidas Then
            AddHandler MyBtn.MouseMove, AddressOf Btn_MouseMove
        End If
        ' The height is set before the button is added, so with n buttons already present it
        ' becomes 50 + 20n, which covers the new button's bottom at 48 + 20n.
        MyExp.Height = (MyExp.Controls.Count * 20) + 28 + 22
        MyExp.Controls.Add(MyBtn)


    End Sub
    ''' <summary>
    ''' Maps a button's index to its home group in blocks of 100: 1-900 map to dimension groups 1 to
    ''' 9 and 1001-1700 to measure groups 1 to 7. For example, 250 gives dimension group 3, and 1150
    ''' gives measure group 2.
    ''' </summary>
    Private Function Saber_folder(ByVal MyBtn As NButton) As Nevron.UI.WinForm.Controls.NExpander
        Select Case CInt(MyBtn.ButtonProperties.TooltipInfo.CaptionText)
            Case 1 To 100
                Return Me.Dimensiones.Controls.Item(1)
            Case 101 To 200
                Return Me.Dimensiones.Controls.Item(2)
            Case 201 To 300
                Return Me.Dimensiones.Controls.Item(3)
            Case 301 To 400
                Return Me.Dimensiones.Controls.Item(4)
            Case 401 To 500
                Return Me.Dimensiones.Controls.Item(5)
            Case 501 To 600
                Return Me.Dimensiones.Controls.Item(6)
            Case 601 To 700
                Return Me.Dimensiones.Controls.Item(7)
            Case 701 To 800
                Return Me.Dimensiones.Controls.Item(8)
            Case 801 To 900
                Return Me.Dimensiones.Controls.Item(9)
            Case 1001 To 1100
                Return Me.Medidas.Controls.Item(1)
            Case 1101 To 1200
                Return Me.Medidas.Controls.Item(2)
            Case 1201 To 1300
                Return Me.Medidas.Controls.Item(3)
            Case 1301 To 1400
                Return Me.Medidas.Controls.Item(4)
            Case 1401 To 1500
                Return Me.Medidas.Controls.Item(5)
            Case 1501 To 1600
                Return Me.Medidas.Controls.Item(6)
            Case 1601 To 1700
                Return Me.Medidas.Controls.Item(7)
            ' Indexes outside the ranges, such as 950 or 1800, reach the end without a Return and
            ' the function yields Nothing. A CaptionText that is not numeric makes CInt throw.
            Case Else

        End Select

    End Function
    ''' <summary>
    ''' Adds a group expander to one of the two selector bars; any other panel value returns without
    ''' adding anything. Groups are appended, so their index in the bar follows call order.
    ''' </summary>
    Public Sub CrearGrupoDentroPanel(ByVal TExpander As Panel, ByVal MyCaption As String, Optional ByVal Expand As Boolean = False)
        Dim MyExpander As New Nevron.UI.WinForm.Controls.NExpander
        Dim MyPanel As Nevron.UI.WinForm.Controls.NExplorerBar
        Select Case TExpander
            Case Panel.SelectorDimensiones
                MyPanel = Me.Dimensiones
            Case Panel.SelectorMedidas
                MyPanel = Me.Medidas
            Case Else
                Exit Sub
        End Select

        With MyExpander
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
            .Size = New System.Drawing.Size(122, 65)
            .Name = MyCaption
            .Text = MyCaption
            .AllowDrop = True
        End With
        MyPanel.Controls.Add(MyExpander)

    End Sub
    ''' <summary>
    ''' Styles and places a cube expander on NevPanel using left, top, width and height.
    ''' </summary>
    Private Sub MyVFHMConstructor(ByRef MyExpand As NExpander, ByVal MyCaption As String, ByVal l As Integer, ByVal t As Integer, ByVal w As Integer, ByVal h As Integer)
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
            ' The fixed location is replaced by the Left and Top set just below.
            .Location = New System.Drawing.Point(5, 138)
            .Size = New System.Drawing.Size(w, h)
            .Left = l
            .Top = t
            .Name = MyCaption
            .Text = MyCaption
            .AllowDrop = True
        End With
        Me.NevPanel.Controls.Add(MyExpand)
        ' Only expanders not named "Medidas" accept drops, which leaves Medidas_Ex out.
        If Not MyExpand.Name = "Medidas" Then
            AddHandler MyExpand.DragDrop, AddressOf Expander_DragDrop
            AddHandler MyExpand.DragEnter, AddressOf Expander_DragEnter
        End If
    End Sub
#End Region
    ''' <summary>
    ''' Moves every measure button with this name from the measure groups into Medidas_Ex. Unlike
    ''' the click path, it does not pull related measures along.
    ''' </summary>
    Public Sub MoverMedida(ByVal MedidaOrigen As String)

        Dim MyExp As Nevron.UI.WinForm.Controls.NExpander
        For i As Integer = 1 To Me.Medidas.Controls.Count - 1
            MyExp = Me.Medidas.Controls.Item(i)

            For Each Ctrl As NButton In MyExp.Controls
                If Ctrl.Name = MedidaOrigen Then
                    Me.Medidas_Ex.Controls.Add(Ctrl)
                End If
            Next
        Next
        OrdenarExpanders()
        OrdenarExpanders_Medidas()
    End Sub
    ''' <summary>
    ''' Moves a dimension button by name into one of the three cube expanders; any other target
    ''' returns at once. It raises no DimensionSoltada, unlike a drag.
    ''' </summary>
    Public Sub MoverDimension(ByVal DimensionOrigen As String, ByVal PanelDestino As Panel)

        Dim MyExpDestino As Nevron.UI.WinForm.Controls.NExpander
        Select Case PanelDestino
            Case Panel.CuboVertical
                MyExpDestino = Me.Vertical
            Case Panel.CuboFiltros
                MyExpDestino = Me.Filtros
            Case Panel.CuboHorizontal
                MyExpDestino = Me.Horizontal
            Case Else
                Exit Sub
        End Select
        For i As Integer = 1 To Me.Dimensiones.Controls.Count - 1
            For Each Ctrl As NButton In Me.Dimensiones.Controls.Item(i).Controls
                If Ctrl.Name = DimensionOrigen Then
                    MyExpDestino.Controls.Add(Ctrl)
                    ' Disables every dimension whose index appears in the moved button's
                    ' ContentText, the same rule Expander_DragDrop uses.
                    If Ctrl.ButtonProperties.TooltipInfo.ContentText <> "" Then
                        Dim MyTValues
                        MyTValues = Ctrl.ButtonProperties.TooltipInfo.ContentText.ToString.Split(",")
                        For k As Integer = 0 To UBound(MyTValues)
                            For j As Integer = 1 To Me.Dimensiones.Controls.Count - 1
                                For Each Medida As NButton In Me.Dimensiones.Controls.Item(j).Controls
                                    If Medida.ButtonProperties.TooltipInfo.CaptionText = MyTValues(k).ToString Then
                                        Medida.Enabled = False
                                    End If
                                Next
                            Next
                        Next
                    End If
                End If
            Next
        Next
        OrdenarExpanders()
        OrdenarExpanders_Dimensiones()



    End Sub

    ''' <summary>
    ''' Sets Enabled on every button with this name in the chosen bar. On Error Resume Next skips
    ''' controls that fail the casts.
    ''' </summary>
    Public Sub Enable_Dimension_Medida(ByVal Dimension_Medida As DoM, ByVal Nombre As String, ByVal Enabled_Disabled As Boolean)
        On Error Resume Next
        Dim MyPanel As New Nevron.UI.WinForm.Controls.NExplorerBar
        Dim MyExp As New Nevron.UI.WinForm.Controls.NExpander
        Dim MyBtn As New Nevron.UI.WinForm.Controls.NButton
        ' For any other enum value, MyPanel stays the new empty bar and nothing changes.
        Select Case Dimension_Medida
            Case DoM.Dimension
                MyPanel = Me.Dimensiones
            Case DoM.Medida
                MyPanel = Me.Medidas
        End Select
        For i As Integer = 1 To MyPanel.Controls.Count - 1
            MyExp = MyPanel.Controls.Item(i)
            For Each MyBtn In MyExp.Controls
                If MyBtn.Name = Nombre Then
                    MyBtn.Enabled = Enabled_Disabled
                End If
            Next
        Next
    End Sub

    ''' <summary>
    ''' Restacks the buttons of each dimension group from top 28 in steps of 20 at left 9, so gaps
    ''' left by moved buttons close up.
    ''' </summary>
    Private Sub OrdenarExpanders_Dimensiones()


        Dim MyExp As Nevron.UI.WinForm.Controls.NExpander
        Dim iTop As Integer = 28
        Dim iLeft As Integer = 9
        For l As Integer = 1 To Me.Dimensiones.Controls.Count - 1
            MyExp = Me.Dimensiones.Controls.Item(l)
            iTop = 28
            For i As Integer = 0 To MyExp.Controls.Count - 1
                CType(MyExp.Controls.Item(i), NButton).Location = New System.Drawing.Point(iLeft, iTop)
                iTop = iTop + 20
            Next
        Next

    End Sub
    Private Sub OrdenarExpanders_Medidas()

        Dim MyExp As Nevron.UI.WinForm.Controls.NExpander
        Dim iTop As Integer = 28
        Dim iLeft As Integer = 9
        For l As Integer = 1 To Me.Medidas.Controls.Count - 1
            MyExp = Me.Medidas.Controls.Item(l)
            iTop = 28
            For i As Integer = 0 To MyExp.Controls.Count - 1
                CType(MyExp.Controls.Item(i), NButton).Location = New System.Drawing.Point(iLeft, iTop)
                iTop = iTop + 20
            Next
        Next

    End Sub
    Public Event DimensionSoltada(ByVal MyDim As NButton)
    ''' <summary>
    ''' Lays out the cube expanders. Vertical is a single column from top 28 in steps of 20; the
    ''' others are laid out in columns 106 pixels wide.
    ''' </summary>
    Private Sub OrdenarExpanders()
        Dim MyExp As Nevron.UI.WinForm.Controls.NExpander
        Dim MyBtn As NButton = Nothing
        Dim iTop As Integer = 28
        Dim iLeft As Integer = 9
        MyExp = Me.Vertical

        For i As Integer = 0 To MyExp.Controls.Count - 1
            MyBtn = MyExp.Controls.Item(i)
            MyBtn.Location = New System.Drawing.Point(iLeft, iTop)
            iTop = iTop + 20
        Next
        MyExp = Me.Filtros

        ' Two rows: button 0 sits at (9,28), button 1 at (9,48), and each later button takes the X
        ' of the button two places before it plus 106 and the same Y. For example, button 4 lands
        ' at (221,28).
        For n As Integer = 0 To MyExp.Controls.Count - 1
            MyBtn = MyExp.Controls.Item(n)

            Select Case n
                Case 0
                    iTop = 28
                    iLeft = 9
                    MyBtn.Location = New System.Drawing.Point(iLeft, iTop)
                Case 1
                    iLeft = 9
                    iTop = 48
                    MyBtn.Location = New System.Drawing.Point(iLeft, iTop)
                Case Is > 1
                    iLeft = MyExp.Controls.Item(n - 2).Location.X + 106
                    iTop = MyExp.Controls.Item(n - 2).Location.Y
                    MyBtn.Location = New System.Drawing.Point(iLeft, iTop)
            End Select

        Next
        MyExp = Me.Horizontal
        For n As Integer = 0 To MyExp.Controls.Count - 1
            MyBtn = MyExp.Controls.Item(n)

            Select Case n
                Case 0
                    iTop = 28
                    iLeft = 9
                    MyBtn.Location = New System.Drawing.Point(iLeft, iTop)
                Case 1
                    iLeft = 9
                    iTop = 48
                    MyBtn.Location = New System.Drawing.Point(iLeft, iTop)
                Case Is > 1
                    iLeft = MyExp.Controls.Item(n - 2).Location.X + 106
                    iTop = MyExp.Controls.Item(n - 2).Location.Y
                    MyBtn.Location = New System.Drawing.Point(iLeft, iTop)
            End Select

        Next
        MyExp = Me.Medidas_Ex
        ' Columns of five: buttons 0 to 4 stack at 28 + 20n, and later ones sit 106 to the right
        ' of the button five places before. For example, button 7 lands at (115,68).
        For n As Integer = 0 To MyExp.Controls.Count - 1
            MyBtn = MyExp.Controls.Item(n)

            Select Case n
                Case 0 To 4
                    iLeft = 9
                    iTop = 28 + n * 20
                    MyBtn.Location = New System.Drawing.Point(iLeft, iTop)
                Case Is > 4
                    iLeft = MyExp.Controls.Item(n - 5).Location.X + 106
                    iTop = MyExp.Controls.Item(n - 5).Location.Y
                    MyBtn.Location = New System.Drawing.Point(iLeft, iTop)
            End Select
            ' Each button in Medidas_Ex ends this loop enabled, whatever its state before.
            MyBtn.Enabled = False
            MyBtn.Enabled = True
        Next

    End Sub
    ''' <summary>
    ''' Accepts any drag over a cube expander with the Copy effect.
    ''' </summary>
    Private Sub Expander_DragEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs)
        e.Effect = DragDropEffects.Copy
    End Sub
    ''' <summary>
    ''' Places the dragged button at the end of the target expander, disables dimensions it lists,
    ''' raises DimensionSoltada and lays everything out again.
    ''' </summary>
    Public Sub Expander_DragDrop(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs)
        Dim ExpTemp As Nevron.UI.WinForm.Controls.NExpander
        Dim iLeft, iTop As Integer
        Dim vCountControls As Integer

        ExpTemp = CType(sender, Nevron.UI.WinForm.Controls.NExpander)
        ' A drop onto the expander the drag started from is ignored.
        If ExpTemp.Name = MyExpTemp.Name Then Exit Sub
        iLeft = 9

        ' If the first button is not at top 28, the new one goes to 28; otherwise it goes 20 below
        ' the last button.
        If ExpTemp.Name = "Vertical" Then
            If ExpTemp.Controls.Count = 0 Then
                iTop = 28
            Else
                If CType(ExpTemp.Controls.Item(0), NButton).Location.Y <> 28 Then
                    iTop = 28
                Else
                    iTop = CType(ExpTemp.Controls.Item(ExpTemp.Controls.Count - 1), NButton).Location.Y + 20
                End If
            End If
        ElseIf ExpTemp.Name = "Horizontal" Or ExpTemp.Name = "Filtros" Then
            vCountControls = ExpTemp.Controls.Count
            If vCountControls = 0 Then
                iTop = 28
                iLeft = 9
            ElseIf vCountControls = 1 Then
                iLeft = 9
                iTop = 48
            ElseIf vCountControls > 1 Then
                ' Follows the two-row rule of OrdenarExpanders: with n buttons present, the new
                ' one sits 106 to the right of button n - 2.
                iLeft = CType(ExpTemp.Controls.Item(ExpTemp.Controls.Count - 2), NButton).Location.X + 106
                iTop = CType(ExpTemp.Controls.Item(ExpTemp.Controls.Count - 2), NButton).Location.Y
            End If
        ElseIf ExpTemp.Name = "Medidas" Then
            vCountControls = ExpTemp.Controls.Count
            ' Follows the five-per-column rule: up to four buttons present stacks the new one
            ' below them, and more places it 106 right of button n - 5.
            If vCountControls <= 4 Then
                iTop = ExpTemp.Controls.Count * 20 + 28
                iLeft = 9
            ElseIf vCountControls > 4 Then
                iLeft = CType(ExpTemp.Controls.Item(ExpTemp.Controls.Count - 5), NButton).Location.X + 106
                iTop = CType(ExpTemp.Controls.Item(ExpTemp.Controls.Count - 5), NButton).Location.Y
            End If
        End If
        MyBtnTemp.Location = New System.Drawing.Point(iLeft, iTop)


        ' The related dimensions are disabled only when the button comes from the dimension
        ' selector, not when it moves between cube expanders.
        If MyBtnTemp.Parent.Parent.Name = "Dimensiones" Then
            If MyBtnTemp.ButtonProperties.TooltipInfo.ContentText <> "" Then
                Dim MyTValues
                MyTValues = MyBtnTemp.ButtonProperties.TooltipInfo.ContentText.ToString.Split(",")
                For i As Integer = 0 To UBound(MyTValues)
                    For j As Integer = 1 To Me.Dimensiones.Controls.Count - 1
                        For Each Ctrl As NButton In Me.Dimensiones.Controls.Item(j).Controls
                            If Ctrl.ButtonProperties.TooltipInfo.CaptionText = MyTValues(i).ToString Then
                                Ctrl.Enabled = False
                            End If
                        Next
                    Next
                Next
            End If
        End If
        ' Adding to the target removes the button from its old parent, so the test above had to
        ' read Parent.Parent first.
        ExpTemp.Controls.Add(MyBtnTemp)
        RaiseEvent DimensionSoltada(MyBtnTemp)
        MyBtnTemp.Enabled = False
        MyBtnTemp.Enabled = True
        MyBtnTemp = Nothing
        OrdenarExpanders()
        OrdenarExpanders_Dimensiones()

    End Sub
    Private Sub BtnCargar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

        CargarNevronInicioCubo()


    End Sub
    ''' <summary>
    ''' Doubles each single quote so the value stays one quoted SQL literal; for example, a'b
    ''' becomes a''b.
    ''' </summary>
    Private Function SqlTexto(ByVal Valor As String) As String
        Return Replace(Valor, "'", "''")
    End Function
    ''' <summary>
    ''' Rebuilds both selector bars: the first query creates the groups, the second the buttons.
    ''' Layout is suspended for the whole rebuild.
    ''' </summary>
    Private Sub CargarNevronInicioCubo()
        Me.Dimensiones.SuspendLayout()
        Me.Medidas.SuspendLayout()
        Me.LimpiarTodosPaneles()

        'Reserva un hueco para los expander que habrá dentro
        Dim vSQL_Cola As String = "SELECT u.posgrp, u.dom, u.idgrp, u.grpexpand, g.grupo " & _
                                  "FROM administracionOnline.dbo.usrGrpdimsmedsOnline u, administracionOnline.dbo.gruposdims g " & _
                                  "WHERE(u.dom = g.dom And u.idgrp = g.idgrp AND u.iduser='" & SqlTexto(UserInfo.IdUser) & "' " & _
                                  "AND u.passuser='" & SqlTexto(UserInfo.PassUser) & "' AND u.product='" & SqlTexto(UserInfo.Product) & "' AND u.bbdd='" & SqlTexto(UserInfo.DataBase) & "') " & _
                                  "GROUP BY u.posgrp, u.dom, u.idgrp, u.grpexpand,g.grupo " & _
                                  "ORDER BY dom, posgrp"

        Dim MyDs As New DataSet
        ' Rows are ordered by dom and then posgrp, so the groups of each bar are added in position
        ' order.
        MyDs = WebDs.MyReader(vSQL_Cola, True, "YOUR_READER_KEY", "Table", UserInfo.DataBase)
        If MyDs.Tables("Table").Rows.Count > 0 Then
            For i As Integer = 0 To MyDs.Tables("Table").Rows.Count - 1
                ' dom is cast to Panel, so only 0 and 5 create groups, and CrearGrupoDentroPanel
                ' ignores every other value.
                Me.CrearGrupoDentroPanel(CType(MyDs.Tables("Table").Rows(i).Item("dom"), Panel), CType(MyDs.Tables("Table").Rows(i).Item("grupo"), String), MyDs.Tables("Table").Rows(i).Item("grpexpand"))
            Next
        End If


        ' The CASE swaps the fixed network level names for the user's own labels from
        ' UserInfo.nivelesRed, and a null itemttag becomes an empty list.
        Dim vSQL_Fila As String = "SELECT itemdom,posgrp,itemindex,itemiconindex,d.iddimmed, isnull(itemttag,'') as t,dimmed=case " & _
                                        "when dimmed='Area Manager' then '" & SqlTexto(UserInfo.nivelesRed.Nivel1) & _
                                        "'  When dimmed='Zona' then '" & SqlTexto(UserInfo.nivelesRed.Nivel2) & _
                                        "'   When dimmed='Concesión' then '" & SqlTexto(UserInfo.nivelesRed.Nivel3) & _
                                        "'  when dimmed='ID Concesión' then '" & SqlTexto(UserInfo.nivelesRed.Nivel3_Id) & _
                                        "'   when dimmed='Cod Concesión' then '" & SqlTexto(UserInfo.nivelesRed.Nivel3_Cod) & _
                                        "'   when dimmed='Cod-Concesión' then '" & SqlTexto(UserInfo.nivelesRed.Nivel3_DimConc) & _
                                        "'   when dimmed='Puntos de Venta' then '" & SqlTexto(UserInfo.nivelesRed.Nivel4) & _
                                        "'   when dimmed='ID Punto de Venta' then '" & SqlTexto(UserInfo.nivelesRed.Nivel4_Id) & _
                                        "'   when dimmed='Cod Punto de Venta' then '" & SqlTexto(UserInfo.nivelesRed.Nivel4_Cod) & _
                                        "'   when dimmed='Cod-Pto.Venta' then '" & SqlTexto(UserInfo.nivelesRed.Nivel4_DimConc) & _
                                        "'   else dimmed " & _
                                        "end,itemposgrp " & _
                                        "FROM administracionOnline.dbo.usrGrpdimsmedsOnline u, administracionOnline.dbo.dimsmeds d " & _
                                        "WHERE u.dom = d.dom And u.iddimmed = d.iddimmed And u.iduser='" & SqlTexto(UserInfo.IdUser) & "' AND u.passuser='" & SqlTexto(UserInfo.PassUser) & "' AND u.product='" & SqlTexto(UserInfo.Product) & "' " & _
                                        "AND u.bbdd='" & SqlTexto(UserInfo.DataBase) & "' AND d.producto='" & SqlTexto(UserInfo.Product) & "' GROUP BY itemdom, posgrp, itemindex, itemiconindex, d.iddimmed, itemttag,dimmed,itemposgrp " & _
                                        "ORDER BY itemdom, posgrp, itemposgrp"

        ' The group table is dropped before the item query fills a new DataSet.
        MyDs.Tables.Clear()
        MyDs = WebDs.MyReader(vSQL_Fila, True, "YOUR_READER_KEY", "Table", UserInfo.DataBase)
        If MyDs.Tables("Table").Rows.Count > 0 Then
            For i As Integer = 0 To MyDs.Tables("Table").Rows.Count - 1

                ' posgrp is used as the index into the bar's Controls, so items land correctly
                ' only when groups were added in posgrp order after the control at index 0.
                Me.CrearItemDentroGrupo(CType(MyDs.Tables("Table").Rows(i).Item("itemdom"), Panel), CType(MyDs.Tables("Table").Rows(i).Item("posgrp"), Integer), CType(MyDs.Tables("Table").Rows(i).Item("itemindex"), Long), CType(MyDs.Tables("Table").Rows(i).Item("itemiconindex"), Long), MyDs.Tables("Table").Rows(i).Item("dimmed"), MyDs.Tables("Table").Rows(i).Item("t"))
            Next
        End If

        Me.Dimensiones.ResumeLayout()
        Me.Medidas.ResumeLayout()


    End Sub


End Class
