/*
 * Names the storage table and its fields for CliForDatiAccompagnamentoMG, and the strings the
 * entity uses for its property and relation names. DatabaseInformations holds the table name plus
 * one constant per scalar property, each value carrying the table's prefix. Informations repeats
 * those property names as plain strings and adds the entity, entity-set and relation names. Each
 * string in Informations is the same literal the entity passes to OnPropertyChanging,
 * OnPropertyChanged and LoadExternal, so renaming a property means changing both places.
 */
using System.ComponentModel.DataAnnotations;
using SolraDex.Alyante.MG_TabelleModulo.Contracts;
using SolraDex.AlyCE.DomainModel;
using SolraDex.AlyCE.Dal;
using SolraDex.AlyCE.Common;
using SolraDex.Alyante.MG_TabelleModulo.Contracts.Projections;
using SolraDex.AlyCE.DomainModel.Validations;
using SolraDex.Alyante.MG_TabelleModulo.Extensions;
namespace SolraDex.Alyante.MG_TabelleModulo
{
    public partial class CliForDatiAccompagnamentoMG
    {
        /// <summary>
        /// Informazioni generali per la classe 'CliForDatiAccompagnamentoMG'.
        /// </summary>
        public static class DatabaseInformations
        {
            /// <summary>
            /// Every other constant in this class begins with this value followed by an underscore,
            /// so the table name and field names must change together.
            /// </summary>
            public const string TableName = "MG27_CLIFORACC";
            public const string AspettoMg99 = "MG27_ASPETTO_MG99";
			public const string CliforCg44 = "MG27_CLIFOR_CG44";
			public const string DittaCg18 = "MG27_DITTA_CG18";
			public const string IdmediaCg99 = "MG27_IDMEDIA_CG99";
			public const string ImballoMg95 = "MG27_IMBALLO_MG95";
			public const string PortoMg91 = "MG27_PORTO_MG91";
			public const string SpedizMg15 = "MG27_SPEDIZ_MG15";
			public const string TipocfCg44 = "MG27_TIPOCF_CG44";
			public const string TipospedMg93 = "MG27_TIPOSPED_MG93";
			public const string Vett1Mg14 = "MG27_VETT1_MG14";
			public const string Vett2Mg14 = "MG27_VETT2_MG14";
			
		}

        /// <summary>
        /// Each property constant here equals its property's name in the entity class, so code that
        /// reaches properties by string can use these in place of literals.
        /// </summary>
        public static class Informations
        {
            public const string EntityName = "CliForDatiAccompagnamentoMG";
            public const string EntitySetName = "CliForDatiAccompagnamentoMGSet";
            #region properties
            public const string AspettoMg99 = "AspettoMg99";
			public const string CliforCg44 = "CliforCg44";
			public const string DittaCg18 = "DittaCg18";
			public const string IdmediaCg99 = "IdmediaCg99";
			public const string ImballoMg95 = "ImballoMg95";
			public const string PortoMg91 = "PortoMg91";
			public const string SpedizMg15 = "SpedizMg15";
			public const string TipocfCg44 = "TipocfCg44";
			public const string TipospedMg93 = "TipospedMg93";
			public const string Vett1Mg14 = "Vett1Mg14";
			public const string Vett2Mg14 = "Vett2Mg14";
			#endregion

            #region relations
            /// <summary>
            /// The two Parent names share the entity's single ParentEntity slot, so only one of
            /// them is non-null at a time. The other seven match the related-entity properties and
            /// the relation names passed to LoadExternal.
            /// </summary>
            public const string ParentClienteFornitore = "ParentClienteFornitore";
            public const string ParentCliForClassificazioni = "ParentCliForClassificazioni";
            public const string AspettoBeneMG = "AspettoBeneMG";
            public const string ImballoMG = "ImballoMG";
            public const string PortoMG = "PortoMG";
            public const string SpedizioniereMG = "SpedizioniereMG";
            public const string TipoSpedizioneMG = "TipoSpedizioneMG";
            public const string VettoreMG1 = "VettoreMG1";
            public const string VettoreMG2 = "VettoreMG2";
			#endregion
        }
    }
}
