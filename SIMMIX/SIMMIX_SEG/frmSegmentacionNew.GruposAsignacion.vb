' Handles clicks on the header strips of an assignment panel whose collapsed headers sit in a
' column at x=624. A click first calls SetListBoxVisibleFalse to return the open list's header to
' that column. It then moves the clicked header to x=725, y=3 and shows its list box below it. The
' list is filled through ComprobarFiltros and then CargarListBox only when it has no selected
' items. UserInfo.Product decides which headers react and which column layout the collapse step
' uses. The region helpers at the end animate a container's height, repainting at each step, and
' show or hide the progress bar and grid around that animation.
Imports SIMMIX.Declaraciones
Imports DevExpress.XtraCharts
Imports DevExpress.XtraEditors

Namespace SIMMIX_SEG

    Partial Public Class frmSegmentacionNew
        Inherits DevExpress.XtraEditors.XtraForm

#Region "FCTS CONTROL LISTBOX"

        ''' <summary>
        ''' Expands the NPtas list. The header is a 17-pixel strip, and the list fills the area
        ''' under it.
        ''' </summary>
        Private Sub GCAsigNPtas_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GCAsigNPtas.Click
            SetListBoxVisibleFalse()
            ' Starts empty on every click; the same variable is passed first to ComprobarFiltros
            ' and then to CargarListBox.
            Dim MySharedWhere As String = ""

ShowListBoxGroupByColumnNum:
            ' The expanded header is 162 wide at x=725, to the right of the collapsed column. That
            ' column is 95 wide from x=624, so it ends at 719 and leaves a 6-pixel gap.
            Dim Mygroupcontrol As DevExpress.XtraEditors.GroupControl = GCAsigNPtas
            With Mygroupcontrol
                .Location = New Point(725, 3)
                .Size = New Size(162, 17)
            End With

            'El Listbox correspondiente
            Dim MyListbox As DevExpress.XtraEditors.ListBoxControl = Dev_lstAsigNPtas
            ' y=20 places the list directly under the header (3 + 17 = 20). A height of 202 puts
            ' its bottom at 222, the same bottom edge the two-list Fuel layout reaches.
            With MyListbox
                .Location = New Point(725, 20)
                .Size = New Size(162, 202)
                .Visible = True
            End With

            ' A list that already has selected items is shown as it stands, with no filter check
            ' and no reload, so reopening it skips the load calls.
            If MyListbox.SelectedItems.Count = 0 Then
                ' CargarListBox takes a list of list boxes; only this header's box is put in it.
                Dim MyListBoxList As New List(Of DevExpress.XtraEditors.ListBoxControl)
                MyListBoxList.Add(Dev_lstAsigNPtas)
                ' ComprobarFiltros is called before CargarListBox, so the load runs after the
                ' filter step on the same string.
                Call ComprobarFiltros(MySharedWhere)
                CargarListBox(MySharedWhere, MyListBoxList)
            End If

        End Sub

        ''' <summary>
        ''' Expands the Traccion list with the same layout and load rule as NPtas.
        ''' </summary>
        Private Sub GCAsigTraccion_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GCAsigTraccion.Click

            ' For products whose first three characters are "2wm", the click is ignored: nothing
            ' is collapsed or expanded. Substring(0, 3) requires Product to have at least three
            ' characters.
            If UserInfo.Product.Substring(0, 3) = "2wm" Then Exit Sub

            SetListBoxVisibleFalse()
            Dim MySharedWhere As String = ""

ShowListBoxGroupByColumnNum:
            Dim Mygroupcontrol As DevExpress.XtraEditors.GroupControl = GCAsigTraccion
            With Mygroupcontrol
                .Location = New Point(725, 3)
                .Size = New Size(162, 17)
            End With

            'El Listbox correspondiente
            Dim MyListbox As DevExpress.XtraEditors.ListBoxControl = Dev_lstAsigTraccion
            With MyListbox
                .Location = New Point(725, 20)
                .Size = New Size(162, 202)
                .Visible = True
            End With

            If MyListbox.SelectedItems.Count = 0 Then
                Dim MyListBoxList As New List(Of DevExpress.XtraEditors.ListBoxControl)
                MyListBoxList.Add(Dev_lstAsigTraccion)
                Call ComprobarFiltros(MySharedWhere)
                CargarListBox(MySharedWhere, MyListBoxList)
            End If

        End Sub

        ''' <summary>
        ''' Fuel has two layouts. For "2wm" products, the Fuel header opens the emissions list alone
        ''' at full height. Otherwise, it opens the fuel list and the emissions list stacked, each
        ''' with its own header.
        ''' </summary>
        Private Sub GCAsigFuel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GCAsigFuel.Click
            If UserInfo.Product.Substring(0, 3) = "2wm" Then

                SetListBoxVisibleFalse()
                Dim MySharedWhere As String = ""

ShowListBoxGroupByColumnNum:
                Dim Mygroupcontrol As DevExpress.XtraEditors.GroupControl = GCAsigFuel
                With Mygroupcontrol
                    .Location = New Point(725, 3)
                    .Size = New Size(162, 17)
                End With

                'El Listbox correspondiente
                Dim MyListbox As DevExpress.XtraEditors.ListBoxControl = Dev_lstAsigEmisiones
                With MyListbox
                    .Location = New Point(725, 20)
                    .Size = New Size(162, 202)
                    .Visible = True
                End With

                If MyListbox.SelectedItems.Count = 0 Then
                    Dim MyListBoxList As New List(Of DevExpress.XtraEditors.ListBoxControl)
                    MyListBoxList.Add(Dev_lstAsigEmisiones)
                    Call ComprobarFiltros(MySharedWhere)
                    CargarListBox(MySharedWhere, MyListBoxList)
                End If
                ' Leaving here keeps the two-list layout below from also running for these
                ' products.
                Exit Sub

            End If

            SetListBoxVisibleFalse()
            ' One string serves both loads below, and ComprobarFiltros receives it before each
            ' load.
            Dim MySharedWhere_Fuel As String = ""

            Dim Mygroupcontrol2 As DevExpress.XtraEditors.GroupControl = GCAsigFuel
            With Mygroupcontrol2
                ' While expanded, the header reads "Fuel". The collapse code in the first product
                ' group sets it back to "Fuel / Co2".
                .Text = "Fuel"
                .Location = New Point(725, 3)
                .Size = New Size(162, 17)
            End With

            ' Places the second header at y=119, so it sits between the two lists. The fuel list
            ' ends at 20 + 85 = 105, this header spans 119 to 136, and the emissions list starts
            ' at 137.
            Dim Mygroupcontrol3 As DevExpress.XtraEditors.GroupControl = GCAsigEmisiones
            With Mygroupcontrol3
                .Visible = True
                .Location = New Point(725, 119)
                .Size = New Size(162, 17)
            End With

            'El Listbox correspondiente
            Dim MyListbox1 As DevExpress.XtraEditors.ListBoxControl = Dev_lstAsigFuel
            ' Each list here is 85 high instead of 202, so both fit in the same vertical space as
            ' one full list.
            With MyListbox1
                .Location = New Point(725, 20)
                .Size = New Size(162, 85)
                .Visible = True
            End With

            If MyListbox1.SelectedItems.Count = 0 Then
                Dim MyListBoxList As New List(Of DevExpress.XtraEditors.ListBoxControl)
                MyListBoxList.Add(Dev_lstAsigFuel)
                Call ComprobarFiltros(MySharedWhere_Fuel)
                CargarListBox(MySharedWhere_Fuel, MyListBoxList)
            End If
            Dim MyListbox2 As DevExpress.XtraEditors.ListBoxControl = Dev_lstAsigEmisiones
            With MyListbox2
                ' 137 + 85 = 222, the same bottom edge as the single-list layouts.
                .Location = New Point(725, 137)
                .Size = New Size(162, 85)
                .Visible = True
            End With

            ' The emissions list is loaded on its own test, so it can be reloaded while the fuel
            ' list keeps its selection, and the other way round.
            If MyListbox2.SelectedItems.Count = 0 Then
                Dim MyListBoxList As New List(Of DevExpress.XtraEditors.ListBoxControl)
                MyListBoxList.Add(Dev_lstAsigEmisiones)
                Call ComprobarFiltros(MySharedWhere_Fuel)
                CargarListBox(MySharedWhere_Fuel, MyListBoxList)
            End If
        End Sub

        ''' <summary>
        ''' Expands the CC list with the common layout and load rule.
        ''' </summary>
        Private Sub GCAsigCC_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GCAsigCC.Click
            SetListBoxVisibleFalse()
            Dim MySharedWhere As String = ""

ShowListBoxGroupByColumnNum:
            Dim Mygroupcontrol As DevExpress.XtraEditors.GroupControl = GCAsigCC
            With Mygroupcontrol
                .Location = New Point(725, 3)
                .Size = New Size(162, 17)
            End With

            'El Listbox correspondiente
            Dim MyListbox As DevExpress.XtraEditors.ListBoxControl = Dev_lstAsigCC
            With MyListbox
                .Location = New Point(725, 20)
                .Size = New Size(162, 202)
                .Visible = True
            End With

            If MyListbox.SelectedItems.Count = 0 Then
                Dim MyListBoxList As New List(Of DevExpress.XtraEditors.ListBoxControl)
                MyListBoxList.Add(Dev_lstAsigCC)
                Call ComprobarFiltros(MySharedWhere)
                CargarListBox(MySharedWhere, MyListBoxList)
            End If
        End Sub

        ''' <summary>
        ''' Expands the NumCil list with the common layout and load rule.
        ''' </summary>
        Private Sub GCAsigNumCil_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GCAsigNumCil.Click
            SetListBoxVisibleFalse()
            Dim MySharedWhere As String = ""

ShowListBoxGroupByColumnNum:
            Dim Mygroupcontrol As DevExpress.XtraEditors.GroupControl = GCAsigNumCil
            With Mygroupcontrol
                .Location = New Point(725, 3)
                .Size = New Size(162, 17)
            End With

            'El Listbox correspondiente
            Dim MyListbox As DevExpress.XtraEditors.ListBoxControl = Dev_lstAsigNumCil
            With MyListbox
                .Location = New Point(725, 20)
                .Size = New Size(162, 202)
                .Visible = True
            End With

            If MyListbox.SelectedItems.Count = 0 Then
                Dim MyListBoxList As New List(Of DevExpress.XtraEditors.ListBoxControl)
                MyListBoxList.Add(Dev_lstAsigNumCil)
                Call ComprobarFiltros(MySharedWhere)
                CargarListBox(MySharedWhere, MyListBoxList)
            End If
        End Sub

        ''' <summary>
        ''' Expands the Cv list; it handles the GCAsigCV header.
        ''' </summary>
        Private Sub GCAsigCv_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GCAsigCV.Click
            SetListBoxVisibleFalse()
            Dim MySharedWhere As String = ""

ShowListBoxGroupByColumnNum:
            Dim Mygroupcontrol As DevExpress.XtraEditors.GroupControl = GCAsigCV
            With Mygroupcontrol
                .Location = New Point(725, 3)
                .Size = New Size(162, 17)
            End With

            'El Listbox correspondiente
            Dim MyListbox As DevExpress.XtraEditors.ListBoxControl = Dev_lstAsigCv
            With MyListbox
                .Location = New Point(725, 20)
                .Size = New Size(162, 202)
                .Visible = True
            End With

            If MyListbox.SelectedItems.Count = 0 Then
                Dim MyListBoxList As New List(Of DevExpress.XtraEditors.ListBoxControl)
                MyListBoxList.Add(Dev_lstAsigCv)
                Call ComprobarFiltros(MySharedWhere)
                CargarListBox(MySharedWhere, MyListBoxList)
            End If
        End Sub

        ''' <summary>
        ''' Expands the Cambio list; it is ignored for "2wm" products like Traccion.
        ''' </summary>
        Private Sub GCAsigCambio_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GCAsigCambio.Click
            If UserInfo.Product.Substring(0, 3) = "2wm" Then Exit Sub

            SetListBoxVisibleFalse()
            Dim MySharedWhere As String = ""

ShowListBoxGroupByColumnNum:
            Dim Mygroupcontrol As DevExpress.XtraEditors.GroupControl = GCAsigCambio
            With Mygroupcontrol
                .Location = New Point(725, 3)
                .Size = New Size(162, 17)
            End With

            'El Listbox correspondiente
            Dim MyListbox As DevExpress.XtraEditors.ListBoxControl = Dev_lstAsigCambio
            With MyListbox
                .Location = New Point(725, 20)
                .Size = New Size(162, 202)
                .Visible = True
            End With

            If MyListbox.SelectedItems.Count = 0 Then
                Dim MyListBoxList As New List(Of DevExpress.XtraEditors.ListBoxControl)
                MyListBoxList.Add(Dev_lstAsigCambio)
                Call ComprobarFiltros(MySharedWhere)
                CargarListBox(MySharedWhere, MyListBoxList)
            End If
        End Sub

        ''' <summary>
        ''' Expands the Peso list with the common layout and load rule.
        ''' </summary>
        Private Sub GCAsigPeso_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GCAsigPeso.Click
            SetListBoxVisibleFalse()
            Dim MySharedWhere As String = ""

ShowListBoxGroupByColumnNum:
            Dim Mygroupcontrol As DevExpress.XtraEditors.GroupControl = GCAsigPeso
            With Mygroupcontrol
                .Location = New Point(725, 3)
                .Size = New Size(162, 17)
            End With

            'El Listbox correspondiente
            Dim MyListbox As DevExpress.XtraEditors.ListBoxControl = Dev_lstAsigPeso
            With MyListbox
                .Location = New Point(725, 20)
                .Size = New Size(162, 202)
                .Visible = True
            End With

            If MyListbox.SelectedItems.Count = 0 Then
                Dim MyListBoxList As New List(Of DevExpress.XtraEditors.ListBoxControl)
                MyListBoxList.Add(Dev_lstAsigPeso)
                Call ComprobarFiltros(MySharedWhere)
                CargarListBox(MySharedWhere, MyListBoxList)
            End If
        End Sub

        ''' <summary>
        ''' Expands the Precio list with the common layout and load rule.
        ''' </summary>
        Private Sub GCAsigPrecio_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GCAsigPrecio.Click
            SetListBoxVisibleFalse()
            Dim MySharedWhere As String = ""

ShowListBoxGroupByColumnNum:
            Dim Mygroupcontrol As DevExpress.XtraEditors.GroupControl = GCAsigPrecio
            With Mygroupcontrol
                .Location = New Point(725, 3)
                .Size = New Size(162, 17)
            End With

            'El Listbox correspondiente
            Dim MyListbox As DevExpress.XtraEditors.ListBoxControl = Dev_lstAsigPrecio
            With MyListbox
                .Location = New Point(725, 20)
                .Size = New Size(162, 202)
                .Visible = True
            End With

            If MyListbox.SelectedItems.Count = 0 Then
                Dim MyListBoxList As New List(Of DevExpress.XtraEditors.ListBoxControl)
                MyListBoxList.Add(Dev_lstAsigPrecio)
                Call ComprobarFiltros(MySharedWhere)
                CargarListBox(MySharedWhere, MyListBoxList)
            End If
        End Sub

        ''' <summary>
        ''' Expands the Promocion list; it is ignored for "2wm" products.
        ''' </summary>
        Private Sub GCAsigPromocion_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GCAsigPromocion.Click
            If UserInfo.Product.Substring(0, 3) = "2wm" Then Exit Sub

            SetListBoxVisibleFalse()
            Dim MySharedWhere As String = ""

ShowListBoxGroupByColumnNum:
            Dim Mygroupcontrol As DevExpress.XtraEditors.GroupControl = GCAsigPromocion
            With Mygroupcontrol
                .Location = New Point(725, 3)
                .Size = New Size(162, 17)
            End With

            'El Listbox correspondiente
            Dim MyListbox As DevExpress.XtraEditors.ListBoxControl = Dev_lstAsigPromocion
            With MyListbox
                .Location = New Point(725, 20)
                .Size = New Size(162, 202)
                .Visible = True
            End With

            If MyListbox.SelectedItems.Count = 0 Then
                Dim MyListBoxList As New List(Of DevExpress.XtraEditors.ListBoxControl)
                MyListBoxList.Add(Dev_lstAsigPromocion)
                Call ComprobarFiltros(MySharedWhere)
                CargarListBox(MySharedWhere, MyListBoxList)
            End If
        End Sub

        ''' <summary>
        ''' Expands the Version list; it is ignored for "2wm" products.
        ''' </summary>
        Private Sub GCAsigVersion_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GCAsigVersion.Click
            If UserInfo.Product.Substring(0, 3) = "2wm" Then Exit Sub

            SetListBoxVisibleFalse()
            Dim MySharedWhere As String = ""

ShowListBoxGroupByColumnNum:
            Dim Mygroupcontrol As DevExpress.XtraEditors.GroupControl = GCAsigVersion
            With Mygroupcontrol
                .Location = New Point(725, 3)
                .Size = New Size(162, 17)
            End With

            'El Listbox correspondiente
            Dim MyListbox As DevExpress.XtraEditors.ListBoxControl = Dev_lstAsigVersion
            With MyListbox
                .Location = New Point(725, 20)
                .Size = New Size(162, 202)
                .Visible = True
            End With

            If MyListbox.SelectedItems.Count = 0 Then
                Dim MyListBoxList As New List(Of DevExpress.XtraEditors.ListBoxControl)
                MyListBoxList.Add(Dev_lstAsigVersion)
                Call ComprobarFiltros(MySharedWhere)
                CargarListBox(MySharedWhere, MyListBoxList)
            End If
        End Sub

        ''' <summary>
        ''' Hides the open list box and returns its header to its slot in the x=624 column at the
        ''' collapsed size of 95 by 17. The checks run top to bottom, and most stop at the first
        ''' visible list, so one list is expected to be open at a time. Slots step down by about one
        ''' header height: for example, NPtas at 37 = 3 + 2 × 17 in the first layout. The layout has
        ''' a different row set and different y values for each product group.
        ''' </summary>
        Private Sub SetListBoxVisibleFalse()
            ' These are exact, case-sensitive string matches on five product values. Those
            ' products get the longer column, with ModelYear and Bodytype rows at the top.
            If UserInfo.Product = "galvalia" Or UserInfo.Product = "galvalia_2012" Or UserInfo.Product = "galvaliaIXVIVAN_2012" Or UserInfo.Product = "galvaliaNORDEVIO_2012" Or UserInfo.Product = "galvaliaSELROZO_2012" Then

                ' ModelYear's header returns to the top slot, y=3. Its two companion lists,
                ' SerieAnio and SerieMes, are hidden together with their headers.
                If Dev_lstAsigModelYear.Visible = True Then
                    Dev_lstAsigModelYear.Visible = False
                    Dim MyGroupControl As DevExpress.XtraEditors.GroupControl = GCAsigModelYear
                    MyGroupControl.Location = New Point(624, 3)
                    MyGroupControl.Size = New Size(95, 17)

                    If Dev_lstAsigSerieAnio.Visible = True Then
                        Dev_lstAsigSerieAnio.Visible = False
                        GCAsigAñoSerie.Visible = False
                    End If
                    If Dev_lstAsigSerieMes.Visible = True Then
                        Dev_lstAsigSerieMes.Visible = False
                        GCAsigMesSerie.Visible = False
                        ' The method leaves only when the SerieMes list was open. Otherwise the
                        ' checks below still run after ModelYear is collapsed.
                        Exit Sub
                    End If
                End If

                ' Bodytype takes the second slot, y=20, one header height below ModelYear.
                If Dev_lstAsigBodytype.Visible = True Then
                    Dev_lstAsigBodytype.Visible = False
                    Dim MyGroupControl As DevExpress.XtraEditors.GroupControl = GCAsigBodytype
                    MyGroupControl.Location = New Point(624, 20)
                    MyGroupControl.Size = New Size(95, 17)
                    Exit Sub
                End If

                If Dev_lstAsigNPtas.Visible = True Then
                    Dev_lstAsigNPtas.Visible = False
                    Dim MyGroupControl As DevExpress.XtraEditors.GroupControl = GCAsigNPtas
                    MyGroupControl.Location = New Point(624, 37)
                    MyGroupControl.Size = New Size(95, 17)
                    Exit Sub
                End If

                If Dev_lstAsigTraccion.Visible = True Then
                    Dev_lstAsigTraccion.Visible = False
                    Dim MyGroupControl As DevExpress.XtraEditors.GroupControl = GCAsigTraccion
                    MyGroupControl.Location = New Point(624, 54)
                    MyGroupControl.Size = New Size(95, 17)
                    Exit Sub
                End If


                ' Collapsing Fuel restores the combined "Fuel / Co2" caption that GCAsigFuel_Click
                ' replaced with "Fuel".
                If Dev_lstAsigFuel.Visible = True Then
                    Dev_lstAsigFuel.Visible = False
                    Dim MyGroupControl As DevExpress.XtraEditors.GroupControl = GCAsigFuel
                    MyGroupControl.Text = "Fuel / Co2"
                    MyGroupControl.Location = New Point(624, 71)
                    MyGroupControl.Size = New Size(95, 17)
                    ' Emissions is hidden together with its separate header. The method exits only
                    ' in that case, so if only the fuel list was open, the checks continue.
                    If Dev_lstAsigEmisiones.Visible = True Then
                        Dev_lstAsigEmisiones.Visible = False
                        GCAsigEmisiones.Visible = False
                        Exit Sub
                    End If
                End If

                If Dev_lstAsigCC.Visible = True Then
                    Dev_lstAsigCC.Visible = False
                    Dim MyGroupControl As DevExpress.XtraEditors.GroupControl = GCAsigCC
                    MyGroupControl.Location = New Point(624, 88)
                    MyGroupControl.Size = New Size(95, 17)
                    Exit Sub
                End If

                If Dev_lstAsigNumCil.Visible = True Then
                    Dev_lstAsigNumCil.Visible = False
                    Dim MyGroupControl As DevExpress.XtraEditors.GroupControl = GCAsigNumCil
                    MyGroupControl.Location = New Point(624, 105)
                    MyGroupControl.Size = New Size(95, 17)
                    Exit Sub
                End If

                If Dev_lstAsigCv.Visible = True Then
                    Dev_lstAsigCv.Visible = False
                    Dim MyGroupControl As DevExpress.XtraEditors.GroupControl = GCAsigCV
                    ' Cv and Cambio sit 16 pixels apart (121, 137) rather than 17, as set by these
                    ' literal points.
                    MyGroupControl.Location = New Point(624, 121)
                    MyGroupControl.Size = New Size(95, 17)
                    Exit Sub
                End If

                If Dev_lstAsigCambio.Visible = True Then
                    Dev_lstAsigCambio.Visible = False
                    Dim MyGroupControl As DevExpress.XtraEditors.GroupControl = GCAsigCambio
                    MyGroupControl.Location = New Point(624, 137)
                    MyGroupControl.Size = New Size(95, 17)
                    Exit Sub
                End If

                If Dev_lstAsigPeso.Visible = True Then
                    Dev_lstAsigPeso.Visible = False
                    Dim MyGroupControl As DevExpress.XtraEditors.GroupControl = GCAsigPeso
                    MyGroupControl.Location = New Point(624, 154)
                    MyGroupControl.Size = New Size(95, 17)
                    Exit Sub
                End If

                If Dev_lstAsigPrecio.Visible = True Then
                    Dev_lstAsigPrecio.Visible = False
                    Dim MyGroupControl As DevExpress.XtraEditors.GroupControl = GCAsigPrecio
                    MyGroupControl.Location = New Point(624, 171)
                    MyGroupControl.Size = New Size(95, 17)
                    Exit Sub
                End If

                If Dev_lstAsigPromocion.Visible = True Then
                    Dev_lstAsigPromocion.Visible = False
                    Dim MyGroupControl As DevExpress.XtraEditors.GroupControl = GCAsigPromocion
                    MyGroupControl.Location = New Point(624, 188)
                    MyGroupControl.Size = New Size(95, 17)
                    Exit Sub
                End If

                If Dev_lstAsigVersion.Visible = True Then
                    Dev_lstAsigVersion.Visible = False
                    Dim MyGroupControl As DevExpress.XtraEditors.GroupControl = GCAsigVersion
                    MyGroupControl.Location = New Point(624, 205)
                    MyGroupControl.Size = New Size(95, 17)
                    Exit Sub
                End If

            Else

                ' In the other product layout, the column starts with NPtas at y=3 and has no
                ' ModelYear, Bodytype, Traccion, Cambio, Promocion or Version rows.
                If Dev_lstAsigNPtas.Visible = True Then
                    Dev_lstAsigNPtas.Visible = False
                    Dim MyGroupControl As DevExpress.XtraEditors.GroupControl = GCAsigNPtas
                    MyGroupControl.Location = New Point(624, 3)
                    MyGroupControl.Size = New Size(95, 17)
                    Exit Sub
                End If


                ' In this layout, the Fuel header's list is Dev_lstAsigEmisiones, matching the
                ' single-list branch of GCAsigFuel_Click. Hiding it therefore returns GCAsigFuel
                ' to y=20. There is no Exit Sub here, so the remaining checks still run.
                If Dev_lstAsigEmisiones.Visible = True Then
                    Dev_lstAsigEmisiones.Visible = False
                    Dim MyGroupControl As DevExpress.XtraEditors.GroupControl = GCAsigFuel
                    MyGroupControl.Location = New Point(624, 20)
                    MyGroupControl.Size = New Size(95, 17)
                End If

                If Dev_lstAsigCC.Visible = True Then
                    Dev_lstAsigCC.Visible = False
                    Dim MyGroupControl As DevExpress.XtraEditors.GroupControl = GCAsigCC
                    MyGroupControl.Location = New Point(624, 37)
                    MyGroupControl.Size = New Size(95, 17)
                    Exit Sub
                End If

                If Dev_lstAsigNumCil.Visible = True Then
                    Dev_lstAsigNumCil.Visible = False
                    Dim MyGroupControl As DevExpress.XtraEditors.GroupControl = GCAsigNumCil
                    MyGroupControl.Location = New Point(624, 54)
                    MyGroupControl.Size = New Size(95, 17)
                    Exit Sub
                End If

                If Dev_lstAsigCv.Visible = True Then
                    Dev_lstAsigCv.Visible = False
                    Dim MyGroupControl As DevExpress.XtraEditors.GroupControl = GCAsigCV
                    MyGroupControl.Location = New Point(624, 71)
                    MyGroupControl.Size = New Size(95, 17)
                    Exit Sub
                End If

                If Dev_lstAsigPeso.Visible = True Then
                    Dev_lstAsigPeso.Visible = False
                    Dim MyGroupControl As DevExpress.XtraEditors.GroupControl = GCAsigPeso
                    MyGroupControl.Location = New Point(624, 88)
                    MyGroupControl.Size = New Size(95, 17)
                    Exit Sub
                End If

                If Dev_lstAsigPrecio.Visible = True Then
                    Dev_lstAsigPrecio.Visible = False
                    Dim MyGroupControl As DevExpress.XtraEditors.GroupControl = GCAsigPrecio
                    MyGroupControl.Location = New Point(624, 105)
                    MyGroupControl.Size = New Size(95, 17)
                    Exit Sub
                End If

            End If
        End Sub

#End Region

#Region "FcTS exec pergunta"

        ''' <summary>
        ''' Shows the progress bar, then grows MyGb downward by Tamaño_a_ampliar pixels, one pixel
        ''' per pass. Each pass forces a repaint so the growth is visible. MyGb is typed Object, so
        ''' Height and Update are resolved by late binding at run time. Example: Height 100 and
        ''' amount 40 give 40 passes, ending at 140.
        ''' </summary>
        Private Sub MostrarPb(ByVal MyGb As Object, ByVal Tamaño_a_ampliar As Integer)

            Dev_Pb.Visible = True
            ' The bar is placed at y=142, the same height that OcultarGrupo restores Dev_Gb2 to.
            Dev_Pb.Location = New Point(6, 142)
            Dev_Pb.Properties.Step = 1
            With MyGb
                Dim TopFinal As Long = .Height + Tamaño_a_ampliar
                ' Do...Loop Until tests after the body, so an amount of 0 or less still grows the
                ' control by one pixel.
                Do
                    .Height += 1
                    .Update()
                    Me.Update()
                Loop Until .Height >= TopFinal
            End With
            ' Lets pending window messages run, so the bar and the enlarged container are drawn
            ' before the caller goes on.
            Application.DoEvents()

        End Sub


#End Region

#Region "FCTs SEGMENTACION"

        ''' <summary>
        ''' Hides the grid and moves MyGb to the given position. It then opens MyGb from height 0
        ''' back to its current height in 2-pixel steps, repainting at each step.
        ''' </summary>
        Private Sub MostrarGrupo(ByVal MyGb As Object, ByVal MyTop As Integer, ByVal MyLeft As Integer)

            MyGrid.Visible = False

            With MyGb
                .Left = MyLeft
                .Top = MyTop
                ' The current height is the target. The loop stops at the first value at or above
                ' it, so an odd target such as 101 ends at 102. A starting height of 0 still runs
                ' one pass and ends at 2.
                Dim TopFinal As Long = .Height
                .Height = 0
                .Visible = True
                Do
                    .Height += 2
                    .Update()
                    Me.Update()
                Loop Until .Height >= TopFinal
            End With

        End Sub

#End Region

#Region "FCTs CERRAR GB ENSENACION"

        ''' <summary>
        ''' Closes MyGb in 5-pixel steps, then hides it. It puts back the original height so that a
        ''' later MostrarGrupo, which opens to the current height, reaches full size again.
        ''' </summary>
        Private Sub OcultarGrupo(ByVal MyGb As Object)

            With MyGb
                Dim TopFinal As Long = .Height
                .Visible = True
                ' The stop test is an exact match on 0, so the loop depends on the height reaching
                ' 0 in steps of 5. For example, 150 takes 30 passes.
                Do
                    .Height -= 5
                    .Update()
                    Me.Update()
                Loop Until .Height = 0
                .Visible = False
                ' Restores the height recorded before shrinking; the control is already hidden, so
                ' this does not show.
                .Height = TopFinal
            End With

            ' This reverses MostrarPb and MostrarGrupo: the progress bar is hidden, the grid is
            ' shown again, and Dev_Gb2 returns to height 142.
            Dev_Pb.Visible = False
            MyGrid.Visible = True
            Dev_Gb2.Height = 142

        End Sub


#End Region

    End Class

End Namespace
