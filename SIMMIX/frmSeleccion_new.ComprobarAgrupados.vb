' Turns the form's current list selections into grouping settings and query dates for the cube
' analysis. Each grouping method runs only when its total toggle is checked. It scans its lists
' from the most detailed level to the broadest and takes the first list that has any selection. It
' then records a level key and the selected texts in shared form fields, and moves the matching
' dimension to InicioCubo.Panel.CuboVertical through IC. ComprobarFechas resets the query fields
' of VarConsultas and rebuilds the period bounds in three text layouts from the year and month
' lists.
Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.Controls
Imports NorraNix


Partial Public Class frmSeleccion_new
    Inherits DevExpress.XtraEditors.XtraForm

#Region "Gestion General"

    ''' <summary>
    ''' Only one level is recorded: the first non-empty list in the order version, modelo, marca,
    ''' subseg, seg, mercado wins, so selecting both a Dev_LstMarca item and a Dev_LstModelo item
    ''' groups by "modelo". If no list has a selection, agrProducto and agrListProducto keep
    ''' whatever they held before.
    ''' </summary>
    Public Sub ComprobarAgrupadosProducto()
        If BarTotalProducto.Checked = True Then
            Dim I As Integer
            Dim cont As Integer = 0

            'Producto

            If Dev_LstVersion.SelectedItems.Count > 0 Then
                agrProducto = "version"
                agrListProducto = (New Object(Dev_LstVersion.SelectedItems.Count - 1) {})

                For I = 0 To Dev_LstVersion.SelectedItems.Count - 1
                    agrListProducto(cont) = Dev_LstVersion.SelectedItems(I).ToString
                    cont = cont + 1

                Next

                ' Each branch passes its own dimension name, so the dimension moved always matches
                ' the level key just stored in agrProducto.
                IC.MoverDimension("Versión", InicioCubo.Panel.CuboVertical)
            ElseIf Dev_LstModelo.SelectedItems.Count > 0 Then
                agrProducto = "modelo"
                agrListProducto = (New Object(Dev_LstModelo.SelectedItems.Count - 1) {})

                For I = 0 To Dev_LstModelo.SelectedItems.Count - 1
                    agrListProducto(cont) = Dev_LstModelo.SelectedItems(I).ToString
                    cont = cont + 1
                Next

                IC.MoverDimension("Modelo", InicioCubo.Panel.CuboVertical)
            ElseIf Dev_LstMarca.SelectedItems.Count > 0 Then
                agrProducto = "marca"
                agrListProducto = (New Object(Dev_LstMarca.SelectedItems.Count - 1) {})

                For I = 0 To Dev_LstMarca.SelectedItems.Count - 1
                    agrListProducto(cont) = Dev_LstMarca.SelectedItems(I).ToString
                    cont = cont + 1
                Next

                IC.MoverDimension("Marca", InicioCubo.Panel.CuboVertical)

            ElseIf Dev_LstSubSegmento.SelectedItems.Count > 0 Then
                agrProducto = "subseg"
                agrListProducto = (New Object(Dev_LstSubSegmento.SelectedItems.Count - 1) {})

                For I = 0 To Dev_LstSubSegmento.SelectedItems.Count - 1
                    agrListProducto(cont) = Dev_LstSubSegmento.SelectedItems(I).ToString
                    cont = cont + 1
                Next

                IC.MoverDimension("SubSegmento", InicioCubo.Panel.CuboVertical)

            ElseIf Dev_LstSegmento.SelectedItems.Count > 0 Then
                agrProducto = "seg"
                agrListProducto = (New Object(Dev_LstSegmento.SelectedItems.Count - 1) {})

                For I = 0 To Dev_LstSegmento.SelectedItems.Count - 1
                    agrListProducto(cont) = Dev_LstSegmento.SelectedItems(I).ToString
                    cont = cont + 1
                Next

                IC.MoverDimension("Segmento", InicioCubo.Panel.CuboVertical)

            ElseIf Dev_LstMercado.SelectedItems.Count > 0 Then
                agrProducto = "mercado"
                agrListProducto = (New Object(Dev_LstMercado.SelectedItems.Count - 1) {})

                For I = 0 To Dev_LstMercado.SelectedItems.Count - 1
                    agrListProducto(cont) = Dev_LstMercado.SelectedItems(I).ToString
                    cont = cont + 1
                Next

                IC.MoverDimension("Mercado", InicioCubo.Panel.CuboVertical)
            End If
        End If

    End Sub

    ''' <summary>
    ''' Same first-match scan as the product method, over Dev_LstCP, Dev_LstMunicipio,
    ''' Dev_LstProvincia, Dev_LstPtosVenta, Dev_LstConcesiones, Dev_LstZonas, Dev_LstAM and
    ''' Dev_LstRegiones in that order. Nothing changes in agrTerritorio or agrListTerritorio when no
    ''' list has a selection.
    ''' </summary>
    Public Sub ComprobarAgrupadosTerritorio()
        Dim I As Integer
        Dim cont As Integer = 0
        If BarTotalTerritorio.Checked = True Then
            cont = 0

            'Territorio
            If Dev_LstCP.SelectedItems.Count > 0 Then
                agrTerritorio = "cpost"
                agrListTerritorio = (New Object(Dev_LstCP.SelectedItems.Count - 1) {})

                For I = 0 To Dev_LstCP.SelectedItems.Count - 1
                    ' Postal code and municipality items are stored as their full item text, while
                    ' every later level keeps only part of the text.
                    agrListTerritorio(cont) = Dev_LstCP.SelectedItems(I).ToString
                    cont = cont + 1
                Next

                IC.MoverDimension("Cp", InicioCubo.Panel.CuboVertical)

            ElseIf Dev_LstMunicipio.SelectedItems.Count > 0 Then
                agrTerritorio = "nmuni"
                agrListTerritorio = (New Object(Dev_LstMunicipio.SelectedItems.Count - 1) {})

                For I = 0 To Dev_LstMunicipio.SelectedItems.Count - 1
                    agrListTerritorio(cont) = Dev_LstMunicipio.SelectedItems(I).ToString
                    cont = cont + 1
                Next

                IC.MoverDimension("Municipio", InicioCubo.Panel.CuboVertical)
            ElseIf Dev_LstProvincia.SelectedItems.Count > 0 Then
                agrTerritorio = "nprov"
                agrListTerritorio = (New Object(Dev_LstProvincia.SelectedItems.Count - 1) {})

                For I = 0 To Dev_LstProvincia.SelectedItems.Count - 1
                    ' Keeps only the text after the first " | " separator. InStr is 1-based and
                    ' Substring is 0-based, which is why 2 is added to the start. For the item "28
                    ' | Madrid", InStr returns 3, the start index is 3 + 2 = 5, and the length is
                    ' 11 - 3 - 2 = 6, giving "Madrid".
                    agrListTerritorio(cont) = Dev_LstProvincia.SelectedItems(I).ToString.Substring(InStr(Me.Dev_LstProvincia.SelectedItems(I).ToString, " | ") + 2, Me.Dev_LstProvincia.SelectedItems(I).ToString.Length - InStr(Me.Dev_LstProvincia.SelectedItems(I).ToString, " | ") - 2)
                    cont = cont + 1
                Next

                IC.MoverDimension("Provincia", InicioCubo.Panel.CuboVertical)

            ElseIf Dev_LstPtosVenta.SelectedItems.Count > 0 Then
                agrTerritorio = "pnombre"
                agrListTerritorio = (New Object(Dev_LstPtosVenta.SelectedItems.Count - 1) {})

                For I = 0 To Dev_LstPtosVenta.SelectedItems.Count - 1
                    agrListTerritorio(cont) = Dev_LstPtosVenta.SelectedItems(I).ToString.Substring(InStr(Me.Dev_LstPtosVenta.SelectedItems(I).ToString, " | ") + 2, Me.Dev_LstPtosVenta.SelectedItems(I).ToString.Length - InStr(Me.Dev_LstPtosVenta.SelectedItems(I).ToString, " | ") - 2)
                    cont = cont + 1
                Next

                ' The dimension name for this level and the next three comes from
                ' UserInfo.nivelesRed rather than a fixed string. It runs from Nivel4 for
                ' Dev_LstPtosVenta down to Nivel1 for Dev_LstAM.
                IC.MoverDimension(UserInfo.nivelesRed.Nivel4, InicioCubo.Panel.CuboVertical)

            ElseIf Dev_LstConcesiones.SelectedItems.Count > 0 Then
                agrTerritorio = "cnombre"
                agrListTerritorio = (New Object(Dev_LstConcesiones.SelectedItems.Count - 1) {})

                For I = 0 To Dev_LstConcesiones.SelectedItems.Count - 1
                    agrListTerritorio(cont) = Dev_LstConcesiones.SelectedItems(I).ToString.Substring(InStr(Me.Dev_LstConcesiones.SelectedItems(I).ToString, " | ") + 2, Me.Dev_LstConcesiones.SelectedItems(I).ToString.Length - InStr(Me.Dev_LstConcesiones.SelectedItems(I).ToString, " | ") - 2)
                    cont = cont + 1
                Next

                IC.MoverDimension(UserInfo.nivelesRed.Nivel3, InicioCubo.Panel.CuboVertical)

            ElseIf Dev_LstZonas.SelectedItems.Count > 0 Then
                agrTerritorio = "znombre"
                agrListTerritorio = (New Object(Dev_LstZonas.SelectedItems.Count - 1) {})

                For I = 0 To Dev_LstZonas.SelectedItems.Count - 1
                    agrListTerritorio(cont) = Dev_LstZonas.SelectedItems(I).ToString.Substring(InStr(Me.Dev_LstZonas.SelectedItems(I).ToString, " | ") + 2, Me.Dev_LstZonas.SelectedItems(I).ToString.Length - InStr(Me.Dev_LstZonas.SelectedItems(I).ToString, " | ") - 2)
                    cont = cont + 1
                Next

                IC.MoverDimension(UserInfo.nivelesRed.Nivel2, InicioCubo.Panel.CuboVertical)
            ElseIf Dev_LstAM.SelectedItems.Count > 0 Then
                agrTerritorio = "anombre"
                agrListTerritorio = (New Object(Dev_LstAM.SelectedItems.Count - 1) {})

                For I = 0 To Dev_LstAM.SelectedItems.Count - 1
                    agrListTerritorio(cont) = Dev_LstAM.SelectedItems(I).ToString.Substring(InStr(Me.Dev_LstAM.SelectedItems(I).ToString, " | ") + 2, Me.Dev_LstAM.SelectedItems(I).ToString.Length - InStr(Me.Dev_LstAM.SelectedItems(I).ToString, " | ") - 2)
                    cont = cont + 1
                Next

                ' The "anombre" level is checked before "rnombre", so any Dev_LstAM selection
                ' hides a region selection.
                IC.MoverDimension(UserInfo.nivelesRed.Nivel1, InicioCubo.Panel.CuboVertical)

            ElseIf Dev_LstRegiones.SelectedItems.Count > 0 Then
                agrTerritorio = "rnombre"
                agrListTerritorio = (New Object(Dev_LstRegiones.SelectedItems.Count - 1) {})

                For I = 0 To Dev_LstRegiones.SelectedItems.Count - 1
                    agrListTerritorio(cont) = Dev_LstRegiones.SelectedItems(I).ToString.Substring(InStr(Me.Dev_LstRegiones.SelectedItems(I).ToString, " | ") + 2, Me.Dev_LstRegiones.SelectedItems(I).ToString.Length - InStr(Me.Dev_LstRegiones.SelectedItems(I).ToString, " | ") - 2)
                    cont = cont + 1
                Next

                IC.MoverDimension("Región", InicioCubo.Panel.CuboVertical)
                ' Only the region branch pumps pending window messages after moving the dimension.
                Application.DoEvents()
            End If
        End If

    End Sub

    ''' <summary>
    ''' Requires a selected item in all four year and month lists; a missing selection leaves
    ''' SelectedItem as Nothing, and its ToString call throws NullReferenceException. Saltar is set
    ''' to False and the filter texts and sender name are cleared before the dates are written.
    ''' </summary>
    Public Sub ComprobarFechas()

        With VarConsultas
            .Saltar = False
            .WhereT = ""
            .WhereM = ""

            .SenderName = ""

            ' Format with "00" pads the month number from NumeroDesdeMes to two digits. For year
            ' text YYYY and month 3, this gives "YYYY-03-01" here, "01/03/YYYY" in
            ' FechaDesdeFormat and "YYYY0301" in FechaDesdeFormat2.
            .FechaDesde = Dev_LstAñoDesde.SelectedItem.ToString & "-" & Format(NumeroDesdeMes(Dev_LstMesDesde.SelectedItem.ToString), "00") & "-" & "01"

            .FechaDesdeFormat = "01/" & Format(NumeroDesdeMes(Dev_LstMesDesde.SelectedItem.ToString), "00") & "/" & Dev_LstAñoDesde.SelectedItem.ToString
            .FechaDesdeFormat2 = Dev_LstAñoDesde.SelectedItem.ToString & Format(NumeroDesdeMes(Dev_LstMesDesde.SelectedItem.ToString), "00") & "01"

            ' Only FechaHasta ends on the day that GetLastDayMes returns for the chosen end month
            ' and year. FechaHastaFormat and FechaHastaFormat2 below still use day 01 of the end
            ' month.
            .FechaHasta = Dev_LstAñoHasta.SelectedItem.ToString & "-" & Format(NumeroDesdeMes(Dev_LstMesHasta.SelectedItem.ToString), "00") & "-" & GetLastDayMes(NumeroDesdeMes(Dev_LstMesHasta.SelectedItem.ToString), Dev_LstAñoHasta.SelectedItem.ToString)

            .FechaHastaFormat = "01/" & Format(NumeroDesdeMes(Dev_LstMesHasta.SelectedItem.ToString), "00") & "/" & Dev_LstAñoHasta.SelectedItem.ToString
            .FechaHastaFormat2 = Dev_LstAñoHasta.SelectedItem.ToString & Format(NumeroDesdeMes(Dev_LstMesHasta.SelectedItem.ToString), "00") & "01"

            .SelAñoDesde = Dev_LstAñoDesde.SelectedItem.ToString
            .SelAñoHasta = Dev_LstAñoHasta.SelectedItem.ToString

            ' The month fields keep the padded two-digit form, such as "03", while the year fields
            ' above hold the list text unchanged.
            .SelMesDesde = Format(NumeroDesdeMes(Dev_LstMesDesde.SelectedItem.ToString), "00")
            .SelMesHasta = Format(NumeroDesdeMes(Dev_LstMesHasta.SelectedItem.ToString), "00")
        End With

    End Sub

#End Region
End Class
