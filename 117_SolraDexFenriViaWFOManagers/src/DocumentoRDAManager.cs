/*
 * Supplies the DocumentoRDA entity name and the DocumentoTestataMG root name to
 * BaseDocumentoManager, and adds no behaviour of its own.
 */
using System.Security.Claims;
using SolraDex.FenriVia.WFO.Converters;
using SolraDex.AlyCE.Biz.Query;
using SolraDex.AlyCE.Common.Authentication;
using SolraDex.AlyCE.DomainModel;
using SolraDex.AlyCE.DomainModel.Attributes;
using SolraDex.AlyCE.DomainModel.Documents;
using SolraDex.AlyCE.DomainModel.EntityDescendence;
using SolraDex.AlyCE.DomainModel.ValueTypes;
using SolraDex.AlyCE.MetaData.Descriptors;
using SolraDex.AlyCE.MetaData.DescriptorsProvider;
using SolraDex.AlyCE.Query;
using SolraDex.AlyCE.Query.Descriptor;
using SolraDex.AlyCE.Services;
using SolraDex.AlyCE.Shared.Contracts.DomainModel;
using SolraDex.AlyCE.Shared.Environments;

namespace SolraDex.FenriVia.WFO.Managers
{
    public class DocumentoRDAManager : BaseDocumentoManager
    {
        public const string ManagerEntityName = "DocumentoRDA";
        /// <summary>
        /// Unlike ManagerEntityName, this constant is private, so other code can read the root name
        /// only through RootEntityName and not through the class constant, as it can for the list
        /// managers.
        /// </summary>
        private const string ManagerRootEntityName = "DocumentoTestataMG";

        public override string EntityName
        {
            get { return ManagerEntityName; }
        }

        public override string RootEntityName
        {
            get { return ManagerRootEntityName; }
        }
    }
}
