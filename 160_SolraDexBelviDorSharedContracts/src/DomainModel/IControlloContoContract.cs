namespace SolraDex.AlyCE.Shared.Contracts.DomainModel
{
	/// <summary>
	/// Account check flags a cause applies to its chart-of-accounts rows.
	/// </summary>
	public interface IControlloContoContract
	{
		bool FlgAltritipi { get; }

		/// <summary>
		/// Indica se la riga [PDC] della causale dovrà anche essere codificata con listaCdc
		/// </summary>
		bool FlgCdc
		{
			get;
		}

		/// <summary>
		/// Indica se la riga [PDC] della causale dovrà anche essere codificata con colleg
		/// </summary>
		bool FlgColleg
		{
			get;
		}

		bool FlgCompet { get; }
		bool FlgLavprog { get; }
		bool FlgMagaz { get; }
		bool FlgMarglordi { get; }
		bool FlgMargnetti { get; }
		bool FlgRisult { get; }
		bool FlgTransit { get; }
	}
}
