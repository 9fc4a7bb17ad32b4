namespace SolraDex.AlyCE.Dal
{
    using System;
    using System.Collections.Generic;
    using System.Linq;
    using Common;
    using SolraDex.AlyCE.MetaData.Descriptors;

    /// <summary>
    /// The QueryInfo class.
    /// </summary>
    internal class QueryInfo
    {
    /// <summary>
    /// Initializes a new instance of the <see cref="QueryInfo"/> class.
    /// </summary>
    /// <param name="descriptor">The descriptor<see cref="IEntityDescriptor"/>.</param>
    /// <param name="wheres">The wheres<see cref="SearchGroup"/>.</param>
        public QueryInfo(IEntityDescriptor descriptor, SearchGroup wheres)
        {
            // Both descriptor and filter are required, while Ordering and Paging stay optional and
            // may be null.
            if (descriptor == null)
            {
                throw new ArgumentNullException("descriptor");
            }

            if (wheres == null)
            {
                throw new ArgumentNullException("wheres");
            }

            this.Descriptor = descriptor;
            this.Wheres = wheres;
        }

    /// <summary>
    /// Gets the Descriptor.
    /// </summary>
        public IEntityDescriptor Descriptor { get; private set; }

    /// <summary>
    /// Gets the Wheres.
    /// </summary>
        public SearchGroup Wheres { get; private set; }

    /// <summary>
    /// Gets or sets the Ordering.
    /// </summary>
        public IDictionary<IPropertyDescriptor, SearchResultOrderMode> Ordering { get; set; }

    /// <summary>
    /// Gets or sets the Paging.
    /// </summary>
        public PagingInfo Paging { get; set; }

        public override string ToString()
        {
            var desc = this.Descriptor.EntityName;
            var wheres = this.Wheres.ToString();
            // A missing ordering prints "NULL"; an empty dictionary prints an empty string, so the
            // two cases stay distinct in the output. Each entry is written as property|mode.
            var ordering = this.Ordering != null ? string.Join(",", this.Ordering.Select(k => $"{k.Key}|{k.Value}")) : "NULL";
            // Paging is printed the same way, with "NULL" when it is not set.
            var paging = this.Paging != null ? this.Paging.ToString() : "NULL";
            return $"Descriptor: {desc}, Wheres: {wheres}, Ordering: {ordering}, Paging: {paging}";
        }
    }
}
