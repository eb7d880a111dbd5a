Option Explicit On

Imports DevExpress.XtraBars
Imports DevExpress.XtraEditors
Imports DevExpress.XtraGrid
Imports DevExpress.XtraGrid.Views.BandedGrid
Imports DevExpress.Utils
Imports DevExpress.Data
Imports DevExpress.XtraPrinting
Imports NorraNix
Imports SIMMIX_Base

Partial Public Class UserC_gridDistanciaDesplazamiento
    Inherits System.Windows.Forms.UserControl

#Region "Métodos"

#Region "Carga de Datos"

    ''' <summary>
    ''' Reloads the coverage view. The complete grid is always filled from datosCompletos. The
    ''' selection grid is filled from datosSeleccion only when the condition before the selection
    ''' block holds; otherwise datosSeleccion is ignored and the selection grid is removed. Both
    ''' grids get the same layout. Each distance band has a bold, centered header over two
    ''' sub-bands, four centered columns with hidden captions, and footer averages of its percentage
    ''' columns.
    ''' </summary>
    Private Sub RecargarGrid(ByVal datosCompletos As DataSet, ByVal datosSeleccion As DataSet)
        ' The table is built before any Try. An exception from ConstruirTablaFinal_DatosCompletos,
        ' or from the caption lines below, leaves this method without the message box. Only the
        ' second table of the returned DataSet, Tables(1), is shown in the grid.
        Dim ds As DataSet = Me.ConstruirTablaFinal_DatosCompletos(datosCompletos)
        ' The caption is set on advControlCompleto, the banded view inside gridControlCompleto,
        ' not on the grid control itself. The summary items and ShowFooter further down target the
        ' same view. Its MouseDown handler re-sorts the rows when a band header with at least one
        ' column of its own is clicked, and it leaves this caption untouched.
        With Me.advControlCompleto
            ' The caption bar is the only place where this grid shows which network and which
            ' region set its figures belong to.
            .OptionsView.ShowViewCaption = True
            ' SelectedIndex 1 labels the grid with strFiltro exactly as stored. Any other index
            ' labels it with "Reg: " and regionesDefectoMarca. The filter text is not normalized
            ' here, unlike in the comparison that decides whether the selection grid is shown.
            If frmSeleccionRedSimulacion.rgOperacion.SelectedIndex = 1 Then
                ' EditValue is an Object joined with +. The result is a concatenation while it
                ' holds text; under late binding a numeric value would make VB attempt numeric
                ' addition with the string. The combo is therefore expected to hold text values.
                .ViewCaption = "Red: " + frmSeleccionRedSimulacion.cmbRedes.EditValue + ", " + frmSeleccionRedSimulacion.strFiltro
            Else
                ' Every SelectedIndex other than 1 reaches this branch, so at both 0 and 2 the
                ' complete grid takes the network from cmbRedes and the regions from
                ' regionesDefectoMarca. At index 2 the selection grid takes cmbRedesSim instead,
                ' so the two panels can name different networks. With cmbRedes holding R1 and
                ' regionesDefectoMarca holding A, B, this caption reads Red: R1, Reg: A, B.
                .ViewCaption = "Red: " + frmSeleccionRedSimulacion.cmbRedes.EditValue + ", " + "Reg: " + frmSeleccionRedSimulacion.regionesDefectoMarca
            End If
        End With
        '-- Asignar el DataSource y cambiar el formato
        Try
            ' DefaultView is the single view shared by the table, so any RowFilter or Sort already
            ' set on it also shapes what the grid shows. The footer averages below refer to their
            ' columns by the names PorcenMerc5Completo to PorcenPob60Completo. Renaming those
            ' columns means changing those strings too.
            Me.gridControlCompleto.DataSource = ds.Tables(1).DefaultView
            ' The Marca band is 100 pixels wide and fixed at the left edge, so it stays in view
            ' while the distance bands scroll horizontally.
            Me.gridMarcaCompleto.AppearanceHeader.Font = New Font("Tahoma", 8.25, FontStyle.Bold)
            ' Only the band caption is centered here. No AppearanceCell alignment is set for
            ' colMarcaCompleto anywhere in this method, so the Marca values keep the view's
            ' default cell alignment, while every column of the distance bands is centered one by
            ' one below.
            Me.gridMarcaCompleto.AppearanceHeader.TextOptions.HAlignment = HorzAlignment.Center
            Me.gridMarcaCompleto.AppearanceHeader.TextOptions.WordWrap = WordWrap.NoWrap
            ' Among the members styled here the Marca band has no sub-bands, so its width is set
            ' on the band itself. The distance bands get their width only through their two
            ' sub-bands.
            Me.gridMarcaCompleto.Width = 100
            ' Fixed is set on this band alone. None of the thirteen distance bands is fixed in
            ' this method, so they are the part of the view that moves while this band stays put.
            Me.gridMarcaCompleto.Fixed = DevExpress.XtraGrid.Columns.FixedStyle.Left
            ' The Marca column hides its caption and makes its header transparent, so the band
            ' header above it is the only label for that column.
            Me.colMarcaCompleto.OptionsColumn.ShowCaption = False
            ' The Marca column header is made Transparent, while every distance column header
            ' below is set to White. Both kinds pair a transparent border with a hidden caption,
            ' so none of the column headers styled in this method shows text of its own.
            Me.colMarcaCompleto.AppearanceHeader.BackColor = System.Drawing.Color.Transparent
            Me.colMarcaCompleto.AppearanceHeader.BorderColor = System.Drawing.Color.Transparent

            ' Band under 5. The parent band gets a bold, centered, single-line header, and its two
            ' sub-bands get the same header style. With NoWrap, a caption wider than its band is
            ' cut short instead of making the header row taller.
            Me.gridMenos5Completo.AppearanceHeader.Font = New Font("Tahoma", 8.25, FontStyle.Bold)
            ' No Caption is assigned to any band in this method, so the text in this header is
            ' whatever the band already holds. Only font, alignment and wrapping are set, here and
            ' for every band and sub-band below, in both grids.
            Me.gridMenos5Completo.AppearanceHeader.TextOptions.HAlignment = HorzAlignment.Center
            Me.gridMenos5Completo.AppearanceHeader.TextOptions.WordWrap = WordWrap.NoWrap
            ' These fonts are what the headers show until a band is clicked. The MouseDown handler
            ' then gives the clicked band a bold underlined font and puts the previously clicked
            ' band back to plain bold. Running this method again reassigns the fonts and so
            ' replaces any such underline on the bands styled here.
            Me.gridMercMenos5Completo.AppearanceHeader.Font = New Font("Tahoma", 8.25, FontStyle.Bold)
            Me.gridMercMenos5Completo.AppearanceHeader.TextOptions.HAlignment = HorzAlignment.Center
            Me.gridMercMenos5Completo.AppearanceHeader.TextOptions.WordWrap = WordWrap.NoWrap
            ' Only the sub-bands get an explicit width of 75 pixels. The parent band takes its
            ' width from its sub-bands, so each distance band spans 150 pixels.
            Me.gridMercMenos5Completo.Width = 75
            ' Each New Font creates a separate Font instance, sized in points because no unit is
            ' given. One pass over the complete grid creates one for the Marca band and three for
            ' each of the thirteen distance bands, 1 + 13 × 3 = 40 in all, and the selection grid
            ' creates another 40 when it is shown.
            Me.gridPobMenos5Completo.AppearanceHeader.Font = New Font("Tahoma", 8.25, FontStyle.Bold)
            Me.gridPobMenos5Completo.AppearanceHeader.TextOptions.HAlignment = HorzAlignment.Center
            Me.gridPobMenos5Completo.AppearanceHeader.TextOptions.WordWrap = WordWrap.NoWrap
            ' With both sub-bands at 75 pixels, the band under 5 spans 150. A width change here
            ' affects only this band. Each distance band sets its own two widths, so a change
            ' meant for all of them touches 26 lines per grid, 52 across both grids.
            Me.gridPobMenos5Completo.Width = 75
            ' AppearanceCell centers the data values. The header settings above only affect
            ' captions.
            Me.colMerc5Completo.AppearanceCell.TextOptions.HAlignment = HorzAlignment.Center
            ' Merc5 and Pob5 are centered like the percentage columns but get no footer item
            ' later; only their Porcen counterparts are averaged. AppearanceCell governs data
            ' cells only, so this alignment leaves the band captions and the footer as they are.
            Me.colPob5Completo.AppearanceCell.TextOptions.HAlignment = HorzAlignment.Center
            Me.colPorcenMerc5Completo.AppearanceCell.TextOptions.HAlignment = HorzAlignment.Center
            Me.colPorcenPob5Completo.AppearanceCell.TextOptions.HAlignment = HorzAlignment.Center
            ' This block is the only one that sets UseBackColor and BackColor2 explicitly. Because
            ' BackColor2 equals BackColor, the header shows no visible gradient.
            With Me.colPorcenMerc5Completo
                .AppearanceHeader.Options.UseBackColor = True
                .AppearanceHeader.BackColor2 = System.Drawing.Color.White
                .AppearanceHeader.BackColor = System.Drawing.Color.White
            End With
            ' Under every distance band, the four columns keep a white, borderless header cell.
            ' The column header row therefore reads as blank space beneath the band captions.
            Me.colMerc5Completo.AppearanceHeader.BackColor = System.Drawing.Color.White
            ' Fill and border statements for the four headers are interleaved, but each one sets a
            ' different property or a different column. None overrides another, and they can be
            ' reordered without changing the look.
            Me.colPorcenMerc5Completo.AppearanceHeader.BorderColor = System.Drawing.Color.Transparent
            Me.colMerc5Completo.AppearanceHeader.BorderColor = System.Drawing.Color.Transparent
            Me.colPorcenPob5Completo.AppearanceHeader.BackColor = System.Drawing.Color.White
            Me.colPob5Completo.AppearanceHeader.BackColor = System.Drawing.Color.White
            Me.colPorcenPob5Completo.AppearanceHeader.BorderColor = System.Drawing.Color.Transparent
            Me.colPob5Completo.AppearanceHeader.BorderColor = System.Drawing.Color.Transparent
            ' Hidden column captions leave the band and sub-band headers as the only labels for
            ' these four columns.
            Me.colPorcenMerc5Completo.OptionsColumn.ShowCaption = False
            ' ShowCaption False hides only the header text. The header cells are still drawn, with
            ' the white fill and transparent border set just above.
            Me.colMerc5Completo.OptionsColumn.ShowCaption = False
            Me.colPorcenPob5Completo.OptionsColumn.ShowCaption = False
            Me.colPob5Completo.OptionsColumn.ShowCaption = False

            ' Band under 10. It uses the same header, width and column settings as the band under
            ' 5. Its PorcenMerc10Completo and PorcenPob10Completo columns get footer averages
            ' below.
            Me.gridMenos10Completo.AppearanceHeader.Font = New Font("Tahoma", 8.25, FontStyle.Bold)
            ' Apart from the With block, the band under 10 sets exactly the properties of the band
            ' under 5 on its own seven members: the parent band, two sub-bands and four columns.
            Me.gridMenos10Completo.AppearanceHeader.TextOptions.HAlignment = HorzAlignment.Center
            Me.gridMenos10Completo.AppearanceHeader.TextOptions.WordWrap = WordWrap.NoWrap
            Me.gridMercMenos10Completo.AppearanceHeader.Font = New Font("Tahoma", 8.25, FontStyle.Bold)
            Me.gridMercMenos10Completo.AppearanceHeader.TextOptions.HAlignment = HorzAlignment.Center
            Me.gridMercMenos10Completo.AppearanceHeader.TextOptions.WordWrap = WordWrap.NoWrap
            Me.gridMercMenos10Completo.Width = 75
            Me.gridPobMenos10Completo.AppearanceHeader.Font = New Font("Tahoma", 8.25, FontStyle.Bold)
            Me.gridPobMenos10Completo.AppearanceHeader.TextOptions.HAlignment = HorzAlignment.Center
            Me.gridPobMenos10Completo.AppearanceHeader.TextOptions.WordWrap = WordWrap.NoWrap
            Me.gridPobMenos10Completo.Width = 75
            ' Member names follow one pattern per band: colMerc10Completo, colPob10Completo,
            ' colPorcenMerc10Completo and colPorcenPob10Completo, each carrying the band number.
            ' Comparing the numbers across a block is a quick check that no line was left pointing
            ' at another band.
            Me.colMerc10Completo.AppearanceCell.TextOptions.HAlignment = HorzAlignment.Center
            Me.colPob10Completo.AppearanceCell.TextOptions.HAlignment = HorzAlignment.Center
            Me.colPorcenMerc10Completo.AppearanceCell.TextOptions.HAlignment = HorzAlignment.Center
            Me.colPorcenPob10Completo.AppearanceCell.TextOptions.HAlignment = HorzAlignment.Center
            ' In this band ShowCaption comes before the header fills, the reverse of the band
            ' under 5. The lines set independent properties, so the appearance is the same either
            ' way.
            Me.colPorcenMerc10Completo.OptionsColumn.ShowCaption = False
            Me.colMerc10Completo.OptionsColumn.ShowCaption = False
            Me.colPorcenPob10Completo.OptionsColumn.ShowCaption = False
            Me.colPob10Completo.OptionsColumn.ShowCaption = False
            Me.colPorcenMerc10Completo.AppearanceHeader.BackColor = System.Drawing.Color.White
            Me.colMerc10Completo.AppearanceHeader.BackColor = System.Drawing.Color.White
            Me.colPorcenMerc10Completo.AppearanceHeader.BorderColor = System.Drawing.Color.Transparent
            Me.colMerc10Completo.AppearanceHeader.BorderColor = System.Drawing.Color.Transparent

            ' The Pob pair mirrors the Merc pair just above. The PorcenPob10Completo and
            ' Pob10Completo headers take the same white fill and transparent border.
            Me.colPorcenPob10Completo.AppearanceHeader.BackColor = System.Drawing.Color.White
            Me.colPob10Completo.AppearanceHeader.BackColor = System.Drawing.Color.White
            Me.colPorcenPob10Completo.AppearanceHeader.BorderColor = System.Drawing.Color.Transparent
            Me.colPob10Completo.AppearanceHeader.BorderColor = System.Drawing.Color.Transparent

            ' Band under 15. Same settings as the earlier bands. PorcenMerc15Completo and
            ' PorcenPob15Completo feed the footer averages.
            Me.gridMenos15Completo.AppearanceHeader.Font = New Font("Tahoma", 8.25, FontStyle.Bold)
            ' The band under 15 repeats the band under 10 statement for statement, with 15 in
            ' every name. Each of its 27 statements names one of its seven members, so copying a
            ' block means renaming all of them. A missed rename restyles a member of another band
            ' instead.
            Me.gridMenos15Completo.AppearanceHeader.TextOptions.HAlignment = HorzAlignment.Center
            Me.gridMenos15Completo.AppearanceHeader.TextOptions.WordWrap = WordWrap.NoWrap
            Me.gridMercMenos15Completo.AppearanceHeader.Font = New Font("Tahoma", 8.25, FontStyle.Bold)
            Me.gridMercMenos15Completo.AppearanceHeader.TextOptions.HAlignment = HorzAlignment.Center
            Me.gridMercMenos15Completo.AppearanceHeader.TextOptions.WordWrap = WordWrap.NoWrap
            Me.gridMercMenos15Completo.Width = 75
            Me.gridPobMenos15Completo.AppearanceHeader.Font = New Font("Tahoma", 8.25, FontStyle.Bold)
            Me.gridPobMenos15Completo.AppearanceHeader.TextOptions.HAlignment = HorzAlignment.Center
            Me.gridPobMenos15Completo.AppearanceHeader.TextOptions.WordWrap = WordWrap.NoWrap
            Me.gridPobMenos15Completo.Width = 75
            Me.colMerc15Completo.AppearanceCell.TextOptions.HAlignment = HorzAlignment.Center
            Me.colPob15Completo.AppearanceCell.TextOptions.HAlignment = HorzAlignment.Center
            ' PorcenMerc15Completo and PorcenPob15Completo are centered here and averaged in the
            ' footer. The footer text takes its {0:p2} format from the summary call, not from
            ' these cell settings.
            Me.colPorcenMerc15Completo.AppearanceCell.TextOptions.HAlignment = HorzAlignment.Center
            Me.colPorcenPob15Completo.AppearanceCell.TextOptions.HAlignment = HorzAlignment.Center
            Me.colPorcenMerc15Completo.OptionsColumn.ShowCaption = False
            Me.colMerc15Completo.OptionsColumn.ShowCaption = False
            Me.colPorcenPob15Completo.OptionsColumn.ShowCaption = False
            Me.colPob15Completo.OptionsColumn.ShowCaption = False
            Me.colPorcenMerc15Completo.AppearanceHeader.BackColor = System.Drawing.Color.White
            Me.colMerc15Completo.AppearanceHeader.BackColor = System.Drawing.Color.White
            Me.colPorcenMerc15Completo.AppearanceHeader.BorderColor = System.Drawing.Color.Transparent
            Me.colMerc15Completo.AppearanceHeader.BorderColor = System.Drawing.Color.Transparent

            Me.colPorcenPob15Completo.AppearanceHeader.BackColor = System.Drawing.Color.White
            Me.colPob15Completo.AppearanceHeader.BackColor = System.Drawing.Color.White
            Me.colPorcenPob15Completo.AppearanceHeader.BorderColor = System.Drawing.Color.Transparent
            Me.colPob15Completo.AppearanceHeader.BorderColor = System.Drawing.Color.Transparent

            ' Band under 20. Same settings as the earlier bands. PorcenMerc20Completo and
            ' PorcenPob20Completo feed the footer averages.
            Me.gridMenos20Completo.AppearanceHeader.Font = New Font("Tahoma", 8.25, FontStyle.Bold)
            ' When the sort handler resets the previously clicked band, it builds that font from
            ' the clicked band's family and size. Every band here uses Tahoma 8.25, so the reset
            ' font matches what this method assigned as long as these settings stay uniform across
            ' bands.
            Me.gridMenos20Completo.AppearanceHeader.TextOptions.HAlignment = HorzAlignment.Center
            Me.gridMenos20Completo.AppearanceHeader.TextOptions.WordWrap = WordWrap.NoWrap
            Me.gridMercMenos20Completo.AppearanceHeader.Font = New Font("Tahoma", 8.25, FontStyle.Bold)
            Me.gridMercMenos20Completo.AppearanceHeader.TextOptions.HAlignment = HorzAlignment.Center
            Me.gridMercMenos20Completo.AppearanceHeader.TextOptions.WordWrap = WordWrap.NoWrap
            ' Counting the sub-bands set so far, the bands under 5 to 20 request 4 × 150 = 600
            ' pixels, on top of the 100 of the Marca band.
            Me.gridMercMenos20Completo.Width = 75
            Me.gridPobMenos20Completo.AppearanceHeader.Font = New Font("Tahoma", 8.25, FontStyle.Bold)
            Me.gridPobMenos20Completo.AppearanceHeader.TextOptions.HAlignment = HorzAlignment.Center
            Me.gridPobMenos20Completo.AppearanceHeader.TextOptions.WordWrap = WordWrap.NoWrap
            Me.gridPobMenos20Completo.Width = 75
            Me.colMerc20Completo.AppearanceCell.TextOptions.HAlignment = HorzAlignment.Center
            Me.colPob20Completo.AppearanceCell.TextOptions.HAlignment = HorzAlignment.Center
            Me.colPorcenMerc20Completo.AppearanceCell.TextOptions.HAlignment = HorzAlignment.Center
            Me.colPorcenPob20Completo.AppearanceCell.TextOptions.HAlignment = HorzAlignment.Center
            Me.colPorcenMerc20Completo.OptionsColumn.ShowCaption = False
            Me.colMerc20Completo.OptionsColumn.ShowCaption = False
            Me.colPorcenPob20Completo.OptionsColumn.ShowCaption = False
            Me.colPob20Completo.OptionsColumn.ShowCaption = False
            Me.colPorcenMerc20Completo.AppearanceHeader.BackColor = System.Drawing.Color.White
            Me.colMerc20Completo.AppearanceHeader.BackColor = System.Drawing.Color.White
            Me.colPorcenMerc20Completo.AppearanceHeader.BorderColor = System.Drawing.Color.Transparent
            Me.colMerc20Completo.AppearanceHeader.BorderColor = System.Drawing.Color.Transparent

            Me.colPorcenPob20Completo.AppearanceHeader.BackColor = System.Drawing.Color.White
            Me.colPob20Completo.AppearanceHeader.BackColor = System.Drawing.Color.White
            Me.colPorcenPob20Completo.AppearanceHeader.BorderColor = System.Drawing.Color.Transparent
            Me.colPob20Completo.AppearanceHeader.BorderColor = System.Drawing.Color.Transparent

            ' Band under 25. Same settings as the earlier bands. PorcenMerc25Completo and
            ' PorcenPob25Completo feed the footer averages.
            Me.gridMenos25Completo.AppearanceHeader.Font = New Font("Tahoma", 8.25, FontStyle.Bold)
            ' The parent caption is centered over the band's 150 pixels, which puts its midpoint
            ' over the line where the two 75-pixel sub-bands meet.
            Me.gridMenos25Completo.AppearanceHeader.TextOptions.HAlignment = HorzAlignment.Center
            Me.gridMenos25Completo.AppearanceHeader.TextOptions.WordWrap = WordWrap.NoWrap
            Me.gridMercMenos25Completo.AppearanceHeader.Font = New Font("Tahoma", 8.25, FontStyle.Bold)
            Me.gridMercMenos25Completo.AppearanceHeader.TextOptions.HAlignment = HorzAlignment.Center
            Me.gridMercMenos25Completo.AppearanceHeader.TextOptions.WordWrap = WordWrap.NoWrap
            Me.gridMercMenos25Completo.Width = 75
            Me.gridPobMenos25Completo.AppearanceHeader.Font = New Font("Tahoma", 8.25, FontStyle.Bold)
            Me.gridPobMenos25Completo.AppearanceHeader.TextOptions.HAlignment = HorzAlignment.Center
            Me.gridPobMenos25Completo.AppearanceHeader.TextOptions.WordWrap = WordWrap.NoWrap
            Me.gridPobMenos25Completo.Width = 75
            Me.colMerc25Completo.AppearanceCell.TextOptions.HAlignment = HorzAlignment.Center
            Me.colPob25Completo.AppearanceCell.TextOptions.HAlignment = HorzAlignment.Center
            Me.colPorcenMerc25Completo.AppearanceCell.TextOptions.HAlignment = HorzAlignment.Center
            Me.colPorcenPob25Completo.AppearanceCell.TextOptions.HAlignment = HorzAlignment.Center
            Me.colPorcenMerc25Completo.OptionsColumn.ShowCaption = False
            Me.colMerc25Completo.OptionsColumn.ShowCaption = False
            Me.colPorcenPob25Completo.OptionsColumn.ShowCaption = False
            Me.colPob25Completo.OptionsColumn.ShowCaption = False
            Me.colPorcenMerc25Completo.AppearanceHeader.BackColor = System.Drawing.Color.White
            Me.colMerc25Completo.AppearanceHeader.BackColor = System.Drawing.Color.White
            Me.colPorcenMerc25Completo.AppearanceHeader.BorderColor = System.Drawing.Color.Transparent
            Me.colMerc25Completo.AppearanceHeader.BorderColor = System.Drawing.Color.Transparent

            Me.colPorcenPob25Completo.AppearanceHeader.BackColor = System.Drawing.Color.White
            Me.colPob25Completo.AppearanceHeader.BackColor = System.Drawing.Color.White
            Me.colPorcenPob25Completo.AppearanceHeader.BorderColor = System.Drawing.Color.Transparent
            Me.colPob25Completo.AppearanceHeader.BorderColor = System.Drawing.Color.Transparent

            ' Band under 30. Same settings as the earlier bands. PorcenMerc30Completo and
            ' PorcenPob30Completo feed the footer averages.
            Me.gridMenos30Completo.AppearanceHeader.Font = New Font("Tahoma", 8.25, FontStyle.Bold)
            ' The MouseDown handler sorts only when the clicked band has columns of its own, by
            ' its first column. Whether a click on this parent band or on its sub-bands sorts
            ' anything therefore depends on where the four columns sit, not on the styling set
            ' here.
            Me.gridMenos30Completo.AppearanceHeader.TextOptions.HAlignment = HorzAlignment.Center
            Me.gridMenos30Completo.AppearanceHeader.TextOptions.WordWrap = WordWrap.NoWrap
            Me.gridMercMenos30Completo.AppearanceHeader.Font = New Font("Tahoma", 8.25, FontStyle.Bold)
            Me.gridMercMenos30Completo.AppearanceHeader.TextOptions.HAlignment = HorzAlignment.Center
            Me.gridMercMenos30Completo.AppearanceHeader.TextOptions.WordWrap = WordWrap.NoWrap
            Me.gridMercMenos30Completo.Width = 75
            Me.gridPobMenos30Completo.AppearanceHeader.Font = New Font("Tahoma", 8.25, FontStyle.Bold)
            Me.gridPobMenos30Completo.AppearanceHeader.TextOptions.HAlignment = HorzAlignment.Center
            Me.gridPobMenos30Completo.AppearanceHeader.TextOptions.WordWrap = WordWrap.NoWrap
            Me.gridPobMenos30Completo.Width = 75
            Me.colMerc30Completo.AppearanceCell.TextOptions.HAlignment = HorzAlignment.Center
            Me.colPob30Completo.AppearanceCell.TextOptions.HAlignment = HorzAlignment.Center
            Me.colPorcenMerc30Completo.AppearanceCell.TextOptions.HAlignment = HorzAlignment.Center
            Me.colPorcenPob30Completo.AppearanceCell.TextOptions.HAlignment = HorzAlignment.Center
            Me.colPorcenMerc30Completo.OptionsColumn.ShowCaption = False
            Me.colMerc30Completo.OptionsColumn.ShowCaption = False
            Me.colPorcenPob30Completo.OptionsColumn.ShowCaption = False
            Me.colPob30Completo.OptionsColumn.ShowCaption = False
            Me.colPorcenMerc30Completo.AppearanceHeader.BackColor = System.Drawing.Color.White
            Me.colMerc30Completo.AppearanceHeader.BackColor = System.Drawing.Color.White
            Me.colPorcenMerc30Completo.AppearanceHeader.BorderColor = System.Drawing.Color.Transparent
            Me.colMerc30Completo.AppearanceHeader.BorderColor = System.Drawing.Color.Transparent

            Me.colPorcenPob30Completo.AppearanceHeader.BackColor = System.Drawing.Color.White
            Me.colPob30Completo.AppearanceHeader.BackColor = System.Drawing.Color.White
            Me.colPorcenPob30Completo.AppearanceHeader.BorderColor = System.Drawing.Color.Transparent
            Me.colPob30Completo.AppearanceHeader.BorderColor = System.Drawing.Color.Transparent

            ' Band under 35. Same settings as the earlier bands. PorcenMerc35Completo and
            ' PorcenPob35Completo feed the footer averages.
            Me.gridMenos35Completo.AppearanceHeader.Font = New Font("Tahoma", 8.25, FontStyle.Bold)
            Me.gridMenos35Completo.AppearanceHeader.TextOptions.HAlignment = HorzAlignment.Center
            Me.gridMenos35Completo.AppearanceHeader.TextOptions.WordWrap = WordWrap.NoWrap
            Me.gridMercMenos35Completo.AppearanceHeader.Font = New Font("Tahoma", 8.25, FontStyle.Bold)
            Me.gridMercMenos35Completo.AppearanceHeader.TextOptions.HAlignment = HorzAlignment.Center
            Me.gridMercMenos35Completo.AppearanceHeader.TextOptions.WordWrap = WordWrap.NoWrap
            Me.gridMercMenos35Completo.Width = 75
            Me.gridPobMenos35Completo.AppearanceHeader.Font = New Font("Tahoma", 8.25, FontStyle.Bold)
            Me.gridPobMenos35Completo.AppearanceHeader.TextOptions.HAlignment = HorzAlignment.Center
            Me.gridPobMenos35Completo.AppearanceHeader.TextOptions.WordWrap = WordWrap.NoWrap
            Me.gridPobMenos35Completo.Width = 75
            ' With the column captions hidden, the header cells above these four columns are
            ' blank. The centered values sit beneath the centered band and sub-band captions, with
            ' nothing else labelling them.
            Me.colMerc35Completo.AppearanceCell.TextOptions.HAlignment = HorzAlignment.Center
            Me.colPob35Completo.AppearanceCell.TextOptions.HAlignment = HorzAlignment.Center
            Me.colPorcenMerc35Completo.AppearanceCell.TextOptions.HAlignment = HorzAlignment.Center
            Me.colPorcenPob35Completo.AppearanceCell.TextOptions.HAlignment = HorzAlignment.Center
            Me.colPorcenMerc35Completo.OptionsColumn.ShowCaption = False
            Me.colMerc35Completo.OptionsColumn.ShowCaption = False
            Me.colPorcenPob35Completo.OptionsColumn.ShowCaption = False
            Me.colPob35Completo.OptionsColumn.ShowCaption = False
            Me.colPorcenMerc35Completo.AppearanceHeader.BackColor = System.Drawing.Color.White
            Me.colMerc35Completo.AppearanceHeader.BackColor = System.Drawing.Color.White
            Me.colPorcenMerc35Completo.AppearanceHeader.BorderColor = System.Drawing.Color.Transparent
            Me.colMerc35Completo.AppearanceHeader.BorderColor = System.Drawing.Color.Transparent

            Me.colPorcenPob35Completo.AppearanceHeader.BackColor = System.Drawing.Color.White
            Me.colPob35Completo.AppearanceHeader.BackColor = System.Drawing.Color.White
            Me.colPorcenPob35Completo.AppearanceHeader.BorderColor = System.Drawing.Color.Transparent
            Me.colPob35Completo.AppearanceHeader.BorderColor = System.Drawing.Color.Transparent

            ' Band under 40. Same settings as the earlier bands. PorcenMerc40Completo and
            ' PorcenPob40Completo feed the footer averages.
            Me.gridMenos40Completo.AppearanceHeader.Font = New Font("Tahoma", 8.25, FontStyle.Bold)
            Me.gridMenos40Completo.AppearanceHeader.TextOptions.HAlignment = HorzAlignment.Center
            Me.gridMenos40Completo.AppearanceHeader.TextOptions.WordWrap = WordWrap.NoWrap
            Me.gridMercMenos40Completo.AppearanceHeader.Font = New Font("Tahoma", 8.25, FontStyle.Bold)
            Me.gridMercMenos40Completo.AppearanceHeader.TextOptions.HAlignment = HorzAlignment.Center
            Me.gridMercMenos40Completo.AppearanceHeader.TextOptions.WordWrap = WordWrap.NoWrap
            ' The bands under 5 to 40 now request 8 × 150 = 1200 pixels of width between them, on
            ' top of the Marca band.
            Me.gridMercMenos40Completo.Width = 75
            Me.gridPobMenos40Completo.AppearanceHeader.Font = New Font("Tahoma", 8.25, FontStyle.Bold)
            Me.gridPobMenos40Completo.AppearanceHeader.TextOptions.HAlignment = HorzAlignment.Center
            Me.gridPobMenos40Completo.AppearanceHeader.TextOptions.WordWrap = WordWrap.NoWrap
            Me.gridPobMenos40Completo.Width = 75
            Me.colMerc40Completo.AppearanceCell.TextOptions.HAlignment = HorzAlignment.Center
            Me.colPob40Completo.AppearanceCell.TextOptions.HAlignment = HorzAlignment.Center
            Me.colPorcenMerc40Completo.AppearanceCell.TextOptions.HAlignment = HorzAlignment.Center
            Me.colPorcenPob40Completo.AppearanceCell.TextOptions.HAlignment = HorzAlignment.Center
            Me.colPorcenMerc40Completo.OptionsColumn.ShowCaption = False
            Me.colMerc40Completo.OptionsColumn.ShowCaption = False
            Me.colPorcenPob40Completo.OptionsColumn.ShowCaption = False
            Me.colPob40Completo.OptionsColumn.ShowCaption = False
            Me.colPorcenMerc40Completo.AppearanceHeader.BackColor = System.Drawing.Color.White
            Me.colMerc40Completo.AppearanceHeader.BackColor = System.Drawing.Color.White
            Me.colPorcenMerc40Completo.AppearanceHeader.BorderColor = System.Drawing.Color.Transparent
            Me.colMerc40Completo.AppearanceHeader.BorderColor = System.Drawing.Color.Transparent

            Me.colPorcenPob40Completo.AppearanceHeader.BackColor = System.Drawing.Color.White
            Me.colPob40Completo.AppearanceHeader.BackColor = System.Drawing.Color.White
            Me.colPorcenPob40Completo.AppearanceHeader.BorderColor = System.Drawing.Color.Transparent
            Me.colPob40Completo.AppearanceHeader.BorderColor = System.Drawing.Color.Transparent

            ' Band under 45. Same settings as the earlier bands. PorcenMerc45Completo and
            ' PorcenPob45Completo feed the footer averages.
            Me.gridMenos45Completo.AppearanceHeader.Font = New Font("Tahoma", 8.25, FontStyle.Bold)
            Me.gridMenos45Completo.AppearanceHeader.TextOptions.HAlignment = HorzAlignment.Center
            Me.gridMenos45Completo.AppearanceHeader.TextOptions.WordWrap = WordWrap.NoWrap
            Me.gridMercMenos45Completo.AppearanceHeader.Font = New Font("Tahoma", 8.25, FontStyle.Bold)
            Me.gridMercMenos45Completo.AppearanceHeader.TextOptions.HAlignment = HorzAlignment.Center
            Me.gridMercMenos45Completo.AppearanceHeader.TextOptions.WordWrap = WordWrap.NoWrap
            Me.gridMercMenos45Completo.Width = 75
            Me.gridPobMenos45Completo.AppearanceHeader.Font = New Font("Tahoma", 8.25, FontStyle.Bold)
            Me.gridPobMenos45Completo.AppearanceHeader.TextOptions.HAlignment = HorzAlignment.Center
            Me.gridPobMenos45Completo.AppearanceHeader.TextOptions.WordWrap = WordWrap.NoWrap
            Me.gridPobMenos45Completo.Width = 75
            Me.colMerc45Completo.AppearanceCell.TextOptions.HAlignment = HorzAlignment.Center
            Me.colPob45Completo.AppearanceCell.TextOptions.HAlignment = HorzAlignment.Center
            Me.colPorcenMerc45Completo.AppearanceCell.TextOptions.HAlignment = HorzAlignment.Center
            Me.colPorcenPob45Completo.AppearanceCell.TextOptions.HAlignment = HorzAlignment.Center
            ' If any of these four lines is dropped, that column shows its own caption over its
            ' white header cell, and the band under 45 no longer looks like its neighbours.
            Me.colPorcenMerc45Completo.OptionsColumn.ShowCaption = False
            Me.colMerc45Completo.OptionsColumn.ShowCaption = False
            Me.colPorcenPob45Completo.OptionsColumn.ShowCaption = False
            Me.colPob45Completo.OptionsColumn.ShowCaption = False
            Me.colPorcenMerc45Completo.AppearanceHeader.BackColor = System.Drawing.Color.White
            Me.colMerc45Completo.AppearanceHeader.BackColor = System.Drawing.Color.White
            Me.colPorcenMerc45Completo.AppearanceHeader.BorderColor = System.Drawing.Color.Transparent
            Me.colMerc45Completo.AppearanceHeader.BorderColor = System.Drawing.Color.Transparent

            Me.colPorcenPob45Completo.AppearanceHeader.BackColor = System.Drawing.Color.White
            Me.colPob45Completo.AppearanceHeader.BackColor = System.Drawing.Color.White
            Me.colPorcenPob45Completo.AppearanceHeader.BorderColor = System.Drawing.Color.Transparent
            Me.colPob45Completo.AppearanceHeader.BorderColor = System.Drawing.Color.Transparent

            ' Band under 50. Same settings as the earlier bands. PorcenMerc50Completo and
            ' PorcenPob50Completo feed the footer averages.
            Me.gridMenos50Completo.AppearanceHeader.Font = New Font("Tahoma", 8.25, FontStyle.Bold)
            Me.gridMenos50Completo.AppearanceHeader.TextOptions.HAlignment = HorzAlignment.Center
            Me.gridMenos50Completo.AppearanceHeader.TextOptions.WordWrap = WordWrap.NoWrap
            Me.gridMercMenos50Completo.AppearanceHeader.Font = New Font("Tahoma", 8.25, FontStyle.Bold)
            Me.gridMercMenos50Completo.AppearanceHeader.TextOptions.HAlignment = HorzAlignment.Center
            Me.gridMercMenos50Completo.AppearanceHeader.TextOptions.WordWrap = WordWrap.NoWrap
            Me.gridMercMenos50Completo.Width = 75
            Me.gridPobMenos50Completo.AppearanceHeader.Font = New Font("Tahoma", 8.25, FontStyle.Bold)
            Me.gridPobMenos50Completo.AppearanceHeader.TextOptions.HAlignment = HorzAlignment.Center
            Me.gridPobMenos50Completo.AppearanceHeader.TextOptions.WordWrap = WordWrap.NoWrap
            Me.gridPobMenos50Completo.Width = 75
            Me.colMerc50Completo.AppearanceCell.TextOptions.HAlignment = HorzAlignment.Center
            Me.colPob50Completo.AppearanceCell.TextOptions.HAlignment = HorzAlignment.Center
            Me.colPorcenMerc50Completo.AppearanceCell.TextOptions.HAlignment = HorzAlignment.Center
            Me.colPorcenPob50Completo.AppearanceCell.TextOptions.HAlignment = HorzAlignment.Center
            Me.colPorcenMerc50Completo.OptionsColumn.ShowCaption = False
            Me.colMerc50Completo.OptionsColumn.ShowCaption = False
            Me.colPorcenPob50Completo.OptionsColumn.ShowCaption = False
            Me.colPob50Completo.OptionsColumn.ShowCaption = False
            ' White, rather than the Transparent used on the Marca column, gives the distance
            ' column headers a fixed white fill that sets them apart from the Marca column header.
            Me.colPorcenMerc50Completo.AppearanceHeader.BackColor = System.Drawing.Color.White
            Me.colMerc50Completo.AppearanceHeader.BackColor = System.Drawing.Color.White
            Me.colPorcenMerc50Completo.AppearanceHeader.BorderColor = System.Drawing.Color.Transparent
            Me.colMerc50Completo.AppearanceHeader.BorderColor = System.Drawing.Color.Transparent

            Me.colPorcenPob50Completo.AppearanceHeader.BackColor = System.Drawing.Color.White
            Me.colPob50Completo.AppearanceHeader.BackColor = System.Drawing.Color.White
            Me.colPorcenPob50Completo.AppearanceHeader.BorderColor = System.Drawing.Color.Transparent
            Me.colPob50Completo.AppearanceHeader.BorderColor = System.Drawing.Color.Transparent

            ' Band under 55. The column settings come in a different statement order, but they are
            ' the same independent property assignments as in the other bands, so the order does
            ' not change the result.
            Me.gridMenos55Completo.AppearanceHeader.Font = New Font("Tahoma", 8.25, FontStyle.Bold)
            Me.gridMenos55Completo.AppearanceHeader.TextOptions.HAlignment = HorzAlignment.Center
            Me.gridMenos55Completo.AppearanceHeader.TextOptions.WordWrap = WordWrap.NoWrap
            Me.gridMercMenos55Completo.AppearanceHeader.Font = New Font("Tahoma", 8.25, FontStyle.Bold)
            Me.gridMercMenos55Completo.AppearanceHeader.TextOptions.HAlignment = HorzAlignment.Center
            Me.gridMercMenos55Completo.AppearanceHeader.TextOptions.WordWrap = WordWrap.NoWrap
            Me.gridMercMenos55Completo.Width = 75
            Me.gridPobMenos55Completo.AppearanceHeader.Font = New Font("Tahoma", 8.25, FontStyle.Bold)
            Me.gridPobMenos55Completo.AppearanceHeader.TextOptions.HAlignment = HorzAlignment.Center
            Me.gridPobMenos55Completo.AppearanceHeader.TextOptions.WordWrap = WordWrap.NoWrap
            Me.gridPobMenos55Completo.Width = 75
            Me.colMerc55Completo.AppearanceCell.TextOptions.HAlignment = HorzAlignment.Center
            Me.colPob55Completo.AppearanceCell.TextOptions.HAlignment = HorzAlignment.Center
            Me.colPorcenMerc55Completo.AppearanceCell.TextOptions.HAlignment = HorzAlignment.Center
            Me.colPorcenPob55Completo.AppearanceCell.TextOptions.HAlignment = HorzAlignment.Center
            ' Here the Merc pair receives its caption, fill and border before the Pob pair
            ' receives the same three. The lines are grouped by column pair rather than by
            ' property, as they are in the bands under 5 to 50.
            Me.colPorcenMerc55Completo.OptionsColumn.ShowCaption = False
            Me.colMerc55Completo.OptionsColumn.ShowCaption = False
            Me.colPorcenMerc55Completo.AppearanceHeader.BackColor = System.Drawing.Color.White
            Me.colMerc55Completo.AppearanceHeader.BackColor = System.Drawing.Color.White
            Me.colPorcenMerc55Completo.AppearanceHeader.BorderColor = System.Drawing.Color.Transparent
            Me.colMerc55Completo.AppearanceHeader.BorderColor = System.Drawing.Color.Transparent
            Me.colPorcenPob55Completo.OptionsColumn.ShowCaption = False
            Me.colPob55Completo.OptionsColumn.ShowCaption = False
            Me.colPorcenPob55Completo.AppearanceHeader.BackColor = System.Drawing.Color.White
            Me.colPob55Completo.AppearanceHeader.BackColor = System.Drawing.Color.White
            Me.colPorcenPob55Completo.AppearanceHeader.BorderColor = System.Drawing.Color.Transparent
            Me.colPob55Completo.AppearanceHeader.BorderColor = System.Drawing.Color.Transparent

            ' Band under 60. Same settings and statement order as the band under 55.
            ' PorcenMerc60Completo and PorcenPob60Completo are the last columns given footer
            ' averages.
            Me.gridMenos60Completo.AppearanceHeader.Font = New Font("Tahoma", 8.25, FontStyle.Bold)
            Me.gridMenos60Completo.AppearanceHeader.TextOptions.HAlignment = HorzAlignment.Center
            Me.gridMenos60Completo.AppearanceHeader.TextOptions.WordWrap = WordWrap.NoWrap
            Me.gridMercMenos60Completo.AppearanceHeader.Font = New Font("Tahoma", 8.25, FontStyle.Bold)
            Me.gridMercMenos60Completo.AppearanceHeader.TextOptions.HAlignment = HorzAlignment.Center
            Me.gridMercMenos60Completo.AppearanceHeader.TextOptions.WordWrap = WordWrap.NoWrap
            ' The bands under 5 to 60 now request 12 × 150 = 1800 pixels between them.
            Me.gridMercMenos60Completo.Width = 75
            Me.gridPobMenos60Completo.AppearanceHeader.Font = New Font("Tahoma", 8.25, FontStyle.Bold)
            Me.gridPobMenos60Completo.AppearanceHeader.TextOptions.HAlignment = HorzAlignment.Center
            Me.gridPobMenos60Completo.AppearanceHeader.TextOptions.WordWrap = WordWrap.NoWrap
            Me.gridPobMenos60Completo.Width = 75
            Me.colMerc60Completo.AppearanceCell.TextOptions.HAlignment = HorzAlignment.Center
            Me.colPob60Completo.AppearanceCell.TextOptions.HAlignment = HorzAlignment.Center
            Me.colPorcenMerc60Completo.AppearanceCell.TextOptions.HAlignment = HorzAlignment.Center
            Me.colPorcenPob60Completo.AppearanceCell.TextOptions.HAlignment = HorzAlignment.Center
            Me.colPorcenMerc60Completo.OptionsColumn.ShowCaption = False
            Me.colMerc60Completo.OptionsColumn.ShowCaption = False
            Me.colPorcenMerc60Completo.AppearanceHeader.BackColor = System.Drawing.Color.White
            Me.colMerc60Completo.AppearanceHeader.BackColor = System.Drawing.Color.White
            Me.colPorcenMerc60Completo.AppearanceHeader.BorderColor = System.Drawing.Color.Transparent
            Me.colMerc60Completo.AppearanceHeader.BorderColor = System.Drawing.Color.Transparent
            Me.colPorcenPob60Completo.OptionsColumn.ShowCaption = False
            Me.colPob60Completo.OptionsColumn.ShowCaption = False
            Me.colPorcenPob60Completo.AppearanceHeader.BackColor = System.Drawing.Color.White
            Me.colPob60Completo.AppearanceHeader.BackColor = System.Drawing.Color.White
            Me.colPorcenPob60Completo.AppearanceHeader.BorderColor = System.Drawing.Color.Transparent
            Me.colPob60Completo.AppearanceHeader.BorderColor = System.Drawing.Color.Transparent

            ' Band over 60. The settings match the other bands, but these column names put Mas60
            ' after the prefix, as in colMercMas60Completo and colPorcenPobMas60Completo. A search
            ' for the numeric pattern of the other bands will not find them.
            Me.gridMas60Completo.AppearanceHeader.Font = New Font("Tahoma", 8.25, FontStyle.Bold)
            Me.gridMas60Completo.AppearanceHeader.TextOptions.HAlignment = HorzAlignment.Center
            Me.gridMas60Completo.AppearanceHeader.TextOptions.WordWrap = WordWrap.NoWrap
            Me.gridMercMas60Completo.AppearanceHeader.Font = New Font("Tahoma", 8.25, FontStyle.Bold)
            Me.gridMercMas60Completo.AppearanceHeader.TextOptions.HAlignment = HorzAlignment.Center
            Me.gridMercMas60Completo.AppearanceHeader.TextOptions.WordWrap = WordWrap.NoWrap
            Me.gridMercMas60Completo.Width = 75
            Me.gridPobMas60Completo.AppearanceHeader.Font = New Font("Tahoma", 8.25, FontStyle.Bold)
            Me.gridPobMas60Completo.AppearanceHeader.TextOptions.HAlignment = HorzAlignment.Center
            Me.gridPobMas60Completo.AppearanceHeader.TextOptions.WordWrap = WordWrap.NoWrap
            ' With this last sub-band width, the thirteen distance bands request 13 × 150 = 1950
            ' pixels. With the 100-pixel Marca band, the complete grid's bands come to 2050.
            Me.gridPobMas60Completo.Width = 75
            Me.colMercMas60Completo.AppearanceCell.TextOptions.HAlignment = HorzAlignment.Center
            Me.colPobMas60Completo.AppearanceCell.TextOptions.HAlignment = HorzAlignment.Center
            Me.colPorcenMercMas60Completo.AppearanceCell.TextOptions.HAlignment = HorzAlignment.Center
            Me.colPorcenPobMas60Completo.AppearanceCell.TextOptions.HAlignment = HorzAlignment.Center
            ' This band uses the same grouping by column pair as the bands under 55 and 60: the
            ' Merc pair first, then the Pob pair.
            Me.colPorcenMercMas60Completo.OptionsColumn.ShowCaption = False
            Me.colMercMas60Completo.OptionsColumn.ShowCaption = False
            Me.colPorcenMercMas60Completo.AppearanceHeader.BackColor = System.Drawing.Color.White
            Me.colMercMas60Completo.AppearanceHeader.BackColor = System.Drawing.Color.White
            Me.colPorcenMercMas60Completo.AppearanceHeader.BorderColor = System.Drawing.Color.Transparent
            Me.colMercMas60Completo.AppearanceHeader.BorderColor = System.Drawing.Color.Transparent
            Me.colPorcenPobMas60Completo.OptionsColumn.ShowCaption = False
            Me.colPobMas60Completo.OptionsColumn.ShowCaption = False
            Me.colPorcenPobMas60Completo.AppearanceHeader.BackColor = System.Drawing.Color.White
            Me.colPobMas60Completo.AppearanceHeader.BackColor = System.Drawing.Color.White
            Me.colPorcenPobMas60Completo.AppearanceHeader.BorderColor = System.Drawing.Color.Transparent
            Me.colPobMas60Completo.AppearanceHeader.BorderColor = System.Drawing.Color.Transparent

            ' Each call adds an Average footer item for one percentage column with the format
            ' "{0:p2}". That format multiplies the value by 100 and shows two decimals and a
            ' percent sign, so the Porcen values are expected as fractions: 0.4567 shows as 45.67
            ' %, with symbol placement following the current culture. An Average summary is the
            ' plain mean of the row values and is not weighted by the size of each row. Rows of
            ' 0.50 and 0.10 show 30.00 % even when the second row covers far more.
            GridBase.singleTotalSummary(Me.advControlCompleto, SummaryItemType.Average, "PorcenMerc5Completo", "{0:p2}")
            GridBase.singleTotalSummary(Me.advControlCompleto, SummaryItemType.Average, "PorcenPob5Completo", "{0:p2}")
            ' An Average total summary is taken over the rows the view currently holds, so a
            ' filter applied in the grid changes every footer value here.
            GridBase.singleTotalSummary(Me.advControlCompleto, SummaryItemType.Average, "PorcenMerc10Completo", "{0:p2}")
            GridBase.singleTotalSummary(Me.advControlCompleto, SummaryItemType.Average, "PorcenPob10Completo", "{0:p2}")
            GridBase.singleTotalSummary(Me.advControlCompleto, SummaryItemType.Average, "PorcenMerc15Completo", "{0:p2}")
            GridBase.singleTotalSummary(Me.advControlCompleto, SummaryItemType.Average, "PorcenPob15Completo", "{0:p2}")
            ' For example, three rows of 0.20, 0.40 and 0.90 in PorcenMerc20Completo average to
            ' 0.50, which the p2 format shows as 50.00 with the percent sign and the separators of
            ' the current culture.
            GridBase.singleTotalSummary(Me.advControlCompleto, SummaryItemType.Average, "PorcenMerc20Completo", "{0:p2}")
            GridBase.singleTotalSummary(Me.advControlCompleto, SummaryItemType.Average, "PorcenPob20Completo", "{0:p2}")
            GridBase.singleTotalSummary(Me.advControlCompleto, SummaryItemType.Average, "PorcenMerc25Completo", "{0:p2}")
            GridBase.singleTotalSummary(Me.advControlCompleto, SummaryItemType.Average, "PorcenPob25Completo", "{0:p2}")
            GridBase.singleTotalSummary(Me.advControlCompleto, SummaryItemType.Average, "PorcenMerc30Completo", "{0:p2}")
            GridBase.singleTotalSummary(Me.advControlCompleto, SummaryItemType.Average, "PorcenPob30Completo", "{0:p2}")
            GridBase.singleTotalSummary(Me.advControlCompleto, SummaryItemType.Average, "PorcenMerc35Completo", "{0:p2}")
            GridBase.singleTotalSummary(Me.advControlCompleto, SummaryItemType.Average, "PorcenPob35Completo", "{0:p2}")
            GridBase.singleTotalSummary(Me.advControlCompleto, SummaryItemType.Average, "PorcenMerc40Completo", "{0:p2}")
            GridBase.singleTotalSummary(Me.advControlCompleto, SummaryItemType.Average, "PorcenPob40Completo", "{0:p2}")
            GridBase.singleTotalSummary(Me.advControlCompleto, SummaryItemType.Average, "PorcenMerc45Completo", "{0:p2}")
            GridBase.singleTotalSummary(Me.advControlCompleto, SummaryItemType.Average, "PorcenPob45Completo", "{0:p2}")
            GridBase.singleTotalSummary(Me.advControlCompleto, SummaryItemType.Average, "PorcenMerc50Completo", "{0:p2}")
            GridBase.singleTotalSummary(Me.advControlCompleto, SummaryItemType.Average, "PorcenPob50Completo", "{0:p2}")
            GridBase.singleTotalSummary(Me.advControlCompleto, SummaryItemType.Average, "PorcenMerc55Completo", "{0:p2}")
            GridBase.singleTotalSummary(Me.advControlCompleto, SummaryItemType.Average, "PorcenPob55Completo", "{0:p2}")
            GridBase.singleTotalSummary(Me.advControlCompleto, SummaryItemType.Average, "PorcenMerc60Completo", "{0:p2}")
            GridBase.singleTotalSummary(Me.advControlCompleto, SummaryItemType.Average, "PorcenPob60Completo", "{0:p2}")
            ' The over-60 pair uses the Mas60 names, PorcenMercMas60Completo and
            ' PorcenPobMas60Completo. A loop over numeric suffixes from 5 to 60 in steps of 5
            ' would cover only the first twelve bands and miss this pair.
            GridBase.singleTotalSummary(Me.advControlCompleto, SummaryItemType.Average, "PorcenMercMas60Completo", "{0:p2}")
            GridBase.singleTotalSummary(Me.advControlCompleto, SummaryItemType.Average, "PorcenPobMas60Completo", "{0:p2}")

            ' The footer must be visible for the averages added above to appear. Without
            ' ShowFooter they stay hidden.
            Me.advControlCompleto.OptionsView.ShowFooter = True
        Catch ex As Exception
            ' Any failure while binding or styling is reported here and swallowed. Execution then
            ' goes on to the selection part, and every setting that ran before the failure stays
            ' applied. The caption set above the Try is kept either way.
            MessageBox.Show("Error cargando grid coberturas: " + vbCrLf + ex.Message, "Simmix", MessageBoxButtons.OK)
        End Try

        '-- Si no es la simulación, muestro la selección tb
        If frmSeleccionRedSimulacion.strFiltro.Substring(4).Replace(",'", ", ").Replace("'", "").Replace(".", "") <> frmSeleccionRedSimulacion.regionesDefectoMarca And frmSeleccionRedSimulacion.rgOperacion.SelectedIndex = 0 Or frmSeleccionRedSimulacion.rgOperacion.SelectedIndex = 2 Then
            ' This block runs when (the normalized filter differs from regionesDefectoMarca And
            ' rgOperacion.SelectedIndex = 0) Or rgOperacion.SelectedIndex = 2, because And binds
            ' tighter than Or in VB. So index 2 always shows the selection, index 0 shows it only
            ' when the filter text differs from the default regions, and index 1 never does. And
            ' and Or do not short-circuit, so the Substring(4) call runs for every index.
            ' strFiltro must therefore be non-null and at least four characters long, or the
            ' exception leaves this method with no message box. The normalization drops the first
            ' four characters, turns each ",'" into ", ", and then removes the remaining quotes
            ' and dots. For example "xxxx'A','B.C'" becomes "'A','B.C'", then "'A', B.C'", then
            ' "A, B.C", then "A, BC", and only that final text is compared with
            ' regionesDefectoMarca. ConstruirTablaFinal_DatosSeleccion also runs outside the inner
            ' Try, so a failure while building the selection table propagates to the caller
            ' instead of reaching the message box.
            Dim dsS As DataSet = Me.ConstruirTablaFinal_DatosSeleccion(datosSeleccion)
            ' As in the complete grid, these caption lines run outside any Try. An exception while
            ' reading a combo or strFiltro leaves the method with no message box, after dsS is
            ' built but before the selection grid is bound.
            With Me.advControlSeleccion
                ' The selection caption is switched on only on this path. On the Else path the
                ' selection grid is disposed instead, and no caption is set for it.
                .OptionsView.ShowViewCaption = True
                ' Inside this block the index is 0 or 2. Index 2 takes the network from
                ' cmbRedesSim and index 0 takes it from cmbRedes. Both captions append strFiltro
                ' unchanged and without the "Reg: " prefix used by the complete grid.
                If frmSeleccionRedSimulacion.rgOperacion.SelectedIndex = 1 Or frmSeleccionRedSimulacion.rgOperacion.SelectedIndex = 2 Then
                    ' Take index 2, with cmbRedesSim holding S1 and strFiltro holding
                    ' xxxx'A','B.C'. The caption reads Red: S1, xxxx'A','B.C', showing unchanged
                    ' the first four characters, quotes and dots that the comparison above strips.
                    .ViewCaption = "Red: " + frmSeleccionRedSimulacion.cmbRedesSim.EditValue + ", " + frmSeleccionRedSimulacion.strFiltro
                Else
                    ' This line is reached only at index 0, when the normalized filter differs
                    ' from regionesDefectoMarca. The complete grid then shows Reg: with the
                    ' default regions while this grid shows strFiltro, so the two panels set the
                    ' default regions against the filtered ones under the same cmbRedes network.
                    .ViewCaption = "Red: " + frmSeleccionRedSimulacion.cmbRedes.EditValue + ", " + frmSeleccionRedSimulacion.strFiltro
                End If
            End With
            ' This Try begins only after dsS and the caption are in place. A failure inside it
            ' cannot undo the complete grid, which is already bound and styled by then.
            Try
                ' The selection grid repeats the complete grid's layout column for column, with
                ' the Seleccion suffix. A layout change made to one grid has to be copied to the
                ' other to keep the two views aligned. Only Tables(1) of dsS is shown.
                Me.gridControlSeleccion.DataSource = dsS.Tables(1).DefaultView
                ' The selection grid's Marca band is 100 pixels wide and fixed at the left, as in
                ' the complete grid, so it stays visible while the selection grid scrolls.
                Me.gridMarcaSeleccion.AppearanceHeader.Font = New Font("Tahoma", 8.25, FontStyle.Bold)
                ' The Marca band caption is centered as in the complete grid. colMarcaSeleccion
                ' likewise gets no cell alignment, so its values keep the view's default.
                Me.gridMarcaSeleccion.AppearanceHeader.TextOptions.HAlignment = HorzAlignment.Center
                Me.gridMarcaSeleccion.AppearanceHeader.TextOptions.WordWrap = WordWrap.NoWrap
                Me.gridMarcaSeleccion.Width = 100
                Me.gridMarcaSeleccion.Fixed = DevExpress.XtraGrid.Columns.FixedStyle.Left
                Me.colMarcaSeleccion.OptionsColumn.ShowCaption = False
                Me.colMarcaSeleccion.AppearanceHeader.BackColor = System.Drawing.Color.Transparent
                Me.colMarcaSeleccion.AppearanceHeader.BorderColor = System.Drawing.Color.Transparent

                ' Band under 5 of the selection grid. It has the same bold, centered, single-line
                ' headers and 75-pixel sub-bands as the complete grid.
                Me.gridMenos5Seleccion.AppearanceHeader.Font = New Font("Tahoma", 8.25, FontStyle.Bold)
                Me.gridMenos5Seleccion.AppearanceHeader.TextOptions.HAlignment = HorzAlignment.Center
                Me.gridMenos5Seleccion.AppearanceHeader.TextOptions.WordWrap = WordWrap.NoWrap
                Me.gridMercMenos5Seleccion.AppearanceHeader.Font = New Font("Tahoma", 8.25, FontStyle.Bold)
                Me.gridMercMenos5Seleccion.AppearanceHeader.TextOptions.HAlignment = HorzAlignment.Center
                Me.gridMercMenos5Seleccion.AppearanceHeader.TextOptions.WordWrap = WordWrap.NoWrap
                ' Each sub-band gets 75 pixels, as in the complete grid. If the widths change in
                ' one grid but not the other, matching bands no longer have the same width in the
                ' two panels.
                Me.gridMercMenos5Seleccion.Width = 75
                Me.gridPobMenos5Seleccion.AppearanceHeader.Font = New Font("Tahoma", 8.25, FontStyle.Bold)
                Me.gridPobMenos5Seleccion.AppearanceHeader.TextOptions.HAlignment = HorzAlignment.Center
                Me.gridPobMenos5Seleccion.AppearanceHeader.TextOptions.WordWrap = WordWrap.NoWrap
                Me.gridPobMenos5Seleccion.Width = 75
                Me.colMerc5Seleccion.AppearanceCell.TextOptions.HAlignment = HorzAlignment.Center
                Me.colPob5Seleccion.AppearanceCell.TextOptions.HAlignment = HorzAlignment.Center
                Me.colPorcenMerc5Seleccion.AppearanceCell.TextOptions.HAlignment = HorzAlignment.Center
                Me.colPorcenPob5Seleccion.AppearanceCell.TextOptions.HAlignment = HorzAlignment.Center
                ' As in the complete grid, only the first distance band sets UseBackColor and
                ' BackColor2 explicitly, and the matching colors leave no gradient.
                With Me.colPorcenMerc5Seleccion
                    .AppearanceHeader.Options.UseBackColor = True
                    .AppearanceHeader.BackColor2 = System.Drawing.Color.White
                    .AppearanceHeader.BackColor = System.Drawing.Color.White
                End With
                ' The other three headers of this band get only BackColor White and a transparent
                ' border. PorcenMerc5Seleccion alone also passed through the With block above.
                Me.colMerc5Seleccion.AppearanceHeader.BackColor = System.Drawing.Color.White
                Me.colPorcenMerc5Seleccion.AppearanceHeader.BorderColor = System.Drawing.Color.Transparent
                Me.colMerc5Seleccion.AppearanceHeader.BorderColor = System.Drawing.Color.Transparent
                Me.colPorcenPob5Seleccion.AppearanceHeader.BackColor = System.Drawing.Color.White
                Me.colPob5Seleccion.AppearanceHeader.BackColor = System.Drawing.Color.White
                Me.colPorcenPob5Seleccion.AppearanceHeader.BorderColor = System.Drawing.Color.Transparent
                Me.colPob5Seleccion.AppearanceHeader.BorderColor = System.Drawing.Color.Transparent
                Me.colPorcenMerc5Seleccion.OptionsColumn.ShowCaption = False
                Me.colMerc5Seleccion.OptionsColumn.ShowCaption = False
                Me.colPorcenPob5Seleccion.OptionsColumn.ShowCaption = False
                Me.colPob5Seleccion.OptionsColumn.ShowCaption = False

                ' Band under 10 of the selection grid. Same settings as its complete-grid twin.
                ' PorcenMerc10Seleccion and PorcenPob10Seleccion feed the footer averages.
                Me.gridMenos10Seleccion.AppearanceHeader.Font = New Font("Tahoma", 8.25, FontStyle.Bold)
                ' Every statement of this block matches one in the complete grid's band under 10,
                ' with Completo replaced by Seleccion. Comparing the two blocks line by line is
                ' the quickest check that the grids still agree.
                Me.gridMenos10Seleccion.AppearanceHeader.TextOptions.HAlignment = HorzAlignment.Center
                Me.gridMenos10Seleccion.AppearanceHeader.TextOptions.WordWrap = WordWrap.NoWrap
                Me.gridMercMenos10Seleccion.AppearanceHeader.Font = New Font("Tahoma", 8.25, FontStyle.Bold)
                Me.gridMercMenos10Seleccion.AppearanceHeader.TextOptions.HAlignment = HorzAlignment.Center
                Me.gridMercMenos10Seleccion.AppearanceHeader.TextOptions.WordWrap = WordWrap.NoWrap
                Me.gridMercMenos10Seleccion.Width = 75
                Me.gridPobMenos10Seleccion.AppearanceHeader.Font = New Font("Tahoma", 8.25, FontStyle.Bold)
                Me.gridPobMenos10Seleccion.AppearanceHeader.TextOptions.HAlignment = HorzAlignment.Center
                Me.gridPobMenos10Seleccion.AppearanceHeader.TextOptions.WordWrap = WordWrap.NoWrap
                Me.gridPobMenos10Seleccion.Width = 75
                Me.colMerc10Seleccion.AppearanceCell.TextOptions.HAlignment = HorzAlignment.Center
                Me.colPob10Seleccion.AppearanceCell.TextOptions.HAlignment = HorzAlignment.Center
                ' The two Porcen columns of the band under 10 are the ones named by the
                ' PorcenMerc10Seleccion and PorcenPob10Seleccion summary calls at the end of this
                ' Try.
                Me.colPorcenMerc10Seleccion.AppearanceCell.TextOptions.HAlignment = HorzAlignment.Center
                Me.colPorcenPob10Seleccion.AppearanceCell.TextOptions.HAlignment = HorzAlignment.Center
                Me.colPorcenMerc10Seleccion.OptionsColumn.ShowCaption = False
                Me.colMerc10Seleccion.OptionsColumn.ShowCaption = False
                Me.colPorcenPob10Seleccion.OptionsColumn.ShowCaption = False
                Me.colPob10Seleccion.OptionsColumn.ShowCaption = False
                Me.colPorcenMerc10Seleccion.AppearanceHeader.BackColor = System.Drawing.Color.White
                Me.colMerc10Seleccion.AppearanceHeader.BackColor = System.Drawing.Color.White
                Me.colPorcenMerc10Seleccion.AppearanceHeader.BorderColor = System.Drawing.Color.Transparent
                Me.colMerc10Seleccion.AppearanceHeader.BorderColor = System.Drawing.Color.Transparent

                Me.colPorcenPob10Seleccion.AppearanceHeader.BackColor = System.Drawing.Color.White
                Me.colPob10Seleccion.AppearanceHeader.BackColor = System.Drawing.Color.White
                Me.colPorcenPob10Seleccion.AppearanceHeader.BorderColor = System.Drawing.Color.Transparent
                Me.colPob10Seleccion.AppearanceHeader.BorderColor = System.Drawing.Color.Transparent

                ' Band under 15 of the selection grid. Same settings as its complete-grid twin.
                ' PorcenMerc15Seleccion and PorcenPob15Seleccion feed the footer averages.
                Me.gridMenos15Seleccion.AppearanceHeader.Font = New Font("Tahoma", 8.25, FontStyle.Bold)
                Me.gridMenos15Seleccion.AppearanceHeader.TextOptions.HAlignment = HorzAlignment.Center
                Me.gridMenos15Seleccion.AppearanceHeader.TextOptions.WordWrap = WordWrap.NoWrap
                Me.gridMercMenos15Seleccion.AppearanceHeader.Font = New Font("Tahoma", 8.25, FontStyle.Bold)
                Me.gridMercMenos15Seleccion.AppearanceHeader.TextOptions.HAlignment = HorzAlignment.Center
                Me.gridMercMenos15Seleccion.AppearanceHeader.TextOptions.WordWrap = WordWrap.NoWrap
                Me.gridMercMenos15Seleccion.Width = 75
                Me.gridPobMenos15Seleccion.AppearanceHeader.Font = New Font("Tahoma", 8.25, FontStyle.Bold)
                Me.gridPobMenos15Seleccion.AppearanceHeader.TextOptions.HAlignment = HorzAlignment.Center
                Me.gridPobMenos15Seleccion.AppearanceHeader.TextOptions.WordWrap = WordWrap.NoWrap
                Me.gridPobMenos15Seleccion.Width = 75
                Me.colMerc15Seleccion.AppearanceCell.TextOptions.HAlignment = HorzAlignment.Center
                Me.colPob15Seleccion.AppearanceCell.TextOptions.HAlignment = HorzAlignment.Center
                Me.colPorcenMerc15Seleccion.AppearanceCell.TextOptions.HAlignment = HorzAlignment.Center
                Me.colPorcenPob15Seleccion.AppearanceCell.TextOptions.HAlignment = HorzAlignment.Center
                Me.colPorcenMerc15Seleccion.OptionsColumn.ShowCaption = False
                Me.colMerc15Seleccion.OptionsColumn.ShowCaption = False
                Me.colPorcenPob15Seleccion.OptionsColumn.ShowCaption = False
                Me.colPob15Seleccion.OptionsColumn.ShowCaption = False
                Me.colPorcenMerc15Seleccion.AppearanceHeader.BackColor = System.Drawing.Color.White
                Me.colMerc15Seleccion.AppearanceHeader.BackColor = System.Drawing.Color.White
                Me.colPorcenMerc15Seleccion.AppearanceHeader.BorderColor = System.Drawing.Color.Transparent
                Me.colMerc15Seleccion.AppearanceHeader.BorderColor = System.Drawing.Color.Transparent

                Me.colPorcenPob15Seleccion.AppearanceHeader.BackColor = System.Drawing.Color.White
                Me.colPob15Seleccion.AppearanceHeader.BackColor = System.Drawing.Color.White
                Me.colPorcenPob15Seleccion.AppearanceHeader.BorderColor = System.Drawing.Color.Transparent
                Me.colPob15Seleccion.AppearanceHeader.BorderColor = System.Drawing.Color.Transparent

                ' Band under 20 of the selection grid. Same settings as its complete-grid twin.
                ' PorcenMerc20Seleccion and PorcenPob20Seleccion feed the footer averages.
                Me.gridMenos20Seleccion.AppearanceHeader.Font = New Font("Tahoma", 8.25, FontStyle.Bold)
                Me.gridMenos20Seleccion.AppearanceHeader.TextOptions.HAlignment = HorzAlignment.Center
                Me.gridMenos20Seleccion.AppearanceHeader.TextOptions.WordWrap = WordWrap.NoWrap
                Me.gridMercMenos20Seleccion.AppearanceHeader.Font = New Font("Tahoma", 8.25, FontStyle.Bold)
                Me.gridMercMenos20Seleccion.AppearanceHeader.TextOptions.HAlignment = HorzAlignment.Center
                Me.gridMercMenos20Seleccion.AppearanceHeader.TextOptions.WordWrap = WordWrap.NoWrap
                ' As in the complete grid, the bands under 5 to 20 of the selection grid now
                ' request 4 × 150 = 600 pixels.
                Me.gridMercMenos20Seleccion.Width = 75
                Me.gridPobMenos20Seleccion.AppearanceHeader.Font = New Font("Tahoma", 8.25, FontStyle.Bold)
                Me.gridPobMenos20Seleccion.AppearanceHeader.TextOptions.HAlignment = HorzAlignment.Center
                Me.gridPobMenos20Seleccion.AppearanceHeader.TextOptions.WordWrap = WordWrap.NoWrap
                Me.gridPobMenos20Seleccion.Width = 75
                Me.colMerc20Seleccion.AppearanceCell.TextOptions.HAlignment = HorzAlignment.Center
                Me.colPob20Seleccion.AppearanceCell.TextOptions.HAlignment = HorzAlignment.Center
                Me.colPorcenMerc20Seleccion.AppearanceCell.TextOptions.HAlignment = HorzAlignment.Center
                Me.colPorcenPob20Seleccion.AppearanceCell.TextOptions.HAlignment = HorzAlignment.Center
                Me.colPorcenMerc20Seleccion.OptionsColumn.ShowCaption = False
                Me.colMerc20Seleccion.OptionsColumn.ShowCaption = False
                Me.colPorcenPob20Seleccion.OptionsColumn.ShowCaption = False
                Me.colPob20Seleccion.OptionsColumn.ShowCaption = False
                Me.colPorcenMerc20Seleccion.AppearanceHeader.BackColor = System.Drawing.Color.White
                Me.colMerc20Seleccion.AppearanceHeader.BackColor = System.Drawing.Color.White
                Me.colPorcenMerc20Seleccion.AppearanceHeader.BorderColor = System.Drawing.Color.Transparent
                Me.colMerc20Seleccion.AppearanceHeader.BorderColor = System.Drawing.Color.Transparent

                Me.colPorcenPob20Seleccion.AppearanceHeader.BackColor = System.Drawing.Color.White
                Me.colPob20Seleccion.AppearanceHeader.BackColor = System.Drawing.Color.White
                Me.colPorcenPob20Seleccion.AppearanceHeader.BorderColor = System.Drawing.Color.Transparent
                Me.colPob20Seleccion.AppearanceHeader.BorderColor = System.Drawing.Color.Transparent

                ' Band under 25 of the selection grid. Same settings as its complete-grid twin.
                ' PorcenMerc25Seleccion and PorcenPob25Seleccion feed the footer averages.
                Me.gridMenos25Seleccion.AppearanceHeader.Font = New Font("Tahoma", 8.25, FontStyle.Bold)
                ' Like every distance band from under 10 to over 60, this block has 27 statements
                ' over seven members. Only the band under 5 has more, because of its With block.
                Me.gridMenos25Seleccion.AppearanceHeader.TextOptions.HAlignment = HorzAlignment.Center
                Me.gridMenos25Seleccion.AppearanceHeader.TextOptions.WordWrap = WordWrap.NoWrap
                Me.gridMercMenos25Seleccion.AppearanceHeader.Font = New Font("Tahoma", 8.25, FontStyle.Bold)
                Me.gridMercMenos25Seleccion.AppearanceHeader.TextOptions.HAlignment = HorzAlignment.Center
                Me.gridMercMenos25Seleccion.AppearanceHeader.TextOptions.WordWrap = WordWrap.NoWrap
                Me.gridMercMenos25Seleccion.Width = 75
                Me.gridPobMenos25Seleccion.AppearanceHeader.Font = New Font("Tahoma", 8.25, FontStyle.Bold)
                Me.gridPobMenos25Seleccion.AppearanceHeader.TextOptions.HAlignment = HorzAlignment.Center
                Me.gridPobMenos25Seleccion.AppearanceHeader.TextOptions.WordWrap = WordWrap.NoWrap
                Me.gridPobMenos25Seleccion.Width = 75
                Me.colMerc25Seleccion.AppearanceCell.TextOptions.HAlignment = HorzAlignment.Center
                Me.colPob25Seleccion.AppearanceCell.TextOptions.HAlignment = HorzAlignment.Center
                Me.colPorcenMerc25Seleccion.AppearanceCell.TextOptions.HAlignment = HorzAlignment.Center
                Me.colPorcenPob25Seleccion.AppearanceCell.TextOptions.HAlignment = HorzAlignment.Center
                Me.colPorcenMerc25Seleccion.OptionsColumn.ShowCaption = False
                Me.colMerc25Seleccion.OptionsColumn.ShowCaption = False
                Me.colPorcenPob25Seleccion.OptionsColumn.ShowCaption = False
                Me.colPob25Seleccion.OptionsColumn.ShowCaption = False
                Me.colPorcenMerc25Seleccion.AppearanceHeader.BackColor = System.Drawing.Color.White
                Me.colMerc25Seleccion.AppearanceHeader.BackColor = System.Drawing.Color.White
                Me.colPorcenMerc25Seleccion.AppearanceHeader.BorderColor = System.Drawing.Color.Transparent
                Me.colMerc25Seleccion.AppearanceHeader.BorderColor = System.Drawing.Color.Transparent

                Me.colPorcenPob25Seleccion.AppearanceHeader.BackColor = System.Drawing.Color.White
                Me.colPob25Seleccion.AppearanceHeader.BackColor = System.Drawing.Color.White
                Me.colPorcenPob25Seleccion.AppearanceHeader.BorderColor = System.Drawing.Color.Transparent
                Me.colPob25Seleccion.AppearanceHeader.BorderColor = System.Drawing.Color.Transparent

                ' Band under 30 of the selection grid. Same settings as its complete-grid twin.
                ' PorcenMerc30Seleccion and PorcenPob30Seleccion feed the footer averages.
                Me.gridMenos30Seleccion.AppearanceHeader.Font = New Font("Tahoma", 8.25, FontStyle.Bold)
                Me.gridMenos30Seleccion.AppearanceHeader.TextOptions.HAlignment = HorzAlignment.Center
                Me.gridMenos30Seleccion.AppearanceHeader.TextOptions.WordWrap = WordWrap.NoWrap
                Me.gridMercMenos30Seleccion.AppearanceHeader.Font = New Font("Tahoma", 8.25, FontStyle.Bold)
                Me.gridMercMenos30Seleccion.AppearanceHeader.TextOptions.HAlignment = HorzAlignment.Center
                Me.gridMercMenos30Seleccion.AppearanceHeader.TextOptions.WordWrap = WordWrap.NoWrap
                Me.gridMercMenos30Seleccion.Width = 75
                Me.gridPobMenos30Seleccion.AppearanceHeader.Font = New Font("Tahoma", 8.25, FontStyle.Bold)
                Me.gridPobMenos30Seleccion.AppearanceHeader.TextOptions.HAlignment = HorzAlignment.Center
                Me.gridPobMenos30Seleccion.AppearanceHeader.TextOptions.WordWrap = WordWrap.NoWrap
                Me.gridPobMenos30Seleccion.Width = 75
                Me.colMerc30Seleccion.AppearanceCell.TextOptions.HAlignment = HorzAlignment.Center
                Me.colPob30Seleccion.AppearanceCell.TextOptions.HAlignment = HorzAlignment.Center
                Me.colPorcenMerc30Seleccion.AppearanceCell.TextOptions.HAlignment = HorzAlignment.Center
                Me.colPorcenPob30Seleccion.AppearanceCell.TextOptions.HAlignment = HorzAlignment.Center
                Me.colPorcenMerc30Seleccion.OptionsColumn.ShowCaption = False
                Me.colMerc30Seleccion.OptionsColumn.ShowCaption = False
                Me.colPorcenPob30Seleccion.OptionsColumn.ShowCaption = False
                Me.colPob30Seleccion.OptionsColumn.ShowCaption = False
                Me.colPorcenMerc30Seleccion.AppearanceHeader.BackColor = System.Drawing.Color.White
                Me.colMerc30Seleccion.AppearanceHeader.BackColor = System.Drawing.Color.White
                Me.colPorcenMerc30Seleccion.AppearanceHeader.BorderColor = System.Drawing.Color.Transparent
                Me.colMerc30Seleccion.AppearanceHeader.BorderColor = System.Drawing.Color.Transparent

                Me.colPorcenPob30Seleccion.AppearanceHeader.BackColor = System.Drawing.Color.White
                Me.colPob30Seleccion.AppearanceHeader.BackColor = System.Drawing.Color.White
                Me.colPorcenPob30Seleccion.AppearanceHeader.BorderColor = System.Drawing.Color.Transparent
                Me.colPob30Seleccion.AppearanceHeader.BorderColor = System.Drawing.Color.Transparent

                ' Band under 35 of the selection grid. Same settings as its complete-grid twin.
                ' PorcenMerc35Seleccion and PorcenPob35Seleccion feed the footer averages.
                Me.gridMenos35Seleccion.AppearanceHeader.Font = New Font("Tahoma", 8.25, FontStyle.Bold)
                Me.gridMenos35Seleccion.AppearanceHeader.TextOptions.HAlignment = HorzAlignment.Center
                Me.gridMenos35Seleccion.AppearanceHeader.TextOptions.WordWrap = WordWrap.NoWrap
                Me.gridMercMenos35Seleccion.AppearanceHeader.Font = New Font("Tahoma", 8.25, FontStyle.Bold)
                Me.gridMercMenos35Seleccion.AppearanceHeader.TextOptions.HAlignment = HorzAlignment.Center
                Me.gridMercMenos35Seleccion.AppearanceHeader.TextOptions.WordWrap = WordWrap.NoWrap
                Me.gridMercMenos35Seleccion.Width = 75
                Me.gridPobMenos35Seleccion.AppearanceHeader.Font = New Font("Tahoma", 8.25, FontStyle.Bold)
                Me.gridPobMenos35Seleccion.AppearanceHeader.TextOptions.HAlignment = HorzAlignment.Center
                Me.gridPobMenos35Seleccion.AppearanceHeader.TextOptions.WordWrap = WordWrap.NoWrap
                Me.gridPobMenos35Seleccion.Width = 75
                Me.colMerc35Seleccion.AppearanceCell.TextOptions.HAlignment = HorzAlignment.Center
                Me.colPob35Seleccion.AppearanceCell.TextOptions.HAlignment = HorzAlignment.Center
                Me.colPorcenMerc35Seleccion.AppearanceCell.TextOptions.HAlignment = HorzAlignment.Center
                Me.colPorcenPob35Seleccion.AppearanceCell.TextOptions.HAlignment = HorzAlignment.Center
                Me.colPorcenMerc35Seleccion.OptionsColumn.ShowCaption = False
                Me.colMerc35Seleccion.OptionsColumn.ShowCaption = False
                Me.colPorcenPob35Seleccion.OptionsColumn.ShowCaption = False
                Me.colPob35Seleccion.OptionsColumn.ShowCaption = False
                ' Header fills and borders for the band under 35 of the selection grid follow the
                ' same Merc pair then Pob pair layout, split by a blank line, as the complete
                ' grid's bands under 10 to 50.
                Me.colPorcenMerc35Seleccion.AppearanceHeader.BackColor = System.Drawing.Color.White
                Me.colMerc35Seleccion.AppearanceHeader.BackColor = System.Drawing.Color.White
                Me.colPorcenMerc35Seleccion.AppearanceHeader.BorderColor = System.Drawing.Color.Transparent
                Me.colMerc35Seleccion.AppearanceHeader.BorderColor = System.Drawing.Color.Transparent

                Me.colPorcenPob35Seleccion.AppearanceHeader.BackColor = System.Drawing.Color.White
                Me.colPob35Seleccion.AppearanceHeader.BackColor = System.Drawing.Color.White
                Me.colPorcenPob35Seleccion.AppearanceHeader.BorderColor = System.Drawing.Color.Transparent
                Me.colPob35Seleccion.AppearanceHeader.BorderColor = System.Drawing.Color.Transparent

                ' Band under 40 of the selection grid. Same settings as its complete-grid twin,
                ' written without the blank line that splits the header colors into two groups
                ' elsewhere.
                Me.gridMenos40Seleccion.AppearanceHeader.Font = New Font("Tahoma", 8.25, FontStyle.Bold)
                Me.gridMenos40Seleccion.AppearanceHeader.TextOptions.HAlignment = HorzAlignment.Center
                Me.gridMenos40Seleccion.AppearanceHeader.TextOptions.WordWrap = WordWrap.NoWrap
                Me.gridMercMenos40Seleccion.AppearanceHeader.Font = New Font("Tahoma", 8.25, FontStyle.Bold)
                Me.gridMercMenos40Seleccion.AppearanceHeader.TextOptions.HAlignment = HorzAlignment.Center
                Me.gridMercMenos40Seleccion.AppearanceHeader.TextOptions.WordWrap = WordWrap.NoWrap
                Me.gridMercMenos40Seleccion.Width = 75
                Me.gridPobMenos40Seleccion.AppearanceHeader.Font = New Font("Tahoma", 8.25, FontStyle.Bold)
                Me.gridPobMenos40Seleccion.AppearanceHeader.TextOptions.HAlignment = HorzAlignment.Center
                Me.gridPobMenos40Seleccion.AppearanceHeader.TextOptions.WordWrap = WordWrap.NoWrap
                Me.gridPobMenos40Seleccion.Width = 75
                Me.colMerc40Seleccion.AppearanceCell.TextOptions.HAlignment = HorzAlignment.Center
                Me.colPob40Seleccion.AppearanceCell.TextOptions.HAlignment = HorzAlignment.Center
                Me.colPorcenMerc40Seleccion.AppearanceCell.TextOptions.HAlignment = HorzAlignment.Center
                Me.colPorcenPob40Seleccion.AppearanceCell.TextOptions.HAlignment = HorzAlignment.Center
                Me.colPorcenMerc40Seleccion.OptionsColumn.ShowCaption = False
                Me.colMerc40Seleccion.OptionsColumn.ShowCaption = False
                Me.colPorcenPob40Seleccion.OptionsColumn.ShowCaption = False
                Me.colPob40Seleccion.OptionsColumn.ShowCaption = False
                Me.colPorcenMerc40Seleccion.AppearanceHeader.BackColor = System.Drawing.Color.White
                Me.colMerc40Seleccion.AppearanceHeader.BackColor = System.Drawing.Color.White
                Me.colPorcenMerc40Seleccion.AppearanceHeader.BorderColor = System.Drawing.Color.Transparent
                Me.colMerc40Seleccion.AppearanceHeader.BorderColor = System.Drawing.Color.Transparent
                Me.colPorcenPob40Seleccion.AppearanceHeader.BackColor = System.Drawing.Color.White
                Me.colPob40Seleccion.AppearanceHeader.BackColor = System.Drawing.Color.White
                Me.colPorcenPob40Seleccion.AppearanceHeader.BorderColor = System.Drawing.Color.Transparent
                Me.colPob40Seleccion.AppearanceHeader.BorderColor = System.Drawing.Color.Transparent

                ' Band under 45 of the selection grid. Same settings as its complete-grid twin.
                ' PorcenMerc45Seleccion and PorcenPob45Seleccion feed the footer averages.
                Me.gridMenos45Seleccion.AppearanceHeader.Font = New Font("Tahoma", 8.25, FontStyle.Bold)
                Me.gridMenos45Seleccion.AppearanceHeader.TextOptions.HAlignment = HorzAlignment.Center
                Me.gridMenos45Seleccion.AppearanceHeader.TextOptions.WordWrap = WordWrap.NoWrap
                Me.gridMercMenos45Seleccion.AppearanceHeader.Font = New Font("Tahoma", 8.25, FontStyle.Bold)
                Me.gridMercMenos45Seleccion.AppearanceHeader.TextOptions.HAlignment = HorzAlignment.Center
                Me.gridMercMenos45Seleccion.AppearanceHeader.TextOptions.WordWrap = WordWrap.NoWrap
                Me.gridMercMenos45Seleccion.Width = 75
                Me.gridPobMenos45Seleccion.AppearanceHeader.Font = New Font("Tahoma", 8.25, FontStyle.Bold)
                Me.gridPobMenos45Seleccion.AppearanceHeader.TextOptions.HAlignment = HorzAlignment.Center
                Me.gridPobMenos45Seleccion.AppearanceHeader.TextOptions.WordWrap = WordWrap.NoWrap
                Me.gridPobMenos45Seleccion.Width = 75
                Me.colMerc45Seleccion.AppearanceCell.TextOptions.HAlignment = HorzAlignment.Center
                Me.colPob45Seleccion.AppearanceCell.TextOptions.HAlignment = HorzAlignment.Center
                Me.colPorcenMerc45Seleccion.AppearanceCell.TextOptions.HAlignment = HorzAlignment.Center
                Me.colPorcenPob45Seleccion.AppearanceCell.TextOptions.HAlignment = HorzAlignment.Center
                Me.colPorcenMerc45Seleccion.OptionsColumn.ShowCaption = False
                Me.colMerc45Seleccion.OptionsColumn.ShowCaption = False
                Me.colPorcenPob45Seleccion.OptionsColumn.ShowCaption = False
                Me.colPob45Seleccion.OptionsColumn.ShowCaption = False
                Me.colPorcenMerc45Seleccion.AppearanceHeader.BackColor = System.Drawing.Color.White
                Me.colMerc45Seleccion.AppearanceHeader.BackColor = System.Drawing.Color.White
                Me.colPorcenMerc45Seleccion.AppearanceHeader.BorderColor = System.Drawing.Color.Transparent
                Me.colMerc45Seleccion.AppearanceHeader.BorderColor = System.Drawing.Color.Transparent

                Me.colPorcenPob45Seleccion.AppearanceHeader.BackColor = System.Drawing.Color.White
                Me.colPob45Seleccion.AppearanceHeader.BackColor = System.Drawing.Color.White
                Me.colPorcenPob45Seleccion.AppearanceHeader.BorderColor = System.Drawing.Color.Transparent
                Me.colPob45Seleccion.AppearanceHeader.BorderColor = System.Drawing.Color.Transparent

                ' Band under 50 of the selection grid. Same settings as its complete-grid twin.
                ' PorcenMerc50Seleccion and PorcenPob50Seleccion feed the footer averages.
                Me.gridMenos50Seleccion.AppearanceHeader.Font = New Font("Tahoma", 8.25, FontStyle.Bold)
                Me.gridMenos50Seleccion.AppearanceHeader.TextOptions.HAlignment = HorzAlignment.Center
                Me.gridMenos50Seleccion.AppearanceHeader.TextOptions.WordWrap = WordWrap.NoWrap
                Me.gridMercMenos50Seleccion.AppearanceHeader.Font = New Font("Tahoma", 8.25, FontStyle.Bold)
                Me.gridMercMenos50Seleccion.AppearanceHeader.TextOptions.HAlignment = HorzAlignment.Center
                Me.gridMercMenos50Seleccion.AppearanceHeader.TextOptions.WordWrap = WordWrap.NoWrap
                Me.gridMercMenos50Seleccion.Width = 75
                Me.gridPobMenos50Seleccion.AppearanceHeader.Font = New Font("Tahoma", 8.25, FontStyle.Bold)
                Me.gridPobMenos50Seleccion.AppearanceHeader.TextOptions.HAlignment = HorzAlignment.Center
                Me.gridPobMenos50Seleccion.AppearanceHeader.TextOptions.WordWrap = WordWrap.NoWrap
                Me.gridPobMenos50Seleccion.Width = 75
                Me.colMerc50Seleccion.AppearanceCell.TextOptions.HAlignment = HorzAlignment.Center
                Me.colPob50Seleccion.AppearanceCell.TextOptions.HAlignment = HorzAlignment.Center
                Me.colPorcenMerc50Seleccion.AppearanceCell.TextOptions.HAlignment = HorzAlignment.Center
                Me.colPorcenPob50Seleccion.AppearanceCell.TextOptions.HAlignment = HorzAlignment.Center
                Me.colPorcenMerc50Seleccion.OptionsColumn.ShowCaption = False
                Me.colMerc50Seleccion.OptionsColumn.ShowCaption = False
                Me.colPorcenPob50Seleccion.OptionsColumn.ShowCaption = False
                Me.colPob50Seleccion.OptionsColumn.ShowCaption = False
                Me.colPorcenMerc50Seleccion.AppearanceHeader.BackColor = System.Drawing.Color.White
                Me.colMerc50Seleccion.AppearanceHeader.BackColor = System.Drawing.Color.White
                Me.colPorcenMerc50Seleccion.AppearanceHeader.BorderColor = System.Drawing.Color.Transparent
                Me.colMerc50Seleccion.AppearanceHeader.BorderColor = System.Drawing.Color.Transparent

                Me.colPorcenPob50Seleccion.AppearanceHeader.BackColor = System.Drawing.Color.White
                Me.colPob50Seleccion.AppearanceHeader.BackColor = System.Drawing.Color.White
                Me.colPorcenPob50Seleccion.AppearanceHeader.BorderColor = System.Drawing.Color.Transparent
                Me.colPob50Seleccion.AppearanceHeader.BorderColor = System.Drawing.Color.Transparent

                ' Band under 55 of the selection grid. It follows the complete grid's statement
                ' order for this band, and the result is the same as for the other bands.
                Me.gridMenos55Seleccion.AppearanceHeader.Font = New Font("Tahoma", 8.25, FontStyle.Bold)
                Me.gridMenos55Seleccion.AppearanceHeader.TextOptions.HAlignment = HorzAlignment.Center
                Me.gridMenos55Seleccion.AppearanceHeader.TextOptions.WordWrap = WordWrap.NoWrap
                Me.gridMercMenos55Seleccion.AppearanceHeader.Font = New Font("Tahoma", 8.25, FontStyle.Bold)
                Me.gridMercMenos55Seleccion.AppearanceHeader.TextOptions.HAlignment = HorzAlignment.Center
                Me.gridMercMenos55Seleccion.AppearanceHeader.TextOptions.WordWrap = WordWrap.NoWrap
                Me.gridMercMenos55Seleccion.Width = 75
                Me.gridPobMenos55Seleccion.AppearanceHeader.Font = New Font("Tahoma", 8.25, FontStyle.Bold)
                Me.gridPobMenos55Seleccion.AppearanceHeader.TextOptions.HAlignment = HorzAlignment.Center
                Me.gridPobMenos55Seleccion.AppearanceHeader.TextOptions.WordWrap = WordWrap.NoWrap
                Me.gridPobMenos55Seleccion.Width = 75
                Me.colMerc55Seleccion.AppearanceCell.TextOptions.HAlignment = HorzAlignment.Center
                Me.colPob55Seleccion.AppearanceCell.TextOptions.HAlignment = HorzAlignment.Center
                Me.colPorcenMerc55Seleccion.AppearanceCell.TextOptions.HAlignment = HorzAlignment.Center
                Me.colPorcenPob55Seleccion.AppearanceCell.TextOptions.HAlignment = HorzAlignment.Center
                Me.colPorcenMerc55Seleccion.OptionsColumn.ShowCaption = False
                Me.colMerc55Seleccion.OptionsColumn.ShowCaption = False
                Me.colPorcenMerc55Seleccion.AppearanceHeader.BackColor = System.Drawing.Color.White
                Me.colMerc55Seleccion.AppearanceHeader.BackColor = System.Drawing.Color.White
                Me.colPorcenMerc55Seleccion.AppearanceHeader.BorderColor = System.Drawing.Color.Transparent
                Me.colMerc55Seleccion.AppearanceHeader.BorderColor = System.Drawing.Color.Transparent
                Me.colPorcenPob55Seleccion.OptionsColumn.ShowCaption = False
                Me.colPob55Seleccion.OptionsColumn.ShowCaption = False
                Me.colPorcenPob55Seleccion.AppearanceHeader.BackColor = System.Drawing.Color.White
                Me.colPob55Seleccion.AppearanceHeader.BackColor = System.Drawing.Color.White
                Me.colPorcenPob55Seleccion.AppearanceHeader.BorderColor = System.Drawing.Color.Transparent
                Me.colPob55Seleccion.AppearanceHeader.BorderColor = System.Drawing.Color.Transparent

                ' Band under 60 of the selection grid. PorcenMerc60Seleccion and
                ' PorcenPob60Seleccion are the last columns of this grid given footer averages.
                Me.gridMenos60Seleccion.AppearanceHeader.Font = New Font("Tahoma", 8.25, FontStyle.Bold)
                Me.gridMenos60Seleccion.AppearanceHeader.TextOptions.HAlignment = HorzAlignment.Center
                Me.gridMenos60Seleccion.AppearanceHeader.TextOptions.WordWrap = WordWrap.NoWrap
                Me.gridMercMenos60Seleccion.AppearanceHeader.Font = New Font("Tahoma", 8.25, FontStyle.Bold)
                Me.gridMercMenos60Seleccion.AppearanceHeader.TextOptions.HAlignment = HorzAlignment.Center
                Me.gridMercMenos60Seleccion.AppearanceHeader.TextOptions.WordWrap = WordWrap.NoWrap
                Me.gridMercMenos60Seleccion.Width = 75
                Me.gridPobMenos60Seleccion.AppearanceHeader.Font = New Font("Tahoma", 8.25, FontStyle.Bold)
                Me.gridPobMenos60Seleccion.AppearanceHeader.TextOptions.HAlignment = HorzAlignment.Center
                Me.gridPobMenos60Seleccion.AppearanceHeader.TextOptions.WordWrap = WordWrap.NoWrap
                Me.gridPobMenos60Seleccion.Width = 75
                Me.colMerc60Seleccion.AppearanceCell.TextOptions.HAlignment = HorzAlignment.Center
                Me.colPob60Seleccion.AppearanceCell.TextOptions.HAlignment = HorzAlignment.Center
                Me.colPorcenMerc60Seleccion.AppearanceCell.TextOptions.HAlignment = HorzAlignment.Center
                Me.colPorcenPob60Seleccion.AppearanceCell.TextOptions.HAlignment = HorzAlignment.Center
                Me.colPorcenMerc60Seleccion.OptionsColumn.ShowCaption = False
                Me.colMerc60Seleccion.OptionsColumn.ShowCaption = False
                Me.colPorcenMerc60Seleccion.AppearanceHeader.BackColor = System.Drawing.Color.White
                Me.colMerc60Seleccion.AppearanceHeader.BackColor = System.Drawing.Color.White
                Me.colPorcenMerc60Seleccion.AppearanceHeader.BorderColor = System.Drawing.Color.Transparent
                Me.colMerc60Seleccion.AppearanceHeader.BorderColor = System.Drawing.Color.Transparent
                Me.colPorcenPob60Seleccion.OptionsColumn.ShowCaption = False
                Me.colPob60Seleccion.OptionsColumn.ShowCaption = False
                Me.colPorcenPob60Seleccion.AppearanceHeader.BackColor = System.Drawing.Color.White
                Me.colPob60Seleccion.AppearanceHeader.BackColor = System.Drawing.Color.White
                Me.colPorcenPob60Seleccion.AppearanceHeader.BorderColor = System.Drawing.Color.Transparent
                Me.colPob60Seleccion.AppearanceHeader.BorderColor = System.Drawing.Color.Transparent

                ' Band over 60 of the selection grid. The column names put Mas60 after the prefix,
                ' as in colMercMas60Seleccion, just as in the complete grid.
                Me.gridMas60Seleccion.AppearanceHeader.Font = New Font("Tahoma", 8.25, FontStyle.Bold)
                Me.gridMas60Seleccion.AppearanceHeader.TextOptions.HAlignment = HorzAlignment.Center
                Me.gridMas60Seleccion.AppearanceHeader.TextOptions.WordWrap = WordWrap.NoWrap
                Me.gridMercMas60Seleccion.AppearanceHeader.Font = New Font("Tahoma", 8.25, FontStyle.Bold)
                Me.gridMercMas60Seleccion.AppearanceHeader.TextOptions.HAlignment = HorzAlignment.Center
                Me.gridMercMas60Seleccion.AppearanceHeader.TextOptions.WordWrap = WordWrap.NoWrap
                Me.gridMercMas60Seleccion.Width = 75
                Me.gridPobMas60Seleccion.AppearanceHeader.Font = New Font("Tahoma", 8.25, FontStyle.Bold)
                Me.gridPobMas60Seleccion.AppearanceHeader.TextOptions.HAlignment = HorzAlignment.Center
                Me.gridPobMas60Seleccion.AppearanceHeader.TextOptions.WordWrap = WordWrap.NoWrap
                Me.gridPobMas60Seleccion.Width = 75
                ' These four columns, like the complete grid's over-60 columns, are the only
                ' columns styled in this method whose names carry Mas60 in place of a band number.
                Me.colMercMas60Seleccion.AppearanceCell.TextOptions.HAlignment = HorzAlignment.Center
                Me.colPobMas60Seleccion.AppearanceCell.TextOptions.HAlignment = HorzAlignment.Center
                Me.colPorcenMercMas60Seleccion.AppearanceCell.TextOptions.HAlignment = HorzAlignment.Center
                Me.colPorcenPobMas60Seleccion.AppearanceCell.TextOptions.HAlignment = HorzAlignment.Center
                Me.colPorcenMercMas60Seleccion.OptionsColumn.ShowCaption = False
                Me.colMercMas60Seleccion.OptionsColumn.ShowCaption = False
                Me.colPorcenMercMas60Seleccion.AppearanceHeader.BackColor = System.Drawing.Color.White
                Me.colMercMas60Seleccion.AppearanceHeader.BackColor = System.Drawing.Color.White
                Me.colPorcenMercMas60Seleccion.AppearanceHeader.BorderColor = System.Drawing.Color.Transparent
                Me.colMercMas60Seleccion.AppearanceHeader.BorderColor = System.Drawing.Color.Transparent
                Me.colPorcenPobMas60Seleccion.OptionsColumn.ShowCaption = False
                Me.colPobMas60Seleccion.OptionsColumn.ShowCaption = False
                Me.colPorcenPobMas60Seleccion.AppearanceHeader.BackColor = System.Drawing.Color.White
                Me.colPobMas60Seleccion.AppearanceHeader.BackColor = System.Drawing.Color.White
                Me.colPorcenPobMas60Seleccion.AppearanceHeader.BorderColor = System.Drawing.Color.Transparent
                Me.colPobMas60Seleccion.AppearanceHeader.BorderColor = System.Drawing.Color.Transparent

                ' Footer averages for the selection grid. The names carry the Seleccion suffix and
                ' must match this grid's columns, not the complete grid's. The same p2 format
                ' applies here, so 0.125 shows as 12.50 %.
                GridBase.singleTotalSummary(Me.advControlSeleccion, SummaryItemType.Average, "PorcenMerc5Seleccion", "{0:p2}")
                GridBase.singleTotalSummary(Me.advControlSeleccion, SummaryItemType.Average, "PorcenPob5Seleccion", "{0:p2}")
                GridBase.singleTotalSummary(Me.advControlSeleccion, SummaryItemType.Average, "PorcenMerc10Seleccion", "{0:p2}")
                GridBase.singleTotalSummary(Me.advControlSeleccion, SummaryItemType.Average, "PorcenPob10Seleccion", "{0:p2}")
                GridBase.singleTotalSummary(Me.advControlSeleccion, SummaryItemType.Average, "PorcenMerc15Seleccion", "{0:p2}")
                GridBase.singleTotalSummary(Me.advControlSeleccion, SummaryItemType.Average, "PorcenPob15Seleccion", "{0:p2}")
                GridBase.singleTotalSummary(Me.advControlSeleccion, SummaryItemType.Average, "PorcenMerc20Seleccion", "{0:p2}")
                GridBase.singleTotalSummary(Me.advControlSeleccion, SummaryItemType.Average, "PorcenPob20Seleccion", "{0:p2}")
                GridBase.singleTotalSummary(Me.advControlSeleccion, SummaryItemType.Average, "PorcenMerc25Seleccion", "{0:p2}")
                GridBase.singleTotalSummary(Me.advControlSeleccion, SummaryItemType.Average, "PorcenPob25Seleccion", "{0:p2}")
                GridBase.singleTotalSummary(Me.advControlSeleccion, SummaryItemType.Average, "PorcenMerc30Seleccion", "{0:p2}")
                GridBase.singleTotalSummary(Me.advControlSeleccion, SummaryItemType.Average, "PorcenPob30Seleccion", "{0:p2}")
                GridBase.singleTotalSummary(Me.advControlSeleccion, SummaryItemType.Average, "PorcenMerc35Seleccion", "{0:p2}")
                GridBase.singleTotalSummary(Me.advControlSeleccion, SummaryItemType.Average, "PorcenPob35Seleccion", "{0:p2}")
                GridBase.singleTotalSummary(Me.advControlSeleccion, SummaryItemType.Average, "PorcenMerc40Seleccion", "{0:p2}")
                GridBase.singleTotalSummary(Me.advControlSeleccion, SummaryItemType.Average, "PorcenPob40Seleccion", "{0:p2}")
                GridBase.singleTotalSummary(Me.advControlSeleccion, SummaryItemType.Average, "PorcenMerc45Seleccion", "{0:p2}")
                GridBase.singleTotalSummary(Me.advControlSeleccion, SummaryItemType.Average, "PorcenPob45Seleccion", "{0:p2}")
                GridBase.singleTotalSummary(Me.advControlSeleccion, SummaryItemType.Average, "PorcenMerc50Seleccion", "{0:p2}")
                GridBase.singleTotalSummary(Me.advControlSeleccion, SummaryItemType.Average, "PorcenPob50Seleccion", "{0:p2}")
                GridBase.singleTotalSummary(Me.advControlSeleccion, SummaryItemType.Average, "PorcenMerc55Seleccion", "{0:p2}")
                GridBase.singleTotalSummary(Me.advControlSeleccion, SummaryItemType.Average, "PorcenPob55Seleccion", "{0:p2}")
                GridBase.singleTotalSummary(Me.advControlSeleccion, SummaryItemType.Average, "PorcenMerc60Seleccion", "{0:p2}")
                GridBase.singleTotalSummary(Me.advControlSeleccion, SummaryItemType.Average, "PorcenPob60Seleccion", "{0:p2}")
                ' The over-60 pair closes the list with the Mas60 names, so a loop over numeric
                ' suffixes would miss it here too.
                GridBase.singleTotalSummary(Me.advControlSeleccion, SummaryItemType.Average, "PorcenMercMas60Seleccion", "{0:p2}")
                GridBase.singleTotalSummary(Me.advControlSeleccion, SummaryItemType.Average, "PorcenPobMas60Seleccion", "{0:p2}")

                ' ShowFooter is set after the averages are added, so the footer of the selection
                ' grid shows all of them at once.
                Me.advControlSeleccion.OptionsView.ShowFooter = True
            Catch ex As Exception
                ' The text is the same as the complete grid's message, so the box alone does not
                ' say which grid failed. The selection grid keeps every setting applied before the
                ' failure.
                MessageBox.Show("Error cargando grid coberturas: " + vbCrLf + ex.Message, "Simmix", MessageBoxButtons.OK)
            End Try
        Else
            ' When no separate selection is shown, the selection grid control is disposed and only
            ' Panel1 of SplitContainerControl1 stays visible, so Panel2 and its space are hidden.
            ' datosSeleccion is not read on this path.
            Me.gridControlSeleccion.Dispose()
            Me.gridControlSeleccion.Dispose()
            Me.SplitContainerControl1.PanelVisibility = DevExpress.XtraEditors.SplitPanelVisibility.Panel1
        End If


    End Sub

#End Region ' ### FIN Carga de Datos

#End Region 'Fin Métodos


End Class
