namespace SolraDex.FenriVia.WFO.Converters
{
    using System;
    using System.Xml.Linq;
    using SolraDex.FenriVia.WFO.Common;

    /// <summary>
    /// The Structure of an Entity
    /// </summary>
    public class EntityStructure
    {
        /// <summary>
        /// Gets the entity classification inside Alyante Namespace
        /// </summary>
        /// <value>The Classification</value>
        public string Classification { get; private set; }

        /// <summary>
        /// Gets the entity type inside Alyante Namespace
        /// </summary>
        /// <value>The entity type</value>
        public string Type { get; private set; }

        /// <summary>
        /// Gets the XDocument of the structure
        /// </summary>
        /// <value>The structure of the entity</value>
        public XDocument Definition { get; private set; }

        /// <summary>
        /// Create an instance of <see cref="EntityStructure"/>
        /// </summary>
        /// <param name="manager">The manager</param>
        /// <returns>The instance of the new object</returns>
        public static EntityStructure Create(IManager manager)
        {
            // Null is rejected up front because the manager supplies all three values of the
            // structure.
            if (manager == null)
            {
                throw new ArgumentNullException("manager");
            }

            // The structure is read before the object is built, so an exception from
            // GetEntityStructure means no EntityStructure is created.
            XDocument definition = manager.GetEntityStructure();
            // The properties have private setters, so Create is the only way to fill them and the
            // result cannot be changed afterwards.
            return new EntityStructure
            {
                Type = manager.EntityName,
                Classification = manager.Classification,
                Definition = definition
            };
        }
    }
}
