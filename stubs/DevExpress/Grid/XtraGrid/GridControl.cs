// Stands in for DevExpress (DevExpress.XtraGrid.GridControl): a Windows Forms control that holds a data source
// and shows the rows of its main view in a hosted DataGridView; exports hand on to Export.TableExport.
using System;
using System.Collections;
using System.Collections.Generic;
using System.ComponentModel;
using System.Data;
using System.Drawing;
using System.Globalization;
using System.Windows.Forms;
using DevExpress.LookAndFeel;
using DevExpress.XtraEditors.Repository;
using DevExpress.XtraGrid.Views.Base;

namespace DevExpress.XtraGrid
{
    public class ViewCollection : List<BaseView>
    {
        public void AddRange(BaseView[] views) { base.AddRange(views); }
    }

    /// <summary>The record navigator under the grid: kept, not shown.</summary>
    public class ControlNavigator
    {
        public AnchorStyles Anchor { get; set; }
        public Padding Margin { get; set; }
        public bool Visible { get; set; }
    }

    public class GridControl : DevExpress.XtraEditors.Container.EditorContainer, ISupportInitialize
    {
        internal readonly DataGridView Table;
        internal readonly Label Caption;
        internal readonly Label Footer;
        object dataSource;
        string dataMember = "";
        BaseView mainView;
        int updating;

        public GridControl()
        {
            Table = new DataGridView
            {
                Dock = DockStyle.Fill,
                AutoGenerateColumns = false,
                AllowUserToAddRows = false,
                AllowUserToDeleteRows = false,
                RowHeadersWidth = 24,
                BackgroundColor = SystemColors.Window,
                SelectionMode = DataGridViewSelectionMode.FullRowSelect,
                MultiSelect = false,
            };
            Caption = new Label { Dock = DockStyle.Top, Visible = false, TextAlign = ContentAlignment.MiddleCenter, Height = 22 };
            Footer = new Label { Dock = DockStyle.Bottom, Visible = false, Height = 20, TextAlign = ContentAlignment.MiddleLeft };
            Table.KeyDown += (s, e) => ProcessGridKey?.Invoke(this, e);
            // the grid's own mouse and drag events: what happens on the table happens on the grid
            Table.Click += (s, e) => OnClick(e);
            Table.DoubleClick += (s, e) => OnDoubleClick(e);
            Table.MouseDown += (s, e) => OnMouseDown(ToGrid(e));
            Table.MouseUp += (s, e) => OnMouseUp(ToGrid(e));
            Table.DragEnter += (s, e) => OnDragEnter(e);
            Table.DragOver += (s, e) => OnDragOver(e);
            Table.DragDrop += (s, e) => OnDragDrop(e);
            Controls.Add(Table);
            Controls.Add(Caption);
            Controls.Add(Footer);
            Size = new Size(400, 200);
        }

        /// <summary>Mouse positions are given in the grid's coordinates (the table sits under the caption line, if shown).</summary>
        internal MouseEventArgs ToGrid(MouseEventArgs e)
        {
            if (!IsHandleCreated || !Table.IsHandleCreated) return e;
            var p = PointToClient(Table.PointToScreen(e.Location));
            return new MouseEventArgs(e.Button, e.Clicks, p.X, p.Y, e.Delta);
        }

        internal Point ToTable(Point p)
        {
            if (!IsHandleCreated || !Table.IsHandleCreated) return p;
            return Table.PointToClient(PointToScreen(p));
        }

        public override bool AllowDrop
        {
            get { return base.AllowDrop; }
            set { base.AllowDrop = value; Table.AllowDrop = value; }
        }

        public object DataSource
        {
            get { return dataSource; }
            set { dataSource = value; RefreshDataSource(); }
        }

        public string DataMember
        {
            get { return dataMember; }
            set { dataMember = value ?? ""; RefreshDataSource(); }
        }

        public BaseView MainView
        {
            get { return mainView; }
            set
            {
                mainView = value;
                if (value != null) { value.GridControl = this; if (!ViewCollection.Contains(value)) ViewCollection.Add(value); }
                RefreshDataSource();
            }
        }

        /// <summary>The main view as the view that shows rows (the parts read it as a GridView).</summary>

        public ViewCollection ViewCollection { get; } = new ViewCollection();
        public event KeyEventHandler ProcessGridKey;
        public ControlNavigator EmbeddedNavigator { get; } = new ControlNavigator();

        public void BeginInit() { updating++; }
        public void EndInit() { if (updating > 0) updating--; RefreshDataSource(); }
        public void BeginUpdate() { updating++; }
        public void EndUpdate() { if (updating > 0) updating--; RefreshDataSource(); }

        /// <summary>The rows of the data source, as a list the views index by row handle.</summary>
        internal IList ResolveList()
        {
            object src = dataSource;
            if (src is DataSet ds)
            {
                if (!string.IsNullOrEmpty(dataMember) && ds.Tables.Contains(dataMember)) src = ds.Tables[dataMember];
                else if (ds.Tables.Count > 0) src = ds.Tables[0];
                else return null;
            }
            if (src is DataTable dt) return dt.DefaultView;
            if (src is IListSource ls) return ls.GetList();
            if (src is IList list) return list;
            if (src is IEnumerable en && !(src is string))
            {
                var l = new ArrayList(); foreach (var o in en) l.Add(o); return l;
            }
            return null;
        }

        public void RefreshDataSource()
        {
            if (updating > 0) return;
            if (mainView is ColumnView cv) cv.Bind(ResolveList());
        }

        public override void Refresh()
        {
            if (mainView is ColumnView cv) cv.Reshow();
            base.Refresh();
        }


        // Exports write the rows and values the main view shows.
        public void ExportToXlsx(string filePath) { Export.TableExport.Xlsx(ShownTable(), filePath, MainTitle()); }
        /// <summary>
        /// The export options are ignored in this stub; DevExpress applies them to the XLSX file it
        /// writes.
        /// </summary>
        public void ExportToXlsx(string filePath, DevExpress.XtraPrinting.XlsxExportOptions options) { ExportToXlsx(filePath); }
        /// <summary>
        /// This stub passes the call to the same TableExport.Xlsx call as ExportToXlsx, whereas
        /// DevExpress writes the older XLS workbook format here.
        /// </summary>
        public void ExportToXls(string filePath) { Export.TableExport.Xlsx(ShownTable(), filePath, MainTitle()); }
        /// <summary>
        /// The export options are ignored in this stub, unlike DevExpress, which applies them to
        /// the XLS output.
        /// </summary>
        public void ExportToXls(string filePath, DevExpress.XtraPrinting.XlsExportOptions options) { ExportToXls(filePath); }
        public void ExportToCsv(string filePath) { Export.TableExport.Text(ShownTable(), filePath, CultureInfo.CurrentCulture.TextInfo.ListSeparator); }
        public void ExportToText(string filePath) { Export.TableExport.Text(ShownTable(), filePath, "\t"); }
        public void ExportToHtml(string filePath) { Export.TableExport.Html(ShownTable(), filePath, MainTitle()); }
        public void ExportToPdf(string filePath) { Export.TableExport.Pdf(ShownTable(), filePath, MainTitle()); }

        public void ShowRibbonPrintPreview() { Preview().ShowRibbonPreview(); }
        public void Print() { Preview().Print(); }

        DevExpress.XtraPrinting.PrintableComponentLink Preview()
        {
            return new DevExpress.XtraPrinting.PrintableComponentLink(new DevExpress.XtraPrinting.PrintingSystem()) { Component = this };
        }

        string MainTitle() { return (mainView as ColumnView)?.ShownCaption; }

        /// <summary>What the main view shows: the visible columns' captions and display texts.</summary>
        internal DataTable ShownTable()
        {
            var cv = mainView as ColumnView;
            return cv == null ? new DataTable() : cv.ShownTable();
        }
    }
}
