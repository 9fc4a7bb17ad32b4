/*
 * Reads the AZIENDE_REF id from the current server session's BasicSessionDataAppConfigInfo, but
 * only for descriptors that pass IsAziendaProperty: key properties whose domain type is
 * AZIENDE_REF. When the descriptor doesn't qualify, TryGetAziendaCorrenteFromSession returns false
 * and leaves the id at -1. When it qualifies but the session lacks that configuration, the method
 * logs and throws instead of returning false.
 */
using System;

using SolraDex.AlyCE.Common.Authentication;
using SolraDex.AlyCE.Common.Configuration;
using SolraDex.AlyCE.Common.Diagnostics;
using SolraDex.AlyCE.DomainModel;
using SolraDex.AlyCE.MetaData.Descriptors;
using SolraDex.AlyCE.Shared.Diagnostics;

namespace SolraDex.AlyCE.MetaData.Helpers
{
    public class AziendaCorrentePolicyHelper
    {
        static readonly ILogManager Logger = CommonLogManager.FrameworkInstance;

        public static bool TryGetAziendaCorrenteFromSession(IPropertyDescriptor descriptor, out int idAziendaCorrente)
        {
            // The out parameter must be assigned on every path, so callers see -1 whenever the
            // result is false.
            idAziendaCorrente = -1;

            if (!IsAziendaProperty(descriptor))
                return false;

            var configInfo = ((IClientSession)ServerSession.Current).ApplicationConfiguration.GetConfiguration("BasicSessionDataAppConfigInfo");
            if (configInfo == null)
            {
                if (Logger.IsErrorEnabled())
                    Logger.Error("Expected 'BasicSessionDataAppConfigInfo' not found in session");

                // A missing configuration is an error rather than a false result, because false
                // only means the property doesn't apply.
                throw new InvalidOperationException("Expected 'BasicSessionDataAppConfigInfo' not found in session");
            }
            var basicSessionConfigInfo = (BasicSessionDataAppConfigInfo)configInfo;
            idAziendaCorrente = basicSessionConfigInfo.IdAziendaCorrente;

            return true;
        }

        public static bool IsAziendaProperty(IPropertyDescriptor descriptor)
        {
            if (descriptor == null)
                return false;

            if (!descriptor.IsKey)
                return false;

            if (descriptor.PropertyDomainInfo.GEType != DomainModel.FormatTypeEnum.AZIENDE_REF)
                return false;

            return true;
        }
    }
}
