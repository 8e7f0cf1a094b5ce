// Replacement of DevExpress written for this project (KassenbuchII): skins as named colour schemes.
// SkinManager lists them, UserLookAndFeel.Default.SkinName selects one, and the ribbon and status bar
// of this replacement paint with its colours.
using System;
using System.Collections.ObjectModel;
using System.Drawing;
using System.Reflection;

namespace DevExpress.Skins
{
    /// <summary>One skin: its name and the colours the ribbon paints with.</summary>
    public class SkinContainer
    {
        public SkinContainer(string skinName, Color backColor, Color foreColor)
        {
            SkinName = skinName; BackColor = backColor; ForeColor = foreColor;
        }
        public string SkinName { get; }
        public Color BackColor { get; }
        public Color ForeColor { get; }
    }

    public class SkinContainerCollection : Collection<SkinContainer>
    {
        public SkinContainer this[string name]
        {
            get { foreach (var s in this) if (string.Equals(s.SkinName, name, StringComparison.OrdinalIgnoreCase)) return s; return null; }
        }
    }

    /// <summary>An assembly provides skins through public static SkinContainer fields of its types marked with this attribute.</summary>
    [AttributeUsage(AttributeTargets.Class)]
    public class SkinProviderAttribute : Attribute { }

    public class SkinManager
    {
        public static SkinManager Default { get; } = new SkinManager();

        SkinManager()
        {
            Skins.Add(new SkinContainer("Office 2007 Black", Color.FromArgb(83, 83, 83), Color.White));
            Skins.Add(new SkinContainer("Standard", SystemColors.Control, SystemColors.ControlText));
        }

        public SkinContainerCollection Skins { get; } = new SkinContainerCollection();

        /// <summary>Adds the skins that the assembly's skin providers hold, each name once.</summary>
        public void RegisterAssembly(Assembly assembly)
        {
            foreach (var t in assembly.GetTypes())
            {
                if (t.GetCustomAttribute<SkinProviderAttribute>() == null) continue;
                foreach (var f in t.GetFields(BindingFlags.Public | BindingFlags.Static))
                    if (f.GetValue(null) is SkinContainer s && Skins[s.SkinName] == null) Skins.Add(s);
            }
        }
    }
}

namespace DevExpress.UserSkins
{
    using DevExpress.Skins;

    /// <summary>The additional skins, registered through SkinManager.Default.RegisterAssembly.</summary>
    [SkinProvider]
    public sealed class BonusSkins
    {
        public static readonly SkinContainer Blau = new SkinContainer("Blau", Color.FromArgb(214, 227, 242), Color.Black);
        public static readonly SkinContainer Gruen = new SkinContainer("Grün", Color.FromArgb(220, 235, 215), Color.Black);
        public static readonly SkinContainer Dunkel = new SkinContainer("Dunkel", Color.FromArgb(45, 45, 48), Color.Gainsboro);
    }
}

namespace DevExpress.LookAndFeel
{
    using DevExpress.Skins;

    public class UserLookAndFeel
    {
        public static UserLookAndFeel Default { get; } = new UserLookAndFeel();
        string skinName = "Standard";

        /// <summary>Raised when SkinName changes; controls of this replacement repaint.</summary>
        public event EventHandler StyleChanged;

        public string SkinName
        {
            get => skinName;
            set { if (skinName == value) return; skinName = value; StyleChanged?.Invoke(this, EventArgs.Empty); }
        }

        /// <summary>The selected skin, or the standard one when the name is unknown.</summary>
        public SkinContainer ActiveSkin => SkinManager.Default.Skins[skinName] ?? SkinManager.Default.Skins["Standard"];
    }
}
