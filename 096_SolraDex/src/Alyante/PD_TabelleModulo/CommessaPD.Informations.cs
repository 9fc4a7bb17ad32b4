namespace SolraDex.Alyante.PD_TabelleModulo
{
	public partial class CommessaPD
	{
		/// <summary><para>Dati informativi sull'entità.</para></summary>
		public static class Informations
		{
			/// <summary><para>Nome dell'entità.</para></summary>
			public const System.String EntityName = "CommessaPD";

			/// <summary><para>Nome dell'entity set dell'entità.</para></summary>
			public const System.String EntitySetName = "CommessaPDSet";

			/// <summary><para>Nome della proprietà.</para></summary>
			public const System.String CodCausCi03 = "CodCausCi03";

			/// <summary><para>Nome della proprietà.</para></summary>
			public const System.String CodCommessa = "CodCommessa";

			/// <summary><para>Nome della proprietà.</para></summary>
			public const System.String CodSotcomm = "CodSotcomm";

			/// <summary><para>Nome della proprietà.</para></summary>
			public const System.String Descr = "Descr";

			/// <summary><para>Nome della proprietà.</para></summary>
			public const System.String DittaCg18 = "DittaCg18";

			/// <summary><para>Nome della proprietà.</para></summary>
			public const System.String IdcigcupCo1h = "IdcigcupCo1h";

			/// <summary><para>Nome della proprietà.</para></summary>
			public const System.String IdmediaCg99 = "IdmediaCg99";

			/// <summary><para>Nome della proprietà.</para></summary>
			public const System.String Pd25Guid = "Pd25Guid";

			/// <summary><para>Nome della proprietà.</para></summary>
			public const System.String PubblicazioneAttualeCO = "PubblicazioneAttualeCO";
		}
	}
}
