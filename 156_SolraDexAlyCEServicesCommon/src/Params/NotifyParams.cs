/*
 * Notification parameters. Besides the extra parameters passed to the constructor, they hold an
 * environment, a storage provider and a source body, which are set afterwards through plain
 * read-write properties and stay null until assigned.
 */
using System.Collections.Generic;
using WebApi.Shared;

namespace SolraDex.AlyCE.Services.Common.Params
{
	public class NotifyParams : BaseParams
	{
		public NotifyParams(IDictionary<string, string> additionalParams)
			: base(additionalParams)
		{
		}

		private string _environment;

		public string Environment
		{
			get { return _environment; }
			set { _environment = value; }
		}

		private IStorageProvider _storageProvider;

		public IStorageProvider StorageProvider
		{
			get { return _storageProvider; }
			set { _storageProvider = value; }
		}

		private string _sourceBody;

		public string SourceBody
		{
			get { return _sourceBody; }
			set { _sourceBody = value; }
		}
	}
}
