/*
 * Assembly-level marker, allowed once per assembly, adding nothing to _StartInformationAttribute.
 */
using System;

namespace Ox.Sys.OxComponentModel.OxPlugIn
{
	[AttributeUsage(AttributeTargets.Assembly, AllowMultiple = false)]
	public sealed class OxPlugInAssemblyAttribute : _StartInformationAttribute
	{
		public OxPlugInAssemblyAttribute()
			: base()
		{
		}
	}

}
