Partial Class frmGridCoberturas
    Inherits DevExpress.XtraEditors.XtraForm

    ''' <summary>
    ''' Rebuilds the final table from MyDsGrid, rebinds the grid, then restyles every band and
    ''' column and registers the footer averages. The mostrar flag is only passed on to
    ''' ConstruirTablaFinal; nothing else in this method reads it. None of the styling depends on
    ''' the data, so the grid looks the same whatever rows the table holds, including none.
    ''' </summary>
    Private Sub RecargarGrid(ByVal mostrar As Boolean)

        ' DsTabla is only a local. Once this method returns, the grid reaches the data through the
        ' DataView bound below, and that view keeps a reference to its own table. The grid uses
        ' only the table at index 1. chkFormato_CheckStateChanged calls this method on every
        ' toggle, so each toggle builds a new DataSet and replaces the grid's data source with a
        ' view over it.
        Dim DsTabla As DataSet

        ' The grid reads the second table, at index 1, of the returned DataSet, so
        ' ConstruirTablaFinal must return a DataSet with at least two tables. A Nothing result
        ' fails with a NullReferenceException on the next line, and a DataSet with only one table
        ' fails with an IndexOutOfRangeException. Binding DefaultView rather than the table means
        ' any Sort or RowFilter set on that view elsewhere also shapes what the grid shows.
        DsTabla = ConstruirTablaFinal(MyDsGrid, mostrar)

        'Asigno la fuente de datos
        gridControl1.DataSource = DsTabla.Tables(1).DefaultView

        'Marca
        Me.gridMarca.AppearanceHeader.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        ' The brand header and every distance header use Tahoma 8.25 bold, centred and unwrapped.
        ' 8.25 point is the default Windows Forms font size, so these headers differ from the rest
        ' only in face and weight. With NoWrap, a caption wider than its header is trimmed instead
        ' of making the header row taller.
        Me.gridMarca.AppearanceHeader.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        ' Every band font, text option and width set in this method overwrites what that property
        ' held before. The whole block runs again on each reload, and each band gets a newly
        ' created Font every time. If the band underlined by GridViewBrowse_MouseDown is one of
        ' the bands restyled here, a reload replaces its bold-and-underlined font with plain bold,
        ' while sorted_band still points at that band.
        Me.gridMarca.AppearanceHeader.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        ' The brand band is 100 pixels wide. Each distance group beside it is 150 pixels wide,
        ' because it has two 75-pixel headers. The 13 groups, from under 5 to over 60, take 1,950
        ' pixels in all, so the grid normally needs to scroll sideways.
        Me.gridMarca.Width = 100
        ' Fixing the brand band to the left keeps each row's brand in view while the distance
        ' groups scroll past it.
        Me.gridMarca.Fixed = DevExpress.XtraGrid.Columns.FixedStyle.Left
        ' The brand caption is shown once, on the band. The column header is hidden and made
        ' transparent so it does not show a second, empty-looking box under it.
        Me.colMarca.OptionsColumn.ShowCaption = False
        ' colMarca's cells get no alignment in this method. The 52 distance columns below, 13
        ' groups of four, are all centred, so brand names keep whatever alignment the column
        ' already has.
        Me.colMarca.AppearanceHeader.BackColor = System.Drawing.Color.Transparent
        ' The hidden brand header is made transparent. The hidden distance headers further down
        ' are made white instead, and both kinds get a transparent border.
        Me.colMarca.AppearanceHeader.BorderColor = System.Drawing.Color.Transparent
        'Menos 5
        Me.gridMenos5.AppearanceHeader.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        ' From here on, each distance group repeats one pattern. There is a bold group header,
        ' then a merchandising header and a population header at 75 pixels each. Under those sit
        ' four columns with hidden captions: a count and a percentage for merchandising, and a
        ' count and a percentage for population. A change to one group has to be repeated in all
        ' 13 groups to keep them alike.
        Me.gridMenos5.AppearanceHeader.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        ' Only the two headers under this group get a Width below. The group band's own width is
        ' not assigned anywhere in this method.
        Me.gridMenos5.AppearanceHeader.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        'Mercado	Merchandising
        Me.gridMercMenos5.AppearanceHeader.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        ' The merchandising header copies its group header's font and text options exactly, so the
        ' two rows of band captions in a group differ only in position and width.
        Me.gridMercMenos5.AppearanceHeader.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        ' NoWrap matters more here than on the group header, because this header is held to 75
        ' pixels a few lines below.
        Me.gridMercMenos5.AppearanceHeader.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        ' 75 pixels each for the merchandising and population headers. Because of NoWrap, a longer
        ' caption is trimmed at this width.
        Me.gridMercMenos5.Width = 75
        ' 8.25! is a Single literal, the type the Font constructor takes for its size. The
        ' population header repeats the merchandising header's four settings line for line.
        Me.gridPobMenos5.AppearanceHeader.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.gridPobMenos5.AppearanceHeader.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.gridPobMenos5.AppearanceHeader.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        ' The two header widths have to stay equal to keep the group symmetric. Setting both to
        ' 90, for example, would make each group 180 pixels wide and the 13 groups 2,340 pixels,
        ' beside the 100-pixel brand band.
        Me.gridPobMenos5.Width = 75
        ' Counts and percentages are centred, instead of using the alignment the column would
        ' otherwise take.
        colMerc5.AppearanceCell.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        ' Only horizontal alignment is changed for the cells. How each value is turned into text
        ' is not set here, so the percentage cells keep the column's own display format. Their
        ' footer averages use the {0:p2} pattern registered at the end of this method.
        colPob5.AppearanceCell.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        colPorcenMerc5.AppearanceCell.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        colPorcenPob5.AppearanceCell.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        'ColPorcen Merc
        colPorcenMerc5.AppearanceHeader.Options.UseBackColor = True
        ' BackColor2 is the gradient end colour of an appearance. Setting it equal to BackColor
        ' keeps this header a flat white instead of a gradient.
        colPorcenMerc5.AppearanceHeader.BackColor2 = Color.White
        ' Only colPorcenMerc5 sets UseBackColor and BackColor2 explicitly. Every other white
        ' column header in this method sets BackColor alone, including colMerc5 just below.
        colPorcenMerc5.AppearanceHeader.BackColor = Color.White
        ' White column headers with transparent borders, together with the hidden captions, leave
        ' the column header row blank under each group. The band captions above are then the only
        ' labels for these columns.
        colMerc5.AppearanceHeader.BackColor = Color.White
        ' colPorcenMerc5 and colMerc5 form the merchandising pair of this group, and colPorcenPob5
        ' and colPob5 below form the population pair. Both pairs get the same white background and
        ' transparent border.
        colPorcenMerc5.AppearanceHeader.BorderColor = Color.Transparent
        colMerc5.AppearanceHeader.BorderColor = Color.Transparent
        'ColPorcen Pob
        colPorcenPob5.AppearanceHeader.BackColor = Color.White
        colPob5.AppearanceHeader.BackColor = Color.White
        colPorcenPob5.AppearanceHeader.BorderColor = Color.Transparent
        colPob5.AppearanceHeader.BorderColor = Color.Transparent
        ' Hiding a caption only removes the header text. The columns stay in the view and keep
        ' their field names.
        colPorcenMerc5.OptionsColumn.ShowCaption = False
        colMerc5.OptionsColumn.ShowCaption = False
        colPorcenPob5.OptionsColumn.ShowCaption = False
        colPob5.OptionsColumn.ShowCaption = False
        'Menos 10
        Me.gridMenos10.AppearanceHeader.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        ' Under-10 group, laid out the same way as under 5.
        Me.gridMenos10.AppearanceHeader.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        ' Each group's numeric suffix, 10 here, is also the suffix of its two footer fields at the
        ' end of this method, PorcenMerc10 and PorcenPob10. Renaming or adding a group means
        ' changing both places.
        Me.gridMenos10.AppearanceHeader.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        'Mercado	Merchandising
        Me.gridMercMenos10.AppearanceHeader.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.gridMercMenos10.AppearanceHeader.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.gridMercMenos10.AppearanceHeader.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        ' Every merchandising and population header in all 13 groups gets the same 75 pixels, so
        ' the group columns line up at equal widths across the grid.
        Me.gridMercMenos10.Width = 75
        Me.gridPobMenos10.AppearanceHeader.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.gridPobMenos10.AppearanceHeader.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.gridPobMenos10.AppearanceHeader.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.gridPobMenos10.Width = 75
        colMerc10.AppearanceCell.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        colPob10.AppearanceCell.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        colPorcenMerc10.AppearanceCell.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        colPorcenPob10.AppearanceCell.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        ' From this group on, the captions are hidden before the header colours are set. Each of
        ' these is a separate property, so the order does not change the result.
        colPorcenMerc10.OptionsColumn.ShowCaption = False
        colMerc10.OptionsColumn.ShowCaption = False
        colPorcenPob10.OptionsColumn.ShowCaption = False
        colPob10.OptionsColumn.ShowCaption = False
        'ColPorcen Merc
        colPorcenMerc10.AppearanceHeader.BackColor = Color.White
        colMerc10.AppearanceHeader.BackColor = Color.White
        colPorcenMerc10.AppearanceHeader.BorderColor = Color.Transparent
        colMerc10.AppearanceHeader.BorderColor = Color.Transparent
        'ColPorcen Pob
        colPorcenPob10.AppearanceHeader.BackColor = Color.White
        colPob10.AppearanceHeader.BackColor = Color.White
        colPorcenPob10.AppearanceHeader.BorderColor = Color.Transparent
        colPob10.AppearanceHeader.BorderColor = Color.Transparent
        'Menos 15
        Me.gridMenos15.AppearanceHeader.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        ' Adding a distance group means copying this whole block. That is three band headers with
        ' the bold Tahoma font, centring and NoWrap; two 75-pixel widths; four centred cell
        ' alignments; four hidden captions; and four white backgrounds and four transparent
        ' borders. The two Average summaries in the totals section are needed as well.
        Me.gridMenos15.AppearanceHeader.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.gridMenos15.AppearanceHeader.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        'Mercado	Merchandising
        Me.gridMercMenos15.AppearanceHeader.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.gridMercMenos15.AppearanceHeader.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.gridMercMenos15.AppearanceHeader.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.gridMercMenos15.Width = 75
        Me.gridPobMenos15.AppearanceHeader.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.gridPobMenos15.AppearanceHeader.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.gridPobMenos15.AppearanceHeader.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.gridPobMenos15.Width = 75
        colMerc15.AppearanceCell.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        colPob15.AppearanceCell.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        colPorcenMerc15.AppearanceCell.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        colPorcenPob15.AppearanceCell.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        colPorcenMerc15.OptionsColumn.ShowCaption = False
        colMerc15.OptionsColumn.ShowCaption = False
        colPorcenPob15.OptionsColumn.ShowCaption = False
        colPob15.OptionsColumn.ShowCaption = False
        'ColPorcen Merc
        colPorcenMerc15.AppearanceHeader.BackColor = Color.White
        colMerc15.AppearanceHeader.BackColor = Color.White
        colPorcenMerc15.AppearanceHeader.BorderColor = Color.Transparent
        colMerc15.AppearanceHeader.BorderColor = Color.Transparent
        'ColPorcen Pob
        colPorcenPob15.AppearanceHeader.BackColor = Color.White
        colPob15.AppearanceHeader.BackColor = Color.White
        colPorcenPob15.AppearanceHeader.BorderColor = Color.Transparent
        colPob15.AppearanceHeader.BorderColor = Color.Transparent
        'Menos 20
        Me.gridMenos20.AppearanceHeader.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        ' Band captions are not set in this method, only how they look. The text shown in each
        ' group header comes from the bands as they already are.
        Me.gridMenos20.AppearanceHeader.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.gridMenos20.AppearanceHeader.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        'Mercado	Merchandising
        Me.gridMercMenos20.AppearanceHeader.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.gridMercMenos20.AppearanceHeader.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.gridMercMenos20.AppearanceHeader.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.gridMercMenos20.Width = 75
        Me.gridPobMenos20.AppearanceHeader.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.gridPobMenos20.AppearanceHeader.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.gridPobMenos20.AppearanceHeader.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.gridPobMenos20.Width = 75
        colMerc20.AppearanceCell.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        colPob20.AppearanceCell.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        colPorcenMerc20.AppearanceCell.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        colPorcenPob20.AppearanceCell.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        colPorcenMerc20.OptionsColumn.ShowCaption = False
        colMerc20.OptionsColumn.ShowCaption = False
        colPorcenPob20.OptionsColumn.ShowCaption = False
        colPob20.OptionsColumn.ShowCaption = False
        'ColPorcen Merc
        colPorcenMerc20.AppearanceHeader.BackColor = Color.White
        colMerc20.AppearanceHeader.BackColor = Color.White
        colPorcenMerc20.AppearanceHeader.BorderColor = Color.Transparent
        colMerc20.AppearanceHeader.BorderColor = Color.Transparent
        'ColPorcen Pob
        colPorcenPob20.AppearanceHeader.BackColor = Color.White
        colPob20.AppearanceHeader.BackColor = Color.White
        colPorcenPob20.AppearanceHeader.BorderColor = Color.Transparent
        colPob20.AppearanceHeader.BorderColor = Color.Transparent
        'Menos 25
        Me.gridMenos25.AppearanceHeader.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.gridMenos25.AppearanceHeader.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.gridMenos25.AppearanceHeader.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        ' From this group on, no comment lines separate the group header from its merchandising
        ' and population headers. The order inside each block stays the same: group band,
        ' merchandising header, population header, cell alignment, captions, then header colours.
        Me.gridMercMenos25.AppearanceHeader.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.gridMercMenos25.AppearanceHeader.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.gridMercMenos25.AppearanceHeader.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.gridMercMenos25.Width = 75
        Me.gridPobMenos25.AppearanceHeader.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.gridPobMenos25.AppearanceHeader.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.gridPobMenos25.AppearanceHeader.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.gridPobMenos25.Width = 75
        colMerc25.AppearanceCell.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        colPob25.AppearanceCell.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        colPorcenMerc25.AppearanceCell.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        colPorcenPob25.AppearanceCell.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        colPorcenMerc25.OptionsColumn.ShowCaption = False
        colMerc25.OptionsColumn.ShowCaption = False
        colPorcenPob25.OptionsColumn.ShowCaption = False
        colPob25.OptionsColumn.ShowCaption = False
        ' A column header blends into the row only when its background is white and its border is
        ' transparent. Leaving out either line in one group would show a header box or outline
        ' under that group alone.
        colPorcenMerc25.AppearanceHeader.BackColor = Color.White
        colMerc25.AppearanceHeader.BackColor = Color.White
        colPorcenMerc25.AppearanceHeader.BorderColor = Color.Transparent
        colMerc25.AppearanceHeader.BorderColor = Color.Transparent
        colPorcenPob25.AppearanceHeader.BackColor = Color.White
        colPob25.AppearanceHeader.BackColor = Color.White
        colPorcenPob25.AppearanceHeader.BorderColor = Color.Transparent
        colPob25.AppearanceHeader.BorderColor = Color.Transparent
        'Menos 30
        Me.gridMenos30.AppearanceHeader.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        ' The 13 groups run in steps of five, from under 5 up to under 60, then over 60. Each
        ' block differs from the one before only in that number.
        Me.gridMenos30.AppearanceHeader.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.gridMenos30.AppearanceHeader.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.gridMercMenos30.AppearanceHeader.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.gridMercMenos30.AppearanceHeader.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.gridMercMenos30.AppearanceHeader.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.gridMercMenos30.Width = 75
        Me.gridPobMenos30.AppearanceHeader.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.gridPobMenos30.AppearanceHeader.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.gridPobMenos30.AppearanceHeader.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.gridPobMenos30.Width = 75
        colMerc30.AppearanceCell.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        colPob30.AppearanceCell.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        colPorcenMerc30.AppearanceCell.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        colPorcenPob30.AppearanceCell.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        colPorcenMerc30.OptionsColumn.ShowCaption = False
        colMerc30.OptionsColumn.ShowCaption = False
        colPorcenPob30.OptionsColumn.ShowCaption = False
        colPob30.OptionsColumn.ShowCaption = False
        colPorcenMerc30.AppearanceHeader.BackColor = Color.White
        colMerc30.AppearanceHeader.BackColor = Color.White
        colPorcenMerc30.AppearanceHeader.BorderColor = Color.Transparent
        colMerc30.AppearanceHeader.BorderColor = Color.Transparent
        colPorcenPob30.AppearanceHeader.BackColor = Color.White
        colPob30.AppearanceHeader.BackColor = Color.White
        colPorcenPob30.AppearanceHeader.BorderColor = Color.Transparent
        colPob30.AppearanceHeader.BorderColor = Color.Transparent
        'Menos 35
        Me.gridMenos35.AppearanceHeader.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        ' gridMarca is the only band fixed in this method. None of the distance bands is fixed, so
        ' they are the part of the view that scrolls sideways.
        Me.gridMenos35.AppearanceHeader.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.gridMenos35.AppearanceHeader.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.gridMercMenos35.AppearanceHeader.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.gridMercMenos35.AppearanceHeader.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.gridMercMenos35.AppearanceHeader.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.gridMercMenos35.Width = 75
        Me.gridPobMenos35.AppearanceHeader.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.gridPobMenos35.AppearanceHeader.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.gridPobMenos35.AppearanceHeader.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.gridPobMenos35.Width = 75
        colMerc35.AppearanceCell.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        colPob35.AppearanceCell.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        colPorcenMerc35.AppearanceCell.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        colPorcenPob35.AppearanceCell.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        colPorcenMerc35.OptionsColumn.ShowCaption = False
        colMerc35.OptionsColumn.ShowCaption = False
        colPorcenPob35.OptionsColumn.ShowCaption = False
        colPob35.OptionsColumn.ShowCaption = False
        colPorcenMerc35.AppearanceHeader.BackColor = Color.White
        colMerc35.AppearanceHeader.BackColor = Color.White
        colPorcenMerc35.AppearanceHeader.BorderColor = Color.Transparent
        colMerc35.AppearanceHeader.BorderColor = Color.Transparent
        colPorcenPob35.AppearanceHeader.BackColor = Color.White
        colPob35.AppearanceHeader.BackColor = Color.White
        colPorcenPob35.AppearanceHeader.BorderColor = Color.Transparent
        colPob35.AppearanceHeader.BorderColor = Color.Transparent
        'Menos 40
        Me.gridMenos40.AppearanceHeader.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        ' The brand band and the distance groups together take 100 + 1,950 = 2,050 pixels. A
        ' window narrower than that reaches the later groups only by scrolling.
        Me.gridMenos40.AppearanceHeader.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.gridMenos40.AppearanceHeader.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.gridMercMenos40.AppearanceHeader.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.gridMercMenos40.AppearanceHeader.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.gridMercMenos40.AppearanceHeader.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.gridMercMenos40.Width = 75
        Me.gridPobMenos40.AppearanceHeader.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.gridPobMenos40.AppearanceHeader.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.gridPobMenos40.AppearanceHeader.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.gridPobMenos40.Width = 75
        colMerc40.AppearanceCell.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        colPob40.AppearanceCell.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        colPorcenMerc40.AppearanceCell.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        colPorcenPob40.AppearanceCell.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        colPorcenMerc40.OptionsColumn.ShowCaption = False
        colMerc40.OptionsColumn.ShowCaption = False
        colPorcenPob40.OptionsColumn.ShowCaption = False
        colPob40.OptionsColumn.ShowCaption = False
        colPorcenMerc40.AppearanceHeader.BackColor = Color.White
        colMerc40.AppearanceHeader.BackColor = Color.White
        colPorcenMerc40.AppearanceHeader.BorderColor = Color.Transparent
        colMerc40.AppearanceHeader.BorderColor = Color.Transparent
        colPorcenPob40.AppearanceHeader.BackColor = Color.White
        colPob40.AppearanceHeader.BackColor = Color.White
        colPorcenPob40.AppearanceHeader.BorderColor = Color.Transparent
        colPob40.AppearanceHeader.BorderColor = Color.Transparent
        'Menos 45
        Me.gridMenos45.AppearanceHeader.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.gridMenos45.AppearanceHeader.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.gridMenos45.AppearanceHeader.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.gridMercMenos45.AppearanceHeader.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.gridMercMenos45.AppearanceHeader.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.gridMercMenos45.AppearanceHeader.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        ' Raising the Tahoma size in this group's font lines would make its captions wider while
        ' this width stays at 75, so more caption text would be trimmed.
        Me.gridMercMenos45.Width = 75
        Me.gridPobMenos45.AppearanceHeader.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.gridPobMenos45.AppearanceHeader.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.gridPobMenos45.AppearanceHeader.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.gridPobMenos45.Width = 75
        colMerc45.AppearanceCell.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        colPob45.AppearanceCell.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        colPorcenMerc45.AppearanceCell.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        colPorcenPob45.AppearanceCell.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        colPorcenMerc45.OptionsColumn.ShowCaption = False
        colMerc45.OptionsColumn.ShowCaption = False
        colPorcenPob45.OptionsColumn.ShowCaption = False
        colPob45.OptionsColumn.ShowCaption = False
        colPorcenMerc45.AppearanceHeader.BackColor = Color.White
        colMerc45.AppearanceHeader.BackColor = Color.White
        colPorcenMerc45.AppearanceHeader.BorderColor = Color.Transparent
        colMerc45.AppearanceHeader.BorderColor = Color.Transparent
        colPorcenPob45.AppearanceHeader.BackColor = Color.White
        colPob45.AppearanceHeader.BackColor = Color.White
        colPorcenPob45.AppearanceHeader.BorderColor = Color.Transparent
        colPob45.AppearanceHeader.BorderColor = Color.Transparent
        'Menos 50
        Me.gridMenos50.AppearanceHeader.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.gridMenos50.AppearanceHeader.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.gridMenos50.AppearanceHeader.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.gridMercMenos50.AppearanceHeader.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.gridMercMenos50.AppearanceHeader.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.gridMercMenos50.AppearanceHeader.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.gridMercMenos50.Width = 75
        Me.gridPobMenos50.AppearanceHeader.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.gridPobMenos50.AppearanceHeader.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.gridPobMenos50.AppearanceHeader.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.gridPobMenos50.Width = 75
        ' Cell alignment goes through AppearanceCell, which shapes the data rows. The
        ' AppearanceHeader settings further down only touch the hidden column headers.
        colMerc50.AppearanceCell.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        colPob50.AppearanceCell.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        colPorcenMerc50.AppearanceCell.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        colPorcenPob50.AppearanceCell.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        colPorcenMerc50.OptionsColumn.ShowCaption = False
        colMerc50.OptionsColumn.ShowCaption = False
        colPorcenPob50.OptionsColumn.ShowCaption = False
        colPob50.OptionsColumn.ShowCaption = False
        colPorcenMerc50.AppearanceHeader.BackColor = Color.White
        colMerc50.AppearanceHeader.BackColor = Color.White
        colPorcenMerc50.AppearanceHeader.BorderColor = Color.Transparent
        colMerc50.AppearanceHeader.BorderColor = Color.Transparent
        colPorcenPob50.AppearanceHeader.BackColor = Color.White
        colPob50.AppearanceHeader.BackColor = Color.White
        colPorcenPob50.AppearanceHeader.BorderColor = Color.Transparent
        colPob50.AppearanceHeader.BorderColor = Color.Transparent
        'Menos 55
        Me.gridMenos55.AppearanceHeader.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.gridMenos55.AppearanceHeader.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.gridMenos55.AppearanceHeader.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.gridMercMenos55.AppearanceHeader.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.gridMercMenos55.AppearanceHeader.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.gridMercMenos55.AppearanceHeader.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.gridMercMenos55.Width = 75
        Me.gridPobMenos55.AppearanceHeader.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.gridPobMenos55.AppearanceHeader.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.gridPobMenos55.AppearanceHeader.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.gridPobMenos55.Width = 75
        colMerc55.AppearanceCell.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        colPob55.AppearanceCell.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        colPorcenMerc55.AppearanceCell.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        colPorcenPob55.AppearanceCell.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        colPorcenMerc55.OptionsColumn.ShowCaption = False
        colMerc55.OptionsColumn.ShowCaption = False
        colPorcenMerc55.AppearanceHeader.BackColor = Color.White
        colMerc55.AppearanceHeader.BackColor = Color.White
        colPorcenMerc55.AppearanceHeader.BorderColor = Color.Transparent
        colMerc55.AppearanceHeader.BorderColor = Color.Transparent
        ' In this group, the next one and the last, the merchandising pair is finished, captions
        ' and colours, before the population pair is touched. Each line sets a separate property,
        ' so the headers end up the same as in the earlier groups.
        colPorcenPob55.OptionsColumn.ShowCaption = False
        colPob55.OptionsColumn.ShowCaption = False
        colPorcenPob55.AppearanceHeader.BackColor = Color.White
        colPob55.AppearanceHeader.BackColor = Color.White
        colPorcenPob55.AppearanceHeader.BorderColor = Color.Transparent
        colPob55.AppearanceHeader.BorderColor = Color.Transparent
        'Menos 60
        Me.gridMenos60.AppearanceHeader.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        ' Under 60 is the last numbered group, and its columns still use the numeric suffix,
        ' colMerc60 and the rest.
        Me.gridMenos60.AppearanceHeader.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.gridMenos60.AppearanceHeader.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.gridMercMenos60.AppearanceHeader.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.gridMercMenos60.AppearanceHeader.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.gridMercMenos60.AppearanceHeader.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.gridMercMenos60.Width = 75
        Me.gridPobMenos60.AppearanceHeader.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.gridPobMenos60.AppearanceHeader.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.gridPobMenos60.AppearanceHeader.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.gridPobMenos60.Width = 75
        colMerc60.AppearanceCell.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        colPob60.AppearanceCell.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        colPorcenMerc60.AppearanceCell.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        colPorcenPob60.AppearanceCell.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        colPorcenMerc60.OptionsColumn.ShowCaption = False
        colMerc60.OptionsColumn.ShowCaption = False
        colPorcenMerc60.AppearanceHeader.BackColor = Color.White
        colMerc60.AppearanceHeader.BackColor = Color.White
        colPorcenMerc60.AppearanceHeader.BorderColor = Color.Transparent
        colMerc60.AppearanceHeader.BorderColor = Color.Transparent
        colPorcenPob60.OptionsColumn.ShowCaption = False
        colPob60.OptionsColumn.ShowCaption = False
        colPorcenPob60.AppearanceHeader.BackColor = Color.White
        colPob60.AppearanceHeader.BackColor = Color.White
        colPorcenPob60.AppearanceHeader.BorderColor = Color.Transparent
        colPob60.AppearanceHeader.BorderColor = Color.Transparent
        'Mas 60
        Me.gridMas60.AppearanceHeader.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        ' Over-60 is the last group and uses the same layout as the others.
        Me.gridMas60.AppearanceHeader.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        ' The band names also change from the MenosN form to Mas60 here: gridMas60, gridMercMas60
        ' and gridPobMas60.
        Me.gridMas60.AppearanceHeader.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.gridMercMas60.AppearanceHeader.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.gridMercMas60.AppearanceHeader.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.gridMercMas60.AppearanceHeader.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.gridMercMas60.Width = 75
        Me.gridPobMas60.AppearanceHeader.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.gridPobMas60.AppearanceHeader.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.gridPobMas60.AppearanceHeader.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.gridPobMas60.Width = 75
        ' The over-60 columns are named with a Mas60 suffix, such as colMercMas60 and
        ' colPorcenMercMas60, instead of a number. They do not follow the colMercN pattern of the
        ' other groups.
        colMercMas60.AppearanceCell.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        colPobMas60.AppearanceCell.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        colPorcenMercMas60.AppearanceCell.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        colPorcenPobMas60.AppearanceCell.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        colPorcenMercMas60.OptionsColumn.ShowCaption = False
        colMercMas60.OptionsColumn.ShowCaption = False
        colPorcenMercMas60.AppearanceHeader.BackColor = Color.White
        colMercMas60.AppearanceHeader.BackColor = Color.White
        colPorcenMercMas60.AppearanceHeader.BorderColor = Color.Transparent
        colMercMas60.AppearanceHeader.BorderColor = Color.Transparent
        colPorcenPobMas60.OptionsColumn.ShowCaption = False
        colPobMas60.OptionsColumn.ShowCaption = False
        colPorcenPobMas60.AppearanceHeader.BackColor = Color.White
        colPobMas60.AppearanceHeader.BackColor = Color.White
        colPorcenPobMas60.AppearanceHeader.BorderColor = Color.Transparent
        ' This is the last column styled. By this point all 52 distance columns have been centred,
        ' had their captions hidden and had their headers coloured.
        colPobMas60.AppearanceHeader.BorderColor = Color.Transparent
        'Totales
        GridBase.singleTotalSummary(advBandedGridView1, DevExpress.Data.SummaryItemType.Average, "PorcenMerc5", "{0:p2}")
        ' These calls request an Average summary for each percentage field. The footer therefore
        ' shows a plain mean over the grid's rows: every brand counts equally, and the mean is not
        ' weighted by market or population size. "{0:p2}" multiplies by 100 and keeps two
        ' decimals, so a stored 0.4567 shows as 45.67% in an English culture. The Porcen fields
        ' must hold fractions, because a stored 45.67 would show as 4,567.00%. Each field name
        ' given here must match a column name in the bound table exactly.
        GridBase.singleTotalSummary(advBandedGridView1, DevExpress.Data.SummaryItemType.Average, "PorcenPob5", "{0:p2}")
        ' The remaining calls follow the band order, merchandising first and then population for
        ' each group. That gives 26 Average summaries for the 13 groups. The count columns get no
        ' footer summary in this method.
        GridBase.singleTotalSummary(advBandedGridView1, DevExpress.Data.SummaryItemType.Average, "PorcenMerc10", "{0:p2}")
        ' A worked example of the plain mean: two brands holding 0.20 and 0.60 in PorcenPob10 give
        ' a footer of 40.00%, even if one brand covers far more population than the other.
        GridBase.singleTotalSummary(advBandedGridView1, DevExpress.Data.SummaryItemType.Average, "PorcenPob10", "{0:p2}")
        GridBase.singleTotalSummary(advBandedGridView1, DevExpress.Data.SummaryItemType.Average, "PorcenMerc15", "{0:p2}")
        GridBase.singleTotalSummary(advBandedGridView1, DevExpress.Data.SummaryItemType.Average, "PorcenPob15", "{0:p2}")
        GridBase.singleTotalSummary(advBandedGridView1, DevExpress.Data.SummaryItemType.Average, "PorcenMerc20", "{0:p2}")
        GridBase.singleTotalSummary(advBandedGridView1, DevExpress.Data.SummaryItemType.Average, "PorcenPob20", "{0:p2}")
        GridBase.singleTotalSummary(advBandedGridView1, DevExpress.Data.SummaryItemType.Average, "PorcenMerc25", "{0:p2}")
        GridBase.singleTotalSummary(advBandedGridView1, DevExpress.Data.SummaryItemType.Average, "PorcenPob25", "{0:p2}")
        GridBase.singleTotalSummary(advBandedGridView1, DevExpress.Data.SummaryItemType.Average, "PorcenMerc30", "{0:p2}")
        GridBase.singleTotalSummary(advBandedGridView1, DevExpress.Data.SummaryItemType.Average, "PorcenPob30", "{0:p2}")
        ' These calls run again on every reload, including each toggle of chkFormato, and use the
        ' same field names and format each time.
        GridBase.singleTotalSummary(advBandedGridView1, DevExpress.Data.SummaryItemType.Average, "PorcenMerc35", "{0:p2}")
        GridBase.singleTotalSummary(advBandedGridView1, DevExpress.Data.SummaryItemType.Average, "PorcenPob35", "{0:p2}")
        GridBase.singleTotalSummary(advBandedGridView1, DevExpress.Data.SummaryItemType.Average, "PorcenMerc40", "{0:p2}")
        GridBase.singleTotalSummary(advBandedGridView1, DevExpress.Data.SummaryItemType.Average, "PorcenPob40", "{0:p2}")
        GridBase.singleTotalSummary(advBandedGridView1, DevExpress.Data.SummaryItemType.Average, "PorcenMerc45", "{0:p2}")
        GridBase.singleTotalSummary(advBandedGridView1, DevExpress.Data.SummaryItemType.Average, "PorcenPob45", "{0:p2}")
        GridBase.singleTotalSummary(advBandedGridView1, DevExpress.Data.SummaryItemType.Average, "PorcenMerc50", "{0:p2}")
        GridBase.singleTotalSummary(advBandedGridView1, DevExpress.Data.SummaryItemType.Average, "PorcenPob50", "{0:p2}")
        GridBase.singleTotalSummary(advBandedGridView1, DevExpress.Data.SummaryItemType.Average, "PorcenMerc55", "{0:p2}")
        GridBase.singleTotalSummary(advBandedGridView1, DevExpress.Data.SummaryItemType.Average, "PorcenPob55", "{0:p2}")
        GridBase.singleTotalSummary(advBandedGridView1, DevExpress.Data.SummaryItemType.Average, "PorcenMerc60", "{0:p2}")
        GridBase.singleTotalSummary(advBandedGridView1, DevExpress.Data.SummaryItemType.Average, "PorcenPob60", "{0:p2}")
        ' The over-60 summaries pass the column's FieldName instead of a literal, so they follow
        ' the column if its field name changes. The 24 summaries above use fixed strings that have
        ' to be edited by hand to stay matched to the table's column names.
        GridBase.singleTotalSummary(advBandedGridView1, DevExpress.Data.SummaryItemType.Average, colPorcenMercMas60.FieldName, "{0:p2}")
        GridBase.singleTotalSummary(advBandedGridView1, DevExpress.Data.SummaryItemType.Average, colPorcenPobMas60.FieldName, "{0:p2}")
        ' Total summaries are only drawn in the footer, so the footer has to be on for the
        ' averages to be seen. It is switched on after the summaries are registered, and again on
        ' every reload.
        advBandedGridView1.OptionsView.ShowFooter = True

    End Sub
End Class
