// Stand-in for Nevron.UI.WinForm.Controls.NPopupNotify (Nevron's notification popup): Show opens a
// small window at the bottom right of the screen with the caption and content texts; Hide closes it.
using System;
using System.ComponentModel;
using System.Drawing;
using System.Text.RegularExpressions;
using System.Windows.Forms;
using Nevron.UI;
using Nevron.UI.ToolStrips;

namespace Nevron.UI.WinForm.Controls
{
    public class NPopupCaption : NToolItemContainer
    {
        public NImageAndTextItem Content { get; } = new NImageAndTextItem();
        public Nevron.GraphicsCore.NSize ButtonSize { get; set; }
        public int ButtonSpacing { get; set; }
        public ContentAlignment ButtonsAlign { get; set; }
        public NPadding ButtonsMargins { get; set; } = new NPadding(0);
        public CaptionStyle CaptionStyle { get; set; }
    }

    public class NPopupNotify : Component
    {
        Form window;
        Timer hideTimer;

        public NPopupCaption Caption { get; } = new NPopupCaption();
        public NImageAndTextItem Content { get; } = new NImageAndTextItem();
        public NPalette Palette { get; } = new NPalette();
        public Font Font { get; set; } = Control.DefaultFont;
        public Color ShapeTransparentColor { get; set; }
        public bool OptionsButton { get; set; }
        public PredefinedPopupStyle PredefinedStyle { get; set; }
        public bool AutoHide { get; set; } = true;
        public int VisibleSpan { get; set; } = 3000;
        /// <summary>0 (clear) to 255 (opaque).</summary>
        public int Opacity { get; set; } = 255;
        public PopupAnimation Animation { get; set; }
        public PopupAnimationDirection AnimationDirection { get; set; }
        public bool VisibleOnMouseOver { get; set; }
        public bool FullOpacityOnMouseOver { get; set; }
        public int AnimationInterval { get; set; }
        public int AnimationSteps { get; set; }

        public void Show()
        {
            Hide();
            window = new Form
            {
                FormBorderStyle = FormBorderStyle.FixedToolWindow,
                ShowInTaskbar = false,
                TopMost = true,
                StartPosition = FormStartPosition.Manual,
                Size = new Size(280, 130),
                Text = Plain(Caption.Content.Text),
                Opacity = Math.Max(0, Math.Min(255, Opacity)) / 255.0,
            };
            var body = new Label { Dock = DockStyle.Fill, Font = Font, Text = Plain(Content.Text), Padding = new Padding(4) };
            if (Content.Image != null) { body.Image = Content.Image; body.ImageAlign = ContentAlignment.MiddleLeft; body.TextAlign = ContentAlignment.MiddleRight; }
            window.Controls.Add(body);
            var area = Screen.PrimaryScreen.WorkingArea;
            window.Location = new Point(area.Right - window.Width - 8, area.Bottom - window.Height - 8);
            window.Show();
            // The window shows at once and closes when the timer fires, even with the mouse over
            // it, because Animation, AnimationDirection, AnimationInterval, AnimationSteps,
            // VisibleOnMouseOver and FullOpacityOnMouseOver are stored but never read here, unlike
            // Nevron's popup, which slides and fades as those settings ask.
            if (AutoHide)
            {
                hideTimer = new Timer { Interval = Math.Max(1, VisibleSpan) };
                hideTimer.Tick += (s, e) => Hide();
                hideTimer.Start();
            }
        }

        public void Hide()
        {
            hideTimer?.Dispose();
            hideTimer = null;
            window?.Close();
            window = null;
        }

        /// <summary>The texts carry simple markup (b, font, br): shown as plain lines.</summary>
        static string Plain(string text)
        {
            if (string.IsNullOrEmpty(text)) return "";
            text = Regex.Replace(text, @"<br\s*/?>|</br>", "\n", RegexOptions.IgnoreCase);
            return Regex.Replace(text, "<[^>]+>", "").Trim();
        }

        protected override void Dispose(bool disposing)
        {
            if (disposing) Hide();
            base.Dispose(disposing);
        }
    }
}
