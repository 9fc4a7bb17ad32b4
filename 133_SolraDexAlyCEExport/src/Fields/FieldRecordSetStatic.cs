using SolraDex.AlyCE.Export.Interface;
using SolraDex.AlyCE.Interop;
using SolraDex.AlyCE.Shared;
using IField = SolraDex.AlyCE.Export.Interface.IField;

namespace SolraDex.AlyCE.Export.Fields
{
    /// <summary>
    ///     Rappresentazione d'un separatore di colonne per il recordset indice, dove l'accesso ai dati e per posizione
    ///     e non per nome come nel caso del class Mapper.RowRecordSet
    /// </summary>
    public class FieldRecordSetStatic : FieldRecordSetDynamic, IField
    {
        public FieldRecordSetStatic(Interop.IField field, int indice)
            : base(field)
        {
            Indice = indice;
        }

        private int Indice { get; set; }

        /// <summary>
        /// The position is the key passed to the row, which RowRecordSetStatic parses back to an
        /// integer.
        /// </summary>
        public override string PropertyName
        {
            get { return Indice.ToString(); }
        }

        public override string GetValueString(IGetPropertyValue riga)
        {
            // Reads through the row instead of the field, so it does not depend on where the
            // cursor is.
            var valore = riga.GetPropertyValue(PropertyName);
            if (valore == null)
            {
                return null;
            }

            return valore.ToString();
        }
    }
}
