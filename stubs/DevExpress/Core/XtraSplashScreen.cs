// Stands in for DevExpress (DevExpress.XtraSplashScreen, DevExpress.XtraWaitForm): wait forms shown
// over their parent while work runs, with a caption and description that the code updates.
// Written from the parts' calls.
using System;
using System.Drawing;
using System.Windows.Forms;

namespace DevExpress.XtraWaitForm
{
    /// <summary>The base of the wait forms that SplashScreenManager shows.</summary>
    public class WaitForm : DevExpress.XtraEditors.XtraForm
    {
        public WaitForm()
        {
            FormBorderStyle = FormBorderStyle.FixedSingle; ControlBox = false; ShowInTaskbar = false;
            StartPosition = FormStartPosition.CenterParent; TopMost = true;
        }
        public virtual void SetCaption(string caption) { }
        public virtual void SetDescription(string description) { }
    }
}

namespace DevExpress.XtraSplashScreen
{
    public interface IOverlaySplashScreenHandle : IDisposable { void Close(); }

    public class OverlayWindowOptions
    {
        public OverlayWindowOptions(bool fadeIn, bool fadeOut, Color backColor, object foreColor, double opacity, Image image, object customPainter, string skinName, object useDirectX, int animationInterval, Size imageSize)
        { BackColor = backColor; Opacity = opacity; Image = image; SkinName = skinName; ImageSize = imageSize; }
        public Color BackColor { get; set; }
        public double Opacity { get; set; }
        public Image Image { get; set; }
        public string SkinName { get; set; }
        public Size ImageSize { get; set; }
    }

    /// <summary>A panel laid over a control while it is busy.</summary>
    sealed class OverlayHandle : IOverlaySplashScreenHandle
    {
        readonly Panel panel;
        /// <summary>
        /// Only options.BackColor is used; Opacity, Image and ImageSize have no effect here, unlike
        /// DevExpress.
        /// </summary>
        public OverlayHandle(Control owner, OverlayWindowOptions options)
        {
            panel = new Panel { Dock = DockStyle.Fill, BackColor = options == null || options.BackColor.IsEmpty ? Color.DarkGray : options.BackColor };
            panel.Controls.Add(new ProgressBar { Style = ProgressBarStyle.Marquee, Width = 120, Height = 16, Anchor = AnchorStyles.None, Location = new Point(Math.Max(0, (owner.Width - 120) / 2), Math.Max(0, (owner.Height - 16) / 2)) });
            owner.Controls.Add(panel); panel.BringToFront();
            Application.DoEvents();
        }
        public void Close() { panel.Parent?.Controls.Remove(panel); panel.Dispose(); }
        public void Dispose() { Close(); }
    }

    /// <summary>Shows and closes wait forms; Default is the manager of the form being shown.</summary>
    public class SplashScreenManager
    {
        static readonly SplashScreenManager instance = new SplashScreenManager();
        Form form;
        SplashScreenManager() { }
        /// <summary>
        /// All arguments are ignored and the new manager is not tied to the form type, unlike
        /// DevExpress.
        /// </summary>
        public SplashScreenManager(Form parentForm, Type splashFormType, bool useFadeIn, bool useFadeOut) { }
        public int ClosingDelay { get; set; }
        /// <summary>
        /// Default always returns the single instance here, even with no form open; in DevExpress
        /// it is null unless a splash or wait form is showing.
        /// </summary>
        public static SplashScreenManager Default { get { return instance; } }
        internal bool IsSplashFormVisible { get { return form != null && !form.IsDisposed && form.Visible; } }

        public static void ShowForm(Type type) { ShowForm(null, type, true, true, false); }
        public static void ShowForm(Form parentForm, Type type) { ShowForm(parentForm, type, true, true, false); }
        public static void ShowForm(Form parentForm, Type type, bool useFadeIn, bool useFadeOut) { ShowForm(parentForm, type, useFadeIn, useFadeOut, false); }
        /// <summary>
        /// The form is created and shown on the calling thread, with no fade, while DevExpress runs
        /// splash and wait forms on a separate thread.
        /// </summary>
        public static void ShowForm(Form parentForm, Type type, bool useFadeIn, bool useFadeOut, bool throwExceptionIfAlreadyOpened)
        {
            if (instance.IsSplashFormVisible)
            {
                if (throwExceptionIfAlreadyOpened) throw new InvalidOperationException("Splash Form has already been opened");
                CloseForm(false);
            }
            var f = (Form)Activator.CreateInstance(type);
            instance.form = f;
            if (parentForm != null && parentForm.Visible)
            {
                var centre = new Point(parentForm.Left + (parentForm.Width - f.Width) / 2, parentForm.Top + (parentForm.Height - f.Height) / 2);
                f.StartPosition = FormStartPosition.Manual;
                f.Location = centre;
                f.Show(parentForm);
                f.Location = centre;
            }
            else { f.StartPosition = FormStartPosition.CenterScreen; f.Show(); }
            Application.DoEvents();
        }
        public static void CloseForm() { CloseForm(false); }
        public static void CloseForm(bool throwExceptionIfAlreadyClosed)
        {
            var f = instance.form; instance.form = null;
            if (f == null || f.IsDisposed) { if (throwExceptionIfAlreadyClosed) throw new InvalidOperationException("Splash Form has already been closed"); return; }
            f.Close(); f.Dispose();
        }
        /// <summary>
        /// closingDelay and parentForm are ignored, so the form closes at once.
        /// </summary>
        public static void CloseForm(bool throwExceptionIfAlreadyClosed, int closingDelay, Form parentForm) { CloseForm(throwExceptionIfAlreadyClosed); }
        public void SetWaitFormCaption(string caption) { if (form is DevExpress.XtraWaitForm.WaitForm w && !w.IsDisposed) { w.SetCaption(caption); Application.DoEvents(); } }
        public void SetWaitFormDescription(string description) { if (form is DevExpress.XtraWaitForm.WaitForm w && !w.IsDisposed) { w.SetDescription(description); Application.DoEvents(); } }
        public static IOverlaySplashScreenHandle ShowOverlayForm(Control owner) { return new OverlayHandle(owner, null); }
        public static IOverlaySplashScreenHandle ShowOverlayForm(Control owner, OverlayWindowOptions options) { return new OverlayHandle(owner, options); }
        public static void CloseOverlayForm(IOverlaySplashScreenHandle handle) { handle?.Close(); }
    }
}
