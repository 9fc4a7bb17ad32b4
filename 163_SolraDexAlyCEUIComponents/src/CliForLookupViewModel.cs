/*
 * Builds this lookup's query: the current company code and TipoCf are added as parameters, then
 * the result is sorted ascending by the column whose alias equals Ordinamento, or by
 * CG16_RAGSOANAG if none does.
 */
using System.Linq;

using SolraDex.AlyCE.UI.Common.Forms;
using SolraDex.AlyCE.UI.Common.Services;
using SolraDex.AlyCE.UI.Common.Models;
using SolraDex.AlyCE.Query;
using SolraDex.AlyCE.Shared;
using SolraDex.AlyCE.Services;

namespace SolraDex.AlyCE.UI.Components
{
	internal class CliForLookupViewModel : LookupFormViewModel
	{
		#region Ctor

		internal CliForLookupViewModel(IUIService uiService, LookupInfoDTO lookupInfo) : base(uiService, lookupInfo) { }

		#endregion

		#region Public properties

		public int TipoCf { get; set; }

		public string Ordinamento { get; set; }

		#endregion

		#region Private functions

		protected override void RetrieveQueryDescriptor()
		{
			base.RetrieveQueryDescriptor();

			// The cast throws if the session is not an IClientSession.
			string idAzienda = ((SolraDex.AlyCE.Common.Authentication.IClientSession)FrameworkServices.Session).UserConfiguration.CompanyCode;

			base.CurrentQueryDescriptor.Parameters.Add("IdAziendaCorrente", idAzienda);
			base.CurrentQueryDescriptor.Parameters.Add("TipoCf", TipoCf);

			var slist = base.CurrentQueryDescriptor.SelectList;

			// SingleOrDefault throws if two columns share the alias; a null Ordinamento matches
			// only a column whose alias is also null.
			var elem = slist.SingleOrDefault(o => string.Equals(Ordinamento, o.Alias));
			if (elem != null)
			{
				elem.OrderType = OrderTypes.AscendingOrder;
			}
			else
			{
				// Single throws if this alias is missing or repeated.
				elem = slist.Single(o => string.Equals("CG16_RAGSOANAG", o.Alias));
				elem.OrderType = OrderTypes.AscendingOrder;
			}
		}

		#endregion
	}
}
