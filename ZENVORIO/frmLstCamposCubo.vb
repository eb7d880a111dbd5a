' Builds a small floating panel that mirrors the fields of the pivot grid on the tab currently
' selected in frmInformesDev, letting the user show or hide fields and move dimensions between the
' column, row and filter areas. On load, fields are split into measures (data area, text not
' ending in "_XX") and dimensions (row, column or filter area, excluding the "INFORMATION_CUBE"
' header and fields with an image). Each generated checkbox or radio group keeps its
' PivotGridField in Tag, so the handlers change that field directly. Every handler first re-reads
' the selected tab and its first control into Grid, and does nothing on the "Help" tab.
Option Strict Off

Imports DevExpress.XtraPivotGrid
Imports DevExpress.XtraEditors

Public Class frmLstCamposCubo

    ''' <summary>
    ''' Shared by all handlers; each one reassigns it from the selected tab, and
    ''' ComprobarVisibilidadMedidas works on whichever grid was assigned last.
    ''' </summary>
    Private Grid As New DevExpress.XtraPivotGrid.PivotGridControl

    Private Sub frmLstCamposCubo_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        DevTab = frmInformesDev.XtraTab.SelectedTabPage

        ' On the "Help" tab no controls are created, so the panel stays empty.
        If DevTab.Text = "Help" Then Exit Sub

        ' With Option Strict Off this conversion is resolved at run time, and it expects the
        ' page's first control to be the PivotGridControl.
        Grid = DevTab.Controls.Item(0)

        If Grid Is Nothing Then Exit Sub

        Dim ListDim As New List(Of PivotGridField)
        Dim ListMed As New List(Of PivotGridField)

        'Separar los campos en dimensiones y medidas
        For i As Integer = 0 To Grid.Fields.Count - 1

            If Grid.Fields(i).Area = PivotArea.RowArea Or Grid.Fields(i).Area = PivotArea.ColumnArea Or Grid.Fields(i).Area = PivotArea.FilterArea Then

                ' Dimensions with the "INFORMATION_CUBE" header, or with any ImageIndex other than
                ' -1, get no row in the panel.
                If Not Grid.Fields(i).HeaderDisplayText = "INFORMATION_CUBE" AndAlso Grid.Fields(i).ImageIndex = -1 Then

                    ListDim.Add(Grid.Fields(i))

                End If

            ElseIf Grid.Fields(i).Area = PivotArea.DataArea Then

                ' The "_XX" suffix is tested on the field's ToString text, not on FieldName.
                If Not Grid.Fields(i).ToString.EndsWith("_XX") Then

                    ListMed.Add(Grid.Fields(i))

                End If

            End If

        Next

        'Añadir linea de medidas
        For i As Integer = 0 To ListMed.Count - 1

            'Crear labels
            Dim Lbl As New LabelControl

            ' Measure rows are 18 pixels apart: for i = 2 the label sits at y = 81 and its
            ' checkbox at y = 78, three pixels higher, to line up visually.
            Lbl.Location = New Point(12, 45 + 18 * i)
            Lbl.Name = "lbl_" & ListMed(i).FieldName
            Lbl.Size = New Size(150, 13)
            Lbl.MaximumSize = New Size(150, 13)
            ' Long headers are cut to 15 characters plus "...", so a 20-character header shows its
            ' first 15 characters followed by the dots.
            If ListMed(i).HeaderDisplayText.Length > 15 Then Lbl.Text = ListMed(i).HeaderDisplayText.Substring(0, 15) & "..." Else Lbl.Text = ListMed(i).HeaderDisplayText
            Lbl.Appearance.Font = New Font("Arial", 8, FontStyle.Bold)

            Me.Controls.Add(Lbl)

            'Crear checks

            Dim chkcheck As New CheckEdit

            'Crear Visible
            chkcheck.Location = New Point(124, 42 + 18 * i)
            chkcheck.Name = "CheckMed_" & ListMed(i).FieldName
            ' The Tag is the only link back to the field; both handlers read it instead of looking
            ' up the field by name.
            chkcheck.Tag = ListMed(i)
            If ListMed(i).Visible = False Then chkcheck.CheckState = CheckState.Unchecked Else chkcheck.CheckState = CheckState.Checked
            chkcheck.Text = ""
            chkcheck.Width = chkcheck.Height
            chkcheck.TabIndex = 2
            ' Measures and dimensions share one handler, because it only needs the field held in
            ' Tag.
            AddHandler chkcheck.CheckedChanged, AddressOf checkCheckedChangedDimsMeds

            Me.Controls.Add(chkcheck)

        Next

        'Añadir linea de dimensiones
        For i As Integer = 0 To ListDim.Count - 1

            'Crear labels
            Dim Lbl As New LabelControl

            ' Dimensions use a second column: label at x = 200, checkbox at x = 339, area selector
            ' at x = 385.
            Lbl.Location = New Point(200, 45 + 18 * i)
            Lbl.Name = "lbl_" & ListDim(i).FieldName
            Lbl.Size = New Size(150, 13)
            Lbl.MaximumSize = New Size(150, 13)
            If ListDim(i).HeaderDisplayText.Length > 15 Then Lbl.Text = ListDim(i).HeaderDisplayText.Substring(0, 15) & "..." Else Lbl.Text = ListDim(i).HeaderDisplayText
            Lbl.Appearance.Font = New Font("Arial", 8, FontStyle.Bold)

            Me.Controls.Add(Lbl)

            'Crear checks

            Dim chkDim As New CheckEdit

            'Crear Visible
            chkDim.Location = New Point(339, 42 + 18 * i)
            ' The "CheckMed_" and "CheckDim_" prefixes are what the sync routine and the
            ' double-click handlers match on.
            chkDim.Name = "CheckDim_" & ListDim(i).FieldName
            chkDim.Tag = ListDim(i)
            If ListDim(i).Visible = False Then chkDim.CheckState = CheckState.Unchecked Else chkDim.CheckState = CheckState.Checked
            chkDim.Text = ""
            chkDim.Width = chkDim.Height
            chkDim.TabIndex = 2
            AddHandler chkDim.CheckedChanged, AddressOf checkCheckedChangedDimsMeds

            Me.Controls.Add(chkDim)

            'Crear RadiosButtons 
            Dim RadB As New RadioGroup

            RadB.Location = New Point(385, 40 + 18 * i)
            RadB.Margin = New Padding(0)
            RadB.Name = "RadBut_" & ListDim(i).FieldName
            RadB.Tag = ListDim(i)
            RadB.Properties.Appearance.BackColor = Color.Transparent
            RadB.Properties.Appearance.Font = New Font("Tahoma", 6.0!, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
            RadB.Properties.Appearance.Options.UseBackColor = True
            RadB.Properties.Appearance.Options.UseFont = True
            RadB.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
            RadB.Properties.Columns = 3
            ' Three unlabelled items laid out in three columns; their order is column, row,
            ' filter, as the Select Case below maps them.
            RadB.Properties.Items.AddRange(New DevExpress.XtraEditors.Controls.RadioGroupItem() {New DevExpress.XtraEditors.Controls.RadioGroupItem(), New DevExpress.XtraEditors.Controls.RadioGroupItem(), New DevExpress.XtraEditors.Controls.RadioGroupItem()})
            RadB.Size = New System.Drawing.Size(63, 18)
            RadB.TabIndex = 8

            ' Every dimension in ListDim is in one of these three areas, so each radio group
            ' starts with one item selected; RBCheckedChanged applies the inverse mapping.
            Select Case ListDim(i).Area
                Case PivotArea.RowArea : RadB.SelectedIndex = 1
                Case PivotArea.ColumnArea : RadB.SelectedIndex = 0
                Case PivotArea.FilterArea : RadB.SelectedIndex = 2
            End Select

            'Ajustar eventos
            AddHandler RadB.SelectedIndexChanged, AddressOf RBCheckedChanged
            Me.Controls.Add(RadB)

        Next

        'Ajustar tamaño y ubicacion
        If ListMed.Count >= ListDim.Count Then Me.Height = (18 * ListMed.Count - 1) + 100 Else Me.Height = (18 * ListDim.Count - 1) + 100
        Me.LineShape1.Y2 = Me.Height - 50
        ' Setting both maximum and minimum to the current size stops the user from resizing the
        ' panel.
        Me.MaximumSize = New Size(Me.Width, Me.Height)
        Me.MinimumSize = Me.MaximumSize
        ' Docks the panel 5 pixels inside the right edge of the main form and 100 pixels below its
        ' top.
        Me.Left = frmInformesDev.Left + frmInformesDev.Width - Me.Width - 5
        Me.Top = frmInformesDev.Top + 100
        Me.Opacity = 0.9
        Me.TopMost = True

    End Sub

    ''' <summary>
    ''' Moves the dimension held in the radio group's Tag to the area of the selected item: 0
    ''' column, 1 row, 2 filter.
    ''' </summary>
    Private Sub RBCheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs)

        Try

            DevTab = frmInformesDev.XtraTab.SelectedTabPage

            If DevTab.Text = "Help" Then Exit Sub

            Grid = DevTab.Controls.Item(0)

            If Grid IsNot Nothing Then

                Me.Cursor = Cursors.WaitCursor

                Dim RB As RadioGroup = DirectCast(sender, RadioGroup)

                ' BeginUpdate and EndUpdate wrap the area change so the grid redraws once after
                ' it.
                Grid.BeginUpdate()

                Dim Campo As PivotGridField = RB.Tag

                Select Case RB.SelectedIndex
                    Case 0 : Campo.Area = PivotArea.ColumnArea
                    Case 1 : Campo.Area = PivotArea.RowArea
                    Case 2 : Campo.Area = PivotArea.FilterArea
                End Select

                Grid.EndUpdate()

                Me.Refresh()

            End If

            Me.Cursor = Cursors.Default

        Catch ex As Exception

            ' The cursor is reset on both the normal and the exception path.
            Me.Cursor = Cursors.Default

        End Try

    End Sub

    ''' <summary>
    ''' Shows or hides the field in the checkbox's Tag, then resyncs every measure checkbox with the
    ''' grid.
    ''' </summary>
    Private Sub checkCheckedChangedDimsMeds(ByVal sender As Object, ByVal e As System.EventArgs)

        Try

            DevTab = frmInformesDev.XtraTab.SelectedTabPage

            If DevTab.Text = "Help" Then Exit Sub

            Grid = DevTab.Controls.Item(0)

            If Grid IsNot Nothing Then

                Me.Cursor = Cursors.WaitCursor

                Dim chk As CheckEdit = DirectCast(sender, CheckEdit)
                ' The field's Visible is then set from CInt(CheckState): Unchecked gives 0, which
                ' is False, and Checked gives 1, which is True.
                Dim Campo As PivotGridField = chk.Tag

                'Ocultar / mostrar el campo
                Campo.Visible = CInt(chk.CheckState)

                'Comprobar visibilidad del campo en las medidas especiales
                ComprobarVisibilidadMedidas()

                Me.Refresh()

            End If

            Me.Cursor = Cursors.Default

        Catch ex As Exception

            Me.Cursor = Cursors.Default

        End Try

    End Sub

    ''' <summary>
    ''' Rebuilds the list of data-area measures whose text does not end in "_XX" and sets each
    ''' "CheckMed_" checkbox to match its field's current Visible value; any exception is swallowed.
    ''' </summary>
    Private Sub ComprobarVisibilidadMedidas()

        Try

            Dim ListMed As New List(Of PivotGridField)

            'Recuperar listado de medidas
            For i As Integer = 0 To Grid.Fields.Count - 1

                ' Taken together, the two conditions keep only fields in the data area.
                If Not (Grid.Fields(i).Area = PivotArea.RowArea Or Grid.Fields(i).Area = PivotArea.ColumnArea Or Grid.Fields(i).Area = PivotArea.FilterArea) Then

                    If Grid.Fields(i).Area = PivotArea.DataArea Then

                        If Not Grid.Fields(i).ToString.EndsWith("_XX") Then

                            ListMed.Add(Grid.Fields(i))

                        End If

                    End If

                End If

            Next

            'Actualizar visibilidad de los checkboxes del bucle de medidas
            For i As Integer = 0 To Me.Controls.Count - 1

                ' Declaring the control as Object makes Name, Tag and CheckState late-bound calls
                ' resolved at run time.
                Dim Contr As New Object
                Contr = Me.Controls(i)

                If Contr.Name.ToString.StartsWith("CheckMed_") Then

                    For j As Integer = 0 To ListMed.Count - 1

                        Dim FCampo As New PivotGridField

                        FCampo = Contr.Tag

                        ' Checkboxes and fields are matched by their ToString text, and the search
                        ' stops at the first match.
                        If ListMed(j).ToString = FCampo.ToString Then

                            If ListMed(j).Visible = False Then

                                Contr.CheckState = CheckState.Unchecked

                            Else

                                Contr.CheckState = CheckState.Checked

                            End If

                            Exit For

                        End If

                    Next

                End If

            Next

        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Double-clicking this label hides every measure and clears all measure checkboxes.
    ''' </summary>
    Private Sub LabelControl3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LabelControl3.DoubleClick

        'Checks checkeds visibles medidas

        DevTab = frmInformesDev.XtraTab.SelectedTabPage

        If DevTab.Text = "Help" Then Exit Sub

        Grid = DevTab.Controls.Item(0)

        If Grid Is Nothing Then Exit Sub

        Grid.BeginUpdate()

        'Ocultar visibles
        Dim ListMed As New List(Of PivotGridField)
        Dim ListVisMed As New List(Of PivotGridField)

        ' Takes every data-area field not ending in "_XX", whether or not it is visible now.
        For i As Integer = 0 To Grid.Fields.Count - 1

            If Grid.Fields(i).Area = PivotArea.DataArea Then

                If Not Grid.Fields(i).ToString.EndsWith("_XX") Then

                    ListVisMed.Add(Grid.Fields(i))

                End If

            End If

        Next

        For i As Integer = 0 To ListVisMed.Count - 1

            ListVisMed(i).Visible = False

        Next

        ' Clearing a box raises CheckedChanged, so the checkbox handler also runs once for each
        ' box that was checked.
        For Each ctrl As Control In Me.Controls

            If ctrl.Name.ToString.StartsWith("CheckMed_") Then

                DirectCast(ctrl, CheckEdit).Checked = False 'Desmarcar visibles medidas

            End If

        Next

        Grid.EndUpdate()

    End Sub

    ''' <summary>
    ''' Double-clicking this label clears every dimension checkbox.
    ''' </summary>
    Private Sub LabelControl4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LabelControl4.DoubleClick

        'Checks checkeds visibles dims
        DevTab = frmInformesDev.XtraTab.SelectedTabPage

        If DevTab.Text = "Help" Then Exit Sub

        Grid = DevTab.Controls.Item(0)

        If Grid Is Nothing Then Exit Sub

        Grid.BeginUpdate()

        'Ocultar visibles
        Dim ListDim As New List(Of PivotGridField)
        Dim ListVisDim As New List(Of PivotGridField)

        'Separar los campos en dimensiones y medidas
        For i As Integer = 0 To Grid.Fields.Count - 1

            ' Same selection rule as in Load, so it covers the same dimensions that have rows in
            ' the panel.
            If Grid.Fields(i).Area = PivotArea.RowArea Or Grid.Fields(i).Area = PivotArea.ColumnArea Or Grid.Fields(i).Area = PivotArea.FilterArea Then

                If Not Grid.Fields(i).HeaderDisplayText = "INFORMATION_CUBE" AndAlso Grid.Fields(i).ImageIndex = -1 Then

                    ListDim.Add(Grid.Fields(i))

                End If

            End If

        Next

        For i As Integer = 0 To ListVisDim.Count - 1

            ListVisDim(i).Visible = False

        Next

        For Each ctrl As Control In Me.Controls

            ' Each box that changes raises CheckedChanged, and the checkbox handler then sets that
            ' dimension's Visible to False from the cleared state.
            If ctrl.Name.ToString.StartsWith("CheckDim_") Then

                DirectCast(ctrl, CheckEdit).Checked = False 'Desmarcar visibles dims

            End If

        Next

        Grid.EndUpdate()

    End Sub

End Class
