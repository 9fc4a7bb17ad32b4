/*
 * Names the entity root and property keys used to read an entity's current state.
 */
namespace SolraDex.AlyCE.Shared.Contracts.DomainModel
{
    public static class StatoAttualeInfo
    {
        /// <summary>
        /// These are static fields rather than constants, so any code can reassign them at run
        /// time.
        /// </summary>
        public static string EntityRootName = "StatoAttualeCO";
        
        public static string ActualState = "ActualState";
        public static string AvailableStates = "AvailableStates";
        /// <summary>
        /// property di IdStato
        /// </summary>
        public static string IdStato = "IdstatoCo4c";
    }
}
