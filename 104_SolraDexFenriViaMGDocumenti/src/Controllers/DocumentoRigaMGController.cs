/*
 * Exposes the DocumentoRiga resource through the V1Controller base and turns on
 * HandleInternalResources for it.
 */
namespace SolraDex.FenriVia.MG_Documenti.Controllers
{
    using AlyCE.Services.Controllers;

    public class DocumentoRigaMGController : V1Controller
    {
        public override string ResourceName
        {
            get { return "DocumentoRiga"; }
        }

        protected override bool HandleInternalResources
        {
            get { return true; }
        }
    }
}
