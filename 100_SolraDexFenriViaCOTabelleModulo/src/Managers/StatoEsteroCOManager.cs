/*
 * Manager for StatoEsteroCODTO whose only addition to BaseManager is the root entity name,
 * returned by RootEntityName from the constant.
 */
namespace SolraDex.FenriVia.CO_TabelleModulo.Managers
{
	using DomainModel = SolraDex.FenriVia.CO_TabelleModulo.DTO;
	using Helpers = SolraDex.AlyCE.Common.Helpers;
	using SolraDex.AlyCE.Services.Managers;
	
	public class StatoEsteroCOManager : BaseManager<DomainModel.StatoEsteroCODTO>
	{
		/// <summary>
		/// Internal const, readable within the assembly without creating a manager instance.
		/// </summary>
		internal const string ManagerRootEntityName = "StatoEsteroCO";

		public override string RootEntityName
		{
			get
			{
				return ManagerRootEntityName;
			}
		}

		public StatoEsteroCOManager()
		{
		}
	}
}
