/*
 * Builds linear gradient brushes and the color blends that shape them, and makes a bitmap
 * transparent by sampling the color of one pixel. The transparency path runs Get_Point, which maps
 * a corner or the centre to pixel coordinates, then Get_BackColor, which reads that pixel, then
 * MakeTransparent, which clears every pixel of that color.
 */
using System.Drawing;
using System.Drawing.Imaging;
using System.Drawing.Drawing2D;

namespace Ox.Framework.Sys.Utils
{
    #region Classes et enums

    public static class GraphiqueUtils
    {
        #region Enums

        public enum PRISATROAutoTransparent
        {
            at_HautGauche
            ,at_BasGauche
            ,at_HautDroite
            ,at_BasDroite
            ,at_Centre
        }

        #endregion

        #region Variables

        #endregion

        #region Initialisations

        #endregion

        #region Destructeurs

        #endregion

        #region Méthodes Statiques

        /// <summary>
        /// The enum value of direction is cast to float and passed as the gradient angle, in
        /// degrees.
        /// </summary>
        public static LinearGradientBrush NewLinearBrush(System.Drawing.Rectangle rect, System.Drawing.Color debut, System.Drawing.Color fin, Utils.Classes.PRISATROGradientDirection direction)
        {
            return new LinearGradientBrush(rect, debut, fin, (float)direction);
        }


        public static LinearGradientBrush NewLinearBrush(System.Drawing.Rectangle rect, System.Drawing.Color debut, System.Drawing.Color fin, Utils.Classes.PRISATROGradientDirection direction, float position, Utils.Classes.PRISATROGradientPosition typepos)
        {
            // gp_Equilibre gives an even two-color gradient, and gp_Libre moves the blend point to
            // position. Any other value falls back to the even gradient and ignores position.
            switch(typepos)
            {
                case Classes.PRISATROGradientPosition.gp_Equilibre:
                    return NewLinearBrush(rect, debut, fin, direction);

                case Classes.PRISATROGradientPosition.gp_Libre:
                    return NewLinearBrush(rect, debut, fin, direction, position);
            }
            return NewLinearBrush(rect, debut, fin, direction);
        }


        /// <summary>
        /// NewLinearBrush
        /// </summary>
        public static LinearGradientBrush NewLinearBrush(System.Drawing.Rectangle rect, System.Drawing.Color debut, System.Drawing.Color fin, Utils.Classes.PRISATROGradientDirection direction, float position)
        {           

            LinearGradientBrush brush = new LinearGradientBrush(rect, debut, fin, (float)direction);
            // InterpolationColors replaces the plain two-color gradient with a three-stop blend.
            // gd_None makes the blend a single color.
            brush.InterpolationColors = GraphiqueUtils.NewColorBlend(debut, fin, direction == Utils.Classes.PRISATROGradientDirection.gd_None, position);

            return brush;
        }

        /// <summary>
        /// Stops sit at 0, position and 1, and the middle stop takes the start color. With position
        /// 0.3, debut fills 0 to 0.3, then fades to fin at 1. GDI+ expects the positions to run
        /// from 0 to 1, so position belongs in that range.
        /// </summary>
        public static ColorBlend NewColorBlend(System.Drawing.Color debut, System.Drawing.Color fin, bool mono, float position)
        {
            ColorBlend colorBlend = new ColorBlend();
            Color[] colors = new Color[3];


            colors[0] = debut;
            // In mono mode all three stops are debut, which gives a solid fill.
            if (mono)
                colors[2] = colors[0];

            else
                colors[2] = fin;

            colors[1] = colors[0];

            colorBlend.Colors = colors;
            colorBlend.Positions = new float[] { 0.0f, position, 1.0f };

            return colorBlend;
        }

        /// <summary>
        /// Two stops at 0 and 1 give the plain start-to-end gradient, or a solid fill of debut when
        /// mono is true.
        /// </summary>
        public static ColorBlend NewColorBlend(System.Drawing.Color debut, System.Drawing.Color fin, bool mono)
        {
            ColorBlend colorBlend = new ColorBlend();
            Color[] colors = new Color[2];

            colors[0] = debut;
            if (mono)
                colors[1] = colors[0];

            else
                colors[1] = fin;


            colorBlend.Colors = colors;
            colorBlend.Positions = new float[] { 0.0f, 1.00f };
            


            return colorBlend;
        }

        #endregion

        #region next release ??

        /// <summary>
        /// A value not handled by the switch leaves the point at (0, 0).
        /// </summary>
        public static Point Get_Point(Image img, PRISATROAutoTransparent trans)
        {
            Point pt = new Point();
            switch (trans)
            {
                case PRISATROAutoTransparent.at_BasDroite:
                    // Pixel indices start at 0, so the last row and column are Height - 1 and
                    // Width - 1.
                    pt.Y = img.Height - 1;
                    pt.X = img.Width - 1;
                    break;

                case PRISATROAutoTransparent.at_BasGauche:
                    pt.Y = img.Height - 1;
                    pt.X = 0;
                    break;

                case PRISATROAutoTransparent.at_Centre:
                    // Integer division rounds down, so a 101 x 50 image gives (50, 25).
                    pt.X = img.Width / 2;
                    pt.Y = img.Height / 2;
                    break;

                case PRISATROAutoTransparent.at_HautDroite:
                    pt.Y = 0;
                    pt.X = img.Width - 1;
                    break;

                case PRISATROAutoTransparent.at_HautGauche:
                    pt.Y = 0;
                    pt.X = 0;
                    break;
            }

            return pt;
        }

        public static Color Get_BackColor(Bitmap bmp, PRISATROAutoTransparent trans)
        {
            return GraphiqueUtils.Get_BackColor(bmp, GraphiqueUtils.Get_Point(bmp, trans));
        }

        /// <summary>
        /// Returns Color.Empty instead of reading a pixel when either argument fails the Assigned
        /// check.
        /// </summary>
        public static Color Get_BackColor(Bitmap bmp, Point pix)
        {
            if ((ClassUtils.Assigned(bmp)) && (ClassUtils.Assigned(pix)))
            {
                return bmp.GetPixel(pix.X, pix.Y);
            }

            return Color.Empty;
        }

        public static bool MakeTransparent(Bitmap bmp, PRISATROAutoTransparent trans)
        {
            // The sampled color is typically the background, so every pixel matching it becomes
            // transparent.
            return GraphiqueUtils.MakeTransparent(bmp, GraphiqueUtils.Get_BackColor(bmp, trans));
        }

        public static bool MakeTransparent(Bitmap bmp, Point pix)
        {
            return GraphiqueUtils.MakeTransparent(bmp, GraphiqueUtils.Get_BackColor(bmp, pix));
        }
        
        /// <summary>
        /// Returns true once Bitmap.MakeTransparent has run, and false when either argument fails
        /// the check, leaving the bitmap unchanged.
        /// </summary>
        public static bool MakeTransparent(Bitmap bmp, Color color)
        {
            if ((ClassUtils.Assigned(bmp)) && (ClassUtils.Assigned(color)))
            {
                bmp.MakeTransparent(color);
                return true;
            }

            return false;
        }

        #endregion
    }
    #endregion
}
