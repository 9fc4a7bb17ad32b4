// Stand-in for DevExpress.XtraEditors / DevExpress.Skins / DevExpress.LookAndFeel (not served by any
// registry): a plain panel, a skin registry and the application-wide look-and-feel with the members that
// the MES views call. Skins are only recorded; no skinned painting is done.
using System;
using System.Collections.Generic;
using System.Reflection;
using System.Windows.Forms;

namespace DevExpress.XtraEditors
{
    /// <summary>A container panel.</summary>
    public class PanelControl : Panel
    {
    }
}

namespace DevExpress.Skins
{
    /// <summary>Keeps the assemblies that carry skins and whether forms are skinned.</summary>
    public class SkinManager
    {
        public static SkinManager Default { get; } = new SkinManager();

        public static bool AllowFormSkins { get; private set; }

        private readonly List<Assembly> _assemblies = new List<Assembly>();

        public IList<Assembly> RegisteredAssemblies => _assemblies.AsReadOnly();

        public void RegisterAssembly(Assembly assembly)
        {
            if (!_assemblies.Contains(assembly))
                _assemblies.Add(assembly);
        }

        public static void EnableFormSkins()
        {
            AllowFormSkins = true;
        }
    }
}

namespace DevExpress.LookAndFeel
{
    public enum LookAndFeelStyle { Flat, UltraFlat, Style3D, Office2003, WindowsXP, Skin }

    /// <summary>The application-wide look-and-feel: the name of the active skin.</summary>
    public class UserLookAndFeel
    {
        public static UserLookAndFeel Default { get; } = new UserLookAndFeel();

        public string SkinName { get; private set; } = "";

        /// <summary>The painting style of a control that does not follow the application-wide look-and-feel.</summary>
        public LookAndFeelStyle Style { get; set; } = LookAndFeelStyle.Skin;

        public bool UseDefaultLookAndFeel { get; set; } = true;

        public event EventHandler StyleChanged;

        public void SetSkinStyle(string skinName)
        {
            SkinName = skinName ?? "";
            StyleChanged?.Invoke(this, EventArgs.Empty);
        }
    }
}
