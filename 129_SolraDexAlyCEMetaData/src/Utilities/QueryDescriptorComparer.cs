using System.Collections.Generic;
using SolraDex.AlyCE.MetaData.Descriptors;
using SolraDex.AlyCE.Protocol.Attributes;

namespace SolraDex.AlyCE.MetaData.Utilities
{
	public class QueryDescriptorComparer : IComparer<IQueryDescriptorItemDescriptor>
	{
		/// <summary>
		/// User-defined items sort before everything else and partner-defined ones after.
		/// Two items at the same customization level compare equal; arguments must be non-null.
		/// </summary>
		public int Compare(IQueryDescriptorItemDescriptor x, IQueryDescriptorItemDescriptor y)
		{
			if (x.CustomizationLevel == y.CustomizationLevel)
				return 0;

			else if (x.CustomizationLevel == CustomizationLevel.UserDefined)
				return -1;

			else if (y.CustomizationLevel == CustomizationLevel.UserDefined)
				return 1;

			else if (x.CustomizationLevel == CustomizationLevel.PartnerDefined)
				return 1;

			else if (y.CustomizationLevel == CustomizationLevel.PartnerDefined)
				return -1;

			// Neither side is user- or partner-defined, so both rank equal.
			return 0;
		}
	}
}
