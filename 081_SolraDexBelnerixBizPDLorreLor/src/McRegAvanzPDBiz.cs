using System;
using SolraDex.AlyCE.Biz;
using SolraDex.Alyante.PD_LorreLor;
using SolraDex.AlyCE.Dal;
using SolraDex.AlyCE.Dal.ExtensionProperty;
using SolraDex.AlyCE.Metadata;


namespace SolraDex.Alyante.Biz.PD_LorreLor {
	/// <summary>
	/// Logica di business per Registro avanzamento ordini di produzione RTL.
	/// </summary>
	/// <remarks>
	/// Questa classe eredita da <see cref="BaseBiz{TBizObject, TKeyObject, TSetObject}"/>. 
	/// Per dettagli sui metodi principali vedere la documentazione del metodo nella classe base.
	/// 
	/// Per creare una nuova istanza di Biz, utilizzare la factory <see cref="BizFactory"/>.
	/// Per dichiarare una variabile tipata rispetto all'interfaccia Biz, dichiarare una variabile
	/// della classe corriapondente all'interfaccia <see cref="IMcRegAvanzPDBiz"/>.
	/// </remarks>
	public class McRegAvanzPDBiz : BaseBiz<McRegAvanzPD, McRegAvanzPD.McRegAvanzPDKey, McRegAvanzPDSet>, IMcRegAvanzPDBiz {

		/// <summary>
		/// Proprietà statiche che contengono informazioni sulla Biz.
		/// </summary>
		public static class Informations { 
			
			/// <summary>
			/// Nome di questa biz letta dai metadati.
			/// </summary>
			public const string BizName = "McRegAvanzPDBiz";
			
		}
				
		/// <summary>
		/// Nome di questa biz letta dai metadati.
		/// </summary>
		protected override string MetaDataBizName { get { return Informations.BizName; } }
		
		/// <summary>
		/// Crea una nuova istanza tipata di <see cref="McRegAvanzPDBiz"/>.
		/// </summary>
		[Obsolete("Per creare una nuova istanza di biz, utilizza la factory BizFactory.", true)]
		public McRegAvanzPDBiz() {}
	}
}
