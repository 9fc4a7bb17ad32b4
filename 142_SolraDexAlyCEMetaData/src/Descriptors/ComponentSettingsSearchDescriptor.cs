/*
 * Adds an optional numeric group filter to the base component-settings search criteria. It is
 * serialized together with the inherited name and context fields.
 */
using System.Runtime.Serialization;

namespace SolraDex.AlyCE.MetaData.Descriptors
{
    [DataContract(IsReference = true)]
    public class ComponentSettingsSearchDescriptor : ComponentSettingsBaseSearchDescriptor, IComponentSettingsSearchDescriptor
    {
        #region Public Properties

        /// <summary>
        /// Null means no group value was given. A set value such as 3 appears as "IdGruppo: 3" in
        /// ToString.
        /// </summary>
        [DataMember]
        public int? IdGruppo { get; set; }

        #endregion

        #region Public methods

        /// <summary>
        /// Restituisce la rappresentazione in forma testuale dell'oggetto.
        /// </summary>
        /// <returns>La stringa rappresentativa.</returns>
        public override string ToString()
        {
            // This override replaces the base text instead of adding to it, so both name fields
            // are formatted again here.
            return string.Format("ComponentName: {0}, ContextName: {1}, IdGruppo: {2}", this.ComponentName, this.ContextName, this.IdGruppo);
        }
        #endregion
    }
}
