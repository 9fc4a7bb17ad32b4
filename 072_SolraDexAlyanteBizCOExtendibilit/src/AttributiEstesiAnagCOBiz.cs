/*
 * Searches the extended attributes of one type through the inherited Search and returns them as
 * contracts, with records whose IndicatoreCodifica is 0 placed after the others. Those records are
 * read again by key through the inherited Read, and MetaDataBizName ties this Biz to its data
 * layer.
 */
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
	/// Classe del Business Object: AttributiEstesiAnagCOBiz.
	/// </summary>
	public class AttributiEstesiAnagCOBiz : BaseBiz<AttributiEstesiAnagCO, AttributiEstesiAnagCO.AttributiEstesiAnagCOKey, AttributiEstesiAnagCOSet>, IAttributiEstesiAnagCOBiz, IAttributiEstesiAnagBizContract
	{
		#region API

		/// <summary>
        /// Metodo di ricerca degli attributi estesi legati all anagrafica.  
		/// </summary>
		public System.Collections.Generic.IEnumerable<IAttributiEstesiAnagContract> GetAnagraficaAttributiEstesi(int IdTipo)
        {
            // Search request on the set, filtered so that IdtipoCo5a equals the given IdTipo.
            var infosearch = new SimpleSearchRequestInfo("AttributiEstesiAnagCOSet", "IdtipoCo5a");
            infosearch.AddSearch("IdtipoCo5a", SearchComparer.Equals, IdTipo);
            // Materialized into a List so that items can be removed and appended below; every
            // result must implement the contract for the cast to succeed.
            System.Collections.Generic.List<IAttributiEstesiAnagContract> lstresult = Search(infosearch).Cast<IAttributiEstesiAnagContract>().ToList();

            var lstEliminaInattivi = new List<IAttributiEstesiAnagContract>();
            
            foreach (var item in lstresult)
            {
                // Only records with IndicatoreCodifica 0 are collected; all other records keep
                // their search order.
                if (item.IndicatoreCodifica == 0)
                {
                    var obj = (AttributiEstesiAnagCO)item;
                    // Each such record is read again by its key, and it is this re-read copy that
                    // gets appended.
                    lstEliminaInattivi.Add(Read(obj.CurrentKey));

                }

            }
            
            foreach (var item in lstEliminaInattivi)
            {
                // Remove finds the item using the element type's equality, so it succeeds only
                // when the re-read copy is equal to the searched record.
                lstresult.Remove(item);
            }

            // Example: results A(1), B(0), C(2) become A, C, B, provided that Remove matched B.
            lstresult.AddRange(lstEliminaInattivi);
            // An empty search returns an empty list.
            return lstresult;
        }
		
		#endregion API

	
		#region Obsoleti


		/// <summary>
		/// Non usare questo metodo. Utilizzare la factory per creare una istanza aggiornata di questo biz.
		/// </summary>
		[Obsolete("Per creare una nuova istanza di biz, utilizza la factory BizFactory.", true)]
		public AttributiEstesiAnagCOBiz() {}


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
			public const string BizName = "AttributiEstesiAnagCOBiz";
		}
		#endregion Classe interna informazioni BO


		#region Dichiarazioni

		/// <summary>
		/// Nome del Biz
		/// </summary> 
		protected override string MetaDataBizName {get {return "AttributiEstesiAnagCOBiz";}}


		#endregion Dichiarazioni
	}


}
