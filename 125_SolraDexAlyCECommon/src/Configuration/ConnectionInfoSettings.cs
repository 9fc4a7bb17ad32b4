using System.Configuration;

namespace SolraDex.AlyCE.Common.Configuration
{
    /// <summary>
    /// Rappresenta una singola connessione al database.
    /// </summary>
    public sealed class ConnectionInfoElement : ConfigurationElement
    {
        /// <summary>
        /// Inizializza una nuova istanza della classe <see cref="ConnectionInfoElement"/>. 
        /// </summary>
        /// <param name="connectionType">Tipo di connessione</param>
        /// <param name="server">Nome del server.</param>
        /// <param name="catalog">Nome del database.</param>
        /// <param name="user">Utenza di accesso.</param>
        /// <param name="password">Password di accesso.</param>
        public ConnectionInfoElement(string connectionType, string server, string catalog, string user, string password, string connectionTimeout, string transactionTimeout, string isolationLevel)
        {
            // Values go through the ConfigurationElement indexer like the property setters. The
            // timeout and isolation settings stay strings and are not parsed or checked here.
            ConnectionType = connectionType;
            Server = server;
            Catalog = catalog;
            User = user;
            Password = password;
            
            ConnectionTimeout = connectionTimeout;
            TransactionTimeout = transactionTimeout;
            IsolationLevel = isolationLevel;
        }

        /// <summary>
        /// Inizializza una nuova istanza della classe <see cref="ConnectionInfoElement"/>. 
        /// </summary>
        public ConnectionInfoElement() 
        { }

        /// <summary>
        /// Ottiene un valore indicante il tipo di connessione.
        /// </summary>
        [ConfigurationProperty("connectionType", IsRequired = true, IsKey = true)]
        public string ConnectionType
        {
            // ConnectionType is marked as the element key. It, server, catalog, user and password
            // are required, so the configuration system raises an error when one is missing as the
            // section is read.
            get { return ((string)(base["connectionType"])); }
            set { base["connectionType"] = value; }
        }


        /// <summary>
        /// Ottiene un valore indicante il nome del server.
        /// </summary>
        [ConfigurationProperty("server", IsRequired = true)]
        public string Server
        {
            get { return ((string)(base["server"])); }
            set { base["server"] = value; }
        }

        /// <summary>
        /// Ottiene un valore indicante il nome del database.
        /// </summary>
        [ConfigurationProperty("catalog", IsRequired = true)]
        public string Catalog
        {
            get { return ((string)(base["catalog"])); }
            set { base["catalog"] = value; }
        }

        /// <summary>
        /// Ottiene un valore indicante il nome dell'utente.
        /// </summary>
        [ConfigurationProperty("user", IsRequired = true)]
        public string User
        {
            get { return ((string)(base["user"])); }
            set { base["user"] = value; }
        }

        /// <summary>
        /// Ottiene un valore indicante la password.
        /// </summary>
        [ConfigurationProperty("password", IsRequired = true)]
        public string Password
        {
            get { return ((string)(base["password"])); }
            set { base["password"] = value; }
        }

        /// <summary>
        /// Ottiene un valore indicante il ConnectionTimeout.
        /// </summary>
        [ConfigurationProperty("connectionTimeout", IsRequired = false)]
        public string ConnectionTimeout
        {
            // Optional. Passed on as text, with no parsing or range check in this class.
            get { return ((string)(base["connectionTimeout"])); }
            set { base["connectionTimeout"] = value; }
        }

        /// <summary>
        /// Ottiene un valore indicante il TransactionTimeout.
        /// </summary>
        [ConfigurationProperty("transactionTimeout", IsRequired = false)]
        public string TransactionTimeout
        {
            get { return ((string)(base["transactionTimeout"])); }
            set { base["transactionTimeout"] = value; }
        }

        /// <summary>
        /// Ottiene un valore indicante il IsolationLevel.
        /// </summary>
        [ConfigurationProperty("isolationLevel", IsRequired = false)]
        public string IsolationLevel
        {
            get { return ((string)(base["isolationLevel"])); }
            set { base["isolationLevel"] = value; }
        }
    }

    /// <summary>
    /// Rappresenta la sezione di configurazione delle connessioni database.
    /// </summary>
    public sealed class ConnectionInfoSection : ConfigurationSection
    {
	    /// <summary>
	    /// Inside the Connections element, entries are written as add elements; clear and remove
	    /// follow the standard configuration collection rules.
	    /// </summary>
	    [ConfigurationProperty("Connections", IsDefaultCollection=false)]
	    [ConfigurationCollection(typeof(ConnectionInfoCollection),  AddItemName="add", ClearItemsName="clear", RemoveItemName="remove")]
        public ConnectionInfoCollection Connections
        {
            get { return (ConnectionInfoCollection)(base["Connections"]); }
        }
    }

    /// <summary>
    /// Fornisce un collegamento di sola lettura alla sezione di configurazione del framework.
    /// </summary>
    public static class ConnectionInfoSettings
    {
        private static readonly object _synkObj = new object();
        private static volatile ConnectionInfoCollection _connectionInfoCollection;

        /// <summary>
        /// Ottiene la collezione di connessioni database presenti nel file di configurazione.
        /// </summary>
        public static ConnectionInfoCollection Connections
        {
            get
            {
                // Double-checked lazy load. The unlocked test avoids taking the lock once loaded.
                // The second test inside the lock stops two threads that both saw null from
                // loading twice. volatile makes the published reference visible to other threads.
                if (_connectionInfoCollection == null)
                {
                    lock (_synkObj)
                    {
                        if (_connectionInfoCollection == null)
                        {
                            try
                            {
                                // The name ConnectionInfoCollection must match the section
                                // declared in the config file. A missing section, or one of
                                // another type, gives an empty collection. Whatever is found is
                                // cached for the process lifetime and the file is not read again.
                                ConnectionInfoSection section = ConfigurationManager.GetSection("ConnectionInfoCollection") as ConnectionInfoSection;
                                if (section != null)
                                    _connectionInfoCollection = section.Connections;
                                else
                                    _connectionInfoCollection = new ConnectionInfoCollection();
                            }
                            catch (ConfigurationErrorsException ex)
                            {
                                // Rethrown with a message naming the section. Nothing is cached on
                                // failure, so the next access tries again.
                                throw new ConfigurationErrorsException("Error Reading ConnectionInfoCollection settings in .config file.", ex);
                            }
                        }
                    }
                }
                return _connectionInfoCollection;
            }
        }
    }
}
