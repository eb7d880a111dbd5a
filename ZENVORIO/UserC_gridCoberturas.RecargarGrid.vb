Partial Class UserC_gridCoberturas
    Inherits System.Windows.Forms.UserControl

#Region "Metodos Privados"

    ''' <summary>
    ''' Loads the full-coverage grid from datosCompletos. Depending on rgOperacion and the region
    ''' filter on frmSeleccionRedSimulacion, it then loads the selection grid from datosSeleccion or
    ''' removes it and collapses the split to the first panel. datosSeleccion is read only in the
    ''' first case.
    ''' </summary>
    Private Sub RecargarGrid(ByVal datosCompletos As DataSet, ByVal datosSeleccion As DataSet)
        ' This is built outside the Try, so the message box below does not report a failure in
        ' ConstruirTablaFinal_DatosCompletos. Such a failure stops the whole method, selection
        ' grid included.
        Dim t As DataSet = ConstruirTablaFinal_DatosCompletos(datosCompletos)
        'COMPLETO
        ' mostramos la cabecera del grid
        With advControlCompleto
            ' ViewCaption is drawn only while ShowViewCaption is on; the cast reaches that option
            ' through the column-view options type.
            CType(.OptionsView, DevExpress.XtraGrid.Views.Base.ColumnViewOptionsView).ShowViewCaption = True
            ' Index 1 puts the raw filter text in the caption. Every other index shows
            ' regionesDefectoMarca after "Reg: ", whatever filter is set.
            If frmSeleccionRedSimulacion.rgOperacion.SelectedIndex = 1 Then
                ' The network in both full-grid captions is cmbRedes.EditValue. Because one
                ' operand is an Object, + lets VB choose at run time between joining and adding,
                ' so this caption relies on EditValue holding text. A numeric value would make VB
                ' try to turn "Red: " into a number, and that throws. Example: EditValue "R1" and
                ' strFiltro "F" give "Red: R1, F". An exception at this point is not caught by the
                ' Try below, so it leaves RecargarGrid and reaches the Load handler.
                .ViewCaption = "Red: " + frmSeleccionRedSimulacion.cmbRedes.EditValue + ", " + frmSeleccionRedSimulacion.strFiltro
            Else
                ' Every SelectedIndex except 1 lands here, including -1 when no option is chosen.
                ' At index 2 this caption still shows regionesDefectoMarca, while the selection
                ' grid built further down shows strFiltro, so the two panels can name different
                ' regions. Example: EditValue "R1" and regionesDefectoMarca "N, S" give "Red: R1,
                ' Reg: N, S".
                .ViewCaption = "Red: " + frmSeleccionRedSimulacion.cmbRedes.EditValue + ", " + "Reg: " + frmSeleccionRedSimulacion.regionesDefectoMarca
            End If
        End With
        ' The Try covers only binding, styling and summaries; the caption above and the selection
        ' logic below run outside it.
        Try
            ' This binds the second table of the DataSet (index 1), so
            ' ConstruirTablaFinal_DatosCompletos must return at least two tables. A missing table
            ' throws inside the Try, the message box appears, and no column below gets styled.
            gridControlCompleto.DataSource = t.Tables(1).DefaultView
            ' head
            gridMarcaCompleto.AppearanceHeader.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
            ' Center together with Wrap lets a caption wider than its header break onto several
            ' centered lines. Every header this method touches, in both grids, gets the same Font,
            ' HAlignment and WordWrap triple, so a header added later without it will look
            ' different from its neighbours.
            gridMarcaCompleto.AppearanceHeader.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
            gridMarcaCompleto.AppearanceHeader.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
            ' The brand header is 100 pixels wide and each Merc and Pob header is 75. The
            ' gridMenosN headers get no width here.
            gridMarcaCompleto.Width = 100
            ' Pinning to the left keeps the brand column in view while the distance columns scroll
            ' horizontally.
            gridMarcaCompleto.Fixed = DevExpress.XtraGrid.Columns.FixedStyle.Left
            ' The brand column hides its own caption and paints its header transparent, so only
            ' gridMarcaCompleto's text sits above it.
            colMarcaCompleto.OptionsColumn.ShowCaption = False
            ' The distance columns get White header backgrounds further down, but the brand column
            ' uses Transparent for both its back and border color. Changing these two colors alone
            ' brings no label back, because ShowCaption was switched off just before.
            colMarcaCompleto.AppearanceHeader.BackColor = Color.Transparent
            colMarcaCompleto.AppearanceHeader.BorderColor = Color.Transparent
            ' Each distance block styles the same set: the gridMenosN, gridMercMenosN and
            ' gridPobMenosN headers, then the MercN, PobN, PorcenMercN and PorcenPobN columns. The
            ' Seleccion grid repeats every block column by column, so a change here has to be made
            ' there as well.
            gridMenos5Completo.AppearanceHeader.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
            ' Each header gets its own bold 8.25-point Tahoma Font object. If Tahoma is not
            ' installed, the Font constructor substitutes another family instead of throwing. The
            ' MouseDown handler in this class later builds its Bold and Bold+Underline fonts from
            ' the FontFamily and SizeInPoints of a band's header font, so the family and size set
            ' in this method are what a sorted band header is redrawn with.
            gridMenos5Completo.AppearanceHeader.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
            gridMenos5Completo.AppearanceHeader.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
            ' The Merc and Pob headers of every band get the same three settings as the outer
            ' header, plus a 75-pixel width. That width is the only setting in this method that
            ' differs between them and the outer gridMenosN header.
            gridMercMenos5Completo.AppearanceHeader.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
            gridMercMenos5Completo.AppearanceHeader.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
            gridMercMenos5Completo.AppearanceHeader.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
            ' There are two 75-pixel headers per band and 13 bands (5 to 60 in steps of 5, then
            ' Mas60). That gives 26 × 75 = 1950 pixels of assigned header width, next to the
            ' 100-pixel brand header.
            gridMercMenos5Completo.Width = 75
            gridPobMenos5Completo.AppearanceHeader.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
            gridPobMenos5Completo.AppearanceHeader.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
            gridPobMenos5Completo.AppearanceHeader.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
            gridPobMenos5Completo.Width = 75
            ' All four data columns of the band are centered in their cells, matching the centered
            ' headers.
            colMerc5Completo.AppearanceCell.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
            ' These AppearanceCell lines are the only settings in a band block that reach the data
            ' rows; everything else in the block changes headers. No display format is set here,
            ' so the Porcen cells show their values in whatever format the columns already carry,
            ' while the footer formats its averages with p2.
            colPob5Completo.AppearanceCell.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
            colPorcenMerc5Completo.AppearanceCell.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
            colPorcenPob5Completo.AppearanceCell.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
            ' UseBackColor is switched on explicitly only for this column. Setting BackColor2
            ' equal to BackColor keeps any gradient fill on this header solid white.
            colPorcenMerc5Completo.AppearanceHeader.Options.UseBackColor = True
            colPorcenMerc5Completo.AppearanceHeader.BackColor2 = Color.White
            colPorcenMerc5Completo.AppearanceHeader.BackColor = Color.White
            ' colMerc5Completo gets only BackColor and BorderColor. The UseBackColor and
            ' BackColor2 lines apply to colPorcenMerc5Completo alone, so any gradient color that
            ' colMerc5Completo's header already had is left as it was.
            colMerc5Completo.AppearanceHeader.BackColor = Color.White
            colPorcenMerc5Completo.AppearanceHeader.BorderColor = Color.Transparent
            colMerc5Completo.AppearanceHeader.BorderColor = Color.Transparent
            ' The Pob pair repeats the Merc pair without the explicit UseBackColor and BackColor2.
            ' As a result, colPorcenPob5Completo is styled like the columns of the later bands
            ' rather than like colPorcenMerc5Completo.
            colPorcenPob5Completo.AppearanceHeader.BackColor = Color.White
            colPob5Completo.AppearanceHeader.BackColor = Color.White
            colPorcenPob5Completo.AppearanceHeader.BorderColor = Color.Transparent
            colPob5Completo.AppearanceHeader.BorderColor = Color.Transparent
            ' Hidden captions, white backgrounds and transparent borders make the column header
            ' cells a blank white strip. The only readable labels are on the grid* headers.
            colPorcenMerc5Completo.OptionsColumn.ShowCaption = False
            ' With every column caption hidden, band headers are the only place to click for
            ' sorting. The MouseDown handler of this class, wired to advControlCompleto, takes the
            ' first column of the clicked band and clears all sorting. It then sets that column to
            ' Descending, or to Ascending when it was already Descending, and underlines the band,
            ' so after any click only one column is sorted.
            colMerc5Completo.OptionsColumn.ShowCaption = False
            colPorcenPob5Completo.OptionsColumn.ShowCaption = False
            colPob5Completo.OptionsColumn.ShowCaption = False

            ' The 10 band follows the 5 band's pattern except for the explicit UseBackColor and
            ' BackColor2 settings, which only the 5 band has.
            gridMenos10Completo.AppearanceHeader.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
            ' Apart from the number in every name, each band block here is the same 27 lines:
            ' three for the outer header, four each for the Merc and Pob headers, four cell
            ' alignments, four hidden captions and eight header colors. A new distance band needs
            ' such a block in each grid and two summary calls per grid.
            gridMenos10Completo.AppearanceHeader.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
            gridMenos10Completo.AppearanceHeader.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
            gridMercMenos10Completo.AppearanceHeader.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
            gridMercMenos10Completo.AppearanceHeader.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
            gridMercMenos10Completo.AppearanceHeader.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
            gridMercMenos10Completo.Width = 75
            gridPobMenos10Completo.AppearanceHeader.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
            gridPobMenos10Completo.AppearanceHeader.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
            gridPobMenos10Completo.AppearanceHeader.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
            gridPobMenos10Completo.Width = 75
            colMerc10Completo.AppearanceCell.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
            colPob10Completo.AppearanceCell.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
            colPorcenMerc10Completo.AppearanceCell.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
            colPorcenPob10Completo.AppearanceCell.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
            ' From this band through the 50 band, the four captions are hidden before the header
            ' colors are set, the reverse of the 5 band. Each line writes one property of one
            ' column, so both orders leave the headers in the same state.
            colPorcenMerc10Completo.OptionsColumn.ShowCaption = False
            colMerc10Completo.OptionsColumn.ShowCaption = False
            colPorcenPob10Completo.OptionsColumn.ShowCaption = False
            colPob10Completo.OptionsColumn.ShowCaption = False
            colPorcenMerc10Completo.AppearanceHeader.BackColor = Color.White
            colMerc10Completo.AppearanceHeader.BackColor = Color.White
            colPorcenMerc10Completo.AppearanceHeader.BorderColor = Color.Transparent
            colMerc10Completo.AppearanceHeader.BorderColor = Color.Transparent
            colPorcenPob10Completo.AppearanceHeader.BackColor = Color.White
            colPob10Completo.AppearanceHeader.BackColor = Color.White
            colPorcenPob10Completo.AppearanceHeader.BorderColor = Color.Transparent
            colPob10Completo.AppearanceHeader.BorderColor = Color.Transparent

            ' Each block from the 15 band to the 50 band follows the 10 band line for line,
            ' changing only the number. A name typed with a neighbouring band's number would style
            ' that band twice and leave this one with whatever the designer set.
            gridMenos15Completo.AppearanceHeader.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
            gridMenos15Completo.AppearanceHeader.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
            gridMenos15Completo.AppearanceHeader.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
            gridMercMenos15Completo.AppearanceHeader.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
            gridMercMenos15Completo.AppearanceHeader.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
            gridMercMenos15Completo.AppearanceHeader.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
            gridMercMenos15Completo.Width = 75
            gridPobMenos15Completo.AppearanceHeader.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
            gridPobMenos15Completo.AppearanceHeader.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
            gridPobMenos15Completo.AppearanceHeader.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
            gridPobMenos15Completo.Width = 75
            colMerc15Completo.AppearanceCell.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
            colPob15Completo.AppearanceCell.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
            colPorcenMerc15Completo.AppearanceCell.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
            colPorcenPob15Completo.AppearanceCell.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
            colPorcenMerc15Completo.OptionsColumn.ShowCaption = False
            colMerc15Completo.OptionsColumn.ShowCaption = False
            colPorcenPob15Completo.OptionsColumn.ShowCaption = False
            colPob15Completo.OptionsColumn.ShowCaption = False
            colPorcenMerc15Completo.AppearanceHeader.BackColor = Color.White
            colMerc15Completo.AppearanceHeader.BackColor = Color.White
            colPorcenMerc15Completo.AppearanceHeader.BorderColor = Color.Transparent
            colMerc15Completo.AppearanceHeader.BorderColor = Color.Transparent
            colPorcenPob15Completo.AppearanceHeader.BackColor = Color.White
            colPob15Completo.AppearanceHeader.BackColor = Color.White
            colPorcenPob15Completo.AppearanceHeader.BorderColor = Color.Transparent
            colPob15Completo.AppearanceHeader.BorderColor = Color.Transparent

            ' All of the styling sits in one Try. Suppose a line in this 20 block threw, for
            ' instance on a column field that is Nothing. The 5, 10 and 15 bands would keep their
            ' styling, while the 20 band onward, all 26 summaries and the ShowFooter setting would
            ' be skipped.
            gridMenos20Completo.AppearanceHeader.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
            gridMenos20Completo.AppearanceHeader.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
            gridMenos20Completo.AppearanceHeader.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
            gridMercMenos20Completo.AppearanceHeader.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
            gridMercMenos20Completo.AppearanceHeader.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
            gridMercMenos20Completo.AppearanceHeader.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
            gridMercMenos20Completo.Width = 75
            gridPobMenos20Completo.AppearanceHeader.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
            gridPobMenos20Completo.AppearanceHeader.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
            gridPobMenos20Completo.AppearanceHeader.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
            gridPobMenos20Completo.Width = 75
            colMerc20Completo.AppearanceCell.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
            colPob20Completo.AppearanceCell.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
            colPorcenMerc20Completo.AppearanceCell.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
            colPorcenPob20Completo.AppearanceCell.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
            colPorcenMerc20Completo.OptionsColumn.ShowCaption = False
            colMerc20Completo.OptionsColumn.ShowCaption = False
            colPorcenPob20Completo.OptionsColumn.ShowCaption = False
            colPob20Completo.OptionsColumn.ShowCaption = False
            colPorcenMerc20Completo.AppearanceHeader.BackColor = Color.White
            colMerc20Completo.AppearanceHeader.BackColor = Color.White
            colPorcenMerc20Completo.AppearanceHeader.BorderColor = Color.Transparent
            colMerc20Completo.AppearanceHeader.BorderColor = Color.Transparent
            colPorcenPob20Completo.AppearanceHeader.BackColor = Color.White
            colPob20Completo.AppearanceHeader.BackColor = Color.White
            colPorcenPob20Completo.AppearanceHeader.BorderColor = Color.Transparent
            colPob20Completo.AppearanceHeader.BorderColor = Color.Transparent

            ' This method sets no Fixed value on any distance header, so gridMarcaCompleto is the
            ' only header it pins. The 25 band and the others keep whatever Fixed setting the
            ' designer gave them.
            gridMenos25Completo.AppearanceHeader.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
            gridMenos25Completo.AppearanceHeader.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
            gridMenos25Completo.AppearanceHeader.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
            gridMercMenos25Completo.AppearanceHeader.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
            gridMercMenos25Completo.AppearanceHeader.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
            gridMercMenos25Completo.AppearanceHeader.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
            gridMercMenos25Completo.Width = 75
            gridPobMenos25Completo.AppearanceHeader.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
            gridPobMenos25Completo.AppearanceHeader.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
            gridPobMenos25Completo.AppearanceHeader.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
            gridPobMenos25Completo.Width = 75
            colMerc25Completo.AppearanceCell.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
            colPob25Completo.AppearanceCell.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
            colPorcenMerc25Completo.AppearanceCell.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
            colPorcenPob25Completo.AppearanceCell.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
            colPorcenMerc25Completo.OptionsColumn.ShowCaption = False
            colMerc25Completo.OptionsColumn.ShowCaption = False
            colPorcenPob25Completo.OptionsColumn.ShowCaption = False
            colPob25Completo.OptionsColumn.ShowCaption = False
            colPorcenMerc25Completo.AppearanceHeader.BackColor = Color.White
            colMerc25Completo.AppearanceHeader.BackColor = Color.White
            colPorcenMerc25Completo.AppearanceHeader.BorderColor = Color.Transparent
            colMerc25Completo.AppearanceHeader.BorderColor = Color.Transparent
            colPorcenPob25Completo.AppearanceHeader.BackColor = Color.White
            colPob25Completo.AppearanceHeader.BackColor = Color.White
            colPorcenPob25Completo.AppearanceHeader.BorderColor = Color.Transparent
            colPob25Completo.AppearanceHeader.BorderColor = Color.Transparent

            ' This method writes no sort, filter or visibility option for any column; it changes
            ' appearance only. Column order and sorting are left to the designer and to the
            ' band-click handler.
            gridMenos30Completo.AppearanceHeader.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
            gridMenos30Completo.AppearanceHeader.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
            gridMenos30Completo.AppearanceHeader.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
            gridMercMenos30Completo.AppearanceHeader.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
            gridMercMenos30Completo.AppearanceHeader.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
            gridMercMenos30Completo.AppearanceHeader.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
            gridMercMenos30Completo.Width = 75
            gridPobMenos30Completo.AppearanceHeader.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
            gridPobMenos30Completo.AppearanceHeader.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
            gridPobMenos30Completo.AppearanceHeader.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
            gridPobMenos30Completo.Width = 75
            colMerc30Completo.AppearanceCell.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
            colPob30Completo.AppearanceCell.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
            colPorcenMerc30Completo.AppearanceCell.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
            colPorcenPob30Completo.AppearanceCell.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
            colPorcenMerc30Completo.OptionsColumn.ShowCaption = False
            colMerc30Completo.OptionsColumn.ShowCaption = False
            colPorcenPob30Completo.OptionsColumn.ShowCaption = False
            colPob30Completo.OptionsColumn.ShowCaption = False
            colPorcenMerc30Completo.AppearanceHeader.BackColor = Color.White
            colMerc30Completo.AppearanceHeader.BackColor = Color.White
            colPorcenMerc30Completo.AppearanceHeader.BorderColor = Color.Transparent
            colMerc30Completo.AppearanceHeader.BorderColor = Color.Transparent
            colPorcenPob30Completo.AppearanceHeader.BackColor = Color.White
            colPob30Completo.AppearanceHeader.BackColor = Color.White
            colPorcenPob30Completo.AppearanceHeader.BorderColor = Color.Transparent
            colPob30Completo.AppearanceHeader.BorderColor = Color.Transparent

            ' If one of these 35 headers owns columns, the band-click handler sorts the first of
            ' them. Reordering those columns in the designer therefore changes which field a click
            ' on the header sorts.
            gridMenos35Completo.AppearanceHeader.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
            gridMenos35Completo.AppearanceHeader.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
            gridMenos35Completo.AppearanceHeader.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
            gridMercMenos35Completo.AppearanceHeader.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
            gridMercMenos35Completo.AppearanceHeader.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
            gridMercMenos35Completo.AppearanceHeader.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
            gridMercMenos35Completo.Width = 75
            gridPobMenos35Completo.AppearanceHeader.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
            gridPobMenos35Completo.AppearanceHeader.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
            gridPobMenos35Completo.AppearanceHeader.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
            gridPobMenos35Completo.Width = 75
            colMerc35Completo.AppearanceCell.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
            colPob35Completo.AppearanceCell.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
            colPorcenMerc35Completo.AppearanceCell.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
            colPorcenPob35Completo.AppearanceCell.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
            colPorcenMerc35Completo.OptionsColumn.ShowCaption = False
            colMerc35Completo.OptionsColumn.ShowCaption = False
            colPorcenPob35Completo.OptionsColumn.ShowCaption = False
            colPob35Completo.OptionsColumn.ShowCaption = False
            colPorcenMerc35Completo.AppearanceHeader.BackColor = Color.White
            colMerc35Completo.AppearanceHeader.BackColor = Color.White
            colPorcenMerc35Completo.AppearanceHeader.BorderColor = Color.Transparent
            colMerc35Completo.AppearanceHeader.BorderColor = Color.Transparent
            colPorcenPob35Completo.AppearanceHeader.BackColor = Color.White
            colPob35Completo.AppearanceHeader.BackColor = Color.White
            colPorcenPob35Completo.AppearanceHeader.BorderColor = Color.Transparent
            colPob35Completo.AppearanceHeader.BorderColor = Color.Transparent

            ' Widths are plain pixel counts and do not follow the 8.25-point header font. A longer
            ' band caption is handled by the WordWrap set on each header, not by a wider header.
            gridMenos40Completo.AppearanceHeader.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
            gridMenos40Completo.AppearanceHeader.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
            gridMenos40Completo.AppearanceHeader.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
            gridMercMenos40Completo.AppearanceHeader.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
            gridMercMenos40Completo.AppearanceHeader.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
            gridMercMenos40Completo.AppearanceHeader.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
            gridMercMenos40Completo.Width = 75
            gridPobMenos40Completo.AppearanceHeader.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
            gridPobMenos40Completo.AppearanceHeader.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
            gridPobMenos40Completo.AppearanceHeader.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
            gridPobMenos40Completo.Width = 75
            colMerc40Completo.AppearanceCell.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
            colPob40Completo.AppearanceCell.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
            colPorcenMerc40Completo.AppearanceCell.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
            colPorcenPob40Completo.AppearanceCell.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
            colPorcenMerc40Completo.OptionsColumn.ShowCaption = False
            colMerc40Completo.OptionsColumn.ShowCaption = False
            colPorcenPob40Completo.OptionsColumn.ShowCaption = False
            colPob40Completo.OptionsColumn.ShowCaption = False
            colPorcenMerc40Completo.AppearanceHeader.BackColor = Color.White
            colMerc40Completo.AppearanceHeader.BackColor = Color.White
            colPorcenMerc40Completo.AppearanceHeader.BorderColor = Color.Transparent
            colMerc40Completo.AppearanceHeader.BorderColor = Color.Transparent
            colPorcenPob40Completo.AppearanceHeader.BackColor = Color.White
            colPob40Completo.AppearanceHeader.BackColor = Color.White
            colPorcenPob40Completo.AppearanceHeader.BorderColor = Color.Transparent
            colPob40Completo.AppearanceHeader.BorderColor = Color.Transparent

            gridMenos45Completo.AppearanceHeader.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
            gridMenos45Completo.AppearanceHeader.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
            gridMenos45Completo.AppearanceHeader.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
            gridMercMenos45Completo.AppearanceHeader.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
            gridMercMenos45Completo.AppearanceHeader.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
            gridMercMenos45Completo.AppearanceHeader.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
            gridMercMenos45Completo.Width = 75
            gridPobMenos45Completo.AppearanceHeader.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
            gridPobMenos45Completo.AppearanceHeader.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
            gridPobMenos45Completo.AppearanceHeader.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
            gridPobMenos45Completo.Width = 75
            colMerc45Completo.AppearanceCell.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
            colPob45Completo.AppearanceCell.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
            colPorcenMerc45Completo.AppearanceCell.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
            colPorcenPob45Completo.AppearanceCell.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
            colPorcenMerc45Completo.OptionsColumn.ShowCaption = False
            colMerc45Completo.OptionsColumn.ShowCaption = False
            colPorcenPob45Completo.OptionsColumn.ShowCaption = False
            colPob45Completo.OptionsColumn.ShowCaption = False
            colPorcenMerc45Completo.AppearanceHeader.BackColor = Color.White
            colMerc45Completo.AppearanceHeader.BackColor = Color.White
            colPorcenMerc45Completo.AppearanceHeader.BorderColor = Color.Transparent
            colMerc45Completo.AppearanceHeader.BorderColor = Color.Transparent
            colPorcenPob45Completo.AppearanceHeader.BackColor = Color.White
            colPob45Completo.AppearanceHeader.BackColor = Color.White
            colPorcenPob45Completo.AppearanceHeader.BorderColor = Color.Transparent
            colPob45Completo.AppearanceHeader.BorderColor = Color.Transparent

            ' The 50 block is the last one in the captions-first order. From the 55 block on, each
            ' Merc or Pob pair has its captions and colors set together.
            gridMenos50Completo.AppearanceHeader.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
            gridMenos50Completo.AppearanceHeader.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
            gridMenos50Completo.AppearanceHeader.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
            gridMercMenos50Completo.AppearanceHeader.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
            gridMercMenos50Completo.AppearanceHeader.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
            gridMercMenos50Completo.AppearanceHeader.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
            gridMercMenos50Completo.Width = 75
            gridPobMenos50Completo.AppearanceHeader.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
            gridPobMenos50Completo.AppearanceHeader.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
            gridPobMenos50Completo.AppearanceHeader.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
            gridPobMenos50Completo.Width = 75
            colMerc50Completo.AppearanceCell.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
            colPob50Completo.AppearanceCell.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
            colPorcenMerc50Completo.AppearanceCell.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
            colPorcenPob50Completo.AppearanceCell.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
            colPorcenMerc50Completo.OptionsColumn.ShowCaption = False
            colMerc50Completo.OptionsColumn.ShowCaption = False
            colPorcenPob50Completo.OptionsColumn.ShowCaption = False
            colPob50Completo.OptionsColumn.ShowCaption = False
            colPorcenMerc50Completo.AppearanceHeader.BackColor = Color.White
            colMerc50Completo.AppearanceHeader.BackColor = Color.White
            colPorcenMerc50Completo.AppearanceHeader.BorderColor = Color.Transparent
            colMerc50Completo.AppearanceHeader.BorderColor = Color.Transparent
            colPorcenPob50Completo.AppearanceHeader.BackColor = Color.White
            colPob50Completo.AppearanceHeader.BackColor = Color.White
            colPorcenPob50Completo.AppearanceHeader.BorderColor = Color.Transparent
            colPob50Completo.AppearanceHeader.BorderColor = Color.Transparent

            gridMenos55Completo.AppearanceHeader.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
            gridMenos55Completo.AppearanceHeader.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
            gridMenos55Completo.AppearanceHeader.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
            gridMercMenos55Completo.AppearanceHeader.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
            gridMercMenos55Completo.AppearanceHeader.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
            gridMercMenos55Completo.AppearanceHeader.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
            gridMercMenos55Completo.Width = 75
            gridPobMenos55Completo.AppearanceHeader.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
            gridPobMenos55Completo.AppearanceHeader.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
            gridPobMenos55Completo.AppearanceHeader.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
            gridPobMenos55Completo.Width = 75
            colMerc55Completo.AppearanceCell.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
            colPob55Completo.AppearanceCell.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
            colPorcenMerc55Completo.AppearanceCell.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
            colPorcenPob55Completo.AppearanceCell.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
            ' From the 55 band on, the Pob caption lines come after the Merc appearance lines. The
            ' end state matches the earlier blocks, because each line sets an independent
            ' property.
            colPorcenMerc55Completo.OptionsColumn.ShowCaption = False
            colMerc55Completo.OptionsColumn.ShowCaption = False
            colPorcenMerc55Completo.AppearanceHeader.BackColor = Color.White
            colMerc55Completo.AppearanceHeader.BackColor = Color.White
            colPorcenMerc55Completo.AppearanceHeader.BorderColor = Color.Transparent
            colMerc55Completo.AppearanceHeader.BorderColor = Color.Transparent
            colPorcenPob55Completo.OptionsColumn.ShowCaption = False
            colPob55Completo.OptionsColumn.ShowCaption = False
            colPorcenPob55Completo.AppearanceHeader.BackColor = Color.White
            colPob55Completo.AppearanceHeader.BackColor = Color.White
            colPorcenPob55Completo.AppearanceHeader.BorderColor = Color.Transparent
            colPob55Completo.AppearanceHeader.BorderColor = Color.Transparent

            ' The 60 block keeps the 55 block's order. Its fields PorcenMerc60Completo and
            ' PorcenPob60Completo come just before the Mas60 pair in the summary list, which
            ' follows the same band order as these blocks.
            gridMenos60Completo.AppearanceHeader.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
            gridMenos60Completo.AppearanceHeader.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
            gridMenos60Completo.AppearanceHeader.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
            gridMercMenos60Completo.AppearanceHeader.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
            gridMercMenos60Completo.AppearanceHeader.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
            gridMercMenos60Completo.AppearanceHeader.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
            gridMercMenos60Completo.Width = 75
            gridPobMenos60Completo.AppearanceHeader.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
            gridPobMenos60Completo.AppearanceHeader.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
            gridPobMenos60Completo.AppearanceHeader.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
            gridPobMenos60Completo.Width = 75
            colMerc60Completo.AppearanceCell.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
            colPob60Completo.AppearanceCell.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
            colPorcenMerc60Completo.AppearanceCell.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
            colPorcenPob60Completo.AppearanceCell.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
            colPorcenMerc60Completo.OptionsColumn.ShowCaption = False
            colMerc60Completo.OptionsColumn.ShowCaption = False
            colPorcenMerc60Completo.AppearanceHeader.BackColor = Color.White
            colMerc60Completo.AppearanceHeader.BackColor = Color.White
            colPorcenMerc60Completo.AppearanceHeader.BorderColor = Color.Transparent
            colMerc60Completo.AppearanceHeader.BorderColor = Color.Transparent
            colPorcenPob60Completo.OptionsColumn.ShowCaption = False
            colPob60Completo.OptionsColumn.ShowCaption = False
            colPorcenPob60Completo.AppearanceHeader.BackColor = Color.White
            colPob60Completo.AppearanceHeader.BackColor = Color.White
            colPorcenPob60Completo.AppearanceHeader.BorderColor = Color.Transparent
            colPob60Completo.AppearanceHeader.BorderColor = Color.Transparent

            ' The Mas60 block names its columns colMercMas60Completo and colPobMas60Completo
            ' rather than with a number.
            gridMas60Completo.AppearanceHeader.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
            gridMas60Completo.AppearanceHeader.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
            gridMas60Completo.AppearanceHeader.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
            gridMercMas60Completo.AppearanceHeader.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
            gridMercMas60Completo.AppearanceHeader.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
            gridMercMas60Completo.AppearanceHeader.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
            ' The Mas60 band's Merc and Pob headers are 75 pixels wide like the numbered bands,
            ' and its cells are centered the same way; only the names differ.
            gridMercMas60Completo.Width = 75
            gridPobMas60Completo.AppearanceHeader.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
            gridPobMas60Completo.AppearanceHeader.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
            gridPobMas60Completo.AppearanceHeader.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
            gridPobMas60Completo.Width = 75
            colMercMas60Completo.AppearanceCell.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
            colPobMas60Completo.AppearanceCell.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
            colPorcenMercMas60Completo.AppearanceCell.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
            colPorcenPobMas60Completo.AppearanceCell.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
            colPorcenMercMas60Completo.OptionsColumn.ShowCaption = False
            colMercMas60Completo.OptionsColumn.ShowCaption = False
            colPorcenMercMas60Completo.AppearanceHeader.BackColor = Color.White
            colMercMas60Completo.AppearanceHeader.BackColor = Color.White
            colPorcenMercMas60Completo.AppearanceHeader.BorderColor = Color.Transparent
            colMercMas60Completo.AppearanceHeader.BorderColor = Color.Transparent
            colPorcenPobMas60Completo.OptionsColumn.ShowCaption = False
            colPobMas60Completo.OptionsColumn.ShowCaption = False
            colPorcenPobMas60Completo.AppearanceHeader.BackColor = Color.White
            colPobMas60Completo.AppearanceHeader.BackColor = Color.White
            colPorcenPobMas60Completo.AppearanceHeader.BorderColor = Color.Transparent
            colPobMas60Completo.AppearanceHeader.BorderColor = Color.Transparent


            ' Each footer value is the plain mean of the row percentages, not weighted by market
            ' or population size. Two rows at 0.10 and 0.50 give 0.30 whatever their sizes.
            GridBase.singleTotalSummary(advControlCompleto, DevExpress.Data.SummaryItemType.Average, "PorcenMerc5Completo", "{0:p2}")
            GridBase.singleTotalSummary(advControlCompleto, DevExpress.Data.SummaryItemType.Average, "PorcenPob5Completo", "{0:p2}")
            ' Each field string is the matching column's name without its col prefix, for example
            ' colPorcenMerc10Completo and "PorcenMerc10Completo". The list holds 26 calls, a Merc
            ' and a Pob entry for each of the 13 bands in band order. The Merc and Pob count
            ' columns get no summary, and none of these names is among the six columns the Load
            ' query selects.
            GridBase.singleTotalSummary(advControlCompleto, DevExpress.Data.SummaryItemType.Average, "PorcenMerc10Completo", "{0:p2}")
            GridBase.singleTotalSummary(advControlCompleto, DevExpress.Data.SummaryItemType.Average, "PorcenPob10Completo", "{0:p2}")
            GridBase.singleTotalSummary(advControlCompleto, DevExpress.Data.SummaryItemType.Average, "PorcenMerc15Completo", "{0:p2}")
            GridBase.singleTotalSummary(advControlCompleto, DevExpress.Data.SummaryItemType.Average, "PorcenPob15Completo", "{0:p2}")
            GridBase.singleTotalSummary(advControlCompleto, DevExpress.Data.SummaryItemType.Average, "PorcenMerc20Completo", "{0:p2}")
            GridBase.singleTotalSummary(advControlCompleto, DevExpress.Data.SummaryItemType.Average, "PorcenPob20Completo", "{0:p2}")
            GridBase.singleTotalSummary(advControlCompleto, DevExpress.Data.SummaryItemType.Average, "PorcenMerc25Completo", "{0:p2}")
            GridBase.singleTotalSummary(advControlCompleto, DevExpress.Data.SummaryItemType.Average, "PorcenPob25Completo", "{0:p2}")
            GridBase.singleTotalSummary(advControlCompleto, DevExpress.Data.SummaryItemType.Average, "PorcenMerc30Completo", "{0:p2}")
            GridBase.singleTotalSummary(advControlCompleto, DevExpress.Data.SummaryItemType.Average, "PorcenPob30Completo", "{0:p2}")
            GridBase.singleTotalSummary(advControlCompleto, DevExpress.Data.SummaryItemType.Average, "PorcenMerc35Completo", "{0:p2}")
            GridBase.singleTotalSummary(advControlCompleto, DevExpress.Data.SummaryItemType.Average, "PorcenPob35Completo", "{0:p2}")
            GridBase.singleTotalSummary(advControlCompleto, DevExpress.Data.SummaryItemType.Average, "PorcenMerc40Completo", "{0:p2}")
            GridBase.singleTotalSummary(advControlCompleto, DevExpress.Data.SummaryItemType.Average, "PorcenPob40Completo", "{0:p2}")
            GridBase.singleTotalSummary(advControlCompleto, DevExpress.Data.SummaryItemType.Average, "PorcenMerc45Completo", "{0:p2}")
            GridBase.singleTotalSummary(advControlCompleto, DevExpress.Data.SummaryItemType.Average, "PorcenPob45Completo", "{0:p2}")
            GridBase.singleTotalSummary(advControlCompleto, DevExpress.Data.SummaryItemType.Average, "PorcenMerc50Completo", "{0:p2}")
            GridBase.singleTotalSummary(advControlCompleto, DevExpress.Data.SummaryItemType.Average, "PorcenPob50Completo", "{0:p2}")
            GridBase.singleTotalSummary(advControlCompleto, DevExpress.Data.SummaryItemType.Average, "PorcenMerc55Completo", "{0:p2}")
            GridBase.singleTotalSummary(advControlCompleto, DevExpress.Data.SummaryItemType.Average, "PorcenPob55Completo", "{0:p2}")
            GridBase.singleTotalSummary(advControlCompleto, DevExpress.Data.SummaryItemType.Average, "PorcenMerc60Completo", "{0:p2}")
            GridBase.singleTotalSummary(advControlCompleto, DevExpress.Data.SummaryItemType.Average, "PorcenPob60Completo", "{0:p2}")
            GridBase.singleTotalSummary(advControlCompleto, DevExpress.Data.SummaryItemType.Average, "PorcenMercMas60Completo", "{0:p2}")
            GridBase.singleTotalSummary(advControlCompleto, DevExpress.Data.SummaryItemType.Average, "PorcenPobMas60Completo", "{0:p2}")
            ' The summaries only appear once the footer is shown. OptionsView is cast to
            ' GridOptionsView here because ShowFooter is not on the ColumnViewOptionsView type
            ' used for the caption.
            CType(advControlCompleto.OptionsView, DevExpress.XtraGrid.Views.Grid.GridOptionsView).ShowFooter = True

        Catch ex As Exception
            ' The Catch does not return. After an error in binding or styling, the selection
            ' section below still runs. Settings applied before the failing line stay in place,
            ' and the rest are skipped.
            MessageBox.Show("Error cargando grid coberturas: " & vbCrLf + ex.Message, "Simmix", MessageBoxButtons.OK)
        End Try
        'SELECCION
        ' mostramos la cabecera del grid
        If Not frmSeleccionRedSimulacion.strFiltro.Substring(4).Replace(",'", ", ").Replace("'", "").Replace(".", "") = frmSeleccionRedSimulacion.regionesDefectoMarca And frmSeleccionRedSimulacion.rgOperacion.SelectedIndex = 0 Or frmSeleccionRedSimulacion.rgOperacion.SelectedIndex = 2 Then
            ' This is also built outside the inner Try. An exception here ends the method and
            ' leaves the selection grid's data source and caption unchanged.
            Dim tSelec As DataSet = ConstruirTablaFinal_DatosSeleccion(datosSeleccion)
            ' The test above reads as ((normalized filter differs from regionesDefectoMarca) And
            ' index = 0) Or index = 2, because Not applies to the comparison and And binds tighter
            ' than Or. And and Or evaluate both sides, so strFiltro.Substring(4) runs for every
            ' index, and strFiltro must hold at least four characters even at index 1 or 2. Index
            ' 2 always builds the selection grid. Index 0 builds it only when the filter differs
            ' from the default regions, and index 1 never builds it.
            With advControlSeleccion
                ' The filter in that test is normalized by dropping its first four characters,
                ' turning ",'" into ", ", and then deleting every quote and dot. Example:
                ' "abcd'N','S'" becomes "'N','S'", then "'N', S'", then "N, S". That equals a
                ' regionesDefectoMarca of "N, S", so index 0 with this filter goes to the Else
                ' branch.
                CType(.OptionsView, DevExpress.XtraGrid.Views.Base.ColumnViewOptionsView).ShowViewCaption = True
                ' Given the test above, the two captions differ only in where the network comes
                ' from: cmbRedesSim for index 2 and cmbRedes for index 0. Both show strFiltro as
                ' stored, not the normalized form compared above.
                If frmSeleccionRedSimulacion.rgOperacion.SelectedIndex = 1 Or frmSeleccionRedSimulacion.rgOperacion.SelectedIndex = 2 Then
                    ' Index 1 never reaches this branch, so this arm runs only for index 2. Unlike
                    ' the full grid's caption at index 2, this one has no "Reg: " prefix: with
                    ' cmbRedesSim "R2" and strFiltro "F" it reads "Red: R2, F".
                    .ViewCaption = "Red: " + frmSeleccionRedSimulacion.cmbRedesSim.EditValue + ", " + frmSeleccionRedSimulacion.strFiltro
                Else
                    ' Index 0 reaches this arm and shows the same cmbRedes network as the full
                    ' grid, followed by strFiltro as stored. The full grid's caption at index 0
                    ' shows regionesDefectoMarca instead, so the two panels differ only in their
                    ' region text.
                    .ViewCaption = "Red: " + frmSeleccionRedSimulacion.cmbRedes.EditValue + ", " + frmSeleccionRedSimulacion.strFiltro
                End If
            End With
            ' The caption has already been set before this Try. A failure here therefore leaves
            ' the new caption standing over whatever rows and styles the selection grid had
            ' before.
            Try
                ' The same rule applies as for the full grid: the DataSet from
                ' ConstruirTablaFinal_DatosSeleccion must have a table at index 1. Its DefaultView
                ' decides which rows and averages appear.
                gridControlSeleccion.DataSource = tSelec.Tables(1).DefaultView
                ' head
                gridMarcaSeleccion.AppearanceHeader.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
                gridMarcaSeleccion.AppearanceHeader.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
                gridMarcaSeleccion.AppearanceHeader.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
                ' The selection grid uses the same 100-pixel pinned brand header as the full grid,
                ' and below it the same 75-pixel Merc and Pob headers, so matching headers in the
                ' two panels have equal widths. The two sets of widths are written separately, so
                ' changing one leaves the other as it is.
                gridMarcaSeleccion.Width = 100
                gridMarcaSeleccion.Fixed = DevExpress.XtraGrid.Columns.FixedStyle.Left
                colMarcaSeleccion.OptionsColumn.ShowCaption = False

                colMarcaSeleccion.AppearanceHeader.BackColor = Color.Transparent
                colMarcaSeleccion.AppearanceHeader.BorderColor = Color.Transparent
                ' The band-click sorting handler in this class handles
                ' advControlCompleto.MouseDown only. Clicks on these selection headers do not
                ' reach it, even though their column captions are hidden too.
                gridMenos5Seleccion.AppearanceHeader.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
                gridMenos5Seleccion.AppearanceHeader.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
                gridMenos5Seleccion.AppearanceHeader.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
                gridMercMenos5Seleccion.AppearanceHeader.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
                gridMercMenos5Seleccion.AppearanceHeader.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
                gridMercMenos5Seleccion.AppearanceHeader.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
                gridMercMenos5Seleccion.Width = 75
                gridPobMenos5Seleccion.AppearanceHeader.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
                gridPobMenos5Seleccion.AppearanceHeader.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
                gridPobMenos5Seleccion.AppearanceHeader.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
                gridPobMenos5Seleccion.Width = 75
                colMerc5Seleccion.AppearanceCell.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
                colPob5Seleccion.AppearanceCell.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
                colPorcenMerc5Seleccion.AppearanceCell.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
                colPorcenPob5Seleccion.AppearanceCell.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
                ' As in the full grid, only this column sets UseBackColor and a BackColor2 equal
                ' to BackColor.
                colPorcenMerc5Seleccion.AppearanceHeader.Options.UseBackColor = True
                colPorcenMerc5Seleccion.AppearanceHeader.BackColor2 = Color.White
                colPorcenMerc5Seleccion.AppearanceHeader.BackColor = Color.White
                colMerc5Seleccion.AppearanceHeader.BackColor = Color.White
                colPorcenMerc5Seleccion.AppearanceHeader.BorderColor = Color.Transparent
                colMerc5Seleccion.AppearanceHeader.BorderColor = Color.Transparent
                colPorcenPob5Seleccion.AppearanceHeader.BackColor = Color.White
                colPob5Seleccion.AppearanceHeader.BackColor = Color.White
                colPorcenPob5Seleccion.AppearanceHeader.BorderColor = Color.Transparent
                colPob5Seleccion.AppearanceHeader.BorderColor = Color.Transparent
                ' As in the full grid's 5 band, the captions here are hidden after the colors,
                ' while the Seleccion 10 to 50 blocks hide them first. Both orders give the same
                ' end state.
                colPorcenMerc5Seleccion.OptionsColumn.ShowCaption = False
                colMerc5Seleccion.OptionsColumn.ShowCaption = False
                colPorcenPob5Seleccion.OptionsColumn.ShowCaption = False
                colPob5Seleccion.OptionsColumn.ShowCaption = False

                ' A failure in any Seleccion band follows the same rule as in the full grid.
                ' Earlier bands keep their styling, while later bands, all 26 Seleccion summaries
                ' and the ShowFooter setting are skipped, and this Try's own message box appears.
                gridMenos10Seleccion.AppearanceHeader.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
                gridMenos10Seleccion.AppearanceHeader.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
                gridMenos10Seleccion.AppearanceHeader.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
                gridMercMenos10Seleccion.AppearanceHeader.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
                gridMercMenos10Seleccion.AppearanceHeader.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
                gridMercMenos10Seleccion.AppearanceHeader.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
                gridMercMenos10Seleccion.Width = 75
                gridPobMenos10Seleccion.AppearanceHeader.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
                gridPobMenos10Seleccion.AppearanceHeader.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
                gridPobMenos10Seleccion.AppearanceHeader.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
                gridPobMenos10Seleccion.Width = 75
                colMerc10Seleccion.AppearanceCell.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
                colPob10Seleccion.AppearanceCell.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
                colPorcenMerc10Seleccion.AppearanceCell.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
                colPorcenPob10Seleccion.AppearanceCell.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
                colPorcenMerc10Seleccion.OptionsColumn.ShowCaption = False
                colMerc10Seleccion.OptionsColumn.ShowCaption = False
                colPorcenPob10Seleccion.OptionsColumn.ShowCaption = False
                colPob10Seleccion.OptionsColumn.ShowCaption = False
                colPorcenMerc10Seleccion.AppearanceHeader.BackColor = Color.White
                colMerc10Seleccion.AppearanceHeader.BackColor = Color.White
                colPorcenMerc10Seleccion.AppearanceHeader.BorderColor = Color.Transparent
                colMerc10Seleccion.AppearanceHeader.BorderColor = Color.Transparent
                colPorcenPob10Seleccion.AppearanceHeader.BackColor = Color.White
                colPob10Seleccion.AppearanceHeader.BackColor = Color.White
                colPorcenPob10Seleccion.AppearanceHeader.BorderColor = Color.Transparent
                colPob10Seleccion.AppearanceHeader.BorderColor = Color.Transparent

                gridMenos15Seleccion.AppearanceHeader.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
                gridMenos15Seleccion.AppearanceHeader.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
                gridMenos15Seleccion.AppearanceHeader.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
                gridMercMenos15Seleccion.AppearanceHeader.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
                gridMercMenos15Seleccion.AppearanceHeader.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
                gridMercMenos15Seleccion.AppearanceHeader.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
                gridMercMenos15Seleccion.Width = 75
                gridPobMenos15Seleccion.AppearanceHeader.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
                gridPobMenos15Seleccion.AppearanceHeader.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
                gridPobMenos15Seleccion.AppearanceHeader.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
                gridPobMenos15Seleccion.Width = 75
                colMerc15Seleccion.AppearanceCell.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
                colPob15Seleccion.AppearanceCell.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
                colPorcenMerc15Seleccion.AppearanceCell.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
                colPorcenPob15Seleccion.AppearanceCell.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
                colPorcenMerc15Seleccion.OptionsColumn.ShowCaption = False
                colMerc15Seleccion.OptionsColumn.ShowCaption = False
                colPorcenPob15Seleccion.OptionsColumn.ShowCaption = False
                colPob15Seleccion.OptionsColumn.ShowCaption = False
                colPorcenMerc15Seleccion.AppearanceHeader.BackColor = Color.White
                colMerc15Seleccion.AppearanceHeader.BackColor = Color.White
                colPorcenMerc15Seleccion.AppearanceHeader.BorderColor = Color.Transparent
                colMerc15Seleccion.AppearanceHeader.BorderColor = Color.Transparent
                colPorcenPob15Seleccion.AppearanceHeader.BackColor = Color.White
                colPob15Seleccion.AppearanceHeader.BackColor = Color.White
                colPorcenPob15Seleccion.AppearanceHeader.BorderColor = Color.Transparent
                colPob15Seleccion.AppearanceHeader.BorderColor = Color.Transparent

                ' All of this Seleccion styling runs only when the branch above is taken. In the
                ' Else branch the control is disposed instead, so anything the selection grid
                ' needs on every load has to be set inside this branch.
                gridMenos20Seleccion.AppearanceHeader.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
                gridMenos20Seleccion.AppearanceHeader.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
                gridMenos20Seleccion.AppearanceHeader.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
                gridMercMenos20Seleccion.AppearanceHeader.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
                gridMercMenos20Seleccion.AppearanceHeader.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
                gridMercMenos20Seleccion.AppearanceHeader.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
                gridMercMenos20Seleccion.Width = 75
                gridPobMenos20Seleccion.AppearanceHeader.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
                gridPobMenos20Seleccion.AppearanceHeader.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
                gridPobMenos20Seleccion.AppearanceHeader.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
                gridPobMenos20Seleccion.Width = 75
                colMerc20Seleccion.AppearanceCell.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
                colPob20Seleccion.AppearanceCell.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
                colPorcenMerc20Seleccion.AppearanceCell.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
                colPorcenPob20Seleccion.AppearanceCell.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
                colPorcenMerc20Seleccion.OptionsColumn.ShowCaption = False
                colMerc20Seleccion.OptionsColumn.ShowCaption = False
                colPorcenPob20Seleccion.OptionsColumn.ShowCaption = False
                colPob20Seleccion.OptionsColumn.ShowCaption = False
                colPorcenMerc20Seleccion.AppearanceHeader.BackColor = Color.White
                colMerc20Seleccion.AppearanceHeader.BackColor = Color.White
                colPorcenMerc20Seleccion.AppearanceHeader.BorderColor = Color.Transparent
                colMerc20Seleccion.AppearanceHeader.BorderColor = Color.Transparent
                colPorcenPob20Seleccion.AppearanceHeader.BackColor = Color.White
                colPob20Seleccion.AppearanceHeader.BackColor = Color.White
                colPorcenPob20Seleccion.AppearanceHeader.BorderColor = Color.Transparent
                colPob20Seleccion.AppearanceHeader.BorderColor = Color.Transparent

                gridMenos25Seleccion.AppearanceHeader.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
                gridMenos25Seleccion.AppearanceHeader.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
                gridMenos25Seleccion.AppearanceHeader.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
                gridMercMenos25Seleccion.AppearanceHeader.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
                gridMercMenos25Seleccion.AppearanceHeader.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
                gridMercMenos25Seleccion.AppearanceHeader.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
                gridMercMenos25Seleccion.Width = 75
                gridPobMenos25Seleccion.AppearanceHeader.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
                gridPobMenos25Seleccion.AppearanceHeader.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
                gridPobMenos25Seleccion.AppearanceHeader.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
                gridPobMenos25Seleccion.Width = 75
                colMerc25Seleccion.AppearanceCell.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
                colPob25Seleccion.AppearanceCell.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
                colPorcenMerc25Seleccion.AppearanceCell.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
                colPorcenPob25Seleccion.AppearanceCell.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
                colPorcenMerc25Seleccion.OptionsColumn.ShowCaption = False
                colMerc25Seleccion.OptionsColumn.ShowCaption = False
                colPorcenPob25Seleccion.OptionsColumn.ShowCaption = False
                colPob25Seleccion.OptionsColumn.ShowCaption = False
                colPorcenMerc25Seleccion.AppearanceHeader.BackColor = Color.White
                colMerc25Seleccion.AppearanceHeader.BackColor = Color.White
                colPorcenMerc25Seleccion.AppearanceHeader.BorderColor = Color.Transparent
                colMerc25Seleccion.AppearanceHeader.BorderColor = Color.Transparent
                colPorcenPob25Seleccion.AppearanceHeader.BackColor = Color.White
                colPob25Seleccion.AppearanceHeader.BackColor = Color.White
                colPorcenPob25Seleccion.AppearanceHeader.BorderColor = Color.Transparent
                colPob25Seleccion.AppearanceHeader.BorderColor = Color.Transparent

                gridMenos30Seleccion.AppearanceHeader.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
                gridMenos30Seleccion.AppearanceHeader.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
                gridMenos30Seleccion.AppearanceHeader.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
                gridMercMenos30Seleccion.AppearanceHeader.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
                gridMercMenos30Seleccion.AppearanceHeader.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
                gridMercMenos30Seleccion.AppearanceHeader.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
                gridMercMenos30Seleccion.Width = 75
                gridPobMenos30Seleccion.AppearanceHeader.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
                gridPobMenos30Seleccion.AppearanceHeader.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
                gridPobMenos30Seleccion.AppearanceHeader.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
                gridPobMenos30Seleccion.Width = 75
                colMerc30Seleccion.AppearanceCell.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
                colPob30Seleccion.AppearanceCell.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
                colPorcenMerc30Seleccion.AppearanceCell.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
                colPorcenPob30Seleccion.AppearanceCell.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
                colPorcenMerc30Seleccion.OptionsColumn.ShowCaption = False
                colMerc30Seleccion.OptionsColumn.ShowCaption = False
                colPorcenPob30Seleccion.OptionsColumn.ShowCaption = False
                colPob30Seleccion.OptionsColumn.ShowCaption = False
                colPorcenMerc30Seleccion.AppearanceHeader.BackColor = Color.White
                colMerc30Seleccion.AppearanceHeader.BackColor = Color.White
                colPorcenMerc30Seleccion.AppearanceHeader.BorderColor = Color.Transparent
                colMerc30Seleccion.AppearanceHeader.BorderColor = Color.Transparent
                colPorcenPob30Seleccion.AppearanceHeader.BackColor = Color.White
                colPob30Seleccion.AppearanceHeader.BackColor = Color.White
                colPorcenPob30Seleccion.AppearanceHeader.BorderColor = Color.Transparent
                colPob30Seleccion.AppearanceHeader.BorderColor = Color.Transparent

                gridMenos35Seleccion.AppearanceHeader.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
                gridMenos35Seleccion.AppearanceHeader.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
                gridMenos35Seleccion.AppearanceHeader.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
                gridMercMenos35Seleccion.AppearanceHeader.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
                gridMercMenos35Seleccion.AppearanceHeader.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
                gridMercMenos35Seleccion.AppearanceHeader.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
                gridMercMenos35Seleccion.Width = 75
                gridPobMenos35Seleccion.AppearanceHeader.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
                gridPobMenos35Seleccion.AppearanceHeader.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
                gridPobMenos35Seleccion.AppearanceHeader.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
                gridPobMenos35Seleccion.Width = 75
                colMerc35Seleccion.AppearanceCell.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
                colPob35Seleccion.AppearanceCell.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
                colPorcenMerc35Seleccion.AppearanceCell.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
                colPorcenPob35Seleccion.AppearanceCell.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
                colPorcenMerc35Seleccion.OptionsColumn.ShowCaption = False
                colMerc35Seleccion.OptionsColumn.ShowCaption = False
                colPorcenPob35Seleccion.OptionsColumn.ShowCaption = False
                colPob35Seleccion.OptionsColumn.ShowCaption = False
                colPorcenMerc35Seleccion.AppearanceHeader.BackColor = Color.White
                colMerc35Seleccion.AppearanceHeader.BackColor = Color.White
                colPorcenMerc35Seleccion.AppearanceHeader.BorderColor = Color.Transparent
                colMerc35Seleccion.AppearanceHeader.BorderColor = Color.Transparent
                colPorcenPob35Seleccion.AppearanceHeader.BackColor = Color.White
                colPob35Seleccion.AppearanceHeader.BackColor = Color.White
                colPorcenPob35Seleccion.AppearanceHeader.BorderColor = Color.Transparent
                colPob35Seleccion.AppearanceHeader.BorderColor = Color.Transparent

                gridMenos40Seleccion.AppearanceHeader.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
                gridMenos40Seleccion.AppearanceHeader.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
                gridMenos40Seleccion.AppearanceHeader.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
                gridMercMenos40Seleccion.AppearanceHeader.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
                gridMercMenos40Seleccion.AppearanceHeader.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
                gridMercMenos40Seleccion.AppearanceHeader.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
                gridMercMenos40Seleccion.Width = 75
                gridPobMenos40Seleccion.AppearanceHeader.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
                gridPobMenos40Seleccion.AppearanceHeader.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
                gridPobMenos40Seleccion.AppearanceHeader.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
                gridPobMenos40Seleccion.Width = 75
                colMerc40Seleccion.AppearanceCell.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
                colPob40Seleccion.AppearanceCell.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
                colPorcenMerc40Seleccion.AppearanceCell.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
                colPorcenPob40Seleccion.AppearanceCell.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
                colPorcenMerc40Seleccion.OptionsColumn.ShowCaption = False
                colMerc40Seleccion.OptionsColumn.ShowCaption = False
                colPorcenPob40Seleccion.OptionsColumn.ShowCaption = False
                colPob40Seleccion.OptionsColumn.ShowCaption = False
                colPorcenMerc40Seleccion.AppearanceHeader.BackColor = Color.White
                colMerc40Seleccion.AppearanceHeader.BackColor = Color.White
                colPorcenMerc40Seleccion.AppearanceHeader.BorderColor = Color.Transparent
                colMerc40Seleccion.AppearanceHeader.BorderColor = Color.Transparent
                colPorcenPob40Seleccion.AppearanceHeader.BackColor = Color.White
                colPob40Seleccion.AppearanceHeader.BackColor = Color.White
                colPorcenPob40Seleccion.AppearanceHeader.BorderColor = Color.Transparent
                colPob40Seleccion.AppearanceHeader.BorderColor = Color.Transparent

                gridMenos45Seleccion.AppearanceHeader.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
                gridMenos45Seleccion.AppearanceHeader.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
                gridMenos45Seleccion.AppearanceHeader.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
                gridMercMenos45Seleccion.AppearanceHeader.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
                gridMercMenos45Seleccion.AppearanceHeader.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
                gridMercMenos45Seleccion.AppearanceHeader.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
                gridMercMenos45Seleccion.Width = 75
                gridPobMenos45Seleccion.AppearanceHeader.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
                gridPobMenos45Seleccion.AppearanceHeader.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
                gridPobMenos45Seleccion.AppearanceHeader.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
                gridPobMenos45Seleccion.Width = 75
                colMerc45Seleccion.AppearanceCell.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
                colPob45Seleccion.AppearanceCell.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
                colPorcenMerc45Seleccion.AppearanceCell.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
                colPorcenPob45Seleccion.AppearanceCell.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
                colPorcenMerc45Seleccion.OptionsColumn.ShowCaption = False
                colMerc45Seleccion.OptionsColumn.ShowCaption = False
                colPorcenPob45Seleccion.OptionsColumn.ShowCaption = False
                colPob45Seleccion.OptionsColumn.ShowCaption = False
                colPorcenMerc45Seleccion.AppearanceHeader.BackColor = Color.White
                colMerc45Seleccion.AppearanceHeader.BackColor = Color.White
                colPorcenMerc45Seleccion.AppearanceHeader.BorderColor = Color.Transparent
                colMerc45Seleccion.AppearanceHeader.BorderColor = Color.Transparent
                colPorcenPob45Seleccion.AppearanceHeader.BackColor = Color.White
                colPob45Seleccion.AppearanceHeader.BackColor = Color.White
                colPorcenPob45Seleccion.AppearanceHeader.BorderColor = Color.Transparent
                colPob45Seleccion.AppearanceHeader.BorderColor = Color.Transparent

                gridMenos50Seleccion.AppearanceHeader.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
                gridMenos50Seleccion.AppearanceHeader.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
                gridMenos50Seleccion.AppearanceHeader.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
                gridMercMenos50Seleccion.AppearanceHeader.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
                gridMercMenos50Seleccion.AppearanceHeader.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
                gridMercMenos50Seleccion.AppearanceHeader.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
                gridMercMenos50Seleccion.Width = 75
                gridPobMenos50Seleccion.AppearanceHeader.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
                gridPobMenos50Seleccion.AppearanceHeader.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
                gridPobMenos50Seleccion.AppearanceHeader.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
                gridPobMenos50Seleccion.Width = 75
                colMerc50Seleccion.AppearanceCell.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
                colPob50Seleccion.AppearanceCell.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
                colPorcenMerc50Seleccion.AppearanceCell.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
                colPorcenPob50Seleccion.AppearanceCell.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
                colPorcenMerc50Seleccion.OptionsColumn.ShowCaption = False
                colMerc50Seleccion.OptionsColumn.ShowCaption = False
                colPorcenPob50Seleccion.OptionsColumn.ShowCaption = False
                colPob50Seleccion.OptionsColumn.ShowCaption = False
                colPorcenMerc50Seleccion.AppearanceHeader.BackColor = Color.White
                colMerc50Seleccion.AppearanceHeader.BackColor = Color.White
                colPorcenMerc50Seleccion.AppearanceHeader.BorderColor = Color.Transparent
                colMerc50Seleccion.AppearanceHeader.BorderColor = Color.Transparent
                colPorcenPob50Seleccion.AppearanceHeader.BackColor = Color.White
                colPob50Seleccion.AppearanceHeader.BackColor = Color.White
                colPorcenPob50Seleccion.AppearanceHeader.BorderColor = Color.Transparent
                colPob50Seleccion.AppearanceHeader.BorderColor = Color.Transparent

                ' The Seleccion 55 block switches to the paired caption-and-color order at the
                ' same band as the full grid, so the two copies stay line-for-line comparable.
                gridMenos55Seleccion.AppearanceHeader.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
                gridMenos55Seleccion.AppearanceHeader.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
                gridMenos55Seleccion.AppearanceHeader.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
                gridMercMenos55Seleccion.AppearanceHeader.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
                gridMercMenos55Seleccion.AppearanceHeader.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
                gridMercMenos55Seleccion.AppearanceHeader.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
                gridMercMenos55Seleccion.Width = 75
                gridPobMenos55Seleccion.AppearanceHeader.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
                gridPobMenos55Seleccion.AppearanceHeader.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
                gridPobMenos55Seleccion.AppearanceHeader.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
                gridPobMenos55Seleccion.Width = 75
                colMerc55Seleccion.AppearanceCell.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
                colPob55Seleccion.AppearanceCell.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
                colPorcenMerc55Seleccion.AppearanceCell.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
                colPorcenPob55Seleccion.AppearanceCell.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
                colPorcenMerc55Seleccion.OptionsColumn.ShowCaption = False
                colMerc55Seleccion.OptionsColumn.ShowCaption = False
                colPorcenMerc55Seleccion.AppearanceHeader.BackColor = Color.White
                colMerc55Seleccion.AppearanceHeader.BackColor = Color.White
                colPorcenMerc55Seleccion.AppearanceHeader.BorderColor = Color.Transparent
                colMerc55Seleccion.AppearanceHeader.BorderColor = Color.Transparent
                colPorcenPob55Seleccion.OptionsColumn.ShowCaption = False
                colPob55Seleccion.OptionsColumn.ShowCaption = False
                colPorcenPob55Seleccion.AppearanceHeader.BackColor = Color.White
                colPob55Seleccion.AppearanceHeader.BackColor = Color.White
                colPorcenPob55Seleccion.AppearanceHeader.BorderColor = Color.Transparent
                colPob55Seleccion.AppearanceHeader.BorderColor = Color.Transparent

                gridMenos60Seleccion.AppearanceHeader.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
                gridMenos60Seleccion.AppearanceHeader.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
                gridMenos60Seleccion.AppearanceHeader.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
                gridMercMenos60Seleccion.AppearanceHeader.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
                gridMercMenos60Seleccion.AppearanceHeader.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
                gridMercMenos60Seleccion.AppearanceHeader.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
                gridMercMenos60Seleccion.Width = 75
                gridPobMenos60Seleccion.AppearanceHeader.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
                gridPobMenos60Seleccion.AppearanceHeader.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
                gridPobMenos60Seleccion.AppearanceHeader.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
                gridPobMenos60Seleccion.Width = 75
                colMerc60Seleccion.AppearanceCell.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
                colPob60Seleccion.AppearanceCell.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
                colPorcenMerc60Seleccion.AppearanceCell.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
                colPorcenPob60Seleccion.AppearanceCell.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
                colPorcenMerc60Seleccion.OptionsColumn.ShowCaption = False
                colMerc60Seleccion.OptionsColumn.ShowCaption = False
                colPorcenMerc60Seleccion.AppearanceHeader.BackColor = Color.White
                colMerc60Seleccion.AppearanceHeader.BackColor = Color.White
                colPorcenMerc60Seleccion.AppearanceHeader.BorderColor = Color.Transparent
                colMerc60Seleccion.AppearanceHeader.BorderColor = Color.Transparent
                colPorcenPob60Seleccion.OptionsColumn.ShowCaption = False
                colPob60Seleccion.OptionsColumn.ShowCaption = False
                colPorcenPob60Seleccion.AppearanceHeader.BackColor = Color.White
                colPob60Seleccion.AppearanceHeader.BackColor = Color.White
                colPorcenPob60Seleccion.AppearanceHeader.BorderColor = Color.Transparent
                colPob60Seleccion.AppearanceHeader.BorderColor = Color.Transparent


                ' The Mas60 names follow the full grid's pattern, with Seleccion in place of
                ' Completo. The counts use colMercMas60Seleccion and colPobMas60Seleccion, and the
                ' summarised fields are PorcenMercMas60Seleccion and PorcenPobMas60Seleccion.
                gridMas60Seleccion.AppearanceHeader.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
                gridMas60Seleccion.AppearanceHeader.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
                gridMas60Seleccion.AppearanceHeader.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
                gridMercMas60Seleccion.AppearanceHeader.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
                gridMercMas60Seleccion.AppearanceHeader.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
                gridMercMas60Seleccion.AppearanceHeader.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
                gridMercMas60Seleccion.Width = 75
                gridPobMas60Seleccion.AppearanceHeader.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
                gridPobMas60Seleccion.AppearanceHeader.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
                gridPobMas60Seleccion.AppearanceHeader.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
                gridPobMas60Seleccion.Width = 75
                colMercMas60Seleccion.AppearanceCell.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
                colPobMas60Seleccion.AppearanceCell.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
                colPorcenMercMas60Seleccion.AppearanceCell.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
                colPorcenPobMas60Seleccion.AppearanceCell.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
                colPorcenMercMas60Seleccion.OptionsColumn.ShowCaption = False
                colMercMas60Seleccion.OptionsColumn.ShowCaption = False
                colPorcenMercMas60Seleccion.AppearanceHeader.BackColor = Color.White
                colMercMas60Seleccion.AppearanceHeader.BackColor = Color.White
                colPorcenMercMas60Seleccion.AppearanceHeader.BorderColor = Color.Transparent
                colMercMas60Seleccion.AppearanceHeader.BorderColor = Color.Transparent
                colPorcenPobMas60Seleccion.OptionsColumn.ShowCaption = False
                colPobMas60Seleccion.OptionsColumn.ShowCaption = False
                colPorcenPobMas60Seleccion.AppearanceHeader.BackColor = Color.White
                colPobMas60Seleccion.AppearanceHeader.BackColor = Color.White
                colPorcenPobMas60Seleccion.AppearanceHeader.BorderColor = Color.Transparent
                colPobMas60Seleccion.AppearanceHeader.BorderColor = Color.Transparent

                ' The same averaging and p2 rules apply as in the Completo footer: unweighted
                ' means of fractions shown as percentages. These field names end in Seleccion and
                ' must match this grid's columns.
                GridBase.singleTotalSummary(advControlSeleccion, DevExpress.Data.SummaryItemType.Average, "PorcenMerc5Seleccion", "{0:p2}")
                GridBase.singleTotalSummary(advControlSeleccion, DevExpress.Data.SummaryItemType.Average, "PorcenPob5Seleccion", "{0:p2}")
                GridBase.singleTotalSummary(advControlSeleccion, DevExpress.Data.SummaryItemType.Average, "PorcenMerc10Seleccion", "{0:p2}")
                GridBase.singleTotalSummary(advControlSeleccion, DevExpress.Data.SummaryItemType.Average, "PorcenPob10Seleccion", "{0:p2}")
                GridBase.singleTotalSummary(advControlSeleccion, DevExpress.Data.SummaryItemType.Average, "PorcenMerc15Seleccion", "{0:p2}")
                GridBase.singleTotalSummary(advControlSeleccion, DevExpress.Data.SummaryItemType.Average, "PorcenPob15Seleccion", "{0:p2}")
                GridBase.singleTotalSummary(advControlSeleccion, DevExpress.Data.SummaryItemType.Average, "PorcenMerc20Seleccion", "{0:p2}")
                GridBase.singleTotalSummary(advControlSeleccion, DevExpress.Data.SummaryItemType.Average, "PorcenPob20Seleccion", "{0:p2}")
                GridBase.singleTotalSummary(advControlSeleccion, DevExpress.Data.SummaryItemType.Average, "PorcenMerc25Seleccion", "{0:p2}")
                GridBase.singleTotalSummary(advControlSeleccion, DevExpress.Data.SummaryItemType.Average, "PorcenPob25Seleccion", "{0:p2}")
                GridBase.singleTotalSummary(advControlSeleccion, DevExpress.Data.SummaryItemType.Average, "PorcenMerc30Seleccion", "{0:p2}")
                GridBase.singleTotalSummary(advControlSeleccion, DevExpress.Data.SummaryItemType.Average, "PorcenPob30Seleccion", "{0:p2}")
                GridBase.singleTotalSummary(advControlSeleccion, DevExpress.Data.SummaryItemType.Average, "PorcenMerc35Seleccion", "{0:p2}")
                GridBase.singleTotalSummary(advControlSeleccion, DevExpress.Data.SummaryItemType.Average, "PorcenPob35Seleccion", "{0:p2}")
                GridBase.singleTotalSummary(advControlSeleccion, DevExpress.Data.SummaryItemType.Average, "PorcenMerc40Seleccion", "{0:p2}")
                GridBase.singleTotalSummary(advControlSeleccion, DevExpress.Data.SummaryItemType.Average, "PorcenPob40Seleccion", "{0:p2}")
                GridBase.singleTotalSummary(advControlSeleccion, DevExpress.Data.SummaryItemType.Average, "PorcenMerc45Seleccion", "{0:p2}")
                GridBase.singleTotalSummary(advControlSeleccion, DevExpress.Data.SummaryItemType.Average, "PorcenPob45Seleccion", "{0:p2}")
                GridBase.singleTotalSummary(advControlSeleccion, DevExpress.Data.SummaryItemType.Average, "PorcenMerc50Seleccion", "{0:p2}")
                GridBase.singleTotalSummary(advControlSeleccion, DevExpress.Data.SummaryItemType.Average, "PorcenPob50Seleccion", "{0:p2}")
                GridBase.singleTotalSummary(advControlSeleccion, DevExpress.Data.SummaryItemType.Average, "PorcenMerc55Seleccion", "{0:p2}")
                GridBase.singleTotalSummary(advControlSeleccion, DevExpress.Data.SummaryItemType.Average, "PorcenPob55Seleccion", "{0:p2}")
                GridBase.singleTotalSummary(advControlSeleccion, DevExpress.Data.SummaryItemType.Average, "PorcenMerc60Seleccion", "{0:p2}")
                GridBase.singleTotalSummary(advControlSeleccion, DevExpress.Data.SummaryItemType.Average, "PorcenPob60Seleccion", "{0:p2}")
                GridBase.singleTotalSummary(advControlSeleccion, DevExpress.Data.SummaryItemType.Average, "PorcenMercMas60Seleccion", "{0:p2}")
                GridBase.singleTotalSummary(advControlSeleccion, DevExpress.Data.SummaryItemType.Average, "PorcenPobMas60Seleccion", "{0:p2}")
                ' Without this footer the selection averages above are not displayed.
                CType(advControlSeleccion.OptionsView, DevExpress.XtraGrid.Views.Grid.GridOptionsView).ShowFooter = True

            Catch ex As Exception
                ' This Try reports errors separately from the one above. One call can therefore
                ' show two message boxes with the same title and text prefix.
                MessageBox.Show("Error cargando grid coberturas: " & vbCrLf + ex.Message, "Simmix", MessageBoxButtons.OK)
            End Try
        Else
            ' This branch is taken at index 1, and at index 0 when the normalized filter equals
            ' regionesDefectoMarca. ConstruirTablaFinal_DatosSeleccion is not called and
            ' datosSeleccion is not read, so the Load handler's second query goes unused on this
            ' path. The selection grid control is disposed rather than emptied, and none of the
            ' Seleccion styling or summaries above run.
            gridControlSeleccion.Dispose()
            gridControlSeleccion.Dispose()
            ' Showing only Panel1 gives the full grid the whole split area when no selection grid
            ' is built.
            SplitContainerControl1.PanelVisibility = DevExpress.XtraEditors.SplitPanelVisibility.Panel1
        End If
    End Sub

#End Region

End Class
