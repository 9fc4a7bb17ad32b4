/*
 * Describes a splitter between two panes: its orientation, distance and current and previous
 * delta, plus an internal DoubleClicked flag, on top of the base Pos, Size and Margin. The
 * properties are plain values with no logic tying them together here; equality and hashing include
 * all five added members, while ToString shows only three of them.
 */
using System.Windows;
using System.Windows.Controls;

namespace SolraDex.AlyCE.UI.Common.Layouts
{
    public class SplitterLayoutInfo : BaseLayoutInfo
    {
        public SplitterLayoutInfo()
        {
            // SplitterDistance and both deltas stay 0.
            Orientation = Orientation.Vertical;
        }

        /// <summary>
        /// The int distance is widened to the double property, so 150 is stored as 150.0; Pos and
        /// Size keep the base defaults.
        /// </summary>
        public SplitterLayoutInfo(Orientation orientation, int splitterDistance)
        {
            Orientation = orientation;
            SplitterDistance = splitterDistance;
        }
	    
	    
        /// <summary>
        /// Internal, so only this assembly can set it; it still counts toward Equals and
        /// GetHashCode.
        /// </summary>
        internal bool DoubleClicked { get; set; }

        public Orientation Orientation { get; set; }
        public double SplitterDistance { get; set; }
        public double SplitterDelta { get; set; }
        public double OldSplitterDelta { get; set; }



        public override string ToString()
        {
            return string.Format(
                "{0}, Orientation: {1}, SplitterDistance: {2}, SplitterDelta: {3}", 
                base.ToString(), 
                Orientation, 
                SplitterDistance,
                SplitterDelta);
        }

        protected bool Equals(SplitterLayoutInfo other)
        {
            return base.Equals(other) && DoubleClicked == other.DoubleClicked && Orientation == other.Orientation && SplitterDistance.Equals(other.SplitterDistance) && SplitterDelta.Equals(other.SplitterDelta) && OldSplitterDelta.Equals(other.OldSplitterDelta);
        }

        public override bool Equals(object obj)
        {
            if (ReferenceEquals(null, obj)) return false;
            if (ReferenceEquals(this, obj)) return true;
            if (obj.GetType() != this.GetType()) return false;
            return Equals((SplitterLayoutInfo) obj);
        }

        public override int GetHashCode()
        {
            unchecked
            {
                var hashCode = base.GetHashCode();
                hashCode = (hashCode * 397) ^ DoubleClicked.GetHashCode();
                hashCode = (hashCode * 397) ^ (int) Orientation;
                hashCode = (hashCode * 397) ^ SplitterDistance.GetHashCode();
                hashCode = (hashCode * 397) ^ SplitterDelta.GetHashCode();
                hashCode = (hashCode * 397) ^ OldSplitterDelta.GetHashCode();
                return hashCode;
            }
        }
    }
}
