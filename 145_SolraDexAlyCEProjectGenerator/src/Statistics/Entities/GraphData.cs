/*
 * Holds a chart's series in insertion order together with optional X and Y axis descriptions,
 * which are null until set.
 */
using System.Collections;
using System.Collections.Generic;
using SolraDex.AlyCE.ProjectGenerator.Utils;

namespace SolraDex.AlyCE.ProjectGenerator.Statistics.Entities
{
    public class GraphData<TX, TY> : IEnumerable<Series<TX, TY>>  where TX : struct
        where TY : struct
    {
        private readonly List<Series<TX, TY>> _series;

        public GraphData()
        {
            _series = new List<Series<TX, TY>>();
        }

        public AxisDetail XAxisDetail { get; set; }

        public AxisDetail YAxisDetail { get; set; }

        /// <summary>
        /// Aggiunge una serie al grafico
        /// </summary>
        /// <param name="serie">La serie</param>
        public void AddSerie(Series<TX, TY> serie)
        {
            // A null series is rejected, so enumeration never yields null.
            if (serie == null) throw new System.ArgumentNullException("serie");
            _series.Add(serie);
        }

        public IEnumerator<Series<TX, TY>> GetEnumerator()
        {
            // Series come back in the order AddSerie received them.
            return _series.GetEnumerator();
        }

        IEnumerator IEnumerable.GetEnumerator()
        {
            return GetEnumerator();
        }
    }
}
