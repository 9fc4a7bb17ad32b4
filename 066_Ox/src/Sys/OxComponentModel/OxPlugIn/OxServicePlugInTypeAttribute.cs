/*
 * Names a plug-in service at assembly level and creates the service instance when the attribute
 * itself is built.
 */
using System;

namespace Ox.Sys.OxComponentModel.OxPlugIn
{
	[AttributeUsage(AttributeTargets.Assembly, AllowMultiple = true)]
	public class OxServicePlugInTypeAttribute : Attribute
	{
		private string name;
		private IPluginService serviceInstance;

		public string Name
		{
			get { return name; }
		}

		public IPluginService ServiceInstance
		{
			get { return serviceInstance; }
		}

		public OxServicePlugInTypeAttribute(string pName, Type service)
		{
			name = pName;
			// The type needs a public parameterless constructor and must implement IPluginService,
			// or this throws.
			serviceInstance = (IPluginService)Activator.CreateInstance(service);
		}
	}
}
