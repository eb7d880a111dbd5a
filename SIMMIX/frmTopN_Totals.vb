' Builds a small floating options panel for the pivot grid on the report form's selected tab, and
' writes every change straight back to that grid. On load it collects the row, column and filter
' fields. tipoForm then picks one of two layouts: a Top N and running-total layout, or a totals
' layout. Both create their editors at run time, keep the target PivotGridField in each editor's
' Tag, and wire handlers that change the grid between BeginUpdate and EndUpdate. Two shared flags
' mark check changes made by code, so the paired handlers skip them.
Imports DevExpress.XtraPivotGrid
Imports DevExpress.XtraPivotGrid.Data

Public Class frmTopN_Totals
    ''' <summary>
    ''' Chooses the layout built in Load: "TOP_N" or "TOTALS". The caller must set it before the
    ''' form loads. Any other value builds no editors, but the form is still sized and placed.
    ''' </summary>
    Public tipoForm As String = ""
    ''' <summary>
    ''' Replaced in Load by the pivot grid taken from the selected tab page. Every handler edits
    ''' that grid.
    ''' </summary>
    Dim Grid As New DevExpress.XtraPivotGrid.PivotGridControl
    ''' <summary>
    ''' Set to True while code, not the user, changes chkCrossGroup. chkCrossGroup_CheckedChanged
    ''' then does nothing, and ComprobarCheckRT_CrossGroup skips its work.
    ''' </summary>
    Dim chkCrossGroupBulding As Boolean = False
    ''' <summary>
    ''' Set to True inside UpdateCheck. The two row-total handlers then ignore the check change that
    ''' UpdateCheck makes, so unchecking the paired box does not set RowTotalsLocation a second
    ''' time.
    ''' </summary>
    Dim chkCrossTotalRowBulding As Boolean = False


    Private Sub frmTopN_Totals_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' When the selected tab is titled "Help", nothing is built and the form keeps its designer
        ' size.
        DevTab = frmInformesDev.XtraTab.SelectedTabPage
        If DevTab.Text <> "Help" Then
            ' The first control on the tab page must be the PivotGridControl, or this CType fails.
            Grid = CType(DevTab.Controls.Item(0), DevExpress.XtraPivotGrid.PivotGridControl)
            Dim exisTopN As Boolean = False
            If Not Grid Is Nothing Then
                Dim listFields As New List(Of DevExpress.XtraPivotGrid.PivotGridField)
                For i As Integer = 0 To Grid.Fields.Count - 1
                    ' The numbers 0, 1 and 2 are the PivotArea values for the row, column and
                    ' filter areas. Data-area measures are therefore never offered for Top N or
                    ' totals.
                    If Grid.Fields(i).Area = 0 Or Grid.Fields(i).Area = 1 Or Grid.Fields(i).Area = 2 Then
                        If Grid.Fields(i).HeaderDisplayText <> "INFORMATION_CUBE" Then 'no acu ni top n a la descripción del Informe
                            ' Only fields with no header image (ImageIndex -1) are listed. The
                            ' same three filters are repeated in ChkOthers_CheckedChanged.
                            If Grid.Fields(i).ImageIndex = -1 Then
                                listFields.Add(Grid.Fields(i))
                                ' exisTopN becomes True if any listed field already shows
                                ' "others". One such field is enough to start ChkOthers checked.
                                If Grid.Fields(i).TopValueShowOthers = True Then exisTopN = True
                            End If
                        End If
                    End If
                Next
                Select Case tipoForm
                    Case "TOP_N"
                        BuildFormTopN(listFields)
                        ' This is set after BuildFormTopN and outside any guard. If the value
                        ' changes, ChkOthers_CheckedChanged copies it to every listed field.
                        ' Example: one field has TopValueShowOthers True, so every listed field
                        ' ends up True.
                        ChkOthers.Checked = exisTopN
                    Case "TOTALS"
                        BuildFormTotals(listFields)
                End Select
                ' The build methods set Height from the number of fields. Freezing both limits to
                ' the current size stops the user from resizing a layout placed by fixed pixel
                ' positions.
                Me.MaximumSize = New Size(Me.Width, Me.Height)
                Me.MinimumSize = Me.MaximumSize
                ' These lines run after the build method, so this position replaces the Top and
                ' Left set inside BuildFormTopN and BuildFormTotals. The form sits 5 pixels inside
                ' the right edge of the report form and 100 pixels below its top.
                Me.Left = frmInformesDev.Left + frmInformesDev.Width - Me.Width - 5
                Me.Top = frmInformesDev.Top + 100
                Me.Opacity = 0.9
                Me.TopMost = True
            End If
        End If
    End Sub

    ''' <summary>
    ''' Creates one row per field: a label, a spin edit for TopValueCount, and a check box for
    ''' RunningTotal. Rows are 18 pixels apart. Example: the row with i = 2 has its spin edit at y
    ''' 65 and its label at y 68.
    ''' </summary>
    Private Sub BuildFormTopN(ByVal lstFields As List(Of DevExpress.XtraPivotGrid.PivotGridField))
        Me.Text = "Top N values y Acumulados"
        SimpleButton1.Visible = True
        LineShape1.Visible = False
        LineShape2.Visible = False
        LineShape3.Visible = True
        ChkOthers.Visible = True
        ' If this actually changes the box, chkCrossGroup_CheckedChanged runs and writes False to
        ' the grid. ComprobarCheckRT_CrossGroup at the end then reads the grid's value back into
        ' the box.
        chkCrossGroup.Checked = False
        chkCrossGroup.Visible = True
        For i As Integer = 0 To lstFields.Count - 1
            Dim seTop As New DevExpress.XtraEditors.SpinEdit
            seTop.EditValue = CType(0, Decimal)
            seTop.Location = New Point(171, 29 + (18 * i))
            ' The field name makes each control name unique on the form. The handlers still find
            ' their field through Tag, not through Name.
            seTop.Name = "seTop_" & lstFields.Item(i).FieldName
            seTop.Tag = lstFields.Item(i) 'se almacena PivotGridField en tag
            seTop.Properties.EditValueChangedFiringMode = DevExpress.XtraEditors.Controls.EditValueChangedFiringMode.Default
            seTop.Properties.IsFloatValue = False
            seTop.Size = New System.Drawing.Size(70, 20)
            seTop.Properties.Mask.MaskType = DevExpress.XtraEditors.Mask.MaskType.Numeric
            seTop.Properties.Mask.EditMask = "N00"
            seTop.Properties.MinValue = 0
            ' The value is read back from the grid by field name. The handlers are only added
            ' below, so loading the current count does not write it back to the grid.
            seTop.Value = CType(Grid.Fields(lstFields.Item(i).FieldName).TopValueCount, Decimal)
            seTop.TabIndex = i
            seTop.Visible = True
            ' Both Click and TextChanged go to the same handler, so clicking the spin buttons and
            ' typing a number both update the field.
            AddHandler seTop.Click, AddressOf seTopValueChanged
            AddHandler seTop.TextChanged, AddressOf seTopValueChanged
            Me.Controls.Add(seTop)

            Dim lbl As New DevExpress.XtraEditors.LabelControl
            lbl.Location = New Point(12, 32 + (18 * i))
            lbl.Name = "lbl_" & lstFields.Item(i).FieldName
            lbl.Size = New System.Drawing.Size(150, 13)
            lbl.MaximumSize = New Size(150, 13)
            ' Long header texts are cut to 15 characters plus "..." to fit the 150-pixel label.
            ' Example: a 20-character header shows as 18 characters.
            If lstFields.Item(i).HeaderDisplayText.Length > 15 Then
                lbl.Text = lstFields.Item(i).HeaderDisplayText.Substring(0, 15) & "..."
            Else
                lbl.Text = lstFields.Item(i).HeaderDisplayText
            End If
            lbl.Appearance.Font = New System.Drawing.Font("Arial", 8, FontStyle.Bold)
            Me.Controls.Add(lbl)

            Dim check As New DevExpress.XtraEditors.CheckEdit
            check.Location = New Point(290, 29 + (18 * i))
            check.Name = "CheckRT_" & lstFields.Item(i).FieldName
            check.Tag = lstFields.Item(i) 'se almacena PivotGridField en tag
            ' The box starts with the field's current RunningTotal value. The handler is only
            ' added afterwards, so this does not change the grid.
            If Not lstFields.Item(i).RunningTotal Then
                check.CheckState = CheckState.Unchecked
            Else
                check.CheckState = CheckState.Checked
            End If
            check.Text = ""
            check.Width = check.Height
            check.TabIndex = 2
            AddHandler check.CheckedChanged, AddressOf checkCheckedChangedRT
            Me.Controls.Add(check)

            ' The lines are recomputed on every pass, so they end up placed by the last row.
            ' LineShape1 sits 20 pixels under the last label, LineShape2 5 pixels below that, and
            ' LineShape3 is a vertical line at x 250 running from the top down to LineShape1.
            LineShape1.X1 = lbl.Location.X
            LineShape1.X2 = 305
            LineShape1.Y1 = lbl.Location.Y + 20
            LineShape1.Y2 = LineShape1.Y1
            LineShape2.X1 = LineShape1.X1
            LineShape2.X2 = LineShape1.X2
            LineShape2.Y1 = LineShape1.Y1 + 5
            LineShape2.Y2 = LineShape1.Y2 + 5
            LineShape3.X1 = check.Location.X - 40
            LineShape3.X2 = check.Location.X - 40
            LineShape3.Y1 = 3
            LineShape3.Y2 = LineShape1.Y1

            ' Height also ends up set by the last row: 18 × (count − 1) + 120. With three fields
            ' it is 156. An empty list leaves the designer height.
            Me.Height = (18 * i) + 120
            Me.Top = frmInformesDev.Top + 50
            Me.Left = frmInformesDev.Width - Me.Width - 50
        Next
        ' Runs after all CheckRT_ boxes exist, so the cross-group check box starts with the grid's
        ' current setting.
        ComprobarCheckRT_CrossGroup()
    End Sub

    ''' <summary>
    ''' Creates one check box per field for its automatic totals, then a fixed block of options for
    ''' the whole grid. The fixed block is placed below LineShape2, so its position depends on how
    ''' many fields were listed. Any exception is shown in a message box and the rest of the build
    ''' is skipped.
    ''' </summary>
    Private Sub BuildFormTotals(ByVal lstFields As List(Of DevExpress.XtraPivotGrid.PivotGridField))
        Try
            Me.Text = "Show/Hide totals"
            SimpleButton1.Visible = False
            LineShape1.Visible = True
            LineShape2.Visible = True
            LineShape3.Visible = True
            ChkOthers.Visible = False
            chkCrossGroup.Visible = False
            'dimensiones
            Dim lblDim As New DevExpress.XtraEditors.LabelControl
            lblDim.Location = New Point(13, 10)
            lblDim.Name = "lblDimensiones"
            lblDim.Size = New System.Drawing.Size(200, 13)
            lblDim.MaximumSize = New Size(200, 13)
            lblDim.Text = "Dimensiones"
            lblDim.Appearance.Font = New System.Drawing.Font("Arial", 9, FontStyle.Italic)
            Me.Controls.Add(lblDim)

            For i As Integer = 0 To lstFields.Count - 1
                Dim check As New DevExpress.XtraEditors.CheckEdit
                ' Dimension rows start 18 pixels below the "Dimensiones" heading at y 10. Check
                ' boxes are at y 28 + 18i and their labels at y 31 + 18i.
                check.Location = New Point(150, lblDim.Location.Y + 18 + (18 * i))
                check.Name = "Check_" & lstFields.Item(i).FieldName
                check.Tag = lstFields.Item(i) 'se almacena PivotGridField en tag
                ' Only AutomaticTotals shows as checked. Any other TotalsVisibility value shows
                ' unchecked, and toggling the box sets either AutomaticTotals or None.
                If lstFields.Item(i).TotalsVisibility = PivotTotalsVisibility.AutomaticTotals Then
                    check.CheckState = CheckState.Checked
                Else
                    check.CheckState = CheckState.Unchecked
                End If
                check.Text = ""
                check.Width = check.Height
                check.TabIndex = 1
                AddHandler check.CheckedChanged, AddressOf checkCheckedChanged
                Me.Controls.Add(check)

                Dim lbl As New DevExpress.XtraEditors.LabelControl
                lbl.Location = New Point(12, lblDim.Location.Y + 21 + (18 * i))
                lbl.Name = "lbl_" & lstFields.Item(i).FieldName
                lbl.Size = New System.Drawing.Size(150, 13)
                lbl.MaximumSize = New Size(150, 13)
                If lstFields.Item(i).HeaderDisplayText.Length > 15 Then
                    lbl.Text = lstFields.Item(i).HeaderDisplayText.Substring(0, 15) & "..."
                Else
                    lbl.Text = lstFields.Item(i).HeaderDisplayText
                End If
                lbl.Appearance.Font = New System.Drawing.Font("Arial", 8, FontStyle.Bold)
                Me.Controls.Add(lbl)

                LineShape1.X1 = lbl.Location.X
                LineShape1.X2 = 305
                LineShape1.Y1 = lbl.Location.Y + 20
                LineShape1.Y2 = LineShape1.Y1
                LineShape2.X1 = LineShape1.X1
                LineShape2.X2 = LineShape1.X2
                LineShape2.Y1 = LineShape1.Y1 + 5
                LineShape2.Y2 = LineShape1.Y2 + 5
                ' In this layout the vertical line sits 30 pixels right of the check boxes (x
                ' 180). It separates the dimension list from the grand-total options on the right.
                LineShape3.X1 = check.Location.X + 30
                LineShape3.X2 = check.Location.X + 30
                LineShape3.Y1 = 3
                LineShape3.Y2 = LineShape1.Y1

                ' Final height is 18 × (count − 1) + 270, which leaves room for the fixed option
                ' block under the list. Example: three fields give 306.
                Me.Height = (18 * i) + 270
                Me.Width = 350
                Me.Top = frmInformesDev.Top + 50
                Me.Left = frmInformesDev.Width - Me.Width - 50
            Next
            'Totales generales
            Dim chSinTotales As New DevExpress.XtraEditors.CheckEdit
            ' Anchored to LineShape2, which follows the last dimension row. Example: with three
            ' fields the last label is at y 67, LineShape2 at y 92, and this box at y 102.
            chSinTotales.Location = New Point(200, LineShape2.Y1 + 10)
            chSinTotales.Name = "Check_ShowTotalsForSingleValues"
            chSinTotales.Tag = ""
            If Grid.OptionsView.ShowTotalsForSingleValues Then
                chSinTotales.CheckState = CheckState.Checked
            Else
                chSinTotales.CheckState = CheckState.Unchecked
            End If
            chSinTotales.Text = ""
            chSinTotales.Width = chSinTotales.Height
            chSinTotales.TabIndex = 1
            AddHandler chSinTotales.CheckedChanged, AddressOf checkCheckedChangedShowTotalsForSingleValues
            Me.Controls.Add(chSinTotales)

            Dim lblSinTotales As New DevExpress.XtraEditors.LabelControl
            lblSinTotales.Location = New Point(12, LineShape2.Y1 + 13)
            lblSinTotales.Name = "lbl_ShowTotalsForSingleValues"
            lblSinTotales.Size = New System.Drawing.Size(200, 13)
            lblSinTotales.MaximumSize = New Size(200, 13)
            lblSinTotales.Text = "Total para valores únicos"
            lblSinTotales.Appearance.Font = New System.Drawing.Font("Arial", 8, FontStyle.Bold)
            Me.Controls.Add(lblSinTotales)

            Dim chSinTotalesGeneral As New DevExpress.XtraEditors.CheckEdit
            chSinTotalesGeneral.Location = New Point(200, chSinTotales.Location.Y + 18)
            chSinTotalesGeneral.Name = "Check_ShowTotalGeneralForSingleValues"
            chSinTotalesGeneral.Tag = ""
            If Grid.OptionsView.ShowGrandTotalsForSingleValues Then
                chSinTotalesGeneral.CheckState = CheckState.Checked
            Else
                chSinTotalesGeneral.CheckState = CheckState.Unchecked
            End If
            chSinTotalesGeneral.Text = ""
            chSinTotalesGeneral.Width = chSinTotales.Height
            chSinTotalesGeneral.TabIndex = 1
            AddHandler chSinTotalesGeneral.CheckedChanged, AddressOf checkCheckedChangedShowTotalGeneralForSingleValues
            Me.Controls.Add(chSinTotalesGeneral)

            Dim lblSinTotalesGeneral As New DevExpress.XtraEditors.LabelControl
            lblSinTotalesGeneral.Location = New Point(12, lblSinTotales.Location.Y + 18)
            lblSinTotalesGeneral.Name = "lbl_ShowTotalGenetalForSingleValues"
            lblSinTotalesGeneral.Size = New System.Drawing.Size(200, 13)
            lblSinTotalesGeneral.MaximumSize = New Size(200, 13)
            lblSinTotalesGeneral.Text = "Total general para valores únicos"
            lblSinTotalesGeneral.Appearance.Font = New System.Drawing.Font("Arial", 8, FontStyle.Bold)
            Me.Controls.Add(lblSinTotalesGeneral)

            Dim chMedidasEnFilas As New DevExpress.XtraEditors.CheckEdit
            chMedidasEnFilas.Location = New Point(270, chSinTotales.Location.Y + 50)
            chMedidasEnFilas.Name = "Check_ChangedDataCF"
            chMedidasEnFilas.Tag = ""
            chMedidasEnFilas.Checked = False
            ' The box starts unchecked and becomes checked only when the measures are in the row
            ' area. A column-area value also shows unchecked. Unchecking later sets Area to None,
            ' not to ColumnArea.
            If Grid.OptionsDataField.Area = DevExpress.XtraPivotGrid.PivotDataArea.None Then
                chMedidasEnFilas.CheckState = CheckState.Unchecked
            ElseIf Grid.OptionsDataField.Area = DevExpress.XtraPivotGrid.PivotDataArea.RowArea Then
                chMedidasEnFilas.CheckState = CheckState.Checked
            End If
            chMedidasEnFilas.Text = ""
            chMedidasEnFilas.Width = chSinTotales.Height
            chMedidasEnFilas.TabIndex = 1
            AddHandler chMedidasEnFilas.CheckedChanged, AddressOf checkCheckedChangedDataCF
            Me.Controls.Add(chMedidasEnFilas)

            Dim lblMedidasEnFilas As New DevExpress.XtraEditors.LabelControl
            lblMedidasEnFilas.Location = New Point(12, lblSinTotales.Location.Y + 50)
            lblMedidasEnFilas.Name = "lbl_ChangedDataCF"
            lblMedidasEnFilas.Size = New System.Drawing.Size(200, 13)
            lblMedidasEnFilas.MaximumSize = New Size(250, 13)
            lblMedidasEnFilas.Text = "Medidas en Filas(check)/Columnas(uncheck)"
            lblMedidasEnFilas.Appearance.Font = New System.Drawing.Font("Arial", 8, FontStyle.Bold)
            Me.Controls.Add(lblMedidasEnFilas)
            'spinEditcheckMatDec
            Dim chMatDec As New DevExpress.XtraEditors.CheckEdit
            chMatDec.Location = New Point(200, LineShape2.Y1 + 81)
            chMatDec.Name = "Check_checkMatDec"
            chMatDec.Tag = ""
            ' Checked means any format other than sinDecimales. The value is held on
            ' frmInformesDev, so it stays when this panel closes.
            If frmInformesDev.formatMedidaMat = typeFormatMedidaMat.sinDecimales Then
                chMatDec.CheckState = CheckState.Unchecked
            Else
                chMatDec.CheckState = CheckState.Checked
            End If
            chMatDec.Text = ""
            chMatDec.Width = chSinTotales.Height
            chMatDec.TabIndex = 1
            AddHandler chMatDec.CheckedChanged, AddressOf checkCheckedMatDec
            Me.Controls.Add(chMatDec)

            Dim lblMatDec As New DevExpress.XtraEditors.LabelControl
            lblMatDec.Location = New Point(12, LineShape2.Y1 + 85)
            lblMatDec.Name = "lbl_lblSpinEditcheckMatDec"
            lblMatDec.Size = New System.Drawing.Size(290, 13)
            lblMatDec.MaximumSize = New Size(200, 13)
            lblMatDec.Text = "Matriculaciones con decimales"
            lblMatDec.Appearance.Font = New System.Drawing.Font("Arial", 8, FontStyle.Bold)
            Me.Controls.Add(lblMatDec)
            'spinEditcheckTotRowFirst
            Dim chTotRowFirst As New DevExpress.XtraEditors.CheckEdit
            chTotRowFirst.Location = New Point(200, LineShape2.Y1 + 115)
            chTotRowFirst.Name = "Check_checkTotRowFirst"
            chTotRowFirst.Tag = ""
            ' Checked when row totals are not at Far, which means Near or Tree.
            If Grid.OptionsView.RowTotalsLocation = PivotRowTotalsLocation.Far Then
                chTotRowFirst.CheckState = CheckState.Unchecked
            Else
                chTotRowFirst.CheckState = CheckState.Checked
            End If
            chTotRowFirst.Text = ""
            chTotRowFirst.Width = chSinTotales.Height
            chTotRowFirst.TabIndex = 1
            AddHandler chTotRowFirst.CheckedChanged, AddressOf checkcheckTotRowFirst
            Me.Controls.Add(chTotRowFirst)

            Dim lblTotRowFirst As New DevExpress.XtraEditors.LabelControl
            lblTotRowFirst.Location = New Point(12, LineShape2.Y1 + 115)
            lblTotRowFirst.Name = "lbl_lblSpinEditcheckTotRowFirst"
            lblTotRowFirst.Size = New System.Drawing.Size(290, 13)
            lblTotRowFirst.MaximumSize = New Size(200, 13)
            lblTotRowFirst.Text = "Totales de fila primero"
            lblTotRowFirst.Appearance.Font = New System.Drawing.Font("Arial", 8, FontStyle.Bold)
            Me.Controls.Add(lblTotRowFirst)
            'spinEditcheckTotRowTree
            Dim chTotRowTree As New DevExpress.XtraEditors.CheckEdit
            chTotRowTree.Location = New Point(200, LineShape2.Y1 + 133)
            chTotRowTree.Name = "Check_checkTotRowTree"
            chTotRowTree.Tag = ""
            ' The Tree state wins over "first". Unchecking the "first" box keeps the two row-total
            ' options from both showing checked, because they stand for Near and Tree, two values
            ' of one property.
            If Grid.OptionsView.RowTotalsLocation <> PivotRowTotalsLocation.Tree Then
                chTotRowTree.CheckState = CheckState.Unchecked
            Else
                chTotRowTree.CheckState = CheckState.Checked
                chTotRowFirst.CheckState = CheckState.Unchecked
            End If
            chTotRowTree.Text = ""
            chTotRowTree.Width = chSinTotales.Height
            chTotRowTree.TabIndex = 1
            AddHandler chTotRowTree.CheckedChanged, AddressOf checkcheckTotRowTree
            Me.Controls.Add(chTotRowTree)

            Dim lblTotRowTree As New DevExpress.XtraEditors.LabelControl
            lblTotRowTree.Location = New Point(12, LineShape2.Y1 + 135)
            lblTotRowTree.Name = "lbl_lblSpinEditcheckTotRowTree"
            lblTotRowTree.Size = New System.Drawing.Size(290, 13)
            lblTotRowTree.MaximumSize = New Size(200, 13)
            lblTotRowTree.Text = "Totales de fila en árbol"
            lblTotRowTree.Appearance.Font = New System.Drawing.Font("Arial", 8, FontStyle.Bold)
            Me.Controls.Add(lblTotRowTree)
            'spinEditcheckTotColumnFirst
            Dim chTotColumnFirst As New DevExpress.XtraEditors.CheckEdit
            chTotColumnFirst.Location = New Point(200, LineShape2.Y1 + 151)
            chTotColumnFirst.Name = "Check_checkTotColumnFirst"
            chTotColumnFirst.Tag = ""
            ' Checked for any ColumnTotalsLocation other than Far.
            If Grid.OptionsView.ColumnTotalsLocation = PivotTotalsLocation.Far Then
                chTotColumnFirst.CheckState = CheckState.Unchecked
            Else
                chTotColumnFirst.CheckState = CheckState.Checked
            End If
            chTotColumnFirst.Text = ""
            chTotColumnFirst.Width = chSinTotales.Height
            chTotColumnFirst.TabIndex = 1
            AddHandler chTotColumnFirst.CheckedChanged, AddressOf checkcheckTotColumnFirst
            Me.Controls.Add(chTotColumnFirst)

            Dim lblTotColumnFirst As New DevExpress.XtraEditors.LabelControl
            lblTotColumnFirst.Location = New Point(12, LineShape2.Y1 + 155)
            lblTotColumnFirst.Name = "lbl_lblSpinEditcheckTotColumnFirst"
            lblTotColumnFirst.Size = New System.Drawing.Size(290, 13)
            lblTotColumnFirst.MaximumSize = New Size(200, 13)
            lblTotColumnFirst.Text = "Totales de columna primero"
            lblTotColumnFirst.Appearance.Font = New System.Drawing.Font("Arial", 8, FontStyle.Bold)
            Me.Controls.Add(lblTotColumnFirst)

            'Totales generales
            Dim lblTotGeneral As New DevExpress.XtraEditors.LabelControl
            lblTotGeneral.Location = New Point(200, 10)
            lblTotGeneral.Name = "lblTOTALSG"
            lblTotGeneral.Size = New System.Drawing.Size(200, 13)
            lblTotGeneral.MaximumSize = New Size(200, 13)
            lblTotGeneral.Text = "Totales generales"
            lblTotGeneral.Appearance.Font = New System.Drawing.Font("Arial", 9, FontStyle.Italic)
            Me.Controls.Add(lblTotGeneral)

            Dim chTotGFil As New DevExpress.XtraEditors.CheckEdit
            chTotGFil.Location = New Point(290, lblTotGeneral.Location.Y + 18)
            chTotGFil.Name = "Check_ShowTotalGeneralRow"
            chTotGFil.Tag = ""
            If Grid.OptionsView.ShowRowGrandTotals Then
                chTotGFil.CheckState = CheckState.Checked
            Else
                chTotGFil.CheckState = CheckState.Unchecked
            End If
            chTotGFil.Text = ""
            chTotGFil.Width = chSinTotales.Height
            chTotGFil.TabIndex = 1
            AddHandler chTotGFil.CheckedChanged, AddressOf checkCheckedChangedShowTotalGeneralRow
            Me.Controls.Add(chTotGFil)

            Dim lblTotGFil As New DevExpress.XtraEditors.LabelControl
            lblTotGFil.Location = New Point(220, lblTotGeneral.Location.Y + 21)
            lblTotGFil.Name = "lbl_ShowTotalGeneralRow"
            lblTotGFil.Size = New System.Drawing.Size(200, 13)
            lblTotGFil.MaximumSize = New Size(200, 13)
            lblTotGFil.Text = "Filas"
            lblTotGFil.Appearance.Font = New System.Drawing.Font("Arial", 8, FontStyle.Bold)
            Me.Controls.Add(lblTotGFil)

            Dim chTotGCol As New DevExpress.XtraEditors.CheckEdit
            chTotGCol.Location = New Point(290, chTotGFil.Location.Y + 18)
            chTotGCol.Name = "Check_ShowTotalGeneralColumn"
            chTotGCol.Tag = ""
            If Grid.OptionsView.ShowColumnGrandTotals Then
                chTotGCol.CheckState = CheckState.Checked
            Else
                chTotGCol.CheckState = CheckState.Unchecked
            End If
            chTotGCol.Text = ""
            chTotGCol.Width = chTotGCol.Height
            chTotGCol.TabIndex = 1
            AddHandler chTotGCol.CheckedChanged, AddressOf checkCheckedChangedShowTotalGeneralColumn
            Me.Controls.Add(chTotGCol)

            Dim lblTotGCol As New DevExpress.XtraEditors.LabelControl
            lblTotGCol.Location = New Point(220, lblTotGFil.Location.Y + 18)
            lblTotGCol.Name = "lbl_ShowTotalGeneralColumn"
            lblTotGCol.Size = New System.Drawing.Size(200, 13)
            lblTotGCol.MaximumSize = New Size(200, 13)
            lblTotGCol.Text = "Columnas"
            lblTotGCol.Appearance.Font = New System.Drawing.Font("Arial", 8, FontStyle.Bold)
            Me.Controls.Add(lblTotGCol)

        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Near when checked, Far when unchecked. The Tree box is first cleared through UpdateCheck,
    ''' which raises the guard flag so checkcheckTotRowTree leaves the location alone.
    ''' </summary>
    Private Sub checkcheckTotRowFirst(ByVal sender As Object, ByVal e As System.EventArgs)
        If chkCrossTotalRowBulding = False Then
            Me.Cursor = Cursors.WaitCursor
            UpdateCheck("Check_checkTotRowTree", False)
            Dim ch As DevExpress.XtraEditors.CheckEdit = CType(sender, DevExpress.XtraEditors.CheckEdit)
            Grid.BeginUpdate()
            If ch.CheckState = CheckState.Checked Then
                'Totales primeros en la fila
                Grid.OptionsView.RowTotalsLocation = PivotRowTotalsLocation.Near
            Else
                'Totales debajo en la fila
                Grid.OptionsView.RowTotalsLocation = PivotRowTotalsLocation.Far
            End If
            Grid.EndUpdate()
            'Eliminamos la referencia a COM Dataset para que se actualice el fichero temporal de datos
            Grid.OptionsChartDataSource.ProvideColumnTotals = True
            Grid.OptionsChartDataSource.ProvideColumnTotals = False
            '****************************************************
            Me.Cursor = Cursors.Default
        End If
    End Sub

    ''' <summary>
    ''' Tree when checked. When unchecked it falls back to Far, not Near. The "first" box is cleared
    ''' through UpdateCheck in the same guarded way.
    ''' </summary>
    Private Sub checkcheckTotRowTree(ByVal sender As Object, ByVal e As System.EventArgs)
        If chkCrossTotalRowBulding = False Then
            Me.Cursor = Cursors.WaitCursor
            UpdateCheck("Check_checkTotRowFirst", False)
            Dim ch As DevExpress.XtraEditors.CheckEdit = CType(sender, DevExpress.XtraEditors.CheckEdit)
            Grid.BeginUpdate()
            If ch.CheckState = CheckState.Checked Then
                'Totales debajo de cada fila 
                Grid.OptionsView.RowTotalsLocation = PivotRowTotalsLocation.Tree
            Else
                Grid.OptionsView.RowTotalsLocation = PivotRowTotalsLocation.Far
            End If
            Grid.EndUpdate()
            'Eliminamos la referencia a COM Dataset para que se actualice el fichero temporal de datos
            Grid.OptionsChartDataSource.ProvideColumnTotals = True
            Grid.OptionsChartDataSource.ProvideColumnTotals = False
            '****************************************************
            Me.Cursor = Cursors.Default
        End If
    End Sub

    ''' <summary>
    ''' Finds a CheckEdit by name through late-bound access to Name and Checked. The guard flag is
    ''' True only around the assignment, so only the handler that the assignment raises sees it. A
    ''' name that matches nothing changes nothing.
    ''' </summary>
    Private Sub UpdateCheck(ByVal nameCheck As String, ByVal check As Boolean)
        For Each myCtrl In Controls
            If myCtrl.GetType().ToString = "DevExpress.XtraEditors.CheckEdit" Then
                If myCtrl.name = nameCheck Then
                    chkCrossTotalRowBulding = True
                    myCtrl.checked = check
                    chkCrossTotalRowBulding = False
                End If
            End If
        Next
        Me.Refresh()
    End Sub

    ''' <summary>
    ''' Near when checked, Far when unchecked. Column totals have no tree option, so no other box
    ''' needs clearing.
    ''' </summary>
    Private Sub checkcheckTotColumnFirst(ByVal sender As Object, ByVal e As System.EventArgs)
        Me.Cursor = Cursors.WaitCursor
        Dim ch As DevExpress.XtraEditors.CheckEdit = CType(sender, DevExpress.XtraEditors.CheckEdit)
        Grid.BeginUpdate()
        If ch.CheckState = CheckState.Checked Then
            'Totales delante
            Grid.OptionsView.ColumnTotalsLocation = PivotTotalsLocation.Near
        Else
            'Totales detras
            Grid.OptionsView.ColumnTotalsLocation = PivotTotalsLocation.Far
        End If
        Grid.EndUpdate()
        'Eliminamos la referencia a COM Dataset para que se actualice el fichero temporal de datos
        Grid.OptionsChartDataSource.ProvideColumnTotals = True
        Grid.OptionsChartDataSource.ProvideColumnTotals = False
        '****************************************************
        Me.Cursor = Cursors.Default
    End Sub

    Private Sub checkCheckedChangedShowTotalGeneralRow(ByVal sender As Object, ByVal e As System.EventArgs)
        Me.Cursor = Cursors.WaitCursor
        Dim ch As DevExpress.XtraEditors.CheckEdit = CType(sender, DevExpress.XtraEditors.CheckEdit)
        Grid.BeginUpdate()
        If ch.CheckState = CheckState.Checked Then
            Grid.OptionsView.ShowRowGrandTotals = True
        Else
            Grid.OptionsView.ShowRowGrandTotals = False
        End If
        Grid.EndUpdate()
        'Eliminamos la referencia a COM Dataset para que se actualice el fichero temporal de datos
        Grid.OptionsChartDataSource.ProvideColumnTotals = True
        Grid.OptionsChartDataSource.ProvideColumnTotals = False
        '****************************************************
        Me.Cursor = Cursors.Default
    End Sub

    Private Sub checkCheckedChangedShowTotalGeneralColumn(ByVal sender As Object, ByVal e As System.EventArgs)
        Me.Cursor = Cursors.WaitCursor
        Dim ch As DevExpress.XtraEditors.CheckEdit = CType(sender, DevExpress.XtraEditors.CheckEdit)
        Grid.BeginUpdate()
        If ch.CheckState = CheckState.Checked Then
            Grid.OptionsView.ShowColumnGrandTotals = True
        Else
            Grid.OptionsView.ShowColumnGrandTotals = False
        End If
        Grid.EndUpdate()
        'Eliminamos la referencia a COM Dataset para que se actualice el fichero temporal de datos
        Grid.OptionsChartDataSource.ProvideColumnTotals = True
        Grid.OptionsChartDataSource.ProvideColumnTotals = False
        '****************************************************
        Me.Cursor = Cursors.Default
    End Sub

    Private Sub checkCheckedChangedShowTotalsForSingleValues(ByVal sender As Object, ByVal e As System.EventArgs)
        Me.Cursor = Cursors.WaitCursor
        Dim ch As DevExpress.XtraEditors.CheckEdit = CType(sender, DevExpress.XtraEditors.CheckEdit)
        Grid.BeginUpdate()
        If ch.CheckState = CheckState.Checked Then
            Grid.OptionsView.ShowTotalsForSingleValues = True
        Else
            Grid.OptionsView.ShowTotalsForSingleValues = False
        End If
        Grid.EndUpdate()
        'Eliminamos la referencia a COM Dataset para que se actualice el fichero temporal de datos
        Grid.OptionsChartDataSource.ProvideColumnTotals = True
        Grid.OptionsChartDataSource.ProvideColumnTotals = False
        '****************************************************
        Me.Cursor = Cursors.Default
    End Sub

    Private Sub checkCheckedChangedShowTotalGeneralForSingleValues(ByVal sender As Object, ByVal e As System.EventArgs)
        Me.Cursor = Cursors.WaitCursor
        Dim ch As DevExpress.XtraEditors.CheckEdit = CType(sender, DevExpress.XtraEditors.CheckEdit)
        Grid.BeginUpdate()
        If ch.CheckState = CheckState.Checked Then
            Grid.OptionsView.ShowGrandTotalsForSingleValues = True
        Else
            Grid.OptionsView.ShowGrandTotalsForSingleValues = False
        End If
        Grid.EndUpdate()
        'Eliminamos la referencia a COM Dataset para que se actualice el fichero temporal de datos
        Grid.OptionsChartDataSource.ProvideColumnTotals = True
        Grid.OptionsChartDataSource.ProvideColumnTotals = False
        '****************************************************
        Me.Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Moves the measure headers into the row area when checked, or sets the area to None when
    ''' unchecked.
    ''' </summary>
    Private Sub checkCheckedChangedDataCF(ByVal sender As Object, ByVal e As System.EventArgs)
        Me.Cursor = Cursors.WaitCursor
        Dim ch As DevExpress.XtraEditors.CheckEdit = CType(sender, DevExpress.XtraEditors.CheckEdit)
        Grid.BeginUpdate()
        If ch.CheckState = CheckState.Checked Then
            Grid.OptionsDataField.Area = DevExpress.XtraPivotGrid.PivotDataArea.RowArea
        Else
            Grid.OptionsDataField.Area = DevExpress.XtraPivotGrid.PivotDataArea.None
        End If
        Grid.EndUpdate()
        Me.Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Stores the chosen format on frmInformesDev first. The public overload then applies that
    ''' stored value to the grid.
    ''' </summary>
    Private Sub checkCheckedMatDec(ByVal sender As Object, ByVal e As System.EventArgs)
        If CType(sender, DevExpress.XtraEditors.CheckEdit).Checked = True Then
            frmInformesDev.formatMedidaMat = typeFormatMedidaMat.conDecimales
        Else
            frmInformesDev.formatMedidaMat = typeFormatMedidaMat.sinDecimales
        End If
        checkCheckedMatDec(Grid, frmInformesDev.formatMedidaMat)
    End Sub
    ''' <summary>
    ''' Changes the cell format only for data-area fields whose ToString is exactly "Matricul." or
    ''' "Matr. aa.". The caller must pass a grid, because BeginUpdate is called on it before the
    ''' Nothing test.
    ''' </summary>
    Public Sub checkCheckedMatDec(ByRef grid As DevExpress.XtraPivotGrid.PivotGridControl, ByVal formatMedidaMat As String)
        Me.Cursor = Cursors.WaitCursor
        grid.BeginUpdate()
        If Not grid Is Nothing Then
            Dim lstFields As New List(Of DevExpress.XtraPivotGrid.PivotGridField)
            For i As Integer = 0 To grid.Fields.Count - 1
                If grid.Fields(i).Area = DevExpress.XtraPivotGrid.PivotArea.DataArea Then
                    If grid.Fields(i).ToString = "Matricul." Or grid.Fields(i).ToString = "Matr. aa." Then
                        grid.Fields(i).CellFormat.FormatString = formatMedidaMat
                    End If
                End If
            Next
        End If
        grid.EndUpdate()
        Me.Cursor = Cursors.Default
    End Sub
    Private Sub checkCheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        Me.Cursor = Cursors.WaitCursor
        Dim ch As DevExpress.XtraEditors.CheckEdit = CType(sender, DevExpress.XtraEditors.CheckEdit)
        Grid.BeginUpdate()
        ' The field comes from the Tag set in BuildFormTotals, so the box changes its own field
        ' and no lookup by name is needed.
        Dim pivot As DevExpress.XtraPivotGrid.PivotGridField = CType(ch.Tag, DevExpress.XtraPivotGrid.PivotGridField)
        If ch.CheckState = CheckState.Checked Then
            pivot.TotalsVisibility = DevExpress.XtraPivotGrid.PivotTotalsVisibility.AutomaticTotals
        Else
            pivot.TotalsVisibility = DevExpress.XtraPivotGrid.PivotTotalsVisibility.None
        End If
        Grid.EndUpdate()
        'Eliminamos la referencia a COM Dataset para que se actualice el fichero temporal de datos
        Grid.OptionsChartDataSource.ProvideColumnTotals = True
        Grid.OptionsChartDataSource.ProvideColumnTotals = False
        '****************************************************
        Me.Cursor = Cursors.Default
    End Sub

    Private Sub checkCheckedChangedRT(ByVal sender As Object, ByVal e As System.EventArgs)
        Me.Cursor = Cursors.WaitCursor
        Dim ch As DevExpress.XtraEditors.CheckEdit = CType(sender, DevExpress.XtraEditors.CheckEdit)
        Grid.BeginUpdate()
        Dim pivot As DevExpress.XtraPivotGrid.PivotGridField = CType(ch.Tag, DevExpress.XtraPivotGrid.PivotGridField)
        ' Running totals follow the box directly. The cross-group option is then copied from
        ' chkCrossGroup, so the grid keeps that setting after each running-total change.
        pivot.RunningTotal = ch.Checked
        Grid.EndUpdate()
        Grid.OptionsData.AllowCrossGroupVariation = chkCrossGroup.Checked
        Me.Refresh()
        'Eliminamos la referencia a COM Dataset para que se actualice el fichero temporal de datos
        Grid.OptionsChartDataSource.ProvideColumnTotals = True
        Grid.OptionsChartDataSource.ProvideColumnTotals = False
        '****************************************************
        Me.Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' After the scan, copies the grid's cross-group setting into chkCrossGroup with the guard
    ''' raised, so the grid is not written back. The scan refreshes the form for each checked
    ''' CheckRT_ box and stops at the first unchecked one. The value assigned afterwards does not
    ''' depend on the scan.
    ''' </summary>
    Private Sub ComprobarCheckRT_CrossGroup()
        If chkCrossGroupBulding = False Then
            For Each myCtrl In Controls
                If myCtrl.GetType().ToString = "DevExpress.XtraEditors.CheckEdit" Then
                    If myCtrl.Name.ToString.Substring(0, 8) = "CheckRT_" Then
                        If myCtrl.Checked = False Then Exit For
                        Me.Refresh()
                    End If
                End If
            Next
            chkCrossGroupBulding = True
            chkCrossGroup.Checked = Grid.OptionsData.AllowCrossGroupVariation
            chkCrossGroupBulding = False
        End If
    End Sub

    Private Sub seTopValueChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        Me.Cursor = Cursors.WaitCursor
        ' Negative input is reset to 0 through late binding before the value is read, so
        ' TopValueCount is never given a negative number.
        If sender.value < 0 Then sender.value = 0
        Dim seTop As DevExpress.XtraEditors.SpinEdit = CType(sender, DevExpress.XtraEditors.SpinEdit)
        Grid.BeginUpdate()
        Dim pivot As DevExpress.XtraPivotGrid.PivotGridField = CType(seTop.Tag, DevExpress.XtraPivotGrid.PivotGridField)
        ' With IsFloatValue False the value is a whole number. 0 is passed on as is.
        pivot.TopValueCount = Convert.ToInt32(seTop.Value)
        ' Each count change also reapplies the current "others" choice to this field.
        pivot.TopValueShowOthers = Me.ChkOthers.Checked
        Grid.EndUpdate()
        'Eliminamos la referencia a COM Dataset para que se actualice el fichero temporal de datos
        Grid.OptionsChartDataSource.ProvideColumnTotals = True
        Grid.OptionsChartDataSource.ProvideColumnTotals = False
        '****************************************************
        Me.Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Sets every spin edit to 0. The zero reaches each field through that spin edit's TextChanged
    ''' handler when its text changes.
    ''' </summary>
    Private Sub SimpleButton1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SimpleButton1.Click
        Me.Cursor = Cursors.WaitCursor
        For Each myCtrl In Controls
            If myCtrl.GetType().ToString = "DevExpress.XtraEditors.SpinEdit" Then
                myCtrl.value = 0
                Me.Refresh()
            End If
        Next
        Me.Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Uses the same three filters as Load, so the "others" choice reaches exactly the fields that
    ''' have spin edits, whether or not their count is above 0.
    ''' </summary>
    Private Sub ChkOthers_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChkOthers.CheckedChanged
        If Not Grid Is Nothing Then
            For i As Integer = 0 To Grid.Fields.Count - 1
                If Grid.Fields(i).Area = 0 Or Grid.Fields(i).Area = 1 Or Grid.Fields(i).Area = 2 Then
                    If Grid.Fields(i).HeaderDisplayText <> "INFORMATION_CUBE" Then 'no acu ni top n a la descripción del Informe
                        If Grid.Fields(i).ImageIndex = -1 Then
                            Grid.Fields(i).TopValueShowOthers = Me.ChkOthers.Checked
                        End If
                    End If
                End If
            Next
            'Eliminamos la referencia a COM Dataset para que se actualice el fichero temporal de datos
            Grid.OptionsChartDataSource.ProvideColumnTotals = True
            Grid.OptionsChartDataSource.ProvideColumnTotals = False
            '****************************************************
        End If
    End Sub

    ''' <summary>
    ''' The flag stops this handler when code sets the box. It is also raised during this write.
    ''' </summary>
    Private Sub chkCrossGroup_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkCrossGroup.CheckedChanged
        If chkCrossGroupBulding = False Then
            Me.Cursor = Cursors.WaitCursor
            chkCrossGroupBulding = True
            If Not Grid Is Nothing Then
                Grid.OptionsData.AllowCrossGroupVariation = chkCrossGroup.Checked
                Me.Cursor = Cursors.Default
            End If
            chkCrossGroupBulding = False
        End If
    End Sub
End Class
