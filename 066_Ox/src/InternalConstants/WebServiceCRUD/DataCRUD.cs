/*
 * Holds a fixed set of bracketed connector codes with one exact-match predicate per code, and maps
 * each processor type to a payment category. ConnectorCodes is filled in its constructor and has
 * no other state, and none of its predicates consults that list. ValnetiaPaymentType is a
 * stateless switch with no shared data.
 */
using System;
using System.Collections.Generic;
using System.Data.SqlClient;
using Ox.Framework.Data.SqlClient;
using Ox.Framework.Sys.Utils;
using Ox.Internal.DataPlugLib.WebServices.WebServiceCRUD;
using Ox.Sys.JalsaLio.Helpers;
using Ox.Sys.JalsaLio.Helpers.Domains;
using Ox.Sys.JalsaLio.Contracts;
using Ox.Sys.JalsaLio.DTO;
using Ox.CommonApplicationServices.Helper;
using Ox.Internal.DataPlugLib.DAO;
using Ox.Sys.JalsaLio.Collection.DTO;

namespace Ox.InternalConstants.WebServiceCRUD
{
    /// <summary>
    /// Each instance builds its own list of 18 codes, with the wildcard "[*]" added after the 17
    /// specific ones.
    /// </summary>
    public class ConnectorCodes : IDisposable
    {
        #region Member of

        private IList<string> _ConnectorsList = new List<string>();

        /// <summary>
        /// Returns the live list, not a copy, so a caller that adds or removes entries changes what
        /// this instance exposes.
        /// </summary>
        public IList<string> ConnectorsList
        {
            get { return _ConnectorsList; }
        }
        
        #endregion
        #region Constructor

        public ConnectorCodes()
        {
            _ConnectorsList.Add("[EXCEL]");
            _ConnectorsList.Add("[TALEND]");
            _ConnectorsList.Add("[FR-SAGE-30]");
            _ConnectorsList.Add("[FR-SAGE-100]");
            _ConnectorsList.Add("[SCHEDULER]");
            _ConnectorsList.Add("[FR-SAGE-I7]");
            _ConnectorsList.Add("[FR-SAGE-I7-V8]");
            _ConnectorsList.Add("[FR-CIEL-GC]");
            _ConnectorsList.Add("[FR-PI-ELEC]");
            _ConnectorsList.Add("[FR-EBP-OL-PME]");
            _ConnectorsList.Add("[UK-SAGE-50]");
            _ConnectorsList.Add("[UK-SAGE-200]");
            _ConnectorsList.Add("[ES-SAGE-FP]");
            _ConnectorsList.Add("[ES-SAGE-MURANO]");
            _ConnectorsList.Add("[ES-SAGE-MURANO-OL]");
            _ConnectorsList.Add("[BE-SAGE-BOB-50]");
            _ConnectorsList.Add("[IT-DANEA-EASYFATT]");
            //---->En dernier !!!
            _ConnectorsList.Add("[*]");

        }

        #endregion
        #region Methods

        /// <summary>
        /// Matches only the literal wildcard code and does not tell whether a code is in the list.
        /// </summary>
        public bool Is_ALL(string connectorCode)
        {
            return connectorCode == "[*]";
        }

        /// <summary>
        /// This comparison and the others are ordinal and case-sensitive, include the brackets, and
        /// return false for null, so "FR-SAGE-30" and "[fr-sage-30]" do not match.
        /// </summary>
        public bool Is_FR_SAGE_30(string connectorCode)
        {
            return connectorCode == "[FR-SAGE-30]";
        }

        public bool Is_FR_SAGE_100(string connectorCode)
        {
            return connectorCode == "[FR-SAGE-100]";
        }

        public bool Is_FR_SAGE_I7(string connectorCode)
        {
            return connectorCode == "[FR-SAGE-I7]";
        }

        public bool Is_FR_SAGE_I7_V8(string connectorCode)
        {
            return connectorCode == "[FR-SAGE-I7-V8]";
        }

        public bool Is_FR_PIELEC(string connectorCode)
        {
            return connectorCode == "[FR-PI-ELEC]";
        }

        public bool Is_BE_SAGE_BOB_50(string connectorCode)
        {
            return connectorCode == "[BE-SAGE-BOB-50]";
        }

        public bool Is_ES_SAGE_FP(string connectorCode)
        {
            return connectorCode == "[ES-SAGE-FP]";
        }

        public bool Is_FR_CIEL_GC(string connectorCode)
        {
            return connectorCode == "[FR-CIEL-GC]";
        }

        public bool Is_FR_EBP_OL_PME(string connectorCode)
        {
            return connectorCode == "[FR-EBP-OL-PME]";
        }

        public bool Is_TALEND(string connectorCode)
        {
            return connectorCode == "[TALEND]";
        }

        /// <summary>
        /// Compares against the code spelled EASYFATT, as in the list; the method name's spelling
        /// has no effect on the match.
        /// </summary>
        public bool Is_IT_DANEA_EAYSYFATT(string connectorCode)
        {
            return connectorCode == "[IT-DANEA-EASYFATT]";
        }

        public bool Is_ES_SAGE_MURANO(string connectorCode)
        {
            return connectorCode == "[ES-SAGE-MURANO]";
        }

        public bool Is_ES_SAGE_MURANO_OL(string connectorCode)
        {
            return connectorCode == "[ES-SAGE-MURANO-OL]";
        }

        public bool Is_UK_SAGE_50(string connectorCode)
        {
            return connectorCode == "[UK-SAGE-50]";
        }

        public bool Is_UK_SAGE_200(string connectorCode)
        {
            return connectorCode == "[UK-SAGE-200]";
        }

        /// <summary>
        /// Hard-coded like the others, so removing "[EXCEL]" from ConnectorsList leaves this check
        /// unchanged.
        /// </summary>
        public bool Is_EXCEL(string connectorCode)
        {
            return connectorCode == "[EXCEL]";
        }

        public bool Is_SCHEDULER(string connectorCode)
        {
            return connectorCode == "[SCHEDULER]";
        }
        #endregion
        #region IDisposable Members

        /// <summary>
        /// Releases nothing; implementing IDisposable only lets callers wrap instances in using
        /// blocks.
        /// </summary>
        public void Dispose()
        {
            // Nothing to do.
        }

        #endregion
    }

    internal static class ValnetiaPaymentType
    {
        /// <summary>
        /// Sorts each value into one of six categories. None and the three miscellaneous processors
        /// give Misc, the four grouped cases before WireTransfer give their shared type, and
        /// WireTransfer and Check map to their namesakes. Every listed member ending in _3x gives
        /// CC3x, so Citelis_3x gives CC3x. Any value not listed falls through to CreditCards.
        /// </summary>
        public static PaymentType GetPaymentType(ProcessorType processorType)
        {
            switch (processorType)
            {
                case ProcessorType.None:
                    return PaymentType.Misc;
                case ProcessorType.PayPal:
                case ProcessorType.PayPalAccount:
                case ProcessorType.PayPalH3S:
                case ProcessorType.PayPalExpressCheckout:
                    return PaymentType.PayPal;
                case ProcessorType.WireTransfer:
                    return PaymentType.WireTransfer;
                case ProcessorType.Check:
                    return PaymentType.Check;
                case ProcessorType.OneEuroCom:
                case ProcessorType.Sofinco_RecieveAndPay:
                case ProcessorType.weXpay:
                    return PaymentType.Misc;
                case ProcessorType.CCOffLine_3x:
                case ProcessorType.Buyster_3x:
                case ProcessorType.PayLine_3x:
                case ProcessorType.CIC_3x:
                case ProcessorType.BanquesPopulaires_CyberPlus_3x:
                case ProcessorType.CyberPlusSysPay_3x:
                case ProcessorType.CreditAgricole_eTransactions_3x:
                case ProcessorType.CreditDuNord_WebAffaires_3x:
                case ProcessorType.LaPoste_3x:
                case ProcessorType.BNP_Mercanet_3x:
                case ProcessorType.SocieteGenerale_Sogenactif_3x:
                case ProcessorType.CreditDuNord_Elysnet_3x:
                case ProcessorType.LCL_Sherlocks_3x:
                case ProcessorType.Citelis_3x:
                case ProcessorType.Sistema_4B_3x:
                    return PaymentType.CC3x;
                default:
                    return PaymentType.CreditCards;
            }
        }
    }

}
