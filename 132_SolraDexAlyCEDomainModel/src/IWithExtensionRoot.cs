namespace SolraDex.AlyCE.DomainModel
{
	/// <summary>
	/// Specifica l'interfaccia di base di estensione informativa.
	/// </summary>
	public interface IWithExtensionRoot
	{
		/// <summary>
		/// Ottiene l'estensione informativa.
		/// </summary>
		IExtension ExtensionInfo { get; }

		/// <summary>
		/// Indica la capacità di creare l'oggetto di estensione informativa dell'entity in questione.
		/// </summary>
		bool CanCreateExtensionInfo { get; }

		/// <summary>
		/// Effettua la creazione dell'oggetto estensione informativa dell'entity in questione.
		/// </summary>
		void CreateExtensionInfo(); 

        /// <summary>
        /// Ottiene il tipo che identifica l'entity in questione.
        /// </summary>
        short IdTipoAttributi { get; }

        /// <summary>
        /// Ottiene il sotto-tipo che identifica l'entity in questione.
        /// </summary>
        int IdSottoTipoAttributi { get; }
	}
}
