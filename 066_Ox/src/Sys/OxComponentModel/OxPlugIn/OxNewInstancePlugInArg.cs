/*
 * Pairs a plugin's info with a plugin instance as an immutable argument object, exposed read-only
 * through PlugInInfo and Instance.
 */
using System;
using Ox.Framework.Sys.Interfaces;

using System.Security.Permissions;

using Ox.Framework.Sys.Utils;
using Ox.Framework.Sys.Utils.Iteration;
using Ox.Framework.Sys.PRISATROAppDomain;
using Ox.Framework.Sys.PRISATROAttribute;
using Ox.Framework.Sys.PRISATRORemoting;
using Ox.Framework.Sys.PRISATROPolymorphic;
using Ox.Framework.Sys.PRISATROCollection.PRISATROGeneric;
using Ox.Sys.OxComponentModel.OxResources;

using Ox.Sys.ModelException;
using Ox.Framework.Sys.ComposantModel;


namespace Ox.Sys.OxComponentModel.OxPlugIn
{
  #region class OxNewInstancePlugInArg
  
  [ReflectionPermission(System.Security.Permissions.SecurityAction.Assert, Flags = System.Security.Permissions.ReflectionPermissionFlag.MemberAccess)]
  internal sealed class OxNewInstancePlugInArg : OxObject, IOxNewInstancePlugInArg
  {
    private IOxPlugInInfo _PlugInInfo;
    private IOxPlugIn _instance;

    /// <summary>
    /// Both values are stored as given with no null checks, so either property returns null if the
    /// caller passed null.
    /// </summary>
    public OxNewInstancePlugInArg(IOxPlugInInfo plugInInfo, IOxPlugIn instance)
    {
      _PlugInInfo = plugInInfo;
      _instance = instance;
    }

    #region IOxNewInstancePlugInInfo Members

    public IOxPlugInInfo PlugInInfo
    {
      get
      { return _PlugInInfo; }
    }

    public IOxPlugIn Instance
    {
      get { return _instance; }
    }

    #endregion
  }

  #endregion  
}
