/*
 * Describes an element docked to an edge or filling the remaining space, adding a DockStyle and a
 * Dim value to the base Pos, Size and Margin. The parameterless constructor chains to Fill with
 * Dim 0, and equality and hashing include both added fields.
 */
namespace SolraDex.AlyCE.UI.Common.Layouts
{
    public class DockLayoutInfo : BaseLayoutInfo
    {
        public double Dim { get; set; }
        public DockStyle DockStyle { get; set; }

        public DockLayoutInfo() : this(DockStyle.Fill)
        {
        }

        public DockLayoutInfo(DockStyle dockStyle) : this(dockStyle, 0)
        {
        }

        /// <summary>
        /// Pos and Size are left at the base defaults, so OriginalPos and OriginalSize stay 0 until
        /// the first assignment through their setters.
        /// </summary>
        public DockLayoutInfo(DockStyle dockStyle, double dim)
        {
            DockStyle = dockStyle;
            Dim = dim;
        }

        public override string ToString()
        {
            return string.Format(
                "{0}, Dim: {1}, DockStyle: {2}", 
                base.ToString(), 
                Dim, 
                DockStyle);
        }

        protected bool Equals(DockLayoutInfo other)
        {
            return base.Equals(other) && Dim.Equals(other.Dim) && DockStyle == other.DockStyle;
        }

        public override bool Equals(object obj)
        {
            if (ReferenceEquals(null, obj)) return false;
            if (ReferenceEquals(this, obj)) return true;
            if (obj.GetType() != this.GetType()) return false;
            return Equals((DockLayoutInfo) obj);
        }

        public override int GetHashCode()
        {
            unchecked
            {
                // Multiplication binds tighter than XOR, so this reads as ((base * 397) ^ Dim) *
                // 397, then XOR with the DockStyle integer.
                return ((base.GetHashCode() * 397) ^ Dim.GetHashCode()) * 397 ^ (int) DockStyle;
            }
        }
    }
}
