/*
 * Defines the manager for HeadingReferenceDocumentMGDTO by inheriting everything from BaseManager
 * and supplying only the root entity name the base works with.
 */
using SolraDex.AlyCE.Shared;
using SolraDex.AlyCE.Services.Common.DTO;
using SolraDex.FenriVia.MG_Documenti.DTO;
using SolraDex.AlyCE.Protocol.Operation;
using SolraDex.AlyCE.Services.Common.Profiles;
using SolraDex.AlyCE.DomainModel;
using SolraDex.AlyCE.Query.Descriptor;
using SolraDex.AlyCE.DomainModel.DynamicDictionary;
using SolraDex.AlyCE.Common.Utilities;
using System.Data.Common;
using SolraDex.AlyCE.Services.Common;
using SolraDex.AlyCE.Services.Managers;


namespace SolraDex.FenriVia.MG_Documenti.Managers
{
  public class HeadingReferenceDocumentMGManager : SolraDex.AlyCE.Services.Managers.BaseManager<HeadingReferenceDocumentMGDTO>
  {
    #region Constants
    /// <summary>
    /// Kept internal and constant so code in the same assembly can read the name without a manager
    /// instance.
    /// </summary>
    internal const string ManagerRootEntityName = "HeadingReferenceDocumentMG";
    #endregion

        /// <summary>
        /// Returns the constant above unchanged, so the override and the constant cannot disagree.
        /// </summary>
        public override string RootEntityName { get { return ManagerRootEntityName; } }

  }
}
