namespace SolraDex.Alyante.Biz.CO_TabelleModulo
{
	using System;
	using SolraDex.AlyCE.Dal.Neo;
	using System.Linq.Expressions;
	using SolraDex.AlyCE.DomainModel;
	using SolraDex.Data.Linq;
	using SolraDex.Linq;
	using SolraDex.Alyante.CO_TabelleModulo;
	using SolraDex.AlyCE.Biz;
	using SolraDex.AlyCE.Common;
	using SolraDex.AlyCE.Dal.Extension;
	using SolraDex.Alyante.Biz.CO_TabelleModulo.Biz;
	using SolraDex.Alyante.Biz.CO_TabelleModulo.Biz.Custom.Extensions;
	using SolraDex.AlyCE.DomainModel.Extension;

	/// <summary>
	/// Provides API to use cod iva.
	/// </summary>
	public class CodIvaCOBiz : BaseBiz<CodIvaCO, CodIvaCO.CodIvaCOKey, CodIvaCOSet>,  ICodIvaCOBiz
	{
		/// <summary>
		/// The constructor is marked Obsolete with error set to true, so any direct call fails to
		/// compile. Instances must come from BizFactory.
		/// </summary>
		[Obsolete("Per creare una nuova istanza di biz, utilizza la factory BizFactory.", true)]
		public CodIvaCOBiz()
		{
		}

		/// <summary>
		/// This name must match the biz metadata entry. CodIvaCOBizDal returns the same string, so
		/// keep the two in step.
		/// </summary>
		protected override string MetaDataBizName
		{
			get { return "CodIvaCOBiz"; }
		}

		/// <summary>
		/// This hides the base CurrentTypedDal. The cast throws InvalidCastException if the
		/// configured DAL is not a CodIvaCOBizDal.
		/// </summary>
		private new CodIvaCOBizDal CurrentTypedDal
		{
		 	get { return (CodIvaCOBizDal)this.CurrentDal; }
		}

		#region ICodIvaCOBiz Members

		public void QueryTest(string entitysql, string[] parameter = null)
		{
		}
        /// <summary>
        /// Verifica se esiste un record nella tabella "Progressivi IVA" per il dato cod IVA
        /// </summary>
        /// <param name="codIva"></param>
        /// <returns></returns>
        public bool VerificaSeCodiceIVAHaMovimentatoProgressivi(CodIvaCO codIva)
        {
            // Step0: setto default, ovvero NON movimentato
            bool isMovimentato = false;

            // Step1: inizializzo extenders
            IExtensionEngine extensetionEngine = new ExtensionEngine();
            // Extenders are resolved for the runtime type, so a subclass picks up its own
            // registered extenders.
            CodIvaCOVerificaMovimentazioneProgressiviExtendersExecutor<CodIvaCO> extenders = extensetionEngine.CreateExtender
                <CodIvaCOVerificaMovimentazioneProgressiviExtendersExecutor<CodIvaCO>, ICodIvaCOVerificaMovimentazioneProgressiviExtender<CodIvaCO>, CodIvaCO>(this.GetType());

            // Step2: chiamo METODI. Con no DB work pure, mi devo fermare qua!
            isMovimentato = CurrentTypedDal.VerificaSeCodiceIVAHaMovimentatoProgressivi(codIva);

            // Step3: Pass ELABORA return
            BooleanReturnExtenderArgs<CodIvaCO> resultOn = new BooleanReturnExtenderArgs<CodIvaCO>(codIva);
            // Extenders receive the database result and may overwrite it. The value returned is
            // whatever IsCodiceIvaMovimentato holds after they run.
            resultOn.IsCodiceIvaMovimentato = isMovimentato;
            // This runs even when the DAL returned false. An extender can therefore turn "not
            // used" into "used", and the reverse.
            extenders.OnVerificaSeCodiceIVAHaMovimentatoProgressivi(resultOn);

            // Step4: Recupeo eventualemntete il return impostato da Pass ELABORA  
            isMovimentato = resultOn.IsCodiceIvaMovimentato;

            // Step5: Ritorno
            return isMovimentato;
        }
		#endregion

		#region Informations

		public new static class Informations
		{
			public const string BizName = "CodIvaCOBiz";
		}

		#endregion Informations
	}
}
