/*
 * An empty class for EventoNotificaAppMobileFW validations; it declares no members.
 */
namespace SolraDex.Alyante.FW_TabelleModulo {
using SolraDex.AlyCE.DomainModel;

public class EventoNotificaAppMobileFW_Validations
{
	}
}
