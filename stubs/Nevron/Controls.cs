// Stand-in for Nevron.UI.WinForm.Controls (Nevron UI for WinForms): each control derives from the
// Windows Forms control it plays, so buttons click, expanders expand and collapse, explorer bars
// stack their groups, and drag-and-drop works as InicioCubo uses it.
using System;
using System.ComponentModel;
using System.Drawing;
using System.Windows.Forms;
using Nevron.UI;

namespace Nevron.UI.WinForm.Controls
{
    /// <summary>Nevron's controls paint with their palette, not with their parent's colours.</summary>
    public class NButton : Button
    {
        public NButton() { BackColor = SystemColors.Control; ForeColor = SystemColors.ControlText; }

        /// <summary>
        /// TooltipInfo, ImageSize, WrapText, BorderOffset and Palette are kept but never read here,
        /// so the button paints as a plain Windows Forms button and shows no tooltip, whereas
        /// Nevron's NButton paints with its palette's scheme and shows the tooltip set in
        /// TooltipInfo.
        /// </summary>
        public NButtonProperties ButtonProperties { get; } = new NButtonProperties();
        public NPalette Palette { get; } = new NPalette();
    }

    public class NRadioButton : RadioButton
    {
        public NRadioButton() { BackColor = SystemColors.Control; ForeColor = SystemColors.ControlText; }

        public NButtonProperties ButtonProperties { get; } = new NButtonProperties();
        public NPalette Palette { get; } = new NPalette();
    }

    public class NTextBox : TextBox
    {
        public NBorderInfo Border { get; } = new NBorderInfo();
        public NPalette Palette { get; } = new NPalette();
    }

    public class NUIPanel : Panel
    {
        public NBorderInfo Border { get; } = new NBorderInfo();
        public NFillInfo FillInfo { get; } = new NFillInfo();
        public NPalette Palette { get; } = new NPalette();

        protected override void OnPaintBackground(PaintEventArgs e)
        {
            base.OnPaintBackground(e);
            if (FillInfo.FillStyle == FillStyle.GradientLinear && FillInfo.Gradient2 != Color.Empty && Width > 0 && Height > 0)
                using (var b = new System.Drawing.Drawing2D.LinearGradientBrush(ClientRectangle, BackColor, FillInfo.Gradient2, 90f))
                    e.Graphics.FillRectangle(b, ClientRectangle);
            if (Border.Style == BorderStyle3D.Sunken)
                ControlPaint.DrawBorder3D(e.Graphics, ClientRectangle, Border3DStyle.Sunken);
        }
    }

    /// <summary>
    /// A group with a header: a click on the header, or State, collapses it to the header or
    /// expands it back. Its children (buttons) are placed by the caller below the header.
    /// </summary>
    public class NExpander : Panel, ISupportInitialize
    {
        const int HeaderHeight = 24;
        ExpanderState state = ExpanderState.Expanded;
        int expandedHeight;

        public NExpander()
        {
            SetStyle(ControlStyles.ResizeRedraw | ControlStyles.OptimizedDoubleBuffer, true);
            BackColor = SystemColors.Window;
            ForeColor = SystemColors.ControlText;
        }

        public NAnimationInfo AnimationInfo { get; } = new NAnimationInfo();
        public NPalette Palette { get; } = new NPalette();
        public bool DrawBorder { get; set; }
        public bool EnableSkinning { get; set; } = true;
        public bool FocusRect { get; set; } = true;
        public Font HeaderFont { get; set; }
        public Size HeaderImageSize { get; set; }

        /// <summary>No animation runs, so a state change is over when State returns.</summary>
        public bool Collapsing => false;
        public bool Expanding => false;

        public ExpanderState State
        {
            get => state;
            set
            {
                if (value == state) return;
                if (value == ExpanderState.Collapsed)
                {
                    expandedHeight = Height;
                    state = value;
                    Height = HeaderHeight;
                }
                else
                {
                    state = value;
                    Height = Math.Max(expandedHeight, HeaderHeight);
                }
                Parent?.PerformLayout();
            }
        }

        protected override void OnMouseClick(MouseEventArgs e)
        {
            base.OnMouseClick(e);
            if (e.Button == MouseButtons.Left && e.Y < HeaderHeight)
                State = state == ExpanderState.Expanded ? ExpanderState.Collapsed : ExpanderState.Expanded;
        }

        protected override void OnPaint(PaintEventArgs e)
        {
            base.OnPaint(e);
            var header = new Rectangle(0, 0, Width, HeaderHeight);
            using (var b = new SolidBrush(Palette.HeaderColor)) e.Graphics.FillRectangle(b, header);
            TextRenderer.DrawText(e.Graphics, (state == ExpanderState.Expanded ? "▾ " : "▸ ") + Text, HeaderFont ?? Font,
                header, Color.White, TextFormatFlags.Left | TextFormatFlags.VerticalCenter);
            if (DrawBorder) ControlPaint.DrawBorder(e.Graphics, ClientRectangle, Palette.HeaderColor, ButtonBorderStyle.Solid);
        }

        protected override void OnTextChanged(EventArgs e) { base.OnTextChanged(e); Invalidate(); }

        public void BeginInit() { }
        public void EndInit() { }
    }

    /// <summary>
    /// A bar that stacks its expanders from the top. Its own scroll bar is its first child, so the
    /// groups start at Controls(1), as InicioCubo's loops expect.
    /// </summary>
    public class NExplorerBar : Panel, ISupportInitialize
    {
        const int Spacing = 8;
        readonly VScrollBar scroll = new VScrollBar { Dock = DockStyle.Right, Visible = false };

        public NExplorerBar()
        {
            Controls.Add(scroll);
            scroll.ValueChanged += (s, e) => PerformLayout();
        }

        public NPalette Palette { get; } = new NPalette();
        public bool EnableSkinning { get; set; } = true;
        public NPadding ClientPadding { get; set; } = new NPadding(Spacing);

        protected override void OnLayout(LayoutEventArgs levent)
        {
            base.OnLayout(levent);
            int content = ClientPadding.Top;
            foreach (Control c in Controls)
                if (c != scroll && c.Visible) content += c.Height + Spacing;
            scroll.Visible = content > ClientSize.Height;
            if (scroll.Visible) { scroll.Maximum = content; scroll.LargeChange = Math.Max(1, ClientSize.Height); }
            int top = ClientPadding.Top - (scroll.Visible ? scroll.Value : 0);
            int width = ClientSize.Width - ClientPadding.Left - ClientPadding.Right - (scroll.Visible ? scroll.Width : 0);
            foreach (Control c in Controls)
            {
                if (c == scroll || !c.Visible) continue;
                c.SetBounds(ClientPadding.Left, top, Math.Max(width, 1), c.Height);
                top += c.Height + Spacing;
            }
        }

        protected override void OnControlAdded(ControlEventArgs e)
        {
            base.OnControlAdded(e);
            e.Control.SizeChanged += ChildSizeChanged;
            PerformLayout();
        }

        protected override void OnControlRemoved(ControlEventArgs e)
        {
            base.OnControlRemoved(e);
            e.Control.SizeChanged -= ChildSizeChanged;
            PerformLayout();
        }

        void ChildSizeChanged(object sender, EventArgs e) => PerformLayout();

        public void BeginInit() { }
        public void EndInit() { }
    }

    /// <summary>A label (Text) on the left and its entry control on the right.</summary>
    public class NEntryContainer : Panel, ISupportInitialize
    {
        Control entry;

        public NPalette Palette { get; } = new NPalette();
        public NStrokeInfo StrokeInfo { get; } = new NStrokeInfo();
        public NPadding ClientPadding { get; set; } = new NPadding(0);
        public Size LabelSize { get; set; }

        public Control EntryControl
        {
            get => entry;
            set
            {
                entry = value;
                if (value != null && value.Parent != this) Controls.Add(value);
                PerformLayout();
            }
        }

        protected override void OnLayout(LayoutEventArgs levent)
        {
            base.OnLayout(levent);
            if (entry == null) return;
            int left = ClientPadding.Left + LabelSize.Width;
            entry.SetBounds(left, ClientPadding.Top, Math.Max(1, ClientSize.Width - left - ClientPadding.Right),
                Math.Max(1, ClientSize.Height - ClientPadding.Top - ClientPadding.Bottom));
        }

        protected override void OnPaint(PaintEventArgs e)
        {
            base.OnPaint(e);
            TextRenderer.DrawText(e.Graphics, Text, Font, new Rectangle(ClientPadding.Left, ClientPadding.Top, LabelSize.Width, ClientSize.Height),
                ForeColor, TextFormatFlags.Left | TextFormatFlags.VerticalCenter | TextFormatFlags.WordBreak);
        }

        protected override void OnTextChanged(EventArgs e) { base.OnTextChanged(e); Invalidate(); }

        public void BeginInit() { }
        public void EndInit() { }
    }
}
