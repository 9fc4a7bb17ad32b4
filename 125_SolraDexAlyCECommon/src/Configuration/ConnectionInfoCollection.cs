using System.Configuration;

namespace SolraDex.AlyCE.Common.Configuration
{
    /// <summary>
    /// The database connections of the ConnectionInfoCollection section, by connection type.
    /// </summary>
    public sealed class ConnectionInfoCollection : ConfigurationElementCollection
    {
        protected override ConfigurationElement CreateNewElement()
        {
            return new ConnectionInfoElement();
        }

        protected override object GetElementKey(ConfigurationElement element)
        {
            return ((ConnectionInfoElement)element).ConnectionType;
        }

        /// <summary>
        /// Null when no connection has that name.
        /// </summary>
        public new ConnectionInfoElement this[string connectionType]
        {
            get { return (ConnectionInfoElement)BaseGet(connectionType); }
        }

        public ConnectionInfoElement this[int index]
        {
            get { return (ConnectionInfoElement)BaseGet(index); }
        }
    }
}
