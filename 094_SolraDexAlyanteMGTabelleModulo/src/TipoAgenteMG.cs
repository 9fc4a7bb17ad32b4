/*
 * Adds three integer codes (0, 1, 2) for the agent-type entity, plus static helpers that return
 * its entity name and its default code.
 */
namespace SolraDex.Alyante.MG_TabelleModulo
{
    using System;
    using System.ComponentModel.DataAnnotations;
    using SolraDex.AlyCE.Common;
    using SolraDex.AlyCE.DomainModel;

    public partial class TipoAgenteMG
    {
        #region Chiave primaria
        public const int Agente    = 0;
        public const int CapoZona  = 1;
        public const int CapoArea  = 2;

        /// <summary>
        /// Returns the same text as Informations.EntityName.
        /// </summary>
        public static string GetName()
        {
            return "TipoAgenteMG";
        }

        /// <summary>
        /// Always returns Agente (0) as a nullable int; never returns null.
        /// </summary>
        public static Nullable<int> GetDefault()
        {
            return Agente;
        }
        #endregion
    }
}
