namespace SolraDex.Alyante.PD_TabelleModulo
{
	public partial class CommessaPD
	{
		/// <summary><para>Dati informativi sul database di questa entità.</para></summary>
		public static class DatabaseInformations
		{
			/// <summary><para>Nome della tabella.</para></summary>
			public const System.String TableName = "PD25_COMMESSA";

			/// <summary><para>Nome della colonna di tabella.</para></summary>
			public const System.String CodCausCi03 = "PD25_CODCAUS_CI03";

			/// <summary><para>Nome della colonna di tabella.</para></summary>
			public const System.String CodCommessa = "PD25_CODCOMMESSA";

			/// <summary><para>Nome della colonna di tabella.</para></summary>
			public const System.String CodSotcomm = "PD25_CODSOTCOMM";

			/// <summary><para>Nome della colonna di tabella.</para></summary>
			public const System.String Descr = "PD25_DESCR";

			/// <summary><para>Nome della colonna di tabella.</para></summary>
			public const System.String DittaCg18 = "PD25_DITTA_CG18";

			/// <summary><para>Nome della colonna di tabella.</para></summary>
			public const System.String IdcigcupCo1h = "PD25_IDCIGCUP_CO1H";

			/// <summary><para>Nome della colonna di tabella.</para></summary>
			public const System.String IdmediaCg99 = "PD25_IDMEDIA_CG99";

			/// <summary><para>Nome della colonna di tabella.</para></summary>
			public const System.String Pd25Guid = "PD25_GUID";
		}
	}
}
