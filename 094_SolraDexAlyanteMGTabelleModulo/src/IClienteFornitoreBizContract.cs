using SolraDex.AlyCE.Shared.Contracts.DomainModel;

namespace SolraDex.Alyante.MG_TabelleModulo.Contracts.Biz
{
	/// <summary>
	/// What other modules (the chart of accounts of CG) ask of the customer/supplier biz, which they
	/// create by its name "ClienteFornitoreMGBiz".
	/// </summary>
	public interface IClienteFornitoreBizContract
	{
		/// <summary>
		/// The customer or supplier of a company by its type (0 customer, 1 supplier) and code; null when unknown.
		/// </summary>
		IClienteFornitoreContract Read(decimal codiceDitta, decimal tipoCf, decimal cliFor);
	}
}
