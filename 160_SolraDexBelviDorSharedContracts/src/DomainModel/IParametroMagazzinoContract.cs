/*
 * Exposes warehouse parameters, including the alternative-search switches and per-context variant
 * settings; both are structs, so each read returns a copy.
 */
namespace SolraDex.AlyCE.Shared.Contracts.DomainModel
{
	public interface IParametroMagazzinoContract
	{
		int Allineamento { get; }
		int GestioneCodiceArticolo { get; }
		RicercheAlternative Ricerche { get; }
		bool GestioneVariante { get; }
		ContestiVariante Contesti { get; }
		decimal ChiamataGestioneCliFor { get; }
		decimal GestioneCodiceParlante { get; }
		bool FlgFamiglia { get; }
		bool FlgSottofamiglia { get; }
        bool FlgGruppo { get; }
        bool FlgSGruppo { get; }
    }
}
