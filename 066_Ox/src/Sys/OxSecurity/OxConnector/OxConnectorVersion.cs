using System;
using System.Security;
using System.Security.Principal;
using System.Security.Permissions;

using Ox.Sys.Network;
using Ox.Sys.OxSecurity.OxPrincipal;
using Ox.Sys.OxSecurity.OxConnector;
using Ox.Sys.JalsaLio.Contracts;
using Ox.Sys.MelneLinInformations;
using Ox.Framework.Sys.ModelXML;
using Ox.Framework.Sys.Utils;
using Ox.Framework.Sys.ComposantModel;

namespace Ox.Sys.OxSecurity.OxConnector
{
    /// <summary>
    /// Liste des versions de connecteurs
    /// </summary>
    public sealed class OxConnectorVersion
    {
        #region CONNECTORS VERSION

        /// <summary>
        /// Tous anciens connecteur Sage I7 V3
        /// </summary>
        public const int Obsolete_SageConnector30 = 400;
        /// <summary>
        /// Tous anciens connecteur Sage I7 V8
        /// </summary>
        public const int Obsolete_SageConnector100 = 410;
        /// <summary>
        /// Anciens connecteur Sage SQL
        /// </summary>
        public const int Obsolete_SageConnectorSQLRead = 412;
        /// <summary>
        /// Tous anciens connecteur France Sage et Ciel
        ///  [FR-CIEL-GC]
        ///  [FR-PI-ELEC]
        ///  [FR-SAGE-I7]
        ///  [FR-SAGE-30]	 
        /// </summary>
        public const int Obsolete_SageFRBOL100 = 414;
        /// <summary>
        /// Connecteur Scheduler
        /// </summary>
        public const int Obsolete_Scheduler = 416;
        /// <summary>
        /// Connecteur factures PIE 
        /// </summary>
        public const int Obsolete_PIElectronique = 417;
        /// <summary>
        /// Ancien connecteur Ciel GC 
        /// </summary>
        public const int Obsolete_Ciel = 418;
        /// <summary>
        /// Connecteur Multi Sites [FR-BOL-GENERIC]	 
        /// </summary>
        public const int Obsolete_SageFRBOL100_Multi_Sites = 425;
        /// <summary>
        /// Connecteur Sage BE
        /// </summary>
        public const int Obsolete_SageBE = 427;
        /// <summary>
        /// Connecteur Sage ES
        /// </summary>
        public const int Obsolete_SageES = 428;

        /// <summary>
        /// Connecteur Excel
        /// </summary>
        public const string EXCEL = "[EXCEL]";
        /// <summary>
        /// Connecteur Talend
        /// </summary>
        public const string TALEND = "[TALEND]";
        /// <summary>
        /// Connecteur France Sage 30
        /// </summary>
        public const string FR_SAGE_30 = "[FR-SAGE-30]";
        /// <summary>
        /// Connecteur France Sage, Ciel, PME avec SQL Server 2005 Express version
        /// </summary>
        public const string FR_SAGE_100 = "[FR-SAGE-100]";
        /// <summary>
        /// Connecteur Scheduler (envoi en masse de documents; duplication d'absences; écriture de données à heures programmées)
        /// </summary>
        public const string SCHEDULER = "[SCHEDULER]";
        /// <summary>
        /// Connecteur Sage France Inter 7.0
        /// </summary>
        public const string FR_SAGE_I7 = "[FR-SAGE-I7]";
        /// <summary>
        /// Connecteur Sage France Inter 8.0
        /// </summary>
        public const string FR_SAGE_I7_V8 = "[FR-SAGE-I7-V8]";
        /// <summary>
        /// Connecteur Sage France Comptabilité Ciel GC
        /// </summary>
        public const string FR_CIEL_GC = "[FR-CIEL-GC]";
        /// <summary>
        /// Connecteur Sage France Facturation PI-ELECTRONIQUE
        /// </summary>
        public const string FR_PI_ELEC = "[FR-PI-ELEC]";
        /// <summary>
        /// Connecteur EBP France Facturation PME & Online
        /// </summary>
        public const string FR_EBP_OL_PME = "[FR-EBP-OL-PME]";
        /// <summary>
        /// Connecteur Sage UK 50cloud [UK-SAGE-50]
        /// </summary>
        public const string UK_SAGE_50 = "[UK-SAGE-50]";
        /// <summary>
        /// Connecteur Sage UK [UK-SAGE-200]
        /// </summary>
        public const string UK_SAGE_200 = "[UK-SAGE-200]";
         /// <summary>
        /// Connecteur Sage ES [ES-SAGE-FP]
        /// </summary>
        public const string ES_SAGE_FP = "[ES-SAGE-FP]";
        /// <summary>
        /// Connecteur Sage ES [ES-SAGE-MURANO]
        /// </summary>
        public const string ES_SAGE_MURANO = "[ES-SAGE-MURANO]";
        /// <summary>
        /// Connecteur Sage ES [ES-SAGE-MURANO-OL]
        /// </summary>
        public const string ES_SAGE_MURANO_ONLINE = "[ES-SAGE-MURANO-OL]";
        /// <summary>
        /// Connecteur Sage BE [BE-SAGE-BOB-50]
        /// </summary>
        public const string BE_SAGE_BOB_50 = "[BE-SAGE-BOB-50]";
        /// <summary>
        /// Connecteur Danea IT [IT-DANEA-EASYFATT]
        /// </summary>
        public const string IT_DANEA_EAYSYFATT = "[IT-DANEA-EASYFATT]";
        /// <summary>
        /// Tous les connecteurs toutes les versions
        /// </summary>
        public const string ALL = "[*]";
        /// <summary>
        /// Connecteur Sellerdeck UK [UK-SELLERDECK]
        /// </summary>
        public const string UK_SELLERDECK = "[UK-SELLERDECK]";
        
        #endregion
    }
}
