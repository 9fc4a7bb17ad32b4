using System;
using System.Collections.Generic;
using SolraDex.AlyCE.MetaData.Descriptors;
using SolraDex.AlyCE.MetaData.Descriptors.Services;

namespace SolraDex.AlyCE.ProjectGenerator.CodeGeneration.Generators
{
    /// <summary>
    /// Remembers the descriptors already generated, by name (ignoring case); safe to share between
    /// the threads of one generation.
    /// </summary>
    public abstract class NameMarker<TItem> : IMarker<TItem> where TItem : class
    {
        private readonly HashSet<string> _marked = new HashSet<string>(StringComparer.OrdinalIgnoreCase);

        protected abstract string GetName(TItem item);

        public bool IsMarked(TItem item)
        {
            lock (_marked)
                return _marked.Contains(GetName(item));
        }

        public void Mark(TItem item)
        {
            lock (_marked)
                _marked.Add(GetName(item));
        }
    }

    public class BizMarker : NameMarker<IBizDescriptor>
    {
        protected override string GetName(IBizDescriptor item)
        {
            return item.BizName;
        }
    }

    public class EntityMarker : NameMarker<IEntityDescriptor>
    {
        protected override string GetName(IEntityDescriptor item)
        {
            return item.EntityName;
        }
    }

    public class DTOMarker : NameMarker<IDTODescriptor>
    {
        protected override string GetName(IDTODescriptor item)
        {
            return item.DTOName;
        }
    }
}
