namespace SolraDex.Alyante.CI_TabelleModulo
{
	using System.ComponentModel.DataAnnotations;
	using System.Diagnostics.CodeAnalysis;
	using System.ComponentModel;
	using System.CodeDom.Compiler;

	using SolraDex.AlyCE.DomainModel;
	using SolraDex.AlyCE.DomainModel.Validations;

	/// <summary>
	/// Entity: DescrizioneLinguaCI.
	/// Description: No description available in the data dictionary.
	/// </summary>
	public partial class DescrizioneLinguaCI
	{
		#region Informations

		/// <summary>
		/// Informations of DescrizioneLinguaCI entity.
		/// </summary>
		public static class Informations
		{
			/// <summary>
			/// Name of entity.
			/// </summary>
			public const string EntityName = "DescrizioneLinguaCI";

			/// <summary>
			/// Name of entity set.
			/// </summary>
			public const string EntitySetName = "DescrizioneLinguaCISet";

			/// <summary>
			/// The value of this constant must be used to retrieve the value of the property 'CodLinguaMg52' of the entity.
			/// </summary>
			public const string CodLinguaMg52 = "CodLinguaMg52";

			/// <summary>
			/// The value of this constant must be used to retrieve the value of the property 'Descrizione' of the entity.
			/// </summary>
			public const string Descrizione = "Descrizione";

			/// <summary>
			/// The value of this constant must be used to retrieve the value of the property 'Iddeslin' of the entity.
			/// </summary>
			public const string Iddeslin = "Iddeslin";

			/// <summary>
			/// The value of this constant must be used to retrieve the value of the property 'Idprov' of the entity.
			/// </summary>
			public const string Idprov = "Idprov";

			/// <summary>
			/// The value of this constant must be used to retrieve the value of the property 'ProvidFw4a' of the entity.
			/// </summary>
			public const string ProvidFw4a = "ProvidFw4a";

			/// <summary>
			/// The value of this constant must be used to retrieve the value of the external relation 'LinguaCO' of the entity.
			/// </summary>
			public const string LinguaCO = "LinguaCO";
		}
		
		/// <summary>
		/// Database informations of this entity.
		/// </summary>
		/// <remarks>
		/// Those informations are only for debugging purpose and must not be used by application.
		/// </remarks>
		public static class DatabaseInformations
		{
			/// <summary>
			/// The constant value is the name of existing database table associated to this entity.
			/// </summary>
			public const string TableName = "CI99_DESLINGUA";

			/// <summary>
			/// The constant value is the name of database column associated to property 'CodLinguaMg52' of this entity.
			/// </summary>
			public const string CodLinguaMg52 = "CI99_CODLINGUA_MG52";

			/// <summary>
			/// The constant value is the name of database column associated to property 'Descrizione' of this entity.
			/// </summary>
			public const string Descrizione = "CI99_DESCRIZIONE";

			/// <summary>
			/// The constant value is the name of database column associated to property 'Iddeslin' of this entity.
			/// </summary>
			public const string Iddeslin = "CI99_IDDESLIN";

			/// <summary>
			/// The constant value is the name of database column associated to property 'Idprov' of this entity.
			/// </summary>
			public const string Idprov = "CI99_IDPROV";

			/// <summary>
			/// The constant value is the name of database column associated to property 'ProvidFw4a' of this entity.
			/// </summary>
			public const string ProvidFw4a = "CI99_PROVID_FW4A";
		}

		#endregion
	}
}
