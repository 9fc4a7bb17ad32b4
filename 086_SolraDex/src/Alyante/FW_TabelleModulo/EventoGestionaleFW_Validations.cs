/*
 * An empty class for EventoGestionaleFW validations; it declares no members.
 */
namespace SolraDex.Alyante.FW_TabelleModulo {
	using SolraDex.AlyCE.DomainModel;

	public class EventoGestionaleFW_Validations {
	}
}
