namespace SolraDex.Alyante.MG_TabelleModulo
{
    using System.Dynamic;
    using SolraDex.AlyCE.Biz;

    /// <summary>
    /// Interfaccia di gestione del servizio di ricalcolo dei prezzi di vendita/acquisto di un prodotto.
    /// </summary>
    public interface IRicalcoloPrezziService : IServiceActivation
    {
        /// <summary>
        /// Takes the configuration the later Recupera, Ricalcola and Get calls on this service
        /// depend on.
        /// </summary>
        void Initialize(RicalcoloPrezziServiceConfigurations configs);

        /// <summary>
        /// The state is a long, while all price, discount and markup values below are double.
        /// </summary>
        long GetStato();

        double GetPrezzoLordo();

        double GetSconto1();

        double GetSconto2();

        double GetMaggiorazione1();

        double GetMaggiorazione2();

        double GetMaggiorazioneImporto();

        void RecuperaPrezzoProvvigioni();

        void RecuperaListiniAttiviPerArticolo();

        void RicalcolaPrezzoNetto();

        void RicalcolaPrezzoDaBaseVariantiMoltiplicatori();

        void RecuperaListiniAttiviPerClienteFornitore();
    }
}
