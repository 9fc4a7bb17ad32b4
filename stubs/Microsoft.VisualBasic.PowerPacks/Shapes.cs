// Stand-in for the Visual Basic Power Packs shapes (Microsoft.VisualBasic.PowerPacks), which can't be had
// here. Written from 050's designer, which puts one OvalShape into a ShapeContainer (Shapes.AddRange) and
// sets its colour, back style, place and size, and from its caller that recolours the oval and refreshes
// it. The container is a control that paints its shapes over its parent's background; an oval is an
// ellipse in its bounds, filled with BackColor when BackStyle is Opaque, and outlined.
using System.Collections.Generic;
using System.ComponentModel;
using System.Drawing;
using System.Drawing.Drawing2D;
using System.Windows.Forms;

namespace Microsoft.VisualBasic.PowerPacks
{
    public enum BackStyle
    {
        Transparent = 0,
        Opaque = 1,
    }

    /// <summary>A shape drawn by the ShapeContainer that holds it.</summary>
    public abstract class Shape : Component
    {
        public ShapeContainer Parent { get; internal set; }

        public string Name { get; set; }

        /// <summary>Repaints the shape now (its container's surface).</summary>
        public void Refresh()
        {
            Parent?.Refresh();
        }

        protected void Changed()
        {
            Parent?.Invalidate();
        }

        internal abstract void Draw(Graphics graphics);
    }

    public class OvalShape : Shape
    {
        private Color _backColor = SystemColors.Control;
        private BackStyle _backStyle = BackStyle.Transparent;
        private Point _location;
        private Size _size = new Size(75, 75);

        public Color BackColor
        {
            get => _backColor;
            set { _backColor = value; Changed(); }
        }

        public BackStyle BackStyle
        {
            get => _backStyle;
            set { _backStyle = value; Changed(); }
        }

        public Color BorderColor { get; set; } = SystemColors.WindowText;

        public Point Location
        {
            get => _location;
            set { _location = value; Changed(); }
        }

        public Size Size
        {
            get => _size;
            set { _size = value; Changed(); }
        }

        internal override void Draw(Graphics graphics)
        {
            var bounds = new Rectangle(_location, new Size(_size.Width - 1, _size.Height - 1));
            if (_backStyle == BackStyle.Opaque)
            {
                using (var brush = new SolidBrush(_backColor))
                {
                    graphics.FillEllipse(brush, bounds);
                }
            }
            using (var pen = new Pen(BorderColor))
            {
                graphics.DrawEllipse(pen, bounds);
            }
        }
    }

    /// <summary>The shapes of a container, drawn in the order they were added.</summary>
    public class ShapeCollection
    {
        private readonly ShapeContainer _owner;
        private readonly List<Shape> _shapes = new List<Shape>();

        internal ShapeCollection(ShapeContainer owner)
        {
            _owner = owner;
        }

        internal IEnumerable<Shape> Items => _shapes;

        public void AddRange(Shape[] shapes)
        {
            foreach (var shape in shapes)
            {
                shape.Parent = _owner;
                _shapes.Add(shape);
            }
            _owner.Invalidate();
        }
    }

    /// <summary>The surface on which the shapes of a form or container are drawn.</summary>
    public class ShapeContainer : UserControl
    {
        public ShapeContainer()
        {
            SetStyle(ControlStyles.SupportsTransparentBackColor | ControlStyles.OptimizedDoubleBuffer | ControlStyles.AllPaintingInWmPaint | ControlStyles.UserPaint, true);
            BackColor = Color.Transparent;
            Shapes = new ShapeCollection(this);
        }

        public ShapeCollection Shapes { get; }

        protected override void OnPaint(PaintEventArgs e)
        {
            base.OnPaint(e);
            e.Graphics.SmoothingMode = SmoothingMode.AntiAlias;
            foreach (var shape in Shapes.Items)
            {
                shape.Draw(e.Graphics);
            }
        }
    }
}
