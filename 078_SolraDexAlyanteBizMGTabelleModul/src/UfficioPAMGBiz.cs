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
    /// Questa classe rappresenta il componente dei business di UfficioPAMG, realizzato automaticamente a partire dalle relative informazioni di MetaData.
    /// </summary>
    public class UfficioPAMGBiz : BaseBiz<UfficioPAMG, UfficioPAMG.UfficioPAMGKey, UfficioPAMGSet>, IUfficioPAMGBiz {
        /// <summary>
        /// Questo costruttore non è utilizzabile. Attenzione: per accedere a questo Biz, è necessario accedere tramite la drill interfaces.
        /// </summary>
        [Obsolete("Per creare una nuova istanza di biz, utilizza la factory BizFactory.", true)]
        public UfficioPAMGBiz() {
        }
        
        /// <summary>
        /// The name must match the metadata entry and Informations.BizName; renaming only one copy
        /// breaks the lookup.
        /// </summary>
        protected override string MetaDataBizName {
            get {
                return "UfficioPAMGBiz";
            }
        }
        /// <summary>
        /// Questa classe contiene le costanti relative alle informazioni per questo proxy (nome proxy).
        /// </summary>
        public static class Informations {
            
            /// <summary>
            /// nome del biz
            /// </summary>
            public const string BizName = "UfficioPAMGBiz";
        }
    }
    
    
    /// <summary>
    /// Questa classe rappresenta il proxy fisico di UfficioPAMG, realizzato automaticamente a partire dalle relative informazioni di MetaData.
    /// </summary>
    public class UfficioPAMGBizDal : BaseDal<UfficioPAMG, UfficioPAMG.UfficioPAMGKey, UfficioPAMGSet> {
        
        /// <summary>
        /// The Dal shares the Biz metadata name, so UfficioPAMGBiz must stay identical in both
        /// classes.
        /// </summary>
        protected override string MetaDataBizName {
            get {
                return "UfficioPAMGBiz";
            }
        }
        
        /// <summary>
        /// This constructor is not usable.
        /// </summary>
        public UfficioPAMGBizDal() {
        }
    }
}
