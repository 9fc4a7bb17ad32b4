/*
 * Request body for the listino search: the base search group plus a reference date, wrapped in a
 * parameter object passed to the manager.
 */
using System;
using System.Runtime.Serialization;
using SolraDex.AlyCE.Services.Common.DTO;

namespace SolraDex.FenriVia.LI_TabelleModulo.Managers.Custom
{
	[DataContract(Namespace = "")]
	public class SearchListinoGroupDTO : SearchGroupDTO
	{
		[DataMember]
		public DateTime DataRiferimento { get; set; }

	}

	public class SearchListinoParams
	{
		public SearchListinoGroupDTO SearchDTO { get; private set; }

		public SearchListinoParams(SearchListinoGroupDTO search)
		{
			SearchDTO = search;
		}
	}
}
