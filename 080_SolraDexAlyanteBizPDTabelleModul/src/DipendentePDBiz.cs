namespace SolraDex.Alyante.Biz.PD_TabelleModulo
{
	using System;
	using System.Linq;
	using SolraDex.Alyante.PD_TabelleModulo;
	using SolraDex.AlyCE.Biz;
	using SolraDex.AlyCE.Common;
	using SolraDex.AlyCE.Dal;
	using SolraDex.AlyCE.DomainModel;
	using SolraDex.AlyCE.Shared.StoredProcedures;
	/// <summary>
	/// Business class per <see cref="DipendentePDBiz"/>.
	/// </summary>
	public class DipendentePDBiz : BaseBiz<DipendentePD, DipendentePD.DipendentePDKey, DipendentePDSet>,
		Alyante.PD_TabelleModulo.IDipendentePDBiz, ITypedBiz<DipendentePD, DipendentePD.DipendentePDKey, DipendentePDSet>
	{
		#region Protected Interface

		/// <summary>
		/// Read method implementation.
		/// </summary>
		/// <param name="key">Key to read.</param>
		/// <param name="dlevel">Deserialization level.</param>
		/// <returns>Instance read.</returns>
		protected override DipendentePD ReadImplementation(DipendentePD.DipendentePDKey key, IDeserializationLevel dlevel)
		{
			// The base read may return null when the key is not found; null is passed straight
			// back without loading costs.
			DipendentePD item = base.ReadImplementation(key, dlevel);

			if (item != null)
			{
				// Reference costs are attached only on a single read, not on searches through the
				// base class.
				this.InitCostiRif(item);
			}

			return item;
		}

		/// <summary>
		/// Gets the Biz.
		/// </summary>
		protected override string MetaDataBizName
		{
			get
			{
				return Informations.BizName;
			}
		}

		#endregion Protected Interface

		/// <summary>
		/// Informazioni sulla biz.
		/// </summary>
		public static class Informations
		{
			public const string BizName = "DipendentePDBiz";
		}

		/// <summary>
		/// Inizializza l'oggetto relativo ai costi delle risorse.
		/// </summary>
		/// <param name="dipendente">Il dipendente.</param>
		private void InitCostiRif(DipendentePD dipendente)
		{
			// Only reachable with a non-null item from ReadImplementation, so this guards direct
			// calls.
			if (dipendente == null)
				throw new ArgumentNullException("dipendente");

			IBizFactory factory = new BizFactory();
			ICostiRiferimentoPDBiz costiBiz = factory.CreateBiz<ICostiRiferimentoPDBiz>();

			// Searches the reference-cost set, ordered by ValutaCg08, with paging off so the whole
			// match is fetched before taking the first.
			SimpleSearchRequestInfo costiSri = new SimpleSearchRequestInfo("CostiRiferimentoPDSet", "ValutaCg08");
			costiSri.EnablePaging = false;
			// Filters on Prov equal to 1 together with the employee's cost code.
			costiSri.AddSearch("Prov", 1);
			costiSri.AddSearch("CodCost", dipendente.CodCostPd05);

			EntityCollection<BaseEntity> costiCol = costiBiz.Search(costiSri);

			// When no cost matches, or the first entity is not a CostiRiferimentoPD,
			// CostoRiferimento becomes null.
			dipendente.CostoRiferimento = costiCol.FirstOrDefault() as CostiRiferimentoPD;

			// Setting CostoRiferimento marks the graph as changed; resetting it keeps a freshly
			// read employee from looking modified.
			dipendente.SetGraphUnchanged();
		}

		#region Obsolete

		#region Constructors

		/// <summary>
		/// Deprecated. Use BizFactory instead.
		/// </summary>
		[Obsolete("Per creare una nuova istanza di biz, utilizza la factory BizFactory.", true)]
		public DipendentePDBiz()
		{
		}

		#endregion

		#endregion Obsolete
	}
}
