/*
 * Serializable description of a single named component, which can point back to the group it
 * belongs to. Only the assembly's own code can create one or change its name.
 */
using System.Runtime.Serialization;
using SolraDex.AlyCE.Common.Components;
using SolraDex.AlyCE.Shared;

namespace SolraDex.AlyCE.MetaData.Descriptors
{
    /// <summary>
    /// IsReference = true keeps object identity when serialized, so the Group link and any other
    /// shared references come back as one instance each.
    /// </summary>
    [DataContract(IsReference = true)]
    internal class Component : IComponent
    {
        #region PUBLIC PROPERTIES
        [DataMember]
        public string ComponentName { get; internal set; }

        [DataMember]
        public string ComponentChain { get; set; }

        [DataMember]
        public string Description { get; set; }

        [DataMember]
        public IComponentGroup Group { get; set; }

        #endregion
        #region CONSTRUCTORS AND DESTRUCTORS

        /// <summary>
        /// The constructor is the only place here that sets ComponentName. The other properties
        /// start out null.
        /// </summary>
        internal Component(string componentName)
        {
            this.ComponentName = componentName;
        }

        #endregion

    }
}
