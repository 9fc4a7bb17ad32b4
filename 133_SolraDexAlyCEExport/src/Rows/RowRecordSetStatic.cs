using SolraDex.AlyCE.Shared;
using System;

namespace SolraDex.AlyCE.Export.Rows
{
    /// <summary>
    ///     L'accessor di una riga di un recordset 'statico', ovvero dove l'accesso alle proprietà della singola riga avviene
    ///     per indice, e non per nome
    /// </summary>
    public class RowRecordSetStatic : IGetPropertyValue
    {
        public RowRecordSetStatic(Array riga)
        {
            Riga = riga;
        }

        private Array Riga { get; set; }

        /// <summary>
        /// The name is parsed as a zero-based column index; any non-numeric name yields null rather
        /// than throwing.
        /// </summary>
        public object GetPropertyValue(string indiceInt)
        {
            int indice;
            if (int.TryParse(indiceInt, out indice))
            {
                // An index outside the array bounds throws from Array.GetValue.
                return Riga.GetValue(indice);
            }
            else
            {
                return null;    
            }
        }
    }
}
