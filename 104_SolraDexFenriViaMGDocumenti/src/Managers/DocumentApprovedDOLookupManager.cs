/*
 * Turns the ApprovalDocumentDO query into a lookup of documents that the current user moved into
 * some state. The descriptor's select list is kept, but its SQL is replaced with a join of
 * VDO11_APPROVO to that user's state history. Only history states whose type is neither 0 nor 3
 * are kept. A date filter on the current state is then added through the descriptor tree, and the
 * company policy is ignored.
 */
using System;
using System.Linq;

using SolraDex.AlyCE.Query.Descriptor;
using SolraDex.AlyCE.Query.Policies;
using SolraDex.AlyCE.Services.Common;
using SolraDex.AlyCE.Services.Common.Attributes;
using SolraDex.AlyCE.Services.Common.Exceptions;
using SolraDex.AlyCE.Services.Common.Logging;
using SolraDex.AlyCE.Services.Common.Params;
using SolraDex.AlyCE.Services.Managers;
using SolraDex.AlyCE.Services.Metadata;
using SolraDex.AlyCE.Utilities;
using SolraDex.AlyCE.Query.Models;
using SolraDex.AlyCE.MetaData.DescriptorsProvider;
using SolraDex.AlyCE.Query;
using SolraDex.AlyCE.MetaData.Descriptors.Filters;
using SolraDex.AlyCE.MetaData.Descriptors;
using SolraDex.AlyCE.Protocol;
using SolraDex.AlyCE.Services;
using System.Data;
using System.Data.SqlClient;
using System.Text;

namespace SolraDex.FenriVia.MG_Documenti.Managers
{
	public class DocumentApprovedDOLookupManager : AbstractApprovalDocumentDOLookupManager
	{
		protected override QueryDescriptor GetQueryDescriptor()
		{
			IDescriptorProvider descriptorProvider = FrameworkServices.DescriptorProvider;
			IQueryManager queryManager = FrameworkServices.QueryManager;

			IQueryDescriptorItemDescriptor item = descriptorProvider.GetQuery("ApprovalDocumentDO");
			if (item == null)
			{
				throw new ArgumentException("QueryDescriptor not found for lookupname ApprovalDocumentDO");
			}

			QueryDescriptor descriptor = queryManager.GetQueryDescriptor(item);

			if (descriptor == null)
			{
				// A null descriptor from the query manager is passed on as null; only a missing
				// query definition throws.
				return null;
			}

			descriptor.PoliciesToIgnore.Add(PolicyCode.AziendaCorrenteQueryDescriptorPolicy);

			// The projected columns are the descriptor's own aliases: aliases A and B give "SELECT
			// DISTINCT A, B", so VDO11_APPROVO must expose columns with those names.
			string fieldsToSelect = string.Join(", ", descriptor.SelectList.Select(x => x.Alias).ToArray());
			// {1} is the current user's id, formatted straight into the join. DISTINCT collapses a
			// document with several matching history rows for this user into one row.
			string statoSelect = string.Format(
                          @"SELECT DISTINCT {0}
            FROM VDO11_APPROVO
            INNER JOIN CO4I_STATISTORICO WITH(NOLOCK)
            ON CO4I_STATISTORICO.CO4I_GUID = GuidStato AND
                CO4I_STATISTORICO.CO4I_ID_FW07 = {1}
            INNER JOIN CO4C_STATI AS CO4C_STATI_STORICO WITH(NOLOCK)
            ON CO4I_STATISTORICO.CO4I_IDSTATO_CO4C = CO4C_STATI_STORICO.CO4C_IDSTATO AND
                CO4C_STATI_STORICO.CO4C_INDTIPOSTATO != 0 AND
                CO4C_STATI_STORICO.CO4C_INDTIPOSTATO != 3",
                          fieldsToSelect, UserAccount.UserId);

			descriptor.SqlSelect = new StringBuilder(statoSelect);

			// The filter compares against midnight today minus ten days, so a state that became
			// valid eleven days ago is left out.
			var node = descriptor.Root.Childs.Find("StatoAttualeCO").Childs.Find("Datavalidita");
			// Keeps documents whose current state became valid within the last ten days.
			descriptor.ClauseRoot.AddCompareToValue(node, CompareOperators.GreaterThanOrEqual, DateTime.Today.AddDays(-10));

			return descriptor;
		}
	}
}
