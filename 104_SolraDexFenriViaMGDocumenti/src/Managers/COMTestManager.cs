/*
 * A manager with no root entity and a NullDTO payload whose only added behavior is to report that
 * COM support is required; everything else comes from BaseManager.
 */
using System.Collections;
using System.Collections.Generic;

using SolraDex.AlyCE.MetaData.Descriptors.Filters;
using SolraDex.AlyCE.MetaData.DescriptorsProvider;
using SolraDex.AlyCE.Query;
using SolraDex.AlyCE.Query.Policies;
using SolraDex.AlyCE.Query.Descriptor;
using SolraDex.AlyCE.Query.NamingConvention;
using SolraDex.AlyCE.Services.Common;
using SolraDex.AlyCE.Services.Common.Attributes;
using SolraDex.AlyCE.Services.Common.Exceptions;
using SolraDex.AlyCE.Services.Common.Params;
using SolraDex.AlyCE.Services.Common.QueryManager;
using SolraDex.AlyCE.Services.Exceptions;
using SolraDex.AlyCE.Services.Managers;
using SolraDex.AlyCE.Services.Metadata;

namespace SolraDex.FenriVia.MG_Documenti.Managers
{
	public class COMTestManager: BaseManager<NullDTO>
	{
		public override string RootEntityName
		{
			get { return string.Empty; }
		}

		/// <summary>
		/// Returns true for every context and parameter set; neither argument is read.
		/// </summary>
		public override bool ComSupportRequired(RequestContext context, IDictionary<string, object> @params)
		{
			return true;
		}
	}
}
