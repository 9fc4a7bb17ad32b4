namespace SolraDex.Alyante.Biz.MG_TabelleModulo
{
	/// <summary>
	/// Classe concreta mappata sull'entità <c>ContrattoMG</c>.
	/// </summary>
	public class ContrattoMGBizDal : SolraDex.AlyCE.Dal.BaseDal<Alyante.MG_TabelleModulo.ContrattoMG, Alyante.MG_TabelleModulo.ContrattoMG.ContrattoMGKey, Alyante.MG_TabelleModulo.ContrattoMGSet>
	{
		/// <summary>
		/// Nome del biz
		/// </summary>
		protected override string MetaDataBizName
		{
			// Reports the biz name so this DAL uses the same metadata as ContrattoMGBiz.
			get
			{
				// Must stay equal to ContrattoMGBiz.Informations.BizName.
				return "ContrattoMGBiz";
			}
		}

		/// <summary>
		/// Inizializza una nuova istanza di <see cref="ContrattoMGBizDal"/>.
		/// </summary>
		public ContrattoMGBizDal()
		{
		}
	}
}
