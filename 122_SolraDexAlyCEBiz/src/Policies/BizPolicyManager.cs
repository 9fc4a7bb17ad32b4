/*
 * A composite IBizPolicy that forwards each Apply call to its policies in list order. The list is
 * fixed in the constructor and holds only AziendaCorrenteBizPolicy.
 */
namespace SolraDex.AlyCE.Biz.Policies
{
    #region Using Directives

    using System.Collections.Generic;

    using SolraDex.AlyCE.Common;
    using SolraDex.AlyCE.DomainModel;

    #endregion

    internal sealed class BizPolicyManager : IBizPolicy
    {
        #region Fields

        private readonly IList<IBizPolicy> _policies;

        #endregion

        #region Public Constructors
        
        public BizPolicyManager()
        {
            _policies = new List<IBizPolicy>
                            {
                                new AziendaCorrenteBizPolicy()
                            };
        }

        #endregion

        #region Public Methods

        public void Apply(string entityName, BaseKey key)
        {
            // An exception from one policy ends the loop, so later policies in the list do not run
            // for that call.
            foreach (IBizPolicy policy in _policies)
            {
                policy.Apply(entityName, key);
            }
        }

        public void Apply(SimpleSearchRequestInfo info)
        {
            foreach (IBizPolicy policy in _policies)
            {
                policy.Apply(info);
            }
        }

        #endregion
    }
}
