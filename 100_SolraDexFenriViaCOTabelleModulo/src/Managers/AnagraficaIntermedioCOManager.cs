/*
 * Manager for AnagraficaIntermedioCODTO whose only addition to BaseManager is the root entity
 * name, returned by RootEntityName from the constant below.
 */
namespace SolraDex.FenriVia.CO_TabelleModulo.Managers
{
	using DomainModel = SolraDex.FenriVia.CO_TabelleModulo.DTO;
	using Helpers = SolraDex.AlyCE.Common.Helpers;
	using SolraDex.AlyCE.Services.Managers;
	
	public class AnagraficaIntermedioCOManager : BaseManager<DomainModel.AnagraficaIntermedioCODTO>
	{
		/// <summary>
		/// Being internal and const, it can be read within the assembly without creating a manager.
		/// </summary>
		internal const string ManagerRootEntityName = "AnagraficaIntermedioCO";

		public override string RootEntityName
		{
			get
			{
				return ManagerRootEntityName;
			}
		}

		public AnagraficaIntermedioCOManager()
		{
		}
	}
}
