using SolraDex.Alyante.MG_WMSConnector;
using SolraDex.AlyCE.Services.Common.Profiles;
using SolraDex.FenriVia.MG_Documenti.DTO;

namespace SolraDex.FenriVia.MG_Documenti.Profiles
{
	/// <summary>
	/// The movements that the WMS sends (WMSOperationsImportOpListDTO) copied member by member into
	/// the list that the import service hands to the import program.
	/// </summary>
	public class WMSOperationsImportOpListDTOProfile : BaseProfile
	{
		public WMSOperationsImportOpListDTOProfile()
		{
			CreateMap<WMSOperationsImportOpListDTO, WMSOperationsImportOpList>();
			CreateMap<WMSOperationsImportOpMasterDTO, WMSOperationsImportOpMaster>();
			CreateMap<WMSOperationsImportOpDetailDTO, WMSOperationsImportOpDetail>();
		}
	}
}
