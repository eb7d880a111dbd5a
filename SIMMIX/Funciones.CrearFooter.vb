' Clears the map-loading values kept in the registry, builds a plain-text filter summary for
' reports, and adds a status bar to a tab page. The footer text is read from shared filter objects
' (VarProducto, VarTerritorio, VarCanales, VarEficiencia, VarCobertura) and a caller-supplied date
' list. The status bar shows the last query, its time and its row count from UserInfo. The three
' procedures do not call each other. They work only through that shared state and the "Simmix_MAP"
' registry keys.
Imports System
Imports NorraNix
Imports System.Windows.Forms
Imports System.Drawing
Imports System.Data.SqlClient
Imports System.Collections.Generic
Imports DevExpress.XtraPivotGrid
Imports DevExpress.Data.PivotGrid
Imports DevExpress.XtraCharts
Imports DevExpress.XtraGrid
Imports DevExpress.XtraEditors
Imports DevExpress.Spreadsheet

Partial Module Funciones

    'Eliminamos las variables que hemos almacenado en el registro durante la carga de mapas
    Public Sub BorrarDatosRegistroMapas()
        ' SaveSetting writes under the VB application settings area in the current user's
        ' registry. Keys are overwritten with an empty string, not deleted, so they stay present
        ' but blank. Clearing "cargando" first marks that no load is in progress before the
        ' variables are wiped.
        Try
            'Indicamos que no hay carga en marcha
            SaveSetting("Simmix_MAP", "CARGA", "cargando", "")

            ' Each key in the VARIABLES section is blanked one by one. If one write throws, the
            ' Catch runs and the keys after it keep their old values.
            SaveSetting("Simmix_MAP", "VARIABLES", "varCubo", "")
            SaveSetting("Simmix_MAP", "VARIABLES", "varProd_Mercado", "")
            SaveSetting("Simmix_MAP", "VARIABLES", "varProd_Segm", "")
            SaveSetting("Simmix_MAP", "VARIABLES", "varProd_SubSegm", "")
            SaveSetting("Simmix_MAP", "VARIABLES", "varProd_Marca", "")
            SaveSetting("Simmix_MAP", "VARIABLES", "varTerr_Region", "")
            SaveSetting("Simmix_MAP", "VARIABLES", "varProd_Zona", "")
            SaveSetting("Simmix_MAP", "VARIABLES", "varProd_Conces", "")
            SaveSetting("Simmix_MAP", "VARIABLES", "varMapas_Mercado", "")
            SaveSetting("Simmix_MAP", "VARIABLES", "varMapas_Segm", "")
            SaveSetting("Simmix_MAP", "VARIABLES", "varMapas_SubSegm", "")
            SaveSetting("Simmix_MAP", "VARIABLES", "varMapas_Marca", "")
            SaveSetting("Simmix_MAP", "VARIABLES", "tablaTerritorio", "")
        Catch ex As Exception
            ' The error is only shown to the user and not rethrown, so the caller carries on as if
            ' the clearing had succeeded.
            XtraMessageBox.Show("Error al guardar datos usuario en registro." & vbNewLine & ex.Message,
                             "Simmix",
                             MessageBoxButtons.OK,
                             MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' The fechas list must have at least four elements: items 0 and 1 form the start value and
    ''' items 2 and 3 the end value. Fewer than four makes Item throw. For example,
    ''' {"a","b","c","d"} gives "Fecha inicial: a b , Fecha final: c d".
    ''' </summary>
    Public Function CrearFooter(fechas As List(Of String)) As String
        'Creamos un apartado de filtros por defecto para los informes
        Dim _FooterInfo As String = ""
        ' The header lines end with vbCr alone, while every filter line below adds vbNewLine
        ' (CR+LF) before itself. So the text never ends with a line break.
        _FooterInfo = "--------------------" & vbCr
        _FooterInfo = _FooterInfo & "FILTROS:" & vbCr
        'recogemos las fechas
        _FooterInfo = _FooterInfo & "Fecha inicial: " & fechas.Item(0).ToString & " " & fechas.Item(1).ToString & " , Fecha final: " & fechas.Item(2).ToString & " " & fechas.Item(3).ToString
        ' Only a fifth element is used, shown in parentheses after the dates. Any elements after
        ' index 4 are ignored.
        If fechas.Count > 4 Then
            _FooterInfo = _FooterInfo & " (" & fechas.Item(4).ToString & ")"
        End If
        ' Each non-empty field adds one "Label: value" line, and empty fields are skipped. With no
        ' filters set, the result is just the header and the date line. The order of these If
        ' lines is the order in the output.
        With VarProducto
            If .Var_Licencias <> "" Then _FooterInfo = _FooterInfo & vbNewLine & "Licencia: " & .Var_Licencias
            If .Var_Mercado <> "" Then _FooterInfo = _FooterInfo & vbNewLine & "Mercado: " & .Var_Mercado
            ' The condition tests Var_SEG_CC but the value appended is Var_SEG_CC_footer, placed
            ' straight after "Seg. CC." with no separator.
            If .Var_SEG_CC <> "" Then _FooterInfo = _FooterInfo & vbNewLine & "Seg. CC." & .Var_SEG_CC_footer
            If .Var_Seg <> "" Then _FooterInfo = _FooterInfo & vbNewLine & "Segmento: " & .Var_Seg
            If .Var_SubSeg <> "" Then _FooterInfo = _FooterInfo & vbNewLine & "SubSegmento: " & .Var_SubSeg
            If .Var_Marca <> "" Then _FooterInfo = _FooterInfo & vbNewLine & "Marca: " & .Var_Marca
            If .Var_Modelo <> "" Then _FooterInfo = _FooterInfo & vbNewLine & "Modelo: " & .Var_Modelo
            If .Var_ModelYear <> "" Then _FooterInfo = _FooterInfo & vbNewLine & "Model Year: " & .Var_ModelYear
            If .Var_SerieAnio <> "" Then _FooterInfo = _FooterInfo & vbNewLine & "Serie Año: " & .Var_SerieAnio
            If .Var_SerieMes <> "" Then _FooterInfo = _FooterInfo & vbNewLine & "Serie Mes: " & .Var_SerieMes
            If .Var_BodyType <> "" Then _FooterInfo = _FooterInfo & vbNewLine & "BodyType: " & .Var_BodyType
            If .Var_NPtas <> "" Then _FooterInfo = _FooterInfo & vbNewLine & "Nº Ptas.: " & .Var_NPtas
            If .Var_Traccion <> "" Then _FooterInfo = _FooterInfo & vbNewLine & "Tracción: " & .Var_Traccion
            If .Var_Fuel <> "" Then _FooterInfo = _FooterInfo & vbNewLine & "Fuel: " & .Var_Fuel
            If .Var_Emisiones <> "" Then _FooterInfo = _FooterInfo & vbNewLine & "Co2: " & .Var_Emisiones
            If .Var_CC <> "" Then _FooterInfo = _FooterInfo & vbNewLine & "CC.: " & .Var_CC
            If .Var_NumCil <> "" Then _FooterInfo = _FooterInfo & vbNewLine & "Num. Cil.: " & .Var_NumCil
            If .Var_CV <> "" Then _FooterInfo = _FooterInfo & vbNewLine & "CV.: " & .Var_CV
            If .Var_Cambio <> "" Then _FooterInfo = _FooterInfo & vbNewLine & "Cambio: " & .Var_Cambio
            If .Var_Peso <> "" Then _FooterInfo = _FooterInfo & vbNewLine & "Peso: " & .Var_Peso
            If .Var_Precio <> "" Then _FooterInfo = _FooterInfo & vbNewLine & "Precio: " & .Var_Precio
            If .Var_Promocion <> "" Then _FooterInfo = _FooterInfo & vbNewLine & "Promoción: " & .Var_Promocion
            If .Var_Version <> "" Then _FooterInfo = _FooterInfo & vbNewLine & "Versión: " & .Var_Version
        End With
        With VarTerritorio
            If .Var_Region <> "" Then _FooterInfo = _FooterInfo & vbNewLine & "Región: " & .Var_Region
            If .Var_Zona <> "" Then _FooterInfo = _FooterInfo & vbNewLine & "Zona: " & .Var_Zona
            If .Var_Concesion <> "" Then _FooterInfo = _FooterInfo & vbNewLine & "concesión: " & .Var_Concesion
            If .Var_Provincia <> "" Then _FooterInfo = _FooterInfo & vbNewLine & "Provincia: " & .Var_Provincia
            If .Var_Municipio <> "" Then _FooterInfo = _FooterInfo & vbNewLine & "Municipio: " & .Var_Municipio
            If .Var_Cp <> "" Then _FooterInfo = _FooterInfo & vbNewLine & "CP: " & .Var_Cp
        End With

        ' Labels in this group and the ones below have no space after the colon, unlike the
        ' product and territory lines.
        With VarCanales
            If .Var_Renting <> "" Then _FooterInfo = _FooterInfo & vbNewLine & "Renting:" & .Var_Renting
            If .Var_Canales <> "" Then _FooterInfo = _FooterInfo & vbNewLine & "Canal:" & .Var_Canales
            If .Var_SubCanales <> "" Then _FooterInfo = _FooterInfo & vbNewLine & "SubCanales:" & .Var_SubCanales
            If .Var_TipoMatricula <> "" Then _FooterInfo = _FooterInfo & vbNewLine & "Tipo Matricula:" & .Var_TipoMatricula
            ' When UserInfo.Product equals "4wVO", the same Var_TipoMatricula value appears twice:
            ' once as "Tipo Matricula" above and again as "Edad Usado".
            If UserInfo.Product = "4wVO" AndAlso .Var_TipoMatricula <> "" Then _FooterInfo = _FooterInfo & vbNewLine & "Edad Usado:" & .Var_TipoMatricula
            If .Var_Actividad <> "" Then _FooterInfo = _FooterInfo & vbNewLine & "Actividad:" & .Var_Actividad
            If .Var_Servicio <> "" Then _FooterInfo = _FooterInfo & vbNewLine & "Servicio:" & .Var_Servicio
        End With
        With VarEficiencia
            If .Var_Eficiencia <> "" Then _FooterInfo = _FooterInfo & vbNewLine & "Cl. IDAE:" & .Var_Eficiencia
        End With
        ' "Mercado" and "Canal" lines can appear twice if the same kind of value is also set in
        ' VarProducto or VarCanales.
        With VarCobertura
            If .mercado <> "" Then _FooterInfo = _FooterInfo & vbNewLine & "Mercado:" & .mercado
            If .canal <> "" Then _FooterInfo = _FooterInfo & vbNewLine & "Canal:" & .canal
            If .combustible <> "" Then _FooterInfo = _FooterInfo & vbNewLine & "Combustible:" & .combustible
        End With
        ' Every single quote in the whole text is removed, values included. For example, a value
        ' "O'Neil" ends up as "ONeil".
        Return _FooterInfo.Replace("'", "")
    End Function

    ''' <summary>
    ''' A new status bar is built on each call and added to the tab, so calling it twice on the same
    ''' tab adds two bars docked at the bottom. The UserInfo values are read once here, and the
    ''' labels are not refreshed later.
    ''' </summary>
    Public Sub CrearLayoutFooter(MyTab As FarsiLibrary.Win.FATabStripItem)
        Dim GcEstatistics = New GroupControl()
        Dim LayoutControl1 = New DevExpress.XtraLayout.LayoutControl()
        Dim LayoutGcEstatistics = New DevExpress.XtraLayout.LayoutControlGroup()
        Dim LblQuery = New DevExpress.XtraLayout.SimpleLabelItem()
        Dim LblTime = New DevExpress.XtraLayout.SimpleLabelItem()
        Dim LblRows = New DevExpress.XtraLayout.SimpleLabelItem()
        Dim EmptySpaceItem1 = New DevExpress.XtraLayout.EmptySpaceItem()
        '
        'GcEstatistics
        '
        With GcEstatistics
            ' The LayoutControl fills the GroupControl, which is docked to the bottom of the tab
            ' with a fixed height of 25 pixels.
            .Controls.Add(LayoutControl1)
            .Dock = DockStyle.Bottom
            .Name = "GpEstatistics"
            .ShowCaption = False
            .Size = New System.Drawing.Size(1005, 25)
            .TabIndex = 23
        End With
        '
        'LayoutControl1
        '
        With LayoutControl1
            .Dock = System.Windows.Forms.DockStyle.Fill
            .Location = New System.Drawing.Point(2, 2)
            .Margin = New System.Windows.Forms.Padding(0)
            .Name = "LayoutControl1"
            .OptionsCustomizationForm.DesignTimeCustomizationFormPositionAndSize = New System.Drawing.Rectangle(84, 247, 250, 350)
            ' Setting Root to this group means the items added to it at the end are arranged by
            ' this LayoutControl.
            .Root = LayoutGcEstatistics
            .TabIndex = 1
            .Text = "LayoutControl1"
        End With
        '
        'LayoutGcEstatistics
        '
        With LayoutGcEstatistics
            .CustomizationFormText = "LayoutGcEstatistics"
            .EnableIndentsWithoutBorders = DevExpress.Utils.DefaultBoolean.[True]
            .GroupBordersVisible = True
            .Location = New System.Drawing.Point(0, 0)
            .Name = "LayoutGcEstatistics"
            .Padding = New DevExpress.XtraLayout.Utils.Padding(0, 0, 0, 0)
            .Text = "LayoutGcEstatistics"
            .TextVisible = False
        End With
        '
        'LblQuery
        '
        LblQuery.AllowHotTrack = False
        LblQuery.CustomizationFormText = "Query:"
        LblQuery.ImageToTextDistance = 2
        ' The empty space item takes x 0 to 800, and the three labels start at 800, 810 and 820
        ' with a width of 10 each. This pushes the labels to the right edge. AutoSize text
        ' alignment lets the layout widen them to fit their text.
        LblQuery.Location = New System.Drawing.Point(800, 0)
        LblQuery.Name = "LblQuery"
        LblQuery.Size = New System.Drawing.Size(10, 21)
        LblQuery.Text = "Query: " & UserInfo.LastQuery
        LblQuery.TextSize = New System.Drawing.Size(34, 13)
        CType(LblQuery, DevExpress.XtraLayout.LayoutControlItem).TextAlignMode = DevExpress.XtraLayout.TextAlignModeItem.AutoSize
        LblQuery.Spacing = New DevExpress.XtraLayout.Utils.Padding(0, 15, 0, 0)
        '
        'LblTime
        '
        LblTime.AllowHotTrack = False
        LblTime.CustomizationFormText = "Time:"
        LblTime.Location = New System.Drawing.Point(810, 0)
        LblTime.Name = "LblTime"
        LblTime.Size = New System.Drawing.Size(10, 21)
        ' LastQueryTime is turned into text with the current culture, and every comma is changed
        ' to a period. For example, "1,25" becomes "1.25 Sec."
        LblTime.Text = "Time: " & Replace(UserInfo.LastQueryTime.ToString, ",", ".") & " Sec."
        LblTime.TextSize = New System.Drawing.Size(34, 13)
        CType(LblTime, DevExpress.XtraLayout.LayoutControlItem).TextAlignMode = DevExpress.XtraLayout.TextAlignModeItem.AutoSize
        LblTime.Spacing = New DevExpress.XtraLayout.Utils.Padding(0, 15, 0, 0)
        '
        'LblRows
        '
        LblRows.AllowHotTrack = False
        LblRows.CustomizationFormText = "Rows:"
        LblRows.Location = New System.Drawing.Point(820, 0)
        LblRows.Name = "LblRows"
        LblRows.Size = New System.Drawing.Size(10, 21)
        ' The "#,0" format groups thousands and drops decimals, using the culture's group
        ' separator. For example, 1234567 becomes "1.234.567" under a Spanish culture or
        ' "1,234,567" under en-US.
        LblRows.Text = "Rows: " & Format(UserInfo.NumReg, "#,0")
        LblRows.TextSize = New System.Drawing.Size(34, 13)
        CType(LblRows, DevExpress.XtraLayout.LayoutControlItem).TextAlignMode = DevExpress.XtraLayout.TextAlignModeItem.AutoSize
        ' The last label gets only 3 pixels of right spacing, while the first two get 15 to
        ' separate them from the next label.
        LblRows.Spacing = New DevExpress.XtraLayout.Utils.Padding(0, 3, 0, 0)
        '
        'EmptySpaceItem1
        '
        EmptySpaceItem1.AllowHotTrack = False
        ' EmptySpaceItem1 has a zero text size, so it shows no caption and only takes up the
        ' horizontal space to the left of the labels.
        EmptySpaceItem1.CustomizationFormText = "EmptySpaceItem1"
        EmptySpaceItem1.Location = New System.Drawing.Point(0, 0)
        EmptySpaceItem1.Name = "EmptySpaceItem1"
        EmptySpaceItem1.Size = New System.Drawing.Size(800, 21)
        EmptySpaceItem1.Text = "EmptySpaceItem1"
        EmptySpaceItem1.TextSize = New System.Drawing.Size(0, 0)
        '
        'LayoutGcEstatistics
        '
        LayoutGcEstatistics.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {LblQuery, LblTime, LblRows, EmptySpaceItem1})
        '
        'MyTab
        '
        MyTab.Controls.Add(GcEstatistics)
    End Sub

End Module
