' Builds a floating tool window that edits the pivot grid on the tab currently selected in
' frmInformesDev, in one of two modes chosen by tipoForm before the form loads. The load handler
' collects the candidate dimension fields and passes them to either the Top N builder or the
' Totals builder. Each builder creates one row of editors per field and keeps the PivotGridField
' itself in each editor's Tag. The change handlers then write straight back to that field or to
' the grid's option objects, wrapping each write in BeginUpdate/EndUpdate so the grid lays out
' once. The shared Grid reference and the chkCrossGroupBulding flag are the only state the
' handlers have in common.
Imports DevExpress.XtraPivotGrid
Imports DevExpress.Utils

Public Class frmTopN_Totals
    ''' <summary>
    ''' Must be set by the caller before the form is shown: "TOP_N" or "TOTALS" selects the builder
    ''' in Load, and any other value builds no rows, although the form is still sized and placed.
    ''' </summary>
    Public tipoForm As String = ""
    ''' <summary>
    ''' Starts as an empty control and is replaced in Load by the grid on the selected tab; every
    ''' handler reads and writes through this reference.
    ''' </summary>
    Dim Grid As New PivotGridControl

    ''' <summary>
    ''' Re-entrancy guard: while it is True, chkCrossGroup_CheckedChanged ignores the event, so the
    ''' program can set chkCrossGroup.Checked from the grid without writing the value back to the
    ''' grid.
    ''' </summary>
    Private chkCrossGroupBulding As Boolean = False

    ''' <summary>
    ''' Chooses the candidate fields, builds the mode's controls, then locks the form size and docks
    ''' the form near the right edge of frmInformesDev.
    ''' </summary>
    Private Sub frmTopN_Totals_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        DevTab = frmInformesDev.XtraTab.SelectedTabPage
        ' On the Help tab the form returns here with nothing built, size unlocked and position
        ' unchanged.
        If DevTab.Text = "Help" Then
            Exit Sub
        End If
        ' The first control on the tab page is taken to be the pivot grid; CType throws
        ' InvalidCastException if it is some other control type.
        Grid = CType(DevTab.Controls(0), PivotGridControl)
        ' Becomes True if any candidate field already shows an "others" bucket, so the shared
        ' ChkOthers box can start checked.
        Dim hayCampoConTopValueShowOthers As Boolean = False
        If Grid IsNot Nothing Then

            ' Candidate fields are those in the column, row or filter area whose header is not
            ' INFORMATION_CUBE and that have no header image (ImageIndex -1);
            ' ChkOthers_CheckedChanged applies the same test.
            Dim listaCamposPote As New Generic.List(Of PivotGridField)
            For icampo As Integer = 0 To Grid.Fields.Count - 1
                ' The parentheses group the three area tests, so any one of the three areas passes
                ' before the header and image checks are And-ed on; VB's And and Or evaluate every
                ' operand here.
                If (Grid.Fields(icampo).Area = PivotArea.ColumnArea _
                    Or Grid.Fields(icampo).Area = PivotArea.RowArea _
                    Or Grid.Fields(icampo).Area = PivotArea.FilterArea) And _
                    Grid.Fields(icampo).HeaderDisplayText <> "INFORMATION_CUBE" And Grid.Fields(icampo).ImageIndex = -1 Then
                    listaCamposPote.Add(Grid.Fields(icampo))
                    If Grid.Fields(icampo).TopValueShowOthers = True Then
                        hayCampoConTopValueShowOthers = True
                    End If
                End If
            Next
            Select Case tipoForm
                Case "TOP_N"
                    BuildFormTopN(listaCamposPote)
                    ' This runs after BuildFormTopN, and a change in Checked fires
                    ' ChkOthers_CheckedChanged. That handler then applies the value to every
                    ' candidate field, so if one field had TopValueShowOthers set, all candidate
                    ' fields end up with it set.
                    ChkOthers.Checked = hayCampoConTopValueShowOthers
                Case "TOTALS"
                    BuildFormTotals(listaCamposPote)
            End Select

            ' Setting the maximum and minimum to the size the builders just gave the form fixes it
            ' at that size, so the user cannot resize it.
            Me.MaximumSize = New System.Drawing.Size(Me.Width, Me.Height)
            Me.MinimumSize = Me.MaximumSize

            ' This overrides the Left and Top the builders set inside their loops, placing the
            ' form 5 pixels inside the right edge of frmInformesDev and 100 pixels below its top.
            Me.Left = frmInformesDev.Left + frmInformesDev.Width - Me.Width - 5
            Me.Top = frmInformesDev.Top + 100
            Me.Opacity = 0.9
            Me.TopMost = True
        End If
    End Sub
    ''' <summary>
    ''' Creates one row per field: a label, a SpinEdit for the Top N count and a CheckEdit for
    ''' running total. The shared ChkOthers and chkCrossGroup boxes sit below the rows.
    ''' </summary>
    Private Sub BuildFormTopN(ByVal lstFields As Generic.List(Of PivotGridField))
        Me.Text = "Top N values y Acumulados"
        SimpleButton1.Visible = True
        LineShape1.Visible = False
        LineShape2.Visible = False
        LineShape3.Visible = True
        ChkOthers.Visible = True
        chkCrossGroup.Checked = False
        chkCrossGroup.Visible = True

        ' Each row sits 18 pixels below the previous one; with ifields = 2, the spin edit and
        ' check box go at y 65 and the label at y 68, which lines up their text.
        For ifields As Integer = 0 To lstFields.Count - 1
            Dim seTopN As New DevExpress.XtraEditors.SpinEdit
            ' The numeric mask "N00" with IsFloatValue False and MinValue 0 keeps the editor to
            ' whole numbers; the Buffered firing mode delays EditValueChanged, although the
            ' handlers below listen to Click and TextChanged.
            seTopN.EditValue = (New Decimal(CType(0, Integer)))
            seTopN.Location = New System.Drawing.Point(171, 29 + 18 * ifields)
            seTopN.Name = "seTop_" & lstFields(ifields).FieldName
            ' The Tag holds the PivotGridField object itself, so seTopValueChanged changes the
            ' grid's own field without looking it up by name.
            seTopN.Tag = lstFields(ifields)
            seTopN.Properties.EditValueChangedFiringMode = DevExpress.XtraEditors.Controls.EditValueChangedFiringMode.Buffered
            seTopN.Properties.IsFloatValue = False
            seTopN.Size = New System.Drawing.Size(70, 20)
            seTopN.Properties.Mask.MaskType = DevExpress.XtraEditors.Mask.MaskType.Numeric
            seTopN.Properties.Mask.EditMask = "N00"
            seTopN.Properties.MinValue = 0
            ' The starting count is read from the grid by field name. The handlers are attached
            ' only after this assignment, so loading the current value does not write it back to
            ' the grid.
            seTopN.Value = CDec(Grid.Fields(lstFields(ifields).FieldName).TopValueCount)
            seTopN.TabIndex = ifields
            seTopN.Visible = True
            AddHandler seTopN.Click, AddressOf seTopValueChanged
            ' TextChanged fires as the text changes, so the field's TopValueCount is updated while
            ' the user types, not only on commit.
            AddHandler seTopN.TextChanged, AddressOf seTopValueChanged
            Me.Controls.Add(seTopN)
            Dim lbl As New DevExpress.XtraEditors.LabelControl
            lbl.Location = New System.Drawing.Point(12, 32 + 18 * ifields)
            lbl.Name = "lbl_" & lstFields(ifields).FieldName
            lbl.Size = New System.Drawing.Size(150, 13)
            lbl.MaximumSize = New System.Drawing.Size(150, 13)
            ' Headers longer than 15 characters are cut to their first 15 and given "...", so a
            ' 20-character header shows as 18 characters.
            If lstFields(ifields).HeaderDisplayText.Length > 15 Then
                lbl.Text = lstFields(ifields).HeaderDisplayText.Substring(0, 15) & "..."
            Else
                lbl.Text = lstFields(ifields).HeaderDisplayText
            End If
            lbl.Appearance.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Bold)
            Me.Controls.Add(lbl)
            Dim checkRT As New DevExpress.XtraEditors.CheckEdit
            checkRT.Location = New System.Drawing.Point(290, 29 + 18 * ifields)
            checkRT.Name = "CheckRT_" & lstFields(ifields).FieldName
            checkRT.Tag = lstFields(ifields)
            ' The box starts checked exactly when the field already keeps a running total; the
            ' state is set before CheckedChanged is wired, so no handler runs.
            If lstFields(ifields).RunningTotal = False Then
                checkRT.CheckState = CheckState.Unchecked
            Else
                checkRT.CheckState = CheckState.Checked
            End If
            checkRT.Text = ""
            ' With empty text, a width equal to the height leaves only a square box.
            checkRT.Width = checkRT.Height
            checkRT.TabIndex = 2
            AddHandler checkRT.CheckedChanged, AddressOf checkCheckedChangedRT
            Me.Controls.Add(checkRT)
            ' The separator lines are moved on every pass, so after the loop they sit under the
            ' last row: LineShape1 20 pixels below the last label and LineShape2 5 pixels below
            ' that. LineShapes 1 and 2 are hidden in this mode, but their positions are still
            ' updated.
            LineShape1.X1 = lbl.Location.X
            LineShape1.X2 = 305
            LineShape1.Y1 = lbl.Location.Y + 20
            LineShape1.Y2 = LineShape1.Y1
            LineShape2.X1 = LineShape1.X1
            LineShape2.X2 = LineShape1.X2
            LineShape2.Y1 = LineShape1.Y1 + 5
            LineShape2.Y2 = LineShape1.Y2 + 5

            ' LineShape3 is a vertical divider 40 pixels left of the running-total boxes, running
            ' from near the top down to the LineShape1 row.
            LineShape3.X1 = checkRT.Location.X - 40
            LineShape3.X2 = checkRT.Location.X - 40
            LineShape3.Y1 = 3
            LineShape3.Y2 = LineShape1.Y1

            ' The height grows with the last row index: with 4 fields the last pass gives 18 * 3 +
            ' 100 = 154. If the list is empty, the loop never runs and the designer size remains.
            Me.Height = 18 * ifields + 100
            Me.Top = frmInformesDev.Top + 50
            Me.Left = frmInformesDev.Width - Me.Width - 50
        Next
        ' Syncs chkCrossGroup with the grid's AllowCrossGroupVariation once all running-total
        ' boxes exist.
        ComprobarCheckRT_CrossGroup()
    End Sub

    ''' <summary>
    ''' Builds the totals editor. The left column has one subtotal check box per field plus three
    ''' grid-wide options below the rows. The right column holds the row and column grand-total
    ''' boxes. Any exception while building is shown in a message box and stops the rest of the
    ''' build.
    ''' </summary>
    Private Sub BuildFormTotals(ByVal lstFields As Generic.List(Of PivotGridField))
        Try
            Me.Text = "Show/Hide totals"
            SimpleButton1.Visible = False       'Para inicializar los Top N
            LineShape1.Visible = True
            LineShape2.Visible = True
            LineShape3.Visible = True
            ChkOthers.Visible = False
            chkCrossGroup.Visible = False       'Cuando sea visible, en el form de casuística CRUCE ENTRE GRUPOS DE MEDIDAS, habrá que comprobar el estado de CHECK (RunningTotal) y CROSS GROUP

            Dim lblDimensiones As New DevExpress.XtraEditors.LabelControl
            lblDimensiones.Location = New System.Drawing.Point(13, 10)
            lblDimensiones.Name = "lblDimensiones"
            lblDimensiones.Size = New System.Drawing.Size(200, 13)
            lblDimensiones.MaximumSize = New System.Drawing.Size(200, 13)
            lblDimensiones.Text = "Dimensiones"
            lblDimensiones.Appearance.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Italic)
            Me.Controls.Add(lblDimensiones)

            ' Rows start 18 pixels below the "Dimensiones" header at y 10, so row ifields has its
            ' box at y 28 + 18 * ifields and its label 3 pixels lower.
            For ifields As Integer = 0 To lstFields.Count - 1
                Dim checkTotal As New DevExpress.XtraEditors.CheckEdit
                checkTotal.Location = New System.Drawing.Point(150, lblDimensiones.Location.Y + 18 + 18 * ifields)
                checkTotal.Name = "Check_" & lstFields(ifields).FieldName
                checkTotal.Tag = lstFields(ifields)
                ' Only AutomaticTotals counts as checked; every other TotalsVisibility value shows
                ' unchecked and would be rewritten to None if the user toggles the box twice.
                If lstFields(ifields).TotalsVisibility = PivotTotalsVisibility.AutomaticTotals Then
                    checkTotal.CheckState = CheckState.Checked
                Else
                    checkTotal.CheckState = CheckState.Unchecked
                End If
                checkTotal.Text = ""
                checkTotal.Width = checkTotal.Height
                checkTotal.TabIndex = 1
                AddHandler checkTotal.CheckedChanged, AddressOf checkCheckedChanged
                Me.Controls.Add(checkTotal)

                Dim lbl As New DevExpress.XtraEditors.LabelControl
                lbl.Location = New System.Drawing.Point(12, lblDimensiones.Location.Y + 21 + 18 * ifields)
                lbl.Name = "lbl_" & lstFields(ifields).FieldName
                lbl.Size = New System.Drawing.Size(150, 13)
                lbl.MaximumSize = New System.Drawing.Size(150, 13)
                If lstFields(ifields).HeaderDisplayText.Length > 15 Then
                    lbl.Text = lstFields(ifields).HeaderDisplayText.Substring(0, 15) & "..."
                Else
                    lbl.Text = lstFields(ifields).HeaderDisplayText
                End If
                lbl.Appearance.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Bold)
                Me.Controls.Add(lbl)

                ' As in the Top N builder, the lines end under the last row. With 3 fields, the
                ' last label is at y 67, so LineShape1 is at 87 and LineShape2 at 92; the controls
                ' after the loop are placed from these values.
                LineShape1.X1 = lbl.Location.X
                LineShape1.X2 = 305
                LineShape1.Y1 = lbl.Location.Y + 20
                LineShape1.Y2 = LineShape1.Y1
                LineShape2.X1 = LineShape1.X1
                LineShape2.X2 = LineShape1.X2
                LineShape2.Y1 = LineShape1.Y1 + 5
                LineShape2.Y2 = LineShape1.Y2 + 5

                LineShape3.X1 = checkTotal.Location.X + 30
                LineShape3.X2 = checkTotal.Location.X + 30
                LineShape3.Y1 = 3
                LineShape3.Y2 = LineShape1.Y1

                ' Height is 18 per row index plus 180 to leave room for the three options below
                ' the rows; width is fixed at 330 for the two columns.
                Me.Height = 18 * ifields + 180
                Me.Width = 330
                Me.Top = frmInformesDev.Top + 50
                Me.Left = frmInformesDev.Width - Me.Width - 50
            Next

            Dim CheckShowTotalsForsingleValues As New DevExpress.XtraEditors.CheckEdit
            ' Placed 10 pixels below LineShape2, so its position depends on the last row built;
            ' with no fields, the lines keep their designer positions.
            CheckShowTotalsForsingleValues.Location = New System.Drawing.Point(200, LineShape2.Y1 + 10)
            CheckShowTotalsForsingleValues.Name = "Check_ShowTotalsForSingleValues"
            ' The Tag is an empty string, not a field, and this box's handler reads only the
            ' grid's OptionsView.
            CheckShowTotalsForsingleValues.Tag = ""
            If Grid.OptionsView.ShowTotalsForSingleValues = True Then
                CheckShowTotalsForsingleValues.CheckState = CheckState.Checked
            Else
                CheckShowTotalsForsingleValues.CheckState = CheckState.Unchecked
            End If
            CheckShowTotalsForsingleValues.Text = ""
            CheckShowTotalsForsingleValues.Width = CheckShowTotalsForsingleValues.Height
            CheckShowTotalsForsingleValues.TabIndex = 1
            AddHandler CheckShowTotalsForsingleValues.CheckedChanged, AddressOf checkCheckedChangedShowTotalsForSingleValues
            Me.Controls.Add(CheckShowTotalsForsingleValues)

            Dim lblTotalForsingleValues As New DevExpress.XtraEditors.LabelControl
            lblTotalForsingleValues.Location = New System.Drawing.Point(12, LineShape2.Y1 + 13)
            lblTotalForsingleValues.Name = "lbl_ShowTotalsForSingleValues"
            lblTotalForsingleValues.Size = New System.Drawing.Size(200, 13)
            lblTotalForsingleValues.MaximumSize = New System.Drawing.Size(200, 13)
            lblTotalForsingleValues.Text = "Total para valores únicos"
            lblTotalForsingleValues.Appearance.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Bold)
            Me.Controls.Add(lblTotalForsingleValues)

            ' Each of the three option boxes is placed relative to the one above it, so moving the
            ' first box moves the whole block.
            Dim CheckShowTotalGeneralForsingleValues As New DevExpress.XtraEditors.CheckEdit
            CheckShowTotalGeneralForsingleValues.Location = New System.Drawing.Point(200, CheckShowTotalsForsingleValues.Location.Y + 18)
            CheckShowTotalGeneralForsingleValues.Name = "Check_ShowTotalGeneralForSingleValues"
            CheckShowTotalGeneralForsingleValues.Tag = ""
            If Grid.OptionsView.ShowGrandTotalsForSingleValues = True Then
                CheckShowTotalGeneralForsingleValues.CheckState = CheckState.Checked
            Else
                CheckShowTotalGeneralForsingleValues.CheckState = CheckState.Unchecked
            End If
            CheckShowTotalGeneralForsingleValues.Text = ""
            CheckShowTotalGeneralForsingleValues.Width = CheckShowTotalsForsingleValues.Height
            CheckShowTotalGeneralForsingleValues.TabIndex = 1
            AddHandler CheckShowTotalGeneralForsingleValues.CheckedChanged, AddressOf checkCheckedChangedShowTotalGeneralForSingleValues
            Me.Controls.Add(CheckShowTotalGeneralForsingleValues)

            Dim lblShowTotalGeneralForSingleValues As New DevExpress.XtraEditors.LabelControl
            lblShowTotalGeneralForSingleValues.Location = New System.Drawing.Point(12, lblTotalForsingleValues.Location.Y + 18)
            lblShowTotalGeneralForSingleValues.Name = "lbl_ShowTotalGenetalForSingleValues"
            lblShowTotalGeneralForSingleValues.Size = New System.Drawing.Size(200, 13)
            lblShowTotalGeneralForSingleValues.MaximumSize = New System.Drawing.Size(200, 13)
            lblShowTotalGeneralForSingleValues.Text = "Total general para valores únicos"
            lblShowTotalGeneralForSingleValues.Appearance.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Bold)
            Me.Controls.Add(lblShowTotalGeneralForSingleValues)

            Dim CheckShowChangedDataCF As New DevExpress.XtraEditors.CheckEdit
            CheckShowChangedDataCF.Location = New System.Drawing.Point(270, CheckShowTotalsForsingleValues.Location.Y + 50)
            CheckShowChangedDataCF.Name = "Check_ChangedDataCF"
            CheckShowChangedDataCF.Tag = ""
            ' Only the None and RowArea data-field areas set a state. Any other area leaves the
            ' box unchecked from this line, and toggling it later would switch the grid to one of
            ' those two areas.
            CheckShowChangedDataCF.Checked = False
            If Grid.OptionsDataField.Area = PivotDataArea.None Then
                CheckShowChangedDataCF.CheckState = CheckState.Unchecked
            ElseIf Grid.OptionsDataField.Area = PivotDataArea.RowArea Then
                CheckShowChangedDataCF.CheckState = CheckState.Checked
            End If
            CheckShowChangedDataCF.Text = ""
            CheckShowChangedDataCF.Width = CheckShowTotalsForsingleValues.Height
            CheckShowChangedDataCF.TabIndex = 1
            AddHandler CheckShowChangedDataCF.CheckedChanged, AddressOf checkCheckedChangedDataCF
            Me.Controls.Add(CheckShowChangedDataCF)

            Dim lblShowChangedDataCF As New DevExpress.XtraEditors.LabelControl
            lblShowChangedDataCF.Location = New System.Drawing.Point(12, lblTotalForsingleValues.Location.Y + 50)
            lblShowChangedDataCF.Name = "lbl_ChangedDataCF"
            lblShowChangedDataCF.Size = New System.Drawing.Size(200, 13)
            lblShowChangedDataCF.MaximumSize = New System.Drawing.Size(250, 13)
            lblShowChangedDataCF.Text = "Medidas en Filas(check)/Columnas(uncheck)"
            lblShowChangedDataCF.Appearance.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Bold)
            Me.Controls.Add(lblShowChangedDataCF)

            Dim lblTotalsGeneral As New DevExpress.XtraEditors.LabelControl
            ' The grand-total block is fixed at the top right, independent of the number of rows,
            ' starting level with the "Dimensiones" header.
            lblTotalsGeneral.Location = New System.Drawing.Point(200, 10)
            lblTotalsGeneral.Name = "lblTOTALSG"
            lblTotalsGeneral.Size = New System.Drawing.Size(200, 13)
            lblTotalsGeneral.MaximumSize = New System.Drawing.Size(200, 13)
            lblTotalsGeneral.Text = "Totales generales"
            lblTotalsGeneral.Appearance.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Italic)
            Me.Controls.Add(lblTotalsGeneral)

            Dim CheckShowTotalGeneralRow As New DevExpress.XtraEditors.CheckEdit
            CheckShowTotalGeneralRow.Location = New System.Drawing.Point(290, lblTotalsGeneral.Location.Y + 18)
            CheckShowTotalGeneralRow.Name = "Check_ShowTotalGeneralRow"
            CheckShowTotalGeneralRow.Tag = ""
            If Grid.OptionsView.ShowRowGrandTotals = True Then
                CheckShowTotalGeneralRow.CheckState = CheckState.Checked
            Else
                CheckShowTotalGeneralRow.CheckState = CheckState.Unchecked
            End If
            CheckShowTotalGeneralRow.Text = ""
            CheckShowTotalGeneralRow.Width = CheckShowTotalsForsingleValues.Height
            CheckShowTotalGeneralRow.TabIndex = 1
            AddHandler CheckShowTotalGeneralRow.CheckedChanged, AddressOf checkCheckedChangedShowTotalGeneralRow
            Me.Controls.Add(CheckShowTotalGeneralRow)

            Dim lblShowTotalGeneralRow As New DevExpress.XtraEditors.LabelControl
            lblShowTotalGeneralRow.Location = New System.Drawing.Point(220, lblTotalsGeneral.Location.Y + 21)
            lblShowTotalGeneralRow.Name = "lbl_ShowTotalGeneralRow"
            lblShowTotalGeneralRow.Size = New System.Drawing.Size(200, 13)
            lblShowTotalGeneralRow.MaximumSize = New System.Drawing.Size(200, 13)
            lblShowTotalGeneralRow.Text = "Filas"
            lblShowTotalGeneralRow.Appearance.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Bold)
            Me.Controls.Add(lblShowTotalGeneralRow)

            Dim CheckShowTotalGeneralColumn As New DevExpress.XtraEditors.CheckEdit
            CheckShowTotalGeneralColumn.Location = New System.Drawing.Point(290, CheckShowTotalGeneralRow.Location.Y + 18)
            CheckShowTotalGeneralColumn.Name = "Check_ShowTotalGeneralColumn"
            CheckShowTotalGeneralColumn.Tag = ""
            If Grid.OptionsView.ShowColumnGrandTotals = True Then
                CheckShowTotalGeneralColumn.CheckState = CheckState.Checked
            Else
                CheckShowTotalGeneralColumn.CheckState = CheckState.Unchecked
            End If
            CheckShowTotalGeneralColumn.Text = ""
            CheckShowTotalGeneralColumn.Width = CheckShowTotalGeneralColumn.Height
            CheckShowTotalGeneralColumn.TabIndex = 1
            AddHandler CheckShowTotalGeneralColumn.CheckedChanged, AddressOf checkCheckedChangedShowTotalGeneralColumn
            Me.Controls.Add(CheckShowTotalGeneralColumn)

            Dim lblShowTotalGeneralColumn As New DevExpress.XtraEditors.LabelControl
            lblShowTotalGeneralColumn.Location = New System.Drawing.Point(220, lblShowTotalGeneralRow.Location.Y + 18)
            lblShowTotalGeneralColumn.Name = "lbl_ShowTotalGeneralColumn"
            lblShowTotalGeneralColumn.Size = New System.Drawing.Size(200, 13)
            lblShowTotalGeneralColumn.MaximumSize = New System.Drawing.Size(200, 13)
            lblShowTotalGeneralColumn.Text = "Columnas"
            lblShowTotalGeneralColumn.Appearance.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Bold)
            Me.Controls.Add(lblShowTotalGeneralColumn)
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' Shows or hides the row grand totals to match the box, inside one update batch.
    ''' </summary>
    Private Sub checkCheckedChangedShowTotalGeneralRow(ByVal sender As Object, ByVal e As System.EventArgs)
        Me.Cursor = Cursors.WaitCursor
        Dim checkTotalGeneralRow As DevExpress.XtraEditors.CheckEdit = sender
        Grid.BeginUpdate()
        If checkTotalGeneralRow.CheckState = CheckState.Checked Then

            Grid.OptionsView.ShowRowGrandTotals = True
        Else
            Grid.OptionsView.ShowRowGrandTotals = False
        End If
        Grid.EndUpdate()

        ' ProvideColumnTotals is set True and at once back to False, so it always ends False;
        ' every handler except the data-area one runs this same pair after its change.
        Grid.OptionsChartDataSource.ProvideColumnTotals = True
        Grid.OptionsChartDataSource.ProvideColumnTotals = False

        Me.Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Same pattern as the row handler, applied to ShowColumnGrandTotals.
    ''' </summary>
    Private Sub checkCheckedChangedShowTotalGeneralColumn(ByVal sender As Object, ByVal e As System.EventArgs)
        Me.Cursor = Cursors.WaitCursor
        Dim checkTotalGeneralColumn As DevExpress.XtraEditors.CheckEdit = sender
        Grid.BeginUpdate()
        If checkTotalGeneralColumn.CheckState = CheckState.Checked Then

            Grid.OptionsView.ShowColumnGrandTotals = True
        Else
            Grid.OptionsView.ShowColumnGrandTotals = False
        End If
        Grid.EndUpdate()

        Grid.OptionsChartDataSource.ProvideColumnTotals = True
        Grid.OptionsChartDataSource.ProvideColumnTotals = False

        Me.Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Applies the box to OptionsView.ShowTotalsForSingleValues, which the builder also read to set
    ''' the starting state.
    ''' </summary>
    Private Sub checkCheckedChangedShowTotalsForSingleValues(ByVal sender As Object, ByVal e As System.EventArgs)
        Me.Cursor = Cursors.WaitCursor
        Dim CheckShowTotalsForsingleValues As DevExpress.XtraEditors.CheckEdit = sender
        Grid.BeginUpdate()
        If CheckShowTotalsForsingleValues.CheckState = CheckState.Checked Then

            Grid.OptionsView.ShowTotalsForSingleValues = True
        Else
            Grid.OptionsView.ShowTotalsForSingleValues = False
        End If
        Grid.EndUpdate()

        Grid.OptionsChartDataSource.ProvideColumnTotals = True
        Grid.OptionsChartDataSource.ProvideColumnTotals = False

        Me.Cursor = Cursors.Default
    End Sub
    ''' <summary>
    ''' Applies the box to OptionsView.ShowGrandTotalsForSingleValues.
    ''' </summary>
    Private Sub checkCheckedChangedShowTotalGeneralForSingleValues(ByVal sender As Object, ByVal e As System.EventArgs)
        Me.Cursor = Cursors.WaitCursor
        Dim CheckShowTotalGeneralForsingleValues As DevExpress.XtraEditors.CheckEdit = sender
        Grid.BeginUpdate()
        If CheckShowTotalGeneralForsingleValues.CheckState = CheckState.Checked Then

            Grid.OptionsView.ShowGrandTotalsForSingleValues = True
        Else
            Grid.OptionsView.ShowGrandTotalsForSingleValues = False
        End If
        Grid.EndUpdate()

        Grid.OptionsChartDataSource.ProvideColumnTotals = True
        Grid.OptionsChartDataSource.ProvideColumnTotals = False

        Me.Cursor = Cursors.Default
    End Sub
    ''' <summary>
    ''' Switches where the data fields are laid out: checked puts them in rows (RowArea) and
    ''' unchecked sets None. Unlike the other handlers, it does not run the ProvideColumnTotals
    ''' pair.
    ''' </summary>
    Private Sub checkCheckedChangedDataCF(ByVal sender As Object, ByVal e As System.EventArgs)
        Me.Cursor = Cursors.WaitCursor
        Dim CheckShowDataChangedCF As DevExpress.XtraEditors.CheckEdit = sender
        Grid.BeginUpdate()
        If CheckShowDataChangedCF.CheckState = CheckState.Checked Then
            'visible Medidas en filas
            Grid.OptionsDataField.Area = PivotDataArea.RowArea

        Else
            'visible Medidas en Columnas
            Grid.OptionsDataField.Area = PivotDataArea.None

        End If
        Grid.EndUpdate()

        Me.Cursor = Cursors.Default
    End Sub
    ''' <summary>
    ''' Turns automatic subtotals on or off for the field held in the sender's Tag; the cast relies
    ''' on the Tag being set by BuildFormTotals.
    ''' </summary>
    Private Sub checkCheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        Me.Cursor = Cursors.WaitCursor
        Dim checkItem As DevExpress.XtraEditors.CheckEdit = sender
        Grid.BeginUpdate()
        Dim field As DevExpress.XtraPivotGrid.PivotGridField = checkItem.Tag
        If checkItem.CheckState = CheckState.Checked Then
            field.TotalsVisibility = PivotTotalsVisibility.AutomaticTotals
        Else
            field.TotalsVisibility = PivotTotalsVisibility.None
        End If
        Grid.EndUpdate()

        Grid.OptionsChartDataSource.ProvideColumnTotals = True
        Grid.OptionsChartDataSource.ProvideColumnTotals = False
        Me.Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Applies the running-total box to its field. It then copies the current chkCrossGroup state
    ''' into AllowCrossGroupVariation, so a running-total change always carries the cross-group
    ''' setting with it.
    ''' </summary>
    Private Sub checkCheckedChangedRT(ByVal sender As Object, ByVal e As System.EventArgs)
        Me.Cursor = Cursors.WaitCursor
        Dim checkRT As DevExpress.XtraEditors.CheckEdit = sender
        Grid.BeginUpdate()
        Dim fieldRT As DevExpress.XtraPivotGrid.PivotGridField = checkRT.Tag
        fieldRT.RunningTotal = checkRT.Checked
        Grid.EndUpdate()
        Grid.OptionsData.AllowCrossGroupVariation = chkCrossGroup.Checked

        Me.Refresh()

        Grid.OptionsChartDataSource.ProvideColumnTotals = True
        Grid.OptionsChartDataSource.ProvideColumnTotals = False
        Me.Cursor = Cursors.Default
    End Sub
    ''' <summary>
    ''' Scans the form's check boxes whose names start with "CheckRT_" and stops at the first
    ''' unchecked one, refreshing the form after each checked one. It then loads chkCrossGroup from
    ''' the grid with the guard flag raised, so the change handler does not write the value back.
    ''' </summary>
    Private Sub ComprobarCheckRT_CrossGroup()
        If chkCrossGroupBulding = False Then
            For Each c In Me.Controls
                ' Comparing the full type name matches only exact CheckEdit instances, not
                ' subclasses; the late-bound c.Name and c.Checked calls need Option Strict Off.
                If c.GetType().ToString = "DevExpress.XtraEditors.CheckEdit" Then
                    If c.Name.ToString.Substring(0, 8) = "CheckRT_" Then
                        If c.Checked = False Then Exit For
                        Me.Refresh()
                    End If
                End If
            Next
            ' The flag is raised only for this assignment and lowered straight after, so later
            ' clicks by the user reach the grid again.
            chkCrossGroupBulding = True
            chkCrossGroup.Checked = Grid.OptionsData.AllowCrossGroupVariation
            chkCrossGroupBulding = False
        End If
    End Sub

    ''' <summary>
    ''' Serves both Click and TextChanged of every Top N spin edit. It raises a negative value to 0,
    ''' then writes the count and the current ChkOthers state to the field in the Tag.
    ''' </summary>
    Private Sub seTopValueChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        Me.Cursor = Cursors.WaitCursor
        ' Late-bound access on the sender; setting the value here changes the text and can fire
        ' this handler again with the corrected value.
        If sender.value < 0 Then sender.value = 0
        Dim ste As DevExpress.XtraEditors.SpinEdit = sender
        Grid.BeginUpdate()
        Dim field As DevExpress.XtraPivotGrid.PivotGridField = ste.Tag
        ' With IsFloatValue False the value is a whole number, so converting it to Int32 does not
        ' lose a fraction.
        field.TopValueCount = Convert.ToInt32(ste.Value)
        ' Every count change also stamps the shared "others" setting onto that one field, keeping
        ' it in line with ChkOthers.
        field.TopValueShowOthers = ChkOthers.Checked
        Grid.EndUpdate()
        Grid.OptionsChartDataSource.ProvideColumnTotals = True
        Grid.OptionsChartDataSource.ProvideColumnTotals = False
        Me.Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Sets every spin edit on the form to 0. When a box's text changes, its TextChanged handler
    ''' writes TopValueCount = 0 to its field, one grid update per box; boxes already at 0 trigger
    ''' no write.
    ''' </summary>
    Private Sub SimpleButton1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SimpleButton1.Click
        Me.Cursor = Cursors.WaitCursor
        For Each c In Me.Controls
            If c.GetType().ToString = "DevExpress.XtraEditors.SpinEdit" Then
                c.value = 0
                Me.Refresh()
            End If
        Next
        Me.Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Applies the shared "others" box to all candidate fields chosen by the same filter as Load,
    ''' whatever their current Top N count, then runs the ProvideColumnTotals pair once for the
    ''' whole batch.
    ''' </summary>
    Private Sub ChkOthers_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChkOthers.CheckedChanged
        If Grid IsNot Nothing Then
            For icampo As Integer = 0 To Grid.Fields.Count - 1
                If (Grid.Fields(icampo).Area = PivotArea.ColumnArea _
                    Or Grid.Fields(icampo).Area = PivotArea.RowArea _
                    Or Grid.Fields(icampo).Area = PivotArea.FilterArea) And _
                    Grid.Fields(icampo).HeaderDisplayText <> "INFORMATION_CUBE" And Grid.Fields(icampo).ImageIndex = -1 Then
                    Grid.Fields(icampo).TopValueShowOthers = ChkOthers.Checked
                End If
            Next
            Grid.OptionsChartDataSource.ProvideColumnTotals = True
            Grid.OptionsChartDataSource.ProvideColumnTotals = False

        End If
    End Sub
    ''' <summary>
    ''' Writes the user's choice to AllowCrossGroupVariation unless the guard flag shows the box is
    ''' being set by the program. The flag stays raised during the write so a nested change event is
    ''' ignored.
    ''' </summary>
    Private Sub chkCrossGroup_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkCrossGroup.CheckedChanged
        If chkCrossGroupBulding = False Then
            Me.Cursor = Cursors.WaitCursor
            chkCrossGroupBulding = True
            If Grid IsNot Nothing Then
                Grid.OptionsData.AllowCrossGroupVariation = chkCrossGroup.Checked
                Me.Cursor = Cursors.Default
            End If
            chkCrossGroupBulding = False
        End If
    End Sub
End Class
