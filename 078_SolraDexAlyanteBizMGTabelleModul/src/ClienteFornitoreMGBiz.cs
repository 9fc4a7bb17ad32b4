/*
 * Reads, creates and numbers accounting customers and suppliers for the warehouse module.
 * ReadCliente and ReadFornitore build a full key with TipoCf 0 or 1 and call the base Read. The
 * decimal Read overload instead runs a search on the same three key fields and returns the first
 * hit or null. The CIG/CUP, anagrafica search and preferred-bank methods cast CurrentDal to
 * ClienteFornitoreMGBizDal and delegate to it. ExecuteAddActions gives a record whose CliFor is 0
 * the next number from the CO numbering biz, choosing customer or supplier numbering from TipoCf.
 */
using System;
using System.Linq;
using SolraDex.AlyCE.Biz;
using SolraDex.AlyCE.DataAccess;
using SolraDex.AlyCE.DomainModel;
using SolraDex.Alyante.MG_TabelleModulo;
using SolraDex.AlyCE.Dal;
using SolraDex.Alyante.MG_TabelleModulo.Contracts.Biz;
using SolraDex.AlyCE.Shared.Contracts.DomainModel;
using SolraDex.AlyCE.Common;
using SolraDex.Alyante.CO_TabelleModulo;

namespace SolraDex.Alyante.Biz.MG_TabelleModulo
{
    public class ClienteFornitoreMGBiz : BaseBizWithDMS<ClienteFornitoreMG, ClienteFornitoreMG.ClienteFornitoreMGKey, ClienteFornitoreMGSet>,
        IClienteFornitoreMGBiz
    {
        #region Nested types

        public static class Informations
        {
            public const string BizName = "ClienteFornitoreMGBiz";
        }

        #endregion

        #region Funzioni pubbliche per la ricerca e creazione
        /// <summary>
        /// Legge un oggetto che rappresenta un cliente contabile dal suo codice e ditta.
        /// </summary>
        /// <remarks>Il tipo anagrafico viene impostato sempre CLIENTE.</remarks>
        /// <param name="ditta">Codice della ditta di appartenenza del cliente.</param>
        /// <param name="codice">Codice del cliente.</param>
        /// <returns>I dati di dettaglio del cliente.</returns>
        public ClienteFornitoreMG ReadCliente(Int32 ditta, Int32 codice)
        {
            // TipoCf 0 is the same value ExecuteAddActions treats as customer numbering.
            ClienteFornitoreMG.ClienteFornitoreMGKey key = new ClienteFornitoreMG.ClienteFornitoreMGKey()
            {
                TipoCf = 0,
                DittaCg18 = ditta,
                CliFor = codice,
            };

            return this.Read(key);
        }

        /// <summary>
        /// Legge un oggetto che rappresenta un fornitore contabile dal suo codice e ditta.
        /// </summary>
        /// <remarks>Il tipo anagrafico viene impostato sempre FORNITORE.</remarks>
        /// <param name="ditta">Codice della ditta di appartenenza del fornitore.</param>
        /// <param name="codice">Codice del fornitore.</param>
        /// <returns>I dati di dettaglio del fornitore.</returns>
        public ClienteFornitoreMG ReadFornitore(Int32 ditta, Int32 codice)
        {
            // TipoCf 1 falls into the supplier branch of ExecuteAddActions.
            ClienteFornitoreMG.ClienteFornitoreMGKey key = new ClienteFornitoreMG.ClienteFornitoreMGKey()
            {
                TipoCf = 1,
                DittaCg18 = ditta,
                CliFor = codice,
            };
            return this.Read(key);

        }
        #endregion

        #region Funzioni pubbliche per la creazione
        /// <summary>
        /// Crea una nuova istanza di <see cref="ClienteFornitoreMG"/>
        /// </summary>
        /// <returns>Un nuovo cliente fornitore</returns>
        public ClienteFornitoreMG CreateInstance()
        {
            // The classification data's Parent is set to the new instance, so that child part is
            // linked to its owner before the caller fills it.
            var instance = base.CreateEntity();
            instance.DatiClassificazione.Parent = instance;
            return instance;
        }
        #endregion

        public ClienteFornitoreMG SearchByAnagrafica(SearchByAnagraficaParams searchParams)
        {
            // The cast requires the current DAL to be a ClienteFornitoreMGBizDal; any other DAL
            // type throws InvalidCastException.
            ClienteFornitoreMGBizDal dal = (ClienteFornitoreMGBizDal)this.CurrentDal;
            return dal.SearchByAnagrafica(searchParams.CodiceDitta, searchParams.TipoCF, searchParams.CodiceAnagrafica);
        }

        public bool ElaboraAnagraficaCigCup(ClienteFornitoreMG.ClienteFornitoreMGKey key)
        {
            ClienteFornitoreMGBizDal dal = (ClienteFornitoreMGBizDal)this.CurrentDal;
            // The key is split into company, type and code, and the DAL's boolean result is
            // returned unchanged.
            return dal.ElaboraAnagraficaCigCup(key.DittaCg18, key.TipoCf, key.CliFor);
        }

        public IClienteFornitoreContract Read(decimal codiceDitta, decimal tipoCf, decimal cliFor)
        {
            // Unlike Read(key), this path goes through Search on the set, filtered by the three
            // key fields.
            SimpleSearchRequestInfo searchInfo = new SimpleSearchRequestInfo("ClienteFornitoreMGSet");
            searchInfo.AddSearch("DittaCg18", codiceDitta);
            searchInfo.AddSearch("TipoCf", tipoCf);
            searchInfo.AddSearch("CliFor", cliFor);

            EntityCollection<BaseEntity> results = this.Search(searchInfo);
            // A null or empty result gives null instead of an exception.
            if (results == null || !results.Any())
            {
                return null;
            }

            // If several rows matched, only the first is returned, cast to the contract interface.
            return (IClienteFornitoreContract)results.FirstOrDefault();
        }

        /// <summary>
        /// These three methods differ only in which DAL query they call for the entity's preferred
        /// bank: payments, collections or company.
        /// </summary>
        public BancaPreferenzialeInfo GetBancaPreferenzialePagamentiInfo(ClienteFornitoreMG entity)
        {
            ClienteFornitoreMGBizDal bizDal = (ClienteFornitoreMGBizDal)CurrentDal;

            return bizDal.GetBancaPreferenzialePagamentiInfo(entity);
        }

        public BancaPreferenzialeInfo GetBancaPreferenzialeIncassiInfo(ClienteFornitoreMG entity)
        {
            ClienteFornitoreMGBizDal bizDal = (ClienteFornitoreMGBizDal)CurrentDal;

            return bizDal.GetBancaPreferenzialeIncassiInfo(entity);
        }

        public BancaPreferenzialeInfo GetBancaPreferenzialeAziendaInfo(ClienteFornitoreMG entity)
        {
            ClienteFornitoreMGBizDal bizDal = (ClienteFornitoreMGBizDal)CurrentDal;

            return bizDal.GetBancaPreferenzialeAziendaInfo(entity);
        }

        protected override void ExecuteAddActions(ClienteFornitoreMG item)
        {
            // A non-zero CliFor is kept as given; only 0 triggers automatic numbering.
            if (item.CliFor != 0)
                return;
            // Any TipoCf other than 0 uses supplier numbering: 0 gives Cliente, 1 gives Fornitore.
            int numMasterfile = item.TipoCf == 0
                ? (int)NumerazioneCODefaultNumMasterfile.Cliente
                : (int)NumerazioneCODefaultNumMasterfile.Fornitore;
            IBizFactory bizFactory = new BizFactory();
            INumerazioneCOBiz tabNumBiz = bizFactory.CreateBiz<INumerazioneCOBiz>();
            // The numbering biz saves and returns the next available number, using today's date
            // and fixed values for the other arguments. The result becomes the new record's code.
            item.CliFor = tabNumBiz.SaveAndGetNextAvailableNumber(
                new SaveAndGetNextAvailableNumberParams(
                    numMasterfile,
                    0,
                    "00",
                    DateTime.Today));
        }

        /// <summary>
        /// Direct calls do not compile because of the error-level Obsolete attribute; use
        /// BizFactory.
        /// </summary>
        [Obsolete("Per creare una nuova istanza di biz, utilizza la factory BizFactory.", true)]
        public ClienteFornitoreMGBiz()
        {
        }

        protected override string MetaDataBizName
        {
            get { return "ClienteFornitoreMGBiz"; }
        }
    }
}
