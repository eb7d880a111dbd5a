// Stand-in for DevExpress.DashboardWin.DashboardViewer (DevExpress Dashboard for WinForms):
// LoadDashboard reads the dashboard XML it is given and lays out one control per dashboard item
// (a chart for Chart/Pie items, a grid for Grid items, a map for map items, a caption otherwise),
// raising DashboardItemControlUpdated for each. The items' data sources (web services) are not
// queried.
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Drawing;
using System.IO;
using System.Linq;
using System.Windows.Forms;
using System.Xml.Linq;
using DevExpress.Utils;

namespace DevExpress.DashboardWin
{
    public class DashboardItemControlEventArgs : EventArgs
    {
        internal DashboardItemControlEventArgs(string name, Control control) { DashboardItemName = name; Control = control; }
        public string DashboardItemName { get; }
        internal Control Control { get; }
        public DevExpress.XtraCharts.ChartControl ChartControl => Control as DevExpress.XtraCharts.ChartControl;
        public DevExpress.XtraGrid.GridControl GridControl => Control as DevExpress.XtraGrid.GridControl;
        public DevExpress.XtraMap.MapControl MapControl => Control as DevExpress.XtraMap.MapControl;
    }

    public delegate void DashboardItemControlCreatedEventHandler(object sender, DashboardItemControlEventArgs e);

    public class DashboardViewer : Control, ISupportInitialize
    {
        readonly FlowLayoutPanel items = new FlowLayoutPanel { Dock = DockStyle.Fill, AutoScroll = true };

        public DashboardViewer() { Controls.Add(items); }
        public DashboardViewer(IContainer container) : this() { container?.Add(this); }

        public AppearanceObject Appearance { get; } = new AppearanceObject();

        /// <summary>The title of the loaded dashboard.</summary>
        public string DashboardTitle { get; private set; } = "";

        public event DashboardItemControlCreatedEventHandler DashboardItemControlUpdated;

        public void LoadDashboard(Stream stream)
        {
            var doc = XDocument.Load(stream);
            DashboardTitle = (string)doc.Root?.Element("Title")?.Attribute("Text") ?? "";
            items.Controls.Clear();
            var created = new List<DashboardItemControlEventArgs>();
            foreach (var item in doc.Root?.Element("Items")?.Elements() ?? Enumerable.Empty<XElement>())
            {
                string name = (string)item.Attribute("ComponentName") ?? item.Name.LocalName;
                string kind = item.Name.LocalName;
                Control control;
                if (kind == "Chart" || kind == "Pie")
                {
                    var chart = new DevExpress.XtraCharts.ChartControl();
                    chart.Titles.Add(new DevExpress.XtraCharts.ChartTitle { Text = (string)item.Attribute("Name") ?? name });
                    control = chart;
                }
                else if (kind == "Grid") control = new DevExpress.XtraGrid.GridControl();
                else if (kind.EndsWith("Map")) control = new DevExpress.XtraMap.MapControl();
                else control = new Label { Text = (string)item.Attribute("Name") ?? name };
                control.Name = name;
                control.Size = new Size(360, 240);
                items.Controls.Add(control);
                created.Add(new DashboardItemControlEventArgs(name, control));
            }
            foreach (var e in created) DashboardItemControlUpdated?.Invoke(this, e);
        }

        public void BeginInit() { }
        public void EndInit() { }
    }
}
