// Stands in for DevExpress (DevExpress.Utils and sub-namespaces): appearances, formats, images,
// tool tips and menus, written from the calls the parts make.
using System;
using System.Collections;
using System.Collections.Generic;
using System.ComponentModel;
using System.Drawing;
using System.Globalization;
using System.IO;
using System.Windows.Forms;

namespace DevExpress.Utils
{
    public enum DefaultBoolean { True = 0, False = 1, Default = 2 }
    public enum HorzAlignment { Default = 0, Near = 1, Center = 2, Far = 3 }
    public enum VertAlignment { Default = 0, Top = 1, Center = 2, Bottom = 3 }
    public enum WordWrap { Default = 0, Wrap = 1, NoWrap = 2 }
    public enum Trimming { Default = 0, None, Character, Word, EllipsisCharacter, EllipsisWord, EllipsisPath }
    public enum FormatType { None = 0, Numeric = 1, DateTime = 2, Custom = 3 }
    public enum Locations { Default, Left, Top, Right, Bottom }
    public enum ToolTipIconType { None, Application, Asterisk, Error, Exclamation, Hand, Information, Question, Warning, WindowsLogo }
    public enum ToolTipAnchor { Default, BottomRight, Cursor, Object }
    public enum EditorShowMode { Default, MouseDown, MouseUp, Click, MouseDownFocused }

    /// <summary>Text layout of an appearance.</summary>
    public class TextOptions
    {
        internal Action Changed;
        HorzAlignment h; VertAlignment v; WordWrap w; Trimming t;
        public HorzAlignment HAlignment { get { return h; } set { h = value; Changed?.Invoke(); } }
        public VertAlignment VAlignment { get { return v; } set { v = value; Changed?.Invoke(); } }
        public WordWrap WordWrap { get { return w; } set { w = value; Changed?.Invoke(); } }
        public Trimming Trimming { get { return t; } set { t = value; Changed?.Invoke(); } }

        internal ContentAlignment ToContentAlignment()
        {
            int col = h == HorzAlignment.Center ? 1 : h == HorzAlignment.Far ? 2 : 0;
            int row = v == VertAlignment.Top ? 0 : v == VertAlignment.Bottom ? 2 : 1;
            return (ContentAlignment)(1 << (row * 4 + col));
        }
    }

    public class AppearanceOptions
    {
        public bool UseFont { get; set; }
        public bool UseBackColor { get; set; }
        public bool UseForeColor { get; set; }
        public bool UseBorderColor { get; set; }
        public bool UseImage { get; set; }
        public bool UseTextOptions { get; set; }
        public bool UseImageAlign { get; set; }
    }

    /// <summary>Colours, font and text layout of an element; owners apply it when it changes.</summary>
    public class AppearanceObject
    {
        Font font; Color back, back2, fore, border; Image image; ContentAlignment imageAlign;
        public event EventHandler Changed;
        public AppearanceObject() { TextOptions = new TextOptions(); TextOptions.Changed = OnChanged; Options = new AppearanceOptions(); ImageIndex = -1; }
        void OnChanged() { Changed?.Invoke(this, EventArgs.Empty); }
        public Font Font { get { return font ?? Control.DefaultFont; } set { font = value; Options.UseFont = value != null; OnChanged(); } }
        internal bool HasFont { get { return font != null; } }
        public Color BackColor { get { return back; } set { back = value; Options.UseBackColor = !value.IsEmpty; OnChanged(); } }
        public Color BackColor2 { get { return back2; } set { back2 = value; OnChanged(); } }
        public Color ForeColor { get { return fore; } set { fore = value; Options.UseForeColor = !value.IsEmpty; OnChanged(); } }
        public Color BorderColor { get { return border; } set { border = value; Options.UseBorderColor = !value.IsEmpty; OnChanged(); } }
        public Image Image { get { return image; } set { image = value; Options.UseImage = value != null; OnChanged(); } }
        public ContentAlignment ImageAlign { get { return imageAlign; } set { imageAlign = value; OnChanged(); } }
        public int ImageIndex { get; set; }
        public object ImageList { get; set; }
        public FontStyle FontStyleDelta { get; set; }
        public TextOptions TextOptions { get; private set; }
        public AppearanceOptions Options { get; private set; }
    }

    public class SerializableAppearanceObject : AppearanceObject { }

    /// <summary>How a value is shown as text.</summary>
    public class FormatInfo
    {
        public FormatType FormatType { get; set; }
        public string FormatString { get; set; } = "";
        public IFormatProvider Format { get; set; }

        public string GetDisplayText(object value)
        {
            if (value == null || value is DBNull) return "";
            if (FormatType == FormatType.None || string.IsNullOrEmpty(FormatString)) return Convert.ToString(value, CultureInfo.CurrentCulture);
            var f = value as IFormattable;
            if (f == null) return value.ToString();
            string fs = FormatString.Contains("{") ? null : FormatString;
            return fs != null ? f.ToString(fs, Format ?? CultureInfo.CurrentCulture) : string.Format(Format ?? CultureInfo.CurrentCulture, FormatString, value);
        }
    }

    /// <summary>A keyboard shortcut.</summary>
    public class KeyShortcut
    {
        public KeyShortcut(Keys key) { Key = key; }
        public Keys Key { get; private set; }
    }

    /// <summary>Images held by index and key; ImageStream is the designer's serialized ImageList stream.</summary>
    public class ImageCollection : Component, ISupportInitialize
    {
        public void BeginInit() { }
        public void EndInit() { }
        readonly ImageList list = new ImageList { ColorDepth = ColorDepth.Depth32Bit };
        public ImageCollection() { }
        public ImageCollection(IContainer container) { container?.Add(this); }
        public Images Images { get { return images ?? (images = new Images(list)); } }
        Images images;
        public void InsertImage(Image image, string name, Type resourceType, int index)
        {
            var rest = new List<Image>(); var keys = new List<string>();
            for (int i = index; i < list.Images.Count; i++) { rest.Add(list.Images[i]); keys.Add(list.Images.Keys[i]); }
            for (int i = list.Images.Count - 1; i >= index; i--) list.Images.RemoveAt(i);
            list.Images.Add(name, image ?? new Bitmap(Math.Max(1, ImageSize.Width), Math.Max(1, ImageSize.Height)));
            for (int i = 0; i < rest.Count; i++) list.Images.Add(keys[i] ?? "", rest[i]);
        }
        public Size ImageSize { get { return list.ImageSize; } set { list.ImageSize = value; } }
        public ImageCollectionStreamer ImageStream
        {
            get { var s = new ImageCollectionStreamer(); foreach (Image i in list.Images) s.Images.Add(i); return s; }
            set { if (value != null) foreach (var i in value.Images) list.Images.Add(i); }
        }
        public ImageList ImageList { get { return list; } }
        public static implicit operator ImageList(ImageCollection c) { return c?.list; }
    }

    public class ImageInfo
    {
        internal ImageInfo(string name, Image image) { Name = name; Image = image; }
        public string Name { get; private set; }
        public Image Image { get; private set; }
    }

    /// <summary>The images of an ImageCollection, by index or key.</summary>
    public class Images : IEnumerable
    {
        readonly ImageList list;
        internal Images(ImageList list) { this.list = list; }
        public int Count { get { return list.Images.Count; } }
        public Image this[int index] { get { return list.Images[index]; } }
        public Image this[string key] { get { return list.Images[key]; } }
        /// <summary>Names an image; an index past the end (its image missing from the resources) gets a blank placeholder image.</summary>
        public void SetKeyName(int index, string name)
        {
            if (index < 0) return;
            while (list.Images.Count <= index) list.Images.Add(new Bitmap(list.ImageSize.Width, list.ImageSize.Height));
            list.Images.SetKeyName(index, name);
        }
        public int Add(Image image) { list.Images.Add(image); return list.Images.Count - 1; }
        public int Add(Image image, string name) { list.Images.Add(name, image); return list.Images.Count - 1; }
        public void Clear() { list.Images.Clear(); }
        public string[] Keys { get { var k = new string[list.Images.Count]; list.Images.Keys.CopyTo(k, 0); return k; } }
        public List<ImageInfo> InnerImages { get { var l = new List<ImageInfo>(); for (int i = 0; i < list.Images.Count; i++) l.Add(new ImageInfo(list.Images.Keys[i], list.Images[i])); return l; } }
        public IEnumerator GetEnumerator() { return list.Images.GetEnumerator(); }
    }

    /// <summary>The images of an ImageCollection as a designer resource stores them.</summary>
    [Serializable]
    public class ImageCollectionStreamer { public List<Image> Images { get; } = new List<Image>(); }

    // Tool tips
    public abstract class BaseToolTipItem
    {
        public int LeftIndent { get; set; }
        public string Text { get; set; } = "";
        public AppearanceObject Appearance { get; } = new AppearanceObject();
        public Image Image { get; set; }
        public ToolTipItemImageOptions ImageOptions { get; } = new ToolTipItemImageOptions();
    }
    public class ToolTipItemImageOptions { public Image Image { get; set; } }
    public class ToolTipTitleItem : BaseToolTipItem { }
    public class ToolTipItem : BaseToolTipItem { }
    public class ToolTipSeparatorItem : BaseToolTipItem { }

    public class ToolTipItemCollection : List<BaseToolTipItem>
    {
    }

    /// <summary>A tool tip of several items; shown as plain text by the owners.</summary>
    public class SuperToolTip
    {
        public ToolTipItemCollection Items { get; } = new ToolTipItemCollection();
        /// <summary>
        /// Joins the item texts with line breaks and drops title styling, images and separators.
        /// DevExpress draws a super tool tip with those parts itself.
        /// </summary>
        public override string ToString()
        {
            var parts = new List<string>();
            foreach (var i in Items) if (!string.IsNullOrEmpty(i.Text)) parts.Add(i.Text);
            return string.Join(Environment.NewLine, parts);
        }
    }


    /// <summary>Shows hints through a Windows Forms ToolTip.</summary>
    public class ToolTipController : Component
    {
        readonly ToolTip tip = new ToolTip();
        public ToolTipController() { }
        public ToolTipController(IContainer container) { container?.Add(this); }
        /// <summary>
        /// AllowHtmlText is stored but ignored. Hints go to a Windows Forms ToolTip as plain text,
        /// so tags show as written, unlike DevExpress, which renders them as formatting when this
        /// is true.
        /// </summary>
        public bool AllowHtmlText { get; set; }
        public int InitialDelay { get { return tip.InitialDelay; } set { tip.InitialDelay = value; } }
        public int AutoPopDelay { get { return tip.AutoPopDelay; } set { tip.AutoPopDelay = value; } }

        public void ShowHint(string text, Point location) { var f = Form.ActiveForm; if (f != null) tip.Show(text, f, f.PointToClient(location), 3000); }
        public void ShowHint(string text, string title, Control control) { tip.ToolTipTitle = title; tip.Show(text, control, 3000); }
        public void ShowHint(string text) { ShowHint(text, Cursor.Position); }
        public void ShowHint(string text, string title) { tip.ToolTipTitle = title; ShowHint(text, Cursor.Position); }
        public void HideHint() { var f = Form.ActiveForm; if (f != null) tip.Hide(f); }
        public void SetToolTip(Control control, string text) { tip.SetToolTip(control, text); }
    }
}

namespace DevExpress.Utils.Svg
{
    /// <summary>A vector image; kept as given.</summary>
    public class SvgImage
    {
        public SvgImage() { }
        /// <summary>
        /// The stream is only copied into Data and is never parsed or drawn, unlike DevExpress,
        /// which reads the SVG into elements that it can render.
        /// </summary>
        public SvgImage(Stream stream) { Data = new MemoryStream(); stream.CopyTo(Data); }
        public MemoryStream Data { get; private set; }
        public static SvgImage FromFile(string path) { using (var s = File.OpenRead(path)) return new SvgImage(s); }
    }
}
