/*
 * Reads the OxISVAppIdAttribute of an assembly and turns its AppId into a key/value pair,
 * returning null when the assembly carries no such attribute and throwing on a null assembly.
 */
using System.Reflection;
using System.Collections.Generic;
using Ox.Framework.Sys.Utils;
using Ox.Sys.ModelException;

namespace Ox.Sys.OxSecurity
{
	class BuildAppIdProvider :
		OxObject,
		IBuildAppIdProvider
	{
		virtual public KeyValuePair<string, string>? GetAssemblyAppId(Assembly assembly)
		{
			if(assembly != null)
			{
				OxISVAppIdAttribute[] attributes = 
					StandardAttributeUtils.GetCustomAttributes<OxISVAppIdAttribute, Assembly>(
						assembly, false);
				if(CollectionUtils.IsElementArray(attributes))
				{
					// The attribute allows one instance per assembly, so only the first element is
					// read, and its AppId fills both the key and the value.
					return new KeyValuePair<string, string>(
						attributes[0].AppId,
						attributes[0].AppId);
				}
				else
				{
					return null;
				}
			}
			else
			{
				throw new OxArgumentNullException("assembly");
			}
		}
	}
}
