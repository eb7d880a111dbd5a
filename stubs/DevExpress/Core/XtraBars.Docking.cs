// Stands in for DevExpress (DevExpress.XtraBars.Docking, .Docking2010): dock panels become docked
// Windows Forms panels of the form; a tabbed view shows its documents as the pages of a TabControl.
// Written from the parts' calls.
using System;
using System.Collections.Generic;
using System.Collections.ObjectModel;
using System.ComponentModel;
using System.Drawing;
using System.Linq;
using System.Windows.Forms;
using DevExpress.Utils;

namespace DevExpress.XtraBars.Docking
{
    public enum DockingStyle { Float, Top, Bottom, Left, Right, Fill }
    public enum DockVisibility { Visible, Hidden, AutoHide }

    /// <summary>The client area of a dock panel.</summary>
    public class ControlContainer : Panel { }

    public class DockPanelOptions
    {
        /// <summary>
        /// Only stored: in this stub the caption is a plain label with no close button. A
        /// DevExpress dock panel shows a close button in its caption while this is true.
        /// </summary>
        public bool ShowCloseButton { get; set; } = true;
    }

    /// <summary>A panel docked to a side of the form, with its caption above its ControlContainer.</summary>
    public class DockPanel : Panel
    {
        readonly Label caption = new Label { Dock = DockStyle.Top, Height = 20, BackColor = SystemColors.ActiveCaption, ForeColor = SystemColors.ActiveCaptionText, TextAlign = ContentAlignment.MiddleLeft };
        DockingStyle dock = DockingStyle.Left; DockVisibility visibility = DockVisibility.Visible;
        public DockPanel() { Controls.Add(caption); }
        public override string Text { get { return caption.Text; } set { caption.Text = value; } }
        public new DockingStyle Dock
        {
            get { return dock; }
            // Float maps to DockStyle.None, so a floating panel stays inside its parent at its
            // current bounds. DevExpress instead moves a floating panel into its own float window,
            // placed and sized by FloatLocation and FloatSize.
            set { dock = value; base.Dock = value == DockingStyle.Top ? DockStyle.Top : value == DockingStyle.Bottom ? DockStyle.Bottom : value == DockingStyle.Right ? DockStyle.Right : value == DockingStyle.Fill ? DockStyle.Fill : value == DockingStyle.Float ? DockStyle.None : DockStyle.Left; }
        }
        public Guid ID { get; set; }
        public DockPanelOptions Options { get; } = new DockPanelOptions();
        public Size OriginalSize { get; set; }
        public Point FloatLocation { get; set; }
        public Size FloatSize { get; set; }
        public int SavedIndex { get; set; }
        public DockingStyle SavedDock { get; set; }
        public bool SavedMdiDocument { get; set; }
        public bool DockedAsTabbedDocument { get { return !caption.Visible; } set { caption.Visible = !value; } }
        public DockManager DockManager { get; internal set; }
        public ControlContainer ControlContainer { get { return Controls.OfType<ControlContainer>().FirstOrDefault(); } }
        public DockVisibility Visibility
        {
            get { return visibility; }
            // In this stub, AutoHide leaves the panel shown and docked, the same as Visible. In
            // DevExpress, an auto-hidden panel collapses to a tab on the form's edge and slides
            // out when needed.
            set { visibility = value; base.Visible = value != DockVisibility.Hidden; }
        }
        public int Index { get { return Parent == null ? -1 : Parent.Controls.GetChildIndex(this); } set { Parent?.Controls.SetChildIndex(this, value); } }
        /// <summary>Docks this panel to a side of another panel's place.</summary>
        public void DockTo(DockPanel panel, DockingStyle dock)
        {
            // The moved panel joins the target's parent and docks against a side of that parent,
            // at the target's child index. No split container is made here, whereas DevExpress
            // divides the target panel's own area between the two panels.
            var host = panel.Parent;
            if (host == null) return;
            if (Parent != host) host.Controls.Add(this);
            Dock = dock;
            host.Controls.SetChildIndex(this, host.Controls.GetChildIndex(panel));
        }
        public void DockTo(DockingStyle dock) { Dock = dock; }
        protected override void OnControlAdded(ControlEventArgs e)
        {
            base.OnControlAdded(e);
            if (e.Control is ControlContainer c) { c.Dock = DockStyle.Fill; c.BringToFront(); }
            if (e.Control is DockPanel) { caption.Visible = false; UpdateFromChildren(); }
        }
        // A panel that holds other panels shows while one of them does.
        bool requested = true;
        protected override void SetVisibleCore(bool value)
        {
            // A panel hidden in the designer is recorded at 0 x 0 with its size in OriginalSize: it shows at that size,
            // and as long as the side of the form it docks to, so that its controls load laid out (a list box with no
            // height scrolls past its items as it selects one).
            if (value && Size.IsEmpty && !OriginalSize.IsEmpty) Size = OriginalSize;
            if (value && Parent != null && (dock == DockingStyle.Left || dock == DockingStyle.Right)) Height = Parent.ClientSize.Height;
            if (value && Parent != null && (dock == DockingStyle.Top || dock == DockingStyle.Bottom)) Width = Parent.ClientSize.Width;
            requested = value;
            var children = Controls.OfType<DockPanel>().ToList();
            base.SetVisibleCore(value && (children.Count == 0 || children.Any(p => p.requested)));
            (Parent as DockPanel)?.UpdateFromChildren();
        }
        void UpdateFromChildren() { SetVisibleCore(requested); }
    }

    public class DockPanelCollection : Collection<DockPanel>
    {
        public void AddRange(DockPanel[] panels) { foreach (var p in panels) Add(p); }
        public DockPanel this[string name] { get { return this.FirstOrDefault(p => p.Name == name); } }
    }

    /// <summary>Places its root panels on the form at EndInit.</summary>
    public class DockManager : Component, ISupportInitialize
    {
        public DockManager() { }
        public DockManager(IContainer container) { container?.Add(this); }
        public ContainerControl Form { get; set; }
        public BarAndDockingController Controller { get; set; }
        public DockPanelCollection RootPanels { get; } = new DockPanelCollection();
        public DockPanelCollection HiddenPanels { get; } = new DockPanelCollection();
        public DockPanelCollection Panels { get { var all = new DockPanelCollection(); foreach (var p in RootPanels.Concat(HiddenPanels)) all.Add(p); return all; } }
        public List<string> TopZIndexControls { get; } = new List<string>();
        public object MenuManager { get; set; }
        public void BeginInit() { }
        public void EndInit()
        {
            if (Form == null) return;
            foreach (var p in RootPanels.Concat(HiddenPanels))
            {
                p.DockManager = this;
                if (p.Parent == null) Form.Controls.Add(p);
                if (HiddenPanels.Contains(p)) p.Visibility = DockVisibility.Hidden;
            }
            // The controls of the types named here (bar dock controls, tile nav panes...) keep the outer edges: they dock before the panels.
            foreach (var c in Form.Controls.Cast<Control>().Where(c => TopZIndexControls.Contains(c.GetType().FullName) || TopZIndexControls.Contains(c.GetType().BaseType?.FullName)).ToList()) c.SendToBack();
        }
        public DockPanel AddPanel(DockingStyle dock) { var p = new DockPanel { Dock = dock, DockManager = this }; RootPanels.Add(p); Form?.Controls.Add(p); return p; }
    }
}

namespace DevExpress.XtraBars.Docking2010.Views
{
    public enum DockingViewStyle { Classic, Light, ClassicDW }

    /// <summary>A document of a view: a control shown as one page.</summary>
    public class BaseDocument : Component, ISupportInitialize
    {
        public void BeginInit() { }
        public void EndInit() { }
        public BaseDocument() { }
        public BaseDocument(IContainer container) { container?.Add(this); }
        string caption = "";
        internal TabPage Page;
        public string Caption { get { return caption; } set { caption = value ?? ""; if (Page != null) Page.Text = caption; } }
        public Control Control { get; internal set; }
        public string ControlName { get; set; }
        public Point FloatLocation { get; set; }
        public Size FloatSize { get; set; }
        public Image Image { get; set; }
        public object Tag { get; set; }
        public DocumentProperties Properties { get; } = new DocumentProperties();
        public void BeginUpdate() { }
        public void EndUpdate() { }
    }
    public class DocumentProperties
    {
        public DefaultBoolean AllowClose { get; set; }
        public DefaultBoolean AllowFloat { get; set; }
        public DefaultBoolean AllowFloatOnDoubleClick { get; set; }
    }

    public class BaseDocumentCollection : Collection<BaseDocument>
    {
        internal event EventHandler<BaseDocument> Added;
        protected override void InsertItem(int index, BaseDocument item) { base.InsertItem(index, item); Added?.Invoke(this, item); }
        public void AddRange(BaseDocument[] docs) { foreach (var d in docs) Add(d); }
    }

    public class ViewController
    {
        readonly BaseView view;
        internal ViewController(BaseView view) { this.view = view; }
        public DocumentManager Manager { get { return view.Manager; } }
        public bool Activate(BaseDocument document) { return view.Activate(document); }
    }

    /// <summary>A view: lays out the documents of a DocumentManager.</summary>
    public class BaseView : Component, ISupportInitialize
    {
        public BaseView() { Controller = new ViewController(this); Documents.Added += (s, d) => OnDocumentAdded(d); }
        public BaseView(IContainer container) : this() { container?.Add(this); }
        public DocumentManager Manager { get; internal set; }
        public BaseDocumentCollection Documents { get; } = new BaseDocumentCollection();
        public ViewController Controller { get; private set; }
        public DevExpress.LookAndFeel.UserLookAndFeel LookAndFeel { get; } = new DevExpress.LookAndFeel.UserLookAndFeel();
        public AppearanceObject Appearance { get; } = new AppearanceObject();
        public void BeginInit() { }
        public void EndInit() { }
        public void BeginUpdate() { }
        public void EndUpdate() { }
        public BaseDocument AddDocument(Control control) { return AddDocument(control, null); }
        public virtual BaseDocument AddDocument(Control control, string caption)
        {
            var d = new BaseDocument { Control = control, Caption = caption ?? control.Text };
            Documents.Add(d);
            return d;
        }
        internal virtual void OnDocumentAdded(BaseDocument d) { }
        internal virtual bool Activate(BaseDocument d) { return true; }
        internal virtual void Attach(Control container) { }
    }

    public class BaseViewCollection : Collection<BaseView>
    {
        public void AddRange(BaseView[] views) { foreach (var v in views) Add(v); }
    }
}

namespace DevExpress.XtraBars.Docking2010.Views.Tabbed
{
    public class Document : DevExpress.XtraBars.Docking2010.Views.BaseDocument
    {
        public Document() { }
        public Document(IContainer container) : base(container) { }
    }

    public class DocumentGroup : Component, ISupportInitialize
    {
        public void BeginInit() { }
        public void EndInit() { }
        public DocumentGroup() { }
        public DocumentGroup(IContainer container) { container?.Add(this); }
        public DocumentCollection Items { get; } = new DocumentCollection();
    }
    public class DocumentCollection : Collection<Document>
    {
        public void AddRange(Document[] docs) { foreach (var d in docs) Add(d); }
    }
    public class DocumentGroupCollection : Collection<DocumentGroup>
    {
        public void AddRange(DocumentGroup[] groups) { foreach (var g in groups) Add(g); }
    }

    public class DocumentGroupProperties
    {
        public DevExpress.XtraTabbedMdi.CloseTabOnMiddleClick CloseTabOnMiddleClick { get; set; }
        public bool ShowDocumentSelectorButton { get; set; } = true;
        public bool ShowTabHeader { get; set; } = true;
    }

    public class DockingContainer
    {
        public DocumentGroup Element { get; set; }
        public DockingContainerCollection Nodes { get; } = new DockingContainerCollection();
    }
    public class DockingContainerCollection : Collection<DockingContainer>
    {
        public void AddRange(DockingContainer[] nodes) { foreach (var n in nodes) Add(n); }
    }

    /// <summary>Shows the documents as the pages of a TabControl that fills the manager's container.</summary>
    public class TabbedView : DevExpress.XtraBars.Docking2010.Views.BaseView
    {
        readonly TabControl tabs = new TabControl { Dock = DockStyle.Fill };
        public TabbedView() { tabs.SelectedIndexChanged += (s, e) => { var d = Documents.FirstOrDefault(x => x.Page == tabs.SelectedTab); if (d != null) base.Activate(d); }; }
        public TabbedView(IContainer container) : this() { container?.Add(this); }
        /// <summary>
        /// DocumentGroups and RootContainer are only stored: Show puts every document on the one
        /// TabControl. DevExpress gives each document group its own tab strip.
        /// </summary>
        public DocumentGroupCollection DocumentGroups { get; } = new DocumentGroupCollection();
        public DockingContainer RootContainer { get; } = new DockingContainer();
        public DevExpress.XtraBars.Docking2010.Views.DocumentProperties DocumentProperties { get; } = new DevExpress.XtraBars.Docking2010.Views.DocumentProperties();
        public DocumentGroupProperties DocumentGroupProperties { get; } = new DocumentGroupProperties();
        internal override void Attach(Control container)
        {
            if (tabs.Parent == null) { container.Controls.Add(tabs); tabs.BringToFront(); }
            foreach (var d in Documents) Show(d);
        }
        internal override void OnDocumentAdded(DevExpress.XtraBars.Docking2010.Views.BaseDocument d) { Show(d); }
        void Show(DevExpress.XtraBars.Docking2010.Views.BaseDocument d)
        {
            if (d.Page != null) return;
            if (d.Control == null && !string.IsNullOrEmpty(d.ControlName) && Manager?.ContainerControl != null)
                d.Control = Manager.ContainerControl.Controls.Find(d.ControlName, true).FirstOrDefault();
            if (d.Control == null) return;
            d.Page = new TabPage(d.Caption);
            if (d.Control is Form f) { f.TopLevel = false; f.FormBorderStyle = FormBorderStyle.None; f.Visible = true; }
            d.Control.Dock = DockStyle.Fill;
            d.Page.Controls.Add(d.Control);
            tabs.TabPages.Add(d.Page);
        }
        internal override bool Activate(DevExpress.XtraBars.Docking2010.Views.BaseDocument d)
        {
            if (d?.Page != null) tabs.SelectedTab = d.Page;
            return base.Activate(d);
        }
    }
}

namespace DevExpress.XtraTabbedMdi
{
    public enum CloseTabOnMiddleClick { Never, OnMouseDown, OnMouseUp }
}

namespace DevExpress.XtraBars.Docking2010.Views.NoDocuments
{
    public class NoDocumentsView : DevExpress.XtraBars.Docking2010.Views.BaseView
    {
        public NoDocumentsView() { }
        public NoDocumentsView(IContainer container) : base(container) { }
    }
}

namespace DevExpress.XtraBars.Docking2010
{
    /// <summary>Shows documents in its container through its View.</summary>
    public class DocumentManager : Component, ISupportInitialize
    {
        DevExpress.XtraBars.Docking2010.Views.BaseView view; Control container;
        public DocumentManager() { }
        public DocumentManager(IContainer container) { container?.Add(this); }
        public Control ContainerControl { get { return container; } set { container = value; Attach(); } }
        public Control ClientControl { get; set; }
        public DevExpress.XtraBars.Docking2010.Views.BaseView View { get { return view; } set { view = value; if (view != null) view.Manager = this; Attach(); } }
        public DevExpress.XtraBars.Docking2010.Views.BaseViewCollection ViewCollection { get; } = new DevExpress.XtraBars.Docking2010.Views.BaseViewCollection();
        public BarAndDockingController BarAndDockingController { get; set; }
        public object MenuManager { get; set; }
        public void BeginInit() { }
        public void EndInit() { Attach(); }
        void Attach() { if (view != null && container != null) view.Attach(container); }
        public DevExpress.XtraBars.Docking2010.Views.BaseDocument GetDocument(Control control) { return view?.Documents.FirstOrDefault(d => d.Control == control); }
    }
}
