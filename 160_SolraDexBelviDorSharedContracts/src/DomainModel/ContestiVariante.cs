/*
 * Groups per-context on/off flags for variant handling, plus three enums choosing how stock
 * levels, fixed locations and bills of materials treat variants.
 */
namespace SolraDex.AlyCE.Shared.Contracts.DomainModel
{
	public struct ContestiVariante
	{
		public bool Confezioni;
		public bool Lifo;
		public bool Listini;
		public bool PackingList;
		public bool UbicMult;
		public bool BarCode;
		public bool ArtClienti;
		public bool ArtFornitori;
		public bool ArtAltern;
		public bool ArtSost;
		public bool ArtConc;

		public ScorteTipo Scorte;
		public UbicFisseTipo UbicFisse;
		public DiBaTipo DiBa;
	}

    public enum ScorteTipo
	{
		NoGestione,
		SiDuplicazioneAutomatica,
		SiDuplicazioneManuale,
		/// <summary>
		/// Explicit 3 and 4 continue the implicit 0 to 2 run, so stored numbers map directly to
		/// members.
		/// </summary>
		PerVariante = 3,
		PerConfigurazione = 4
	}

	public enum UbicFisseTipo
	{
		NoGestione,
		SiDuplicazioneAutomatica,
		SiDuplicazioneManuale,
		PerVariante = 3,
		PerConfigurazione = 4
	}

	public enum DiBaTipo
	{
		TramiteDiBa,
		TramiteConfig,
		NonGestita,
		/// <summary>
		/// Nessuna is an alias equal to NonGestita (2), so both compare equal and ToString may
		/// return either name.
		/// </summary>
		Nessuna = NonGestita
	}

}
