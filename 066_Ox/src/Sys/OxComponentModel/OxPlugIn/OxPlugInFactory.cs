/*
 * Provides the default factories for empty command id infos and for command trees. The tree
 * overloads fall into two groups. Those given services and plugin infos build a tree with its own
 * new empty id and no loader. Those given a loader read the plugins and declared menu groups from
 * it and keep it for running actions.
 */
using System;

using Ox.Framework.Sys.Interfaces;

using System.Security.Permissions;

using Ox.Framework.Sys.Utils;
using Ox.Framework.Sys.Utils.Iteration;
using Ox.Framework.Sys.PRISATROAppDomain;
using Ox.Framework.Sys.PRISATROAttribute;
using Ox.Framework.Sys.PRISATRORemoting;
using Ox.Framework.Sys.PRISATROReflection;
using Ox.Framework.Sys.PRISATROPolymorphic;
using Ox.Framework.Sys.PRISATROCollection.PRISATROGeneric;
using Ox.Sys.OxComponentModel.OxResources;

using Ox.Sys.ModelException;
using Ox.Framework.Sys.ComposantModel;

namespace Ox.Sys.OxComponentModel.OxPlugIn
{
  [ReflectionPermission(System.Security.Permissions.SecurityAction.Assert, Flags=System.Security.Permissions.ReflectionPermissionFlag.MemberAccess)]
  internal sealed class FactoryCommandIdInfo : IOxFactoryCommandIdInfo
  {
    #region IITCFactoryNewCommandIdEmpty Members

    /// <summary>
    /// The service argument is not used; each call returns a new empty info.
    /// </summary>
    public IOxCommandIdInfo NewEmptyCommandIdInfo(IOxPlugInServices service)
  {
      return new _OxEmptyCommandIdInfo();
  }

    #endregion
  }

  [ReflectionPermission(System.Security.Permissions.SecurityAction.Assert, Flags=System.Security.Permissions.ReflectionPermissionFlag.MemberAccess)]
  internal sealed class FactoryTreeCommandId : IOxFactoryTreeCommandId
  {
    #region IOxFactoryTreeCommandId Members

    public IOxTreeCommandId NewTreeCommandId(IOxPlugInServices service, IOxPlugInInfo[] plugins, IOxCommandIdInfo[] menuGroup)
    {
      return new OxTreeCommandId(service, plugins, menuGroup);
    }

    public IOxTreeCommandId NewTreeCommandId(IOxPlugInServices service, IOxPlugInInfo[] plugins)
    {
      return new OxTreeCommandId(service, plugins, null);
    }

    public IOxTreeCommandId NewTreeCommandId(IOxPlugInServices service, System.Reflection.Assembly plugInAssembly)
    {
      // The plugin infos come from service.GetPlugInfo for the assembly; no menu groups are added.
      return new OxTreeCommandId(service, service.GetPlugInfo(plugInAssembly), null);
    }

    public IOxTreeCommandId NewTreeCommandId(IOxPlugInLoader loader)
    {
      // Passes a null info as the tree id, unlike the last overload, which first builds an empty
      // info through the loader's services.
      return new OxTreeCommandId(loader);
    }

    public IOxTreeCommandId NewTreeCommandId(IOxCommandIdInfo commandIdInfo, IOxPlugInLoader loader)
    {
      return new OxTreeCommandId(commandIdInfo, loader);
    }

    public IOxTreeCommandId NewTreeCommandId(IOxCommandIdInfo commandIdInfo, IOxPlugInLoader loader, IOxCommandIdInfo[] additionnalMenuGroup)
    {
      return new OxTreeCommandId(commandIdInfo, loader, additionnalMenuGroup);
    }
    public IOxTreeCommandId NewTreeCommandId(IOxPlugInLoader loader,  IOxCommandIdInfo[] additionnalMenuGroup)
    {
      // The loader must not be null, because its Service is read before the tree constructor runs.
      return new OxTreeCommandId(loader.Service.FactoryCommandIdInfo.NewEmptyCommandIdInfo(loader.Service) ,loader, additionnalMenuGroup);
    }

    #endregion
  }


}
