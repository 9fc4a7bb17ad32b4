/*
 * Registers the plug-in service declared on an assembly with a host.
 */
using System.Reflection;
using Ox.Framework.Sys.Utils;
using Ox.Sys.OxComponentModel.SysServices;

namespace Ox.Sys.OxComponentModel.OxPlugIn
{
	internal class PluginServiceFinder
	{
		internal void AddPluginService( Assembly plugInAssembly , IPluginsHostAddingService addingServiceHost )
		{
            OxServicePlugInTypeAttribute[] infos = StandardAttributeUtils.GetCustomAttributes<OxServicePlugInTypeAttribute, Assembly>(plugInAssembly, true);
			// Only exactly one attribute leads to registration; zero or several attributes leave
			// the host unchanged.
			if (infos.Length == 1)
			{
				addingServiceHost.Add( infos[0].Name , infos[0].ServiceInstance);
			}
		}
	}
}
