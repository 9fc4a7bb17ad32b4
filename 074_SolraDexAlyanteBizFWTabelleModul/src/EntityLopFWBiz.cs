/*
 * A long-running operation over EntityLopFW parameters. Execute runs the base operation, writes
 * the current session id to the console, then joins the Da and A custom parameters into Result.
 * The Informations constant supplies MetaDataBizName. The public constructor is obsolete with
 * error set, so new instances have to come from BizFactory.
 */
using System;
using SolraDex.Alyante.FW_TabelleModulo;
using SolraDex.AlyCE.Common.Authentication;
using SolraDex.AlyCE.LongOperationEngine;
using SolraDex.AlyCE.Services;

namespace SolraDex.Alyante.Biz.FW_TabelleModulo
{
    public class EntityLopFWBiz : BaseLongOperationBiz<EntityLopFW>, IEntityLopFWBiz
    {
        public override void Execute()
        {
            Console.WriteLine("START LOP EXECUTION...");
            // The base logic runs before CustomParams are read and written.
            base.Execute();
            ISession session = FrameworkServices.Session;
            // The null-conditional prints an empty id instead of throwing when there is no
            // session.
            Console.WriteLine("SessionId: {0}", session?.IdSession);
            // Da and A are joined by one space: Da "1" and A "10" give "1 10". A null part becomes
            // an empty string, leaving just the space.
            string result = $"{CustomParams.Da} {CustomParams.A}";
            CustomParams.Result = result;
            Console.WriteLine("END LOP EXECUTION...");
        }

        #region Codice personalizzabile

        #region Informations Class

        /// <summary>
        /// Keeps the biz name in one constant that MetaDataBizName reads.
        /// </summary>
        public static class Informations
        {
            public const string BizName = "EntityLopFWBiz";
        }

        #endregion

        // Memorizzare qui le modifiche al codice che non devono essere perse durante una rigenerazione

        #endregion

        #region Codice NON personalizzabile

        [Obsolete("Per creare una nuova istanza di biz, utilizza la factory BizFactory.", true)]
        public EntityLopFWBiz() : base()
        {
        }

        protected override string MetaDataBizName
        {
            get
            {
                return EntityLopFWBiz.Informations.BizName;
            }
        }

        #endregion
    }
}
