' Adds dimension fields to the pivot grid referenced as Pgrid, one name at a time, all placed in
' the pivot area the caller passes. Each name is matched against a set of fixed labels. Date-style
' labels expand into several fields bound to one data column, each grouped by year, quarter,
' month, week or day. Any other name becomes a single field bound to the column that
' Funciones.TraduceCampo returns. Fields are appended to Pgrid.Fields in the order they are built,
' so the array order and the order of the Add calls in each case set the sequence of fields within
' the area.
Partial Public Module GenerarCubosDev

	''' <summary>
	''' Returns nothing and only appends to Pgrid.Fields. No existing field is checked, so calling
	''' it twice with the same names adds duplicate fields. Each PivotGridField is built from a
	''' field name plus the area, and the name given to the constructor is sometimes overwritten by
	''' the FieldName set afterwards.
	''' </summary>
	Private Sub AddDimensiones(ByVal Matriz() As String, ByVal pivotarea As DevExpress.XtraPivotGrid.PivotArea)

		' An empty array adds nothing. A Nothing array would throw here on .Length instead.
		If Matriz.Length = 0 Then Return
		With Pgrid
			' Makes sure the AñoDef/MesDef pair is added at most once per call, even when several
			' names pass the is_AlgunaDefinicionAño test.
			Dim intermed As Boolean = False
			For Each sCampo As String In Matriz

				' Empty entries are skipped silently. Because VB compares Nothing as equal to "",
				' Nothing entries are skipped too.
				If sCampo = "" Then
				Else
					Select Case sCampo
						' The constructors use the translated AñoVO and EdadVO names, but
						' FieldName is then overwritten with the literal "Edad Usado". Both fields
						' therefore read that untranslated column, grouped by year and by month,
						' while their Tag keeps the translated names.
						Case "Edad Usado"
							Dim cp_Campo_Año As New DevExpress.XtraPivotGrid.PivotGridField(Funciones.TraduceCampo("AñoVO"), pivotarea)
							Dim cp_Campo_Edad As New DevExpress.XtraPivotGrid.PivotGridField(Funciones.TraduceCampo("EdadVO"), pivotarea)

							With cp_Campo_Año
								.GroupInterval = DevExpress.XtraPivotGrid.PivotGroupInterval.DateYear
								.FieldName = "Edad Usado"
								.Caption = "AñoVO"
								.Tag = Funciones.TraduceCampo("AñoVO")
							End With
							With cp_Campo_Edad
								.GroupInterval = DevExpress.XtraPivotGrid.PivotGroupInterval.DateMonth
								.FieldName = "Edad Usado"
								.Caption = "EdadVO"
								.Tag = Funciones.TraduceCampo("EdadVO")
							End With
							.Fields.Add(cp_Campo_Año)
							.Fields.Add(cp_Campo_Edad)
						' A single field with no GroupInterval, so values show exactly as stored
						' in the translated column.
						Case "Tr. Edad Usado"
							Dim cp_Campo As New DevExpress.XtraPivotGrid.PivotGridField(Funciones.TraduceCampo(sCampo), pivotarea)
							With cp_Campo
								.FieldName = Funciones.TraduceCampo(sCampo)
								.Caption = "Tr. Edad Usado"
								.Tag = Funciones.TraduceCampo(sCampo)
							End With
							.Fields.Add(cp_Campo)
						' The same translated column is added twice, first grouped by year and
						' then by month. A date of 15 March 2021 lands under 2021, then under
						' month 3.
						Case "Año + Mes"
							Dim cp_Campo As New DevExpress.XtraPivotGrid.PivotGridField(Funciones.TraduceCampo(sCampo), pivotarea)
							Dim cp_Campo2 As New DevExpress.XtraPivotGrid.PivotGridField(Funciones.TraduceCampo(sCampo), pivotarea)
							With cp_Campo
								.GroupInterval = DevExpress.XtraPivotGrid.PivotGroupInterval.DateYear
								.FieldName = Funciones.TraduceCampo(sCampo)
								.Caption = "Año"
								.Tag = ("Año")
							End With
							With cp_Campo2
								.GroupInterval = DevExpress.XtraPivotGrid.PivotGroupInterval.DateMonth
								.FieldName = Funciones.TraduceCampo(sCampo)
								.Caption = "Mes"
								.Tag = ("Mes")
							End With
							.Fields.Add(cp_Campo)
							.Fields.Add(cp_Campo2)
						' Both labels bind to the translated AñoAcum and MesAcum columns with no
						' GroupInterval, so year and month come from separate stored columns
						' rather than from grouping one date.
						Case "Acumulado", "Acum. japonés"
							Dim cp_Campo As New DevExpress.XtraPivotGrid.PivotGridField(Funciones.TraduceCampo("AñoAcum"), pivotarea)
							Dim cp_Campo2 As New DevExpress.XtraPivotGrid.PivotGridField(Funciones.TraduceCampo("MesAcum"), pivotarea)

							With cp_Campo
								.Caption = "Año"
								.Tag = ("Año")
							End With
							With cp_Campo2
								.Caption = "Mes"
								.Tag = ("Mes")
							End With
							.Fields.Add(cp_Campo)
							.Fields.Add(cp_Campo2)


						' Three fields on one date column. cp_Campo3 is the quarter field and is
						' added before cp_Campo2, so the order is year, quarter, month despite the
						' variable numbering.
						Case "Trimestre + Mes", "Tiempos"
							Dim cp_Campo As New DevExpress.XtraPivotGrid.PivotGridField(Funciones.TraduceCampo(sCampo), pivotarea)
							Dim cp_Campo2 As New DevExpress.XtraPivotGrid.PivotGridField(Funciones.TraduceCampo(sCampo), pivotarea)
							Dim cp_Campo3 As New DevExpress.XtraPivotGrid.PivotGridField(Funciones.TraduceCampo(sCampo), pivotarea)
							With cp_Campo
								.GroupInterval = DevExpress.XtraPivotGrid.PivotGroupInterval.DateYear
								.FieldName = Funciones.TraduceCampo(sCampo)
								.Caption = "Año"
								.Tag = ("Año")

							End With
							With cp_Campo3
								' Makes the Excel-style filter popup list the quarter values to
								' pick from, rather than offering numeric conditions.
								.OptionsFilter.PopupExcelFilterNumericValuesTabFilterType = DevExpress.XtraPivotGrid.ExcelFilterNumericValuesTabFilterType.List
								.GroupInterval = DevExpress.XtraPivotGrid.PivotGroupInterval.DateQuarter
								.FieldName = Funciones.TraduceCampo(sCampo)
								.Caption = "Trimestre"
							End With
							With cp_Campo2
								.GroupInterval = DevExpress.XtraPivotGrid.PivotGroupInterval.DateMonth
								.FieldName = Funciones.TraduceCampo(sCampo)
								.Caption = "Mes"
								.Tag = ("Mes")
							End With
							.Fields.Add(cp_Campo)
							.Fields.Add(cp_Campo3)
							.Fields.Add(cp_Campo2)

						' Year, month and week-of-year are all derived from the same translated
						' date column, added in that order.
						Case "Mes + Semana"
							Dim cp_Campo As New DevExpress.XtraPivotGrid.PivotGridField(Funciones.TraduceCampo(sCampo), pivotarea)
							Dim cp_Campo1 As New DevExpress.XtraPivotGrid.PivotGridField(Funciones.TraduceCampo(sCampo), pivotarea)
							Dim cp_Campo2 As New DevExpress.XtraPivotGrid.PivotGridField(Funciones.TraduceCampo(sCampo), pivotarea)

							With cp_Campo
								.GroupInterval = DevExpress.XtraPivotGrid.PivotGroupInterval.DateYear
								.FieldName = Funciones.TraduceCampo(sCampo)
								.Caption = "Año"
								.Tag = ("Año")
							End With

							With cp_Campo1
								.GroupInterval = DevExpress.XtraPivotGrid.PivotGroupInterval.DateMonth
								.FieldName = Funciones.TraduceCampo(sCampo)
								.Caption = "Mes"
								.Tag = ("Mes")
							End With

							With cp_Campo2
								' The week field uses the list-style numeric filter, the same
								' setting as the quarter and day fields.
								.OptionsFilter.PopupExcelFilterNumericValuesTabFilterType = DevExpress.XtraPivotGrid.ExcelFilterNumericValuesTabFilterType.List
								.GroupInterval = DevExpress.XtraPivotGrid.PivotGroupInterval.DateWeekOfYear
								.FieldName = Funciones.TraduceCampo(sCampo)
								.Caption = "Semana"
								.Tag = ("Semana")
							End With

							.Fields.Add(cp_Campo)
							.Fields.Add(cp_Campo1)
							.Fields.Add(cp_Campo2)

						' The deepest date breakdown here: year, month, week-of-year and day, four
						' fields over one column.
						Case "Semana + Dia"
							Dim cp_Campo As New DevExpress.XtraPivotGrid.PivotGridField(Funciones.TraduceCampo(sCampo), pivotarea)
							Dim cp_Campo1 As New DevExpress.XtraPivotGrid.PivotGridField(Funciones.TraduceCampo(sCampo), pivotarea)
							Dim cp_Campo2 As New DevExpress.XtraPivotGrid.PivotGridField(Funciones.TraduceCampo(sCampo), pivotarea)
							Dim cp_Campo3 As New DevExpress.XtraPivotGrid.PivotGridField(Funciones.TraduceCampo(sCampo), pivotarea)

							With cp_Campo
								.GroupInterval = DevExpress.XtraPivotGrid.PivotGroupInterval.DateYear
								.FieldName = Funciones.TraduceCampo(sCampo)
								.Caption = "Año"
								.Tag = ("Año")
							End With

							With cp_Campo1
								.GroupInterval = DevExpress.XtraPivotGrid.PivotGroupInterval.DateMonth
								.FieldName = Funciones.TraduceCampo(sCampo)
								.Caption = "Mes"
								.Tag = ("Mes")
							End With

							With cp_Campo2
								.OptionsFilter.PopupExcelFilterNumericValuesTabFilterType = DevExpress.XtraPivotGrid.ExcelFilterNumericValuesTabFilterType.List
								.GroupInterval = DevExpress.XtraPivotGrid.PivotGroupInterval.DateWeekOfYear
								.FieldName = Funciones.TraduceCampo(sCampo)
								.Caption = "Semana"
								.Tag = ("Semana")
							End With
							With cp_Campo3
								' DateDay groups by day of month, so with the week field above it
								' a single week can span two month groups.
								.OptionsFilter.PopupExcelFilterNumericValuesTabFilterType = DevExpress.XtraPivotGrid.ExcelFilterNumericValuesTabFilterType.List
								.GroupInterval = DevExpress.XtraPivotGrid.PivotGroupInterval.DateDay
								.FieldName = Funciones.TraduceCampo(sCampo)
								.Caption = "Dia"
								.Tag = ("Dia")
							End With

							.Fields.Add(cp_Campo)
							.Fields.Add(cp_Campo1)
							.Fields.Add(cp_Campo2)
							.Fields.Add(cp_Campo3)

						' Year, month and day of month, without a week level. Only the day field
						' gets the list-style filter.
						Case "Dia"
							Dim cp_Campo As New DevExpress.XtraPivotGrid.PivotGridField(Funciones.TraduceCampo(sCampo), pivotarea)
							Dim cp_Campo2 As New DevExpress.XtraPivotGrid.PivotGridField(Funciones.TraduceCampo(sCampo), pivotarea)
							Dim cp_Campo3 As New DevExpress.XtraPivotGrid.PivotGridField(Funciones.TraduceCampo(sCampo), pivotarea)
							With cp_Campo
								.GroupInterval = DevExpress.XtraPivotGrid.PivotGroupInterval.DateYear
								.FieldName = Funciones.TraduceCampo(sCampo)
								.Caption = "Año"
								.Tag = ("Año")
							End With
							With cp_Campo2
								.GroupInterval = DevExpress.XtraPivotGrid.PivotGroupInterval.DateMonth
								.FieldName = Funciones.TraduceCampo(sCampo)
								.Caption = "Mes"
								.Tag = ("Mes")
							End With
							With cp_Campo3
								.OptionsFilter.PopupExcelFilterNumericValuesTabFilterType = DevExpress.XtraPivotGrid.ExcelFilterNumericValuesTabFilterType.List
								.GroupInterval = DevExpress.XtraPivotGrid.PivotGroupInterval.DateDay
								.FieldName = Funciones.TraduceCampo(sCampo)
								.Caption = "Dia"
								.Tag = ("Dia")
							End With
							.Fields.Add(cp_Campo)
							.Fields.Add(cp_Campo2)
							.Fields.Add(cp_Campo3)
						' A single field grouped by year, with caption and Tag both "Año".
						Case "Año"
							Dim cp_Campo As New DevExpress.XtraPivotGrid.PivotGridField(Funciones.TraduceCampo(sCampo), pivotarea)

							With cp_Campo
								.GroupInterval = DevExpress.XtraPivotGrid.PivotGroupInterval.DateYear
								.FieldName = Funciones.TraduceCampo(sCampo)
								.Caption = "Año"
								.Tag = ("Año")
							End With
							.Fields.Add(cp_Campo)
						' Month alone: month numbers from different years share one group, because
						' no year field is added.
						Case "Mes"
							Dim cp_Campo As New DevExpress.XtraPivotGrid.PivotGridField(Funciones.TraduceCampo(sCampo), pivotarea)
							With cp_Campo
								.GroupInterval = DevExpress.XtraPivotGrid.PivotGroupInterval.DateMonth
								.FieldName = Funciones.TraduceCampo(sCampo)
								.Caption = "Mes"
								.Tag = ("Mes")
							End With
							.Fields.Add(cp_Campo)
						' The Date interval groups by the date part only, so values on the same
						' day with different times fall together.
						Case "01 / Mes / Año"
							Dim cp_Campo As New DevExpress.XtraPivotGrid.PivotGridField(Funciones.TraduceCampo(sCampo), pivotarea)
							With cp_Campo
								.GroupInterval = DevExpress.XtraPivotGrid.PivotGroupInterval.Date
								.FieldName = Funciones.TraduceCampo(sCampo)
								.Caption = "Dia 1 Mes"
								.Tag = ("Dia 1 Mes")
							End With
							.Fields.Add(cp_Campo)
						Case Else
							' The name is passed to is_AlgunaDefinicionAño wrapped in single
							' quotes. When the test passes, the field is added like any plain one,
							' followed by the shared AñoDef/MesDef pair.
							If Funciones.is_AlgunaDefinicionAño("'" & sCampo & "'") Then
								Dim cp_Campo As New DevExpress.XtraPivotGrid.PivotGridField(Funciones.TraduceCampo(sCampo), pivotarea)


								With cp_Campo
									.FieldName = Funciones.TraduceCampo(sCampo)
									.Caption = sCampo
								End With
								.Fields.Add(cp_Campo)

								' The AñoDef and MesDef names go straight to the constructor
								' without TraduceCampo, and no grouping is set. These fields
								' follow the first qualifying field, so later qualifying fields
								' come after the pair.
								If intermed = False Then
									Dim cp_Campo_Año As New DevExpress.XtraPivotGrid.PivotGridField("AñoDef", pivotarea)
									Dim cp_Campo_Mes As New DevExpress.XtraPivotGrid.PivotGridField("MesDef", pivotarea)
									With cp_Campo_Año
										.Caption = "Año"
										.Tag = "Año"
									End With
									With cp_Campo_Mes
										.Caption = "Mes"
										.Tag = "Mes"
									End With
									.Fields.Add(cp_Campo_Año)
									.Fields.Add(cp_Campo_Mes)
									intermed = True
								End If
							Else

								' Fallback for every other name: one ungrouped field on the
								' translated column, captioned with the name exactly as received.
								Dim cp_Campo As New DevExpress.XtraPivotGrid.PivotGridField(Funciones.TraduceCampo(sCampo), pivotarea)
								With cp_Campo
									.FieldName = Funciones.TraduceCampo(sCampo)
									.Caption = sCampo
								End With
								.Fields.Add(cp_Campo)
							End If
					End Select
				End If

			Next
		End With
	End Sub


End Module
