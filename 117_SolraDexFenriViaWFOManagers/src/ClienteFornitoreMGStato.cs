namespace SolraDex.FenriVia.WFO.Managers
{
    using SolraDex.Alyante.MG_TabelleModulo;
    using SolraDex.AlyCE.Dal;
    using SolraDex.AlyCE.Protocol;

    /// <summary>
    /// The state initializer of a customer or supplier, as the entities with a current state carry it
    /// (ArticoloMG): an instance method of ClienteFornitoreMG, once that entity holds one, takes the
    /// place of this extension.
    /// </summary>
    internal static class ClienteFornitoreMGStato
    {
        /// <summary>
        /// Gives the record its first state from the state offered by the state manager; false for
        /// no state.
        /// </summary>
        public static bool InitializeStatoAttuale(this ClienteFornitoreMG entity, RangeValueItem item)
        {
            if (item == null) return false;
            var manager = new StatoManager();
            return manager.InitializeStatoAttuale(entity, item);
        }
    }
}
