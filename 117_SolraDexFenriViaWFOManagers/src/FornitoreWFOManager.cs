namespace SolraDex.FenriVia.WFO.Managers
{
    using System.Xml.XPath;

    using Newtonsoft.Json;

    using SolraDex.Alyante.MG_TabelleModulo;
    using SolraDex.FenriVia.WFO.Common;

    /// <summary>
    /// The fornitore wfo manager.
    /// </summary>
    public class FornitoreWFOManager : BaseCliForManager
    {
        /// <summary>
        /// The manager entity name.
        /// </summary>
        public const string ManagerEntityName = "FornitoreWFO";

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
            // The value 1 selects supplier records in the shared key; ClienteWFOManager uses 0 for
            // customers.
            get { return 1; }
        }

        /// <summary>
        /// Gets the tipo knos.
        /// </summary>
        public override int TipoKnos
        {
            // This kind code is sent to document management when a supplier is published.
            get { return 7; }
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
