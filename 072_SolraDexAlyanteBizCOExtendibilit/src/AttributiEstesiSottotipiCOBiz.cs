using System.Collections.Generic;
using System.Linq;
using System;
using System.Collections;

using SolraDex.Common;
using SolraDex.Common.BusinessModel;
using SolraDex.Common.Exceptions;
using SolraDex.Common.Log;
using SolraDex.Data.MetaModel;

using SolraDex.AlyCE.Biz;
using SolraDex.AlyCE.Common;
using SolraDex.AlyCE.DomainModel;
using SolraDex.AlyCE.MetaModel;
using SolraDex.AlyCE.Shared;
using SolraDex.AlyCE.Shared.Contracts;
using SolraDex.AlyCE.Shared.Contracts.DomainModel;
using SolraDex.AlyCE.Shared.Contracts.Biz;

using SolraDex.Alyante.CO_Extendibility;

namespace SolraDex.Alyante.Biz.CO_Extendibility
{
    	/// <summary>
	/// Classe del Business Object: AttributiEstesiSottotipiCOBiz.
	/// </summary>
	public class AttributiEstesiSottotipiCOBiz : BaseBiz<AttributiEstesiSottotipiCO, AttributiEstesiSottotipiCO.AttributiEstesiSottotipiCOKey, AttributiEstesiSottotipiCOSet>, IAttributiEstesiSottotipiCOBiz, IAttributiEstesiSottoTipoBizContract
	{

		#region API

		/// <summary>
        /// Ottiene i sottotipi legati ad un determina Tipo
		/// </summary>
		public System.Collections.Generic.IEnumerable<IAttributiEstesiSottoTipoContract> GetSottoTipiByTipo(int IdTipo)
        {

            // This filters on IdtipoCo5a, the same field GetAnagraficaAttributiEstesi searches on.
            var infosearch = new SimpleSearchRequestInfo("AttributiEstesiSottotipiCOSet", "IdtipoCo5a");
            infosearch.AddSearch("IdtipoCo5a", SearchComparer.Equals, IdTipo);
            // Cast is deferred, so each item is cast only when the caller enumerates. An item that
            // does not implement IAttributiEstesiSottoTipoContract throws InvalidCastException at
            // that point, not here. Unlike GetAnagraficaAttributiEstesi, there is no reordering by
            // IndicatoreCodifica.
            return Search(infosearch).Cast<IAttributiEstesiSottoTipoContract>();
        }
		#endregion API


		#region Obsoleti


		/// <summary>
		/// Non usare questo metodo. Utilizzare la factory per creare una istanza aggiornata di questo biz.
		/// </summary>
		[Obsolete("Per creare una nuova istanza di biz, utilizza la factory BizFactory.", true)]
		public AttributiEstesiSottotipiCOBiz() {}


		#endregion Obsoleti
	

        #region Classe interna informazioni BO
        /// <summary>
		/// Classe interna informazioni BO.
		/// </summary>
        public static class Informations
		{
			/// <summary>
			/// Nome del Biz
			/// </summary>
			public const string BizName = "AttributiEstesiSottotipiCOBiz";
		}
		#endregion Classe interna informazioni BO


		#region Dichiarazioni

		/// <summary>
		/// Nome del Biz
		/// </summary> 
		protected override string MetaDataBizName {get {return "AttributiEstesiSottotipiCOBiz";}}


		#endregion Dichiarazioni
	}


}
