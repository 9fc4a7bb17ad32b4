/*
 * Holds string constants for MacroCategoriaMG: the entity and entity-set names and its property
 * names in Informations, and the backing table and column names in DatabaseInformations.
 */
using SolraDex.AlyCE.DomainModel;
using System.ComponentModel.DataAnnotations;
using SolraDex.Alyante.CO_TabelleModulo;

namespace SolraDex.Alyante.MG_TabelleModulo
{
	#region MacroCategoriaMG

	public partial class MacroCategoriaMG
	{
		/// <summary>
		/// Describes the available fields for metadata resolution.
		/// </summary>
		public static class Informations
		{
			#region Generated Area

			public const string EntityName = "MacroCategoriaMG";
			
			public const string EntitySetName = "MacroCategoriaMGSet";
						
			/// <summary>
			/// Each constant's value equals its own name. This list also covers
			/// IdEntityWithDescriptions and the two collections, which have no column constant
			/// below.
			/// </summary>
			public const string Descrmacrocat = "Descrmacrocat";
			public const string DittaCg18 = "DittaCg18";
			public const string IdEntityWithDescriptions = "IdEntityWithDescriptions";
			public const string IdmediaCg99 = "IdmediaCg99";
			public const string Idprov = "Idprov";
			public const string Macrocat = "Macrocat";
			public const string Tipocf = "Tipocf";
			public const string Categorie = "Categorie";
			public const string DescrizioniLingua = "DescrizioniLingua";
			#endregion

		}
		/// <summary>
		/// Maps the six persisted scalar properties to columns of the MG10_MACROCAT table. Every
		/// column shares the MG10_ prefix.
		/// </summary>
		public static class DatabaseInformations
		{
			#region Generated Database Informations Area
			public const string TableName = "MG10_MACROCAT";
			
			public const string Descrmacrocat = "MG10_DESCRMACROCAT";
			public const string DittaCg18 = "MG10_DITTA_CG18";
			public const string IdmediaCg99 = "MG10_IDMEDIA_CG99";
			public const string Idprov = "MG10_IDPROV";
			public const string Macrocat = "MG10_MACROCAT";
			public const string Tipocf = "MG10_TIPOCF";
			#endregion

		}
	}
	#endregion
}
