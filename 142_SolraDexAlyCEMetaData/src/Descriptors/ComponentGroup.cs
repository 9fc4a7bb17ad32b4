/*
 * Named group of components, serialized as a data contract. The group owns a private list that is
 * exposed through Components. CreateComponent builds new components that point back to this group.
 */
using System.Collections.Generic;
using System.Runtime.Serialization;
using SolraDex.AlyCE.Common.Components;

namespace SolraDex.AlyCE.MetaData.Descriptors
{
    [DataContract(IsReference = true)]
    internal class ComponentGroup : IComponentGroup
    {
        #region PUBLIC PROPERTIES
        [DataMember]
        public ICollection<IComponent> Components
        {
            get
            {
                // Returns the group's own live list, not a copy, so adding or removing through
                // this reference changes the group itself.
                return this.components;
            }
            internal set
            {
                // Copies the incoming items into a new list, so later changes to the caller's
                // collection do not reach the group. Passing null throws ArgumentNullException
                // from the List constructor.
                this.components = new List<IComponent>(value);
            }
        }

        [DataMember]
        public string Description { get; set; }

        [DataMember]
        public string GroupName { get; internal set; }

        #endregion
        #region PRIVATE MEMBERS
        /// <summary>
        /// Set when the field is declared, and the setter always builds a new list, so Components
        /// is never null.
        /// </summary>
        private List<IComponent> components = new List<IComponent>();
        #endregion
        #region CONSTRUCTORS AND DESTRUCTORS

        internal ComponentGroup(string componentGroupName)
        {
            this.GroupName = componentGroupName;
        }

        #endregion
        #region PUBLIC METHODS
        /// <summary>
        /// Sets the new component's Group to this group, but leaves Components unchanged.
        /// </summary>
        public IComponent CreateComponent(string componentName)
        {
            var ret = new Component(componentName);
            ret.Group = this;
            return ret;
        }

        #endregion
    }
}
