/*
 * Serializable search criteria that pick component settings by component name and context name.
 * The ToString output is meant for logs or diagnostics.
 */
using System.Runtime.Serialization;

namespace SolraDex.AlyCE.MetaData.Descriptors
{
    [DataContract(IsReference = true)]
    public class ComponentSettingsBaseSearchDescriptor :  IComponentSettingsBaseSearchDescriptor
    {
        #region Public Properties

        [DataMember]
        public string ComponentName { get; set; }

        [DataMember]
        public string ContextName { get; set; }

        #endregion

        #region Public methods

        /// <summary>
        /// Restituisce la rappresentazione in forma testuale dell'oggetto.
        /// </summary>
        /// <returns>La stringa rappresentativa.</returns>
        public override string ToString()
        {
            // A null value prints as empty text. For example, ComponentName "Grid" with no context
            // gives "ComponentName: Grid, ContextName: ".
            return string.Format("ComponentName: {0}, ContextName: {1}", this.ComponentName, this.ContextName);
        }
        #endregion
    }
}
