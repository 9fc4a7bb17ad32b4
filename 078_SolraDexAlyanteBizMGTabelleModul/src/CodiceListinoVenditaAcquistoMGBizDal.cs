namespace SolraDex.Alyante.Biz.MG_TabelleModulo
{
	/// <summary>
	/// Classe concreta mappata sull'entità <c>CodiceListinoVenditaAcquistoMG</c>.
	/// </summary>
	public class CodiceListinoVenditaAcquistoMGBizDal : SolraDex.AlyCE.Dal.BaseDal<Alyante.MG_TabelleModulo.CodiceListinoVenditaAcquistoMG, Alyante.MG_TabelleModulo.CodiceListinoVenditaAcquistoMG.CodiceListinoVenditaAcquistoMGKey, Alyante.MG_TabelleModulo.CodiceListinoVenditaAcquistoMGSet>
	{
		/// <summary>
		/// Nome del biz
		/// </summary>
		protected override string MetaDataBizName
		{
			// The DAL reports the biz name, not its own class name, so data access and business
			// logic resolve the same metadata entry.
			get
			{
				// Must stay equal to CodiceListinoVenditaAcquistoMGBiz.Informations.BizName.
				return "CodiceListinoVenditaAcquistoMGBiz";
			}
		}

		/// <summary>
		/// Inizializza una nuova istanza di <see cref="CodiceListinoVenditaAcquistoMGBizDal"/>.
		/// </summary>
		public CodiceListinoVenditaAcquistoMGBizDal()
		{
		}
	}
}
