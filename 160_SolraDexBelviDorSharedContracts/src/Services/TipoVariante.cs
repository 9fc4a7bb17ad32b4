/*
 * Gives every variant kind an explicit number, so the values stay stable when members are added or
 * reordered.
 */
namespace SolraDex.AlyCE.Shared.Contracts.Services
{
    //Sync con la enum TipoVariante presente nel db
    public enum TipoVariante
	{
		NonDefinita     = 0,
		Scorte          = 1,
		Confezioni      = 2,
		Ubicazioni      = 3,
		Lifo            = 4,
		Listini         = 5,
		PackingList     = 6,
		Produzione      = 7,
		UbicazDinamiche = 8,
		ArticoliClienti = 9,
		ArticoliFornitori = 10,
		ArticoliAlternativi = 11,
		ArticoliSostitutivi = 12,
		ArticoliConcorrenti = 13,
		BarCode = 14,
		/// <summary>
		/// From here, Variante-prefixed names are aliases: each equals the short name above, e.g.
		/// VarianteScorta == Scorte == 1.
		/// </summary>
		VarianteScorta = Scorte,
		VarianteConfezione = Confezioni,
		VarianteUbicazioneFissa = Ubicazioni,
		VarianteLifo = Lifo,
		VarianteListino = Listini,
		VariantePackingList = PackingList,
		VarianteDimBasCubic = Produzione,
		VarianteUbicazioneMultipla = UbicazDinamiche,
		VarianteArticoloCliente = ArticoliClienti,
		VarianteArticoloFornitore = ArticoliFornitori,
		VarianteArticoloAlternativo = ArticoliAlternativi,
		VarianteArticoloSostituto = ArticoliSostitutivi,
		VarianteArticoloConcorrente = ArticoliConcorrenti,
		VarianteBarCode = BarCode,
		/// <summary>
		/// VarianteArticolo is the only prefixed name with its own value, 15, following BarCode at
		/// 14.
		/// </summary>
		VarianteArticolo = 15
       
	}
}
