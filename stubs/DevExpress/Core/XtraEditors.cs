// Stands in for DevExpress (DevExpress.XtraEditors): forms, buttons, labels, panels and editors. Each
// derives from the Windows Forms control it plays and really holds its value; written from the parts' calls.
using System;
using System.Collections;
using System.Collections.Generic;
using System.ComponentModel;
using System.Data;
using System.Drawing;
using System.Windows.Forms;
using DevExpress.LookAndFeel;
using DevExpress.Utils;
using DevExpress.XtraEditors.Controls;
using DevExpress.XtraEditors.Repository;

namespace DevExpress.XtraEditors
{
    public enum LabelAutoSizeMode { Default, None, Horizontal, Vertical }
    public enum LabelLineOrientation { Default, Horizontal, Vertical }
    public enum LineLocation { Default, Top, Bottom, Left, Right, Center }
    public enum ImageAlignToText { None, LeftTop, LeftCenter, LeftBottom, RightTop, RightCenter, RightBottom, TopLeft, TopCenter, TopRight, BottomLeft, BottomCenter, BottomRight }
    public enum FormBorderEffect { Default, None, Shadow, Glow }
    public enum HotTrackSelectMode { SelectItemOnHotTrack, SelectItemOnHotTrackEx, SelectItemOnClick }
    public enum PopupFilterMode { Default, StartsWith, Contains }
    public enum SplitPanelVisibility { Both, Panel1, Panel2 }

    /// <summary>Applies an appearance to a Windows Forms control.</summary>
    internal static class Look
    {
        public static void Apply(Control c, AppearanceObject a)
        {
            if (a.HasFont && a.Options.UseFont) c.Font = a.Font;
            try { if (!a.BackColor.IsEmpty && a.Options.UseBackColor) c.BackColor = a.BackColor; } catch (ArgumentException) { }
            if (!a.ForeColor.IsEmpty && a.Options.UseForeColor) c.ForeColor = a.ForeColor;
        }
        public static HorizontalAlignment Horz(HorzAlignment h)
        {
            return h == HorzAlignment.Center ? HorizontalAlignment.Center : h == HorzAlignment.Far ? HorizontalAlignment.Right : HorizontalAlignment.Left;
        }
        public static ContentAlignment Image(ImageLocation l)
        {
            switch (l)
            {
                case ImageLocation.TopCenter: return ContentAlignment.TopCenter;
                case ImageLocation.TopLeft: return ContentAlignment.TopLeft;
                case ImageLocation.TopRight: return ContentAlignment.TopRight;
                case ImageLocation.MiddleLeft: return ContentAlignment.MiddleLeft;
                case ImageLocation.MiddleRight: return ContentAlignment.MiddleRight;
                case ImageLocation.BottomCenter: return ContentAlignment.BottomCenter;
                case ImageLocation.BottomLeft: return ContentAlignment.BottomLeft;
                case ImageLocation.BottomRight: return ContentAlignment.BottomRight;
                case ImageLocation.Default: return ContentAlignment.MiddleLeft;
                default: return ContentAlignment.MiddleCenter;
            }
        }
        static readonly ToolTip tips = new ToolTip();
        /// <summary>Shows a control's ToolTip, or else its SuperTip's text, when the mouse rests on it.</summary>
        public static void Tip(Control c, string text, SuperToolTip super) { tips.SetToolTip(c, !string.IsNullOrEmpty(text) ? text : super?.ToString()); }
        public static bool Same(object a, object b)
        {
            if (a == null || a is DBNull) return b == null || b is DBNull;
            if (b == null || b is DBNull) return false;
            return Equals(a, b) || a.ToString() == b.ToString();
        }
    }

    public class XtraForm : Form
    {
        public XtraForm() { IconOptions = new FormIconOptions(this); }
        public FormIconOptions IconOptions { get; private set; }
        public UserLookAndFeel LookAndFeel { get; } = new UserLookAndFeel();
        public AppearanceObject Appearance { get; } = new AppearanceObject();
        /// <summary>
        /// Stored only: no shadow or glow is drawn around the form, unlike DevExpress, which draws
        /// the chosen effect.
        /// </summary>
        public FormBorderEffect FormBorderEffect { get; set; }
        /// <summary>The form's background image and its layout, as the designer stores them.</summary>
        public Image BackgroundImageStore { get { return BackgroundImage; } set { BackgroundImage = value; } }
        public ImageLayout BackgroundImageLayoutStore { get { return BackgroundImageLayout; } set { BackgroundImageLayout = value; } }
    }
    /// <summary>The form's icon, as the designer sets it.</summary>
    public class FormIconOptions
    {
        readonly Form owner;
        internal FormIconOptions(Form owner) { this.owner = owner; }
        public Icon Icon { get { return owner.Icon; } set { if (value != null) owner.Icon = value; } }
        public Image Image { get; set; }
        public bool ShowIcon { get { return owner.ShowIcon; } set { owner.ShowIcon = value; } }
    }

    public class XtraUserControl : UserControl
    {
        public XtraUserControl() { Appearance.Changed += (s, e) => Look.Apply(this, Appearance); }
        public UserLookAndFeel LookAndFeel { get; } = new UserLookAndFeel();
        public AppearanceObject Appearance { get; } = new AppearanceObject();
    }

    public class XtraPanel : Panel
    {
        public UserLookAndFeel LookAndFeel { get; } = new UserLookAndFeel();
    }

    /// <summary>Shows a real message box and returns the button pressed.</summary>
    public static class XtraMessageBox
    {
        /// <summary>
        /// AllowHtmlText is kept but not applied, so tags show as typed. DevExpress renders HTML
        /// formatting in the text when this is true.
        /// </summary>
        public static bool AllowHtmlText { get; set; }
        /// <summary>
        /// Every overload here opens the standard Windows Forms message box, not the skinned
        /// DevExpress dialog.
        /// </summary>
        public static DialogResult Show(string text) { return MessageBox.Show(text); }
        public static DialogResult Show(string text, string caption) { return MessageBox.Show(text, caption); }
        public static DialogResult Show(string text, string caption, MessageBoxButtons buttons) { return MessageBox.Show(text, caption, buttons); }
        public static DialogResult Show(string text, string caption, MessageBoxButtons buttons, MessageBoxIcon icon) { return MessageBox.Show(text, caption, buttons, icon); }
        public static DialogResult Show(string text, string caption, MessageBoxButtons buttons, MessageBoxIcon icon, MessageBoxDefaultButton defaultButton) { return MessageBox.Show(text, caption, buttons, icon, defaultButton); }
        public static DialogResult Show(IWin32Window owner, string text) { return MessageBox.Show(owner, text); }
        public static DialogResult Show(IWin32Window owner, string text, string caption) { return MessageBox.Show(owner, text, caption); }
        public static DialogResult Show(IWin32Window owner, string text, string caption, MessageBoxButtons buttons) { return MessageBox.Show(owner, text, caption, buttons); }
        public static DialogResult Show(IWin32Window owner, string text, string caption, MessageBoxButtons buttons, MessageBoxIcon icon) { return MessageBox.Show(owner, text, caption, buttons, icon); }
        public static DialogResult Show(IWin32Window owner, string text, string caption, MessageBoxButtons buttons, MessageBoxIcon icon, MessageBoxDefaultButton defaultButton) { return MessageBox.Show(owner, text, caption, buttons, icon, defaultButton); }
        /// <summary>
        /// The lookAndFeel argument is ignored, whereas DevExpress paints the box with that skin.
        /// </summary>
        public static DialogResult Show(UserLookAndFeel lookAndFeel, string text, string caption, MessageBoxButtons buttons, MessageBoxIcon icon) { return MessageBox.Show(text, caption, buttons, icon); }
        public static DialogResult Show(UserLookAndFeel lookAndFeel, IWin32Window owner, string text, string caption, MessageBoxButtons buttons, MessageBoxIcon icon) { return MessageBox.Show(owner, text, caption, buttons, icon); }
    }

    public class LabelControl : Label
    {
        LabelAutoSizeMode autoSizeMode;
        public LabelControl() { AutoSize = true; Appearance.Changed += (s, e) => ApplyAppearance(); }
        public AppearanceObject Appearance { get; } = new AppearanceObject();
        public UserLookAndFeel LookAndFeel { get; } = new UserLookAndFeel();
        void ApplyAppearance()
        {
            Look.Apply(this, Appearance);
            if (Appearance.Image != null) Image = Appearance.Image;
            if (Appearance.Options.UseTextOptions) TextAlign = Appearance.TextOptions.ToContentAlignment();
        }
        public LabelAutoSizeMode AutoSizeMode
        {
            get { return autoSizeMode; }
            set { autoSizeMode = value; AutoSize = value == LabelAutoSizeMode.Default || value == LabelAutoSizeMode.Horizontal; FitHeight(); }
        }
        // Vertical: the width stays and the height follows the wrapped text.
        void FitHeight() { if (autoSizeMode == LabelAutoSizeMode.Vertical && Width > 0) Height = GetPreferredSize(new Size(Width, 0)).Height; }
        protected override void OnTextChanged(EventArgs e) { base.OnTextChanged(e); FitHeight(); }
        protected override void OnFontChanged(EventArgs e) { base.OnFontChanged(e); FitHeight(); }
        protected override void OnResize(EventArgs e) { base.OnResize(e); if (autoSizeMode == LabelAutoSizeMode.Vertical && Height != GetPreferredSize(new Size(Width, 0)).Height) FitHeight(); }
        public new BorderStyles BorderStyle
        {
            get { return base.BorderStyle == System.Windows.Forms.BorderStyle.None ? BorderStyles.NoBorder : BorderStyles.Simple; }
            set { base.BorderStyle = value == BorderStyles.NoBorder || value == BorderStyles.Default ? System.Windows.Forms.BorderStyle.None : System.Windows.Forms.BorderStyle.FixedSingle; }
        }
        public bool AllowGlyphSkinning { get; set; }
        /// <summary>
        /// No line is drawn whatever LineVisible, LineOrientation and LineLocation say, unlike
        /// DevExpress, which draws a line beside the text when it is visible.
        /// </summary>
        public bool LineVisible { get; set; }
        public LabelLineOrientation LineOrientation { get; set; }
        public LineLocation LineLocation { get; set; }
        public ImageAlignToText ImageAlignToText { get; set; }
        public SuperToolTip SuperTip { get { return superTip; } set { superTip = value; Look.Tip(this, toolTip, superTip); } }
        string toolTip; SuperToolTip superTip;
        public string ToolTip { get { return toolTip; } set { toolTip = value; Look.Tip(this, toolTip, superTip); } }
    }

    public class SimpleButtonImageOptions
    {
        readonly SimpleButton owner;
        internal SimpleButtonImageOptions(SimpleButton owner) { this.owner = owner; }
        public Image Image { get { return owner.Image; } set { owner.Image = value; } }
        public int ImageIndex { get { return owner.ImageIndex; } set { owner.ImageIndex = value; } }
        public object ImageList { get { return owner.ImageList; } set { owner.ImageList = value as ImageList ?? (value as ImageCollection)?.ImageList; } }
        public ImageLocation Location { get { return owner.ImageLocation; } set { owner.ImageLocation = value; } }
        public bool AllowGlyphSkinning { get; set; }
        public Size ImageToTextIndent { get; set; }
        public DevExpress.Utils.Svg.SvgImage SvgImage { get; set; }
    }

    public class SimpleButton : Button
    {
        ImageLocation imageLocation;
        public SimpleButton()
        {
            ImageOptions = new SimpleButtonImageOptions(this);
            Appearance.Changed += (s, e) => { Look.Apply(this, Appearance); if (Appearance.Options.UseTextOptions) TextAlign = Appearance.TextOptions.ToContentAlignment(); };
            UseVisualStyleBackColor = true;
        }
        public new AppearanceObject Appearance { get; } = new AppearanceObject();
        /// <summary>
        /// The hovered and pressed appearances are held but never applied: the button keeps one
        /// look on hover and press, where DevExpress switches to these.
        /// </summary>
        public AppearanceObject AppearanceHovered { get; } = new AppearanceObject();
        public AppearanceObject AppearancePressed { get; } = new AppearanceObject();
        public UserLookAndFeel LookAndFeel { get; } = new UserLookAndFeel();
        public SimpleButtonImageOptions ImageOptions { get; private set; }
        public BorderStyles ButtonStyle { get; set; }
        public ImageLocation ImageLocation
        {
            get { return imageLocation; }
            set { imageLocation = value; ImageAlign = Look.Image(value); TextImageRelation = value == ImageLocation.MiddleLeft ? TextImageRelation.ImageBeforeText : value == ImageLocation.TopCenter ? TextImageRelation.ImageAboveText : TextImageRelation.Overlay; }
        }
        public bool AllowGlyphSkinning { get; set; }
        string toolTip; SuperToolTip superTip;
        public string ToolTip { get { return toolTip; } set { toolTip = value; Look.Tip(this, toolTip, superTip); } }
        public string ToolTipTitle { get; set; }
        public ToolTipIconType ToolTipIconType { get; set; }
        public SuperToolTip SuperTip { get { return superTip; } set { superTip = value; Look.Tip(this, toolTip, superTip); } }
        public object PaintStyle { get; set; }
    }

    public class CheckButton : SimpleButton { }

    public class PanelControl : Panel, ISupportInitialize
    {
        public void BeginInit() { }
        public void EndInit() { }
        public PanelControl() { base.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle; Appearance.Changed += (s, e) => Look.Apply(this, Appearance); }
        public AppearanceObject Appearance { get; } = new AppearanceObject();
        public UserLookAndFeel LookAndFeel { get; } = new UserLookAndFeel();
        public new BorderStyles BorderStyle
        {
            get { return base.BorderStyle == System.Windows.Forms.BorderStyle.None ? BorderStyles.NoBorder : BorderStyles.Simple; }
            set { base.BorderStyle = value == BorderStyles.NoBorder ? System.Windows.Forms.BorderStyle.None : System.Windows.Forms.BorderStyle.FixedSingle; }
        }
        /// <summary>
        /// ContentImageAlignment is not applied. The image is laid out by the panel's
        /// BackgroundImageLayout, tiled by default, while DevExpress places it by that alignment.
        /// </summary>
        public Image ContentImage { get { return BackgroundImage; } set { BackgroundImage = value; } }
        public ContentAlignment ContentImageAlignment { get; set; }
    }

    public class GroupControl : GroupBox, ISupportInitialize
    {
        public void BeginInit() { }
        public void EndInit() { }
        bool showCaption = true; string caption = "";
        public GroupControl()
        {
            Appearance.Changed += (s, e) => Look.Apply(this, Appearance);
            AppearanceCaption.Changed += (s, e) => { if (AppearanceCaption.Options.UseForeColor) ForeColor = AppearanceCaption.ForeColor; };
        }
        public AppearanceObject Appearance { get; } = new AppearanceObject();
        public AppearanceObject AppearanceCaption { get; } = new AppearanceObject();
        public UserLookAndFeel LookAndFeel { get; } = new UserLookAndFeel();
        public override string Text { get { return caption; } set { caption = value ?? ""; base.Text = showCaption ? caption : ""; } }
        public bool ShowCaption { get { return showCaption; } set { showCaption = value; base.Text = value ? caption : ""; } }
        /// <summary>
        /// Stored only: the group box keeps its frame whatever is set, while DevExpress draws the
        /// chosen style, none for NoBorder.
        /// </summary>
        public BorderStyles BorderStyle { get; set; }
        public bool AllowGlyphSkinning { get; set; }
        public Image CaptionImage { get; set; }
        public CaptionImageUri CaptionImageUri { get; } = new CaptionImageUri();
        public Image ContentImage { get { return BackgroundImage; } set { BackgroundImage = value; } }
        public ContentAlignment ContentImageAlignment { get; set; }
        public Locations CaptionLocation { get; set; }
        /// <summary>
        /// The buttons and CaptionImage are held but not drawn in the caption, unlike DevExpress,
        /// which shows them in the group's header.
        /// </summary>
        public DevExpress.XtraEditors.ButtonsPanelControl.GroupBoxButtonCollection CustomHeaderButtons { get; } = new DevExpress.XtraEditors.ButtonsPanelControl.GroupBoxButtonCollection();
    }
    public class CaptionImageUri { public string Uri { get; set; } }

    /// <summary>The base of the editors hosted in a TextBox.</summary>
    public class TextEdit : TextBox
    {
        object editValue; bool setting;
        public TextEdit()
        {
            properties = CreateProperties();
            properties.PropertiesChanged += (s, e) => OnPropertiesChanged();
        }
        readonly RepositoryItemTextEdit properties;
        protected virtual RepositoryItemTextEdit CreateProperties() { return new RepositoryItemTextEdit(); }
        public RepositoryItemTextEdit Properties { get { return properties; } }
        protected virtual void OnPropertiesChanged()
        {
            Look.Apply(this, properties.Appearance);
            if (properties.Appearance.Options.UseTextOptions) TextAlign = Look.Horz(properties.Appearance.TextOptions.HAlignment);
            ReadOnly = properties.ReadOnly;
            // A MaxLength of 0 leaves the box's earlier limit in place, while in DevExpress 0
            // means no limit.
            if (properties.MaxLength > 0) MaxLength = properties.MaxLength;
            PasswordChar = properties.PasswordChar;
            UseSystemPasswordChar = properties.UseSystemPasswordChar;
            base.BorderStyle = properties.BorderStyle == BorderStyles.NoBorder ? System.Windows.Forms.BorderStyle.None : System.Windows.Forms.BorderStyle.Fixed3D;
            ShowPrompt();
        }
        Label prompt;
        /// <summary>NullValuePrompt shows in grey over the editor while it is empty and not focused.</summary>
        void ShowPrompt()
        {
            if (string.IsNullOrEmpty(properties.NullValuePrompt)) { if (prompt != null) prompt.Visible = false; return; }
            if (prompt == null)
            {
                prompt = new Label { ForeColor = SystemColors.GrayText, Cursor = Cursors.IBeam, AutoSize = false, TextAlign = ContentAlignment.MiddleLeft };
                prompt.Click += (s, e) => Focus();
            }
            if (Parent != null && prompt.Parent != Parent) { Parent.Controls.Add(prompt); }
            prompt.Text = properties.NullValuePrompt; prompt.Font = Font; prompt.BackColor = BackColor;
            prompt.Bounds = new Rectangle(Left + 2, Top, Math.Max(0, Width - 2), Math.Max(Height, Font.Height + 2));
            prompt.Visible = Visible && TextLength == 0 && !Focused;
            if (prompt.Visible) prompt.BringToFront();
        }
        protected override void OnGotFocus(EventArgs e) { base.OnGotFocus(e); ShowPrompt(); }
        protected override void OnLostFocus(EventArgs e) { base.OnLostFocus(e); ShowPrompt(); }
        protected override void OnParentChanged(EventArgs e) { base.OnParentChanged(e); if (prompt != null) ShowPrompt(); }
        protected override void OnLocationChanged(EventArgs e) { base.OnLocationChanged(e); if (prompt != null) ShowPrompt(); }
        protected override void OnSizeChanged(EventArgs e) { base.OnSizeChanged(e); if (prompt != null) ShowPrompt(); }
        protected override void OnVisibleChanged(EventArgs e) { base.OnVisibleChanged(e); if (prompt != null) ShowPrompt(); }
        public object EditValue
        {
            get { return editValue; }
            set
            {
                if (Look.Same(editValue, value) && editValue?.GetType() == value?.GetType()) return;
                editValue = value;
                setting = true; try { Text = properties.GetDisplayText(value); } finally { setting = false; }
                OnEditValueChanged();
            }
        }
        protected override void OnTextChanged(EventArgs e)
        {
            base.OnTextChanged(e);
            if (!setting && !Look.Same(editValue, Text)) { editValue = Text; OnEditValueChanged(); }
            if (prompt != null) ShowPrompt();
        }
        protected virtual void OnEditValueChanged()
        {
            if (properties.Loading) return;
            EditValueChanged?.Invoke(this, EventArgs.Empty);
            properties.RaiseEditValueChanged(this);
        }
        public event EventHandler EditValueChanged;
        public object MenuManager { get; set; }
        public object StyleController { get; set; }
        string toolTip; SuperToolTip superTip;
        public string ToolTip { get { return toolTip; } set { toolTip = value; Look.Tip(this, toolTip, superTip); } }
        public SuperToolTip SuperTip { get { return superTip; } set { superTip = value; Look.Tip(this, toolTip, superTip); } }
        public bool AutoSizeInLayoutControl { get; set; }
        public new BorderStyles BorderStyle { get { return properties.BorderStyle; } set { properties.BorderStyle = value; } }
    }

    public class MemoEdit : TextEdit
    {
        public MemoEdit() { Multiline = true; ScrollBars = ScrollBars.Vertical; AcceptsReturn = true; }
        protected override RepositoryItemTextEdit CreateProperties() { return new RepositoryItemMemoEdit(); }
        public new RepositoryItemMemoEdit Properties { get { return (RepositoryItemMemoEdit)base.Properties; } }
    }

    /// <summary>A combo box whose items come from Properties.Items.</summary>
    public class ComboBoxEdit : ComboBox
    {
        bool syncing; object pending;
        public ComboBoxEdit()
        {
            properties = CreateProperties();
            properties.PropertiesChanged += (s, e) => OnPropertiesChanged();
            properties.Items.CollectionChanged += (s, e) => SyncItems();
        }
        readonly RepositoryItemComboBox properties;
        protected virtual RepositoryItemComboBox CreateProperties() { return new RepositoryItemComboBox(); }
        public RepositoryItemComboBox Properties { get { return properties; } }
        void SyncItems()
        {
            syncing = true;
            try
            {
                var sel = SelectedItem ?? pending; base.Items.Clear(); foreach (var i in properties.Items) base.Items.Add(i);
                if (sel != null) for (int k = 0; k < base.Items.Count; k++) if (Look.Same(base.Items[k], sel)) { SelectedIndex = k; break; }
            }
            finally { syncing = false; }
        }
        protected virtual void OnPropertiesChanged()
        {
            Look.Apply(this, properties.Appearance);
            var keep = EditValue ?? pending;
            DropDownStyle = properties.TextEditStyle == TextEditStyles.Standard ? ComboBoxStyle.DropDown : ComboBoxStyle.DropDownList;
            if (keep != null && EditValue == null) { syncing = true; try { EditValue = keep; } finally { syncing = false; } }
        }
        public object EditValue
        {
            get { return SelectedItem ?? (string.IsNullOrEmpty(Text) ? null : Text); }
            set
            {
                pending = value;
                int i = -1;
                for (int k = 0; k < base.Items.Count; k++) if (Look.Same(base.Items[k], value)) { i = k; break; }
                if (i >= 0) SelectedIndex = i;
                else { SelectedIndex = -1; if (DropDownStyle != ComboBoxStyle.DropDownList) Text = Convert.ToString(value); }
            }
        }
        protected override void OnSelectedIndexChanged(EventArgs e) { base.OnSelectedIndexChanged(e); if (!syncing) RaiseEditValueChanged(); }
        protected override void OnTextChanged(EventArgs e) { base.OnTextChanged(e); if (!syncing && SelectedIndex < 0) RaiseEditValueChanged(); }
        void RaiseEditValueChanged() { EditValueChanged?.Invoke(this, EventArgs.Empty); properties.RaiseEditValueChanged(this); }
        public event EventHandler EditValueChanged;
        public object MenuManager { get; set; }
        public object StyleController { get; set; }
        string toolTip; SuperToolTip superTip;
        public string ToolTip { get { return toolTip; } set { toolTip = value; Look.Tip(this, toolTip, superTip); } }
        public SuperToolTip SuperTip { get { return superTip; } set { superTip = value; Look.Tip(this, toolTip, superTip); } }
    }

    /// <summary>Row shown by a lookup editor: its display text and the row it stands for.</summary>
    internal sealed class LookUpRow
    {
        public object Row; public object Value; public string Text;
        public override string ToString() { return Text; }
    }

    /// <summary>A drop-down list of the rows of Properties.DataSource; EditValue is the ValueMember of the chosen row.</summary>
    public class LookUpEdit : ComboBox
    {
        bool filling; object value;
        public LookUpEdit()
        {
            DropDownStyle = ComboBoxStyle.DropDownList;
            Properties.PropertiesChanged += (s, e) => Fill();
        }
        public RepositoryItemLookUpEdit Properties { get; } = new RepositoryItemLookUpEdit();
        void Fill()
        {
            Look.Apply(this, Properties.Appearance);
            object keep = value;
            filling = true;
            try
            {
                base.Items.Clear();
                var rows = Properties.Rows();
                if (rows != null) foreach (var r in rows) base.Items.Add(new LookUpRow { Row = r, Value = Properties.Field(r, Properties.ValueMember), Text = Convert.ToString(Properties.Field(r, Properties.DisplayMember)) });
                SetValue(keep);
            }
            finally { filling = false; }
        }
        void SetValue(object v)
        {
            value = v is DBNull ? null : v;
            int i = -1;
            for (int k = 0; k < base.Items.Count; k++) if (Look.Same(((LookUpRow)base.Items[k]).Value, value)) { i = k; break; }
            if (SelectedIndex != i) SelectedIndex = i;
            else if (!filling) { EditValueChanged?.Invoke(this, EventArgs.Empty); Properties.RaiseEditValueChanged(this); }
        }
        /// <summary>The ValueMember of the chosen row; a value set before the rows arrive is chosen when they do.</summary>
        public object EditValue { get { return value; } set { SetValue(value); } }
        public int ItemIndex { get { return SelectedIndex; } set { SelectedIndex = value; } }
        protected override void OnSelectedIndexChanged(EventArgs e)
        {
            base.OnSelectedIndexChanged(e);
            if (filling) return;
            if (SelectedItem is LookUpRow r) value = r.Value;
            EditValueChanged?.Invoke(this, EventArgs.Empty); Properties.RaiseEditValueChanged(this);
        }
        public event EventHandler EditValueChanged;
        public object MenuManager { get; set; }
        public object StyleController { get; set; }
    }

    public class CheckEdit : CheckBox
    {
        public CheckEdit()
        {
            Properties.PropertiesChanged += (s, e) => { base.Text = Properties.Caption; Look.Apply(this, Properties.Appearance); AutoCheck = !Properties.ReadOnly; };
            AutoSize = false;
        }
        public RepositoryItemCheckEdit Properties { get; } = new RepositoryItemCheckEdit();
        public override string Text { get { return Properties.Caption; } set { Properties.Caption = value; } }
        public object EditValue
        {
            get { return CheckState == CheckState.Indeterminate ? null : (object)Checked; }
            set
            {
                if (value == null || value is DBNull) CheckState = Properties.AllowGrayed ? CheckState.Indeterminate : CheckState.Unchecked;
                else Checked = value is bool b ? b : Convert.ToBoolean(value);
            }
        }
        protected override void OnCheckedChanged(EventArgs e) { if (!Properties.Loading) base.OnCheckedChanged(e); }
        protected override void OnCheckStateChanged(EventArgs e)
        {
            base.OnCheckStateChanged(e);
            if (Properties.Loading) return;
            EditValueChanged?.Invoke(this, EventArgs.Empty); Properties.RaiseEditValueChanged(this); Properties.RaiseCheckStateChanged(this);
        }
        public event EventHandler EditValueChanged;
        public object MenuManager { get; set; }
        public object StyleController { get; set; }
        string toolTip; SuperToolTip superTip;
        public string ToolTip { get { return toolTip; } set { toolTip = value; Look.Tip(this, toolTip, superTip); } }
        public SuperToolTip SuperTip { get { return superTip; } set { superTip = value; Look.Tip(this, toolTip, superTip); } }
    }

    public class ToggleSwitch : CheckBox
    {
        public ToggleSwitch()
        {
            Appearance = System.Windows.Forms.Appearance.Button;
            Properties.PropertiesChanged += (s, e) => Look.Apply(this, Properties.Appearance);
            base.Text = Properties.OffText;
        }
        public RepositoryItemToggleSwitch Properties { get; } = new RepositoryItemToggleSwitch();
        public bool IsOn { get { return Checked; } set { Checked = value; } }
        public object EditValue { get { return Checked; } set { Checked = value is bool b ? b : value != null && !(value is DBNull) && Convert.ToBoolean(value); } }
        protected override void OnCheckedChanged(EventArgs e)
        {
            base.Text = Checked ? Properties.OnText : Properties.OffText;
            base.OnCheckedChanged(e);
            Toggled?.Invoke(this, EventArgs.Empty);
            EditValueChanged?.Invoke(this, EventArgs.Empty); Properties.RaiseEditValueChanged(this);
        }
        public event EventHandler Toggled;
        public event EventHandler EditValueChanged;
        public object MenuManager { get; set; }
    }

    /// <summary>A panel of radio buttons built from Properties.Items.</summary>
    public class RadioGroup : Panel
    {
        int selectedIndex = -1; bool building; object pending;
        public RadioGroup()
        {
            Properties.PropertiesChanged += (s, e) => Build();
        }
        public RepositoryItemRadioGroup Properties { get; } = new RepositoryItemRadioGroup();
        void Build()
        {
            building = true;
            try
            {
                Look.Apply(this, Properties.Appearance);
                if (selectedIndex < 0 && pending != null) selectedIndex = Properties.Items.GetItemIndexByValue(pending);
                Controls.Clear();
                int n = Properties.Items.Count; if (n == 0) return;
                int cols = Properties.Columns > 0 ? Properties.Columns : n;
                int rows = (n + cols - 1) / cols;
                int w = Math.Max(1, (ClientSize.Width - 4) / cols), h = Math.Max(18, (ClientSize.Height - 4) / Math.Max(1, rows));
                for (int i = 0; i < n; i++)
                {
                    var it = Properties.Items[i];
                    var rb = new RadioButton { Text = it.Description, Enabled = it.Enabled, Tag = i, Location = new Point(2 + (i % cols) * w, 2 + (i / cols) * h), Size = new Size(w, h), Checked = i == selectedIndex, AutoCheck = !Properties.ReadOnly };
                    rb.CheckedChanged += (s, e) => { if (!building && ((RadioButton)s).Checked) SelectedIndex = (int)((RadioButton)s).Tag; };
                    Controls.Add(rb);
                }
            }
            finally { building = false; }
        }
        protected override void OnSizeChanged(EventArgs e) { base.OnSizeChanged(e); if (Properties.Items.Count > 0) Build(); }
        public int SelectedIndex
        {
            get { return selectedIndex; }
            set
            {
                if (value >= Properties.Items.Count) value = -1;
                if (value == selectedIndex) return;
                selectedIndex = value;
                building = true;
                try { foreach (Control c in Controls) if (c is RadioButton rb) rb.Checked = (int)rb.Tag == value; }
                finally { building = false; }
                SelectedIndexChanged?.Invoke(this, EventArgs.Empty);
                EditValueChanged?.Invoke(this, EventArgs.Empty); Properties.RaiseEditValueChanged(this);
            }
        }
        public object EditValue
        {
            get { return selectedIndex >= 0 && selectedIndex < Properties.Items.Count ? Properties.Items[selectedIndex].Value : null; }
            set { pending = value; SelectedIndex = Properties.Items.GetItemIndexByValue(value); }
        }
        public event EventHandler SelectedIndexChanged;
        public event EventHandler EditValueChanged;
        public object MenuManager { get; set; }
        public object StyleController { get; set; }
        string toolTip; SuperToolTip superTip;
        public string ToolTip { get { return toolTip; } set { toolTip = value; Look.Tip(this, toolTip, superTip); } }
        public bool AutoSizeInLayoutControl { get; set; }
    }

    public class DateEdit : DateTimePicker
    {
        object editValue;
        public DateEdit()
        {
            Format = DateTimePickerFormat.Short;
            Properties.PropertiesChanged += (s, e) => Look.Apply(this, Properties.Appearance);
        }
        public RepositoryItemDateEdit Properties { get; } = new RepositoryItemDateEdit();
        protected override void OnHandleCreated(EventArgs e)
        {
            base.OnHandleCreated(e);
            string f = Properties.DisplayFormat.FormatType != FormatType.None && !string.IsNullOrEmpty(Properties.DisplayFormat.FormatString) ? Properties.DisplayFormat.FormatString : Properties.Mask.EditMask;
            if (!string.IsNullOrEmpty(f) && f.Length > 1) { Format = DateTimePickerFormat.Custom; CustomFormat = f; }
        }
        public object EditValue
        {
            get { return editValue; }
            set
            {
                // A null or DBNull value leaves the picker showing its last date, since the
                // Windows Forms picker cannot be blank. DevExpress DateEdit shows an empty editor
                // instead.
                editValue = value is DBNull ? null : value;
                if (editValue != null) { var d = Convert.ToDateTime(editValue); if (d >= MinDate && d <= MaxDate) base.Value = d; }
                OnEditValueChanged();
            }
        }
        public DateTime DateTime { get { return editValue == null ? base.Value : Convert.ToDateTime(editValue); } set { EditValue = value; } }
        public new object Value { get { return EditValue; } set { EditValue = value; } }
        protected override void OnValueChanged(EventArgs e)
        {
            base.OnValueChanged(e);
            if (editValue == null || Convert.ToDateTime(editValue) != base.Value) { editValue = base.Value; OnEditValueChanged(); }
        }
        void OnEditValueChanged() { EditValueChanged?.Invoke(this, EventArgs.Empty); Properties.RaiseEditValueChanged(this); }
        public event EventHandler EditValueChanged;
        public object MenuManager { get; set; }
        public object StyleController { get; set; }
    }

    public class TimeEdit : DateTimePicker
    {
        public TimeEdit() { Format = DateTimePickerFormat.Time; ShowUpDown = true; }
        /// <summary>A display format or mask set in the designer (such as yyyy-MM) becomes the picker's custom format.</summary>
        protected override void OnHandleCreated(EventArgs e)
        {
            base.OnHandleCreated(e);
            string f = !string.IsNullOrEmpty(Properties.DisplayFormat.FormatString) ? Properties.DisplayFormat.FormatString : Properties.Mask.EditMask;
            if (!string.IsNullOrEmpty(f)) { Format = DateTimePickerFormat.Custom; CustomFormat = f; }
        }
        public RepositoryItemTimeEdit Properties { get; } = new RepositoryItemTimeEdit();
        /// <summary>
        /// Null and DBNull are ignored here, so EditValue still returns the picker's current time.
        /// DevExpress TimeEdit takes them as an empty value.
        /// </summary>
        public object EditValue { get { return Value; } set { if (value != null && !(value is DBNull)) Value = value is TimeSpan ts ? DateTime.Today.Add(ts) : Convert.ToDateTime(value); } }
        public DateTime Time { get { return Value; } set { Value = value; } }
        /// <summary>
        /// Handlers on Properties.EditValueChanged are not called from this editor, and Properties
        /// changes are never applied to it. DevExpress raises the repository item's event too and
        /// applies its settings.
        /// </summary>
        protected override void OnValueChanged(EventArgs e) { base.OnValueChanged(e); EditValueChanged?.Invoke(this, EventArgs.Empty); }
        public event EventHandler EditValueChanged;
        public object MenuManager { get; set; }
    }

    public class SpinEdit : NumericUpDown
    {
        public SpinEdit()
        {
            Minimum = decimal.MinValue / 10; Maximum = decimal.MaxValue / 10;
            Properties.PropertiesChanged += (s, e) => Apply();
        }
        public RepositoryItemSpinEdit Properties { get; } = new RepositoryItemSpinEdit();
        void Apply()
        {
            Look.Apply(this, Properties.Appearance);
            ReadOnly = Properties.ReadOnly;
            if (Properties.MinValue != 0 || Properties.MaxValue != 0) { Minimum = Properties.MinValue; Maximum = Properties.MaxValue > Properties.MinValue ? Properties.MaxValue : decimal.MaxValue / 10; }
            Increment = Properties.Increment;
            DecimalPlaces = Properties.IsFloatValue ? 2 : 0;
        }
        public object EditValue { get { return Value; } set { Value = value == null || value is DBNull ? 0 : Math.Max(Minimum, Math.Min(Maximum, Convert.ToDecimal(value))); } }
        protected override void OnValueChanged(EventArgs e) { if (Properties.Loading) return; base.OnValueChanged(e); EditValueChanged?.Invoke(this, EventArgs.Empty); Properties.RaiseEditValueChanged(this); }
        public event EventHandler EditValueChanged;
        public object MenuManager { get; set; }
        public object StyleController { get; set; }
    }

    /// <summary>A colour chooser: shows the colour and opens a colour dialog when clicked.</summary>
    public class ColorPickEdit : Button
    {
        Color color = Color.Empty;
        public ColorPickEdit() { Properties.PropertiesChanged += (s, e) => Enabled = Enabled; }
        public RepositoryItemColorPickEdit Properties { get; } = new RepositoryItemColorPickEdit();
        public Color Color { get { return color; } set { EditValue = value; } }
        public object EditValue
        {
            get { return color; }
            set
            {
                var c = value is Color k ? k : value is int n ? Color.FromArgb(n) : value == null || value is DBNull ? Color.Empty : ColorTranslator.FromHtml(value.ToString());
                if (c == color) return;
                color = c; BackColor = c.IsEmpty ? SystemColors.Control : c; Text = c.IsEmpty ? "" : c.IsNamedColor ? c.Name : "#" + (c.ToArgb() & 0xFFFFFF).ToString("X6");
                EditValueChanged?.Invoke(this, EventArgs.Empty); Properties.RaiseEditValueChanged(this);
            }
        }
        protected override void OnClick(EventArgs e)
        {
            base.OnClick(e);
            if (Properties.ReadOnly) return;
            using (var d = new ColorDialog { Color = color, FullOpen = true }) if (d.ShowDialog(FindForm()) == DialogResult.OK) EditValue = d.Color;
        }
        public event EventHandler EditValueChanged;
        public object MenuManager { get; set; }
    }

    public class PictureEdit : PictureBox
    {
        object editValue;
        /// <summary>
        /// Properties.SizeMode is not applied and the picture always zooms, while DevExpress sizes
        /// it by that setting.
        /// </summary>
        public PictureEdit() { SizeMode = PictureBoxSizeMode.Zoom; Properties.PropertiesChanged += (s, e) => Look.Apply(this, Properties.Appearance); }
        public RepositoryItemPictureEdit Properties { get; } = new RepositoryItemPictureEdit();
        public object EditValue
        {
            get { return editValue; }
            set
            {
                editValue = value;
                if (value is Image img) base.Image = img;
                else if (value is byte[] bytes && bytes.Length > 0) base.Image = System.Drawing.Image.FromStream(new System.IO.MemoryStream(bytes));
                else base.Image = null;
                EditValueChanged?.Invoke(this, EventArgs.Empty);
            }
        }
        public new Image Image { get { return base.Image; } set { EditValue = value; } }
        public event EventHandler EditValueChanged;
        public object MenuManager { get; set; }
    }

    public class ProgressBarControl : ProgressBar
    {
        /// <summary>
        /// Only the range and step are copied from Properties. ShowTitle, PercentView, the colours
        /// and ProgressViewStyle are not drawn, unlike DevExpress, which shows them.
        /// </summary>
        public ProgressBarControl() { Properties.PropertiesChanged += (s, e) => { Minimum = Properties.Minimum; Maximum = Properties.Maximum; Step = Properties.Step; }; }
        public RepositoryItemProgressBar Properties { get; } = new RepositoryItemProgressBar();
        public int Position { get { return Value; } set { Value = Math.Max(Minimum, Math.Min(Maximum, value)); } }
        public object EditValue { get { return Value; } set { Position = value == null || value is DBNull ? 0 : Convert.ToInt32(value); } }
        public void Increment(int value) { Position = Position + value; }
        public new void PerformStep() { Position = Position + Step; }
    }

    /// <summary>A list box holding items or the rows of a DataSource.</summary>
    public class ListBoxControl : ListBox, ISupportInitialize
    {
        public void BeginInit() { }
        public void EndInit() { }
        public ListBoxControl() { IntegralHeight = false; Appearance.Changed += (s, e) => Look.Apply(this, Appearance); }
        public AppearanceObject Appearance { get; } = new AppearanceObject();
        public UserLookAndFeel LookAndFeel { get; } = new UserLookAndFeel();
        public int ItemCount { get { return Items.Count; } }
        public object GetItem(int index) { return Items[index]; }
        public void UnSelectAll() { ClearSelected(); }
        bool deselecting;
        /// <summary>Leaves nothing selected: a bound list's current row, moved by the deselecting, is not selected again.</summary>
        public new void ClearSelected() { deselecting = true; try { base.ClearSelected(); } finally { deselecting = false; } }
        protected override bool AllowSelection { get { return !deselecting && base.AllowSelection; } }
        /// <summary>An index outside the list is ignored; deselecting an item selects no other.</summary>
        public new void SetSelected(int index, bool value)
        {
            if (index < 0 || index >= Items.Count) return;
            deselecting = !value;
            try { base.SetSelected(index, value); } finally { deselecting = false; }
        }
        public SortOrder SortOrder { get { return Sorted ? SortOrder.Ascending : SortOrder.None; } set { Sorted = value != SortOrder.None; } }
        public HotTrackSelectMode HotTrackSelectMode { get; set; }
        public object StyleController { get; set; }
        public bool AutoSizeInLayoutControl { get; set; }
        /// <summary>
        /// Stored only: the list keeps its Windows Forms border, where DevExpress draws the chosen
        /// style.
        /// </summary>
        public new BorderStyles BorderStyle { get; set; }
    }

    public class ImageListBoxControl : ListBoxControl
    {
        /// <summary>
        /// Held only, so no item images appear, while the DevExpress image list box draws each
        /// item's image from this list.
        /// </summary>
        public object ImageList { get; set; }
    }

    /// <summary>The items of a checked list box: a CheckedListBoxItem added keeps its check state in step with the box.</summary>
    public class CheckedListBoxItemCollection : IEnumerable
    {
        readonly CheckedListBoxControl owner;
        internal CheckedListBoxItemCollection(CheckedListBoxControl owner) { this.owner = owner; }
        CheckedListBox.ObjectCollection Base { get { return owner.BaseItems; } }
        public int Count { get { return Base.Count; } }
        public object this[int index] { get { return Base[index]; } set { Base[index] = value; } }
        public int Add(object item) { return Add(item, item is CheckedListBoxItem c ? c.CheckState : CheckState.Unchecked); }
        public int Add(object item, bool isChecked) { return Add(item, isChecked ? CheckState.Checked : CheckState.Unchecked); }
        public int Add(object item, CheckState state)
        {
            if (item is CheckedListBoxItem c) { c.SetState(state); c.Owner = owner; }
            owner.Silent = true;
            try { return Base.Add(item, state); } finally { owner.Silent = false; }
        }
        public int Add(object value, string description) { return Add(new CheckedListBoxItem(value, description)); }
        public int Add(object value, string description, CheckState state, bool enabled) { return Add(new CheckedListBoxItem(value, description, state) { Enabled = enabled }); }
        public void AddRange(object[] items) { foreach (var i in items) Add(i); }
        public void Insert(int index, object item) { if (item is CheckedListBoxItem c) c.Owner = owner; Base.Insert(index, item); }
        public void Remove(object item) { Base.Remove(item); }
        public void RemoveAt(int index) { Base.RemoveAt(index); }
        public void Clear() { Base.Clear(); }
        public bool Contains(object item) { return Base.Contains(item); }
        public int IndexOf(object item) { return Base.IndexOf(item); }
        public void BeginUpdate() { owner.BeginUpdate(); }
        public void EndUpdate() { owner.EndUpdate(); }
        public IEnumerator GetEnumerator() { return Base.GetEnumerator(); }
    }

    /// <summary>A checked list box; ItemCheck fires after the item's state has changed.</summary>
    public class CheckedListBoxControl : CheckedListBox, ISupportInitialize
    {
        internal bool Silent { get { return silent; } set { silent = value; } }
        SelectionMode selectionMode = SelectionMode.One;
        /// <summary>Kept as set; the Windows Forms checked list box itself selects one item at a time.</summary>
        public new SelectionMode SelectionMode { get { return selectionMode; } set { selectionMode = value; base.SelectionMode = value == SelectionMode.None ? SelectionMode.None : SelectionMode.One; } }
        public void BeginInit() { }
        public void EndInit() { }
        bool silent;
        public CheckedListBoxControl() { IntegralHeight = false; Appearance.Changed += (s, e) => Look.Apply(this, Appearance); Items = new CheckedListBoxItemCollection(this); }
        internal ObjectCollection BaseItems { get { return base.Items; } }
        public new CheckedListBoxItemCollection Items { get; private set; }
        public void ForceInitialize() { CreateControl(); }
        /// <summary>The box shows a state outside CheckState as unchecked; the item keeps the value it was given.</summary>
        internal void SyncCheck(CheckedListBoxItem item)
        {
            int i = base.Items.IndexOf(item);
            var given = item.CheckState;
            var state = Enum.IsDefined(typeof(CheckState), given) ? given : CheckState.Unchecked;
            if (i < 0 || GetItemCheckState(i) == state) return;
            SetItemCheckState(i, state);
            item.SetState(given);
        }
        public AppearanceObject Appearance { get; } = new AppearanceObject();
        public UserLookAndFeel LookAndFeel { get; } = new UserLookAndFeel();
        public int ItemCount { get { return base.Items.Count; } }
        public CheckStyles CheckStyle { get; set; }
        public bool AllowGrayed { get; set; }
        public SortOrder SortOrder { get { return Sorted ? SortOrder.Ascending : SortOrder.None; } set { Sorted = value != SortOrder.None; } }
        public object StyleController { get; set; }
        public bool AutoSizeInLayoutControl { get; set; }
        public new BorderStyles BorderStyle { get; set; }
        public HotTrackSelectMode HotTrackSelectMode { get; set; }
        public object GetItem(int index) { return base.Items[index]; }
        public void CheckAll() { silent = true; try { for (int i = 0; i < base.Items.Count; i++) SetItemChecked(i, true); } finally { silent = false; } }
        public void UnCheckAll() { silent = true; try { for (int i = 0; i < base.Items.Count; i++) SetItemChecked(i, false); } finally { silent = false; } }
        public new event DevExpress.XtraEditors.Controls.ItemCheckEventHandler ItemCheck;
        protected override void OnItemCheck(System.Windows.Forms.ItemCheckEventArgs ice)
        {
            base.OnItemCheck(ice);
            if (ice.Index >= 0 && ice.Index < base.Items.Count && base.Items[ice.Index] is CheckedListBoxItem it) it.SetState(ice.NewValue);
            if (silent || ItemCheck == null) return;
            int index = ice.Index; var state = ice.NewValue;
            if (IsHandleCreated) BeginInvoke((Action)(() => ItemCheck?.Invoke(this, new DevExpress.XtraEditors.Controls.ItemCheckEventArgs(index, state))));
            else ItemCheck?.Invoke(this, new DevExpress.XtraEditors.Controls.ItemCheckEventArgs(index, state));
        }
    }

    /// <summary>One side of a split container control; fills its side of the split.</summary>
    public class SplitGroupPanel : Panel, ISupportInitialize
    {
        public SplitGroupPanel() { Dock = DockStyle.Fill; }
        public void BeginInit() { }
        public void EndInit() { }
    }

    /// <summary>A two-panel split container; Horizontal means the panels sit side by side.</summary>
    public class SplitContainerControl : SplitContainer
    {
        public SplitContainerControl()
        {
            base.Panel1.Controls.Add(Panel1 = new SplitGroupPanel());
            base.Panel2.Controls.Add(Panel2 = new SplitGroupPanel());
        }
        public new SplitGroupPanel Panel1 { get; private set; }
        public new SplitGroupPanel Panel2 { get; private set; }
        SplitPanelVisibility visibility;
        public bool Horizontal { get { return Orientation == Orientation.Vertical; } set { Orientation = value ? Orientation.Vertical : Orientation.Horizontal; } }
        public int SplitterPosition { get { return SplitterDistance; } set { try { SplitterDistance = Math.Max(0, value); } catch (Exception) { } } }
        public SplitPanelVisibility PanelVisibility
        {
            get { return visibility; }
            set { visibility = value; Panel1Collapsed = value == SplitPanelVisibility.Panel2; Panel2Collapsed = value == SplitPanelVisibility.Panel1; }
        }
        public UserLookAndFeel LookAndFeel { get; } = new UserLookAndFeel();
    }
}

namespace DevExpress.XtraEditors.Controls
{
    /// <summary>An item of a list box: a value and the text shown for it.</summary>
    public class ListBoxItem
    {
        public ListBoxItem() { }
        public ListBoxItem(object value) { Value = value; }
        public ListBoxItem(object value, object tag) { Value = value; Tag = tag; }
        public object Value { get; set; }
        public object Tag { get; set; }
        public override string ToString() { return Convert.ToString(Value); }
    }

    public class ImageListBoxItem : ListBoxItem
    {
        public ImageListBoxItem() { }
        public ImageListBoxItem(object value) : base(value) { }
        public ImageListBoxItem(object value, int imageIndex) : base(value) { ImageIndex = imageIndex; }
        public ImageListBoxItem(object value, string description, int imageIndex) : base(value) { Description = description; ImageIndex = imageIndex; }
        public ImageListBoxItem(object value, int imageIndex, object tag) : base(value, tag) { ImageIndex = imageIndex; }
        public string Description { get; set; }
        public int ImageIndex { get; set; } = -1;
        public override string ToString() { return Description ?? base.ToString(); }
    }

    /// <summary>An item of a checked list box; its CheckState follows the box it is in.</summary>
    public class CheckedListBoxItem : ListBoxItem
    {
        CheckState state;
        internal DevExpress.XtraEditors.CheckedListBoxControl Owner;
        public CheckedListBoxItem() { }
        public CheckedListBoxItem(object value) : base(value) { }
        public CheckedListBoxItem(object value, bool isChecked) : base(value) { state = isChecked ? CheckState.Checked : CheckState.Unchecked; }
        public CheckedListBoxItem(object value, CheckState checkState) : base(value) { state = checkState; }
        public CheckedListBoxItem(object value, string description) : base(value) { Description = description; }
        public CheckedListBoxItem(object value, string description, CheckState checkState) : this(value, description) { state = checkState; }
        public CheckedListBoxItem(object value, string description, CheckState checkState, bool enabled) : this(value, description, checkState) { Enabled = enabled; }
        public string Description { get; set; }
        public bool Enabled { get; set; } = true;
        public CheckState CheckState { get { return state; } set { state = value; Owner?.SyncCheck(this); } }
        internal void SetState(CheckState value) { state = value; }
        public override string ToString() { return Description ?? base.ToString(); }
    }

    public class ItemCheckEventArgs : EventArgs
    {
        public ItemCheckEventArgs(int index, CheckState state) { Index = index; State = state; }
        public int Index { get; private set; }
        public CheckState State { get; private set; }
    }
    public delegate void ItemCheckEventHandler(object sender, ItemCheckEventArgs e);
}

namespace DevExpress.XtraEditors.ButtonPanel
{
    public interface IBaseButton
    {
        string Caption { get; set; }
        Image Image { get; set; }
        object Tag { get; set; }
    }
}

namespace DevExpress.XtraEditors.ButtonsPanelControl
{
    public class GroupBoxButton : DevExpress.XtraEditors.ButtonPanel.IBaseButton
    {
        public GroupBoxButton() { }
        public GroupBoxButton(string caption, Image image) { Caption = caption; Image = image; }
        public string Caption { get; set; }
        public Image Image { get; set; }
        public object Tag { get; set; }
        public bool Visible { get; set; } = true;
        public string ToolTip { get; set; }
    }
    public class GroupBoxButtonCollection : List<DevExpress.XtraEditors.ButtonPanel.IBaseButton>
    {
        public void AddRange(DevExpress.XtraEditors.ButtonPanel.IBaseButton[] buttons) { base.AddRange(buttons); }
    }
}

