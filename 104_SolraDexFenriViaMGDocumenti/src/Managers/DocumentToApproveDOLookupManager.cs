/*
 * Builds the query descriptor for the approval-document lookup. It loads the registered
 * "ApprovalDocumentDO" query and exempts it from the current-company policy. It then swaps its
 * SELECT for hand-written SQL that keeps the descriptor's own column aliases but limits rows to
 * documents the current user can move forward in their workflow.
 */
using System;
using System.Text;
using System.Linq;

using SolraDex.AlyCE.Query;
using SolraDex.AlyCE.Query.Policies;
using SolraDex.AlyCE.Services;

namespace SolraDex.FenriVia.MG_Documenti.Managers
{
    public class DocumentToApproveDOLookupManager : AbstractApprovalDocumentDOLookupManager
    {
        protected override QueryDescriptor GetQueryDescriptor()
        {
            var lm = FrameworkServices.DescriptorProvider;
            var qmgr = FrameworkServices.QueryManager;

            // Lookup info
            var lookup = lm.GetQuery("ApprovalDocumentDO");
            // A missing lookup registration throws, while a missing descriptor for an existing
            // lookup makes the method return null instead.
            if (lookup == null)
            {
                throw new ArgumentException("QueryDescriptor not found for lookupname ApprovalDocumentDO");
            }


            // get descriptor
            var desc = qmgr.GetQueryDescriptor(lookup);

            if (desc == null)
            {
                return null;
            }

            // escludo dai filtri
            desc.PoliciesToIgnore.Add(PolicyCode.AziendaCorrenteQueryDescriptorPolicy);


            // Joins the descriptor's column aliases in order, e.g. aliases NumReg and Ditta give
            // "NumReg, Ditta". This keeps the custom SELECT DISTINCT columns aligned with what the
            // descriptor expects. {1} is filled with the current UserAccount.UserId in the
            // enabling-state subquery.
            string selectList = string.Join(", ", desc.SelectList.Select(x => x.Alias).ToArray());
            // aggiungo filtri

            string sql = string.Format(@"SELECT DISTINCT {0}
            FROM VDO11_APPROVO
            INNER JOIN CO4K_FLUSSISTATI WITH(NOLOCK)
	            ON CO4K_FLUSSISTATI.CO4K_IDFLUSSO_CO4B = StatiAttuali_IdFlusso AND
	            CO4K_FLUSSISTATI.CO4K_IDSTATO_CO4C = StatiAttuali_IdStato
            INNER JOIN VFILTROSTATI WITH(NOLOCK)
	            ON VFILTROSTATI.V_GUID = DocTestataGuid
            INNER JOIN CO4J_RAMIFLUSSO WITH(NOLOCK)
	            ON CO4J_RAMIFLUSSO.CO4J_IDFLUSSO_CO4B = VFILTROSTATI.V_IDFLUSSO AND
	            CO4J_RAMIFLUSSO.CO4J_IDSTATODA_CO4C = VFILTROSTATI.V_IDSTATO
            INNER JOIN CO4K_FLUSSISTATI AS CO4K_FLUSSISTATI_2 WITH(NOLOCK)
	            ON CO4K_FLUSSISTATI_2.CO4K_IDFLUSSO_CO4B = CO4J_RAMIFLUSSO.CO4J_IDFLUSSO_CO4B AND
	            CO4K_FLUSSISTATI_2.CO4K_IDSTATO_CO4C = CO4J_RAMIFLUSSO.CO4J_IDSTATOA_CO4C 
            INNER JOIN CO4C_STATI AS CO4C_STATI_2 WITH(NOLOCK)
	            ON CO4C_STATI_2.CO4C_IDSTATO = CO4K_FLUSSISTATI_2.CO4K_IDSTATO_CO4C 
            WHERE IndTipoStato = 1
	            AND EXISTS(SELECT TOP 1 1
			                FROM VCO4R_ENBSTATI WITH(NOLOCK)
			                WHERE CO4J_RAMIFLUSSO.CO4J_IDRAMOFLUSSO = VCO4R_ENBSTATI.CO4R_IDRAMOFLUSSO_CO4J
				                AND VCO4R_ENBSTATI.CO4R_IDUTENTE_FW07 = {1})
	            AND (CO4K_FLUSSISTATI_2.CO4K_SEQ > CO4K_FLUSSISTATI.CO4K_SEQ OR CO4C_STATI_2.CO4C_INDTIPOSTATO = 3)", selectList, UserAccount.UserId);

            // From here on the descriptor carries the custom SQL text as its select statement,
            // with the current-company policy still excluded.
            desc.SqlSelect = new StringBuilder(sql);

            return desc;
        }
    }

}
