/*
 * Declares a validation class for RicalcoloPrezziMG whose only declared member is a public
 * parameterless constructor, so creating it takes no arguments or setup.
 */
using SolraDex.AlyCE.Common;
using SolraDex.AlyCE.DomainModel;
using SolraDex.AlyCE.Dal;
using SolraDex.AlyCE.MetaData;
using SolraDex.AlyCE.Shared;
using SolraDex.AlyCE.Shared.Contracts;
using SolraDex.AlyCE.Biz;
using BsaDal = SolraDex.AlyCE.Dal;
using BsaObj = SolraDex.AlyCE.DomainModel;
using SolraDex.AlyCE.Services;

namespace SolraDex.Alyante.MG_TabelleModulo
{
    public class RicalcoloPrezziMG_Validations
    {
		#region Constructor
		public RicalcoloPrezziMG_Validations() { }
		#endregion Constructor
    }
}
