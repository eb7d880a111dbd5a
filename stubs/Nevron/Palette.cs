// Stand-in for Nevron.UI.WinForm.Controls' palettes and option objects (Nevron UI for WinForms):
// the colour schemes and the settings the parts' designers give the controls, kept as values.
using System.Drawing;
using Nevron.UI;

namespace Nevron.UI.WinForm.Controls
{
    /// <summary>
    /// The schemes the parts name. frmPass_new and Funciones store a scheme by its position in
    /// [Enum].GetNames and cast it back, so the values run 0, 1, 2... in name order.
    /// </summary>
    public enum ColorScheme { Black, Green, IceBlue, Nautilus, Obsidian, UpperHouse, VistaBlue, VistaGlass }

    public class NPalette
    {
        public ColorScheme Scheme { get; set; } = ColorScheme.VistaBlue;
        public BlendStyle BlendStyle { get; set; }

        public void Copy(NPalette palette)
        {
            Scheme = palette.Scheme;
            BlendStyle = palette.BlendStyle;
        }

        /// <summary>The colours a stand-in control paints with for its scheme.</summary>
        internal Color HeaderColor
        {
            get
            {
                switch (Scheme)
                {
                    case ColorScheme.Black: case ColorScheme.Obsidian: return Color.FromArgb(64, 64, 64);
                    case ColorScheme.Green: return Color.FromArgb(120, 170, 100);
                    case ColorScheme.Nautilus: return Color.FromArgb(90, 120, 150);
                    default: return Color.FromArgb(110, 150, 200);
                }
            }
        }
    }

    /// <summary>The application-wide palette.</summary>
    public static class NUIManager
    {
        public static NPalette Palette { get; } = new NPalette();
    }

    public enum ExpanderState { Expanded, Collapsed }
    public enum FillStyle { Solid, GradientLinear }
    public enum PredefinedPopupStyle { WarningHigh }
    public enum PopupAnimation { Window, SlideAndFade }
    public enum PopupAnimationDirection { Up, TopLeft }

    public class NTooltipInfo
    {
        public string CaptionText { get; set; } = "";
        public string ContentText { get; set; } = "";
        public int VisibleDuration { get; set; }
        public bool CanDisplay { get; set; } = true;
    }

    public class NButtonProperties
    {
        public int BorderOffset { get; set; }
        public Size ImageSize { get; set; }
        public bool ShowFocusRect { get; set; } = true;
        public bool WrapText { get; set; }
        public NTooltipInfo TooltipInfo { get; } = new NTooltipInfo();
    }

    public class NAnimationInfo
    {
        public bool Fade { get; set; }
        public bool Hide { get; set; }
        public bool Scroll { get; set; }
        public bool Slide { get; set; }
        public int Steps { get; set; }
    }

    public class NBorderInfo
    {
        public BorderStyle3D Style { get; set; }
    }

    public class NFillInfo
    {
        public FillStyle FillStyle { get; set; }
        public Color Gradient2 { get; set; }
    }

    public class NStrokeInfo
    {
        public int Rounding { get; set; }
    }
}
