// Stand-in for the VB6 COM server FWBO_APPTHEMES, found by its ProgId FWBO_APPTHEMES.CLSFW_APPTHEMES.
// Written from its caller, the pivot grid of 172 (InteropUserControl: Initialize replaces the AUTO
// template with GridTheme; LoadColorTheme reads the seven Grid*Color of a template as OLE colours).
// The templates are 172's enm_COLORTEMPLATE: NONE 0, BLUE 1, BLACK 2, ORANGE 3, GREEN 4, PURPLE 5,
// DARKBLUE 6, AUTO 7. The server's own palettes are not known: each template here has one base colour
// and its grid colours are computed from it (lighter rows, darker border); NONE (and any value outside
// the list) takes the desktop's system colours. The application's theme (GridTheme, and AUTO) follows the
// desktop: the template whose base colour is nearest to the desktop's active caption colour.
// Members: those the caller uses.
using System;
using System.Drawing;
using System.Runtime.InteropServices;

namespace FWBO_APPTHEMES
{
    [ProgId("FWBO_APPTHEMES.CLSFW_APPTHEMES")]
    public class CLSFW_APPTHEMES
    {
        private const int None = 0;
        private const int Auto = 7;

        /// <summary>The base colours of the templates BLUE to DARKBLUE (index = template).</summary>
        private static readonly Color[] Bases =
        {
            Color.Empty,
            Color.FromArgb(79, 129, 189),
            Color.FromArgb(64, 64, 64),
            Color.FromArgb(237, 125, 49),
            Color.FromArgb(112, 173, 71),
            Color.FromArgb(128, 100, 162),
            Color.FromArgb(31, 56, 100),
        };

        /// <summary>The application's grid template: the one nearest to the desktop's caption colour.</summary>
        public int GridTheme
        {
            get
            {
                var desktop = Color.FromArgb(SystemColors.ActiveCaption.ToArgb());
                var nearest = 1;
                for (var t = 2; t < Bases.Length; t++)
                {
                    if (Distance(Bases[t], desktop) < Distance(Bases[nearest], desktop)) nearest = t;
                }
                return nearest;
            }
        }

        public int GridHeaderColor(int template) => Ole(Base(template) ?? SystemColors.Control);

        public int GridHeaderFontColor(int template)
        {
            var b = Base(template);
            if (b == null) return Ole(SystemColors.ControlText);
            return Ole(b.Value.GetBrightness() < 0.5f ? Color.White : Color.Black);
        }

        public int GridOddRowColor(int template) => Ole(Mix(Base(template), Color.White, 0.85, SystemColors.Window));

        public int GridEvenRowColor(int template) => Ole(Base(template) == null ? SystemColors.Window : Color.White);

        public int GridBorderColor(int template) => Ole(Mix(Base(template), Color.Black, 0.3, SystemColors.ControlDark));

        public int GridFooterColor(int template) => Ole(Mix(Base(template), Color.White, 0.55, SystemColors.Control));

        public int GridHighLightColor(int template) => Ole(Mix(Base(template), Color.White, 0.35, SystemColors.Highlight));

        /// <summary>The template's base colour; null for NONE and values outside the list.</summary>
        private Color? Base(int template)
        {
            if (template == Auto) template = GridTheme;
            if (template <= None || template >= Bases.Length) return null;
            return Bases[template];
        }

        private static Color Mix(Color? from, Color to, double share, Color system)
        {
            if (from == null) return system;
            var f = from.Value;
            return Color.FromArgb((int)(f.R + (to.R - f.R) * share), (int)(f.G + (to.G - f.G) * share), (int)(f.B + (to.B - f.B) * share));
        }

        private static int Distance(Color a, Color b) =>
            (a.R - b.R) * (a.R - b.R) + (a.G - b.G) * (a.G - b.G) + (a.B - b.B) * (a.B - b.B);

        /// <summary>An OLE colour (red in the low byte), from the colour's own values (system colours resolved).</summary>
        private static int Ole(Color c) => ColorTranslator.ToOle(Color.FromArgb(c.ToArgb()));
    }
}
