using System.Collections;
using System.Collections.Generic;
using System.Drawing;
using SolraDex.AlyCE.ProjectGenerator.Utils;

namespace SolraDex.AlyCE.ProjectGenerator.Statistics.Entities
{
    /// <summary>
    /// Ordered points of one chart line, with its label, colour and x-axis range.
    /// </summary>
    public class Series<TX, TY> : IEnumerable<GraphPoint<TX, TY>> where TX : struct
                                                                   where TY : struct
    {
        private readonly List<GraphPoint<TX, TY>> _points;

        public Series()
        {
            _points = new List<GraphPoint<TX, TY>>();
        }

        public int Length
        {
            get
            {
                return _points.Count;
            }
        }

        public string Description { get; set; }

        /// <summary>
        /// Allows set aspect for a serie graphic.
        /// </summary>
        public Color Color { get; set; }

        /// <summary>
        /// Not set by the collection itself; rules fill the range as they add points.
        /// </summary>
        public int XAxisMinValue { get; set; }

        public int XAxisMaxValue { get; set; }

        /// <summary>
        /// Adds a point to a serie.
        /// </summary>
        /// <param name="point">The point to add.</param>
        /// <exception cref="System.ArgumentNullException">Occurs when the parameter <paramref name="point"/> is null.</exception>
        public void AddPoint(GraphPoint<TX, TY> point)
        {
            if (point == null) throw new System.ArgumentNullException("point");

            _points.Add(point);
        }

        /// <summary>
        /// Adds a point to a serie.
        /// </summary>
        /// <param name="xpoint">The X Point.</param>
        /// <param name="ypoint">The Y Point.</param>
        public void AddPoint(TX xpoint, TY ypoint)
        {
            // Unlike the other overload, this one cannot receive null because it builds the point
            // itself.
            _points.Add(new GraphPoint<TX, TY>(xpoint, ypoint));
        }

        public IEnumerator<GraphPoint<TX, TY>> GetEnumerator()
        {
            return _points.GetEnumerator();
        }

        IEnumerator IEnumerable.GetEnumerator()
        {
            return GetEnumerator();
        }
    }
}
