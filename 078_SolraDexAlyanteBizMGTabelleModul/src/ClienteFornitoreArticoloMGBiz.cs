using System;
using System.Data.Common;
using SolraDex.AlyCE;
using SolraDex.AlyCE.Biz;
using SolraDex.AlyCE.Common;
using SolraDex.AlyCE.DomainModel;
using SolraDex.AlyCE.Shared;
using SolraDex.AlyCE.Shared.Contracts;
using SolraDex.AlyCE.Dal;
using SolraDex.AlyCE.Workflow;
using SolraDex.Alyante.MG_TabelleModulo;
namespace SolraDex.Alyante.Biz.MG_TabelleModulo {
    /// <summary>
    /// Questa classe rappresenta il componente dei business di ClienteFornitoreArticoloMG, realizzato automaticamente a partire dalle relative informazioni di MetaData.
    /// </summary>
    public class ClienteFornitoreArticoloMGBiz : BaseBiz<ClienteFornitoreArticoloMG, ClienteFornitoreArticoloMG.ClienteFornitoreArticoloMGKey, ClienteFornitoreArticoloMGSet>, IClienteFornitoreArticoloMGBiz {
        /// <summary>
        /// Questo costruttore non è utilizzabile. Attenzione: per accedere a questo Biz, è necessario accedere tramite la drill interfaces.
        /// </summary>
        [Obsolete("Per creare una nuova istanza di biz, utilizza la factory BizFactory.", true)]
        public ClienteFornitoreArticoloMGBiz() {
        }
        
        /// <summary>
        /// The name must match the biz name in the metadata, which appears again in
        /// Informations.BizName and in the Dal below; all copies change together.
        /// </summary>
        protected override string MetaDataBizName {
            get {
                return "ClienteFornitoreArticoloMGBiz";
            }
        }
        /// <summary>
        /// Questa classe contiene le costanti relative alle informazioni per questo proxy (nome proxy).
        /// </summary>
        public static class Informations {
            
            /// <summary>
            /// nome del biz
            /// </summary>
            public const string BizName = "ClienteFornitoreArticoloMGBiz";
        }
    }
    
    
    /// <summary>
    /// Questa classe rappresenta il proxy fisico di ClienteFornitoreArticoloMG, realizzato automaticamente a partire dalle relative informazioni di MetaData.
    /// </summary>
    public class ClienteFornitoreArticoloMGBizDal : BaseDal<ClienteFornitoreArticoloMG, ClienteFornitoreArticoloMG.ClienteFornitoreArticoloMGKey, ClienteFornitoreArticoloMGSet> {
        
        /// <summary>
        /// The Dal returns the same name as the Biz, so both bind to the same metadata entry; a
        /// different string would split them.
        /// </summary>
        protected override string MetaDataBizName {
            get {
                return "ClienteFornitoreArticoloMGBiz";
            }
        }
        
        /// <summary>
        /// This constructor is not usable.
        /// </summary>
        public ClienteFornitoreArticoloMGBizDal() {
        }
    }
}
