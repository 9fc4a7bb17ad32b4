using System;
using System.Text;
using SolraDex.AlyCE.MetaData.Descriptors;
using SolraDex.AlyCE.MetaData.DescriptorsProvider;
using SolraDex.AlyCE.Protocol;
using SolraDex.AlyCE.Query;
using SolraDex.AlyCE.Query.Descriptor;
using SolraDex.AlyCE.Query.Policies;
using SolraDex.AlyCE.Services;
using SolraDex.AlyCE.Utilities;

namespace SolraDex.FenriVia.MG_Documenti.Managers
{
    /// <inheritdoc />
    public class DocumentoNonApprovatoLookupManager : AbstractDocumentoApprovativoLookupManager
    {
        /// <inheritdoc />
        protected override AlyCE.Query.QueryDescriptor GetQueryDescriptor()
        {
            // Builds the lookup over the DocumentoApprovativoNonFiltrato query, narrowed to
            // documents the current user declined recently.
            var descriptorProvider = FrameworkServices.DescriptorProvider;
            var queryManager = FrameworkServices.QueryManager;
            // A missing query definition is a configuration error and is reported by throwing. A
            // descriptor that cannot be built for an existing definition instead yields null.
            IQueryDescriptorItemDescriptor query = descriptorProvider.GetQuery("DocumentoApprovativoNonFiltrato");
            if (query == null)
                throw new ArgumentException("QueryDescriptor not found for lookupname DocumentoApprovativoNonFiltrato");

            QueryDescriptor queryDescriptor = queryManager.GetQueryDescriptor(query);
            if (queryDescriptor == null)
                return null;

            ((IFilterPolicy)queryDescriptor).PoliciesToIgnore.Add(PolicyCode.AziendaCorrenteQueryDescriptorPolicy);
            
            // The custom SQL replaces the descriptor's generated select. The joins on
            // CO4I_STATISTORICO for the current user and on a historical state with
            // CO4C_INDTIPOSTATO = 3 keep only documents this user moved into that state type.
            // DISTINCT collapses repeated history rows for the same document.
            String selectQuery = string.Format(@"SELECT DISTINCT [DocumentoTestataMG].[DO11_NUMREGCOL_CO99] AS [DocumentoTestataMG_NumregcolCo99], 
[DocumentoTestataMG].[DO11_NUMDOC] AS [DocumentoTestataMG_Numdoc], 
[DocumentoTestataMG].[DO11_SEZDOC] AS [DocumentoTestataMG_Sezdoc], 
[DocumentoTestataMG].[DO11_DATADOC] AS [DocumentoTestataMG_Datadoc], 
RTRIM([DocumentoTestataMG].[DO11_DOCUM_MG36]) AS [DocumentoTestataMG_DocumMg36], 
[DocumentoTestataMG].[DO11_NOTEDOCUM] AS [DocumentoTestataMG_Notedocum], 
[DocumentoTestataMG_TotaliDocumento].[DO13_TOTIMPONIBILE] AS [DocumentoTestataMG_TotaliDocumento_Totimponibile],
[DocumentoTestataMG_StatoAttualeCO_Anagrafica].[CO4C_IDSTATO] AS [DocumentoTestataMG_StatoAttualeCO_Anagrafica_Idstato], 
[DocumentoTestataMG_StatoAttualeCO_Anagrafica].[CO4C_DESCRIZIONE] AS [DocumentoTestataMG_StatoAttualeCO_Anagrafica_Descrizione], 
[DocumentoTestataMG_StatoAttualeCO_Anagrafica].[CO4C_INDTIPOSTATO] AS [DocumentoTestataMG_StatoAttualeCO_Anagrafica_IndTipostato], 
[DocumentoTestataMG_StatoAttualeCO].[CO4H_DATAVALIDITA] AS [DocumentoTestataMG_StatoAttualeCO_Datavalidita], 
[DocumentoTestataMG].[DO11_DITTA_CG18] AS [DocumentoTestataMG_Ditta], RTRIM([DocumentoTestataMG].[DO11_NUMREG_CO99]) AS [DocumentoTestataMG_NumReg],
[DocumentoTestataMG_StatoAttualeCO].[CO4H_GUID] AS [CO4H_GUID], 
[DocumentoTestataMG_TotaliDocumento].[DO13_DITTA_CG18] AS [DO13_DITTA_CG18],
RTRIM([DocumentoTestataMG_TotaliDocumento].[DO13_NUMREG_CO99]) AS [DO13_NUMREG_CO99],
[AnagraficaGeneraleCO].CG16_RAGSOANAG AS [DocumentoTestataMG_AnagraficaGeneraleCO_RagSoAnag]
FROM [DO11_DOCTESTATA] AS [DocumentoTestataMG] 
inner join [CG18_ANADITTABASE] AS [AziendaCO] ON [AziendaCO].CG18_DITTA = [DocumentoTestataMG].DO11_DITTA_CG18
inner join [CG16_ANAGGEN] AS [AnagraficaGeneraleCO] ON [AnagraficaGeneraleCO].CG16_CODICE = [AziendaCO].CG18_CODICE_CG16
    LEFT OUTER JOIN [CO4H_STATIATTUALI] AS [DocumentoTestataMG_StatoAttualeCO]  
        ON ( [DocumentoTestataMG_StatoAttualeCO].[CO4H_GUID] = [DocumentoTestataMG].[DO11_GUID] ) 
	LEFT OUTER JOIN [CO4C_STATI] AS [DocumentoTestataMG_StatoAttualeCO_Anagrafica]  
		ON ( [DocumentoTestataMG_StatoAttualeCO_Anagrafica].[CO4C_IDSTATO] = [DocumentoTestataMG_StatoAttualeCO].[CO4H_IDSTATO_CO4C] ) 
	LEFT OUTER JOIN [DO13_DOCTOTALI] AS [DocumentoTestataMG_TotaliDocumento]  
		ON ( [DocumentoTestataMG_TotaliDocumento].[DO13_DITTA_CG18] = [DocumentoTestataMG].[DO11_DITTA_CG18] AND 
			 [DocumentoTestataMG_TotaliDocumento].[DO13_NUMREG_CO99] = [DocumentoTestataMG].[DO11_NUMREG_CO99] )
inner join CO4I_STATISTORICO on co4I_guid = co4H_Guid and CO4I_ID_FW07 = {0}
inner join CO4C_STATI as statostorico on CO4I_IDSTATO_CO4C = statostorico.CO4C_IDSTATO  and statostorico.CO4C_INDTIPOSTATO = 3"
                    , UserAccount.UserId);
            ((IQueryDescriptorCustom)queryDescriptor).SqlSelect = new StringBuilder(selectQuery);

            // The date filter is bound to the StatoAttualeCO/Datavalidita node of the descriptor
            // tree. Find on a name that does not exist would make the next Childs access fail, so
            // these names must match the query definition.
            QueryDescriptorNode node =
                queryDescriptor.Root.Childs
                .Find("StatoAttualeCO").Childs
                .Find("Datavalidita");

            // Keeps documents whose current state became valid within the last ten days. Today is
            // midnight, so running on the 20th keeps dates from the 10th at 00:00 onward.
            queryDescriptor.ClauseRoot.AddCompareToValue(node, CompareOperators.GreaterThanOrEqual,
                DateTime.Today.AddDays(-10));
            return queryDescriptor;
        }
    }
}
