' Builds and reads a hidden INFORMATION_CUBE pivot field whose Tag holds a description of the cube
' as label/value entries. cargarInformationInCube builds it from the period lists of the selection
' form and the VarProducto, VarTerritorio, VarCanales and VarEficiencia selections.
' siAbrirCuboConPercentBar scans the selected tab's grid for that field and its "Percent bar"
' entry. Entries are separated by Chr(169) and each label from its value by Chr(170), so the
' writer and the reader must use the same two characters. The other two methods keep the chart's
' zero line, and the fields of Pgrid that depend on other fields, in step with what the user shows
' or hides.
Imports DevExpress.XtraCharts
Imports DevExpress.XtraPivotGrid
Imports DalroVan
Imports NorraNix

Partial Public Class frmInformesDev
    Inherits DevExpress.XtraEditors.XtraForm

    ''' <summary>
    ''' Returns True only when the grid on the selected tab has an INFORMATION_CUBE field with a
    ''' "Percent bar" entry set to "YES". Any error is caught, and the result is whatever value has
    ''' been set up to that point.
    ''' </summary>
    Private Function siAbrirCuboConPercentBar() As Boolean

        Try

            siAbrirCuboConPercentBar = False

            ' DevTab is a field of the form, so the tab page read here stays set on the form after
            ' the call.
            DevTab = XtraTab.SelectedTabPage

            If DevTab.Text = "Help" Then Exit Function

            Dim PGridTab As PivotGridControl
            ' The grid is taken to be the tab's first control. If the tab has no controls, or its
            ' first control is not a PivotGridControl, the Catch ends the call with False.
            PGridTab = DevTab.Controls(0)

            If Not PGridTab Is Nothing Then
                Dim I As Integer
                For I = 0 To PGridTab.Fields.Count - 1
                    If PGridTab.Fields(I).FieldName = "INFORMATION_CUBE" Then
                        ' Each piece of Tag is one entry, with its label and value joined by
                        ' Chr(170). Heading entries such as "* FECHAS *" carry an empty value.
                        Dim ConfGrid() As String = PGridTab.Fields(I).Tag.Split(Chr(169))
                        Dim J As Integer
                        For J = 0 To ConfGrid.Length - 1
                            Dim Lst() As String = ConfGrid(J).ToString.Split(Chr(170))
                            ' And evaluates both sides, so Lst(1) is read even when the label does
                            ' not match. Exit For leaves only the entry loop, and the loop over
                            ' the fields goes on.
                            If Lst(0).ToString = "Percent bar" And Lst(1).ToString = "YES" Then
                                siAbrirCuboConPercentBar = True
                                Exit For
                            End If
                        Next
                    End If
                Next
            End If


        Catch ex As Exception


        End Try

    End Function

    'INFORMATION_CUBE
    Public Sub cargarInformationInCube(Optional seleccion As Form = Nothing)
        ' The period is read from the form that built the cube: frmInvasiones here, or the form that SIMMIX hands in
        ' (its frmSeleccion_new holds lists of the same names).
        Dim lista = Function(nombre As String) CType(If(seleccion, frmInvasiones).Controls.Find(nombre, True)(0), DevExpress.XtraEditors.ListBoxControl)


        '--Añadir el INFORMATION_CUBE para que pueda ser exportado
        Dim InformationCube As New PivotGridField("INFORMATION_CUBE", PivotArea.FilterArea)
        ' Because the field is limited to the filter area and hidden, it travels with the grid
        ' without showing in its layout.
        InformationCube.AllowedAreas = PivotGridAllowedAreas.FilterArea
        InformationCube.Visible = False

        Dim Info As New InfoGrid
        ' Headings are written with an empty value, like the data entries, so each piece still
        ' splits into a label and a value.
        Info.lstInfo = String.Format("* FECHAS *{0}{1}", Chr(170), Chr(169))
        ' Dates come out as year-month with a two-digit month: if the year list shows 2023 and
        ' NumeroDesdeMes gives 3, FechaDesde is "2023-03". lista throws if the named list cannot
        ' be found on the form.
        Dim FechaDesde As String = String.Format("{0}-{1}", lista("Dev_LstAñoDesde").SelectedItem, Format(Funciones.NumeroDesdeMes(lista("Dev_LstMesDesde").SelectedItem.ToString), "00"))
        Dim FechaHasta As String = String.Format("{0}-{1}", lista("Dev_LstAñoHasta").SelectedItem, Format(Funciones.NumeroDesdeMes(lista("Dev_LstMesHasta").SelectedItem.ToString), "00"))

        Info.lstInfo += (String.Format("Fecha Generación{0}{1}    {2}{3}", Chr(170), Now.ToLongDateString, Now.ToShortTimeString, Chr(169)))

        Info.lstInfo += (String.Format("Fecha Desde{0}{1}{2}", Chr(170), FechaDesde, Chr(169)))
        Info.lstInfo += (String.Format("Fecha Hasta{0}{1}{2}", Chr(170), FechaHasta, Chr(169)))

        'Producto
        Info.lstInfo += (String.Format("* PRODUCTO *{0}{1}", Chr(170), Chr(169)))
        ' Only selections with a non-empty value get an entry, so a section may end up holding its
        ' heading alone.
        With VarProducto
            If .Var_Licencias <> "" Then Info.lstInfo += (String.Format("Licencias{0}{1}{2}", Chr(170), .Var_Licencias, Chr(169)))
            If .Var_Mercado <> "" Then Info.lstInfo += (String.Format("Mercados{0}{1}{2}", Chr(170), .Var_Mercado, Chr(169)))
            If .Var_Seg <> "" Then Info.lstInfo += (String.Format("Segmentos{0}{1}{2}", Chr(170), .Var_Seg, Chr(169)))
            If .Var_SubSeg <> "" Then Info.lstInfo += (String.Format("Subsegmentos{0}{1}{2}", Chr(170), .Var_SubSeg, Chr(169)))
            If .Var_Marca <> "" Then Info.lstInfo += (String.Format("Marcas{0}{1}{2}", Chr(170), .Var_Marca, Chr(169)))
            If .Var_Modelo <> "" Then Info.lstInfo += (String.Format("Modelos{0}{1}{2}", Chr(170), .Var_Modelo, Chr(169)))
            If .Var_ModelYear <> "" Then Info.lstInfo += (String.Format("Model Year{0}{1}{2}", Chr(170), .Var_ModelYear, Chr(169)))

            If .Var_SerieAnio <> "" Then Info.lstInfo += (String.Format("Año Serie{0}{1}{2}", Chr(170), .Var_SerieAnio, Chr(169)))
            If .Var_SerieMes <> "" Then Info.lstInfo += (String.Format("Mes Serie{0}{1}{2}", Chr(170), .Var_SerieMes, Chr(169)))

            If .Var_BodyType <> "" Then Info.lstInfo += (String.Format("BodyType{0}{1}{2}", Chr(170), .Var_BodyType, Chr(169)))
            If .Var_NPtas <> "" Then Info.lstInfo += (String.Format("Num.Puertas{0}{1}{2}", Chr(170), .Var_NPtas, Chr(169)))
            If .Var_Traccion <> "" Then Info.lstInfo += (String.Format("Tracción{0}{1}{2}", Chr(170), .Var_Traccion, Chr(169)))

            If .Var_Fuel <> "" Then Info.lstInfo += (String.Format("Fuel{0}{1}{2}", Chr(170), .Var_Fuel, Chr(169)))
            If .Var_Emisiones <> "" Then Info.lstInfo += (String.Format("Emisiones{0}{1}{2}", Chr(170), .Var_Emisiones, Chr(169)))
            If .Var_CC <> "" Then Info.lstInfo += (String.Format("CC{0}{1}{2}", Chr(170), .Var_CC, Chr(169)))
            If .Var_NumCil <> "" Then Info.lstInfo += (String.Format("Num.Cilindros{0}{1}{2}", Chr(170), .Var_NumCil, Chr(169)))
            If .Var_CV <> "" Then Info.lstInfo += (String.Format("CV{0}{1}{2}", Chr(170), .Var_CV, Chr(169)))
            If .Var_Cambio <> "" Then Info.lstInfo += (String.Format("Cambio{0}{1}{2}", Chr(170), .Var_Cambio, Chr(169)))
            If .Var_Peso <> "" Then Info.lstInfo += (String.Format("Peso{0}{1}{2}", Chr(170), .Var_Peso, Chr(169)))
            If .Var_Precio <> "" Then Info.lstInfo += (String.Format("Precio{0}{1}{2}", Chr(170), .Var_Precio, Chr(169)))

            If .Var_Promocion <> "" Then Info.lstInfo += (String.Format("Promoción{0}{1}{2}", Chr(170), .Var_Promocion, Chr(169)))
            If .Var_Version <> "" Then Info.lstInfo += (String.Format("Versión{0}{1}{2}", Chr(170), .Var_Version, Chr(169)))
            If .Var_SEG_CC <> "" Then Info.lstInfo += (String.Format("Seg_CC{0}{1}{2}", Chr(170), .Var_SEG_CC, Chr(169)))
            If .Var_SEGCC_Consultas <> "" Then Info.lstInfo += (String.Format("Seg_CC_Consultas{0}{1}{2}", Chr(170), .Var_SEGCC_Consultas, Chr(169)))
            If .Var_SEG_CC_footer <> "" Then Info.lstInfo += (String.Format("Seg_CC_footer{0}{1}{2}", Chr(170), .Var_SEG_CC_footer, Chr(169)))
        End With

        'Territorio
        Info.lstInfo += (String.Format("* TERRITORIO *{0}{1}", Chr(170), Chr(169)))
        With VarTerritorio
            If .Var_Region_Consulta <> "" Then Info.lstInfo += (String.Format("Regiones{0}{1}{2}", Chr(170), .Var_Region_Consulta, Chr(169)))
            If .Var_Zona_Consulta <> "" Then Info.lstInfo += (String.Format("Zonas{0}{1}{2}", Chr(170), .Var_Zona_Consulta, Chr(169)))
            If .Var_Concesion_Consulta <> "" Then Info.lstInfo += (String.Format("Concesiones{0}{1}{2}", Chr(170), .Var_Concesion_Consulta, Chr(169)))
            If .Var_PtosVenta_Consulta <> "" Then Info.lstInfo += (String.Format("Ptos. Ventas{0}{1}{2}", Chr(170), .Var_PtosVenta_Consulta, Chr(169)))
            If .Var_Provincia_Consulta <> "" Then Info.lstInfo += (String.Format("Provincias{0}{1}{2}", Chr(170), .Var_Provincia_Consulta, Chr(169)))
            If .Var_Municipio <> "" Then Info.lstInfo += (String.Format("Municipios{0}{1}{2}", Chr(170), .Var_Municipio, Chr(169)))
            If .Var_Cp <> "" Then Info.lstInfo += (String.Format("Cp{0}{1}{2}", Chr(170), .Var_Cp, Chr(169)))
        End With

        'Canales
        Info.lstInfo += (String.Format("* CANALES *{0}{1}", Chr(170), Chr(169)))
        With VarCanales
            If .Var_Renting <> "" Then Info.lstInfo += (String.Format("Renting{0}{1}{2}", Chr(170), .Var_Renting, Chr(169)))
            If .Var_Canales <> "" Then Info.lstInfo += (String.Format("Canales{0}{1}{2}", Chr(170), .Var_Canales, Chr(169)))
            If .Var_SubCanales <> "" Then Info.lstInfo += (String.Format("SubCanales{0}{1}{2}", Chr(170), .Var_SubCanales, Chr(169)))
            If .Var_TipoMatricula_Consulta <> "" Then Info.lstInfo += (String.Format("Tipo Matriculas{0}{1}{2}", Chr(170), .Var_TipoMatricula_Consulta, Chr(169)))
            If .Var_Actividad_Consulta <> "" Then Info.lstInfo += (String.Format("Actividad{0}{1}{2}", Chr(170), .Var_Actividad_Consulta, Chr(169)))
            If .Var_Servicio_Consulta <> "" Then Info.lstInfo += (String.Format("Servicio{0}{1}{2}", Chr(170), .Var_Servicio_Consulta, Chr(169)))
        End With

        'Cl.IDAE
        Info.lstInfo += (String.Format("* Cl.IDAE *{0}{1}", Chr(170), Chr(169)))
        With VarEficiencia
            If .Var_Eficiencia <> "" Then Info.lstInfo += (String.Format("Cl.IDAE{0}{1}{2}", Chr(170), .Var_Eficiencia, Chr(169)))
        End With

        'INFO. ADICIONAL
        Info.lstInfo += (String.Format("* Inf.Adiccional *{0}{1}", Chr(170), Chr(169)))

        Info.lstInfo += (String.Format("Num.Registros{0}{1}{2}", Chr(170), UserInfo.NumReg, Chr(169)))
        ' This last entry has no closing Chr(169), so splitting the Tag leaves no empty piece
        ' after it. The time is formatted in the current culture, so 1.5 seconds reads "1.50" or
        ' "1,50".
        Info.lstInfo += (String.Format("Tiempo generación{0}{1} seg", Chr(170), UserInfo.LastQueryTime.ToString("0.00", System.Threading.Thread.CurrentThread.CurrentCulture)))
        InformationCube.Name = "fld_INFORMATION_CUBE"
        InformationCube.Caption = "INFORMATION_CUBE"
        InformationCube.Tag = Info.lstInfo

        ' The field is added to Pgrid whichever tab is selected. siAbrirCuboConPercentBar later
        ' reads it from the grid of the selected tab.
        Pgrid.Fields.Add(InformationCube)

    End Sub


    ''' <summary>
    ''' Only the first constant line of the Y axis is removed, so the zero line must be the first
    ''' one there. When Mostrar is False, the call only removes it.
    ''' </summary>
    Private Sub AñadirLineadeCero(ByVal Mostrar As Boolean)
        Dim diagram As XYDiagram
        diagram = ChartDev.Diagram
        If diagram.AxisY.ConstantLines.Count > 0 Then
            diagram.AxisY.ConstantLines.RemoveAt(0)
        End If
        If Mostrar = True Then
            Dim ConstantLine1 As New ConstantLine("Cero")
            diagram.AxisY.ConstantLines.Add(ConstantLine1)
            ConstantLine1.AxisValue = 0
            ConstantLine1.Visible = True
            ConstantLine1.ShowInLegend = False
            ConstantLine1.LegendText = "Cero"
            ConstantLine1.ShowBehind = False
            ConstantLine1.Color = Color.Brown
            ConstantLine1.LineStyle.DashStyle = DevExpress.XtraCharts.DashStyle.Dot
            ConstantLine1.LineStyle.Thickness = 2
        End If
    End Sub

    ''' <summary>
    ''' Keeps dependent data fields in step with their base fields. Hiding Precio hides IP, showing
    ''' Ind.Precio shows PR, hiding Matricul. or Matr. aa. hides DfCuotas, and showing Dif. Cuotas
    ''' shows mmes and mmesa. The changed field is matched by the text of e.Field.ToString, while
    ''' the dependent fields are looked up by name.
    ''' </summary>
    Sub Pgrid_FieldVisibleChanged(ByVal sender As Object, ByVal e As PivotFieldEventArgs)

        ' If Pgrid has no field under a looked-up name, that line fails without stopping the
        ' handler, and the handler goes on.
        On Error Resume Next

        ' Only data-area fields are handled; a change in visibility in any other area has no
        ' effect here.
        Select Case e.Field.Area
            Case PivotArea.DataArea
                Select Case e.Field.ToString
                    Case "Precio"

                        If e.Field.Visible = False Then
                            Pgrid.Fields("IP").Visible = e.Field.Visible
                        End If

                    Case "Ind.Precio"
                        If e.Field.Visible = True Then
                            Pgrid.Fields("PR").Visible = e.Field.Visible
                        End If

                    Case "Matricul.", "Matr. aa."
                        If e.Field.Visible = False Then
                            Pgrid.Fields("DfCuotas").Visible = e.Field.Visible
                        End If

                    Case "Dif. Cuotas"
                        If e.Field.Visible = True Then
                            Pgrid.Fields("mmes").Visible = e.Field.Visible
                            Pgrid.Fields("mmesa").Visible = e.Field.Visible
                        End If

                End Select
        End Select


    End Sub

End Class
