// Stands in for DevExpress (DevExpress.XtraGrid.Views.Grid, .BandedGrid, .Tile and hit info): the grid
// views; rows and values come from ColumnView, this adds their options, appearances, click/style events and bands.
using System;
using System.Collections.Generic;
using System.Collections.ObjectModel;
using System.ComponentModel;
using System.Drawing;
using System.Linq;
using System.Windows.Forms;
using DevExpress.Data;
using DevExpress.Utils;
using DevExpress.XtraGrid.Columns;
using DevExpress.XtraGrid.Views.Base;
using DevExpress.XtraGrid.Views.Grid.ViewInfo;

namespace DevExpress.XtraEditors
{
    /// <summary>
    /// GridView turns the hosted DataGridView's hit tests, cell formatting and clicks into
    /// DevExpress-style hit info and RowStyle, CustomDrawCell and RowCellClick events. ColumnView
    /// routes these through its virtual hooks. A banded view has no band header row, so it folds
    /// each band path into the column headers of the table's single header line.
    /// </summary>
    public enum FilterEditorViewMode { Visual, Text, VisualAndText, TextAndVisual }
}

namespace DevExpress.XtraGrid.Views.Grid
{
    public enum DrawFocusRectStyle { None, CellFocus, RowFocus, RowFullFocus }
    public enum GridMultiSelectMode { RowSelect, CellSelect, CheckBoxRowSelect }
    public enum GridEditingMode { Default, Inplace, EditForm, EditFormInplace, EditFormInplaceHideCurrentRow }
    public enum EditFormModifiedAction { Default, Save, Cancel, Ignore, Edit }
    public enum GroupFooterShowMode { Hidden, VisibleIfExpanded, VisibleAlways }

    public delegate void RowCellClickEventHandler(object sender, RowCellClickEventArgs e);
    public delegate void RowStyleEventHandler(object sender, RowStyleEventArgs e);
    public delegate void CustomSummaryEventHandler(object sender, DevExpress.Data.CustomSummaryEventArgs e);

    public class RowClickEventArgs : MouseEventArgs
    {
        public RowClickEventArgs(MouseButtons button, int clicks, int x, int y, int rowHandle)
            : base(button, clicks, x, y, 0) { RowHandle = rowHandle; }
        public int RowHandle { get; }
    }

    public class RowCellClickEventArgs : RowClickEventArgs
    {
        public RowCellClickEventArgs(MouseButtons button, int clicks, int x, int y, int rowHandle, GridColumn column, object cellValue)
            : base(button, clicks, x, y, rowHandle) { Column = column; CellValue = cellValue; }
        public GridColumn Column { get; }
        public object CellValue { get; }
        public bool Handled { get; set; }
    }

    public class RowStyleEventArgs : EventArgs
    {
        public RowStyleEventArgs(int rowHandle, AppearanceObject appearance) { RowHandle = rowHandle; Appearance = appearance; }
        public int RowHandle { get; }
        public AppearanceObject Appearance { get; }
    }

    public class GridViewAppearances
    {
        public AppearanceObject Row { get; } = new AppearanceObject();
        public AppearanceObject HeaderPanel { get; } = new AppearanceObject();
        public AppearanceObject ViewCaption { get; } = new AppearanceObject();
        public AppearanceObject EvenRow { get; } = new AppearanceObject();
        public AppearanceObject OddRow { get; } = new AppearanceObject();
    }

    public class GridOptionsView : ColumnViewOptionsView { }
    public class GridOptionsEditForm
    {
        public EditFormModifiedAction ActionOnModifiedRowChange { get; set; }
        public DefaultBoolean ShowOnDoubleClick { get; set; }
        public DefaultBoolean ShowOnEnterKey { get; set; }
        public DefaultBoolean ShowOnF2Key { get; set; }
        public string FormCaptionFormat { get; set; }
        public int EditFormColumnCount { get; set; } = 3;
        public int PopupEditFormWidth { get; set; }
    }

    public class GridOptionsDetail
    {
        public bool EnableMasterViewMode { get; set; } = true;
    }

    public class GridView : ColumnView
    {
        public GridView() { }
        public GridView(GridControl grid) { GridControl = grid; }

        public GridOptionsView OptionsView { get; } = new GridOptionsView();
        public GridOptionsEditForm OptionsEditForm { get; } = new GridOptionsEditForm();
        public GridOptionsDetail OptionsDetail { get; } = new GridOptionsDetail();
        public GridViewAppearances Appearance { get; } = new GridViewAppearances();
        /// <summary>
        /// FocusRectStyle, HorzScrollVisibility, DetailHeight, the panel and separator heights,
        /// PreviewFieldName, ShowPrintArea and ShowRowHeaders are only stored in this stub. Reshow
        /// never reads them when it builds the table, unlike DevExpress, which uses them to lay out
        /// and draw the view.
        /// </summary>
        public DrawFocusRectStyle FocusRectStyle { get; set; }
        public ScrollVisibility HorzScrollVisibility { get; set; }
        public int DetailHeight { get; set; }
        public int ColumnPanelRowHeight { get; set; }
        public int RowSeparatorHeight { get; set; }
        public string PreviewFieldName { get; set; }
        public bool ShowPrintArea { get; set; }
        public bool ShowRowHeaders { get; set; }
        public GridGroupSummaryItemCollection GroupSummary { get; } = new GridGroupSummaryItemCollection();

        public event RowCellClickEventHandler RowCellClick;
        public event RowStyleEventHandler RowStyle;
        public event CustomSummaryEventHandler CustomSummaryCalculate;
        public event RowCellCustomDrawEventHandler CustomDrawCell;

        internal override bool ShowHeaders { get { return OptionsView.ShowColumnHeaders; } }
        internal override bool AutoWidth { get { return OptionsView.ColumnAutoWidth; } }
        internal override bool ShowCaption { get { return OptionsView.ShowViewCaption; } }
        internal override bool FooterShown { get { return OptionsView.ShowFooter; } }

        public GridHitInfo CalcHitInfo(Point pt) { return CalcHitInfo(pt.X, pt.Y); }
        /// <summary>
        /// The row handle is the table's row index, and the DataGridView's own hit test decides the
        /// area. So footer, group panel and band areas are never reported, and anything other than
        /// a header, cell or row header becomes EmptyRow, unlike DevExpress, which reports each
        /// drawn area.
        /// </summary>
        public GridHitInfo CalcHitInfo(int x, int y)
        {
            var h = NewHitInfo();
            var t = GridControl?.Table;
            if (t == null) return h;
            var tp = GridControl.ToTable(new Point(x, y));
            var ht = t.HitTest(tp.X, tp.Y);
            if (ht.ColumnIndex >= 0) h.Column = t.Columns[ht.ColumnIndex].Tag as GridColumn;
            if (ht.Type == DataGridViewHitTestType.ColumnHeader) h.HitTest = GridHitTest.Column;
            else if (ht.Type == DataGridViewHitTestType.Cell) { h.HitTest = GridHitTest.RowCell; h.RowHandle = ht.RowIndex; }
            else if (ht.Type == DataGridViewHitTestType.RowHeader) { h.HitTest = GridHitTest.RowIndicator; h.RowHandle = ht.RowIndex; }
            else h.HitTest = GridHitTest.EmptyRow;
            OnHitInfo(h, ht);
            return h;
        }
        internal virtual GridHitInfo NewHitInfo() { return new GridHitInfo(); }
        internal virtual void OnHitInfo(GridHitInfo h, DataGridView.HitTestInfo ht) { }

        public int CalcColumnBestWidth(GridColumn column)
        {
            var t = GridControl?.Table;
            int w = 20;
            using (var g = t != null && t.IsHandleCreated ? t.CreateGraphics() : Graphics.FromImage(new Bitmap(1, 1)))
            {
                var f = t?.Font ?? Control.DefaultFont;
                w = Math.Max(w, (int)g.MeasureString(column.Caption ?? "", f).Width + 16);
                for (int i = 0; i < RowCount; i++) w = Math.Max(w, (int)g.MeasureString(GetRowCellDisplayText(i, column), f).Width + 10);
            }
            return w;
        }

        public GridCell[] GetSelectedCells()
        {
            var t = GridControl?.Table;
            var cells = new List<GridCell>();
            if (t != null)
                foreach (DataGridViewCell c in t.SelectedCells) cells.Add(new GridCell(c.RowIndex, t.Columns[c.ColumnIndex].Tag as GridColumn));
            if (cells.Count == 0 && IsValidRowHandle(FocusedRowHandle)) cells.Add(new GridCell(FocusedRowHandle, FocusedColumn));
            return cells.OrderBy(c => c.RowHandle).ToArray();
        }

        internal override void OnCellClick(int rowHandle, GridColumn column, int clicks)
        {
            var p = GridControl?.Table.PointToClient(Control.MousePosition) ?? Point.Empty;
            RowCellClick?.Invoke(this, new RowCellClickEventArgs(Control.MouseButtons == MouseButtons.None ? MouseButtons.Left : Control.MouseButtons, clicks, p.X, p.Y, rowHandle, column, GetRowCellValue(rowHandle, column)));
        }

        /// <summary>
        /// RowStyle is raised once per cell each time the table formats that cell, not once per
        /// painted row as in DevExpress. Each call gets a fresh appearance that holds at most the
        /// even or odd back colour, and only its back colour, fore colour and font reach the cell.
        /// </summary>
        internal override void OnCellStyle(int rowHandle, GridColumn column, DataGridViewCellStyle style)
        {
            var a = new AppearanceObject();
            if (OptionsView.EnableAppearanceEvenRow && rowHandle % 2 == 0 && Appearance.EvenRow.Options.UseBackColor) a.BackColor = Appearance.EvenRow.BackColor;
            if (OptionsView.EnableAppearanceOddRow && rowHandle % 2 == 1 && Appearance.OddRow.Options.UseBackColor) a.BackColor = Appearance.OddRow.BackColor;
            RowStyle?.Invoke(this, new RowStyleEventArgs(rowHandle, a));
            // CustomDrawCell gets a null Graphics and empty Bounds, and its Handled flag and
            // DisplayText are ignored, so a handler can only change the appearance. DevExpress
            // passes the cell's real bounds and drawing surface and skips default painting when
            // Handled is set.
            if (CustomDrawCell != null)
            {
                var e = new RowCellCustomDrawEventArgs(rowHandle, column, GetRowCellValue(rowHandle, column), GetRowCellDisplayText(rowHandle, column), a, Rectangle.Empty, null);
                CustomDrawCell(this, e);
            }
            if (a.Options.UseBackColor) style.BackColor = a.BackColor;
            if (a.Options.UseForeColor) style.ForeColor = a.ForeColor;
            if (a.Options.UseFont) style.Font = a.Font;
        }

        /// <summary>Runs CustomSummaryCalculate for a custom footer summary (start, each row, finalize).</summary>
        internal void RaiseCustomSummary(GridSummaryItem item)
        {
            if (CustomSummaryCalculate == null || building) return;
            building = true;
            try { Calculate(item); } finally { building = false; }
        }

        bool building;
        void Calculate(GridSummaryItem item)
        {
            var e = new DevExpress.Data.CustomSummaryEventArgs(item) { SummaryProcess = DevExpress.Data.CustomSummaryProcess.Start };
            CustomSummaryCalculate(this, e);
            for (int i = 0; i < RowCount; i++)
            {
                e.SummaryProcess = DevExpress.Data.CustomSummaryProcess.Calculate;
                e.RowHandle = i;
                e.FieldValue = GetRowCellValue(i, item.FieldName);
                CustomSummaryCalculate(this, e);
            }
            e.SummaryProcess = DevExpress.Data.CustomSummaryProcess.Finalize;
            CustomSummaryCalculate(this, e);
            item.SummaryValue = e.TotalValue;
        }
    }

    public class GridCell
    {
        public GridCell(int rowHandle, GridColumn column) { RowHandle = rowHandle; Column = column; }
        public int RowHandle { get; }
        public GridColumn Column { get; }
    }
}

namespace DevExpress.XtraGrid.Views.Grid.ViewInfo
{
    public enum GridHitTest { None, Column, RowCell, Row, RowIndicator, EmptyRow, Footer, GroupPanel, Band, BandPanel }

    public class GridHitInfo
    {
        public GridHitTest HitTest { get; internal set; }
        public int RowHandle { get; internal set; } = ColumnView.InvalidRowHandle;
        public GridColumn Column { get; internal set; }
    }
}

namespace DevExpress.Data
{
    public enum CustomSummaryProcess { Start, Calculate, Finalize }

    public class CustomSummaryEventArgs : EventArgs
    {
        public CustomSummaryEventArgs(object item) { Item = item; }
        public object Item { get; }
        public CustomSummaryProcess SummaryProcess { get; set; }
        public object FieldValue { get; set; }
        public object TotalValue { get; set; }
        public int RowHandle { get; set; }
    }
}

namespace DevExpress.XtraGrid.Views.BandedGrid
{
    using DevExpress.XtraGrid.Views.Grid;

    public class GridBandCollection : Collection<GridBand>
    {
        readonly BandedGridView view;
        readonly GridBand parent;
        internal GridBandCollection(BandedGridView view, GridBand parent) { this.view = view; this.parent = parent; }
        internal BandedGridView View { get { return view ?? parent?.View; } }
        public void AddRange(GridBand[] bands) { foreach (var b in bands) Add(b); }
        protected override void InsertItem(int index, GridBand item) { item.ParentBand = parent; item.Owner = this; base.InsertItem(index, item); View?.ColumnsChanged(); }
        protected override void ClearItems() { base.ClearItems(); View?.ColumnsChanged(); }
    }

    public class GridBandColumnCollection : Collection<BandedGridColumn>
    {
        readonly GridBand band;
        internal GridBandColumnCollection(GridBand band) { this.band = band; }
        protected override void InsertItem(int index, BandedGridColumn item)
        {
            item.OwnerBand?.Columns.Remove(item);
            item.OwnerBand = band;
            base.InsertItem(index, item);
            band.View?.ColumnsChanged();
        }
    }

    public class GridBand : Component
    {
        string caption = "";
        public GridBand()
        {
            Children = new GridBandCollection(null, this);
            Columns = new GridBandColumnCollection(this);
        }
        internal GridBandCollection Owner { get; set; }
        public GridBand ParentBand { get; internal set; }
        internal BandedGridView View { get { return Owner?.View; } }
        public string Name { get; set; }
        public string Caption { get { return caption; } set { caption = value ?? ""; View?.ColumnsChanged(); } }
        public bool Visible { get; set; } = true;
        public int VisibleIndex { get; set; }
        public int Width { get; set; }
        public FixedStyle Fixed { get; set; }
        public object Tag { get; set; }
        public AppearanceObject AppearanceHeader { get; } = new AppearanceObject();
        public GridBandCollection Children { get; }
        public GridBandColumnCollection Columns { get; }
        public bool HasChildren { get { return Children.Count > 0; } }
        public override string ToString() { return Caption; }
    }


    public class BandedGridColumn : GridColumn
    {
        public int RowIndex { get; set; }
        public GridBand OwnerBand { get; internal set; }
    }

    public class BandedGridView : GridView
    {
        public BandedGridView() { Bands = new GridBandCollection(this, null); }
        public BandedGridView(GridControl grid) : this() { GridControl = grid; }
        public GridBandCollection Bands { get; }
        /// <summary>
        /// Clicking a header does not sort in this banded view, unlike a DevExpress banded view,
        /// where a column header click sorts by that column.
        /// </summary>
        internal override bool HeaderSorts { get { return false; } }

        internal IEnumerable<GridBand> LeafBands(IEnumerable<GridBand> bands)
        {
            foreach (var b in bands.Where(x => x.Visible).OrderBy(x => x.VisibleIndex))
            {
                if (b.HasChildren) foreach (var c in LeafBands(b.Children)) yield return c;
                else yield return b;
            }
        }

        /// <summary>Columns in band order (a band's columns by row, then position); columns of no band follow.</summary>
        internal override IEnumerable<GridColumn> OrderedColumns()
        {
            var done = new HashSet<GridColumn>();
            var list = new List<GridColumn>();
            foreach (var b in LeafBands(Bands))
                foreach (var c in b.Columns.Where(c => c.Visible).OrderBy(c => c.RowIndex).ThenBy(c => c.VisibleIndex))
                    if (done.Add(c)) list.Add(c);
            list.AddRange(base.OrderedColumns().Where(c => !done.Contains(c) && !(c is BandedGridColumn bc && bc.OwnerBand != null)));
            return list;
        }

        /// <summary>A column's header is its band path followed by its own caption.</summary>
        internal override string HeaderOf(GridColumn c)
        {
            // Bands get no header row of their own here, unlike DevExpress, which draws them above
            // the columns. For example, band "Sales" with child band "Q1" and column "Net" gives
            // the header "Sales / Q1 / Net", and just "Sales / Q1" when ShowColumnHeaders is off.
            var parts = new List<string>();
            for (var b = (c as BandedGridColumn)?.OwnerBand; b != null; b = b.ParentBand)
                if (!string.IsNullOrEmpty(b.Caption)) parts.Insert(0, b.Caption);
            string own = OptionsView.ShowColumnHeaders ? base.HeaderOf(c) : "";
            if (!string.IsNullOrEmpty(own)) parts.Add(own);
            return string.Join(" / ", parts);
        }

        internal override GridHitInfo NewHitInfo() { return new ViewInfo.BandedGridHitInfo(); }
        internal override void OnHitInfo(GridHitInfo h, DataGridView.HitTestInfo ht)
        {
            var bh = (ViewInfo.BandedGridHitInfo)h;
            if (h.HitTest == GridHitTest.Column && h.Column is BandedGridColumn bc && bc.OwnerBand != null)
            {
                bh.Band = bc.OwnerBand;
                while (bh.Band.ParentBand != null && !bc.OptionsColumn.ShowCaption && string.IsNullOrEmpty(bh.Band.Caption)) bh.Band = bh.Band.ParentBand;
            }
        }
    }

    public class AdvBandedGridView : BandedGridView
    {
        public AdvBandedGridView() { }
        public AdvBandedGridView(GridControl grid) : base(grid) { }
    }
}

namespace DevExpress.XtraGrid.Views.BandedGrid.ViewInfo
{
    using DevExpress.XtraGrid.Views.Grid.ViewInfo;

    public class BandedGridHitInfo : GridHitInfo
    {
        public GridBand Band { get; internal set; }
        /// <summary>Band headers are drawn in the column header line here, so a header hit is a band-panel hit.</summary>
        public bool InBandPanel { get { return Band != null; } }
    }
}

namespace DevExpress.XtraGrid.Columns
{
    public class TileViewColumn : GridColumn { }
}

namespace DevExpress.XtraGrid.Views.Tile
{
    using DevExpress.XtraEditors;
    using DevExpress.XtraGrid.Views.Tile.ViewInfo;

    public class TileViewItemElementAppearances
    {
        public AppearanceObject Normal { get; } = new AppearanceObject();
        public AppearanceObject Hovered { get; } = new AppearanceObject();
    }

    /// <summary>An element of the tile template: shows the value of its column.</summary>
    public class TileViewItemElement
    {
        public GridColumn Column { get; set; }
        public string Text { get; set; }
        public TileViewItemElementAppearances Appearance { get; } = new TileViewItemElementAppearances();
        public DefaultBoolean AnimateTransition { get; set; }
        public int Height { get; set; }
        public int Width { get; set; }
        public int MaxWidth { get; set; }
        public int ImageToTextIndent { get; set; }
        public bool StretchHorizontal { get; set; }
        public bool StretchVertical { get; set; }
        public TileItemContentAlignment TextAlignment { get; set; }
        public Point TextLocation { get; set; }
    }

    public class TileViewItemElementCollection : List<TileViewItemElement> { }

    public class TileViewOptionsTiles
    {
        public bool AllowItemHover { get; set; }
        public int ColumnCount { get; set; }
        public int RowCount { get; set; }
        public int IndentBetweenItems { get; set; }
        public HorzAlignment HorizontalContentAlignment { get; set; }
        public Padding ItemPadding { get; set; }
        public Size ItemSize { get; set; }
        public Orientation Orientation { get; set; }
        public Padding Padding { get; set; }
        public bool ShowGroupText { get; set; } = true;
    }

    /// <summary>A view that shows each row as a tile: here a row of the grid with the template's column values.</summary>
    public class TileView : ColumnView
    {
        public TileViewOptionsTiles OptionsTiles { get; } = new TileViewOptionsTiles();
        public ColumnViewOptionsView OptionsView { get; } = new ColumnViewOptionsView();
        public TileViewItemElementCollection TileTemplate { get; } = new TileViewItemElementCollection();
        public bool AnimateArrival { get; set; }
        internal override bool ShowHeaders { get { return false; } }
        internal override bool AutoWidth { get { return true; } }

        public TileViewHitInfo CalcHitInfo(Point pt)
        {
            var h = new TileViewHitInfo();
            var t = GridControl?.Table;
            if (t == null) return h;
            var tp = GridControl.ToTable(pt);
            var ht = t.HitTest(tp.X, tp.Y);
            if (ht.Type == DataGridViewHitTestType.Cell && ht.RowIndex >= 0 && ht.RowIndex < RowCount)
            {
                h.RowHandle = ht.RowIndex;
                var el = TileTemplate.FirstOrDefault(e => e.Column != null);
                var col = el?.Column ?? VisibleColumns.FirstOrDefault();
                h.Item = new TileItem { Text = Convert.ToString(GetRowCellValue(ht.RowIndex, col)) };
            }
            return h;
        }
    }
}

namespace DevExpress.XtraGrid.Views.Tile.ViewInfo
{
    public class TileViewHitInfo
    {
        public int RowHandle { get; internal set; } = DevExpress.XtraGrid.Views.Base.ColumnView.InvalidRowHandle;
        public DevExpress.XtraEditors.TileItem Item { get; internal set; }
        public bool InItem { get { return Item != null; } }
    }
}
