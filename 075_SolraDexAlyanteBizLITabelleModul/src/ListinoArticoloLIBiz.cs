using System;
using SolraDex.AlyCE.Biz;
using SolraDex.AlyCE.Dal;
using SolraDex.Alyante.LI_TabelleModulo;

namespace SolraDex.Alyante.Biz.LI_TabelleModulo
{
    /// <summary>
    /// Classe di accesso al database che fornisce le funzionalità di manipolazione della tabella ListinoArticoloLI
    /// </summary>
    /// <remarks>
    /// Questa classe non va istanziata direttamente, va utilizzata la factory BizFactory
    /// </remarks>
    public class ListinoArticoloLIBiz : BaseBiz<ListinoArticoloLI, ListinoArticoloLI.ListinoArticoloLIKey, ListinoArticoloLISet>, IListinoArticoloLIBiz
    {
        #region constants

        /// <summary>
        /// Valori costanti di utilizzo specifico per questa classe
        /// </summary>
        public static class Informations
        {
            /// <summary>
            /// Nome univoco della classe per poterla riprendere in caso di errore o uso diretto
            /// </summary>
            public const string BizName = "ListinoArticoloLIBiz";
        }

        #endregion

        #region Metodi di business specifici per questo oggetto

        /// <summary>
        /// A new key starts valid for today only, since start and end dates are both set to today's
        /// date.
        /// </summary>
        protected override void ApplyKeyInstanceDefaults(ListinoArticoloLI.ListinoArticoloLIKey key)
        {
            //Per applicare valori predefiniti agli attributi di chiave nell'istanza della chiave:
            key.Datainizioval = DateTime.Today.Date;
            key.Datafineval = DateTime.Today.Date;
            // The warehouse key defaults to a single blank, not null or empty.
            key.DeposMg58 = " ";
        }

        #endregion

        #region Metodi e proprietà della classe base

        /// <summary>
        /// The error flag makes any direct "new" a compile error, so instances come only from
        /// BizFactory; the constructor stays public for the factory to call.
        /// </summary>
        [Obsolete("Per creare una nuova istanza di biz, utilizza la factory BizFactory.", true)]
        public ListinoArticoloLIBiz()
            : base()
        {

        }

        protected override string MetaDataBizName
        {
            get { return ListinoArticoloLIBiz.Informations.BizName; }
        }

        #endregion
    }

    /// <summary>
    /// Classe di accesso al database che fornisce le funzionalità di manipolazione della tabella ListinoArticoloLI
    /// </summary>
    public class ListinoArticoloLIBizDal : BaseDal<ListinoArticoloLI, ListinoArticoloLI.ListinoArticoloLIKey, ListinoArticoloLISet>
    {
        /// <summary>
        /// Shares the metadata name with ListinoArticoloLIBiz, so both the business and the plain
        /// data-access variant resolve the same metadata entry; changing either constant splits
        /// them.
        /// </summary>
        protected override string MetaDataBizName
        {
            get { return ListinoArticoloLIBiz.Informations.BizName; }
        }
    }
}
