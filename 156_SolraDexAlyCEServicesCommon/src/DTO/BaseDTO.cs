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

		/// <summary>
		/// Set by the contracts of a vertical extension, with the vertical's name.
		/// </summary>
		[DataMember(EmitDefaultValue = false)]
		public bool Verticale { get; set; }

		[DataMember(EmitDefaultValue = false)]
		public string VerticaleName { get; set; }

		public object Clone()
		{
			// Shallow copy, so the clone shares the original's ExtensionInfo instance, and changes
			// made through either are seen by both.
			return this.MemberwiseClone();
		}
	}
}
