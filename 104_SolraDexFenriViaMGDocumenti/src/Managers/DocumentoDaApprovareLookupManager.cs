/*
 * Lists documents waiting for approval by the current user, starting from the
 * DocumentoApprovativoNonFiltrato query and replacing its SQL with a hand-written select. A
 * document qualifies when its current state has type 1 and the user is enabled on some branch
 * leaving that state. That branch must also lead to a state later in the flow sequence or to a
 * state of type 3. Unlike the approved lookup, no validity-date clause is added, so the age of the
 * state does not limit the list.
 */
using System;

using SolraDex.AlyCE.Query;
using SolraDex.AlyCE.Query.NamingConvention;
using SolraDex.AlyCE.Query.Descriptor;
using SolraDex.AlyCE.Query.Policies;

using SolraDex.AlyCE.Services.Managers;
using SolraDex.AlyCE.Services.Common.Attributes;
using SolraDex.FenriVia.MG_Documenti.DTO.Custom;
using SolraDex.AlyCE.MetaData.Descriptors;
using SolraDex.AlyCE.MetaData.Descriptors.Filters;
using SolraDex.AlyCE.Services.Common;
using SolraDex.FenriVia.CO_Extendibility;
using SolraDex.FenriVia.CO_Extendibility.Managers;
using SolraDex.AlyCE.Query.Models;
using SolraDex.FenriVia.CO_TabelleModulo.DTO;
using SolraDex.AlyCE.Services.Common.Logging;
using System.Linq;
using SolraDex.AlyCE.Query.Table;
using SolraDex.AlyCE.Services;
using SolraDex.AlyCE.Common.Authentication;
using SolraDex.AlyCE.MetaData.DescriptorsProvider;
using System.Data.SqlClient;
using System.Text;

namespace SolraDex.FenriVia.MG_Documenti.Managers
{
	[DetailsSource(new Type[] { typeof(VAL_DOAPPROVALTable), typeof(VAL_DOAPPROVALTable), typeof(CO607M_TABSTATIGESTINACCTable) })]
	[ParamsMappingSource(new Type[] { typeof(DocumentoApprovatoRefLocale) })]
	public class DocumentoDaApprovareLookupManager : AbstractDocumentoApprovativoLookupManager
	{
		protected override QueryDescriptor GetQueryDescriptor()
		{
			var descriptorProvider = FrameworkServices.DescriptorProvider;
			var queryManager = FrameworkServices.QueryManager;

			var item = descriptorProvider.GetQuery("DocumentoApprovativoNonFiltrato");
			if (item == null)
			{
				throw new ArgumentException("QueryDescriptor not found for lookupname DocumentoApprovativoNonFiltrato");
			}

			var descriptor = queryManager.GetQueryDescriptor(item);
		
			// A missing query name has already thrown; a null descriptor is returned unchanged.
			if (descriptor == null)
			{
				return null;
			}

			descriptor.PoliciesToIgnore.Add(PolicyCode.AziendaCorrenteQueryDescriptorPolicy);

			// modifico clausola per approvazione
			var statoSelect = string.Format(
					@"SELECT DISTINCT [DocumentoTestataMG].[DO11_NUMREGCOL_CO99] AS [DocumentoTestataMG_NumregcolCo99], 
[DocumentoTestataMG].[DO11_NUMDOC] AS [DocumentoTestataMG_Numdoc], 
[DocumentoTestataMG].[DO11_SEZDOC] AS [DocumentoTestataMG_Sezdoc], 
[DocumentoTestataMG].[DO11_DATADOC] AS [DocumentoTestataMG_Datadoc], 
RTRIM([DocumentoTestataMG].[DO11_DOCUM_MG36]) AS [DocumentoTestataMG_DocumMg36], 
[DocumentoTestataMG].[DO11_NOTEDOCUM] AS [DocumentoTestataMG_Notedocum], 
[DocumentoTestataMG_TotaliDocumento].[DO13_TOTIMPONIBILE] AS [DocumentoTestataMG_TotaliDocumento_Totimponibile],
[DocumentoTestataMG_StatoAttualeCO_Anagrafica].[CO4C_IDSTATO] AS [DocumentoTestataMG_StatoAttualeCO_Anagrafica_Idstato], 
[DocumentoTestataMG_StatoAttualeCO_Anagrafica].[CO4C_INDTIPOSTATO] AS [DocumentoTestataMG_StatoAttualeCO_Anagrafica_IndTipostato], 
[DocumentoTestataMG_StatoAttualeCO_Anagrafica].[CO4C_DESCRIZIONE] AS [DocumentoTestataMG_StatoAttualeCO_Anagrafica_Descrizione],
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
        ON ( [DocumentoTestataMG_StatoAttualeCO].[CO4H_GUID] = [DocumentoTestataMG].[DO11_GUID]) 
	LEFT OUTER JOIN [CO4C_STATI] AS [DocumentoTestataMG_StatoAttualeCO_Anagrafica]  
		ON ( [DocumentoTestataMG_StatoAttualeCO_Anagrafica].[CO4C_IDSTATO] = [DocumentoTestataMG_StatoAttualeCO].[CO4H_IDSTATO_CO4C] ) 
	inner join CO4K_FLUSSISTATI kda on kda.CO4K_IDFLUSSO_CO4B = [DocumentoTestataMG_StatoAttualeCO].CO4H_IDFLUSSO_CO4B and kda.CO4K_IDSTATO_CO4C = [DocumentoTestataMG_StatoAttualeCO].CO4H_IDSTATO_CO4C 
	LEFT OUTER JOIN [DO13_DOCTOTALI] AS [DocumentoTestataMG_TotaliDocumento]  
		ON ( [DocumentoTestataMG_TotaliDocumento].[DO13_DITTA_CG18] = [DocumentoTestataMG].[DO11_DITTA_CG18] AND 
			 [DocumentoTestataMG_TotaliDocumento].[DO13_NUMREG_CO99] = [DocumentoTestataMG].[DO11_NUMREG_CO99] )
	INNER JOIN [VFILTROSTATI] AS [VSDOC_FILTROSTATI] ON [DocumentoTestataMG] .[DO11_GUID] = [VSDOC_FILTROSTATI].[V_GUID]
	INNER JOIN [CO4J_RAMIFLUSSO] j ON [CO4J_IDFLUSSO_CO4B] = [VSDOC_FILTROSTATI].[V_IDFLUSSO] AND
			   [CO4J_IDSTATODA_CO4C] = [VSDOC_FILTROSTATI].[V_IDSTATO]
	inner join CO4K_FLUSSISTATI ka on ka.CO4K_IDFLUSSO_CO4B = j.CO4J_IDFLUSSO_CO4B and ka.CO4K_IDSTATO_CO4C = j.CO4J_IDSTATOA_CO4C 
	inner join CO4C_STATI statoa on statoa.CO4C_IDSTATO = ka.CO4K_IDSTATO_CO4C 
WHERE [DocumentoTestataMG_StatoAttualeCO_Anagrafica].CO4C_INDTIPOSTATO = 1
		and exists(select top 1 1 from VCO4R_ENBSTATI v where j.CO4J_IDRAMOFLUSSO = v.CO4R_IDRAMOFLUSSO_CO4J 
					and v.[CO4R_IDUTENTE_FW07] = {0})
		and (ka.CO4K_SEQ > kda.CO4K_SEQ or statoa.CO4C_INDTIPOSTATO = 3)",
					UserAccount.UserId);
			// DISTINCT folds a document reached through several qualifying branches into one row.
			// Since the state joins and the type-1 condition require a current-state row,
			// documents without one never appear. {0} is the current user's id, formatted straight
			// into the EXISTS test.
			descriptor.SqlSelect = new System.Text.StringBuilder(statoSelect);

			return descriptor;
		}
	}
}
