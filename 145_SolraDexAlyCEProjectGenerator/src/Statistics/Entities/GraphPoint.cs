using System.Diagnostics;
using SolraDex.AlyCE.ProjectGenerator.Utils;

namespace SolraDex.AlyCE.ProjectGenerator.Statistics.Entities
{
    ///<summary>
    /// Un punto nel grafico
    ///</summary>
    [DebuggerDisplay("{Xaxis}, {Yaxis}")]
    public class GraphPoint<TX, TY> where TX : struct
        where TY : struct
    {
        /// <summary>
        /// X and Y are fixed at construction; only Tag stays writable.
        /// </summary>
        public GraphPoint(TX xaxis, TY yaxis)
        {
            Xaxis = xaxis;
            Yaxis = yaxis;
        }

        public object Tag { get; set; }

        ///<summary>
        /// Punto sull'asse delle X
        ///</summary>
        public TX Xaxis { get; private set; }

        ///<summary>
        /// Punto sull'asse delle Y
        ///</summary>
        public TY Yaxis { get; private set; }
    }
}
