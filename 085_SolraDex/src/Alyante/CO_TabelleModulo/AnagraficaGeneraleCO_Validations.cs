/*
 * Declares an empty validations class that has no members and checks nothing.
 */
namespace SolraDex.Alyante.CO_TabelleModulo {
	using SolraDex.AlyCE.DomainModel;
	using SolraDex.AlyCE.Shared.Contracts.Model;
	
	public class AnagraficaGeneraleCO_Validations {
	}
}
