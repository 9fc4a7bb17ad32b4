/*
 * Tracks dirty state by string key. A key can be checked or marked as dirty, and the value
 * controls currently in a dirty state can be listed.
 */
using System.Collections.Generic;
using SolraDex.AlyCE.UI.Common.Components.Controls;
using SolraDex.AlyCE.UI.Common.Helpers;

namespace SolraDex.AlyCE.UI.Common.Services
{
    public interface IDirtyService
    {
        bool IsDirty(string key);

        void MarkAsDirty(string key);

        IEnumerable<BaseValueControl> GetComponentsInDirtyState();
    }
}
