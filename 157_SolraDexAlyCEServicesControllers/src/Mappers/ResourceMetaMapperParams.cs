using System;
using SolraDex.AlyCE.Services.Common;

namespace SolraDex.AlyCE.Services.Controllers.Mappers
{
    /// <summary>
    /// Parametri per il mapping da <see cref="IManager"/> a <see cref="ResourceMetaDTO"/>.
    /// </summary>
    internal class ResourceMetaMapperParams
    {
        #region Constructors

        /// <summary>
        /// Inizializza una nuova istanza di <see cref="ResourceMetaMapperParams"/>.
        /// </summary>
        /// <param name="manager">Managers</param>
        /// <param name="isXmlRequest">True se la request richiede con XML</param>
        internal ResourceMetaMapperParams(IManager manager, bool isXmlRequest)
        {
            // A manager is required because Map reads its resource name, root entity and generic
            // base type.
            if (manager == null) throw new ArgumentNullException("manager");
            Manager = manager;
            // Decides whether mapped names keep their case (XML) or start lower-case (JSON).
            IsXmlRequest = isXmlRequest;
        }
        #endregion

        /// <summary>
        /// Manager.
        /// </summary>
        internal IManager Manager
        {
            get;
            private set;
        }

        /// <summary>
        /// True se la request richiede con XML.
        /// </summary>
        public bool IsXmlRequest
        {
            get;
            private set;
        }
    }
}
