/*
 * Describes an element in a stacked layout by a single Dim value, starting with a margin of 2 on
 * every side rather than the base default of 0; Dim joins the base fields in equality and hashing.
 */
using System.Windows;

namespace SolraDex.AlyCE.UI.Common.Layouts
{
    public class StackLayoutInfo : BaseLayoutInfo
    {
        public StackLayoutInfo(double dim)
        {
            Dim = dim;
            // Set through the base setter, so oldMargin holds the zero margin from the base
            // constructor.
            Margin = new Thickness(2);
        }

        public double Dim { get; set; }

        public override string ToString()
        {
            return string.Format("{0}, Dim: {1}", base.ToString(), Dim);
        }

        protected bool Equals(StackLayoutInfo other)
        {
            return base.Equals(other) && Dim.Equals(other.Dim);
        }

        public override bool Equals(object obj)
        {
            if (ReferenceEquals(null, obj)) return false;
            if (ReferenceEquals(this, obj)) return true;
            if (obj.GetType() != this.GetType()) return false;
            return Equals((StackLayoutInfo) obj);
        }

        public override int GetHashCode()
        {
            unchecked
            {
                return (base.GetHashCode() * 397) ^ Dim.GetHashCode();
            }
        }
    }
}
