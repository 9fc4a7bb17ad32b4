namespace SolraDex.FenriVia.WFO.Managers
{
    using System.Xml.XPath;

    using Newtonsoft.Json;

    using SolraDex.Alyante.MG_TabelleModulo;
    using SolraDex.FenriVia.WFO.Common;

    /// <summary>
    /// The cliente wfo manager.
    /// </summary>
    public class ClienteWFOManager : BaseCliForManager
    {
        /// <summary>
        /// The manager entity name.
        /// </summary>
        public const string ManagerEntityName = "ClienteWFO";

        /// <summary>
        /// Gets the entity name.
        /// </summary>
        public override string EntityName
        {
            get { return ManagerEntityName; }
        }

        /// <summary>
        /// Gets the tipo cliente/fornitore.
        /// </summary>
        public override decimal TipoCF
        {
            // The value 0 selects customer records in the shared key; FornitoreWFOManager uses 1
            // for suppliers.
            get { return 0; }
        }

        /// <summary>
        /// Gets the tipo knos.
        /// </summary>
        public override int TipoKnos
        {
            // This kind code is sent to document management when a customer is published.
            get { return 3; }
        }

        /// <summary>
        /// Gets the manager name.
        /// </summary>
        public override string ManagerName
        {
            // The same as EntityName, so both services register under one name.
            get { return ManagerEntityName; }
        }
    }
}
