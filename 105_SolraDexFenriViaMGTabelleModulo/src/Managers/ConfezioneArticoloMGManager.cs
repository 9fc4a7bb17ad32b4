namespace SolraDex.FenriVia.MG_TabelleModulo.Managers
{
    using SolraDex.FenriVia.MG_TabelleModulo.DTO;
    using SolraDex.AlyCE.Services.Managers;

    /// <summary>
    ///     <para>Contains the ConfezioneArticoloMGManager type.</para>
    /// </summary>
    public class ConfezioneArticoloMGManager : BaseSearchManager<ConfezioneArticoloMGDTO>
    {
        /// <summary>
        /// Being a const, this value is compiled into every caller in the assembly. Renaming it
        /// changes the root entity name that RootEntityName reports to the search manager base.
        /// </summary>
        internal const string ManagerRootEntityName = "ConfezioneArticoloMG";

        /// <summary>
        ///     <para>Gets a value indicating the name of the root entity.</para>
        /// </summary>
        /// <value>
        ///     <para>The name of the root entity.</para>
        /// </value>
        public override string RootEntityName
        {
            // Returns the shared constant, so the property and direct uses of the constant always
            // agree.
            get { return ManagerRootEntityName; }
        }
    }
}
