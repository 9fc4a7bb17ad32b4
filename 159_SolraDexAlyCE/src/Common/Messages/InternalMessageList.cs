using System.Collections.Generic;

namespace SolraDex.AlyCE.Common.Messages
{
    /// <summary>
    /// The list MessageContainer keeps behind its lock.
    /// </summary>
    internal class InternalMessageList : List<BaseMessage>
    {
    }
}
