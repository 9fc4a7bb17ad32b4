/*
 * Describes an element placed at a fixed position and size, adding an Anchor value to the Pos,
 * Size and Margin kept by BaseLayoutInfo. Its constructors assign through the Pos and Size
 * setters, so the values passed in become OriginalPos and OriginalSize, and equality and hashing
 * fold Anchor into the base comparison.
 */
using System.Windows;

namespace SolraDex.AlyCE.UI.Common.Layouts
{
    public class AbsoluteLayoutInfo : BaseLayoutInfo
    {
        public Anchor Anchor { get; set; }

        public AbsoluteLayoutInfo()
        {
        }

        /// <summary>
        /// Places the element at the origin (0, 0) with the given size.
        /// </summary>
        public AbsoluteLayoutInfo(Size size)
            : this(EmptyPoint, size)
        {
        }

        public AbsoluteLayoutInfo(Point pos, Size size)
        {
            Pos = pos;
            Size = size;
            Anchor = Anchor.None;
        }

        public override string ToString()
        {
            return string.Format("{0}, Anchor: {1}", base.ToString(), Anchor);
        }

        protected bool Equals(AbsoluteLayoutInfo other)
        {
            return base.Equals(other) && Anchor == other.Anchor;
        }

        public override bool Equals(object obj)
        {
            if (ReferenceEquals(null, obj)) return false;
            if (ReferenceEquals(this, obj)) return true;
            if (obj.GetType() != this.GetType()) return false;
            return Equals((AbsoluteLayoutInfo) obj);
        }

        public override int GetHashCode()
        {
            unchecked
            {
                // The enum is cast to its integer value and mixed in with the same multiply-by-397
                // step the base hash uses.
                return (base.GetHashCode() * 397) ^ (int) Anchor;
            }
        }
    }
}
