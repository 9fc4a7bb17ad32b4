/*
 * Holds the name strings for AnagraficaDistintaBasePD in two static classes. DatabaseInformations
 * gives the table name and one column name per property. Informations gives the entity and
 * entity-set names plus each property name as a string. The 21 property entries line up one to one
 * across both classes and with the entity's properties. Because they are const, their values are
 * copied into any code that reads them, so changing one needs that code rebuilt.
 */
#region Usings

using System;
using System.ComponentModel.DataAnnotations;
using System.ComponentModel.DataAnnotations.Schema;
using SolraDex.AlyCE.DomainModel;
using SolraDex.AlyCE.DomainModel.Validations;
using SolraDex.AlyCE.DataAccess;
using SolraDex.AlyCE.DataAccess.Entity;
using SolraDex.AlyCE.DataAccess.Metadata;

using SolraDex.AlyCE.Shared.Contracts;
using SolraDex.Alyante.CI_TabelleModulo;
using SolraDex.Alyante.CI_TabelleModulo.Services;
using SolraDex.AlyCE.Services;
using CommonValidations = SolraDex.AlyCE.DomainModel.Validations;
using Metadata = SolraDex.AlyCE.DataAccess.Metadata;

#endregion Usings

namespace SolraDex.Alyante.PD_TabelleModulo
{
    public partial class AnagraficaDistintaBasePD
    {
        #region Constants

        /// <summary>
        /// The columns share the table's PD95_ prefix but do not follow one pattern from the
        /// property names. CodArtMg66 maps to PD95_CODART_MG66, while IndTipoespl maps to
        /// PD95_INDTIPOESPL. Each pair must therefore be kept in step by hand.
        /// </summary>
        public static class DatabaseInformations
        {
            public const string TableName = "PD95_DISBA";

            public const string CodArtMg66 = "PD95_CODART_MG66";

            public const string CodiceDb = "PD95_CODICE_DB";

            public const string DittaCg18 = "PD95_DITTA_CG18";

            public const string Dtcreaz = "PD95_DTCREAZ";

            public const string Esclfigl1Mg82 = "PD95_ESCLFIGL1_MG82";

            public const string Esclfigl2Mg82 = "PD95_ESCLFIGL2_MG82";

            public const string Esclfigl3Mg82 = "PD95_ESCLFIGL3_MG82";

            public const string Esclfigl4Mg82 = "PD95_ESCLFIGL4_MG82";

            public const string Esclpadre1Mg82 = "PD95_ESCLPADRE1_MG82";

            public const string Esclpadre2Mg82 = "PD95_ESCLPADRE2_MG82";

            public const string Esclpadre3Mg82 = "PD95_ESCLPADRE3_MG82";

            public const string Esclpadre4Mg82 = "PD95_ESCLPADRE4_MG82";

            public const string Guid = "PD95_GUID";

            /// <summary>
            /// Column of the one key member that Equals compares and AnagraficaDistintaBasePDKey
            /// holds.
            /// </summary>
            public const string Iddisba = "PD95_IDDISBA";

            public const string Iddisbaorigine = "PD95_IDDISBAORIGINE";

            public const string IdmediaCg99 = "PD95_IDMEDIA_CG99";

            public const string IndTipoespl = "PD95_INDTIPOESPL";

            public const string Lottorif = "PD95_LOTTORIF";

            public const string Nota = "PD95_NOTA";

            public const string Opzione = "PD95_OPZIONE";

            public const string TipoDistinta = "PD95_TIPO_DISTINTA";
        }

        /// <summary>
        /// These property-name strings are the same ones the property setters pass to
        /// OnPropertyChanging and OnPropertyChanged. Renaming a property without updating both
        /// leaves them out of step.
        /// </summary>
        public static class Informations
        {
            public const string EntityName = "AnagraficaDistintaBasePD";

            /// <summary>
            /// EntitySetName is EntityName with Set appended.
            /// </summary>
            public const string EntitySetName = "AnagraficaDistintaBasePDSet";

            public const string CodArtMg66 = "CodArtMg66";

            public const string CodiceDb = "CodiceDb";

            public const string DittaCg18 = "DittaCg18";

            public const string Dtcreaz = "Dtcreaz";

            public const string Esclfigl1Mg82 = "Esclfigl1Mg82";

            public const string Esclfigl2Mg82 = "Esclfigl2Mg82";

            public const string Esclfigl3Mg82 = "Esclfigl3Mg82";

            public const string Esclfigl4Mg82 = "Esclfigl4Mg82";

            public const string Esclpadre1Mg82 = "Esclpadre1Mg82";

            public const string Esclpadre2Mg82 = "Esclpadre2Mg82";

            public const string Esclpadre3Mg82 = "Esclpadre3Mg82";

            public const string Esclpadre4Mg82 = "Esclpadre4Mg82";

            public const string Guid = "Guid";

            public const string Iddisba = "Iddisba";

            public const string Iddisbaorigine = "Iddisbaorigine";

            public const string IdmediaCg99 = "IdmediaCg99";

            public const string IndTipoespl = "IndTipoespl";

            public const string Lottorif = "Lottorif";

            public const string Nota = "Nota";

            public const string Opzione = "Opzione";

            public const string TipoDistinta = "TipoDistinta";
        }

        #endregion Constants
    }
}
