// Stand-in for the DevExpress appearance and format helpers that the pivot grid uses (DevExpress.Utils),
// the editor items of its fields (DevExpress.XtraEditors.Repository) and the printing export options:
// plain objects holding what the callers set; the pivot grid reads them when it paints and formats.
using System;
using System.Collections.Generic;
using System.Drawing;
using System.Globalization;

namespace DevExpress.Utils
{
    public enum HorzAlignment { Default, Near, Center, Far }

    public enum VertAlignment { Default, Top, Center, Bottom }

    public enum FormatType { None, Numeric, DateTime, Custom }

    public enum DefaultBoolean { True, False, Default }

    /// <summary>How a value is turned into text: a .NET format string applied to numbers or dates.</summary>
    public class FormatInfo
    {
        public FormatType FormatType { get; set; }

        public string FormatString { get; set; } = "";

        public string GetDisplayText(object value)
        {
            if (value == null || value is DBNull) return "";
            if (FormatType == FormatType.None || string.IsNullOrEmpty(FormatString)) return Convert.ToString(value, CultureInfo.CurrentCulture);
            var formattable = value as IFormattable;
            if (formattable == null) return value.ToString();
            var format = FormatString.Contains("{") ? FormatString : "{0:" + FormatString + "}";
            return string.Format(CultureInfo.CurrentCulture, format, value);
        }
    }

    public class TextOptions
    {
        public HorzAlignment HAlignment { get; set; }

        public VertAlignment VAlignment { get; set; }
    }

    public class AppearanceOptions
    {
        public bool UseBackColor { get; set; }
        public bool UseForeColor { get; set; }
        public bool UseFont { get; set; }
        public bool UseBorderColor { get; set; }
        public bool UseTextOptions { get; set; }
    }

    /// <summary>Colors, font and alignment of one element of the grid.</summary>
    public class AppearanceObject
    {
        private static readonly Font DefaultFont = new Font(FontFamily.GenericSansSerif, 8.25f);

        public Color BackColor { get; set; } = Color.Empty;
        public Color BackColor2 { get; set; } = Color.Empty;
        public Color ForeColor { get; set; } = Color.Empty;
        public Color BorderColor { get; set; } = Color.Empty;
        public Font Font { get; set; } = DefaultFont;
        public AppearanceOptions Options { get; } = new AppearanceOptions();
        public TextOptions TextOptions { get; } = new TextOptions();

        public AppearanceObject Clone()
        {
            var copy = new AppearanceObject { BackColor = BackColor, BackColor2 = BackColor2, ForeColor = ForeColor, BorderColor = BorderColor, Font = Font };
            copy.TextOptions.HAlignment = TextOptions.HAlignment;
            copy.TextOptions.VAlignment = TextOptions.VAlignment;
            return copy;
        }
    }

    /// <summary>What a saved layout holds.</summary>
    public class OptionsLayoutBase
    {
        public static OptionsLayoutBase FullLayout { get; } = new OptionsLayoutBase();
    }
}

namespace DevExpress.XtraEditors.Controls
{
    public enum BorderStyles { Default, NoBorder, Simple, Flat, HotFlat, UltraFlat, Style3D, Office2003 }

    public enum TextEditStyles { Standard, DisableTextEditor, HideTextEditor }
}

namespace DevExpress.XtraEditors.Mask
{
    public enum MaskType { None, DateTime, DateTimeAdvancingCaret, Numeric, RegEx, Regular, Simple, Custom }

    public class MaskProperties
    {
        public string EditMask { get; set; } = "";

        public MaskType MaskType { get; set; }
    }
}

namespace DevExpress.XtraEditors.Repository
{
    /// <summary>The editor of a field's cells (kind and settings only: cells are not edited in place here).</summary>
    public class RepositoryItem
    {
        public virtual string EditorTypeName => "TextEdit";

        public DevExpress.Utils.AppearanceObject Appearance { get; } = new DevExpress.Utils.AppearanceObject();
    }

    public class RepositoryItemTextEdit : RepositoryItem
    {
        public DevExpress.XtraEditors.Mask.MaskProperties Mask { get; } = new DevExpress.XtraEditors.Mask.MaskProperties();
    }

    public class RepositoryItemDateEdit : RepositoryItemTextEdit
    {
        public override string EditorTypeName => "DateEdit";
    }

    public class RepositoryItemSpinEdit : RepositoryItemTextEdit
    {
        public override string EditorTypeName => "SpinEdit";
    }

    public class RepositoryItemComboBox : RepositoryItemTextEdit
    {
        public List<object> Items { get; } = new List<object>();

        public int DropDownRows { get; set; } = 7;

        public DevExpress.XtraEditors.Controls.TextEditStyles TextEditStyle { get; set; }

        public override string EditorTypeName => "ComboBoxEdit";
    }
}

namespace DevExpress.XtraEditors
{
    /// <summary>An editor control: its value and its text.</summary>
    public class BaseEdit : System.Windows.Forms.TextBox
    {
        public object EditValue { get; set; }
    }

    public class TextEdit : BaseEdit
    {
    }
}
