/*
 * Maps ExportPDFDocumentoLopMG to ExportPDFDocumentoLopMGDTO and back purely by member name, with
 * no IsInMapping hooks or UpdateExternalRelations call in either direction.
 */
namespace SolraDex.FenriVia.MG_Documenti.Profiles
{
    using SolraDex.AlyCE.Services.Common.Profiles;
    using SolraDex.Alyante.MG_Documenti;
    using SolraDex.FenriVia.MG_Documenti.DTO.Jobs;

    public class ExportPDFDocumentoLopMGDTOProfile : BaseProfile
    {
        public ExportPDFDocumentoLopMGDTOProfile()
        {
            CreateMap<ExportPDFDocumentoLopMG, ExportPDFDocumentoLopMGDTO>()
                .ReverseMap();
        }
    }
}
