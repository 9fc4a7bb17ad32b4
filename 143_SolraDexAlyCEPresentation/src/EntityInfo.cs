using System;
using System.Collections.Generic;

namespace SolraDex.AlyCE.Presentation
{
    /// <summary>
    /// Represents the information of the current entity
    /// <para>Is primarily used in the get operation, to track</para>
    /// <para>the current entity, and advance to next and back </para>
    /// </summary>
    public class EntityInfo
    {
        /// <summary>
        /// Gets or sets the current entity tracked by its key
        /// </summary>
        public Guid CurrentPosition { get; set; }
        /// <summary>
        /// Gets or sets the root entity name of the current navigation tree
        /// </summary>
        public string RootEntityName { get; set; }
        /// <summary>
        /// A list of the keys of the current entity
        /// </summary>
        public List<EntityKeyItem> Key { get; set; }
    }

    /// <summary>
    /// The key item of an entity key
    /// </summary>
    public class EntityKeyItem
    {
        /// <summary>
        /// Gets or sets the name of the property
        /// </summary>
        public string PropertyName { get; set; }
        /// <summary>
        /// Gets or sets the value of the property with a specific Format
        /// <para>eg. "Date(12312351235)" where "Date()" is the Format and the 12312351235 is the </para>
        /// <para>actual value of the DateTime</para>
        /// </summary>
        public string Value { get; set; }
    }
}
