/*
 * Builds the lookup of approval documents the current user has already acted on, starting from the
 * DocumentoApprovativoNonFiltrato query. Its SQL is replaced with a hand-written select over
 * DO11_DOCTESTATA that joins company data, current state, state type and document totals. It then
 * requires a history row, made by the current user, into a state whose type is neither 0 nor 3. A
 * validity-date clause on the current state is added through the descriptor tree. The attributes
 * name the detail tables and the parameter mapping type for this lookup.
 */
using System;

using SolraDex.AlyCE.Query;
using SolraDex.AlyCE.Query.NamingConvention;
using SolraDex.AlyCE.Query.Descriptor;
using SolraDex.AlyCE.MetaData.Descriptors;
using SolraDex.AlyCE.MetaData.Descriptors.Filters;
using SolraDex.AlyCE.Query.Policies;
using SolraDex.AlyCE.Services.Common.Attributes;
using SolraDex.AlyCE.Services.Managers;
using SolraDex.AlyCE.Services.Metadata;

using SolraDex.FenriVia.MG_Documenti.DTO.Custom;
using SolraDex.FenriVia.CO_Extendibility.DTO.Custom;
using SolraDex.FenriVia.CO_TabelleModulo.DTO;
using SolraDex.AlyCE.Services.Common;
using SolraDex.AlyCE.Query.Models;
using SolraDex.AlyCE.Services.Common.Logging;
using SolraDex.AlyCE.Query.Table;
using SolraDex.AlyCE.Services;
using SolraDex.AlyCE.Common.Authentication;
using SolraDex.AlyCE.Protocol;

namespace SolraDex.FenriVia.MG_Documenti.Managers
{
	[DetailsSource(new Type[] { typeof(VAL_DOAPPROVALTable), typeof(VAL_DOAPPROVALTable), typeof(CO607M_TABSTATIGESTINACCTable) })]
	[ParamsMappingSource(new Type[] { typeof(DocumentoApprovatoRefLocale) })]
	public class DocumentoApprovatoLookupManager : AbstractDocumentoApprovativoLookupManager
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

			if (descriptor == null)
			{
				// A null descriptor returns null before the policy list or SQL is touched.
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
inner join CO4C_STATI as statostorico on CO4I_IDSTATO_CO4C = statostorico.CO4C_IDSTATO  and statostorico.CO4C_INDTIPOSTATO != 0 and statostorico.CO4C_INDTIPOSTATO != 3",
					UserAccount.UserId);
			// The hand-written text replaces the descriptor's generated SQL. The validity clause
			// then compares against midnight today minus ten days, so a state that became valid
			// eleven days ago is excluded.
			descriptor.SqlSelect = new System.Text.StringBuilder(statoSelect);
            // aggiungo clausola su data di validità
            var node = descriptor.Root.Childs.Find("StatoAttualeCO").Childs.Find("Datavalidita");
            // Keeps documents whose current state became valid within the last ten days.
            descriptor.ClauseRoot.AddCompareToValue(node, CompareOperators.GreaterThanOrEqual, DateTime.Today.AddDays(-10));

			return descriptor;
		}
	}
}
