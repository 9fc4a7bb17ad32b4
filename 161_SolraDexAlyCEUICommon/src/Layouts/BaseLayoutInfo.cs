/*
 * Holds the position, size and margin of a laid-out element and tracks how they change. Each
 * setter first saves the current value as the previous one, so Modified and Delta compare the
 * latest assignment with the one before it, while OriginalPos and OriginalSize keep the first
 * value assigned through the setters. A zero or empty previous size means nothing has been
 * measured yet, and InvalidateModified forces that state again. Equality and hashing use only the
 * current Pos, Size and Margin.
 */
using System;
using System.Windows;

namespace SolraDex.AlyCE.UI.Common.Layouts
{
    // This class specifies a Pos, Size, and Margin
    public abstract class BaseLayoutInfo : ILayoutInfo, ILayoutInfoModified, ILayoutInfoSet
    {
        internal static readonly Point EmptyPoint = new Point(0, 0);
        internal static readonly Size EmptySize = new Size(0, 0);
        private static readonly Thickness EmptyThickness = new Thickness(0);

        /// <summary>
        /// Stays false until the Pos setter first runs; the constructor writes the fields directly,
        /// so the setter's first call still records OriginalPos.
        /// </summary>
        private bool posInitialized;
        private Point originalPos;
        private bool sizeInitialized;
        private Size originalSize;

        private Point oldPos;
        private Point pos;
        private Size oldSize;
        private Size size;

        private Thickness oldMargin;
        private Thickness margin;

        protected BaseLayoutInfo()
        {
            originalPos = EmptyPoint;
            oldPos = EmptyPoint;
            pos = EmptyPoint;

            originalSize = EmptySize;
            oldSize = EmptySize;
            size = EmptySize;

            oldMargin = EmptyThickness;
            // Goes through the setter, so oldMargin is overwritten with the field's default value
            // before margin is set; both end up as zero thickness.
            Margin = EmptyThickness;
        }

        public Point OriginalPos
        {
            get { return originalPos; }
        }

        public Size OriginalSize
        {
            get { return originalSize; }
        }

        public Point Pos
        {
            get { return pos; }
            set
            {
                oldPos = pos;
                pos = value;

                if (posInitialized)
                {
                    return;
                }

                originalPos = value;
                posInitialized = true;
            }
        }

        public Size Size
        {
            get { return size; }
            set
            {
                oldSize = size;
                size = value;

                if (sizeInitialized)
                {
                    return;
                }

                originalSize = value;
                sizeInitialized = true;
            }
        }

        public Thickness Margin
        {
            get { return margin; }
            set
            {
                oldMargin = margin;
                margin = value;
            }
        }

        /// <summary>
        /// Grows this size to cover the other layout's size in each dimension and never shrinks it;
        /// the position is untouched and a null argument throws. For example 100x50 expanded by
        /// 80x70 becomes 100x70. Assigning through the Size setter updates oldSize, so Modified and
        /// Delta see the growth.
        /// </summary>
        public void ExpandToInclude(ILayoutInfo layoutInfo)
        {
            if (layoutInfo == null)
            {
                throw new ArgumentNullException("layoutInfo");
            }

            var otherSize = layoutInfo.Size;
            var thisSize = Size;
            thisSize.Width = Math.Max(thisSize.Width, otherSize.Width);
            thisSize.Height = Math.Max(thisSize.Height, otherSize.Height);
            Size = thisSize;
        }

        public bool Modified
        {
            get
            {
                // A zero or Size.Empty previous size counts as never measured, so the element is
                // reported as modified.
                if (IsEmpty(oldSize))
                {
                    return true;
                }

                if (!Equals(Size, oldSize))
                {
                    return true;
                }

                if (!Equals(Pos, oldPos))
                {
                    return true;
                }

                if (!Equals(Margin, oldMargin))
                {
                    return true;
                }

                return false;
            }
        }

        void ILayoutInfoModified.InvalidateModified()
        {
            // Clearing oldSize makes Modified return true and Delta return (0, 0) until the next
            // Size assignment records a real previous size.
            oldSize = EmptySize;
        }

        /// <summary>
        /// Returns the change in width and height since the previous Size assignment, packed into a
        /// Point; for example 100x50 resized to 120x40 gives (20, -10).
        /// </summary>
        public Point Delta()
        {
            if (IsEmpty(oldSize))
            {
                return new Point(); // 0, 0
            }

            var dw = Size.Width - oldSize.Width;
            var dh = Size.Height - oldSize.Height;
            return new Point(dw, dh);
        }

        private static bool IsEmpty(Size size)
        {
            // Size.IsEmpty covers WPF's Size.Empty, whose width and height are negative infinity;
            // the second test covers the 0x0 value used here as the default.
            return size.IsEmpty || Equals(EmptySize, size);
        }

        public override string ToString()
        {
            return string.Format("Pos: {0}, Size: {1}, Margin: {2}", Pos, Size, Margin);
        }

        protected bool Equals(BaseLayoutInfo other)
        {
            return Pos.Equals(other.Pos) && Size.Equals(other.Size) && Margin.Equals(other.Margin);
        }

        public override bool Equals(object obj)
        {
            if (ReferenceEquals(null, obj)) return false;
            if (ReferenceEquals(this, obj)) return true;
            if (obj.GetType() != GetType()) return false;
            return Equals((BaseLayoutInfo) obj);
        }

        public override int GetHashCode()
        {
            unchecked
            {
                var hashCode = Pos.GetHashCode();
                hashCode = (hashCode * 397) ^ Size.GetHashCode();
                hashCode = (hashCode * 397) ^ Margin.GetHashCode();
                return hashCode;
            }
        }
    }
}
