/*
 * Marker attribute with no data, allowed once per assembly and serializable. Its presence alone
 * carries the meaning.
 */
using System;
using Ox.Sys.OxComponentModel.SysServices;
using Ox.Sys.Ressources;
using Ox.Sys.ModelException;
using System.Reflection;
using Ox.Framework.Sys.Utils;
using Ox.Framework.Sys;
using Ox.Framework.Sys.PRISATRORemoting;

namespace Ox.Sys.OxComponentModel.SysServices
{
	[Serializable]
	[AttributeUsage(AttributeTargets.Assembly, AllowMultiple=false)]
	public sealed class OxAutoInstallRemoteServiceAttribute : OxBaseAttribute 
	{
		public OxAutoInstallRemoteServiceAttribute() 
		{
		}
	}
}
