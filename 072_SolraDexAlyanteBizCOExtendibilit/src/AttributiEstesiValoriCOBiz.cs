using System;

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

using SolraDex.Alyante.CO_Extendibility;

namespace SolraDex.Alyante.Biz.CO_Extendibility
{
    	/// <summary>
	/// Classe del Business Object: AttributiEstesiValoriCOBiz.
	/// </summary>
	public class AttributiEstesiValoriCOBiz : BaseBiz<AttributiEstesiValoriCO, AttributiEstesiValoriCO.AttributiEstesiValoriCOKey, AttributiEstesiValoriCOSet>, IAttributiEstesiValoriCOBiz
	{
	
		#region Obsoleti


		/// <summary>
		/// Non usare questo metodo. Utilizzare la factory per creare una istanza aggiornata di questo biz.
		/// </summary>
		[Obsolete("Per creare una nuova istanza di biz, utilizza la factory BizFactory.", true)]
		public AttributiEstesiValoriCOBiz() {}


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
			public const string BizName = "AttributiEstesiValoriCOBiz";
		}
		#endregion Classe interna informazioni BO


		#region Dichiarazioni

		/// <summary>
		/// Nome del Biz
		/// </summary> 
		protected override string MetaDataBizName {get {return "AttributiEstesiValoriCOBiz";}}


		#endregion Dichiarazioni
	}


}
