/*
 * Finds the LinguaCO row whose Iso639 equals a language name, either given by the caller or taken
 * from the session user's culture. It throws rather than returning null when no row is found.
 */
namespace SolraDex.Alyante.Biz.CO_TabelleModulo
{
	using System;
	using System.Collections.Generic;
	using System.Linq;
	using SolraDex.AlyCE.Dal.Neo;
	using System.Linq.Expressions;
	using SolraDex.Alyante.CO_TabelleModulo;
	using SolraDex.AlyCE.Biz;
	using SolraDex.AlyCE.Common;
	using SolraDex.AlyCE.Common.Authentication;
	using SolraDex.AlyCE.Services;
	using SolraDex.AlyCE.Biz.Util;
	using SolraDex.AlyCE.Common.Environment;

	public class LinguaCOBiz : BaseBiz<LinguaCO, LinguaCO.LinguaCOKey, LinguaCOSet> ,  ILinguaCOBiz
	{
		[Obsolete("Per creare una nuova istanza di biz, utilizza la factory BizFactory.", true)]
		public LinguaCOBiz()
		{
		}

		protected override string MetaDataBizName
		{
			get { return "LinguaCOBiz"; }
		}

		#region ILinguaCOBiz Members

        /// <summary>
        /// Retrieve lingua by iso code
        /// </summary>
        /// <param name="isoLanguageName"></param>
        /// <returns></returns>
        public LinguaCO GetLinguaByCultureInfo(string isoLanguageName)
        {
            // Empty input is rejected with the same exception type as null.
            if (string.IsNullOrEmpty(isoLanguageName)) throw new ArgumentNullException("isoLanguageName");

            SimpleSearchRequestInfo search = new SimpleSearchRequestInfo("LinguaCOSet");
            search.AddSearch("Iso639", SearchComparer.Eq, isoLanguageName);

            IEnumerable<LinguaCO> result = this.Search(search).Cast<LinguaCO>();
            // SingleOrDefault throws if more than one row shares the Iso639 value, so the lookup
            // needs that value to be unique in the set.
            LinguaCO value = result.SingleOrDefault();
            
            if (value != null) return value;

            // Reached only when no row matched. The message is logged when error logging is
            // enabled and is then thrown as an ArgumentException.
            string errorMessage = String.Format("cannot find language in MG52 from current IsoLanguageName {0}", isoLanguageName);
            if (Logger.IsErrorEnabled()) Logger.Error(errorMessage);
            throw new ArgumentException(errorMessage);
        }

		/// <summary>
		/// Retrieve language by current thread culture info
		/// </summary>
		/// <returns></returns>
		public LinguaCO GetLinguaByCurrentCultureInfo()
		{
            ISession session = FrameworkServices.Session;
            // The culture is read from the session's user configuration, not from the current
            // thread.
            AlyCECulture culture = session.UserConfiguration.Culture;
			// Gives the two-letter ISO name, for example "it" for it-IT or "en" for en-US, which
			// must match an Iso639 value stored in the set.
			string twoLetterISOLanguageName = culture.CultureInfo.TwoLetterISOLanguageName;
            return this.GetLinguaByCultureInfo(twoLetterISOLanguageName);
		}

        #endregion

		#region Informations

		public new static class Informations
		{
			public const string BizName = "LinguaCOBiz";
		}

		#endregion Informations
	}
}
