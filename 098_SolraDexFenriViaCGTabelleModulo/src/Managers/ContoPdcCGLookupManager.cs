using System;
using System.Linq;
using SolraDex.FenriVia.CG_TabelleModulo.DTO;
using SolraDex.AlyCE.Protocol;
using SolraDex.AlyCE.Query;
using SolraDex.AlyCE.Services;
using SolraDex.AlyCE.Services.Common;
using SolraDex.AlyCE.Services.Common.DTO;
using SolraDex.AlyCE.Services.Managers;
using SolraDex.AlyCE.Shared.Contracts;

namespace SolraDex.FenriVia.CG_TabelleModulo.Managers
{
    /// <summary>
    /// Questo Manager implementa la versione limitata di richieste al servizio effettuate
    /// tramite il lookup WebService della console (su ContoPdcCG)
    /// </summary>
    public class ContoPdcCGLookupManager :
        BaseLookupManager
    {

        #region Public Properties

        public override string EntityName
        {
            get
            {
                return "ContoPdcCG";
            }
        }
        #endregion Public Properties

        #region Protected Methods

        /// <summary>
        /// Restricts lookups to the account group of the current session unless the query already
        /// filters on that group.
        /// </summary>
        protected override QueryDescriptor GetQueryDescriptor()
        {
            const string propalias = "GruppoCg10";
            // la base fa le cose "ginniche" per il query descriptor
            QueryDescriptor qd = base.GetQueryDescriptor();
            QueryDescriptorClauseGroup rootClause = qd.ClauseRoot;
            // un po' di storage per semplificarmi il resto del codice
            string gruppoAlias = string.Format("{0}_{1}", "ContoPdcCG", propalias);
            // se c'è già una clausola sul gruppo pdc non aggiungo altro
            if (rootClause.Any(e => string.Equals(e.LeftNode.Alias, gruppoAlias)))
            {
                return qd;
            }
            // altra infilata di storage per semplificarmi il resto del codice
            ISessionDataProvider session = FrameworkServices.SessionData;
            decimal gruppoPdcCNumero = session.GruppoPianoDeiConti.Gruppo;
            // qui non dovrebbe mai accadere che il nodo non c'è
            QueryDescriptorNode gruppoNode = qd.GetNode(gruppoAlias);
            // Without the node the session filter cannot be applied, so the query is rejected
            // rather than returning accounts from every group.
            if (gruppoNode == null)
            {
                string cerr = string.Format("Invalid QueryDescriptor '{0}': expected node '{1}' not found", qd.Id, gruppoAlias);
                if (Logger.IsErrorEnabled())
                    Logger.Error(cerr);
                throw new InvalidOperationException(cerr);
            }
            // The equality clause sits on the root group, so it constrains the whole query
            // alongside the other root clauses.
            rootClause.AddCompareToValue(gruppoNode, CompareOperators.Equal, gruppoPdcCNumero);
            return qd;
        }
        #endregion Protected Methods

        #region Ctors
        #endregion Ctors
    }
}
