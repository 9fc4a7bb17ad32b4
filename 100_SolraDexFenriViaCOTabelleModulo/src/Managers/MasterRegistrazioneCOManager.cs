/*
 * Manager for MasterRegistrazioneCODTO whose only addition to BaseManager is the root entity name,
 * returned by RootEntityName from the constant below.
 */
namespace SolraDex.FenriVia.CO_TabelleModulo.Managers
{
	using DomainModel = SolraDex.FenriVia.CO_TabelleModulo.DTO;
	using Helpers = SolraDex.AlyCE.Common.Helpers;
	using SolraDex.AlyCE.Services.Managers;
	
	public class MasterRegistrazioneCOManager : BaseManager<DomainModel.MasterRegistrazioneCODTO>
	{
		/// <summary>
		/// Being internal and const, it can be read within the assembly without creating a manager.
		/// </summary>
		internal const string ManagerRootEntityName = "MasterRegistrazioneCO";

		public override string RootEntityName
		{
			get
			{
				return ManagerRootEntityName;
			}
		}

		public MasterRegistrazioneCOManager()
		{
		}
	}
}
