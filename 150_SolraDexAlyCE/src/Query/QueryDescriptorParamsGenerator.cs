/*
 * Resolves the value of a query parameter. A parameter with the same Id in the descriptor's own
 * Parameters takes precedence over the one passed in. A QueryDescriptorParameter's VarType then
 * picks either its literal Value or a value from the current user session: user id, user name,
 * company code or language code.
 */
using System;

namespace SolraDex.AlyCE.Query
{
    public class QueryDescriptorParamsGenerator : IQueryDescriptorParamsGenerator
    {

        private const string DEFAULT_LINGUA = "ITA";

        /// <summary>
        /// Read from Session.Current on every access, so values come from whichever session is
        /// current when the parameter is resolved.
        /// </summary>
        private Common.Authentication.IClientSession Session
        {
            get { return Common.Authentication.Session.Current; }
        }


        public object GetParameterValue(QueryDescriptor q, IQueryDescriptorParameter node)
        {
            var nodeId = node.Id;
            // ricerca se il parametro è stato valorizzato in linea nel descriptor
            // se lo è, va riportato il valore
            // in caso contrario va computato il valore di default del parametro dovuto al NodeValueDomainType
            var nodeQ = q.Parameters[nodeId];
            if (nodeQ != null)
                return GetParameterValue(nodeQ);

            return GetParameterValue(node);
        }

        /// <summary>
        /// Other IQueryDescriptorParameter implementations return their Value unchanged. A VarType
        /// without a case throws NotImplementedException carrying its name.
        /// </summary>
        private object GetParameterValue(IQueryDescriptorParameter node)
        {
            var param = node as QueryDescriptorParameter;

            if (param == null)
                return node.Value;


            switch (param.VarType)
            {
                case NodeValueDomainType.None:
                    return param.Value;
                case NodeValueDomainType.UserId:
                    return Session.UserAccount.UserId;
                case NodeValueDomainType.UserName:
                    return Session.UserAccount.UserName;
                case NodeValueDomainType.CompanyCode:
                    return Session.UserConfiguration.CompanyCode;
                case NodeValueDomainType.LinguaCode:
                    return GetCodiceLingua();
                default:
                    throw new NotImplementedException(param.VarType.ToString());
            }

        }

        /// <summary>
        /// Company code "0" gives the default "ITA". Any other code reads the current company's
        /// language from the "AziendaCorrenteAppConfigInfo" configuration.
        /// </summary>
        private string GetCodiceLingua()
        {
            var session = Session;

            var codiceLingua = DEFAULT_LINGUA;
            if (!"0".Equals(session.UserConfiguration.CompanyCode))
                codiceLingua = ((Shared.Contracts.Configurations.IAziendaCorrenteAppConfigInfoContract)session.ApplicationConfiguration.GetConfiguration("AziendaCorrenteAppConfigInfo")).AziendaCorrente.CodiceLingua;
            return codiceLingua;
        }
    }
}
