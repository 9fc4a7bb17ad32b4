namespace SolraDex.Alyante.CO_Extendibility
{
    using System.Collections.Generic;
    using SolraDex.AlyCE.DomainModel;

    /// <summary>
    /// The external entities of an extension record (AttributiEstesiValoriCO.Externals), keyed by
    /// navigation property name; setting a name that is already there replaces its entity.
    /// </summary>
    public class AttributiEstesiExternalList : Dictionary<string, BaseEntity>
    {
        public AttributiEstesiExternalList(AttributiEstesiValoriCO owner)
        {
            Owner = owner;
        }

        /// <summary>
        /// The extension record the entities belong to.
        /// </summary>
        public AttributiEstesiValoriCO Owner { get; private set; }
    }
}
