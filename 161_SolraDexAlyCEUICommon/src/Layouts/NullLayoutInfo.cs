/*
 * Stands in as a layout that holds nothing: every getter returns a fresh default Point, Size or
 * Thickness, setters and ExpandToInclude discard their input, Modified is always false and Delta
 * is always (0, 0). Any two instances of exactly this type compare equal, matching the constant
 * hash of 0.
 */
using System.Windows;

namespace SolraDex.AlyCE.UI.Common.Layouts
{
    public class NullLayoutInfo : ILayoutInfo, ILayoutInfoModified, ILayoutInfoSet
    {
        public Point Pos
        {
            get { return new Point(); }
            set { }
        }

        public Size Size
        {
            get { return new Size(); }
            set { }
        }

        public Thickness Margin
        {
            get { return new Thickness(); }
            set { }
        }

        public void ExpandToInclude(ILayoutInfo layoutInfo)
        {
            
        }

        public bool Modified
        {
            get { return false; }
        }

        public Point OriginalPos
        {
            get { return new Point(); }
        }

        public Size OriginalSize
        {
            get { return new Size(); }
        }

        /// <summary>
        /// Public here, unlike the explicit implementation in BaseLayoutInfo, and does nothing
        /// because there is no tracked size to clear.
        /// </summary>
        public void InvalidateModified()
        {
            
        }

        public Point Delta()
        {
            return new Point();
        }

        protected bool Equals(NullLayoutInfo other)
        {
            return true;
        }

        public override bool Equals(object obj)
        {
            if (ReferenceEquals(null, obj)) return false;
            if (ReferenceEquals(this, obj)) return true;
            if (obj.GetType() != this.GetType()) return false;
            return Equals((NullLayoutInfo) obj);
        }

        public override int GetHashCode()
        {
            return 0;
        }
    }
}
