/*
 * Describes a cell placement in a grid: a row and column plus how many rows and columns the
 * element spans, fixed at construction on top of the mutable base Pos, Size and Margin. The
 * two-argument constructor chains with spans of 1, and equality and hashing cover all four cell
 * values as well as the base ones.
 */
namespace SolraDex.AlyCE.UI.Common.Layouts
{
    public class GridLayoutInfo : BaseLayoutInfo
    {
        private readonly int row;
        private readonly int col;
        private readonly int rowspan;
        private readonly int colspan;

        public GridLayoutInfo(int row, int col) : this(row, col, 1, 1)
        {
        }

        /// <summary>
        /// No range checks are made, so zero or negative row, column or span values are stored as
        /// given; GridLayoutInfo(2, 3) is equal to GridLayoutInfo(2, 3, 1, 1).
        /// </summary>
        public GridLayoutInfo(int row, int col, int rowspan, int colspan)
        {
            this.row = row;
            this.col = col;
            this.rowspan = rowspan;
            this.colspan = colspan;
        }

        // set only via ctor
        public int Row
        {
            get { return row; }
        }

        public int Col
        {
            get { return col; }
        }

        public int RowSpan
        {
            get { return rowspan; }
        }

        public int ColSpan
        {
            get { return colspan; }
        }

        public override string ToString()
        {
            return string.Format(
                "{0}, Row: {1}, Col: {2}, RowSpan: {3}, ColSpan: {4}", 
                base.ToString(), 
                Row, 
                Col, 
                RowSpan, 
                ColSpan);
        }

        protected bool Equals(GridLayoutInfo other)
        {
            // other is never null here, since the object overload checks for null and the exact
            // type before casting.
            return base.Equals(other) && row == other.Row && col == other.Col && rowspan == other.RowSpan && colspan == other.ColSpan;
        }

        public override bool Equals(object obj)
        {
            if (ReferenceEquals(null, obj)) return false;
            if (ReferenceEquals(this, obj)) return true;
            if (obj.GetType() != this.GetType()) return false;
            return Equals((GridLayoutInfo) obj);
        }

        public override int GetHashCode()
        {
            unchecked
            {
                var hashCode = base.GetHashCode();
                hashCode = (hashCode * 397) ^ Row;
                hashCode = (hashCode * 397) ^ Col;
                hashCode = (hashCode * 397) ^ RowSpan;
                hashCode = (hashCode * 397) ^ ColSpan;
                return hashCode;
            }
        }
    }
}
