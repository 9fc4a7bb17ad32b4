/*
 * Binds the WMSCompanyConfigMG entity, key and set types to the framework's generic business and
 * data-access base classes. Both layers report one metadata name, taken from a single constant.
 */
namespace SolraDex.Alyante.Biz.MG_WMSConnector
{
	using System;
	using System.Data.Common;
	using SolraDex.AlyCE.Biz;
	using SolraDex.AlyCE.Biz.Data;
	using SolraDex.AlyCE.Common;
	using SolraDex.AlyCE.Dal;
	using SolraDex.AlyCE.Data;
	using SolraDex.AlyCE.Services;
	using SolraDex.AlyCE.Services.Common.Interfaces;
	using SolraDex.AlyCE.Shared.Diagnostics;
	using SolraDex.Alyante.MG_WMSConnector;

	public class WMSCompanyConfigMGBiz : BaseBiz<WMSCompanyConfigMG, WMSCompanyConfigMG.WMSCompanyConfigMGKey, WMSCompanyConfigMGSet>, IWMSCompanyConfigMGBiz
	{
		/// <summary>
		/// The true flag turns any direct call to this constructor into a compile error, so code
		/// must obtain instances through BizFactory as the message says.
		/// </summary>
		[Obsolete("Per creare una nuova istanza di biz, utilizza la factory BizFactory.", true)]
		public WMSCompanyConfigMGBiz() : base()
		{
		}

		protected override string MetaDataBizName
		{
			get
			{
				return Informations.BizName;
			}
		}

		public static class Informations
		{
			public const string BizName = "WMSCompanyConfigMGBiz";
		}
	}

	public class WMSCompanyConfigMGBizDal : BaseDal<WMSCompanyConfigMG, WMSCompanyConfigMG.WMSCompanyConfigMGKey, WMSCompanyConfigMGSet>
	{
		protected override string MetaDataBizName
		{
			get
			{
				// Reuses the biz constant so the data layer reports the same metadata name as
				// WMSCompanyConfigMGBiz.
				return WMSCompanyConfigMGBiz.Informations.BizName;
			}
		}
	}
}
