using System;
using System.Runtime.Serialization;
using SolraDex.AlyCE.Common;
using SolraDex.AlyCE.Extension.MetaData;

namespace SolraDex.AlyCE.Services.Common.DTO
{
	/// <summary>
	/// Base model of the WebApi Serialized models.
	/// </summary>
	[DataContract(Namespace = "")]
	public abstract class BaseDTO : IDTO, ICloneable
	{
		protected BaseDTO()
		{
			this.ExtensionData = new ExtensionInfo();
		}

		[DataMember]
		public ExtensionInfo ExtensionData { get; private set; }

		public object Clone()
		{
			// Shallow copy, so the clone shares the original's ExtensionInfo instance, and changes
			// made through either are seen by both.
			return this.MemberwiseClone();
		}
	}
}
