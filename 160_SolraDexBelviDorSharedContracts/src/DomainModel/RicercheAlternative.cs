/*
 * Holds four alternative-search switches; the enum names them, plus CodiceInterno.
 */
namespace SolraDex.AlyCE.Shared.Contracts.DomainModel
{
	public struct RicercheAlternative
	{
		public bool Alias;
		public bool BarCode;
		public bool ArtCli;
		public bool ArtFor;
	}

    public enum RicercheAlternativeEnum
    {
        Alias,
        BarCode,
        ArtCli,
        ArtFor,
        /// <summary>
        /// These aliases reuse 2 and 3, and CodiceInterno is pinned to 4.
        /// </summary>
        ArticoloCliente = ArtCli,
        ArticoloFornitore = ArtFor,
        CodiceInterno = 4
    }
}
