using System;
using SolraDex.AlyCE.Protocol;

namespace SolraDex.AlyCE.Services.Managers.Mappers {
    #region  LookupMapperParams
    /// <summary>
    /// Inputs for LookupMapper. Both are checked for null here, so the mapper does not check them
    /// again.
    /// </summary>
    internal class LookupMapperParams {
        #region << ModelDescriptorToMetaMapperParams >>
        public LookupMapperParams(QueryResult result, Query.QueryDescriptor descriptor) {
            if (result == null) {
                throw new ArgumentNullException("result");
            }
            if (descriptor == null) {
                throw new ArgumentNullException("descriptor");
            }
            Result = result;
            Descriptor = descriptor;
        }
        #endregion

        // dalle convalide fatte in precedenza ...  result non può quindi essere NULL ...
        internal QueryResult Result { get; private set; }

        // dalle convalide fatte in precedenza ...  descriptor non può quindi essere NULL ...
        internal Query.QueryDescriptor Descriptor { get; private set; }
    }
    #endregion
}
