/*
 * Holds string constants that name the entity, its entity set and each of its properties, so other
 * code can refer to them without typing the names inline.
 */
namespace SolraDex.Alyante.MG_TabelleModulo
{
    /// <summary>
    /// Entity informations
    /// </summary>
    public partial class AnagraficaLottoMG
    {
        /// <summary>
        /// Entity and property names
        /// </summary>
        public static class Informations
        {
            /// <summary>
            /// Name of corresponding entity
            /// </summary>
            public const string EntityName = "AnagraficaLottoMG";
            /// <summary>
            /// Name of corresponding entity set
            /// </summary>
            public const string EntitySetName = "AnagraficaLottoMGSet";
            /// <summary>
            /// Each value is the property's own name, not the column name; the matching MG4G_
            /// column names are in DatabaseInformations.
            /// </summary>
            public const string CodArtMg66 = "CodArtMg66";
            public const string CodLotto = "CodLotto";
            public const string Datacre = "Datacre";
            public const string Datascad = "Datascad";
            public const string Desclotto = "Desclotto";
            public const string DittaCg18 = "DittaCg18";
            public const string Guid = "Guid";
            public const string IdmediaCg99 = "IdmediaCg99";
            public const string Lib1 = "Lib1";
            public const string Note = "Note";
            public const string OpzioneMg5e = "OpzioneMg5e";
            /// <summary>
            /// Names the navigation property, so DatabaseInformations has no column for it.
            /// </summary>
            public const string PubblicazioneAttualeCO = "PubblicazioneAttualeCO";
        }
    }
}
