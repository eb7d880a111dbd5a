// Stands in for DevExpress (DevExpress.LookAndFeel, DevExpress.Skins, DevExpress.UserSkins):
// skin names and styles are accepted and kept; Windows Forms draws the controls.
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Drawing;

namespace DevExpress.LookAndFeel
{
    public enum LookAndFeelStyle { Flat, UltraFlat, Style3D, Office2003, WindowsXP, Skin }

    public class UserLookAndFeel
    {
        public static UserLookAndFeel Default { get; } = new UserLookAndFeel();
        public string SkinName { get; set; } = "DevExpress Style";
        public bool UseDefaultLookAndFeel { get; set; } = true;
        public LookAndFeelStyle Style { get; set; } = LookAndFeelStyle.Skin;
        public Color SkinMaskColor { get; set; }
        /// <summary>
        /// Only records the name and style. No control is redrawn, unlike DevExpress, which applies
        /// the skin to the controls that use this look and feel.
        /// </summary>
        public void SetSkinStyle(string skinName) { SkinName = skinName; Style = LookAndFeelStyle.Skin; UseDefaultLookAndFeel = false; }
    }

    /// <summary>The application-wide look and feel component.</summary>
    public class DefaultLookAndFeel : Component
    {
        public DefaultLookAndFeel() { }
        public DefaultLookAndFeel(IContainer container) { container?.Add(this); }
        public UserLookAndFeel LookAndFeel { get { return UserLookAndFeel.Default; } }
        public bool EnableBonusSkins { get; set; }
    }
}

namespace DevExpress.Skins
{
    public class Skin { public string SkinName { get; set; } }
    public class SkinContainerCollection : List<Skin> { }

    public class SkinManager
    {
        public static SkinManager Default { get; } = new SkinManager();
        /// <summary>The skins registered: those the program names (its options screen's themes and its designers').</summary>
        public SkinContainerCollection Skins { get; } = new SkinContainerCollection
        {
            new Skin { SkinName = "DevExpress Style" }, new Skin { SkinName = "DevExpress Dark Style" },
            new Skin { SkinName = "Office 2010 Light Gray" }, new Skin { SkinName = "Office 2013" },
            new Skin { SkinName = "Visual Studio 2013 Blue" }, new Skin { SkinName = "Visual Studio 2013 Dark" },
            new Skin { SkinName = "Foggy" }, new Skin { SkinName = "Sharp Plus" }, new Skin { SkinName = "Whiteprint" },
            new Skin { SkinName = "Metropolis" }, new Skin { SkinName = "Blueprint" }, new Skin { SkinName = "Seven Classic" }
        };
        /// <summary>
        /// EnableFormSkins and BonusSkins.Register do nothing here; in DevExpress they turn on
        /// skinned form title bars and register the bonus skins.
        /// </summary>
        public static void EnableFormSkins() { }
    }
}

namespace DevExpress.UserSkins
{
    public static class BonusSkins
    {
        public static void Register() { }
    }
}
