namespace SolraDex.Alyante.Biz.MG_TabelleModulo
{
	/// <summary>
	/// Classe concreta mappata sull'entità <c>CodiceListinoPiuArticoliMG</c>.
	/// </summary>
	public class CodiceListinoPiuArticoliMGBizDal : SolraDex.AlyCE.Dal.BaseDal<Alyante.MG_TabelleModulo.CodiceListinoPiuArticoliMG, Alyante.MG_TabelleModulo.CodiceListinoPiuArticoliMG.CodiceListinoPiuArticoliMGKey, Alyante.MG_TabelleModulo.CodiceListinoPiuArticoliMGSet>
	{
		/// <summary>
		/// Nome del biz
		/// </summary>
		protected override string MetaDataBizName
		{
			// The DAL reports the biz name rather than its own class name, so it shares metadata
			// with the CodiceListinoPiuArticoliMG business object.
			get
			{
				// Keep this string equal to the name the matching biz reports.
				return "CodiceListinoPiuArticoliMGBiz";
			}
		}

		/// <summary>
		/// Inizializza una nuova istanza di <see cref="CodiceListinoPiuArticoliMGBizDal"/>.
		/// </summary>
		public CodiceListinoPiuArticoliMGBizDal()
		{
		}
	}
}
