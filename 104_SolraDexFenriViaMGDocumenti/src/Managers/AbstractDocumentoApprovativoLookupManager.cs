/*
 * Declares two abstract lookup manager bases that both report DocumentoTestataMG as their entity
 * name and leave the rest of the lookup behaviour to BaseLookupManager and to subclasses.
 */
namespace SolraDex.FenriVia.MG_Documenti.Managers
{
    using AlyCE.Services.Managers;

    public abstract class AbstractDocumentoApprovativoLookupManager : BaseLookupManager
    {
        public override string EntityName
        {
            get { return "DocumentoTestataMG"; }
        }
    }

    public abstract class AbstractApprovalDocumentDOLookupManager : BaseLookupManager
    {
        public override string EntityName
        {
            get { return "DocumentoTestataMG"; }
        }
    }
}
