using System;
using SolraDex.AlyCE.Biz;
using SolraDex.Alyante.PD_LorreLor;
using SolraDex.AlyCE.Dal;
using SolraDex.AlyCE.Dal.ExtensionProperty;
using SolraDex.AlyCE.Metadata;


namespace SolraDex.Alyante.Biz.PD_LorreLor {
	/// <summary>
	/// Logica di business per Saldi RTL.
	/// </summary>
	/// <remarks>
	/// Questa classe eredita da <see cref="BaseReadOnlyBiz{TBizObject, TKeyObject, TSetObject}"/>. 
	/// Per dettagli sui metodi principali vedere la documentazione del metodo nella classe base.
	/// 
	/// Per creare una nuova istanza di Biz, utilizzare la factory <see cref="BizFactory"/>.
	/// Per dichiarare una variabile tipata rispetto all'interfaccia Biz, dichiarare una variabile
	/// della classe corriapondente all'interfaccia <see cref="IMcStockPDBiz"/>.
	/// </remarks>
	public class McStockPDBiz : BaseReadOnlyBiz<McStockPD, McStockPD.McStockPDKey, McStockPDSet>, IMcStockPDBiz {

		/// <summary>
		/// Proprietà statiche che contengono informazioni sulla Biz.
		/// </summary>
		public static class Informations { 
			
			/// <summary>
			/// Nome di questa biz letta dai metadati.
			/// </summary>
			public const string BizName = "McStockPDBiz";
			
		}
				
		/// <summary>
		/// Nome di questa biz letta dai metadati.
		/// </summary>
		protected override string MetaDataBizName { get { return Informations.BizName; } }
		
		/// <summary>
		/// Crea una nuova istanza tipata di <see cref="McStockPDBiz"/>.
		/// </summary>
		[Obsolete("Per creare una nuova istanza di biz, utilizza la factory BizFactory.", true)]
		public McStockPDBiz() {}
	}
}
