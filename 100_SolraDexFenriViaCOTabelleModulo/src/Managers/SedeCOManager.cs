/*
 * Manager for SedeCODTO whose only addition to BaseManager is the root entity name, returned by
 * RootEntityName from the constant.
 */
namespace SolraDex.FenriVia.CO_TabelleModulo.Managers
{
	using DomainModel = SolraDex.FenriVia.CO_TabelleModulo.DTO;
	using Helpers = SolraDex.AlyCE.Common.Helpers;
	using SolraDex.AlyCE.Services.Managers;
	
	public class SedeCOManager : BaseManager<DomainModel.SedeCODTO>
	{
		/// <summary>
		/// Internal const, readable within the assembly without creating a manager.
		/// </summary>
		internal const string ManagerRootEntityName = "SedeCO";

		public override string RootEntityName
		{
			get
			{
				return ManagerRootEntityName;
			}
		}

		public SedeCOManager()
		{
		}
	}
}
