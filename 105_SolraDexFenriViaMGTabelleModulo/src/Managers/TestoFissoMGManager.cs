/*
 * Ties TestoFissoMGDTO to a root entity name by deriving from BaseManager and overriding
 * RootEntityName. All other behaviour is inherited from the base.
 */
using SolraDex.AlyCE.Biz;
using SolraDex.AlyCE.Biz.Descriptor;
using SolraDex.AlyCE.DomainModel;
using SolraDex.AlyCE.MetaData;
using SolraDex.AlyCE.Query.Descriptor;
using SolraDex.AlyCE.Query.Operator;
using SolraDex.AlyCE.Services.Common.DTO;
using SolraDex.AlyCE.Services.Common.Exceptions;
using SolraDex.AlyCE.Services.Managers;
using SolraDex.AlyCE.Shared.Contracts;
using SolraDex.AlyCE.Shared.Contracts.Messages;
using SolraDex.AlyCE.Shared.Contracts.Messages.Query;
using SolraDex.FenriVia.MG_TabelleModulo.DTO;

namespace SolraDex.FenriVia.MG_TabelleModulo.Managers
{
    public class TestoFissoMGManager : BaseManager<TestoFissoMGDTO>
    {
        #region Constructors

        public TestoFissoMGManager() { }

        #endregion Constructors

        #region Fields
        /// <summary>
        /// Internal and const, so code in this assembly can read the name without creating a
        /// manager. It equals the DTO type name without its DTO suffix.
        /// </summary>
        internal const string ManagerRootEntityName = "TestoFissoMG";
        #endregion Fields

        #region Properties

        public override string RootEntityName
        {
            // Returns the constant, so every instance reports the same name.
            get { return ManagerRootEntityName; }
        }

        #endregion Properties
    }
}
